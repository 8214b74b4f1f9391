' Drives the effect preview, the watermark picture, text line placement and the save-as command
' for the main form. DrawEffectImage builds a GDI+ colour matrix from the effect controls or from
' the watermark transparency, and can tile the watermark. RenderPreview passes the effect preview
' image through it. A watermark picture comes from the open dialog or from a drag and drop. It is
' held as a single Image object in LoadedImage, BackupImage and markImage, and that object is
' disposed when it is replaced or cleared. PositionText places text lines using cursors for each
' alignment, kept in AlignCursors, which persist between calls.
Option Explicit On

Imports Microsoft.VisualBasic.CompilerServices

Partial Public Class Form1
    Inherits Form

    ''' <summary>
    ''' Draws source into a destination rectangle through a colour matrix chosen by mode. In
    ''' kontrola mode the matrix comes from pouzity_efekt; in oriznout mode it scales alpha. In
    ''' oriznout mode with count option 1 and a non-null area, it tiles the image over the area
    ''' instead of drawing once. When tiling, destX and destY are ignored and each tile starts at a
    ''' multiple of destWidth and destHeight.
    ''' </summary>
    Private Sub DrawEffectImage(ByRef g As Drawing.Graphics, ByVal source As Drawing.Bitmap, ByVal area() As Integer, ByVal destX As Single, ByVal destY As Single, ByVal destWidth As Single, ByVal destHeight As Single, ByVal mode As EffectDrawMode)
        Dim attributes As Drawing.Imaging.ImageAttributes = New Imaging.ImageAttributes()
        Dim matrix As Drawing.Imaging.ColorMatrix = Nothing

        Dim tiled As Boolean = False
        Dim imageWidth As Single
        Dim imageHeight As Single
        ' The tiling grid is measured against BackupImage, and its size is read only while a
        ' watermark image is loaded.
        If LoadedImage IsNot Nothing Then
            imageWidth = BackupImage.Width
            imageHeight = BackupImage.Height
        End If
        Dim rows, columns, row, column As Short
        Dim matrixRows()() As Single
        If mode = EffectDrawMode.kontrola Then
            Select Case pouzity_efekt
                ' Scales each colour channel by its up-down value as a percentage. For example, R
                ' at 150 makes output red 1.5 times the input. Alpha passes through unchanged.
                Case EffectType.RGB
                    matrixRows = New Single()() {
                        New Single() {_effectsRUpDown.Value / 100, 0, 0, 0, 0},
                        New Single() {0, _effectsGUpDown.Value / 100, 0, 0, 0},
                        New Single() {0, 0, _effectsBUpDown.Value / 100, 0, 0},
                        New Single() {0, 0, 0, 1, 0},
                        New Single() {0, 0, 0, 0, 0}}
                    matrix = New Imaging.ColorMatrix(matrixRows)
                ' With GDI+ row-vector multiplication, each column gives one output channel.
                ' Output red is 0.393R + 0.769G + 0.189B, and green and blue are mixed the same
                ' way from their own columns.
                Case EffectType.Sepia
                    matrixRows = New Single()() {
                        New Single() {0.393, 0.349, 0.272, 0, 0},
                        New Single() {0.769, 0.686, 0.534, 0, 0},
                        New Single() {0.189, 0.168, 0.131, 0, 0},
                        New Single() {0, 0, 0, 1, 0},
                        New Single() {0, 0, 0, 0, 1}}
                    matrix = New Imaging.ColorMatrix(matrixRows)
                ' Every output channel gets the same average of about a third of each input
                ' channel, which gives grey. Alpha is kept.
                Case EffectType.BW
                    matrixRows = New Single()() {
                        New Single() {0.33, 0.33, 0.33, 0, 0},
                        New Single() {0.33, 0.33, 0.33, 0, 0},
                        New Single() {0.33, 0.33, 0.33, 0, 0},
                        New Single() {0, 0, 0, 1, 0},
                        New Single() {0, 0, 0, 0, 0}}
                    matrix = New Imaging.ColorMatrix(matrixRows)
            End Select
        End If
        ' Colour is left as it is, and alpha is multiplied by the inverse of the _markHScrollBar
        ' percentage. A value of 30 leaves 0.7 alpha and 100 makes the image fully transparent.
        If mode = EffectDrawMode.oriznout Then
            matrixRows = New Single()() {
                New Single() {1.0F, 0, 0, 0, 0},
                New Single() {0, 1.0F, 0, 0, 0},
                New Single() {0, 0, 1.0F, 0, 0},
                New Single() {0, 0, 0, (100 - _markHScrollBar.Value) / 100, 0},
                New Single() {0, 0, 0, 0, 0}}
            matrix = New Imaging.ColorMatrix(matrixRows)
        End If
        ' In nic mode, or for an effect type with no case above, the attributes stay default and
        ' the image is drawn unchanged.
        If mode <> EffectDrawMode.nic AndAlso matrix IsNot Nothing Then attributes.SetColorMatrix(matrix)
        If mode = EffectDrawMode.oriznout AndAlso _markCountComboBox.SelectedIndex = 1 Then
            If area IsNot Nothing Then
                tiled = True
                ' For a 1000 by 600 area and a 300 by 200 image, columns is 4 and rows is 3. Both
                ' loops run from 0 to their bound inclusive, so 5 by 4 tiles are drawn.
                columns = CShort(Math.Ceiling(area(0) / imageWidth))
                rows = CShort(Math.Ceiling(area(1) / imageHeight))
                For row = 0 To rows
                    For column = 0 To columns
                        g.DrawImage(source, New Drawing.Rectangle(CInt(column * destWidth), CInt(row * destHeight), CInt(destWidth), CInt(destHeight)), 0, 0, source.Width, source.Height, Drawing.GraphicsUnit.Pixel, attributes)
                    Next
                Next
            End If
        End If
        ' For a single draw, the whole source is stretched into the destination rectangle, whose
        ' coordinates are rounded by CInt.
        If tiled = False Then g.DrawImage(source, New Drawing.Rectangle(CInt(destX), CInt(destY), CInt(destWidth), CInt(destHeight)), 0, 0, source.Width, source.Height, Drawing.GraphicsUnit.Pixel, attributes)
    End Sub

    ''' <summary>
    ''' Tooth, stretch and width changes all redraw the border preview in the same way.
    ''' </summary>
    Private Sub OnBorderToothChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _borderToothUpDown.ValueChanged
        RefreshBorderPreview()
    End Sub

    Private Sub OnBorderStretchChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _borderStretchCheckBox.CheckedChanged
        RefreshBorderPreview()
    End Sub

    Private Sub OnBorderWidthChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _borderWidthUpDown.ValueChanged
        RefreshBorderPreview()
    End Sub

    ''' <summary>
    ''' Created is false while the form is still being built, so value changes raised during setup
    ''' do not render. The new bitmap matches the preview image size and is cleared to
    ''' BackgroundColor first, so transparent areas show that colour.
    ''' </summary>
    Private Sub RenderPreview()
        If Me.Created AndAlso _previewPictureBox.Image IsNot Nothing Then
            Dim preview As New Bitmap(_previewPictureBox.Image.Width, _previewPictureBox.Image.Height)
            Dim g As Graphics = Graphics.FromImage(preview)
            g.Clear(BackgroundColor)
            DrawEffectImage(g, _previewPictureBox.Image, Nothing, 0, 0, _previewPictureBox.Image.Width, _previewPictureBox.Image.Height, EffectDrawMode.kontrola)
            ' The old background is read before it is replaced and disposed only afterwards, so
            ' the control never holds a disposed image.
            Dim shown As Image = _effectsPictureBox.BackgroundImage
            _effectsPictureBox.BackgroundImage = preview
            If shown IsNot Nothing Then shown.Dispose()
            ' The Graphics object is released, and the picture the preview replaced. The bitmap
            ' stays in use as the background of _effectsPictureBox.
            g.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Any of the three up-downs copies all three values to their scroll bars before redrawing,
    ''' which keeps each pair in step.
    ''' </summary>
    Private Sub OnEffectChannelChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _effectsRUpDown.ValueChanged, _effectsGUpDown.ValueChanged, _effectsBUpDown.ValueChanged
        _effectsRHScrollBar.Value = _effectsRUpDown.Value
        _effectsGHScrollBar.Value = _effectsGUpDown.Value
        _effectsBHScrollBar.Value = _effectsBUpDown.Value
        RenderPreview()
    End Sub

    ''' <summary>
    ''' The dialog is shown modally. It is closed only when it returns OK.
    ''' </summary>
    Private Sub ShowFilterDialog(ByVal sender As Object, ByVal e As EventArgs) Handles _viewCustomMenuItem.Click
        Dim dialog As FilterDialog = New FilterDialog()
        If dialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            dialog.Close()
        End If
    End Sub

    Private Sub OnViewAllClick(ByVal sender As Object, ByVal e As EventArgs) Handles _viewAllMenuItem.Click
        _filtr(filtr_vse)
    End Sub

    ''' <summary>
    ''' Stores the filter string that Nacti uses when it reloads the list. OnViewAllClick passes
    ''' filtr_vse, and any other value marks the custom view.
    ''' </summary>
    Public Sub _filtr(ByVal fltr As String)
        Me.filtr = fltr
        ' The file list is reloaded before the menu check marks change.
        Nacti(String.Empty, ListingMode.Texty)
        ' _viewAllMenuItem is checked only for the show-all filter. _viewCustomMenuItem is checked
        ' for any other filter.
        If fltr = filtr_vse Then
            _viewAllMenuItem.Checked = True
            _viewCustomMenuItem.Checked = False
        Else
            _viewAllMenuItem.Checked = False
            _viewCustomMenuItem.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' The dialog filter is rebuilt on each browse from ImageFormats. A cancelled dialog leaves the
    ''' current watermark and controls as they are.
    ''' </summary>
    Private Sub BrowseImage(ByVal sender As Object, ByVal e As EventArgs) Handles _markLoadButton.Click
        _openFileDialog.Filter = _FILTR_OBRAZKY()
        If _openFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            _markTextBox.Text = _openFileDialog.FileName
            Dim previous As Image = LoadedImage
            LoadedImage = Image.FromFile(_openFileDialog.FileName)
            ' Both fields refer to the same Image object. GDI+ keeps the file locked until that
            ' image is disposed, so the image it replaces is disposed.
            BackupImage = LoadedImage
            markImage = LoadedImage
            ' The old image is disposed only after all three fields point at the new one.
            If previous IsNot Nothing Then previous.Dispose()
            ' The controls are enabled and the preview redrawn for the newly loaded mark.
            SetMarkControlsEnabled(True)
            _mark_prev()
        End If
    End Sub

    ''' <summary>
    ''' Builds the open-dialog filter from a leading message and one entry per ImageFormats row,
    ''' taking each row's column 2. The joining string goes only between entries, so three rows get
    ''' it twice, before the second and third entries.
    ''' </summary>
    Public Function _FILTR_OBRAZKY()
        Dim filter As String = ResourceTable.Messages(45) & StringTable.GetString(464221236)
        For index As Short = 0 To ImageFormats.GetUpperBound(0)
            If index > 0 Then
                filter = filter & StringTable.GetString(464221484)
            End If
            filter = filter & StringTable.GetString(464221461) & ImageFormats(index, 2)
        Next
        Return filter
    End Function

    ''' <summary>
    ''' Sets textX and textY for the Texty line at index. X comes from the horizontal part of the
    ''' line's alignment. Y comes from a running cursor in AlignCursors for that alignment, where -1
    ''' means not yet used. Each call moves that cursor on, so later calls with the same alignment
    ''' stack below, or for the bottom row above, the earlier lines.
    ''' </summary>
    Private Sub PositionText(ByRef textX As Single, ByRef textY As Single, ByVal areaWidth As Integer, ByVal areaHeight As Integer, ByVal index As Short)
        Dim align As _text_align = Me.Texty(index)._Align
        Dim extra As Integer = 0
        ' With combo option 1, left and top positions move inward by twice _borderWidthUpDown. For
        ' example, 5 gives 10 pixels.
        If _borderInOutComboBox.SelectedIndex = 1 Then extra = _borderWidthUpDown.Value * 2 Else extra = 0
        If align = _text_align.TopLeft Or align = _text_align.MiddleLeft Or align = _text_align.BottomLeft Then textX = extra + LeftMargin + Me.Texty(index)._Offset
        ' Right-aligned lines end LeftMargin plus offset from the right edge. With width 500, line
        ' width 120, margin 10 and offset 5, X is 365. Centred lines ignore the offset and the
        ' inward shift.
        If align = _text_align.TopRight Or align = _text_align.MiddleRight Or align = _text_align.BottomRight Then textX = areaWidth - Me.Texty(index).LineWidth - LeftMargin - Me.Texty(index)._Offset
        If align = _text_align.TopCenter Or align = _text_align.MiddleCenter Or align = _text_align.BottomCenter Then textX = (areaWidth - Me.Texty(index).LineWidth) / 2
        If align = _text_align.TopLeft Or align = _text_align.TopCenter Or align = _text_align.TopRight Then
            ' The first top line starts at the shift plus VerticalMargin plus its offset. Each
            ' line then takes the cursor value and pushes the cursor down by its height.
            If AlignCursors(align) = -1 Then AlignCursors(align) = extra + VerticalMargin + Me.Texty(index)._Offset
            textY = AlignCursors(align) : AlignCursors(align) += Me.Texty(index).LineHeight
        End If
        If align = _text_align.MiddleLeft Or align = _text_align.MiddleCenter Or align = _text_align.MiddleRight Then
            ' The middle block is centred as a whole. With areaHeight 400 and a stored extent of
            ' 100, the first middle line starts at 150. The value align - MiddleLeft must fall
            ' inside MiddleExtents.
            If AlignCursors(align) = -1 Then AlignCursors(align) = (areaHeight - MiddleExtents(align - _text_align.MiddleLeft)) / 2
            textY = AlignCursors(align) : AlignCursors(align) += Me.Texty(index).LineHeight
        End If
        ' Bottom lines subtract their height before taking the cursor, so each line sits above the
        ' previous one. With height 400, margin 10, offset 0 and line height 20, the lines fall at
        ' 370, then 350.
        If align = _text_align.BottomLeft Or align = _text_align.BottomCenter Or align = _text_align.BottomRight Then
            If AlignCursors(align) = -1 Then AlignCursors(align) = areaHeight - VerticalMargin - Me.Texty(index)._Offset
            AlignCursors(align) -= Me.Texty(index).LineHeight : textY = AlignCursors(align)
        End If
    End Sub

    ''' <summary>
    ''' LoadedImage is the one object that all three fields share, so disposing it once releases the
    ''' file. The size goes back to 100 and the watermark controls are disabled.
    ''' </summary>
    Private Sub ClearImage(ByVal sender As Object, ByVal e As EventArgs) Handles _markDeleteButton.Click
        _markTextBox.Text = String.Empty
        _openFileDialog.FileName = String.Empty
        If LoadedImage IsNot Nothing Then LoadedImage.Dispose()
        LoadedImage = Nothing
        BackupImage = Nothing
        markImage = Nothing
        _markSizeUpDown.Value = 100
        SetMarkControlsEnabled(False)
        _mark_prev()
    End Sub

    ''' <summary>
    ''' Enables or disables the watermark controls together, following whether a watermark image is
    ''' loaded.
    ''' </summary>
    Private Sub SetMarkControlsEnabled(ByVal enable As Boolean)
        _markGroupBox.Enabled = enable
        _markSizeUpDown.Enabled = enable
        _markHScrollBar.Enabled = enable
        _markTransparencyUpDown.Enabled = enable
        _markCountComboBox.Enabled = enable
    End Sub

    Private Sub OnMarkTextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _markTextValueBox.TextChanged
        _mark_prev()
    End Sub

    Private Sub OnBackgroundTransparencyChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _textBackgroundProcUpDown.ValueChanged
        ' Converts a percentage to a 0 to 255 value. For example, 50 gives 127.5, which is rounded
        ' to 128 when assigned.
        _textBackTransHScrollBar.Value = _textBackgroundProcUpDown.Value * 255 / 100
        ' Texty entries are offset by one from the _textListBox rows.
        If _textListBox.Items.Count > 0 Then Texty(_textListBox.SelectedIndex + 1)._BackgroundTransparency = _textBackTransHScrollBar.Value
        _texty()
    End Sub

    Private Sub OnTextTransparencyChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _textTransUpDown.ValueChanged
        ' Works the same way as the background transparency. 100 percent gives 255, which is
        ' stored on the selected Texty entry.
        _textTransHScrollBar.Value = _textTransUpDown.Value * 255 / 100
        If _textListBox.Items.Count > 0 Then Texty(_textListBox.SelectedIndex + 1)._Transparency = _textTransHScrollBar.Value
        _texty()
    End Sub

    Private Sub OnHelpClicked(ByVal sender As Object, ByVal e As EventArgs) Handles Me.HelpRequested
        Helpers.ShowHelp(Helpers.TextAction.Help)
    End Sub

    Private Sub OnMarkTransparencyChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _markTransparencyUpDown.ValueChanged
        ' The percentage is copied unscaled. DrawEffectImage reads _markHScrollBar as a percentage
        ' when it computes the watermark alpha.
        _markHScrollBar.Value = _markTransparencyUpDown.Value
        _mark_prev()
    End Sub

    Private Sub OnSaveAsClick(ByVal sender As Object, ByVal e As EventArgs) Handles _saveImageButton.Click
        Dim running As Boolean = _thumbTimer.Enabled
        ' The run state is switched only if _thumbTimer was enabled on entry, and it is switched
        ' back afterwards.
        If running Then SetThumbnailsPaused(True)
        _uloz_jednotlive()
        If running Then SetThumbnailsPaused(False)
    End Sub

    ''' <summary>
    ''' Saves the focused file in a format the user picks. The dialog preselects either the source
    ''' format or the format chosen in _exportExtensionComboBox.
    ''' </summary>
    Public Sub _uloz_jednotlive()
        If _imageListView.Items.Count > 0 Then
            ' UpdateOutputSize sets OutputWidth and OutputHeight, which are then checked on the
            ' next line.
            UpdateOutputSize()
            ' This check depends on the values set by UpdateOutputSize. It returns before the busy
            ' state is set.
            If _basicSizeComboBox.SelectedIndex > 0 And (OutputWidth = 0 And OutputHeight = 0) Then MessageBox.Show(ResourceTable.Messages(511), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return

            Try
                SetBusyState(True)

                Dim fltr As String = String.Empty
                Dim extension As String = String.Empty
                Dim formatIndex As Short = -1
                Dim index As Short
                ' Export option 0 keeps the focused file's own format, found later by matching its
                ' extension. Any other option is used as the 1-based filter index, so option n
                ' selects ImageFormats row n - 1.
                If _exportExtensionComboBox.SelectedIndex = 0 Then
                    extension = Config.FormatText(_imageListView.FocusedItem.Name, CaseMode.source)
                Else
                    formatIndex = _exportExtensionComboBox.SelectedIndex
                End If

                For index = 0 To ImageFormats.GetUpperBound(0)
                    ' Each entry is a display text built by a late-bound call from a message and
                    ' column 0, followed by a pattern made from column 2.
                    fltr = fltr & NewLateBinding.LateGet(Nothing, GetType(String), StringTable.GetString(464194400), New Object() {ResourceTable.Messages(43), ImageFormats(index, 0)}, Nothing, Nothing, Nothing) & StringTable.GetString(464221236)
                    fltr = fltr & StringTable.GetString(464221461) & ImageFormats(index, 2)
                    If index < ImageFormats.GetUpperBound(0) Then fltr = fltr & StringTable.GetString(464221236)
                    ' Only the first row whose column 2 equals the source extension is
                    ' preselected, turned into a 1-based filter index.
                    If formatIndex = -1 AndAlso extension = ImageFormats(index, 2) Then formatIndex = index + 1
                Next

                _saveFileDialog.Filter = fltr
                If formatIndex <> -1 Then _saveFileDialog.FilterIndex = formatIndex

                If _saveFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    ' FilterIndex is 1-based, and proved_upravu takes the 0-based ImageFormats
                    ' row.
                    Dim selectedFormat As Short = _saveFileDialog.FilterIndex - 1
                    ' Only the pouzity_stejny_format result is reported as success. Any other
                    ' result clears the busy state, shows the error and leaves at once.
                    If proved_upravu(_imageListView.FocusedItem.Name, _saveFileDialog.FileName, ProcessingMode.file, Nothing, False, selectedFormat) = ProcessResult.pouzity_stejny_format Then
                        MessageBox.Show(ResourceTable.Messages(510), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        SetBusyState(False)
                        MessageBox.Show(ResourceTable.Messages(511), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                End If

                SetBusyState(False)
            Catch ex As Exception
                SetBusyState(False)
                MessageBox.Show(ResourceTable.Messages(1018), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End If
    End Sub

    Private Sub OnMarkCountChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _markCountComboBox.SelectedIndexChanged
        If Me.Created Then
            ' Option 0 enables the placement group box. Any other option disables it and the
            ' margin; option 1 is the one DrawEffectImage tiles for.
            If _markCountComboBox.SelectedIndex = 0 Then
                _markGroupBox.Enabled = True
                Dim orientation As Byte = CByte(ProjectStorage.GetMarkKind())
                ' The margin can be edited only with count option 0 and orientation code 1 or 2.
                If orientation = 1 Or orientation = 2 Then
                    _markMarginUpDown.Enabled = True
                Else
                    _markMarginUpDown.Enabled = False
                End If
            Else
                _markGroupBox.Enabled = False
                _markMarginUpDown.Enabled = False
            End If
            _mark_prev()
        End If
    End Sub

    Private Sub OnMarkPictureDragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles _markPictureBox.DragDrop
        HandleDrag(sender, e, DragStage.Drop)
    End Sub

    Private Sub OnMarkPathDragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles _markTextBox.DragDrop
        HandleDrag(sender, e, DragStage.Drop)
    End Sub

    Private Sub OnMarkPathDragOver(ByVal sender As Object, ByVal e As DragEventArgs) Handles _markTextBox.DragOver
        HandleDrag(sender, e, DragStage.Over)
    End Sub

    ''' <summary>
    ''' Accepts data that offers either a file list or plain text.
    ''' </summary>
    Private Function CanAcceptDrop(ByVal e As DragEventArgs) As Boolean
        If e.Data.GetDataPresent(DataFormats.FileDrop) Or e.Data.GetDataPresent(DataFormats.Text) Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Serves drop, over and leave for _markTextBox and _markPictureBox. Drop loads a supported image,
    ''' and over shows the hint.
    ''' </summary>
    Private Sub HandleDrag(ByVal sender As Object, ByVal e As DragEventArgs, ByVal stage As DragStage)
        ' Any exception ends the handler with no message. Because the fields are assigned only
        ' after Image.FromFile returns, a failed load keeps the previous image in place.
        Try
            If Me.Created Then
                If stage = DragStage.Drop Then
                    If CanAcceptDrop(e) Then
                        Dim fileName As String = String.Empty
                        ' Only the first dropped file is taken. If text is also present, the text
                        ' replaces it as the path.
                        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                            Dim files() As String = e.Data.GetData(DataFormats.FileDrop)
                            For Each droppedFile As String In files
                                fileName = droppedFile : Exit For
                            Next
                        End If
                        If e.Data.GetDataPresent(DataFormats.Text) Then fileName = CStr(e.Data.GetData(DataFormats.Text))
                        Dim supported As Boolean = False
                        For index As Short = 0 To ImageFormats.GetUpperBound(0)
                            ' The extension is lowercased before it is compared, so only lowercase
                            ' column 2 entries can match.
                            If Config.FormatText(fileName, CaseMode.source).ToLower = ImageFormats(index, 2) Then supported = True : Exit For
                        Next
                        If supported Then
                            _markTextBox.Text = fileName
                            _openFileDialog.FileName = _markTextBox.Text
                            Dim previous As Image = LoadedImage
                            LoadedImage = Image.FromFile(_markTextBox.Text)
                            BackupImage = LoadedImage
                            markImage = LoadedImage
                            If previous IsNot Nothing Then previous.Dispose()
                            SetMarkControlsEnabled(True)
                            _mark_prev()
                        Else
                            MessageBox.Show(ResourceTable.Messages(1009), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                    ' The highlight is cleared after every drop, whether or not it was accepted.
                    SetDropHighlight(False, _markTextBox)
                End If
                If stage = DragStage.Over Then
                    If CanAcceptDrop(e) Then
                        ShowDropHint(True, _markTextBox, ResourceTable.Messages(20), e)
                        ' The Move effect tells the drag source that the drop is accepted.
                        e.Effect = DragDropEffects.Move
                    Else
                        SetDropHighlight(False, _markTextBox)
                        e.Effect = DragDropEffects.None
                    End If
                End If
                If stage = DragStage.Leave Then
                    SetDropHighlight(False, _markTextBox)
                End If
            End If
        Catch : End Try
    End Sub

    ''' <summary>
    ''' Unlike SetDropHighlight, this sets the hint text and places the label at the drag event's X
    ''' and Y before showing it.
    ''' </summary>
    Private Sub ShowDropHint(ByVal show As Boolean, ByVal target As Control, ByVal hint As String, ByVal e As DragEventArgs)
        If show = True Then
            _toolTipLabel.Text = hint
            _toolTipLabel.Left = e.X
            _toolTipLabel.Top = e.Y
            _toolTipLabel.Visible = True
            target.BackColor = Color.Khaki
        Else
            _toolTipLabel.Visible = False
            target.BackColor = Color.FromKnownColor(KnownColor.Window)
        End If
    End Sub

    ''' <summary>
    ''' Shows or hides the existing label without changing its text or position, and tints the
    ''' target Khaki or resets it to the window colour.
    ''' </summary>
    Private Sub SetDropHighlight(ByVal show As Boolean, ByVal target As Control)
        If show = True Then
            _toolTipLabel.Visible = True
            target.BackColor = Color.Khaki
        Else
            _toolTipLabel.Visible = False
            target.BackColor = Color.FromKnownColor(KnownColor.Window)
        End If
    End Sub

    Private Sub OnMarkPictureDragOver(ByVal sender As Object, ByVal e As DragEventArgs) Handles _markPictureBox.DragOver
        HandleDrag(sender, e, DragStage.Over)
    End Sub

    Private Sub OnMarkPathDragLeave(ByVal sender As Object, ByVal e As EventArgs) Handles _markTextBox.DragLeave
        ' DragLeave supplies plain EventArgs, so TryCast yields Nothing. The leave branch does not
        ' read e.
        HandleDrag(sender, TryCast(e, DragEventArgs), DragStage.Leave)
    End Sub

    Private Sub OnMarkPictureDragLeave(ByVal sender As Object, ByVal e As EventArgs) Handles _markPictureBox.DragLeave
        HandleDrag(sender, TryCast(e, DragEventArgs), DragStage.Leave)
    End Sub

    Private Sub OnBorderStrokeColorClick(ByVal sender As Object, ByVal e As EventArgs) Handles _borderStrokeColorButton.Click
        ' The clicked button is passed on as the anchor whose colour the menu edits.
        ShowColorMenu(CType(sender, Button))
    End Sub

    Private Sub OnBorderBorderColorClick(ByVal sender As Object, ByVal e As EventArgs) Handles _borderBorderColorButton.Click
        ShowColorMenu(CType(sender, Button))
    End Sub

    ''' <summary>
    ''' The stroke width and colour controls are usable only while stroke is checked.
    ''' </summary>
    Private Sub OnBorderStrokeToggled(ByVal sender As Object, ByVal e As EventArgs) Handles _borderStrokeCheckBox.CheckedChanged
        _borderStrokeUpDown.Enabled = _borderStrokeCheckBox.Checked
        _borderStrokeColorButton.Enabled = _borderStrokeCheckBox.Checked
        RefreshBorderPreview()
    End Sub

    ''' <summary>
    ''' Same rule for the border controls, followed by a preview redraw.
    ''' </summary>
    Private Sub OnBorderBorderToggled(ByVal sender As Object, ByVal e As EventArgs) Handles _borderBorderCheckBox.CheckedChanged
        _borderBorderUpDown.Enabled = _borderBorderCheckBox.Checked
        _borderBorderColorButton.Enabled = _borderBorderCheckBox.Checked
        RefreshBorderPreview()
    End Sub

    Private Sub OnBorderStrokeWidthChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _borderStrokeUpDown.ValueChanged
        RefreshBorderPreview()
    End Sub

    Private Sub OnBorderBorderWidthChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _borderBorderUpDown.ValueChanged
        RefreshBorderPreview()
    End Sub

End Class
