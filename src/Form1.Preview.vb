' Draws the watermark preview and handles the list's rotation, preview, thumbnail, selection and
' font-style controls. DrawWatermark paints either the auxiliary image or rotated or tiled text
' onto a given Graphics. _mark_prev builds an off-screen bitmap the size of _markPictureBox, fills
' the chosen background, calls DrawWatermark and swaps the result in. _thumbTimer builds one
' thumbnail per tick through CreateThumbnail, and _selectionTimer watches the selection to refresh
' the status line and the preview. Text handlers store styles in the Texty entry at the selected
' list index plus one and then call _texty, while the watermark font controls call _mark_prev.
Imports System.Security.Permissions
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Paints the current mark onto g: kind 2 draws BackupImage and kind 3 draws text, and any
    ''' other kind draws nothing. canvasSize is the area being painted. customSize replaces the
    ''' image's own size only when useCustomSize is True, and the text branch never reads it.
    ''' offsetX and offsetY start at 0 and stay there unless _mark_align is called, which happens
    ''' only in single-mark mode (_markCountComboBox index 0).
    ''' </summary>
    Private Sub DrawWatermark(ByRef g As Graphics, ByVal canvasSize() As Integer, ByVal useCustomSize As Boolean, ByVal customSize() As Integer)
        Dim targetHeight As Single
        Dim border As Int16
        Dim canvasHeight, canvasWidth, targetWidth, offsetX As Single
        Dim textShift As Int16 = 0
        offsetX = 0
        Dim offsetY As Single = 0
        ' Five pixels of padding go around the text on each side, so every text canvas adds border
        ' * 2 = 10 to the measured size.
        border = 5
        Select Case ProjectStorage.GetMarkKind()
            Case 2
                If LoadedImage IsNot Nothing Then
                    ' _mark_prev passes the FitSize result here, so the image is scaled to fit the
                    ' preview box instead of being drawn at its full size.
                    If useCustomSize = True Then
                        targetWidth = customSize(0)
                        targetHeight = customSize(1)
                    Else
                        targetWidth = BackupImage.Width : targetHeight = BackupImage.Height
                    End If

                    If _markCountComboBox.SelectedIndex = 0 Then _mark_align(offsetX, offsetY, targetWidth, targetHeight, canvasSize, _markMarginUpDown.Value)

                    ' Both the scaled size and the aligned offsets go to DrawEffectImage. In
                    ' overlay mode the offsets stay 0.
                    DrawEffectImage(g, BackupImage, canvasSize, offsetX, offsetY, targetWidth, targetHeight, EffectDrawMode.oriznout)

                End If
            Case 3
                Dim textBitmap As Bitmap
                Dim sourceRect As Rectangle
                Dim textFont As Font
                Dim textStyle As FontStyle
                Dim textGraphics As Graphics
                Dim angle As Single
                Dim textSize As SizeF
                Dim textValue As String
                Dim alpha, diagonal, radA, radB As Single
                Dim columns, rows As Int16

                ' Italic or Regular sets the base style, and underline and bold are then added
                ' with Or, so any mix of the three boxes is possible.
                If _markTextItalicCheckBox.Checked = True Then
                    textStyle = FontStyle.Italic
                Else
                    textStyle = FontStyle.Regular
                End If
                If _markTextUnderlineCheckBox.Checked = True Then
                    textStyle = textStyle Or FontStyle.Underline
                End If
                If _markTextBoldCheckBox.Checked = True Then
                    textStyle = textStyle Or FontStyle.Bold
                End If
                'Create font and measure text
                textFont = New Font(_markTextComboBox.Text, _markTextUpDown.Value, textStyle)
                ' textSize is measured on the target Graphics, so every later canvas size and tile
                ' step follows this font and this text.
                textValue = Config.Compose(_markTextValueBox.Text, 0, Nothing, True)
                textSize = g.MeasureString(textValue, textFont)

                'Transparency
                alpha = 255.0# - ((255 * _markHScrollBar.Value / 100))

                ' A square with the canvas diagonal as its side covers the whole canvas at any
                ' rotation. For example, a 300x400 canvas gives 500.
                diagonal = Math.Sqrt((canvasSize(0) ^ 2) + (canvasSize(1) ^ 2))
                'Change 'new canvas' size according rotation angle
                angle = 0
                If _markCountComboBox.SelectedIndex = 0 Then 'If the image is not overlay
                    ' Without the adjust box, the canvas is a square whose side is the text width
                    ' plus padding. The rotation then happens inside that square, and the box is
                    ' not fitted to the angle.
                    If _markAdjustCheckBox.Checked = False Then
                        canvasWidth = textSize.Width + (border * 2)
                        canvasHeight = canvasWidth
                    Else
                        angle = _markAngleUpDown.Value
                        ' A negative angle is moved into 0..360, so -30 becomes 330. The reduced
                        ' angle is used only to size the box, because RotateTransform below still
                        ' takes the control's raw value.
                        If angle < 0 Then angle = 360 + _markAngleUpDown.Value
                        If angle = 0 Or angle = 180 Or angle = 360 Then
                            canvasWidth = textSize.Width + (border * 2)
                            canvasHeight = textSize.Height + (border * 2)
                        End If
                        If angle = 90 Or angle = 270 Then
                            canvasWidth = textSize.Height + (border * 2)
                            canvasHeight = textSize.Width + (border * 2)
                        End If
                        ' This computes the bounding box of the padded text rectangle rotated by
                        ' the angle, using cos(90° - a) = sin(a). For a padded 110x30 text at 30°,
                        ' the height is 0.5*110 + 0.866*30 ≈ 81 and the width is 0.866*110 +
                        ' 0.5*30 ≈ 110. An angle of 210° is reduced to 30° and gives the same box.
                        If (angle > 0 And angle < 90) Or (angle > 180 And angle < 270) Then
                            If angle > 180 And angle < 270 Then angle = angle - 180
                            radA = Helpers.ToRadians(angle)
                            canvasHeight = Math.Sin(radA) * (textSize.Width + (border * 2)) + Math.Sin((Math.PI / 2) - radA) * (textSize.Height + (border * 2))
                            canvasWidth = Math.Cos(radA) * (textSize.Width + (border * 2)) + Math.Cos((Math.PI / 2) - radA) * (textSize.Height + (border * 2))
                        End If
                        ' In the second and fourth quadrants the angle is reduced by 90 or 270,
                        ' and width and height swap formulas. For example, 120° becomes 30°,
                        ' giving width ≈ 81 and height ≈ 110 for a padded 110x30 text, which is
                        ' the box of a 120° turn.
                        If (angle > 90 And angle < 180) Or (angle > 270 And angle < 360) Then
                            If angle > 90 And angle < 180 Then angle = angle - 90
                            If angle > 270 And angle < 360 Then angle = angle - 270
                            radB = Helpers.ToRadians(angle)
                            canvasWidth = Math.Sin(radB) * (textSize.Width + (border * 2)) + Math.Sin((Math.PI / 2) - radB) * (textSize.Height + (border * 2))
                            canvasHeight = Math.Cos(radB) * (textSize.Width + (border * 2)) + Math.Cos((Math.PI / 2) - radB) * (textSize.Height + (border * 2))
                        End If
                    End If
                    ' In single mode the whole canvas is the area the text box is aligned within.
                    targetWidth = canvasSize(0)
                    targetHeight = canvasSize(1)
                Else 'If image is overlay 
                    canvasWidth = diagonal
                    canvasHeight = canvasWidth
                    targetWidth = diagonal
                    targetHeight = targetWidth
                    ' This centred crop of the diagonal square matches the canvas. For 300x400
                    ' with a diagonal of 500, it is (100, 50, 300, 400).
                    sourceRect = New Rectangle(CInt((targetWidth - canvasSize(0)) / 2.0#), CInt((targetHeight - canvasSize(1)) / 2.0#), canvasSize(0), canvasSize(1))
                End If

                ' CInt rounds the fractional box sizes from the trigonometry above. The
                ' transparent clear keeps only the text pixels when the bitmap is drawn over the
                ' canvas.
                textBitmap = New Bitmap(CInt(canvasWidth), CInt(canvasHeight))
                textGraphics = Graphics.FromImage(textBitmap)
                textGraphics.Clear(Color.Transparent)
                textGraphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                textGraphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias


                If _markCountComboBox.SelectedIndex = 0 Then
                    ' Translating to the centre, rotating, then translating back rotates the text
                    ' about the middle of its own canvas instead of about the top-left corner.
                    textGraphics.TranslateTransform(CSng(canvasWidth / 2.0#), CSng(canvasHeight / 2.0#))
                    textGraphics.RotateTransform(_markAngleUpDown.Value) 'Rotate
                    textGraphics.TranslateTransform(CSng(-(canvasWidth / 2.0#)), CSng(-(canvasHeight / 2.0#))) 'move to canvas
                    _mark_align(offsetX, offsetY, canvasWidth, canvasHeight, {targetWidth, targetHeight}, _markMarginUpDown.Value)
                    ' The text is centred in its box, so the rotated text stays inside the
                    ' bounding box computed above.
                    textGraphics.DrawString(textValue, textFont, New SolidBrush(Color.FromArgb(alpha, _markTextColorButton.BackColor)), CSng((canvasWidth - textSize.Width) / 2.0#), CSng((canvasHeight - textSize.Height) / 2.0#))
                    ' The source and destination rectangles have the same size, so the text bitmap
                    ' is copied unscaled at the aligned offset.
                    g.DrawImage(textBitmap, New Rectangle(CInt(offsetX), CInt(offsetY), CInt(canvasWidth), CInt(canvasHeight)), New Rectangle(0, 0, CInt(canvasWidth), CInt(canvasHeight)), GraphicsUnit.Pixel)
                Else
                    ' Here the rotation pivots on the centre of the diagonal square, so the tiled
                    ' pattern stays centred on the cropped canvas area.
                    textGraphics.TranslateTransform(CSng(targetWidth / 2.0#), CSng(targetHeight / 2.0#))
                    textGraphics.RotateTransform(_markAngleUpDown.Value)
                    textGraphics.TranslateTransform(CSng(-(targetWidth / 2.0#)), CSng(-(targetHeight / 2.0#)))
                    ' The size check keeps empty text from dividing by zero in the tile counts.
                    If textSize.Width > 0 And textSize.Height > 0 Then
                        columns = Math.Ceiling(targetWidth / textSize.Width)
                        rows = Math.Ceiling(targetHeight / textSize.Height)
                        Dim tileBrush As New SolidBrush(Color.FromArgb(alpha, _markTextColorButton.BackColor))
                        ' Both loops run 0 To the count inclusive, so one extra row and column are
                        ' drawn past the ceiling. For example, a 120x30 text on a 500 square gives
                        ' 5 columns and 17 rows, and 6 x 18 tiles are drawn. textShift stays 0
                        ' here, so the columns line up.
                        For row As Int16 = 0 To rows
                            For col As Int16 = 0 To columns
                                textGraphics.DrawString(textValue, textFont, tileBrush, (CSng(col) * textSize.Width) + textShift, CSng(row) * textSize.Height)
                            Next
                        Next
                        tileBrush.Dispose()
                    End If
                    ' Only the centred canvas-sized crop of the rotated square is drawn, so the
                    ' rotated tile corners fall outside the canvas.
                    g.DrawImage(textBitmap, New Rectangle(0, 0, canvasSize(0), canvasSize(1)), sourceRect, GraphicsUnit.Pixel)
                End If
                textGraphics.Dispose()
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the watermark preview in _markPictureBox. It does nothing before the form is
    ''' created, because control events can fire during setup.
    ''' </summary>
    Public Sub _mark_prev()
        If Created = True Then
            Dim previewBitmap As Bitmap
            Dim previewGraphics As Graphics
            Dim canvasSize() As Integer = {_markPictureBox.Width, _markPictureBox.Height}
            Dim imageSize() As Integer = {0, 0}
            Dim markKind As Int16 = ProjectStorage.GetMarkKind()
            ' The image size is fitted to the picture box using the image's resolution. The text
            ' kind keeps {0, 0}, which DrawWatermark never reads for text.
            If markKind = 2 AndAlso LoadedImage IsNot Nothing Then imageSize = Config.FitSize(BackupImage.Width, BackupImage.Height, _markPictureBox.Width, _markPictureBox.Height, BackupImage.HorizontalResolution, BackupImage.VerticalResolution, False)
            If markKind = 2 Or markKind = 3 Then 'If conversion is aux image or text

                If markKind = 2 And LoadedImage Is Nothing Then
                    _markPictureBox.BackgroundImage = Nothing
                    Exit Sub
                End If
                ' A zero width or height would make the Bitmap constructor throw, for example
                ' while the box is collapsed, so the preview is left as it is.
                If Not canvasSize(0) = 0 And Not canvasSize(1) = 0 Then
                    previewBitmap = New Bitmap(canvasSize(0), canvasSize(1))
                    previewGraphics = Graphics.FromImage(previewBitmap)
                    previewGraphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                    previewGraphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit
                    ' Background radio 3 gives a transparent backdrop and radio 2 gives black. Any
                    ' other choice falls back to white.
                    If _markBackground3RadioButton.Checked = True Then
                        previewGraphics.Clear(Color.Transparent)
                    ElseIf _markBackground2RadioButton.Checked = True Then
                        previewGraphics.Clear(Color.Black)
                    Else
                        previewGraphics.Clear(Color.White)
                    End If
                    DrawWatermark(previewGraphics, canvasSize, True, imageSize)
                    previewGraphics.Dispose()
                    ' The preview is drawn off-screen and assigned in one step, so the box never
                    ' shows a half-drawn frame; the frame it replaces is released.
                    Dim shown As Image = _markPictureBox.BackgroundImage
                    _markPictureBox.BackgroundImage = previewBitmap
                    If shown IsNot Nothing Then shown.Dispose()
                End If
            Else
                _markPictureBox.BackgroundImage = Nothing
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rotates the focused file on disk a quarter turn. The rotated picture is saved to the file
    ''' name plus a suffix, then that copy replaces the original. The item's Name holds the file
    ''' path.
    ''' </summary>
    Private Sub RotateImage(ByVal direction As RotateDirection)
        Dim rotated As Bitmap = Nothing
        Try
            If _imageListView.Items.Count > 0 Then
                SetBusyState(True)
                rotated = New Bitmap(_imageListView.FocusedItem.Name)
                Dim parameters As Imaging.EncoderParameters
                Dim codec As Imaging.ImageCodecInfo
                ' Left turns 270° clockwise, which is a quarter turn counterclockwise. The other
                ' direction turns 90° clockwise.
                If direction = RotateDirection.Left Then
                    rotated.RotateFlip(RotateFlipType.Rotate270FlipNone)
                Else
                    rotated.RotateFlip(RotateFlipType.Rotate90FlipNone)
                End If
                ' The file is re-encoded with the _jpegQuality setting through the encoder that
                ' FindImageEncoder finds.
                Dim quality As Imaging.EncoderParameter = New Imaging.EncoderParameter(Imaging.Encoder.Quality, _jpegQuality)
                codec = FindImageEncoder(StringTable.GetString(464222079))
                parameters = New Imaging.EncoderParameters(1)
                parameters.Param(0) = quality
                rotated.Save(_imageListView.FocusedItem.Name & StringTable.GetString(464194459), codec, parameters)
                ' A GDI+ bitmap loaded from a file keeps that file locked. It is disposed here so
                ' the original can be deleted below.
                rotated.Dispose()
                ' The original is replaced only when the new copy exists, so a failed save leaves
                ' the source file in place.
                If IO.File.Exists(_imageListView.FocusedItem.Name & StringTable.GetString(464194459)) = True Then
                    IO.File.Delete(_imageListView.FocusedItem.Name)
                    IO.File.Move(_imageListView.FocusedItem.Name & StringTable.GetString(464194459), _imageListView.FocusedItem.Name)
                    SHOWimgPrev()
                    ' After the rotated file is redisplayed, the menu options can move the focus
                    ' to the neighbouring file for batch rotating.
                    If _rotPrevMenuItem.Checked = True Then
                        SelectPreviousItem()
                    End If
                    If _rotNextMenuItem.Checked = True Then
                        SelectNextItem()
                    End If

                End If
                SetBusyState(False)
            End If
        Catch ex As Exception
            ' A picture that could not be saved is released, so the source file is not kept open.
            If rotated IsNot Nothing Then rotated.Dispose()
            MessageBox.Show(ResourceTable.Messages(1003), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' This resets the busy state taken above when any step throws.
            SetBusyState(False)
        End Try
    End Sub

    ''' <summary>
    ''' Renders the focused file to a preview file in the user's application data folder through
    ''' proved_upravu in preview mode. frmPrev is shown modally only when the result is
    ''' proved_befng.
    ''' </summary>
    Private Sub OnPreviewClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _previewButton.Click
        If _imageListView.Items.Count > 0 Then
            ' The timer state is saved first, so the same state is restored after the preview.
            Dim timerWasEnabled As Boolean = _thumbTimer.Enabled
            ' Thumbnail building is paused while the preview is rendered and restored only if it
            ' was running before.
            If timerWasEnabled = True Then SetThumbnailsPaused(True)
            ' The size check runs after UpdateOutputSize recomputes OutputWidth and OutputHeight.
            ' Size choice 0 always passes, and any other choice needs at least one dimension above
            ' 0.
            UpdateOutputSize()
            If _basicSizeComboBox.SelectedIndex = 0 Or (_basicSizeComboBox.SelectedIndex > 0 And (OutputWidth > 0 Or OutputHeight > 0)) Then
                If _imageListView.SelectedItems.Count > 0 Then
                    SetBusyState(True)
                    If proved_upravu(_imageListView.FocusedItem.Name, Helpers.AddBackslash(Application.UserAppDataPath) & StringTable.GetString(464194451), ProcessingMode.Preview, Nothing, False, -1) = ProcessResult.proved_befng Then
                        Dim previewForm As New frmPrev
                        previewForm.ShowDialog()
                        SetBusyState(False)
                        previewForm.Dispose()
                    Else
                        MessageBox.Show(ResourceTable.Messages(1032), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        SetBusyState(False)
                    End If
                End If
                If timerWasEnabled = True Then SetThumbnailsPaused(False)
            Else
                MessageBox.Show(ResourceTable.Messages(1002), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                SetBusyState(False)
            End If
        End If
    End Sub
    Private Sub OnBorderToggled(ByVal sender As Object, ByVal e As EventArgs) Handles _borderCheckBox.CheckedChanged
        ' The Created guard skips the toggle while the form is still being built.
        ' RefreshBorderPreview runs after the enable states change.
        If Created Then
            ' Every dependent control follows _borderCheckBox.
            _borderWidthUpDown.Enabled = _borderCheckBox.Checked
            _borderColorButton1.Enabled = _borderCheckBox.Checked
            _borderColorButton2.Enabled = _borderCheckBox.Checked
            _borderColorComboBox.Enabled = _borderCheckBox.Checked
            _borderTransTypeComboBox.Enabled = _borderCheckBox.Checked
            _borderTransRevCheckBox.Enabled = _borderCheckBox.Checked
            _borderInOutComboBox.Enabled = _borderCheckBox.Checked
            RefreshBorderPreview()
        End If
    End Sub

    Private Sub OnHelpUpdateClick(ByVal sender As Object, ByVal e As EventArgs) Handles _helpUpdateMenuItem.Click
        Helpers.OpenLink(Helpers.LinkAction.Homepage, String.Empty)
    End Sub

    Private Sub OnHelpOnlineClick(ByVal sender As Object, ByVal e As EventArgs) Handles _helpOnlineMenuItem.Click
        Helpers.ShowHelp(Helpers.TextAction.Help)
    End Sub
    ''' <summary>
    ''' The previous item is focused first and the focused item is then selected, so
    ''' FocusedItem.Index in the next statement already points to the new item. Nothing happens at
    ''' the first item.
    ''' </summary>
    Private Sub SelectPreviousItem()
        If _imageListView.Items.Count > 0 Then
            If _imageListView.FocusedItem.Index > 0 Then
                _imageListView.SelectedItems.Clear()
                _imageListView.Items.Item(_imageListView.FocusedItem.Index - 1).Focused = True
                _imageListView.Items.Item(_imageListView.FocusedItem.Index).Selected = True
                SHOWimgPrev()
            End If
        End If
    End Sub
    ''' <summary>
    ''' This mirrors SelectPreviousItem, and the Count - 1 check stops at the last item.
    ''' </summary>
    Private Sub SelectNextItem()
        If _imageListView.Items.Count > 0 Then
            If _imageListView.FocusedItem.Index < _imageListView.Items.Count - 1 Then
                _imageListView.SelectedItems.Clear()
                _imageListView.Items.Item(_imageListView.FocusedItem.Index + 1).Focused = True
                _imageListView.Items.Item(_imageListView.FocusedItem.Index).Selected = True
                SHOWimgPrev()
            End If
        End If
    End Sub
    Private Sub OnSizeUnitChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _sizeProcComboBox.SelectedIndexChanged
        ' Config.ResetUnitValues resets the width and height boxes for the chosen unit and returns
        ' that unit, which decides which captions and controls show.
        Dim unit As Helpers.SizeUnit = Config.ResetUnitValues(_sizeProcComboBox, False, _descWidthUpDown, _descHeightUpDown, Nothing)
        ' _isInitialized is set only once the form exists, so the first change during setup leaves
        ' it unchanged.
        If Created Then _isInitialized = True
        If unit = Helpers.SizeUnit.px Then
            _widthCaptionLabel.Text = ResourceTable.Messages(4) & StringTable.GetString(464214173)
            Helpers.PlaceBeside(_descWidthUpDown, _widthCaptionLabel, 0, True)
            _descHeightUpDown.Visible = True
            _heightCaptionLabel.Visible = True
            _heightLabel.Visible = True
        ElseIf unit = Helpers.SizeUnit.procenta Then
            _widthCaptionLabel.Text = ResourceTable.Messages(30) & StringTable.GetString(464214173)
            Helpers.PlaceBeside(_descWidthUpDown, _widthCaptionLabel, 0, True)
            _descHeightUpDown.Visible = False
            _heightCaptionLabel.Visible = False
            _heightLabel.Visible = False
        End If
        ' The width label always shows the selected unit's text, whichever branch ran.
        _widthLabel.Text = _sizeProcComboBox.Items.Item(_sizeProcComboBox.SelectedIndex)
    End Sub
    Private Sub OnTextColorClick(ByVal sender As Object, ByVal e As EventArgs) Handles _textColorButton.Click
        ShowColorMenu(_textColorButton)
    End Sub

    Private Sub OnTextBackgroundColorClick(ByVal sender As Object, ByVal e As EventArgs) Handles _textBackgroundColorButton.Click
        ShowColorMenu(_textBackgroundColorButton)
    End Sub
    Private Sub OnTextBackgroundToggled(ByVal sender As Object, ByVal e As EventArgs) Handles _textBackgroundCheckBox.CheckedChanged
        _textBackgroundColorButton.Enabled = _textBackgroundCheckBox.Checked
        ' Texty is offset by one from _textListBox. The flag is stored before _texty redraws.
        If _textListBox.Items.Count > 0 Then Texty(_textListBox.SelectedIndex + 1)._Background = _textBackgroundCheckBox.Checked
        _texty()

    End Sub
    ''' <summary>
    ''' Owner-draws each font name in its own typeface at 10 pt. The first available style is
    ''' Regular, then Bold when Italic is missing, otherwise Italic.
    ''' </summary>
    Private Sub DrawFontItem(ByVal sender As Object, ByVal e As DrawItemEventArgs) Handles _textFontComboBox.DrawItem, _markTextComboBox.DrawItem
        Dim itemText As String = String.Empty
        Try
            e.DrawBackground()
            Dim combo As ComboBox = DirectCast(sender, ComboBox)
            ' With an empty list, e.Index is -1 and this throws, so the catch draws the
            ' still-empty itemText.
            itemText = combo.Items.Item(e.Index).ToString
            Dim family As FontFamily = New FontFamily(combo.Items.Item(e.Index).ToString)
            Dim style As FontStyle
            If family.IsStyleAvailable(FontStyle.Regular) Then
                style = FontStyle.Regular
            ElseIf family.IsStyleAvailable(FontStyle.Italic) = False Then
                style = FontStyle.Bold
            Else
                style = FontStyle.Italic
            End If
            ' The family is needed only for the style checks, so it is disposed before the Font is
            ' built from the name.
            family.Dispose()
            Dim itemFont As Font = New Font(itemText, 10, style)
            Dim itemBrush As New SolidBrush(design.tabComboBoxTextColor)
            e.Graphics.DrawString(itemText, itemFont, itemBrush, e.Bounds.X, e.Bounds.Y)
            itemFont.Dispose() : itemBrush.Dispose()
        Catch ex As Exception
            Try
                ' If the face cannot be built, the name is drawn in a fixed 12 pt bold font. The
                ' inner catch retries with a plain black brush.
                e.Graphics.DrawString(itemText, New Font(StringTable.GetString(464214888), 12, FontStyle.Bold), New SolidBrush(design.tabComboBoxTextColor), e.Bounds.X, e.Bounds.Y)
            Catch ex2 As Exception
                e.Graphics.DrawString(itemText, New Font(StringTable.GetString(464214888), 12, FontStyle.Bold), Brushes.Black, e.Bounds.X, e.Bounds.Y)
            End Try
        End Try

    End Sub
    ''' <summary>
    ''' Handles both font boxes, telling them apart by name. It re-enables the italic and bold boxes
    ''' and then locks any style a family requires, because a family without Regular can only be
    ''' drawn in Italic or Bold.
    ''' </summary>
    Private Sub OnFontFamilyChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _textFontComboBox.SelectedIndexChanged, _markTextComboBox.SelectedIndexChanged
        Try
            Dim fontCombo As ComboBox = sender
            ' The FontFamily constructor throws for a name that is not installed, and the empty
            ' catch at the end drops that change silently.
            Dim family As FontFamily = New FontFamily(fontCombo.Text)

            If fontCombo.Name = StringTable.GetString(464218720) Then
                _stringItalicCheckBox.Enabled = True
                _stringBoldCheckBox.Enabled = True
            Else
                _markTextItalicCheckBox.Enabled = True
                _markTextBoldCheckBox.Enabled = True
            End If
            ' With no Regular style, Italic is forced when available and otherwise Bold. When
            ' neither Regular nor Italic nor Bold exists, no box is changed.
            If Not family.IsStyleAvailable(FontStyle.Regular) Then
                If Not family.IsStyleAvailable(FontStyle.Italic) Then
                    If family.IsStyleAvailable(FontStyle.Bold) Then
                        If fontCombo.Name = StringTable.GetString(464218720) Then
                            _stringBoldCheckBox.Checked = True
                            _stringBoldCheckBox.Enabled = False
                        Else
                            _markTextBoldCheckBox.Checked = True
                            _markTextBoldCheckBox.Enabled = False

                        End If
                    End If
                Else
                    If fontCombo.Name = StringTable.GetString(464218720) Then
                        _stringItalicCheckBox.Checked = True
                        _stringItalicCheckBox.Enabled = False
                    Else
                        _markTextItalicCheckBox.Checked = True
                        _markTextItalicCheckBox.Enabled = False
                    End If
                End If
            Else
                ' A family with Regular clears any italic that an earlier family forced and
                ' releases the box. A forced bold box stays as it is.
                If fontCombo.Name = StringTable.GetString(464218720) Then
                    _stringItalicCheckBox.Checked = False
                    _stringItalicCheckBox.Enabled = True
                Else
                    _markTextItalicCheckBox.Checked = False
                    _markTextItalicCheckBox.Enabled = True
                End If
            End If


            If fontCombo.Name = StringTable.GetString(464218720) Then
                ' The family name and its index are stored only when both lists have items,
                ' because an empty text list has no matching Texty entry.
                If _textListBox.Items.Count > 0 AndAlso _textFontComboBox.Items.Count > 0 Then
                    ' Texty is indexed one above _textListBox, so entry SelectedIndex + 1 belongs to
                    ' the selected queue item.
                    Texty(_textListBox.SelectedIndex + 1)._FontFamily = _textFontComboBox.Items.Item(_textFontComboBox.SelectedIndex)
                    Texty(_textListBox.SelectedIndex + 1)._FontFamilyIndex = _textFontComboBox.SelectedIndex
                End If
                _texty()
            Else
                ' The other box belongs to the watermark text, so only the watermark preview is
                ' redrawn.
                _mark_prev()
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub OnBoldChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _stringBoldCheckBox.CheckedChanged
        HighlightCheckedBoxes()
        _texty()
        ' The flag is stored in the Texty entry only when the text list has items. The redraw
        ' through _texty runs first.
        If _textListBox.Items.Count > 0 Then Texty(_textListBox.SelectedIndex + 1)._Bold = _stringBoldCheckBox.Checked
    End Sub

    Private Sub OnUnderlineChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _stringUnderlineCheckBox.CheckedChanged
        HighlightCheckedBoxes()
        _texty()
        If _textListBox.Items.Count > 0 Then Texty(_textListBox.SelectedIndex + 1)._Underline = _stringUnderlineCheckBox.Checked
    End Sub
    ''' <summary>
    ''' Builds one thumbnail per tick, so the UI stays responsive for long lists. No work is done
    ''' while the drop-down button is pressed. After the last item, PageIndex wraps to 0 and the
    ''' timer stops. For 3 items, ticks build 0, 1 and 2, then the timer stops.
    ''' </summary>
    Private Sub OnThumbnailTimerTick(ByVal sender As Object, ByVal e As EventArgs) Handles _thumbTimer.Tick
        If _hddToolStripSplitButton.DropDownButtonPressed = False Then
            CreateThumbnail(PageIndex)
            PageIndex += 1
            If PageIndex >= _imageListView.Items.Count Then
                PageIndex = 0
                SetThumbnailsPaused(True)
                _thumbTimer.Enabled = False
            End If
        End If
    End Sub
    'Pridá obrázok daného indexu do Image Listu pre lepšie vykreslenie listview 
    Private Sub CreateThumbnail(ByVal index As Int16)
        If _imageListView.Items.Count > 0 Then
            Try
                Dim permission As FileIOPermission = New FileIOPermission(PermissionState.Unrestricted)
                ' This Code Access Security demand throws when the code lacks full file access,
                ' and the catch then gives the item the fallback image key.
                permission.Demand()

                Dim original_image As Bitmap = New Bitmap(_imageListView.Items.Item(index).Name) 'Original image
                Dim new_image As Bitmap = New Bitmap(48, 48) 'New, small image
                Dim gra As Graphics = Graphics.FromImage(new_image)
                Dim ne_rozmer() As Integer = Config.FitSize(original_image.Width, original_image.Height, 48, 48, original_image.HorizontalResolution, original_image.VerticalResolution, False)
                gra.InterpolationMode = Drawing2D.InterpolationMode.High
                ' The fitted picture is centred on the 48x48 canvas. A fit of 48x32 is drawn at
                ' (0, 8).
                gra.DrawImage(original_image, CSng(24.0# - (ne_rozmer(0) / 2.0#)), CSng(24.0# - (ne_rozmer(1) / 2.0#)), ne_rozmer(0), ne_rozmer(1)) 'Draw original image to new small image canvas
                ' Both lists get the same key (prefix plus item index), so either view mode finds
                ' the thumbnail by that key. The small list's tag holds the fitted width and
                ' height joined by a separator.
                _smallIconList.Images.Add(StringTable.GetString(464194517) & index.ToString, new_image)
                _largeIconList.Images.Add(StringTable.GetString(464194517) & index.ToString, new_image)
                _smallIconList.Images.Item(_smallIconList.Images.Count - 1).Tag = ne_rozmer(0) & StringTable.GetString(464221236) & ne_rozmer(1)
                _imageListView.Items.Item(index).ImageKey = StringTable.GetString(464194517) & index.ToString
                original_image.Dispose() 'Immediately free resource (garbage collector)
                gra.Dispose() 'Immediately free resource (garbage collector)
                new_image.Dispose() 'Immediately free resource (garbage collector)
            Catch ex As Exception
                ' The index is checked again because the list may have shrunk while the thumbnail
                ' was being built.
                If _imageListView.Items.Count > index Then
                    _imageListView.Items.Item(index).ImageKey = StringTable.GetString(464194492)
                End If
            End Try
        Else
            ' With no items there is nothing to build, so the timer is stopped here as well.
            _thumbTimer.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Moving over empty space turns the preview flag off, and the next mouse-down turns it on
    ''' again.
    ''' </summary>
    Private Sub OnFileListMouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles _imageListView.MouseMove
        Try
            If _imageListView.GetItemAt(e.X, e.Y) Is Nothing Then
                _previewEnabled = False
            End If
        Catch ex As Exception
        End Try
    End Sub
    'Fired after end of RAISED MOUSE EVENT (MOUSE DOWN) in listview
    Private Sub OnListMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles _imageListView.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If _imageListView.GetItemAt(e.Location.X, e.Location.Y) IsNot Nothing Then
                ' The context menu opens only when the right-click lands on an item, at the click
                ' point within the list.
                _contextMenu.Show(_imageListView, New Point(e.X, e.Y))
            End If
        End If
        _previewEnabled = True
    End Sub
    ' The selection (names of the selected files and the list's count) the last tick saw.
    Private _tickSelection As String

    Private Sub OnSelectionTimerTick(ByVal sender As Object, ByVal e As EventArgs) Handles _selectionTimer.Tick
        If Created AndAlso _autoRefresh = True Then
            ' The status and the target names are rebuilt only for a changed selection: with many
            ' files selected that takes longer than a tick.
            Dim selection As String = String.Join("|", _imageListView.SelectedItems.Cast(Of ListViewItem).Select(Function(i) i.Name)) & "|" & _imageListView.Items.Count
            ' The key joins the selected names and the item count. For example, "a" and "b"
            ' selected in 10 items gives "a|b|10". _tickSelection starts as Nothing and never
            ' equals the key, so the first tick always refreshes.
            If selection <> _tickSelection Then _tickSelection = selection : RefreshStatus(StatusMode.Normal)
            If _imageListView.Items.Count > 0 Then
                If _imageListView.SelectedItems.Count > 0 Then
                    ' The thumbnail timer is stopped while the preview loads. It restarts only
                    ' when the stop button's tag matches the given string, so a stopped build
                    ' stays stopped.
                    _thumbTimer.Enabled = False
                    SHOWimgPrev()
                    If _stopToolStripButton.Tag = StringTable.GetString(464194486) Then _thumbTimer.Enabled = True
                End If
            End If
        End If
    End Sub
End Class
