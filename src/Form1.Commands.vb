' Runs the main form's commands: it rebuilds the favourite-folder drop-down, picks the export
' format, edits the list of saved text formats, changes the selection in _imageListView, deletes
' or renames files, previews and checks output names, and sets which border colour controls are
' enabled. Text formats live in Texty, where slot 0 is never listed. After each add or remove,
' nacti_lvTexty rebuilds _textListBox from Texty. Selecting a row makes ShowSelectedFormat copy
' that entry into the editor controls, and SaveTextFormat copies the controls back into an entry.
' RefreshFileSelection fills _outputNames, which OnNamePatternLeave then scans for an image
' extension.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Removes items from the end of the drop-down back to the last separator, so fixed items above
    ''' it survive. Then LoadFavoriteFolders refills the list and one more item is appended.
    ''' Example: [A, B, separator, F1, F2] loses F2 and F1 and keeps A, B and the separator. With no
    ''' separator, every item is removed.
    ''' </summary>
    Public Sub NactiOblibeneSlozky()
        'Vymaz predchozi polozky mimo pevne pridanych
        If _folderToolStripSplitButton.DropDownItems.Count > 0 Then
            ' The loop walks backwards, so RemoveAt never shifts an index that is still to be
            ' visited.
            For a As Int16 = _folderToolStripSplitButton.DropDownItems.Count - 1 To 0 Step -1
                If TypeOf _folderToolStripSplitButton.DropDownItems(a) Is ToolStripSeparator Then
                    Exit For
                Else
                    _folderToolStripSplitButton.DropDownItems.RemoveAt(a)
                End If
            Next
        End If

        ' Runs after the cleanup. The item added next is appended, so it ends up after whatever
        ' this call adds.
        LoadFavoriteFolders(LoadMode.oblibene, -1)

        'Vytvoreni položky Vice..
        Dim itm As ToolStripItem = _folderToolStripSplitButton.DropDownItems.Add(CStr(ResourceTable.Messages(802)), Icons.FolderImage())

        itm.ImageScaling = ToolStripItemImageScaling.None
        ' Clicking the appended item runs OnSaveFavoriteClicked.
        AddHandler itm.Click, AddressOf OnSaveFavoriteClicked

        RemoveHandler itm.Paint, AddressOf PaintHandlers.PaintItem
        ' The custom paint handler is attached only when AppConfig.ActiveStyle is not empty.
        If AppConfig.ActiveStyle <> String.Empty Then AddHandler itm.Paint, AddressOf PaintHandlers.PaintItem


    End Sub

    ''' <summary>
    ''' The Tag of the clicked item carries its position in _formatToolStripButton, and that
    ''' position is passed as the format index.
    ''' </summary>
    Private Sub OnFormatItemClicked(sender As Object, e As System.EventArgs)
        SelectExportFormat(CInt(DirectCast(sender, ToolStripMenuItem).Tag))
    End Sub

    ''' <summary>
    ''' index is a position in _formatToolStripButton and must also be valid for _exportExtensionComboBox. Only that item
    ''' is checked and all others are unchecked; an index past the end checks nothing and leaves txt
    ''' empty.
    ''' </summary>
    Private Sub SelectExportFormat(index As Byte)

        Dim i As Int16 = 0
        Dim txt As String = String.Empty

        ' Each drop-down item is cast to ToolStripMenuItem, and i follows its position. Example:
        ' index 2 checks the third item and takes its Text; every other item is unchecked.
        For Each mnu As ToolStripMenuItem In _formatToolStripButton.DropDownItems
            If i = index Then
                mnu.Checked = True
                txt = mnu.Text
            Else
                mnu.Checked = False
            End If
            i += 1
        Next


        ' Changing SelectedIndex raises OnExportFormatChanged, which calls this method again with
        ' the same index and then RefreshFileSelection. Setting an unchanged SelectedIndex raises
        ' no further event, so the round trip ends there.
        _exportExtensionComboBox.SelectedIndex = index
        _formatToolStripButton.Text = txt
    End Sub

#Region "Text"
    ''' <summary>
    ''' Skipped when the list is empty or no row is selected (SelectedIndex -1).
    ''' </summary>
    Private Sub ShowSelectedFormat(ByVal sender As Object, ByVal e As System.EventArgs) Handles _textListBox.SelectedIndexChanged

        If _textListBox.Items.Count > 0 AndAlso _textListBox.SelectedIndex >= 0 Then


            ' Texty is 1-based: slot 0 is never listed, so row r of _textListBox is Texty(r + 1).
            Dim index As Int32 = _textListBox.SelectedIndex + 1
            'Nastavení hodnot
            Try
                ' If this assignment throws, the font combo keeps its previous text and the
                ' remaining fields still load.
                _textFontComboBox.Text = Texty(index)._FontFamily
            Catch ex As Exception

            End Try

            _stringSizeUpDown.Value = Texty(index)._FontSize
            _textValueBox.Text = Texty(index)._Text
            _textBackgroundCheckBox.Checked = Texty(index)._Background
            _textBackgroundColorButton.BackColor = Texty(index)._BackgroundColor
            _stringBoldCheckBox.Checked = Texty(index)._Bold
            _stringItalicCheckBox.Checked = Texty(index)._Italic
            _stringUnderlineCheckBox.Checked = Texty(index)._Underline
            ' Runs after the three style boxes get their stored values, so their backgrounds match
            ' the entry being shown.
            HighlightCheckedBoxes()
            _textColorButton.BackColor = Texty(index)._Color
            _textStrokeCheckBox.Checked = Texty(index)._StrokeOnly
            _textStrokeColorButton.BackColor = Texty(index)._StrokeColor
            ' NumericUpDown.Value throws when set outside Minimum..Maximum, so Maximum is raised
            ' first. Example: a stored width of 30 with Maximum 20 makes Maximum 30 before Value
            ' is set. The margin below works the same way.
            If Texty(index)._StrokeWidth > _textStrokeUpDown.Maximum Then _textStrokeUpDown.Maximum = Texty(index)._StrokeWidth
            _textStrokeUpDown.Value = Texty(index)._StrokeWidth
            ' Unlike the up-downs, the scroll bars' ranges are not widened, so stored
            ' transparencies must already lie within their Minimum..Maximum.
            _textTransHScrollBar.Value = Texty(index)._Transparency
            _textBackTransHScrollBar.Value = Texty(index)._BackgroundTransparency
            _textTypeComboBox.SelectedIndex = Texty(index)._Type
            If Texty(index)._Offset > _textMarginUpDown.Maximum Then _textMarginUpDown.Maximum = Texty(index)._Offset
            _textMarginUpDown.Value = Texty(index)._Offset


            ProjectStorage.SelectRadioByTag(AdjustmentsGroup, Texty(index)._Align)

            _texty_prev(0, 0, Nothing, 0)

        End If
    End Sub

    ''' <summary>
    ''' While checked, a style box gets design.colorActivated as its background; unchecked, it goes
    ''' back to Transparent. Call this after changing any of the three boxes.
    ''' </summary>
    Private Sub HighlightCheckedBoxes()
        With _stringBoldCheckBox
            If .Checked Then

                .BackColor = design.colorActivated
            Else
                .BackColor = Color.Transparent
            End If
        End With

        With _stringItalicCheckBox
            If .Checked Then
                .BackColor = design.colorActivated
            Else
                .BackColor = Color.Transparent
            End If
        End With

        With _stringUnderlineCheckBox
            If .Checked Then
                .BackColor = design.colorActivated
            Else
                .BackColor = Color.Transparent
            End If
        End With
    End Sub


    ''' <summary>
    ''' The flag is inverted: True disables the text editor controls and False enables them.
    ''' nacti_lvTexty passes True when no entries exist and False once at least one is listed.
    ''' </summary>
    Private Sub SetEditorEnabled(nastav As Boolean)
        Dim enable As Boolean

        enable = Not (nastav)
        _textFontComboBox.Enabled = enable
        _stringSizeUpDown.Enabled = enable
        _textColorButton.Enabled = enable
        AdjustmentsGroup.Enabled = enable
        ' Every control in AdjustmentsGroup is cast to RadioButton here, so the group must hold
        ' only radio buttons, or the loop throws InvalidCastException.
        For Each r As RadioButton In AdjustmentsGroup.Controls
            r.Enabled = enable
        Next
        _textBackgroundCheckBox.Enabled = enable
        _textBackgroundColorButton.Enabled = enable
        _textTypeComboBox.Enabled = enable
        _textTypeComboBox.Enabled = enable
        _textValueBox.Enabled = enable
        _textCharComboBox.Enabled = enable
        _addPresetButton.Enabled = enable
        _textTransHScrollBar.Enabled = enable

        _stringBoldCheckBox.Enabled = enable
        _stringItalicCheckBox.Enabled = enable
        _stringUnderlineCheckBox.Enabled = enable
        _textStrokeCheckBox.Enabled = enable
        _textStrokeGroupBox.Enabled = enable
        _textBackTransHScrollBar.Enabled = enable
        _textBackgroundProcUpDown.Enabled = enable
        _textTransUpDown.Enabled = enable
        _textInsertButton.Enabled = enable
        _textMarginUpDown.Enabled = enable

        _texty()
    End Sub

    ''' <summary>
    ''' The new entry goes one slot past the current upper bound. Example: upper bound 3 gives n =
    ''' 4. An empty title adds nothing.
    ''' </summary>
    Private Sub AddTextFormat()
        Dim n As Short = Texty.GetUpperBound(0) + 1
        Dim title As String = Config.AskText(CStr(ResourceTable.Messages(166)), String.Empty)

        If title <> String.Empty Then
            ReDim Preserve Texty(n)
            ' With clear_tb True, the title becomes both the entry's text and its list title.
            SaveTextFormat(n, title, True)
            ' The rebuild selects the last row, which is the new entry. Without a licence, the cap
            ' in nacti_lvTexty can trim the new entry away again.
            nacti_lvTexty()
        End If
    End Sub

    Private Sub OnAddClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _textAddButton.Click
        AddTextFormat()
    End Sub

    ''' <summary>
    ''' Copies the editor controls into Texty(n). It runs when the form is created or when
    ''' ProjectStorage is not loading. An exception, for example n past the upper bound, shows
    ''' message 1027 and can leave the entry partly written.
    ''' </summary>
    Private Sub SaveTextFormat(ByVal n As Int16, ByVal title As String, ByVal clear_tb As Boolean)
        If Me.Created Or Not (ProjectStorage.IsLoading) Then
            Try

                Dim i As Int32 = n
                'Nastaveni hodnot
                For Each r As RadioButton In AdjustmentsGroup.Controls
                    If r.Checked Then
                        Texty(i)._Align = CType(r.Tag, _text_align)
                        Exit For
                    End If
                Next
                Texty(i)._Background = _textBackgroundCheckBox.Checked
                Texty(i)._BackgroundTransparency = _textBackTransHScrollBar.Value
                Texty(i)._BackgroundColor = _textBackgroundColorButton.BackColor
                Texty(i)._Bold = _stringBoldCheckBox.Checked
                Texty(i)._Italic = _stringItalicCheckBox.Checked
                Texty(i)._Underline = _stringUnderlineCheckBox.Checked
                Texty(i)._Color = _textColorButton.BackColor
                Texty(i)._StrokeOnly = _textStrokeCheckBox.Checked
                Texty(i)._StrokeColor = _textStrokeColorButton.BackColor
                Texty(i)._StrokeWidth = CShort(_textStrokeUpDown.Value)
                Texty(i)._Transparency = _textTransHScrollBar.Value

                Texty(i)._FontFamily = _textFontComboBox.Text
                Texty(i)._FontFamilyIndex = _textFontComboBox.SelectedIndex
                Texty(i)._FontSize = _stringSizeUpDown.Value
                Texty(i)._Type = _textTypeComboBox.SelectedIndex
                Texty(i)._Offset = _textMarginUpDown.Value
                If (clear_tb) Then
                    Texty(i)._Text = title
                Else
                    Texty(i)._Text = _textValueBox.Text
                End If
                ' An empty title leaves the existing list title unchanged.
                If (title <> String.Empty) Then
                    Texty(i)._TitleInList = title
                End If

            Catch ex As Exception
                MessageBox.Show(CStr(ResourceTable.Messages(1027)), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' An upper bound above 0 means at least one listed entry, because slot 0 is never shown. Rows
    ''' 0..n-1 of _textListBox show Texty(1..n).
    ''' </summary>
    Public Sub nacti_lvTexty()
        Try

            If Texty.GetUpperBound(0) > 0 Then
                Dim n As Int16 = Texty.GetUpperBound(0)
                ' Without a licence at most two formats are listed. ReDim Preserve keeps upper
                ' bound 2, the two listed, and drops every entry above it.
                If Not AppFlags.IsLicensed AndAlso Texty.GetUpperBound(0) > 2 Then
                    n = 2
                    ReDim Preserve Texty(2)

                    MessageBox.Show(CStr(ResourceTable.Messages(1019)), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                Dim s As String
                _textListBox.Items.Clear()
                For i As Int16 = 1 To n
                    ' An untitled entry is shown as message 22, then a fixed string from
                    ' StringTable, then its slot number. Example: slot 3 ends in "3".
                    If Texty(i)._TitleInList = String.Empty Then
                        s = ResourceTable.Messages(22) & StringTable.GetString(464213370) & i
                    Else
                        s = Texty(i)._TitleInList
                    End If
                    _textListBox.Items.Add(s)
                Next
                ' After Clear the selection is -1, so selecting the last row always changes it.
                ' ShowSelectedFormat then loads Texty(n) into the editor.
                _textListBox.SelectedIndex = _textListBox.Items.Count - 1

                SetEditorEnabled(False)

            Else
                ' Upper bound 0 means only slot 0 exists. The list and the text box are emptied
                ' and the editor is disabled.
                _textListBox.Items.Clear()
                _textValueBox.Text = String.Empty
                SetEditorEnabled(True)
            End If
        Catch ex As Exception
            MessageBox.Show(CStr(ResourceTable.Messages(1027)), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Shifts every entry after the selected one down by one slot, then shrinks the array. Example:
    ''' 4 rows with row 1 selected (Texty(2)) runs i = 3 and 4, so Texty(2) = Texty(3) and Texty(3)
    ''' = Texty(4), and the ReDim leaves upper bound 3.
    ''' </summary>
    Private Sub OnRemoveClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _textRemoveButton.Click
        If _textListBox.Items.Count > 0 Then
            For i As Int16 = _textListBox.SelectedIndex + 2 To _textListBox.Items.Count
                Texty(i - 1) = Texty(i)
            Next
            ' The row count equals the upper bound before removal, because nacti_lvTexty lists
            ' slots 1..upper bound. Count - 1 is therefore the new upper bound.
            ReDim Preserve Texty(_textListBox.Items.Count - 1)
            nacti_lvTexty()
        End If

    End Sub

    ''' <summary>
    ''' Inserts str at SelectionStart by splitting Text there. Selected text is kept, not replaced.
    ''' Example: "abcd" with the caret at 2 and str "X" gives "abXcd".
    ''' </summary>
    Public Sub TextBox_Insert(ByRef zdroj As TextBox, str As String)
        zdroj.Text = zdroj.Text.Substring(0, zdroj.SelectionStart) & str & zdroj.Text.Substring(zdroj.SelectionStart)
    End Sub


    Private Sub OnInsertSnippetClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _addPresetButton.Click
        ' Column 0 of act holds the text inserted for the chosen _textCharComboBox row.
        TextBox_Insert(_textValueBox, act(_textCharComboBox.SelectedIndex, 0))
        _texty_prev(0, 0, Nothing, 0)
    End Sub

