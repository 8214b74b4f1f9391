' Runs the watermark and image-source parts of the form. Watermark controls are enabled by mark
' mode, and every watermark change redraws the preview through _mark_prev. _mark_align places the
' mark, and a scaled copy of the loaded mark image is rebuilt whenever the size changes. Images
' come either from a folder listing or from a custom list kept in customFiles. f_dat holds one
' timestamp per _imageListView item at the same index, so adding, rebuilding and removing items
' must keep both in step. Rotation and flip settings exclude each other, and each change
' re-renders the output image.
Option Explicit On
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Counts files accepted by _pridej_soubor; only that method increments it.
    ''' </summary>
    Dim fileCount As Integer
    ''' <summary>
    ''' File timestamps, one per _imageListView item at the same index; RemoveSelectedItems removes
    ''' entries by item index, so any code adding items must also add here in the same order.
    ''' </summary>
    Public f_dat As New System.Collections.ArrayList
    ''' <summary>
    ''' Entries of the custom selection, each a String array of full path, file name, timestamp and
    ''' upper-case extension without its leading dot, in that order.
    ''' </summary>
    Dim customFiles As New System.Collections.ArrayList

    Dim markImage As System.Drawing.Image 'obrazek pro ulozeni (upraveny)
    ''' <summary>
    ''' Resized copy of markImage rebuilt by OnMarkSizeChanged; the previous copy is disposed before
    ''' it is replaced.
    ''' </summary>
    Dim scaledMarkImage As System.Drawing.Image 'obrazek pro ulozeni (upraveny)
    ''' <summary>
    ''' Distance in pixels from the image edge that _mark_align keeps for edge alignments; centered
    ''' axes ignore it.
    ''' </summary>
    Dim markMargin As Int16 = 10
    ''' <summary>
    ''' Reset to 0 whenever the source switches between local folder and custom list.
    ''' </summary>
    Dim thumbCounter As Int16

    ''' <summary>
    ''' The sender's Tag selects the mode: 1 disables every watermark control, 2 enables the size,
    ''' load and background controls but keeps the text group, text colour, angle and adjust
    ''' controls off, and 3 enables those text controls while disabling the size control.
    ''' </summary>
    Private Sub OnMarkModeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _mark1RadioButton.CheckedChanged, _mark2RadioButton.CheckedChanged, _mark3RadioButton.CheckedChanged
        Dim rb As RadioButton = CType(sender, RadioButton)
        Select Case rb.Tag
            Case 1
                _markTextBox.Enabled = False
                _markLoadButton.Enabled = False
                _markGroupBox.Enabled = False
                ' For Each casts every child to RadioButton, so _markGroupBox must contain only radio
                ' buttons.
                For Each radio As Windows.Forms.RadioButton In _markGroupBox.Controls
                    radio.Enabled = False
                Next
                _markSizeUpDown.Enabled = False
                _markTextGroupBox.Enabled = False
                _markHScrollBar.Enabled = False
                _markTransparencyUpDown.Enabled = False
                _markCountComboBox.Enabled = False
                _markTextColorButton.Enabled = False
                _markBackgroundGroupBox.Enabled = False
                _markAngleUpDown.Enabled = False
                _markAdjustCheckBox.Enabled = False
                _markMarginUpDown.Enabled = False
            Case 2
                _markTextBox.Enabled = True
                _markLoadButton.Enabled = True
                _markGroupBox.Enabled = True
                For Each radio As Windows.Forms.RadioButton In _markGroupBox.Controls
                    radio.Enabled = True
                Next
                _markSizeUpDown.Enabled = True
                _markTextGroupBox.Enabled = False
                _markHScrollBar.Enabled = True
                _markTransparencyUpDown.Enabled = True
                _markCountComboBox.Enabled = True
                _markTextColorButton.Enabled = False
                _markBackgroundGroupBox.Enabled = True
                _markAngleUpDown.Enabled = False
                _markAdjustCheckBox.Enabled = False
                _markMarginUpDown.Enabled = True
            ' _markTextBox and _markLoadButton are not touched here and keep the state left by the previous
            ' mode.
            Case 3
                _markGroupBox.Enabled = True
                For Each radio As Windows.Forms.RadioButton In _markGroupBox.Controls
                    radio.Enabled = True
                Next
                _markSizeUpDown.Enabled = False
                _markTextGroupBox.Enabled = True
                _markHScrollBar.Enabled = True
                _markTransparencyUpDown.Enabled = True
                _markCountComboBox.Enabled = True
                _markTextColorButton.Enabled = True
                _markBackgroundGroupBox.Enabled = True
                _markAngleUpDown.Enabled = True
                _markAdjustCheckBox.Enabled = True
                _markMarginUpDown.Enabled = True
        End Select
        ' The preview is redrawn after the controls are set, so it reflects the newly selected
        ' mode.
        _mark_prev()
    End Sub

    ''' <summary>
    ''' Fills the combo with the names of all installed font families and prepares it for
    ''' fixed-height owner drawing; the items themselves must be painted by a DrawItem handler.
    ''' </summary>
    Private Sub LoadFontList(ByVal combo As ComboBox)
        Try
            combo.DrawMode = DrawMode.OwnerDrawFixed
            combo.ItemHeight = 20
            combo.DropDownHeight = 300
            combo.Items.Clear()
            Dim installedFonts As New System.Drawing.Text.InstalledFontCollection
            For Each family As System.Drawing.FontFamily In installedFonts.Families
                combo.Items.Add(family.Name)
            Next
            ' With no fonts installed this assignment throws, which lands in the Catch and shows
            ' the warning instead of leaving an empty selection.
            combo.SelectedIndex = 0
        Catch exp As Exception
            MessageBox.Show(CStr(ResourceTable.Messages(1029)), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' This handler and the ones below only redraw the watermark preview; the new setting is read
    ''' there from the controls.
    ''' </summary>
    Private Sub OnMarkOptionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _markAdjustCheckBox.CheckedChanged
        _mark_prev()
    End Sub

    Private Sub OnMarkSettingChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _markTextBoldCheckBox.CheckedChanged, _markTextItalicCheckBox.CheckedChanged, _markTextUnderlineCheckBox.CheckedChanged, _markTextStrokeCheckBox.CheckedChanged
        _mark_prev()
    End Sub

    ''' <summary>
    ''' The colour menu is shown for the clicked button so the chosen colour can be tied to it.
    ''' </summary>
    Private Sub OnMarkTextColorClick(ByVal sender As Object, ByVal e As EventArgs) Handles _markTextColorButton.Click
        ShowColorMenu(CType(sender, Button))
    End Sub

    Private Sub OnMarkMarginChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _markMarginUpDown.ValueChanged
        _mark_prev()
    End Sub

    Private Sub OnTextSpecLinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles _textSpecLinkLabel.LinkClicked
        Helpers.OpenLink(LinkAction.Open, StringTable.GetString(464194168))
    End Sub
