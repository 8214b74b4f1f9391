' Handles the size and quality presets, toggles controls to match, and starts or stops a batch run
' from the play button. OnSizePresetChanged reads the chosen _itemList entry, sets the size
' controls, _zoomFactor and _zoomMode, then calls resizeVelikosti to apply
' ProjectStorage.ViewMode. OnStartClick checks and creates the output folder and asks about files
' already there. It then sets _isDirty and calls SetWorkingState before enabling _batchTimer.
' SetWorkingState switches the UI between busy and idle from _isDirty and _isLocked, and the two
' preview methods draw into new bitmaps and dispose the images they replace.
Imports System.IO
Imports Microsoft.VisualBasic.CompilerServices

Partial Public Class Form1
    Inherits Form

    ''' <summary>
    ''' Runs on every index change, including the ones it triggers itself by setting
    ''' _basicSizeComboBox.SelectedIndex in the skip case below.
    ''' </summary>
    Private Sub OnSizePresetChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _basicSizeComboBox.SelectedIndexChanged
        ' Each _itemList entry is read by position: field 0 picks the branch below, fields 2 and 3
        ' hold the size and field 4 its unit. Field 5 goes to _focusedIndex and field 6 to
        ' _resizeToolStripTextBox.
        _focusedIndex = CShort(_itemList.Item(_basicSizeComboBox.SelectedIndex)(5))
        If _itemList.Item(_basicSizeComboBox.SelectedIndex)(6) <> String.Empty Then
            _resizeToolStripTextBox.Text = CStr(_itemList.Item(_basicSizeComboBox.SelectedIndex)(6))
        Else
            _resizeToolStripTextBox.Text = String.Empty
        End If
        ' Field 0 of the entry is matched against three fixed strings from StringTable, and all
        ' other entries take the Case Else branch.
        Select Case _itemList.Item(_basicSizeComboBox.SelectedIndex)(0)
            ' This entry turns every size control off and sets a 1.0 pixel zoom. It records
            ' PreviousIndex and exits, so neither the zoom calculation below nor resizeVelikosti
            ' runs.
            Case StringTable.GetString(464193969)
                _descWidthUpDown.Enabled = False
                _descHeightUpDown.Enabled = False
                _sizeProcComboBox.Enabled = False
                _sizeProcComboBox.SelectedIndex = 0
                ProjectStorage.SetPanelEnabled(False)
                _resizeToolStripTextBox.Enabled = False
                _resizeSaveToolStripButton.Enabled = False
                _resizeCopyToolStripButton.Enabled = False
                _resizeDeleteToolStripButton.Enabled = False
                _zoomFactor = 1.0F
                _zoomMode = ZoomMode.Pixels
                PreviousIndex = CShort(_basicSizeComboBox.SelectedIndex)
                Exit Sub
            ' This entry opens the size controls but leaves only copy enabled among the resize
            ' buttons. It falls through to the zoom calculation.
            Case StringTable.GetString(464193624)
                _descWidthUpDown.Enabled = True
                _descHeightUpDown.Enabled = True
                _sizeProcComboBox.Enabled = True
                _sizeProcComboBox.SelectedIndex = 0
                ProjectStorage.SetPanelEnabled(True)
                _resizeToolStripTextBox.Enabled = False
                _resizeSaveToolStripButton.Enabled = False
                _resizeCopyToolStripButton.Enabled = True
                _resizeDeleteToolStripButton.Enabled = False
            ' This entry is never kept as a selection: it moves one further in the direction the
            ' user was going. Setting SelectedIndex raises this handler again for the neighbour.
            ' For example, with PreviousIndex 2 and the user picking 3, the index becomes 4, and
            ' the second call records PreviousIndex as 4.
            Case StringTable.GetString(464193654)
                If _basicSizeComboBox.SelectedIndex > PreviousIndex Then
                    _basicSizeComboBox.SelectedIndex = _basicSizeComboBox.SelectedIndex + 1
                End If
                If _basicSizeComboBox.SelectedIndex < PreviousIndex Then
                    _basicSizeComboBox.SelectedIndex = _basicSizeComboBox.SelectedIndex - 1
                End If
                Exit Sub
            ' Entries whose field 0 equals one more fixed string get full save, copy, delete and
            ' name editing plus the panel. All other entries get copy only.
            Case Else
                Dim sizeIndex As Short = CShort(_basicSizeComboBox.SelectedIndex)
                _descWidthUpDown.Enabled = True
                _descHeightUpDown.Enabled = True
                _sizeProcComboBox.Enabled = True
                If _itemList.Item(sizeIndex)(0) = StringTable.GetString(464193544) Then
                    _resizeToolStripTextBox.Enabled = True
                    _resizeSaveToolStripButton.Enabled = True
                    _resizeCopyToolStripButton.Enabled = True
                    _resizeDeleteToolStripButton.Enabled = True
                    ProjectStorage.SetPanelEnabled(True)
                Else
                    _resizeToolStripTextBox.Enabled = False
                    _resizeSaveToolStripButton.Enabled = False
                    _resizeCopyToolStripButton.Enabled = True
                    _resizeDeleteToolStripButton.Enabled = False
                    ProjectStorage.SetPanelEnabled(False)
                End If
                ' For a pixel entry the sizes are copied only when both are positive, so a 0 width
                ' or height keeps whatever the up-downs already held. Other units select mode 1
                ' and put the value of field 2 into the width control only.
                If _itemList.Item(sizeIndex)(4) = SizeUnit.px Then
                    _sizeProcComboBox.SelectedIndex = 0
                    If _itemList.Item(sizeIndex)(2) > 0 And _itemList.Item(sizeIndex)(3) > 0 Then
                        _descWidthUpDown.Value = CDec(_itemList.Item(sizeIndex)(2))
                        _descHeightUpDown.Value = CDec(_itemList.Item(sizeIndex)(3))
                    End If
                Else
                    _sizeProcComboBox.SelectedIndex = 1
                    _descWidthUpDown.Value = CDec(_itemList.Item(sizeIndex)(2))
                End If
        End Select
        ' Pixel mode: FitSize fits the source size held in _currentState.RightEdges into the
        ' requested box. The zoom is the source width over the fitted width. For example, a 4000
        ' px wide source fitted to 800 px wide gives 5.
        If _sizeProcComboBox.SelectedIndex = 0 Then
            _zoomMode = ZoomMode.Pixels
            Dim fitted() As Integer
            If _currentState.RightEdges(0) > 0 And _currentState.RightEdges(1) > 0 Then
                If _descWidthUpDown.Value > 0 And _descHeightUpDown.Value > 0 Then
                    fitted = Config.FitSize(_currentState.RightEdges(0), _currentState.RightEdges(1), CInt(_descWidthUpDown.Value), CInt(_descHeightUpDown.Value), CSng(0), CSng(0), False)
                    _zoomFactor = CSng((_currentState.RightEdges(0) / fitted(0)))
                Else
                    ' Without a positive target size, or without a known source size, the zoom
                    ' falls back to 1.
                    _zoomFactor = 1.0F
                End If
            Else
                _zoomFactor = 1.0F
            End If
        Else
            ' Percent mode uses the width control's value directly as the factor, so 50 stays 50.
            _zoomFactor = CSng(_descWidthUpDown.Value)
            _zoomMode = ZoomMode.Percent
        End If
        ' Recorded only here and in the first case, so the skip case compares against the last
        ' entry that was actually kept.
        PreviousIndex = CShort(_basicSizeComboBox.SelectedIndex)
        resizeVelikosti()
    End Sub
    ''' <summary>
    ''' Only the two editable kinds of entry are affected. ViewMode 0 enables both sides, 1 forces
    ''' pixel mode with only width editable, and 2 forces pixel mode with only height editable.
    ''' Other ViewMode values change nothing, and the zoom is not recomputed here.
    ''' </summary>
    Public Sub resizeVelikosti()
        If _itemList.Item(_basicSizeComboBox.SelectedIndex)(0) = StringTable.GetString(464193624) _
            Or _itemList.Item(_basicSizeComboBox.SelectedIndex)(0) = StringTable.GetString(464193544) _
            Then
            Select Case ProjectStorage.ViewMode
                Case 0
                    _descWidthUpDown.Enabled = True
                    _descHeightUpDown.Enabled = True
                Case 1
                    _sizeProcComboBox.SelectedIndex = 0
                    _descWidthUpDown.Enabled = True
                    _descHeightUpDown.Enabled = False

                Case 2
                    _sizeProcComboBox.SelectedIndex = 0
                    _descWidthUpDown.Enabled = False
                    _descHeightUpDown.Enabled = True

            End Select
        End If

    End Sub
    ''' <summary>
    ''' A disabled side is reported as 0. For example, ViewMode 1 disables height, so OutputHeight
    ''' becomes 0 and only the width counts in the start check.
    ''' </summary>
    Private Sub UpdateOutputSize()
        If _descWidthUpDown.Enabled Then
            OutputWidth = CInt(_descWidthUpDown.Value)
        Else
            OutputWidth = 0
        End If
        If _descHeightUpDown.Enabled Then
            OutputHeight = CInt(_descHeightUpDown.Value)
        Else
            OutputHeight = 0
        End If
    End Sub
    ''' <summary>
    ''' Serves as both start and stop. Once _isDirty or _isLocked is set, a click reaches the final
    ''' Else and ends the run instead.
    ''' </summary>
    Private Sub OnStartClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _playButton.Click
        ' If no output folder is given, OK falls back to _pathStatusLabel.Text with a trailing
        ' backslash. Cancel ends the start here.
        If _pathToolStripTextBox.Text = String.Empty Then
            If MessageBox.Show(ResourceTable.Messages.Item(1039).ToString.Replace(StringTable.GetString(464214256), StringTable.GetString(464214434)), Application.ProductName, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then
                _isDirty = False
                Exit Sub
            Else
                _pathToolStripTextBox.Text = Helpers.AddBackslash(_pathStatusLabel.Text)
            End If
        End If
        ' The output folder (path plus SubfolderName) is compared with _pathStatusLabel.Text,
        ' ignoring case and trailing slashes. A match is refused with a warning.
        If (Helpers.AddBackslash(_pathToolStripTextBox.Text) & AppConfig.SubfolderName).TrimEnd("/"c, "\"c).ToLower = _pathStatusLabel.Text.TrimEnd("/"c, "\"c).ToLower Then
            MessageBox.Show(CStr(ResourceTable.Messages(1012)), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            _isDirty = False
            Exit Sub
        Else
            ' The list of failed conversions is cleared and the chosen path is saved to Config
            ' before any folder work can fail.
            FailedConversions.Clear()
            Config.WriteValue(StringTable.GetString(464194530), _pathToolStripTextBox.Text)
            ' This is read once, so the SetThumbnailsPaused(False) near the end, and the one before each
            ' early exit, pairs with the SetThumbnailsPaused(True) here.
            Dim timerWasEnabled As Boolean = _thumbTimer.Enabled
            If timerWasEnabled Then
                SetThumbnailsPaused(True)
            End If
            _pathToolStripTextBox.Text = Helpers.AddBackslash(_pathToolStripTextBox.Text)
            ' SourceFolder ends with a backslash, so names from _outputNames can be appended to it
            ' directly when the code checks for existing files.
            SourceFolder = _pathToolStripTextBox.Text & Helpers.AddBackslash(AppConfig.SubfolderName)
            ' A CreateDirectory failure shows message 1014, and a failure caught by the outer Try
            ' shows message 1013. Each of these exits resumes the thumbnail timer if it had been
            ' paused.
            Try
                If Not Directory.Exists(SourceFolder) Then
                    Try
                        System.IO.Directory.CreateDirectory(SourceFolder)
                    Catch ex As Exception
                        MessageBox.Show(CStr(ResourceTable.Messages.Item(1014)), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        If timerWasEnabled Then SetThumbnailsPaused(False)
                        Exit Sub
                    End Try
                End If
            Catch ex As Exception
                MessageBox.Show(CStr(ResourceTable.Messages.Item(1013)), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                If timerWasEnabled Then SetThumbnailsPaused(False)
                Exit Sub
            End Try
            ' A new run starts only when idle and with at least one image selected.
            If Not (_isDirty Or _isLocked) Then
                If _imageListView.SelectedItems.Count > 0 Then
                    If Not _isDirty Then

                        UpdateOutputSize()
                        'kontrola jestli jsou rozmery vetsi nez 0x0
                        If ((_basicSizeComboBox.SelectedIndex = 0) Or ((_basicSizeComboBox.SelectedIndex > 0) And ((OutputWidth > 0) Or (OutputHeight > 0)))) Then
                            _existingFiles.Clear()
                            Dim mIndex As Short
                            ' Collects the output names that already exist in SourceFolder.
                            For mIndex = 0 To CShort(_outputNames.Count - 1)
                                If System.IO.File.Exists(CStr(SourceFolder & _outputNames.Item(mIndex))) Then
                                    _existingFiles.Add(_outputNames.Item(mIndex))
                                End If
                            Next
                            If _existingFiles.Count > 0 Then
                                ' The prompt text comes from a late-bound call on String whose
                                ' member name and format come from StringTable. Word form 0 is
                                ' used for a single file and 1 otherwise. Yes sets _overwriteAll,
                                ' No clears it, and Cancel empties the list and exits.
                                Dim mResult As DialogResult = MessageBox.Show(CStr(NewLateBinding.LateGet(Nothing, GetType(String), StringTable.GetString(464194400), New Object() {ResourceTable.Messages.Item(504), Environment.NewLine, Config.FormatCount(CUShort(_existingFiles.Count), StringTable.GetString(464194413)), AppConfig.SubfolderName, IIf(_existingFiles.Count = 1, ResourceTable.GetWordForm(CStr(ResourceTable.Messages.Item(38)), CByte(0)), ResourceTable.GetWordForm(CStr(ResourceTable.Messages.Item(38)), CByte(1)))}, Nothing, Nothing, Nothing)), Application.ProductName, System.Windows.Forms.MessageBoxButtons.YesNoCancel, System.Windows.Forms.MessageBoxIcon.Question)
                                If mResult = Windows.Forms.DialogResult.Cancel Then
                                    _existingFiles.Clear()
                                    If timerWasEnabled Then SetThumbnailsPaused(False)
                                    Exit Sub
                                End If
                                If mResult = Windows.Forms.DialogResult.No Then
                                    _overwriteAll = False
                                End If
                                If mResult = Windows.Forms.DialogResult.Yes Then
                                    _overwriteAll = True
                                End If
                            End If
                            ' And binds tighter than Or here, so this passes for mode 0, or for
                            ' mode 1 with a nonzero width.
                            If _sizeProcComboBox.SelectedIndex = 0 Or _sizeProcComboBox.SelectedIndex = 1 And _descWidthUpDown.Value <> 0 Then
                                _fileNamePreviewTextBox.Clear()
                                ' A percent run starts only at 100 or below. For example, 150
                                ' starts nothing and shows no message.
                                If _sizeProcComboBox.SelectedIndex = 1 Then
                                    If _descWidthUpDown.Value <= 100 Then
                                        ' _isDirty is set before SetWorkingState so that it takes
                                        ' the busy branch. _batchTimer is enabled only after the
                                        ' UI is locked.
                                        FileIndex = 0
                                        _isDirty = True
                                        SetWorkingState()
                                        _batchTimer.Enabled = True
                                    End If
                                Else
                                    FileIndex = 0
                                    _isDirty = True
                                    SetWorkingState()
                                    _batchTimer.Enabled = True
                                End If
                            Else
                                MessageBox.Show(CStr(ResourceTable.Messages.Item(1004)), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If
                        Else
                            MessageBox.Show(CStr(ResourceTable.Messages.Item(1002) & StringTable.GetString(464213314)), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        End If
                    End If
                End If
            Else
                ' A click during a run clears both flags, restores the idle UI and stops
                ' _batchTimer.
                _isDirty = False
                _isLocked = False
                SetWorkingState()
                _batchTimer.Enabled = False
            End If
            If timerWasEnabled Then
                SetThumbnailsPaused(False)
            End If
        End If
    End Sub
    Private Sub SetNavigationEnabled(ByVal enabled As Boolean)
        _refreshToolStripButton.Enabled = enabled
        _commandSortWhMenuItem.Enabled = enabled
    End Sub
    Private Sub SetToolsEnabled(ByVal enabled As Boolean)
        _rotLeftToolStripButton.Enabled = enabled
        _rotRightToolStripButton.Enabled = enabled
        _leftToolStripButton.Enabled = enabled
        _rightToolStripButton.Enabled = enabled
    End Sub
    Private Sub LayoutButtons()
        ' _playButton sits 10 px from the right edge, and the other buttons follow it with a 5 px
        ' gap. The fourth button is placed only in styl mode.
        _playButton.Left = ClientSize.Width - _playButton.Width - 10
        Helpers.PlaceBeside(_previewButton, _playButton, 5, False)
        Helpers.PlaceBeside(_saveImageButton, _previewButton, 5, False)
        If rezim = _rezim.styl Then
            Helpers.PlaceBeside(_styleRefreshButton, _saveImageButton, 5, False)
        End If
    End Sub
    ''' <summary>
    ''' Busy when either flag is set. When both are set, message 503 wins because it is assigned
    ''' second.
    ''' </summary>
    Private Sub SetWorkingState()
        If _isDirty Or _isLocked Then
            SetBusyState(True)
            If _isDirty Then
                _statusTextLabel.Text = CStr(ResourceTable.Messages(502))
            End If
            If _isLocked Then
                _statusTextLabel.Text = CStr(ResourceTable.Messages(503))
            End If
            SetControlsEnabled(False)
            _playButton.Text = CStr(ResourceTable.Messages(29) & StringTable.GetString(464194444))
            _previewButton.Enabled = False
            SetToolsEnabled(False)
            SetNavigationEnabled(False)
            If _isDirty Then
                ' The output folder is created again if it has gone missing since OnStartClick.
                If Not Directory.Exists(SourceFolder) Then
                    Directory.CreateDirectory(SourceFolder)
                End If
            End If
            ' The progress bar counts one step per selected image.
            _progressBar.Maximum = _imageListView.SelectedItems.Count
        Else
            SetBusyState(False)
            SetControlsEnabled(True)
            ' In this branch both flags are already False, so the folder strings are always
            ' cleared and both Nacti calls always run.
            OriginalsFolder = String.Empty
            PreviewFolder = String.Empty
            SourceFolder = String.Empty
            _statusTextLabel.Text = Nothing
            SetToolsEnabled(True)
            SetNavigationEnabled(True)
            _previewButton.Enabled = True
            _playButton.Text = CStr(ResourceTable.Messages(8))
            _fileCountStatusLabel.Text = StringTable.GetString(464194432) & CStr(_imageListView.Items.Count)
            _progressBar.Value = 0
            If _isDirty = False Then
                Nacti(String.Empty, ListingMode.vyfiltrovane)
            End If
            If _isLocked = False Then
                Nacti(String.Empty, ListingMode.help)
            End If
        End If
        ' Buttons are laid out again after the play button text changes. DoEvents lets the form
        ' repaint before the caller continues.
        LayoutButtons()
        Application.DoEvents()
    End Sub
    Private Sub SetControlsEnabled(ByVal enabled As Boolean)
        _folderListView.Enabled = enabled
        _imageListView.Enabled = enabled
        _folderListView.Enabled = enabled
        _pathToolStripTextBox.Enabled = enabled
        _tabMenuStrip.Enabled = enabled
        _sourceToolStrip.Enabled = enabled
        _fileToolStrip.Enabled = enabled
        InputPanel.Enabled = enabled
        Dim panelIndex As Byte
        ' Each entry of _previewPanels follows the same enabled state.
        For panelIndex = CByte(0) To CByte(_previewPanels.Length - 1)
            _previewPanels(panelIndex).Enabled = enabled
        Next
    End Sub
    Private Sub OnQualityPresetChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _qualityComboBox.SelectedIndexChanged
        ' Index 0 is the custom setting and unlocks the up-down. Indexes 1 to 3 set 50, 75 and
        ' 100.
        Select Case _qualityComboBox.SelectedIndex
            Case Is = 0
                _qualityUpDown.Enabled = True
            Case Is = 1
                _qualityUpDown.Value = 50
            Case Is = 2
                _qualityUpDown.Value = 75
            Case Is = 3
                _qualityUpDown.Value = 100
        End Select
        ' Any index other than 0, including -1, locks the value.
        If _qualityComboBox.SelectedIndex <> 0 Then
            _qualityUpDown.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' One handler serves all three color buttons, and the clicked button is passed on.
    ''' </summary>
    Private Sub OnColorButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _borderColorButton1.Click, _borderColorButton2.Click, _exportColorButton.Click
        ShowColorMenu(CType(sender, Button))
    End Sub
    Private Sub RenderOutputImage()
        ' Drawn only when exactly one image is selected.
        If _imageListView.SelectedItems.Count = 1 Then
            ' This works on a copy, so the turns and flips below never change
            ' _previewPictureBox.Image.
            Dim mSource As Drawing.Bitmap = New Drawing.Bitmap(_previewPictureBox.Image)
            If Not mSource Is Nothing Then
                If _rotateCheckBox.Checked Then
                    Select Case pouzite_otoceni
                        Case otoceni.R90
                            mSource.RotateFlip(RotateFlipType.Rotate90FlipNone)
                        Case otoceni.R180
                            mSource.RotateFlip(RotateFlipType.Rotate180FlipNone)
                        Case otoceni.R270
                            mSource.RotateFlip(RotateFlipType.Rotate270FlipNone)
                        ' A left turn by 90 equals a right turn by 270, so each L case uses the
                        ' mirror of its R case.
                        Case otoceni.L90
                            mSource.RotateFlip(RotateFlipType.Rotate270FlipNone)
                        Case otoceni.L180
                            mSource.RotateFlip(RotateFlipType.Rotate180FlipNone)
                        Case otoceni.L270
                            mSource.RotateFlip(RotateFlipType.Rotate90FlipNone)
                    End Select
                End If
                If _flipCheckBox.Checked Then
                    ' Flipping both ways is the same as a 180 degree turn.
                    If _flipHCheckBox.Checked And _flipVCheckBox.Checked Then
                        mSource.RotateFlip(RotateFlipType.Rotate180FlipNone)
                    Else
                        If _flipHCheckBox.Checked Then
                            mSource.RotateFlip(RotateFlipType.RotateNoneFlipX)
                        End If
                        If _flipVCheckBox.Checked Then
                            ' Rotate180FlipX gives the same result as a vertical flip.
                            mSource.RotateFlip(RotateFlipType.Rotate180FlipX)
                        End If
                    End If
                End If
                ' The image is fitted into the picture box and centered. For example, a 400x300
                ' box with a 400x225 fit gives offsetY 37.5.
                Dim fitted() As Integer = Config.FitSize(mSource.Width, mSource.Height, _resizePictureBox.Width, _resizePictureBox.Height, mSource.HorizontalResolution, mSource.VerticalResolution, False)
                Dim mTemp As New Drawing.Bitmap(_resizePictureBox.Width, _resizePictureBox.Height)
                Dim mGr As Drawing.Graphics = Drawing.Graphics.FromImage(mTemp)
                Dim offsetX As Single = CSng(((_resizePictureBox.Width - fitted(0)) / 2))
                Dim offsetY As Single = CSng(((_resizePictureBox.Height - fitted(1)) / 2))
                ' The whole canvas is filled first, so the margins around the fitted image show
                ' BackgroundColor.
                mGr.Clear(BackgroundColor)
                DrawEffectImage(mGr, mSource, fitted, offsetX, offsetY, fitted(0), fitted(1), EffectDrawMode.draw2)
                ' The old image is disposed only after the new one is assigned, so the box never
                ' shows a disposed image.
                Dim shown As Image = _resizePictureBox.Image
                _resizePictureBox.Image = mTemp
                If shown IsNot Nothing Then shown.Dispose()
                mSource.Dispose()
                mGr.Dispose()
            End If
        End If
    End Sub
    Private Sub RefreshBorderPreview()
        ' Does nothing until the form's handle exists.
        If Me.Created Then
            ' And binds tighter than Or, so the stroke controls are enabled for index 1, or for
            ' index 0 with _borderStretchCheckBox checked.
            If _borderInOutComboBox.SelectedIndex = 0 And _borderStretchCheckBox.Checked Or _borderInOutComboBox.SelectedIndex = 1 Then
                _borderStrokeGroupBox.Enabled = True
                _borderStrokeCheckBox.Enabled = True
            Else
                _borderStrokeGroupBox.Enabled = False
                _borderStrokeCheckBox.Enabled = False
            End If
            ' The line option is available only for color index 1.
            If _borderColorComboBox.SelectedIndex = 1 Then
                _borderLineCheckBox.Enabled = True
            Else
                _borderLineCheckBox.Enabled = False
            End If
            If _previewPictureBox.Image IsNot Nothing Then
                Dim contentSize(1) As Integer
                contentSize(0) = _currentState.RightEdges(0)
                contentSize(1) = _currentState.RightEdges(1)
                ' The canvas takes its size from LeftEdges, while the drawn content uses the
                ' RightEdges size.
                Dim mTemp As New Drawing.Bitmap(_currentState.LeftEdges(0), _currentState.LeftEdges(1))
                Dim mGr As Drawing.Graphics = Drawing.Graphics.FromImage(mTemp)
                Dim shown As Image = _borderPreviewPictureBox.BackgroundImage
                mGr.Clear(BackgroundColor)
                ' With no selection, the background image is left as it was, and mTemp is disposed
                ' below because it is not shown.
                If _imageListView.SelectedItems.Count > 0 Then
                    If Not _previewPictureBox.Image Is Nothing And (_currentState.RightEdges(0) > 0 And _currentState.RightEdges(1) > 0) Then
                        zobrazDetaily(_borderPreviewPictureBox, New Integer() {contentSize(0), contentSize(1)}, mGr, _previewPictureBox.Image, True, True)
                        _borderPreviewPictureBox.BackgroundImage = mTemp
                    Else
                        _borderPreviewPictureBox.BackgroundImage = Nothing
                    End If
                End If
                mGr.Dispose()
                ' The canvas is released when it is not shown, and the picture it replaced when
                ' it is.
                If _borderPreviewPictureBox.BackgroundImage IsNot mTemp Then mTemp.Dispose()
                If shown IsNot Nothing AndAlso shown IsNot _borderPreviewPictureBox.BackgroundImage Then shown.Dispose()
            End If
        End If
    End Sub
End Class