#End Region

    Private Sub OnAboutClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _helpAboutMenuItem.Click
        Helpers.ShowInfo()
    End Sub

    Private Sub OnRefreshClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _refreshToolStripButton.Click
        ' SetThumbnailsPaused(True) is called before Nacti reloads the listing.
        SetThumbnailsPaused(True)
        Nacti(String.Empty, ListingMode.Default)
    End Sub

    ''' <summary>
    ''' _autoRefresh is cleared and the busy state is set for the whole loop. RefreshStatus runs
    ''' once at the end, not once per item.
    ''' </summary>
    Private Sub OnSelectAllClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _selectAllFilesMenuItem.Click
        If _imageListView.Items.Count > 0 Then
            _autoRefresh = False
            SetBusyState(True)
            For x As Int16 = 0 To _imageListView.Items.Count - 1
                _imageListView.Items(x).Selected = True
            Next
            RefreshStatus(StatusMode.Normal)
            SetBusyState(False)
            _autoRefresh = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as select-all: one RefreshStatus after the loop, with _autoRefresh restored
    ''' last.
    ''' </summary>
    Private Sub OnDeselectAllClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _deselectAllMenuItem.Click
        If _imageListView.Items.Count > 0 Then
            _autoRefresh = False
            SetBusyState(True)
            For x As Int16 = 0 To _imageListView.Items.Count - 1
                _imageListView.Items(x).Selected = False
            Next
            RefreshStatus(StatusMode.Normal)
            SetBusyState(False)
            _autoRefresh = True
        End If
    End Sub

    ''' <summary>
    ''' Flips each item's Selected flag, using the same pattern as select-all.
    ''' </summary>
    Private Sub OnInvertSelectionClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _selectInvertMenuItem.Click
        If _imageListView.Items.Count > 0 Then
            _autoRefresh = False
            SetBusyState(True)
            For x As Int16 = 0 To _imageListView.Items.Count - 1
                _imageListView.Items(x).Selected = Not _imageListView.Items(x).Selected
            Next
            RefreshStatus(StatusMode.Normal)
            SetBusyState(False)
            _autoRefresh = True
        End If
    End Sub

    ''' <summary>
    ''' Close runs only on OK. Dispose always runs, because a form shown with ShowDialog is not
    ''' disposed when it closes.
    ''' </summary>
    Private Sub OnSettingsClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _programOptionsMenuItem.Click
        Dim f As New nastaveni()
        f.ShowDialog()

        If f.DialogResult = System.Windows.Forms.DialogResult.OK Then
            f.Close()
        End If
        f.Dispose()
    End Sub

    Private Sub OnResultNameModeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _resultNameComboBox.SelectedIndexChanged
        ' Only mode 1 uses _fileNamePatternTextBox; every other mode disables it together with _exportInsertButton.
        If _resultNameComboBox.SelectedIndex = 1 Then
            _fileNamePatternTextBox.Enabled = True
            _exportInsertButton.Enabled = True
        Else
            _fileNamePatternTextBox.Enabled = False
            _exportInsertButton.Enabled = False
        End If
        RefreshFileSelection()
    End Sub

    ''' <summary>
    ''' Runs only in pattern mode with names present. Each lowercased output name must contain "."
    ''' followed by an extension from column 2 of ImageFormats. The match can fall anywhere in the
    ''' name, so "a.jpgx" passes for "jpg".
    ''' </summary>
    Private Sub OnNamePatternLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _fileNamePatternTextBox.Leave

        If _resultNameComboBox.SelectedIndex = 1 AndAlso _outputNames.Count > 0 Then
            Dim hasExtension As Boolean
            Dim i As Int16
            Dim chyby As String
            Dim k As Int16
            Dim j As Byte
            For i = 0 To _outputNames.Count - 1
                hasExtension = False

                For k = 0 To ImageFormats.GetUpperBound(0)
                    If _outputNames(i).ToString.ToLower.IndexOf("." & ImageFormats(k, 2)) <> -1 Then
                        hasExtension = True
                        Exit For
                    End If
                Next

                ' Builds the quoted list of allowed extensions for the message. Example: columns
                ' "jpg" and "png" give 'jpg', 'png'. It is rebuilt identically for each name.
                chyby = "'"
                For j = 0 To ImageFormats.GetUpperBound(0)
                    If j > 0 Then chyby &= "', '"
                    chyby &= ImageFormats(j, 2)
                Next
                chyby &= "'"

                If Not hasExtension Then

                    ' Warns only when OnNamePatternChanged set _patternChanged, then clears it, so each retry
                    ' gives at most one message. The first bad name stops the check.
                    If _patternChanged Then


                        MessageBox.Show(CStr(ResourceTable.Messages(1033) & StringTable.GetString(464213370) & chyby), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        ' Moves focus back to the pattern box so the user can correct the pattern.
                        _fileNamePatternTextBox.Focus()
                        _patternChanged = False
                    End If
                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub OnUnusedClick(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub OnNamePatternChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _fileNamePatternTextBox.TextChanged
        ' Lets the next Leave show the extension warning again.
        _patternChanged = True
        RefreshFileSelection()
    End Sub

    ''' <summary>
    ''' Rebuilds _outputNames and the preview, then sets _playButton.Enabled. Mode 0 names each
    ''' selected file with Config.OutputName and skips the duplicate check. Every other mode
    ''' composes names from the pattern, checks them for duplicates and stops at the first one.
    ''' </summary>
    Private Sub RefreshFileSelection()

        Dim duplicate As Boolean = False
        _exportStatusLabel.Text = String.Empty
        If _imageListView.SelectedItems.Count > 0 Then
            _fileNamePreviewTextBox.Text = String.Empty
            _outputNames.Clear()
            Dim outputName As String = Nothing
            Dim i As Int16

            If _resultNameComboBox.SelectedIndex = 0 Then
                For i = 0 To _imageListView.SelectedItems.Count - 1
                    ' Entries are separated by a comma and a line break, and no separator comes
                    ' before the first entry.
                    If Not _fileNamePreviewTextBox.Text = String.Empty Then _fileNamePreviewTextBox.Text &= ", " & vbNewLine
                    outputName = dodej_priponu(Config.OutputName(_imageListView.SelectedItems(i).Name))
                    _fileNamePreviewTextBox.Text &= outputName
                    _outputNames.Add(outputName)

                Next
            Else
                Dim j As Int16
                For i = 0 To _imageListView.SelectedItems.Count - 1
                    If Not _fileNamePreviewTextBox.Text = String.Empty Then
                        _fileNamePreviewTextBox.Text &= ", " & vbNewLine
                    End If

                    ' The pattern is composed with the row index i, then the source file's own
                    ' extension is appended. Example: a source "photo.JPG" adds ".JPG" before
                    ' dodej_priponu processes the result.
                    outputName = dodej_priponu(Config.Compose(_fileNamePatternTextBox.Text, i, Nothing, True) & IO.Path.GetExtension(_imageListView.SelectedItems(i).Name))

                    _fileNamePreviewTextBox.Text &= outputName
                    ' An empty name is shown in the preview but is neither checked nor added to
                    ' _outputNames.
                    If outputName <> String.Empty Then
                        For j = 0 To _outputNames.Count - 1
                            ' Compares as strings, case-sensitive under the default Option Compare
                            ' Binary. The first duplicate sets _exportStatusLabel and stops the preview
                            ' there, and duplicate stays True so _playButton is disabled.
                            If _outputNames.Item(j) = outputName Then
                                duplicate = True
                                Exit For
                            End If
                        Next

                        If Not duplicate Then
                            _outputNames.Add(outputName)
                        Else
                            _exportStatusLabel.Text = CStr(ResourceTable.Messages(1007))
                            Exit For
                        End If
                    End If
                Next

            End If

        Else
            ' With no selection, _outputNames and _fileNamePreviewTextBox keep their previous contents.
            _previewPictureBox.BackgroundImage = Nothing
        End If

        ' Mode 0 enables _playButton whatever the selection is. Other modes need a non-empty
        ' pattern, no duplicate and a non-empty preview.
        If _resultNameComboBox.SelectedIndex = 0 Then
            _playButton.Enabled = True
        Else
            If _fileNamePatternTextBox.Text <> String.Empty And Not duplicate And _fileNamePreviewTextBox.Text <> String.Empty Then
                _playButton.Enabled = True

            Else
                _playButton.Enabled = False
            End If
        End If
    End Sub

    Private Sub OnExportFormatChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _exportExtensionComboBox.SelectedIndexChanged
        ' When the combo has no items, SelectExportFormat is skipped, but the preview is still
        ' refreshed.
        If _exportExtensionComboBox.Items.Count > 0 Then
            SelectExportFormat(_exportExtensionComboBox.SelectedIndex)
        End If
        RefreshFileSelection()
    End Sub

    Private Sub OnOpenFileClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _fileOpenMenuItem.Click
        OpenFocusedFile()
    End Sub

    Private Sub OnRotateLeftClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _rotLeftToolStripButton.Click, _fileRotateCcwMenuItem.Click
        RotateImage(RotateDirection.Left)
    End Sub

    Private Sub OnRotateRightClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _rotRightToolStripButton.Click, _fileRotateCwMenuItem.Click
        RotateImage(RotateDirection.Right)
    End Sub


    ''' <summary>
    ''' Asks for confirmation with the selected count, then deletes each selected path that exists,
    ''' using the items' Name as the path. Nacti reloads the listing afterwards. A failing delete
    ''' jumps to message 1027, so the remaining files and the reload are skipped.
    ''' </summary>
    Private Sub DeleteSelectedFiles()

        Dim smaz As Boolean = True
        Try

            If MessageBox.Show(CStr(String.Format(ResourceTable.Messages(507), Config.FormatCount(_imageListView.SelectedItems.Count, StringTable.GetString(464194413)))), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
                smaz = False
            End If

            If _imageListView.SelectedItems.Count > 0 Then
                If smaz Then
                    Dim i As Short
                    For i = _imageListView.SelectedItems.Count - 1 To 0 Step -1
                        If System.IO.File.Exists(_imageListView.SelectedItems.Item(i).Name) Then
                            IO.File.Delete(_imageListView.SelectedItems(i).Name)
                        End If

                    Next

                    Nacti(String.Empty, ListingMode.Default)
                End If

            End If
            If _imageListView.Items.Count = 0 Then
                _previewPictureBox.BackgroundImage = Nothing
            End If
            RefreshStatus(StatusMode.Normal)
        Catch ex As Exception
            MessageBox.Show(CStr(ResourceTable.Messages(1027)), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    Private Sub BeginRenameSelected()
        ' Deselects every item except the first from the end backwards, so the indexes still to
        ' visit stay valid. Exactly one item is then left for label editing.
        If _imageListView.SelectedItems.Count > 1 Then
            Dim i As Int16
            For i = _imageListView.SelectedItems.Count - 1 To 1 Step -1
                _imageListView.SelectedItems(i).Selected = False
            Next
        End If


        If _imageListView.SelectedItems.Count = 1 Then
            _imageListView.SelectedItems(0).BeginEdit()

        End If

    End Sub

    Private Sub OnDeleteClick(ByVal sender As Object, ByVal e As EventArgs) Handles _fileDeleteMenuItem.Click
        DeleteSelectedFiles()
    End Sub

    Private Sub OnRenameClick(ByVal sender As Object, ByVal e As EventArgs) Handles _fileRenameMenuItem.Click
        BeginRenameSelected()
    End Sub

    Private Sub OnBorderColorModeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _borderColorComboBox.SelectedIndexChanged
        ' Sets which border colour controls are enabled for the new mode, then redraws the border
        ' preview.
        UpdateRelatedControls(_borderColorComboBox, _borderColorButton1, _borderColorButton2, _borderTransTypeComboBox, _borderTransRevCheckBox)
        RefreshBorderPreview()
    End Sub

    ''' <summary>
    ''' Ignored while _borderColorComboBox is disabled.
    ''' </summary>
    Private Sub OnBorderColorModeEnabledChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _borderColorComboBox.EnabledChanged
        If _borderColorComboBox.Enabled Then
            UpdateRelatedControls(_borderColorComboBox, _borderColorButton1, _borderColorButton2, _borderTransTypeComboBox, _borderTransRevCheckBox)
            RefreshBorderPreview()
        End If
    End Sub

    ''' <summary>
    ''' The enabled controls depend on the mode index and on whether source.Name equals
    ''' StringTable.GetString(464219852). For that source, 0 enables primary only and 1 enables all
    ''' four. For any other source, 0 disables all four and 1 enables primary only. Index 2 enables
    ''' all four for every source. Any other index, including -1, changes nothing.
    ''' </summary>
    Private Sub UpdateRelatedControls(ByVal source As ComboBox, ByRef primary As Button, ByRef secondary As Button, ByRef options As ComboBox, ByRef toggle As CheckBox)
        Select Case source.SelectedIndex
            Case 0
                If source.Name = StringTable.GetString(464219852) Then
                    primary.Enabled = True
                    secondary.Enabled = False
                    options.Enabled = False
                    toggle.Enabled = False
                Else
                    primary.Enabled = False
                    secondary.Enabled = False
                    options.Enabled = False
                    toggle.Enabled = False
                End If
            Case 1
                If source.Name = StringTable.GetString(464219852) Then
                    primary.Enabled = True
                    secondary.Enabled = True
                    options.Enabled = True
                    toggle.Enabled = True
                Else
                    primary.Enabled = True
                    secondary.Enabled = False
                    options.Enabled = False
                    toggle.Enabled = False
                End If
            Case 2
                primary.Enabled = True
                secondary.Enabled = True
                options.Enabled = True
                toggle.Enabled = True
        End Select
    End Sub

    Private Sub OnBorderTransparencyTypeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _borderTransTypeComboBox.SelectedIndexChanged
        ' Only the preview is redrawn; control enablement does not depend on the transparency
        ' type.
        RefreshBorderPreview()
    End Sub
End Class
