' Keeps the caption editor and the file status label in step with the form's controls. Changes to
' the caption text, font size and italic box each redraw the preview through _texty and then copy
' the control's value into the Texty entry for the selected list row. _texty calls _texty_prev
' with no Graphics, so it renders onto a fresh bitmap and shows it; a caller can instead pass a
' Graphics and position, and then nothing is shown. SetThumbnailsPaused switches the thumbnail
' timer together with the matching toolbar buttons, menu items and busy state.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    Private Sub RefreshStatus(ByVal mode As StatusMode)
        If mode = StatusMode.Normal Then
            Dim countText As String = String.Empty
            If _imageListView.SelectedItems.Count > 0 Then
                ' With a selection, the label reads the selected count, a separator, a message,
                ' the separator again and then the total. CUShort throws OverflowException for
                ' counts above 65535.
                countText = CStr(Config.FormatCount(CUShort(_imageListView.SelectedItems.Count), StringTable.GetString(464194123)) & StringTable.GetString(464213370) & ResourceTable.Messages(79) & StringTable.GetString(464213370))
                countText &= Config.FormatCount(CUShort(_imageListView.Items.Count), StringTable.GetString(464194137))
            Else
                countText &= Config.FormatCount(CUShort(_imageListView.Items.Count), StringTable.GetString(464194413))
            End If

            ' RefreshFileSelection runs in Normal mode only; any other mode leaves both the
            ' selection and the label as they are.
            Call RefreshFileSelection()
            _filesCountLabel.Text = countText
        End If
    End Sub

    Private Sub OnCaptionTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _textValueBox.TextChanged
        ' The preview is redrawn before the stored value changes, and with an empty list only the
        ' preview changes.
        _texty()

        If _textListBox.Items.Count > 0 Then

            ' Texty is addressed one above the list index, so the first row maps to Texty(1).
            Texty(_textListBox.SelectedIndex + 1)._Text = _textValueBox.Text
        End If

    End Sub

    Public Sub _texty()
        _texty_prev(0, 0, Nothing, 0)
    End Sub

    Public Sub _texty_prev(ByVal x As Short, ByVal y As Short,
                    Optional ByVal gr As Graphics = Nothing, Optional ByVal i As Short = 0)

        ' A bitmap the size of the preview box is made on every call, even when drawing goes to a
        ' supplied Graphics.
        Dim bmp As New Drawing.Bitmap(Me._textPreviewPictureBox.Width, Me._textPreviewPictureBox.Height)
        Dim ToDisplay As Boolean = True


        Dim textStyle As FontStyle
        ' Drawing needs Texty to hold an entry above index 0; otherwise the blank bitmap still
        ' replaces the preview.
        If Texty.GetUpperBound(0) > 0 Then


            Dim canvas As Graphics
            Dim bmp_txt As Bitmap
            Dim textFont As Font
            Dim textValue As String


            Dim R, G, b, brightest As Byte


            ' A missing Graphics means preview mode, with a private canvas and a background fill.
            If gr Is Nothing Then

                canvas = Graphics.FromImage(bmp)
                canvas.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                canvas.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit

                R = Me._textColorButton.BackColor.R
                G = Me._textColorButton.BackColor.G
                b = Me._textColorButton.BackColor.B

                brightest = Math.Max(R, G)
                brightest = Math.Max(brightest, b)

                ' The background is a grey that mirrors the brightest channel of _textColorButton's
                ' colour. For example, (200, 100, 50) gives 255 - 200 = 55, so the fill is (55,
                ' 55, 55).
                Dim background As New SolidBrush(Color.FromArgb(255 - brightest, 255 - brightest, 255 - brightest))
                canvas.FillRectangle(background,
                                  0, 0, Me._textPreviewPictureBox.Width, Me._textPreviewPictureBox.Height)
                background.Dispose()

            Else
                ' The caller's Graphics is drawn on directly, so the bitmap made above is never
                ' used.
                ToDisplay = False
                canvas = gr

            End If


            Try
                ' Style flags combine with Or, so ticking both Bold and Italic gives Bold Or
                ' Italic.
                If Me._stringItalicCheckBox.Checked = True Then
                    textStyle = FontStyle.Italic
                Else
                    textStyle = FontStyle.Regular
                End If
                If Me._stringBoldCheckBox.Checked = True Then
                    textStyle = textStyle Or FontStyle.Bold
                End If
                If Me._stringItalicCheckBox.Checked = True Then
                    textStyle = textStyle Or FontStyle.Italic
                End If
            Catch ex As Exception
            End Try


            ' The font size comes from the up-down control and is measured in pixels, not points.
            textFont = New Font(Me._textFontComboBox.Text,
                           Convert.ToSingle(Me._stringSizeUpDown.Value), textStyle, GraphicsUnit.Pixel)

            Dim size_of_text As SizeF

            ' The composed string is used both for measuring and for rendering, so the rectangle
            ' matches the drawn text.
            textValue = Config.Compose(_textValueBox.Text, 0, Nothing, True)

            size_of_text = canvas.MeasureString(textValue, textFont)

            bmp_txt = Nothing
            ' Text transparency is inverted: scrollbar value 0 becomes 255. The rectangle starts
            ' at x, y and has the measured size. bmp_txt starts as Nothing and is checked
            ' afterwards, so nothing is drawn if it stays Nothing.
            Config.CreateText(bmp_txt, textValue, textFont, textStyle, Me._stringUnderlineCheckBox.Checked,
                           Me._textTypeComboBox.SelectedIndex, Me._textBackgroundCheckBox.Checked, Me._textBackTransHScrollBar.Value,
                           Me._textBackgroundColorButton.BackColor, Me._textColorButton.BackColor,
                           255 - Me._textTransHScrollBar.Value, 0,
                           Me._textStrokeCheckBox.Checked, Convert.ToInt16(Me._textStrokeUpDown.Value),
                           Me._textStrokeColorButton.BackColor, New RectangleF(x, y, size_of_text.Width, size_of_text.Height))

            If Not bmp_txt Is Nothing Then
                ' The caption image is placed at the canvas origin; x and y reach only the
                ' rectangle given to CreateText.
                canvas.DrawImage(bmp_txt, New PointF(0, 0))
                bmp_txt.Dispose()
            End If
            textFont.Dispose()
            ' Only the Graphics made here is released; a supplied one stays with its caller.
            If ToDisplay = True Then canvas.Dispose()
        End If
        ' The picture the preview replaces is released, and so is the unused bitmap when the
        ' caption went into a supplied Graphics.
        If ToDisplay = True Then
            ' The old image is held until the new one is assigned, so the box never shows a
            ' disposed image.
            Dim shown As Image = Me._textPreviewPictureBox.BackgroundImage
            Me._textPreviewPictureBox.BackgroundImage = bmp
            If shown IsNot Nothing Then shown.Dispose()
        Else
            bmp.Dispose()
        End If
    End Sub

    Private Sub OnFontSizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _stringSizeUpDown.ValueChanged
        ' Changes raised before the form's window exists, as during initialisation, are ignored.
        If Me.IsHandleCreated Then
            _texty()
            ' CByte throws OverflowException for sizes above 255.
            If _textListBox.Items.Count > 0 Then Texty(_textListBox.SelectedIndex + 1)._FontSize = CByte(_stringSizeUpDown.Value)

            ' _textStrokeUpDown is capped at a tenth of the font size, rounded down: size 45 allows at
            ' most 4.
            Dim maxStroke As Short = Math.Floor(_stringSizeUpDown.Value / 10)
            ' The stroke value is clamped before the Maximum is lowered.
            If _textStrokeUpDown.Value > maxStroke Then _textStrokeUpDown.Value = maxStroke
            _textStrokeUpDown.Maximum = maxStroke
        End If
    End Sub


    Private Sub OnItalicChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _stringItalicCheckBox.CheckedChanged
        ' The check box highlighting is refreshed before the preview is redrawn.
        HighlightCheckedBoxes()

        _texty()
        If _textListBox.Items.Count > 0 Then

            Texty(_textListBox.SelectedIndex + 1)._Italic = _stringItalicCheckBox.Checked
        End If

    End Sub

    Private Sub OnStopThumbnailsClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _stopToolStripButton.Click
        ' The Stop button only pauses; calling SetThumbnailsPaused(False) resumes.
        SetThumbnailsPaused(True)
    End Sub

    ''' <summary>
    ''' Pausing always succeeds. Resuming happens only when the list has items; with an empty list
    ''' nothing changes.
    ''' </summary>
    Private Sub SetThumbnailsPaused(ByVal paused As Boolean)
        If paused Then
            _thumbTimer.Enabled = False
            _stopToolStripButton.Enabled = False
            _startToolStripButton.Enabled = True
            _commandStartMenuItem.Enabled = True
            _commandStopMenuItem.Enabled = False
            SetBusyState(False)
        Else
            If _imageListView.Items.Count > 0 Then
                SetBusyState(True)
                _thumbTimer.Enabled = True
                _stopToolStripButton.Enabled = True

                _startToolStripButton.Enabled = False
                _commandStartMenuItem.Enabled = False
                _commandStopMenuItem.Enabled = True

            End If
        End If
    End Sub

End Class
