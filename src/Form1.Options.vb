' Handles the option controls of Form1: theming and tab switching, switching an effect on when one
' of its settings is touched, size presets kept in the registry, starting and stopping the batch,
' and putting all options back to defaults for a new project. DesignStart tags each tab menu item
' with its index and a name. OnModeItemClick matches those names to check one item and passes the
' tag to ShowModePanel, which shows the panel whose Name equals the MainTab member name. The three
' preset handlers share one current-user subkey, store each preset as a numbered "~"-joined value,
' and reload the list through PopulateSizePresets after each change. ProcessPhotos checks for
' existing output files and then hands the work to _batchTimer; calling it again while locked
' stops the batch.
Imports System.Math

Partial Public Class Form1
    Inherits Form

    ''' <summary>
    ''' Menu items and preview panels get a custom painter only while AppConfig.ActiveStyle is
    ''' non-empty. Each painter is removed first, so switching to an empty style leaves the default
    ''' painting.
    ''' </summary>
    Public Sub DesignStart()
        Dim i As Byte, panelIndex As Byte
        PaintHandlers.ApplyTheme(Me)
        PaintHandlers.ApplyTheme(_resizePresetToolStrip)
        PaintHandlers.ApplyTheme(_sourceToolStrip)
        PaintHandlers.ApplyTheme(_fileToolStrip)
        PaintHandlers.ApplyTheme(_mainMenuBar)
        PaintHandlers.ApplyTheme(_specContextMenu)
        PaintHandlers.ApplyTheme(_specContextMenu)
        PaintHandlers.ApplyTheme(_formatContextMenu)
        PaintHandlers.ApplyTheme(_afterRotateContextMenu)
        PaintHandlers.ApplyTheme(_contextMenu)
        PaintHandlers.ApplyTheme(_colorContextMenu)
        PaintHandlers.ApplyTheme(_folderToolStripSplitButton)
        PaintHandlers.ApplyTheme(_hddToolStripSplitButton)
        PaintHandlers.ApplyStyle(_mainMenuBar)
        PaintHandlers.ApplyStyle(_sourceToolStrip)
        PaintHandlers.ApplyStyle(_resizePresetToolStrip)
        PaintHandlers.ApplyStyle(_fileToolStrip)
        PaintHandlers.ApplyStyle(_tabMenuStrip)
        PaintHandlers.ApplyStyle(_statusBar)
        ' Each tab item gets its zero-based index as Tag and a one-based Name. OnModeItemClick
        ' converts the Tag to MainTab, so the item order must follow the MainTab values: the third
        ' item (Tag 2) opens the member whose value is 2.
        For i = 0 To _tabMenuStrip.Items.Count - 1
            Dim tsmi As ToolStripItem = _tabMenuStrip.Items.Item(i)
            tsmi.Tag = i
            ' Arithmetic binds tighter than &, so the index is incremented before concatenation:
            ' index 0 gives "vid1".
            tsmi.Name = "vid" & i + 1
            ' Removing before adding keeps a repeat call from attaching PaintTabItem twice.
            ' RemoveHandler on a handler that is not attached does nothing.
            RemoveHandler tsmi.Paint, AddressOf PaintHandlers.PaintTabItem
            If AppConfig.ActiveStyle <> String.Empty Then AddHandler tsmi.Paint, AddressOf PaintHandlers.PaintTabItem
            tsmi = Nothing
        Next i
        For panelIndex = 0 To _previewPanels.Length - 1
            With _previewPanels(panelIndex)
                ' BackColor is set before ApplyTheme, so any BackColor that ApplyTheme assigns
                ' takes precedence.
                .BackColor = design.tabBgColor
                PaintHandlers.ApplyTheme(_previewPanels(panelIndex))
                ' Same remove-then-add pattern as for the menu items, so a repeat call does not
                ' stack PaintPreviewPanel handlers.
                RemoveHandler .Paint, AddressOf PaintHandlers.PaintPreviewPanel
                If AppConfig.ActiveStyle <> String.Empty Then AddHandler .Paint, AddressOf PaintHandlers.PaintPreviewPanel
            End With
        Next panelIndex
    End Sub
    ''' <summary>
    ''' Makes the tab strip act as a radio group: the item whose Name matches the clicked one is
    ''' checked, all others are unchecked, and then the matching panel is shown.
    ''' </summary>
    Private Sub OnModeItemClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim clicked As ToolStripMenuItem = sender, item As ToolStripMenuItem
        ' Every item of _tabMenuStrip must be a ToolStripMenuItem, or this loop's cast fails. Items
        ' are matched by the Name set in DesignStart.
        For Each item In _tabMenuStrip.Items
            If item.Name = clicked.Name Then
                item.Checked = True
            Else : item.Checked = False
            End If
        Next
        ' Tag holds the Byte index stored by DesignStart and is converted to MainTab on this call.
        ShowModePanel(clicked.Tag)
    End Sub
    ''' <summary>
    ''' Panels are compared by Name with the enum member's text, so a panel whose Name differs from
    ''' every MainTab member is never shown, and an unmatched tab hides all panels. _activeTab is
    ''' set before RefreshActiveTab runs.
    ''' </summary>
    Private Sub ShowModePanel(ByVal tab As MainTab)
        For i As Byte = 0 To _previewPanels.Length - 1
            If _previewPanels(i).Name = tab.ToString Then
                _previewPanels(i).Visible = True
            Else : _previewPanels(i).Visible = False
            End If
        Next i
        _activeTab = tab
        RefreshActiveTab()
    End Sub
    ''' <summary>
    ''' Entering any border setting switches the border option on, so the user does not have to tick
    ''' _borderCheckBox first. An already checked box is left alone.
    ''' </summary>
    Private Sub CheckBorderOnEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _borderWidthUpDown.Enter, _borderInOutComboBox.Enter, _borderColorComboBox.Enter, _borderTransTypeComboBox.Enter
        If _borderCheckBox.Checked = False Then _
            _borderCheckBox.Checked = True
    End Sub
    ''' <summary>
    ''' Same auto-enable rule for the stroke: entering its width or clicking its colour button ticks
    ''' _borderStrokeCheckBox.
    ''' </summary>
    Private Sub CheckBorderStrokeOnEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _borderStrokeUpDown.Enter, _borderStrokeColorButton.Click
        If _borderStrokeCheckBox.Checked = False Then _
            _borderStrokeCheckBox.Checked = True
    End Sub
    Private Sub CheckBorderBorderOnEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _borderBorderUpDown.Enter, _borderBorderColorButton.Click
        If _borderBorderCheckBox.Checked = False Then _
            _borderBorderCheckBox.Checked = True
    End Sub
    ''' <summary>
    ''' Choosing any rotation direction switches the rotate option on. The buttons react to Click,
    ''' which a user click raises and a programmatic Checked assignment does not.
    ''' </summary>
    Private Sub CheckRotateOnClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _rotate90LRadioButton.Click, _rotate180LRadioButton.Click, _rotate270LRadioButton.Click, _rotate90RRadioButton.Click, _rotate180RRadioButton.Click, _rotate270RRadioButton.Click
        If _rotateCheckBox.Checked = False Then _
            _rotateCheckBox.Checked = True
    End Sub
    ''' <summary>
    ''' Clicking either flip direction ticks the main flip option.
    ''' </summary>
    Private Sub CheckFlipOnClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _flipHCheckBox.Click, _flipVCheckBox.Click
        If _flipCheckBox.Checked = False Then _
            _flipCheckBox.Checked = True
    End Sub
    Private Sub CheckMaskPositionOnEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _maskPosXUpDown.Enter, _maskPosYUpDown.Enter, _maskPosProcComboBox.Enter
        If _maskPosCheckBox.Checked = False Then _
            _maskPosCheckBox.Checked = True
    End Sub

    ''' <summary>
    ''' When these radio buttons share a container, one choice raises CheckedChanged on both the
    ''' button losing the check and the one gaining it, so _mark_prev runs twice.
    ''' </summary>
    Private Sub OnMarkBackgroundChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _markBackground1RadioButton.CheckedChanged, _markBackground2RadioButton.CheckedChanged, _markBackground3RadioButton.CheckedChanged
        _mark_prev()
    End Sub
    Private Sub OnSizePresetSaveClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _resizeSaveToolStripButton.Click
        ' Saving needs a selected preset (_focusedIndex not -1) and a non-empty name. Otherwise it
        ' returns without a message.
        If _focusedIndex = -1 OrElse _resizeToolStripTextBox.Text = String.Empty Then Exit Sub

        Dim key As Microsoft.Win32.RegistryKey
        ' Opened writable. OpenSubKey returns Nothing when the subkey is missing, and the block
        ' below then creates it and reopens it.
        key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\" & Application.ProductName & StringTable.GetString(464193635), True)

        If key Is Nothing Then
            ' CreateSubKey's returned key is closed at once. The writable handle always comes from
            ' OpenSubKey, on both paths.
            Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\" & Application.ProductName & StringTable.GetString(464193635)).Close()
            key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\" & Application.ProductName & StringTable.GetString(464193635), True)
        End If

        Try
            ' A preset is one string of four fields joined by "~": search text, the two numeric
            ' values, then the filter index. Whatever reads it back must split it in this order.
            ' The focused index is the value name, so saving replaces the selected preset in
            ' place.
            key.SetValue(_focusedIndex, _resizeToolStripTextBox.Text & "~" & _
                         _descWidthUpDown.Value & "~" & _descHeightUpDown.Value & "~" & _sizeProcComboBox.SelectedIndex)
            MsgBox(ResourceTable.Messages(514), MsgBoxStyle.Information)
            ' The list is reloaded with the saved name after the success message.
            PopulateSizePresets(_resizeToolStripTextBox.Text)
        Catch ex As Exception
            MsgBox(ResourceTable.Messages(1034), MsgBoxStyle.Exclamation)
        End Try
        ' Reached after both the success message and failure message 1034, so the key is closed on
        ' either path through the Try.
        key.Close()
    End Sub
    Private Sub OnSizePresetAddClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _resizeCopyToolStripButton.Click
        ' The prompt is prefilled with the current preset name. An empty answer goes to the
        ' failure message instead of returning silently.
        Dim presetName As String = Config.AskText(ResourceTable.Messages(105), _resizeToolStripTextBox.Text)
        If presetName = String.Empty Then GoTo failed
        Dim index As Short = 1
        Dim key As Microsoft.Win32.RegistryKey
        key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\" & Application.ProductName & StringTable.GetString(464193635), True)

        If key Is Nothing Then
            Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\" & Application.ProductName & StringTable.GetString(464193635)).Close()
            key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\" & Application.ProductName & StringTable.GetString(464193635), True)
        End If

        Dim names() As String = key.GetValueNames
        Dim iName As Short, ex As Exception
        ' Walks the value names by position and expects "1","2","3"…; the first gap becomes the
        ' new number. With names "1","2","4", position 2 holds 4 instead of 3, so index = 3. Value
        ' 3 reads Nothing, which VB treats as equal to String.Empty, so the loop stops and 3 is
        ' used. Names "1","2","3" have no gap, so the last position sets index = 2 + 2 = 4. With
        ' no values the loop never runs and index stays 1.
        For iName = 0 To names.GetUpperBound(0)
            If IsNumeric(names(iName)) Then
                If CDbl(names(iName)) <> iName + 1 Then
                    index = iName + 1
                    If key.GetValue(index) = String.Empty Then
                        Exit For
                    End If
                End If
                If iName = names.GetUpperBound(0) Then index = iName + 2
            End If
        Next
        Try
            ' Uses the same four-field "~" layout as OnSizePresetSaveClick, stored under the new
            ' number.
            key.SetValue(index, presetName & "~" & _descWidthUpDown.Value & "~" & _descHeightUpDown.Value & _
                         "~" & _sizeProcComboBox.SelectedIndex)
            MsgBox(ResourceTable.Messages(514), MsgBoxStyle.Information)
            PopulateSizePresets(presetName)
        Catch ex
            ' Closed here because the GoTo skips the Close after the Try.
            key.Close()
            GoTo failed
        End Try

        key.Close()
        Exit Sub
' Shared failure exit for an empty name and for a failed SetValue. The Exit Sub above keeps the
' success path from reaching it.
failed: MsgBox(ResourceTable.Messages(1034), MsgBoxStyle.Exclamation)
    End Sub
    Private Sub OnSizePresetDeleteClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _resizeDeleteToolStripButton.Click
        If _focusedIndex = -1 Then Exit Sub
        Dim ex As Exception
        ' Message 515 gets the current preset name in its {0} slot, and only a Yes answer deletes.
        If MsgBox(String.Format(ResourceTable.Messages(515), _resizeToolStripTextBox.Text), MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = _
            MsgBoxResult.Yes AndAlso _focusedIndex <> -1 Then
            Dim key As Microsoft.Win32.RegistryKey
            key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\" & Application.ProductName & StringTable.GetString(464193635), True)

            If key Is Nothing Then
                Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\" & Application.ProductName & StringTable.GetString(464193635)).Close()
                key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\" & Application.ProductName & StringTable.GetString(464193635), True)
            End If
            Try
                ' Only the selected value is removed. Later presets keep their numbers, which
                ' leaves a gap that OnSizePresetAddClick fills next.
                key.DeleteValue(_focusedIndex)
                MsgBox(ResourceTable.Messages(516), MsgBoxStyle.Information)
                PopulateSizePresets(String.Empty)
            Catch ex
                MsgBox(ResourceTable.Messages(1035), MsgBoxStyle.Exclamation)
            End Try
            key.Close()
        End If
    End Sub

    Private Sub OnStyleRefreshClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _styleRefreshButton.Click
        AppConfig.ActivateStyle(AppConfig.ActiveStyle, True)
    End Sub
    Private Sub OnRadioChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _rotateR1RadioButton.CheckedChanged, _rotateR2RadioButton.CheckedChanged, _rotateR3RadioButton.CheckedChanged
        Dim button As RadioButton = sender
        ' Tag must convert with CShort. ResetAllControls also reaches this handler when it checks
        ' _rotateR1RadioButton and that changes its state.
        ProjectStorage.SetViewMode(CShort(button.Tag))
    End Sub

    Private Sub OnTextTransparencyScroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _textTransHScrollBar.Scroll
        ' Maps a 0–255 scroll value to a percent: 128 gives 12800 / 255 ≈ 50.2, rounded to 50. The
        ' up-down must accept 0–100 or the assignment throws.
        _textTransUpDown.Value = Round((_textTransHScrollBar.Value * 100) / 255)
        _texty()
    End Sub
    Private Sub OnTextBackTransparencyScroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _textBackTransHScrollBar.Scroll
        ' Same mapping for the text background: 255 gives 100, and 64 gives ≈ 25.1, rounded to 25.
        _textBackgroundProcUpDown.Value = Round((_textBackTransHScrollBar.Value * 100) / 255)
        _texty()
    End Sub
    ''' <summary>
    ''' Works as a toggle. When unlocked, it prepares the output location, checks for name clashes
    ''' and starts the timer from the first item. When locked, the same call unlocks and stops the
    ''' timer.
    ''' </summary>
    Private Sub ProcessPhotos(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim item As ListViewItem
        If _pathToolStripTextBox.Text = String.Empty Then
            ' Part of message 1039 is replaced by a backslash before display. Cancel also clears
            ' _isDirty. OK uses the folder shown in _pathStatusLabel as the output path.
            If MessageBox.Show(ResourceTable.Messages(1039).ToString.Replace(StringTable.GetString(464214256), "\"), Application.ProductName, _
                               MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = _
                               DialogResult.Cancel Then
                _isDirty = False : Exit Sub
            Else : _pathToolStripTextBox.Text = Helpers.AddBackslash(_pathStatusLabel.Text)
            End If
        End If
        ' Thumbnails are paused before the run starts or stops. This stays in effect when the user
        ' cancels at the overwrite question, because that exit comes after this call.
        SetThumbnailsPaused(True)
        If Not _isLocked Then
            If _imageListView.Items.Count > 0 Then
                ' Clears the failures of an earlier run and makes sure the path ends in a
                ' backslash before the subfolder names are appended.
                FailedConversions.Clear() : _pathToolStripTextBox.Text = Helpers.AddBackslash(_pathToolStripTextBox.Text)
                ' Originals and previews go into subfolders, named by messages 27 and 26, under
                ' the output path.
                OriginalsFolder = _pathToolStripTextBox.Text & Helpers.AddBackslash(ResourceTable.Messages(27)) : PreviewFolder = _pathToolStripTextBox.Text & Helpers.AddBackslash(ResourceTable.Messages(26))
                For Each item In _imageListView.Items
                    Dim name As String = Config.OutputName(item.Name)
                    ' An output name counts as existing if it is found in either subfolder.
                    If IO.File.Exists(OriginalsFolder & name) Or IO.File.Exists(PreviewFolder & name) Then _
                        _existingFiles.Add(name)
                Next
                If _existingFiles.Count > 0 Then
                    Dim answer As DialogResult = _
                        MessageBox.Show(String.Format(ResourceTable.Messages(504), Environment.NewLine, Config.FormatCount(CUShort(_existingFiles.Count), "souborů"), _
                                        ResourceTable.Messages(27) & StringTable.GetString(464194504) & ResourceTable.Messages(26)), Application.ProductName, _
                                        MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                    ' Cancel discards the collected names and aborts. Yes sets _overwriteAll. No
                    ' continues with _overwriteAll unchanged and the names kept in _existingFiles.
                    If answer = DialogResult.Cancel Then
                        _existingFiles.Clear() : Exit Sub
                    ElseIf answer = DialogResult.Yes Then
                        _overwriteAll = True
                    End If
                End If
                ' Processing restarts from the first list item and is driven by _batchTimer,
                ' which is disabled again on stop.
                FileIndex = 0 : _isLocked = True : SetWorkingState() : _batchTimer.Enabled = True
            End If
        Else : _isLocked = False : SetWorkingState() : _batchTimer.Enabled = False
        End If

    End Sub
    Private Sub OnCommandRefreshClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _commandRefreshMenuItem.Click
        SetThumbnailsPaused(True)
        ' Thumbnail creation is paused before the reload and is not resumed here.
        ' OnCommandStartClick or the start button resumes it.
        Nacti(String.Empty, ListingMode.None)
    End Sub
    Private Sub OnCommandStartClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _commandStartMenuItem.Click
        SetThumbnailsPaused(False)
    End Sub
    Private Sub OnCommandStopClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _commandStopMenuItem.Click
        SetThumbnailsPaused(True)
    End Sub
    Private Sub CheckBorderOnClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _borderColorButton1.Click, _borderColorButton2.Click, _borderTransRevCheckBox.Click
        If _borderCheckBox.Checked = False Then _
            _borderCheckBox.Checked = True
    End Sub
    Private Sub CheckMarkTextOnEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _markTextValueBox.Enter, _markTextComboBox.Enter, _markTextUpDown.Enter
        ' Entering a mark text control selects the third mark mode, the radio-button form of the
        ' auto-enable handlers above.
        If _mark3RadioButton.Checked = False Then
            _mark3RadioButton.Checked = True
        End If
    End Sub
    Private Sub AddTextFormatIfEmpty(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _textValueBox.Enter
        ' Entering the text box with an empty list creates one entry through AddTextFormat, so at
        ' least one entry exists once the box has focus.
        If _textListBox.Items.Count = 0 Then
            AddTextFormat()
        End If
    End Sub
    Private Sub OnMakeThumbnailsClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _startToolStripButton.Click
        SetThumbnailsPaused(False)
    End Sub
    Private Sub OnBorderLineToggled(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _borderLineCheckBox.CheckedChanged
        ' _borderLineUpDown can be edited only while _borderLineCheckBox is checked.
        _borderLineUpDown.Enabled = _borderLineCheckBox.Checked
        RefreshBorderPreview()
    End Sub
    Private Sub OnBorderLineWidthChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _borderLineUpDown.ValueChanged
        RefreshBorderPreview()
    End Sub
    Private Sub CheckBorderToothOnEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _borderToothUpDown.Enter
        ' Ticking the box here also raises OnBorderToothToggled when the state changes, so the
        ' preview can be refreshed twice.
        If _borderToothCheckBox.Checked = False Then _
            _borderToothCheckBox.Checked = True
        RefreshBorderPreview()
    End Sub
    Private Sub OnBorderToothToggled(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _borderToothCheckBox.CheckedChanged
        ' _borderToothUpDown can be edited only while _borderToothCheckBox is checked.
        _borderToothUpDown.Enabled = _borderToothCheckBox.Checked
        RefreshBorderPreview()
    End Sub
    Private Sub OnProjectNewClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _projectNewMenuItem.Click
        ' New and Close do the same work: an empty project in ProjectStorage and the controls back
        ' to their defaults.
        ProjectStorage.NewProject()
        ResetAllControls()
    End Sub
    Private Sub OnProjectCloseClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _projectCloseMenuItem.Click
        ProjectStorage.NewProject()
        ResetAllControls()
    End Sub
    ''' <summary>
    ''' Many assignments below raise their own change handlers. Checking _rotateR1RadioButton calls
    ''' SetViewMode, and clearing the line and tooth boxes disables their up-downs. RefreshActiveTab
    ''' runs last, so it sees the fully reset state.
    ''' </summary>
    Private Sub ResetAllControls()
        _basicSizeComboBox.SelectedIndex = 0
        _rotateR1RadioButton.Checked = True
        _sizeProcComboBox.SelectedIndex = 0
        _rotateCheckBox.Checked = False
        _flipCheckBox.Checked = False
        _textListBox.Items.Clear()
        _stringBoldCheckBox.Checked = False
        _stringItalicCheckBox.Checked = False
        _stringUnderlineCheckBox.Checked = False
        _textStrokeCheckBox.Checked = False
        ' Assigning a value outside Minimum–Maximum throws. These controls must allow 0, and
        ' _markSizeUpDown and the three _effects up-downs must allow 100. The others are set to
        ' their Minimum.
        _textStrokeUpDown.Value = 0
        _textTypeComboBox.SelectedIndex = 0
        _textBackgroundProcUpDown.Value = _textBackgroundProcUpDown.Minimum
        _textTransUpDown.Value = _textTransUpDown.Minimum
        _textBackgroundCheckBox.Checked = False
        _textValueBox.Text = String.Empty
        _borderWidthUpDown.Value = 0
        _mask0RadioButton.Checked = True
        _maskPosCheckBox.Checked = False
        _maskCircleRadioButton.Checked = True
        _maskColorComboBox.SelectedIndex = 0
        _maskReverseColorCheckBox.Checked = False
        _borderCheckBox.Checked = False
        _borderStretchCheckBox.Checked = False
        _borderToothCheckBox.Checked = False
        _borderToothUpDown.Value = _borderToothUpDown.Minimum
        _borderLineCheckBox.Checked = False
        _borderLineUpDown.Value = _borderLineUpDown.Minimum
        _borderColorComboBox.SelectedIndex = 0
        _borderStrokeCheckBox.Checked = False
        _borderBorderCheckBox.Checked = False
        _borderTransRevCheckBox.Checked = False
        _mark1RadioButton.Checked = True
        _markCountComboBox.SelectedIndex = 0
        _markTextBoldCheckBox.Checked = False
        _markTextItalicCheckBox.Checked = False
        _markTextUnderlineCheckBox.Checked = False
        _markAngleUpDown.Value = 0
        _markTransparencyUpDown.Value = _markTransparencyUpDown.Minimum
        _markSizeUpDown.Value = 100
        _markBackground3RadioButton.Checked = True
        ResetColorsToBlack()
        _effects1RadioButton.Checked = True
        _effectsRUpDown.Value = 100
        _effectsGUpDown.Value = 100
        _effectsBUpDown.Value = 100
        _resultNameComboBox.SelectedIndex = 0
        _fileNamePatternTextBox.Text = String.Empty
        _exportExtensionComboBox.SelectedIndex = 0
        ' Quality defaults to the last entry. An empty list gives -1, which a ComboBox accepts as
        ' no selection.
        _qualityComboBox.SelectedIndex = _qualityComboBox.Items.Count - 1
        ' Unlike the colour buttons set to black in ResetColorsToBlack, the export colour starts
        ' Transparent.
        _exportColorButton.BackColor = Color.Transparent
        _exportShutCheckBox.Checked = False
        RefreshActiveTab()
    End Sub
    Private Sub ResetColorsToBlack()
        _markTextColorButton.BackColor = Color.Black
        _borderStrokeColorButton.BackColor = Color.Black
        _borderBorderColorButton.BackColor = Color.Black
        _textColorButton.BackColor = Color.Black
        _textStrokeColorButton.BackColor = Color.Black
        _borderColorButton1.BackColor = Color.Black
    End Sub
    ''' <summary>
    ''' Rebuilds _programSampleMenuItem's drop-down with one item per matching file. Each item shows
    ''' the file name in proper case and keeps the full path in Tag for OnFileMenuItemClick. A
    ''' folder with no matches gets one disabled placeholder, and a missing folder leaves the menu
    ''' empty.
    ''' </summary>
    Private Sub LoadFileMenu()
        _programSampleMenuItem.DropDownItems.Clear()
        Dim folder As String = Helpers.AddBackslash(Application.StartupPath) & StringTable.GetString(464194893)
        Dim permission As New System.Security.Permissions.FileIOPermission(System.Security.Permissions.FileIOPermissionAccess.Read, folder)
        ' Demand throws a SecurityException when read access to the folder is not granted, before
        ' any existence check runs.
        permission.Demand()
        If IO.Directory.Exists(folder) Then
            ' Files are listed from a subfolder of folder, filtered by a search pattern.
            Dim files() As IO.FileInfo = New IO.DirectoryInfo(folder & StringTable.GetString(464215717)).GetFiles(StringTable.GetString(464194883))
            Dim items() As ToolStripMenuItem
            Dim index As Short
            Dim emptyItem As ToolStripMenuItem
            If files.Length > 0 Then
                ReDim items(files.Length - 1)
                For index = 0 To files.Length - 1
                    items(index) = New ToolStripMenuItem
                    items(index).Text = Config.FormatText(files(index).Name, CaseMode.Proper)
                    items(index).Tag = files(index).FullName
                    AddHandler items(index).Click, AddressOf OnFileMenuItemClick
                Next
                _programSampleMenuItem.DropDownItems.AddRange(items)
            Else
                emptyItem = New ToolStripMenuItem
                emptyItem.Text = ResourceTable.Messages(88)
                emptyItem.Enabled = False
                _programSampleMenuItem.DropDownItems.Add(emptyItem)
            End If
        End If
    End Sub
    Private Sub OnFileMenuItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim item As ToolStripMenuItem
        Dim path As String = Helpers.AddBackslash(Application.StartupPath) & StringTable.GetString(464194896)
        item = sender
        ' A file at a fixed path under the startup folder, if present, is passed to _pridej_soubor
        ' and createThumbs runs, before the project in the item's Tag is loaded. An empty Tag
        ' shows message 1037 instead.
        If IO.File.Exists(path) Then
            _pridej_soubor(path)
            createThumbs()
        End If
        If item.Tag <> String.Empty Then
            ProjectStorage.LoadProject(item.Tag)
        Else
            MsgBox(ResourceTable.Messages(1037), MsgBoxStyle.Exclamation)
        End If
    End Sub
    Private Sub OnViewClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _view1MenuItem.Click, _view2MenuItem.Click, _view3MenuItem.Click, _view4MenuItem.Click, _view5MenuItem.Click
        Dim item As ToolStripMenuItem = sender
        ' Tag holds the level: it is stored as text under a config key and applied as a Short.
        Config.WriteValue(StringTable.GetString(464194216), CStr(item.Tag))
        Config.ApplyLevel(CShort(item.Tag))
    End Sub
    Private Sub OnShowFoldersClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _commandFoldersMenuItem.Click
        Dim dialog As New folders
        dialog.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' after ShowDialog returns.
        dialog.Dispose()
    End Sub
    Private Sub OnExportSpecLinkClicked(ByVal sender As System.Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles _exportSpecLinkLabel.LinkClicked
        Helpers.OpenLink(LinkAction.Open, StringTable.GetString(464194939))
    End Sub
    Private Sub OnMarkTextSizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _markTextUpDown.ValueChanged
        _mark_prev()
    End Sub
    Private Sub OnTextStrokeColorClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _textStrokeColorButton.Click
        ShowColorMenu(_textStrokeColorButton)
    End Sub

    Private Sub OnStrokeWidthChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _textStrokeUpDown.ValueChanged
        ' List positions map to Texty one-based: index 0 is Texty(1), and no selection (-1) gives
        ' Texty(0). Convert.ToInt16 rounds the Decimal value. With an empty list nothing is
        ' stored, but _texty still runs.
        If _textListBox.Items.Count > 0 Then Texty(_textListBox.SelectedIndex + 1)._StrokeWidth = Convert.ToInt16(_textStrokeUpDown.Value)
        _texty()
    End Sub
    Private Sub OnStrokeOnlyChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _textStrokeCheckBox.CheckedChanged
        ' Here _texty runs before the flag is stored in the selected entry, the reverse of the
        ' order in OnStrokeWidthChanged.
        _texty()
        If _textListBox.Items.Count > 0 Then Texty(_textListBox.SelectedIndex + 1)._StrokeOnly = _
            _textStrokeCheckBox.Checked
    End Sub
End Class