#Region "Nacte obrazky"
    ''' <summary>
    ''' The item's Tag is compared with string-table values to choose between the Documents and
    ''' Pictures special folders.
    ''' </summary>
    Private Sub OnSpecialFolderClick(ByVal sender As Object, ByVal e As EventArgs) Handles _folderDocumentsMenuItem.Click, _folderImagesMenuItem.Click
        Dim item As ToolStripItem = CType(sender, ToolStripItem)
        Select Case item.Tag
            Case StringTable.GetString(464199368)
                LoadFolder(item.Text, item.Image, Helpers.AddBackslash(My.Computer.FileSystem.SpecialDirectories.MyDocuments))
            Case StringTable.GetString(464199413)
                LoadFolder(item.Text, item.Image, Helpers.AddBackslash(My.Computer.FileSystem.SpecialDirectories.MyPictures))
        End Select
    End Sub
    ''' <summary>
    ''' Stores the folder path in the split button's Tag so OnFolderButtonClick can list the same
    ''' folder again later, and shows the caption and icon of the chosen entry.
    ''' </summary>
    Private Sub LoadFolder(ByVal caption As String, ByVal icon As System.Drawing.Image, ByVal folder As String)
        _folderToolStripSplitButton.Tag = folder
        _folderToolStripSplitButton.Text = caption
        _folderToolStripSplitButton.Image = icon
        ' Lets the button repaint with its new text and image before the folder listing starts.
        Application.DoEvents()
        Nacti(folder, ListingMode._k_analyze)
    End Sub

    Private Sub OnFolderButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles _folderToolStripSplitButton.ButtonClick
        ' Nothing is listed while the Tag holds an empty string, that is, before a folder has been
        ' chosen.
        If Not (_folderToolStripSplitButton.Tag = String.Empty) Then
            Nacti(CType(_folderToolStripSplitButton.Tag, String), ListingMode._k_analyze)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Computes the top-left corner of a wdt by hgt mark inside an image whose width and height are
    ''' wh(0) and wh(1). Edge alignments keep markMargin plus posun from the edge, and centered axes
    ''' ignore both. If mark_align matches no case, x and y keep the values passed in.
    ''' </summary>
    Sub _mark_align(ByRef x As Single, ByRef y As Single, ByVal wdt As Single, ByVal hgt As Single, ByVal wh() As Int32, ByVal posun As Int16)

        Select Case mark_align
            Case _text_align.TopLeft, _text_align.MiddleLeft, _text_align.BottomLeft
                ' Both terms are Int16, so their sum must stay within the Int16 range.
                x = markMargin + posun
            Case _text_align.TopRight, _text_align.MiddleRight, _text_align.BottomRight
                ' For an 800 x 600 image, a 200 x 50 mark, margin 10 and posun 0, BottomRight
                ' gives x = 800 - 200 - 10 = 590 and y = 600 - 50 - 10 = 540.
                x = wh(0) - wdt - markMargin - posun
            Case _text_align.TopCenter, _text_align.MiddleCenter, _text_align.BottomCenter
                ' Centering the same 200-wide mark in an 800-wide image gives x = (800 - 200) / 2
                ' = 300.
                x = (wh(0) - wdt) / 2
        End Select
        Select Case mark_align
            Case _text_align.BottomLeft, _text_align.BottomCenter, _text_align.BottomRight
                y = wh(1) - hgt - markMargin - posun
            Case _text_align.MiddleLeft, _text_align.MiddleCenter, _text_align.MiddleRight
                y = (wh(1) - hgt) / 2
            Case _text_align.TopLeft, _text_align.TopCenter, _text_align.TopRight
                y = markMargin + posun
        End Select

    End Sub


#Region "Zmeni velikost obrazku - zmena velikosti nahledu"
    ''' <summary>
    ''' Runs only once a mark image is loaded. It rebuilds scaledMarkImage from the unscaled
    ''' markImage each time, so repeated size changes do not compound scaling loss.
    ''' </summary>
    Private Sub OnMarkSizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _markSizeUpDown.ValueChanged
        If Not (markImage Is Nothing) Then
            SetBusyState(True)

            Dim newHeight, newWidth As Integer
            ' _markSizeUpDown is a percentage. At 50, a 400 x 200 mark becomes 200 x 100.
            ' Convert.ToInt32 rounds the Decimal to the nearest integer, and Bitmap needs both
            ' sides to be at least 1.
            newWidth = Convert.ToInt32((markImage.Width * _markSizeUpDown.Value / 100))
            newHeight = Convert.ToInt32((markImage.Height * _markSizeUpDown.Value / 100))

            ' The earlier scaled bitmap is released first, because it is about to be replaced and
            ' would otherwise keep its GDI+ resources.
            If scaledMarkImage IsNot Nothing Then scaledMarkImage.Dispose()
            scaledMarkImage = New System.Drawing.Bitmap(newWidth, newHeight)
            Using g As Graphics = Graphics.FromImage(scaledMarkImage)
                g.DrawImage(markImage, New Rectangle(0, 0, newWidth, newHeight), New Rectangle(0, 0, markImage.Width, markImage.Height), GraphicsUnit.Pixel)
            End Using
            ' BackupImage receives the same Bitmap instance, not a copy, so the next size change
            ' disposes the image BackupImage points to.
            BackupImage = scaledMarkImage

            _mark_prev()
            SetBusyState(False)
        End If
    End Sub
#End Region


    Private Sub OnSourceButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles _localFolderToolStripButton.Click, _folderSelectionToolStripButton.Click
        Dim button As ToolStripButton = CType(sender, ToolStripButton)
        ' SourceMode 0 marks local-folder mode; _pridej_soubor checks it to know when the view
        ' must first switch to the custom list.
        My.Application.SourceMode = 0
        thumbCounter = 0
        SetThumbnailsPaused(True)

        ' The clicked button's Name, compared with a string-table value, decides whether the local
        ' folder is reloaded or the custom list is shown.
        If button.Name = StringTable.GetString(464195913) Then
            _slozka_mistni_vlastni(True)
        Else
            _slozka_mistni_vlastni(False)
        End If

    End Sub
    Sub _slozka_mistni_vlastni(ByVal mistni As Boolean)
        ' True reloads the local folder. False shows the custom file list and disables
        ' _folderListView.
        If mistni Then
            ' Local mode stops both the thumbnail and selection timers, while the custom branch
            ' below stops only the thumbnail timer.
            _thumbTimer.Enabled = False
            _selectionTimer.Enabled = False
            _smallIconList.Images.Clear()
            _largeIconList.Images.Clear()
            thumbCounter = 0
            _localFolderToolStripButton.Checked = True
            _folderSelectionToolStripButton.Checked = False
            _folderListView.Enabled = True
            _refreshToolStripButton.Enabled = True
            ' An empty path is passed to Nacti, so the folder to list is decided there.
            Nacti(String.Empty, ListingMode._k_analyze)
        Else
            _thumbTimer.Enabled = False
            _smallIconList.Images.Clear()
            _largeIconList.Images.Clear()
            _localFolderToolStripButton.Checked = False
            _folderSelectionToolStripButton.Checked = True
            _folderCountLabel.Text = String.Empty

            thumbCounter = 0

            _folderListView.Items.Clear()
            _folderListView.Items.Add(ResourceTable.Messages(1903))
            _folderListView.Enabled = False
            _refreshToolStripButton.Enabled = False
            _imageListView.Items.Clear()
            ' f_dat is cleared here and refilled in the loop in the same order as the items,
            ' keeping its indices aligned with _imageListView.
            f_dat.Clear()
            ' The guard is needed because items is sized Count - 1, which would be -1 on an empty
            ' list.
            If customFiles.Count > 0 Then
                Dim items(customFiles.Count - 1) As ListViewItem
                ' The counter is Int16, so this loop only works while customFiles holds at most
                ' 32767 entries.
                For u As Int16 = 0 To CShort(customFiles.Count - 1)
                    items(u) = New ListViewItem
                    ' Index 1 of the entry is the file name, 0 the full path, 2 the timestamp and
                    ' 3 the extension, as stored by _pridej_soubor.
                    items(u).Text = Config.FormatText(CStr(customFiles(u)(1)), CaseMode._nazev)
                    items(u).Tag = customFiles(u)(1)
                    items(u).Name = CStr(customFiles(u)(0))

                    items(u).SubItems.Add(customFiles(u)(3))
                    items(u).SubItems.Add(Config.FormatDate(CStr(customFiles(u)(2))))
                    items(u).SubItems.Add(customFiles(u)(1))

                    items(u).ToolTipText = Config.FormatText(CStr(customFiles(u)(3)), CStr(customFiles(u)(1)), CStr(customFiles(u)(2)))

                    f_dat.Add(customFiles(u)(2))
                Next
                _imageListView.Items.AddRange(items)

                ' Thumbnails are generated only when the rebuilt list actually has items.
                If _imageListView.Items.Count > 0 Then
                    createThumbs()
                End If
                _folderListView.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Adds one file to the custom list. Project files are opened instead of added, unsupported
    ''' extensions are ignored without a message, and any exception shows a warning.
    ''' </summary>
    Sub _pridej_soubor(ByVal [file] As String)
        Try
            ' Brings the form to the front, since files can arrive here while it is not active.
            Activate()

            Dim file_proc As IO.FileInfo = New IO.FileInfo([file])
            ' A file with the project extension loads that project and adds nothing to the list.
            If file_proc.Extension.ToLower = StringTable.GetString(464194074) Then
                ProjectStorage.LoadProject(file_proc.FullName)
                Exit Sub
            End If
            Dim duplicate As Boolean = False

            ' The first file added while in local-folder mode switches the view to the custom list
            ' and registers the default thumbnail under a fixed key in both image lists. Setting
            ' SourceMode to -1 stops later additions from repeating this reset.
            If My.Application.SourceMode = 0 Then
                _slozka_mistni_vlastni(False)
                _smallIconList.Images.Clear()
                _largeIconList.Images.Clear()
                _smallIconList.Images.Add(StringTable.GetString(464194492), Icons.DefaultThumbnail)
                _largeIconList.Images.Add(StringTable.GetString(464194492), Icons.DefaultThumbnail)
                My.Application.SourceMode = -1
            End If
            Dim supported As Boolean = False
            Dim ui As Byte
            supported = False
            ' The extension is supported when it equals a string-table prefix followed by column 2
            ' of any ImageFormats row; the Byte counter limits the table to 256 rows.
            For ui = 0 To CByte(ImageFormats.GetUpperBound(0))
                If file_proc.Extension.ToLower = StringTable.GetString(464212278) & ImageFormats(ui, 2) Then
                    supported = True
                    Exit For
                End If
            Next

            Dim jkj As String = String.Empty
            Dim uh As Int16


            If supported Then
                ' A file is a duplicate when its path, ignoring case, equals the Name of an
                ' existing item, which holds the full path.
                For uh = 0 To CShort(_imageListView.Items.Count - 1)
                    jkj &= [file] & StringTable.GetString(464194088) & _imageListView.Items.Item(uh).Name & StringTable.GetString(464214434)
                    If [file].ToLower = _imageListView.Items.Item(uh).Name.ToLower Then

                        duplicate = True
                        Exit For
                    End If
                Next

                ' The new item gets the full path as its Name, so later duplicate checks and
                ' removals from customFiles can match on it.
                If Not duplicate Then
                    Dim itm As System.Windows.Forms.ListViewItem = _imageListView.Items.Add(Config.FormatText(file_proc.Name, CaseMode._nazev))
                    itm.Tag = file_proc.Name
                    itm.Name = file_proc.FullName
                    Dim stamp As String = GetFileTimestamp(file_proc)
                    ' The timestamp is added to f_dat together with the item, so both stay at the
                    ' same index.
                    f_dat.Add(stamp)
                    itm.SubItems.Add(Config.FormatText(file_proc.Name, CaseMode._tip))
                    itm.SubItems.Add(Config.FormatDate(stamp))
                    itm.SubItems.Add(file_proc.FullName)
                    itm.ToolTipText = Config.FormatText(file_proc.Extension.ToUpper.Substring(1), file_proc.Name, stamp)

                    ' The entry is stored in the layout that _slozka_mistni_vlastni reads back
                    ' when it rebuilds the custom list.
                    customFiles.Add(New String() {file_proc.FullName, file_proc.Name, GetFileTimestamp(file_proc), file_proc.Extension.ToUpper.Substring(1)})

                    fileCount += 1
                End If

            End If
        Catch exp As Exception
            MessageBox.Show(CStr(ResourceTable.Messages(1027)), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub


#Region "Nastavi otaceni vyvolacky"
    ''' <summary>
    ''' Each rotation radio button's Tag holds its otoceni value, which is stored and applied to the
    ''' output image.
    ''' </summary>
    Private Sub OnRotationChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _rotate90LRadioButton.Click, _rotate180LRadioButton.Click, _rotate270LRadioButton.Click, _rotate90RRadioButton.Click, _rotate180RRadioButton.Click, _rotate270RRadioButton.Click
        Dim rb As RadioButton = CType(sender, RadioButton)
        ProjectStorage.SetRotation(CType(rb.Tag, otoceni))
        RenderOutputImage()
    End Sub
#End Region
    ''' <summary>
    ''' Turning rotation off also resets the stored rotation to None, so a leftover angle is never
    ''' applied.
    ''' </summary>
    Private Sub OnRotateToggled(ByVal sender As Object, ByVal e As EventArgs) Handles _rotateCheckBox.CheckedChanged
        _rotate90LRadioButton.Enabled = _rotateCheckBox.Checked
        _rotate90RRadioButton.Enabled = _rotateCheckBox.Checked
        _rotate180LRadioButton.Enabled = _rotateCheckBox.Checked
        _rotate180RRadioButton.Enabled = _rotateCheckBox.Checked
        _rotate270LRadioButton.Enabled = _rotateCheckBox.Checked
        _rotate270RRadioButton.Enabled = _rotateCheckBox.Checked
        If Not _rotateCheckBox.Checked Then
            ProjectStorage.SetRotation(otoceni.None)
        Else
            ' Rotation and flip are exclusive. Unchecking flip here runs OnFlipToggled, which
            ' clears both flip directions and renders once more before this handler renders.
            If _flipCheckBox.Checked Then
                _flipCheckBox.Checked = False
            End If
        End If
        RenderOutputImage()
    End Sub


    ''' <summary>
    ''' Turning flip off unchecks both directions and clears their highlight, and each unchecking
    ''' runs OnFlipDirectionChanged.
    ''' </summary>
    Private Sub OnFlipToggled(ByVal sender As Object, ByVal e As EventArgs) Handles _flipCheckBox.CheckedChanged
        _flipHCheckBox.Enabled = _flipCheckBox.Checked
        _flipVCheckBox.Enabled = _flipCheckBox.Checked
        If Not _flipCheckBox.Checked Then
            _flipHCheckBox.BackColor = Color.Transparent
            _flipVCheckBox.BackColor = Color.Transparent
            _flipHCheckBox.Checked = False
            _flipVCheckBox.Checked = False
        Else
            ' Unchecking rotation runs OnRotateToggled, which resets the stored rotation to None
            ' before this handler renders.
            If _rotateCheckBox.Checked Then
                _rotateCheckBox.Checked = False
            End If
        End If
        RenderOutputImage()
    End Sub


    ''' <summary>
    ''' A checked direction is highlighted with the design colour, and either change re-renders the
    ''' output.
    ''' </summary>
    Private Sub OnFlipDirectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _flipHCheckBox.CheckedChanged, _flipVCheckBox.CheckedChanged
        Dim box As CheckBox = CType(sender, CheckBox)
        If box.Checked Then
            box.BackColor = design.colorActivated
        Else
            box.BackColor = Color.Transparent
        End If
        RenderOutputImage()
    End Sub
#Region "Odebere vybranou polozku pro zpracovani"

    Private Sub OnRemoveFilesClick(ByVal sender As Object, ByVal e As EventArgs) Handles _fileDeleteSelectionMenuItem.Click
        RemoveSelectedItems()
    End Sub
    ''' <summary>
    ''' After the user confirms, each selected item is removed from both thumbnail lists, from f_dat
    ''' and from the list view, and also from customFiles when the custom selection is shown.
    ''' </summary>
    Private Sub RemoveSelectedItems()
        If _imageListView.SelectedItems.Count > 0 Then

            Dim odeb As Boolean = True
            If MessageBox.Show(String.Concat(ResourceTable.Messages(512), Config.FormatCount(CUShort(_imageListView.SelectedItems.Count), StringTable.GetString(464194413))), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                odeb = False
            End If
            If odeb Then
                Dim yi As Int16
                ' Walks the selection from last to first, because removing an item drops it from
                ' SelectedItems, and the lower positions still to be visited stay valid.
                For yi = CShort(_imageListView.SelectedItems.Count - 1) To 0 Step -1

                    _smallIconList.Images.RemoveByKey(_imageListView.SelectedItems.Item(yi).ImageKey)
                    _largeIconList.Images.RemoveByKey(_imageListView.SelectedItems.Item(yi).ImageKey)
                    ' The custom selection is rebuilt from customFiles, so the file leaves it too.
                    For Each entry As Object In customFiles.ToArray()
                        ' Removing from customFiles inside this loop is allowed because the loop
                        ' walks a ToArray copy rather than the list itself.
                        If _folderSelectionToolStripButton.Checked AndAlso entry(0) = _imageListView.SelectedItems.Item(yi).Name Then customFiles.Remove(entry)
                    Next
                    ' f_dat must be trimmed before the item is removed, because the item's Index
                    ' is only meaningful while it is still in the list.
                    f_dat.RemoveAt(_imageListView.SelectedItems.Item(yi).Index)
                    _imageListView.Items.RemoveAt(_imageListView.SelectedItems.Item(yi).Index)
                Next
            End If
            ' With no items left, the preview picture is cleared so no stale image remains.
            If _imageListView.Items.Count = 0 Then
                _previewPictureBox.BackgroundImage = Nothing
            End If
            RefreshStatus(StatusMode.Normal)
        End If
    End Sub
#End Region

#Region "Prohodi si polozku s dalsi ve fronte"

    ''' <summary>
    ''' This handler and OnMoveUpClick have no Handles clause and only act once attached to an event
    ''' elsewhere in the form.
    ''' </summary>
    Private Sub OnMoveDownClick(ByVal sender As Object, ByVal e As EventArgs)
        RotateImage(RotateDirection._posun_dol)
    End Sub
#End Region

#Region "Prohodi si polozku s predchozi ve fronte"

    Private Sub OnMoveUpClick(ByVal sender As Object, ByVal e As EventArgs)
        RotateImage(RotateDirection._posun_nahoru)
    End Sub


#End Region
    Private Sub OnPreviousClick(ByVal sender As Object, ByVal e As EventArgs) Handles _leftToolStripButton.Click
        SelectPreviousItem()
    End Sub

    Private Sub OnNextClick(ByVal sender As Object, ByVal e As EventArgs) Handles _rightToolStripButton.Click
        SelectNextItem()
    End Sub


    ''' <summary>
    ''' These three menu items behave as one radio group, and each click leaves exactly one of them
    ''' checked.
    ''' </summary>
    Private Sub OnAfterRotateNoneClick(ByVal sender As Object, ByVal e As EventArgs) Handles _rotNotToolStripMenuItem.Click
        _rotNotToolStripMenuItem.Checked = True
        _rotPrevMenuItem.Checked = False
        _rotNextMenuItem.Checked = False
    End Sub


    Private Sub OnAfterRotatePreviousClick(ByVal sender As Object, ByVal e As EventArgs) Handles _rotPrevMenuItem.Click
        _rotNotToolStripMenuItem.Checked = False
        _rotPrevMenuItem.Checked = True
        _rotNextMenuItem.Checked = False
    End Sub


    Private Sub OnAfterRotateNextClick(ByVal sender As Object, ByVal e As EventArgs) Handles _rotNextMenuItem.Click
        _rotNotToolStripMenuItem.Checked = False
        _rotPrevMenuItem.Checked = False
        _rotNextMenuItem.Checked = True
    End Sub
    ''' <summary>
    ''' If the last folder of the path equals stary_nazev, ignoring case, it is replaced with
    ''' AppConfig.SubfolderName. Otherwise, or on any error, the text is returned unchanged.
    ''' </summary>
    Public Function _tPath_obnova(Optional ByVal stary_nazev As String = "")
        Dim result As String = _pathToolStripTextBox.Text
        Try
            ' Both the path text and stary_nazev must be non-empty; otherwise the text is returned
            ' as it is.
            If _pathToolStripTextBox.Text <> String.Empty AndAlso stary_nazev <> String.Empty Then
                Dim path As String = Helpers.AddBackslash(_pathToolStripTextBox.Text)
                ' Drops the trailing separator left by AddBackslash so the last folder name can
                ' be cut out.
                path = path.Substring(0, path.Length - 1)
                ' When the path contains no separator, LastIndexOf returns -1, so the whole path
                ' is compared, and on a match the result is just SubfolderName with a trailing
                ' separator.
                If path.Substring(path.LastIndexOf(StringTable.GetString(464215741)) + 1).ToLower = stary_nazev.ToLower Then
                    result = Helpers.AddBackslash(path.Substring(0, path.LastIndexOf(StringTable.GetString(464215741)) + 1) & AppConfig.SubfolderName)
                End If
            End If
        Catch exp As Exception

        End Try
        Return result
    End Function
    ''' <summary>
    ''' Copies the status label's path into the path box, adding a trailing separator if it has
    ''' none.
    ''' </summary>
    Private Sub OnUseCurrentFolderClick(ByVal sender As Object, ByVal e As EventArgs) Handles _pathAddToolStripButton.Click
        _pathToolStripTextBox.Text = Helpers.AddBackslash(_pathStatusLabel.Text)

    End Sub
End Class
