Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

' The image pipeline: one source file through the settings of every tab into one output file, the
' batch timer that drives it, and the small renderers the tab previews call.
Partial Public Class Form1

#Region "Pipeline"

    ''' <summary>
    ''' Applies the tabs to one image in this order: rotation/flip, resize (skipped when
    ''' originalSize), effect, mask, border, captions, watermark; then writes target. Preview mode
    ''' writes a BMP and answers proved_befng; file mode encodes in ImageFormats row formatIndex (-1
    ''' = the source's own format) and answers pouzity_stejny_format. Any failure answers chyba.
    ''' index (a number, or Nothing for 0) is the image number the caption tokens expand with.
    ''' </summary>
    Friend Function proved_upravu(ByVal source As String, ByVal target As String, ByVal mode As ProcessingMode, ByVal index As Object, ByVal originalSize As Boolean, ByVal formatIndex As Short) As ProcessResult
        Dim work As Bitmap = Nothing
        Dim g As Graphics = Nothing
        Try
            Dim sourceFormat As Guid
            ' The source is copied and released at once, so the target may replace it.
            Using loaded As Image = Image.FromFile(source)
                work = New Bitmap(loaded)
                sourceFormat = loaded.RawFormat.Guid
            End Using
            RotateOutput(work)

            Dim size() As Integer = {work.Width, work.Height}
            If Not originalSize Then size = OutputSize(work.Width, work.Height)
            work = Redraw(work, size, Sub(gr, img) DrawSourceImage(Nothing, size, gr, img, False, False))
            work = Redraw(work, size, Sub(gr, img) DrawEffectImage(gr, img, Nothing, 0, 0, size(0), size(1), EffectDrawMode.kontrola))
            work = Redraw(work, size, Sub(gr, img) PaintMaskedImage(gr, img, size, size, False, Nothing))

            ' An outside frame widens the canvas by the frame on every side.
            Dim total() As Integer = {size(0), size(1)}
            If _borderCheckBox.Checked AndAlso _borderInOutComboBox.SelectedIndex = 1 Then
                total = New Integer() {size(0) + CInt(_borderWidthUpDown.Value) * 2, size(1) + CInt(_borderWidthUpDown.Value) * 2}
            End If
            Dim framed As Bitmap = NewCanvas(total(0), total(1), g)
            zobrazDetaily(Nothing, size, g, work, False, True)
            work.Dispose() : work = framed
            g.SmoothingMode = SmoothingMode.AntiAlias
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit
            DrawCaptions(g, total(0), total(1), CShort(If(IsNumeric(index), index, 0)))
            ' The picture at its own size: OnMarkSizeChanged has scaled it already.
            DrawWatermark(g, total, False, Nothing)
            g.Dispose() : g = Nothing

            If mode = ProcessingMode.Preview Then
                work.Save(target, ImageFormat.Bmp)
                Return ProcessResult.proved_befng
            End If
            Dim codec As ImageCodecInfo = Nothing
            If formatIndex >= 0 Then
                codec = FindImageEncoder(ImageFormats(formatIndex, 1))
            Else
                For Each candidate As ImageCodecInfo In ImageCodecInfo.GetImageEncoders()
                    If candidate.FormatID = sourceFormat Then codec = candidate
                Next
            End If
            _jpegQuality = CInt(_qualityUpDown.Value)
            Dim parameters As New EncoderParameters(1)
            parameters.Param(0) = New EncoderParameter(Encoder.Quality, CLng(_jpegQuality))
            If codec.FormatID = ImageFormat.Jpeg.Guid Then
                work.Save(target, codec, parameters)
            Else
                work.Save(target, codec, Nothing)
            End If
            Return ProcessResult.pouzity_stejny_format
        Catch ex As Exception
            Return ProcessResult.chyba
        Finally
            If g IsNot Nothing Then g.Dispose()
            If work IsNot Nothing Then work.Dispose()
        End Try
    End Function

    Private Function NewCanvas(ByVal width As Integer, ByVal height As Integer, ByRef g As Graphics) As Bitmap
        Dim canvas As New Bitmap(width, height)
        g = Graphics.FromImage(canvas)
        g.Clear(BackgroundColor)
        Return canvas
    End Function

    ''' <summary>
    ''' One step of the pipeline: draws source onto a new canvas of size, releases source and
    ''' returns the canvas.
    ''' </summary>
    Private Function Redraw(ByVal source As Bitmap, ByVal size() As Integer, ByVal draw As Action(Of Graphics, Bitmap)) As Bitmap
        Dim g As Graphics = Nothing
        Dim canvas As Bitmap = NewCanvas(size(0), size(1), g)
        draw(g, source)
        g.Dispose()
        source.Dispose()
        Return canvas
    End Function

    ''' <summary>
    ''' The rotation and flip of the resize tab, as RenderOutputImage shows them.
    ''' </summary>
    Private Sub RotateOutput(ByVal image As Bitmap)
        If _rotateCheckBox.Checked Then
            Select Case pouzite_otoceni
                Case otoceni.R90, otoceni.L270
                    image.RotateFlip(RotateFlipType.Rotate90FlipNone)
                Case otoceni.R180, otoceni.L180
                    image.RotateFlip(RotateFlipType.Rotate180FlipNone)
                Case otoceni.R270, otoceni.L90
                    image.RotateFlip(RotateFlipType.Rotate270FlipNone)
            End Select
        End If
        If _flipCheckBox.Checked Then
            ' libgdiplus ignores RotateNoneFlipX/Y on this copy: a flip between two turns mirrors.
            If _flipHCheckBox.Checked Then image.RotateFlip(RotateFlipType.Rotate90FlipY) : image.RotateFlip(RotateFlipType.Rotate270FlipNone)
            If _flipVCheckBox.Checked Then image.RotateFlip(RotateFlipType.Rotate90FlipX) : image.RotateFlip(RotateFlipType.Rotate270FlipNone)
        End If
    End Sub

    ''' <summary>
    ''' The output size the resize tab asks for: size row 0 keeps the size; percent scales both
    ''' sides; pixels fit into width x height, and a locked (0) side follows the other. A running
    ''' batch has disabled the boxes' panel, so it keeps the sizes read before it started.
    ''' </summary>
    Private Function OutputSize(ByVal width As Integer, ByVal height As Integer) As Integer()
        If Not (_isDirty Or _isLocked) Then UpdateOutputSize()
        If _basicSizeComboBox.SelectedIndex <= 0 Then Return New Integer() {width, height}
        If _sizeProcComboBox.SelectedIndex = 1 Then
            Dim percent As Double = _descWidthUpDown.Value
            Return New Integer() {Math.Max(1, CInt(width * percent / 100)), Math.Max(1, CInt(height * percent / 100))}
        End If
        If OutputWidth > 0 And OutputHeight > 0 Then Return Config.FitSize(width, height, OutputWidth, OutputHeight, CSng(0), CSng(0), False)
        If OutputWidth > 0 Then Return New Integer() {OutputWidth, Math.Max(1, CInt(height * OutputWidth / width))}
        If OutputHeight > 0 Then Return New Integer() {Math.Max(1, CInt(width * OutputHeight / height)), OutputHeight}
        Return New Integer() {width, height}
    End Function

    ''' <summary>
    ''' Draws every caption of Texty (slot 0 holds none) with Config.CreateText, placed by
    ''' PositionText in an area of width x height.
    ''' </summary>
    Private Sub DrawCaptions(ByVal g As Graphics, ByVal width As Integer, ByVal height As Integer, ByVal index As Short)
        Dim count As Integer = Texty.GetUpperBound(0)
        If count < 1 Then Exit Sub
        Dim texts(count) As String, fonts(count) As Font, styles(count) As FontStyle
        For i As Integer = 0 To AlignCursors.Length - 1 : AlignCursors(i) = -1 : Next
        For i As Integer = 0 To MiddleExtents.Length - 1 : MiddleExtents(i) = 0 : Next
        For i As Integer = 1 To count
            styles(i) = FontStyle.Regular
            If Texty(i)._Italic Then styles(i) = styles(i) Or FontStyle.Italic
            If Texty(i)._Bold Then styles(i) = styles(i) Or FontStyle.Bold
            fonts(i) = New Font(Texty(i)._FontFamily, Math.Max(1, CInt(Texty(i)._FontSize)), styles(i), GraphicsUnit.Pixel)
            texts(i) = Config.Compose(Texty(i)._Text, index, Nothing, True)
            Dim measured As SizeF = g.MeasureString(texts(i), fonts(i))
            Texty(i).LineWidth = measured.Width
            Texty(i).LineHeight = measured.Height
            ' The middle rows are centred as a block, so each middle alignment sums its heights.
            If Texty(i)._Align >= _text_align.MiddleLeft And Texty(i)._Align <= _text_align.MiddleRight Then MiddleExtents(Texty(i)._Align - 3) += measured.Height
        Next
        For i As Integer = 1 To count
            Dim x, y As Single
            PositionText(x, y, width, height, CShort(i))
            Dim caption As Bitmap = Nothing
            With Texty(i)
                Config.CreateText(caption, texts(i), fonts(i), styles(i), ._Underline, ._Type, ._Background, ._BackgroundTransparency, ._BackgroundColor, ._Color, 255 - ._Transparency, 0, ._StrokeOnly, ._StrokeWidth, ._StrokeColor, New RectangleF(0, 0, .LineWidth, .LineHeight))
            End With
            If caption IsNot Nothing Then
                g.DrawImage(caption, x, y)
                caption.Dispose()
            End If
            fonts(i).Dispose()
        Next
    End Sub

    ''' <summary>
    ''' The ImageFormats column 1 MIME type's encoder, or Nothing.
    ''' </summary>
    Friend Function FindImageEncoder(ByVal mime As String) As ImageCodecInfo
        For Each codec As ImageCodecInfo In ImageCodecInfo.GetImageEncoders()
            If String.Compare(codec.MimeType, mime, True) = 0 Then Return codec
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The target name the batch writes for a file name (Config.OutputName): with an output format
    ''' chosen in _exportExtensionComboBox (row n = ImageFormats row n - 1) its extension replaces the source's;
    ''' row 0 (the source's own format) keeps the name.
    ''' </summary>
    Private Function dodej_priponu(ByVal name As String) As String
        If _exportExtensionComboBox.SelectedIndex > 0 Then Return IO.Path.ChangeExtension(name, ImageFormats(_exportExtensionComboBox.SelectedIndex - 1, 2))
        Return name
    End Function

#End Region

#Region "Renderers the previews call"

    ''' <summary>
    ''' Draws img (an image of size(0) x size(1) output pixels) with the border tab's frame onto g.
    ''' The whole framed picture is fitted into g's area, so a preview canvas shows it scaled and an
    ''' output canvas of the framed size shows it 1:1. Inside: the frame covers the picture's edge,
    ''' or with _borderStretchCheckBox the picture shrinks into it; outside: the frame surrounds it.
    ''' </summary>
    Private Sub zobrazDetaily(ByVal box As PictureBox, ByVal size() As Integer, ByRef g As Graphics, ByVal img As Image, ByVal preview As Boolean, ByVal drawImage As Boolean)
        Dim area As RectangleF = g.VisibleClipBounds
        Dim frame As Single = 0
        If _borderCheckBox.Checked Then frame = CSng(_borderWidthUpDown.Value)
        Dim outside As Boolean = _borderInOutComboBox.SelectedIndex = 1
        Dim totalW As Single = size(0), totalH As Single = size(1)
        If outside Then totalW += frame * 2 : totalH += frame * 2
        Dim k As Single = Math.Min(area.Width / totalW, area.Height / totalH)
        Dim outer As New RectangleF(area.X + (area.Width - totalW * k) / 2, area.Y + (area.Height - totalH * k) / 2, totalW * k, totalH * k)
        Dim inner As RectangleF = RectangleF.Inflate(outer, -frame * k, -frame * k)
        Dim picture As RectangleF = outer
        If outside Or (frame > 0 And _borderStretchCheckBox.Checked) Then picture = inner
        If drawImage Then
            If Not preview Then g.InterpolationMode = InterpolationMode.HighQualityBicubic
            g.DrawImage(img, picture)
        End If
        If frame <= 0 Or inner.Width <= 0 Or inner.Height <= 0 Then Exit Sub

        Dim brush As Brush
        If _borderColorComboBox.SelectedIndex = 1 Then
            Dim direction As LinearGradientMode = LinearGradientMode.Horizontal
            If _borderTransTypeComboBox.SelectedIndex = 1 Then direction = LinearGradientMode.Vertical
            If _borderTransTypeComboBox.SelectedIndex = 2 Then direction = LinearGradientMode.BackwardDiagonal
            Dim first As Color = _borderColorButton1.BackColor, second As Color = _borderColorButton2.BackColor
            If _borderTransRevCheckBox.Checked Then first = _borderColorButton2.BackColor : second = _borderColorButton1.BackColor
            ' With the line option the gradient repeats that many times across the frame.
            Dim bands As Single = 1
            If _borderLineCheckBox.Checked AndAlso _borderLineUpDown.Value > 1 Then bands = CSng(_borderLineUpDown.Value)
            Dim gradient As New LinearGradientBrush(New RectangleF(outer.X, outer.Y, outer.Width / bands, outer.Height / bands), first, second, direction)
            gradient.WrapMode = WrapMode.TileFlipXY
            brush = gradient
        Else
            brush = New SolidBrush(_borderColorButton1.BackColor)
        End If
        Using band As New Region(outer)
            band.Exclude(inner)
            g.FillRegion(brush, band)
        End Using
        brush.Dispose()

        ' Teeth: half discs punched out of the outer edge in the background colour.
        If _borderToothCheckBox.Checked AndAlso _borderToothUpDown.Value > 0 Then
            Dim tooth As Single = CSng(_borderToothUpDown.Value) * k
            Dim mode As CompositingMode = g.CompositingMode
            g.CompositingMode = CompositingMode.SourceCopy
            Using punch As New SolidBrush(BackgroundColor)
                Dim x As Single = outer.Left
                While x <= outer.Right
                    g.FillEllipse(punch, x - tooth / 2, outer.Top - tooth / 2, tooth, tooth)
                    g.FillEllipse(punch, x - tooth / 2, outer.Bottom - tooth / 2, tooth, tooth)
                    x += tooth * 2
                End While
                Dim y As Single = outer.Top
                While y <= outer.Bottom
                    g.FillEllipse(punch, outer.Left - tooth / 2, y - tooth / 2, tooth, tooth)
                    g.FillEllipse(punch, outer.Right - tooth / 2, y - tooth / 2, tooth, tooth)
                    y += tooth * 2
                End While
            End Using
            g.CompositingMode = mode
        End If
        ' Stroke: a line round the picture, only where the frame does not cover it.
        If _borderStrokeCheckBox.Checked AndAlso picture.Equals(inner) AndAlso _borderStrokeUpDown.Value > 0 Then
            Dim w As Single = CSng(_borderStrokeUpDown.Value) * k
            Using pen As New Pen(_borderStrokeColorButton.BackColor, w)
                Dim r As RectangleF = RectangleF.Inflate(picture, w / 2, w / 2)
                g.DrawRectangle(pen, r.X, r.Y, r.Width, r.Height)
            End Using
        End If
        ' Border: a line along the frame's outer edge.
        If _borderBorderCheckBox.Checked AndAlso _borderBorderUpDown.Value > 0 Then
            Dim w As Single = CSng(_borderBorderUpDown.Value) * k
            Using pen As New Pen(_borderBorderColorButton.BackColor, w)
                Dim r As RectangleF = RectangleF.Inflate(outer, -w / 2, -w / 2)
                g.DrawRectangle(pen, r.X, r.Y, r.Width, r.Height)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Draws source over size(0) x size(1) at the origin of g: stretched, or fitted and centred when
    ''' fitted; preview draws fast, otherwise with high-quality resampling.
    ''' </summary>
    Private Sub DrawSourceImage(ByVal box As Control, ByVal size() As Integer, ByRef g As Graphics, ByVal source As Image, ByVal preview As Boolean, ByVal fitted As Boolean)
        Dim target As New Rectangle(0, 0, size(0), size(1))
        If fitted Then
            Dim fit() As Integer = Config.FitSize(source.Width, source.Height, size(0), size(1), CSng(0), CSng(0), False)
            target = New Rectangle((size(0) - fit(0)) \ 2, (size(1) - fit(1)) \ 2, fit(0), fit(1))
        End If
        If preview Or Not UseHighQualityScaling Then
            g.DrawImage(source, target)
        Else
            g.InterpolationMode = InterpolationMode.HighQualityBicubic
            g.PixelOffsetMode = PixelOffsetMode.HighQuality
            ' Tiling the edge pixels keeps the resampled border from fading to transparent.
            Using attributes As New ImageAttributes
                attributes.SetWrapMode(WrapMode.TileFlipXY)
                g.DrawImage(source, target, 0, 0, source.Width, source.Height, GraphicsUnit.Pixel, attributes)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Redraws the preview of the tab shown now.
    ''' </summary>
    Private Sub RefreshActiveTab()
        If Not Created Then Exit Sub
        Select Case _activeTab
            Case MainTab.tabZmensit
                If _previewPictureBox.Image IsNot Nothing Then RenderOutputImage()
            Case MainTab.tabText
                _texty()
            Case MainTab.tabEfekty
                RenderPreview()
            Case MainTab.tabOkraj
                RefreshBorderPreview()
            Case MainTab.tabMask
                _mask_prev()
            Case MainTab.tabMark
                _mark_prev()
            Case MainTab.tabExport
                RefreshFileSelection()
        End Select
    End Sub

    ''' <summary>
    ''' Busy shows the working cursor while the window stays usable; the callers disable controls
    ''' themselves where a job must not be disturbed (SetControlsEnabled).
    ''' </summary>
    Private Sub SetBusyState(ByVal busy As Boolean)
        If busy Then Cursor = Cursors.AppStarting Else Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The placeholders the insert dialog lists: column 0 of the rows of the snippet table whose
    ''' kind (column 2) is a token.
    ''' </summary>
    Friend Function PlaceholderTokens() As String()
        Dim tokens As New List(Of String)
        For row As Integer = 0 To _formatTypes.GetUpperBound(0)
            If _formatTypes(row, 2) = StringTable.GetString(464221372) Then tokens.Add(_formatTypes(row, 0))
        Next
        Return tokens.ToArray()
    End Function

#End Region

#Region "Batch"

    ''' <summary>
    ''' One file per tick. OnStartClick (_isDirty) runs the selected files into SourceFolder under
    ''' the _outputNames names; ProcessPhotos (_isLocked) runs every listed file into OriginalsFolder
    ''' at full size and into PreviewFolder resized. Names the user chose not to overwrite are
    ''' skipped; failures go to FailedConversions and _fileNamePreviewTextBox. After the last file: idle.
    ''' </summary>
    Private Sub OnBatchTimerTick(ByVal sender As Object, ByVal e As EventArgs) Handles _batchTimer.Tick
        _batchTimer.Enabled = False
        If Not (_isDirty Or _isLocked) Then Exit Sub
        Dim count As Integer
        If _isDirty Then count = _imageListView.SelectedItems.Count Else count = _imageListView.Items.Count
        If FileIndex < count Then
            If _progressBar.Maximum <> count Then _progressBar.Maximum = count
            Dim item As ListViewItem, ok As Boolean = True
            If _isDirty Then
                item = _imageListView.SelectedItems(FileIndex)
                Dim name As String
                If FileIndex < _outputNames.Count Then name = CStr(_outputNames(FileIndex)) Else name = dodej_priponu(Config.OutputName(item.Name))
                If _overwriteAll OrElse Not _existingFiles.Contains(name) Then
                    ok = proved_upravu(item.Name, SourceFolder & name, ProcessingMode.file, FileIndex, False, CShort(_exportExtensionComboBox.SelectedIndex - 1)) <> ProcessResult.chyba
                End If
            Else
                item = _imageListView.Items(FileIndex)
                Dim name As String = Config.OutputName(item.Name)
                If _overwriteAll OrElse Not _existingFiles.Contains(name) Then
                    IO.Directory.CreateDirectory(OriginalsFolder)
                    IO.Directory.CreateDirectory(PreviewFolder)
                    ok = proved_upravu(item.Name, OriginalsFolder & name, ProcessingMode.file, FileIndex, True, -1) <> ProcessResult.chyba
                    ok = ok And proved_upravu(item.Name, PreviewFolder & name, ProcessingMode.file, FileIndex, False, -1) <> ProcessResult.chyba
                End If
            End If
            If Not ok Then
                FailedConversions.Add(item.Name)
                _fileNamePreviewTextBox.AppendText(item.Name & Environment.NewLine)
            End If
            FileIndex += 1
            _progressBar.Value = FileIndex
            _fileCountStatusLabel.Text = FileIndex & " / " & count
        End If
        If FileIndex >= count Then
            _isDirty = False
            _isLocked = False
            SetWorkingState()
        ElseIf _isDirty Or _isLocked Then
            _batchTimer.Enabled = True
        End If
    End Sub

#End Region

End Class
