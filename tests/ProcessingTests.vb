Imports System.IO
Imports System.Reflection
Imports PhotoLaboratory

' The image pipeline (Form1.proved_upravu) on real bitmaps, the tabs set on the program's main form
' as a user sets them, and the batch on the selected files.
Public Class ProcessingTests
    Implements IDisposable

    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "pl-processing-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly form As Form1

    Public Sub New()
        Directory.CreateDirectory(folder)
        form = TestProgram.MainForm()
        ' What the load sequence gives (Form1.Load, inicializace, PopulateSizePresets), which this form
        ' does not run: the preview edges, the size rows (original, own size), the px/% units and
        ' the pickers' choices.
        Dim stateField As FieldInfo = GetType(Form1).GetField("_currentState", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim state As ValueType = CType(stateField.GetValue(form), ValueType)
        state.GetType().GetField("LeftEdges").SetValue(state, New Integer() {0, 0})
        state.GetType().GetField("RightEdges").SetValue(state, New Integer() {0, 0})
        stateField.SetValue(form, state)
        Fill(form._basicSizeComboBox, 2) : Fill(form._sizeProcComboBox, 2)
        Fill(form._borderInOutComboBox, 2) : Fill(form._borderColorComboBox, 2) : Fill(form._maskProcComboBox, 2) : Fill(form._maskColorComboBox, 3) : Fill(form._markCountComboBox, 2)
        ChooseSize(0, 0, 1, 1)
        form._rotateCheckBox.Checked = False
        form._flipCheckBox.Checked = False
        form._effects1RadioButton.Checked = True
        form._mask0RadioButton.Checked = True
        form._borderCheckBox.Checked = False
        form.Texty = New Form1.Text_Format(0) {}
        form._mark1RadioButton.Checked = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(folder, True)
    End Sub

    Private Shared Sub Fill(ByVal combo As ComboBox, ByVal count As Integer)
        While combo.Items.Count < count
            combo.Items.Add("item" & combo.Items.Count)
        End While
    End Sub

    Private Shared Sub SetValue(ByVal box As NumericUpDown, ByVal value As Decimal)
        If box.Maximum < value Then box.Maximum = value
        box.Value = value
    End Sub

    ''' <summary>
    ''' The size row, unit and boxes. Choosing a row stops on a hidden string (OnSizePresetChanged:
    ''' CShort of the row's field 5, the digits 464193601, overflows), so the row is selected with
    ''' that handler let go (the WithEvents field released and set again) and the unit and boxes
    ''' are set as the handler leaves them for the row (row 0 locks both boxes).
    ''' </summary>
    Private Sub ChooseSize(ByVal row As Integer, ByVal unit As Integer, ByVal width As Decimal, ByVal height As Decimal)
        Dim box As ComboBox = form._basicSizeComboBox
        form._basicSizeComboBox = Nothing
        box.SelectedIndex = row
        form._basicSizeComboBox = box
        form._sizeProcComboBox.SelectedIndex = unit
        form._descWidthUpDown.Enabled = row > 0
        form._descHeightUpDown.Enabled = row > 0
        SetValue(form._descWidthUpDown, width)
        SetValue(form._descHeightUpDown, height)
    End Sub

    ''' <summary>A click on a control of the unshown form (PerformClick needs a shown one).</summary>
    Private Shared Sub Press(ByVal control As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>A PNG, left half red and right half blue.</summary>
    Private Function Picture(ByVal name As String, ByVal width As Integer, ByVal height As Integer) As String
        Dim file As String = Path.Combine(folder, name)
        Using bmp As New Bitmap(width, height), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.Blue)
            g.FillRectangle(Brushes.Red, 0, 0, width \ 2, height)
            bmp.Save(file, Imaging.ImageFormat.Png)
        End Using
        Return file
    End Function

    Private Shared Function Load(ByVal file As String) As Bitmap
        Using loaded As Image = Image.FromFile(file)
            Return New Bitmap(loaded)
        End Using
    End Function

    ''' <summary>A 400 x 300 source through the pipeline into a PNG (the source's format).</summary>
    Private Function Run() As Bitmap
        Dim target As String = Path.Combine(folder, "out.png")
        Assert.Equal(ProcessResult.pouzity_stejny_format, form.proved_upravu(Picture("source.png", 400, 300), target, ProcessingMode.file, Nothing, False, -1))
        Return Load(target)
    End Function

    Private Shared ReadOnly Yellow As Func(Of Color, Boolean) = Function(c) c.R > 200 And c.G > 200 And c.B < 80

    Private Shared Function CountPixels(ByVal bmp As Bitmap, ByVal area As Rectangle, ByVal test As Func(Of Color, Boolean)) As Integer
        Dim count As Integer = 0
        For x As Integer = area.Left To area.Right - 1
            For y As Integer = area.Top To area.Bottom - 1
                If test(bmp.GetPixel(x, y)) Then count += 1
            Next
        Next
        Return count
    End Function

    ''' <summary>A caption of the text tab (its alignment buttons are made by the load sequence).</summary>
    Private Sub Caption(ByVal text As String, ByVal align As Form1._text_align)
        form.Texty = New Form1.Text_Format(1) {}
        With form.Texty(1)
            ._Text = text
            ._FontFamily = FontFamily.GenericSansSerif.Name
            ._FontSize = 60
            ._Color = Color.Yellow
            ._Align = align
        End With
    End Sub

    ' Row 0 keeps the size; pixels fit into the box keeping the aspect, a locked height follows
    ' the width; percent scales both sides.
    <Theory>
    <InlineData(0, 0, 200, 200, True, 400, 300)>
    <InlineData(1, 0, 200, 200, True, 200, 150)>
    <InlineData(1, 0, 100, 100, False, 100, 75)>
    <InlineData(1, 1, 25, 1, True, 100, 75)>
    Public Sub ResizeByPixelsAndPercent(ByVal row As Integer, ByVal unit As Integer, ByVal width As Integer, ByVal height As Integer, ByVal heightOpen As Boolean, ByVal w As Integer, ByVal h As Integer)
        ChooseSize(row, unit, width, height)
        If Not heightOpen Then form._descHeightUpDown.Enabled = False
        Using result As Bitmap = Run()
            Assert.Equal(New Size(w, h), result.Size)
            Assert.Equal(Color.Red.ToArgb(), result.GetPixel(w \ 8, h \ 2).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub RotationRight90TurnsTheLeftEdgeToTheTop()
        form._rotate90RRadioButton.PerformClick()
        Using result As Bitmap = Run()
            Assert.Equal(New Size(300, 400), result.Size)
            Assert.Equal(Color.Red.ToArgb(), result.GetPixel(150, 50).ToArgb())
            Assert.Equal(Color.Blue.ToArgb(), result.GetPixel(150, 350).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub BlackAndWhiteEffectGreysTheColours()
        form._effects4RadioButton.Checked = True
        Using result As Bitmap = Run()
            Dim pixel As Color = result.GetPixel(50, 150)
            Assert.Equal(pixel.R, pixel.G)
            Assert.Equal(pixel.G, pixel.B)
            Assert.InRange(CInt(pixel.R), 70, 100)
        End Using
    End Sub

    <Fact>
    Public Sub OutsideBorderWidensTheCanvasAndFramesThePicture()
        form._borderCheckBox.Checked = True
        SetValue(form._borderWidthUpDown, 10)
        form._borderInOutComboBox.SelectedIndex = 1
        form._borderColorComboBox.SelectedIndex = 0
        form._borderColorButton1.BackColor = Color.Lime
        Using result As Bitmap = Run()
            Assert.Equal(New Size(420, 320), result.Size)
            Assert.Equal(Color.Lime.ToArgb(), result.GetPixel(3, 160).ToArgb())
            Assert.Equal(Color.Red.ToArgb(), result.GetPixel(30, 160).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub CircleMaskFillsOutsideTheCircle()
        form._mask1RadioButton.Checked = True
        form._maskProcComboBox.SelectedIndex = 0
        SetValue(form._maskRadius1UpDown, 100)
        form._maskColorComboBox.SelectedIndex = 1
        form._maskInvertCheckBox.Checked = True
        form._maskPosCheckBox.Checked = False
        form._maskTransHScrollBar.Value = 0
        form._maskColor1Button.BackColor = Color.Black
        Using result As Bitmap = Run()
            Assert.Equal(Color.Black.ToArgb(), result.GetPixel(5, 5).ToArgb())
            Assert.Equal(Color.Blue.ToArgb(), result.GetPixel(220, 150).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub CaptionIsDrawnAtItsAlignment()
        Caption("WWWW", Form1._text_align.TopLeft)
        Using result As Bitmap = Run()
            Assert.True(CountPixels(result, New Rectangle(0, 0, 200, 100), Yellow) > 50)
            Assert.Equal(0, CountPixels(result, New Rectangle(0, 200, 400, 100), Yellow))
        End Using
    End Sub

    <Fact>
    Public Sub TextWatermarkIsDrawnAtItsAlignment()
        form._mark3RadioButton.Checked = True
        form._markTextValueBox.Text = "WWWW"
        form._markTextComboBox.Text = FontFamily.GenericSansSerif.Name
        SetValue(form._markTextUpDown, 40)
        form._markTextColorButton.BackColor = Color.Yellow
        form._markHScrollBar.Value = 0
        form._markCountComboBox.SelectedIndex = 0
        form._markAdjustCheckBox.Checked = False
        form.mark_align = Form1._text_align.BottomRight
        Using result As Bitmap = Run()
            Assert.True(CountPixels(result, New Rectangle(200, 150, 200, 150), Yellow) > 50)
            Assert.Equal(0, CountPixels(result, New Rectangle(0, 0, 200, 150), Yellow))
        End Using
    End Sub

    ''' <summary>
    ''' Pictures in the folder under the first format's extension (w, h pairs), listed as the
    ''' program lists a folder, with the texts and filter the load sequence gives.
    ''' </summary>
    Private Function List(ByVal ParamArray edges() As Integer) As String()
        ResourceTable._prepare_data()
        Dim handle As IntPtr = form.Handle : handle = form._imageListView.Handle
        If form.filtr_vse Is Nothing Then
            Dim prefix As String = CStr(GetType(Form1).GetMethod("_misc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, New Object() {11}))
            form.filtr_vse = String.Join(";", Enumerable.Range(0, form.ImageFormats.GetLength(0)).Select(Function(i) prefix & form.ImageFormats(i, 2)))
        End If
        form.filtr = form.filtr_vse
        ' The tab panels inicializace collects after its stop (SetControlsEnabled disables them).
        Dim panels As Panel() = form._tabControl.TabPages.Cast(Of TabPage).Select(Function(p) p.Controls.OfType(Of Panel).First()).ToArray()
        GetType(Form1).GetField("_previewPanels", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(form, panels)
        Dim names(edges.Length \ 2 - 1) As String
        For i As Integer = 0 To names.Length - 1
            names(i) = "p" & i & "." & form.ImageFormats(0, 2)
            Picture(names(i), edges(2 * i), edges(2 * i + 1))
        Next
        form.Nacti(folder, ListingMode.None)
        Return names
    End Function

    ' Start on the selected files: each one resized and captioned into the output folder's
    ' sub-folder, one per timer tick, then idle again.
    <Fact>
    Public Sub BatchWritesTheSelectedFilesResizedAndCaptioned()
        Dim names() As String = List(400, 300, 300, 400)
        ' Names kept, source format kept; select all makes the output names of the selection.
        Fill(form._resultNameComboBox, 1) : form._resultNameComboBox.SelectedIndex = 0
        Fill(form._exportExtensionComboBox, 1) : form._exportExtensionComboBox.SelectedIndex = 0
        form._selectAllFilesMenuItem.PerformClick()
        ChooseSize(1, 0, 200, 200)
        Caption("WWWW", Form1._text_align.TopLeft)
        form._pathToolStripTextBox.Text = Path.Combine(folder, "out")
        Press(form._playButton)
        Assert.True(form._batchTimer.Enabled)
        TestProgram.Pump(Function() Not form._batchTimer.Enabled, 20)

        Dim written As String = Path.Combine(folder, "out", AppConfig.SubfolderName)
        Using landscape As Bitmap = Load(Path.Combine(written, names(0))), portrait As Bitmap = Load(Path.Combine(written, names(1)))
            Assert.Equal(New Size(200, 150), landscape.Size)
            Assert.Equal(New Size(150, 200), portrait.Size)
            Assert.True(CountPixels(portrait, New Rectangle(0, 0, 150, 60), Yellow) > 50)
        End Using
        Assert.Equal(CStr(ResourceTable.Messages(8)), form._playButton.Text)
    End Sub

    ' Start refuses the listed folder as the output folder, and a folder it cannot make; the
    ' thumbnails it paused run again.
    <Fact>
    Public Sub StartRefusesAnOutputFolderItCannotUse()
        List(40, 30)
        Fill(form._resultNameComboBox, 1) : form._resultNameComboBox.SelectedIndex = 0
        Fill(form._exportExtensionComboBox, 1) : form._exportExtensionComboBox.SelectedIndex = 0
        form._selectAllFilesMenuItem.PerformClick()
        Dim subfolder As String = AppConfig.SubfolderName
        Try
            AppConfig.SubfolderName = String.Empty
            form._pathToolStripTextBox.Text = folder
            Answering(Nothing, Sub() Press(form._playButton))
            Assert.False(form._batchTimer.Enabled)

            AppConfig.SubfolderName = subfolder
            form._pathToolStripTextBox.Text = Picture("taken.png", 4, 4)
            form._thumbTimer.Enabled = True
            Answering(Nothing, Sub() Press(form._playButton))
            Assert.False(form._batchTimer.Enabled)
            Assert.True(form._thumbTimer.Enabled)
        Finally
            AppConfig.SubfolderName = subfolder
            form._thumbTimer.Enabled = False
            form._imageListView.SelectedItems.Clear()
        End Try
    End Sub

    ' Save as on the focused file stops on a hidden string (its filter, Form1.Effects:300) and reports
    ' the failure; the form is not left busy.
    <Fact>
    Public Sub FailedSaveLeavesTheFormIdle()
        List(40, 30)
        form._thumbTimer.Enabled = False
        form._imageListView.Items(0).Focused = True
        Answering(Nothing, Sub() Press(form._saveImageButton))
        Assert.Equal(Cursors.Default, form.Cursor)
    End Sub

    <Fact>
    Public Sub UnreadableSourceIsReportedAsFailure()
        Dim missing As String = Path.Combine(folder, "missing.png")
        Assert.Equal(ProcessResult.chyba, form.proved_upravu(missing, Path.Combine(folder, "x.png"), ProcessingMode.file, Nothing, False, -1))
    End Sub

#Region "Mask, watermark picture, tab previews, batch names"

    ''' <summary>
    ''' The pipeline with a plain lime picture in the watermark tab, held as a loaded one is (the
    ''' three fields the drop and Browse set; Browse stops on a hidden string in its filter, the drop
    ''' needs a shown form), shown count times (0 once, 1 tiled) at scale percent; the picture is
    ''' removed again after.
    ''' </summary>
    Private Function RunWithMark(ByVal width As Integer, ByVal height As Integer, ByVal count As Integer, ByVal scale As Decimal) As Bitmap
        Press(form._markDeleteButton)
        Dim bmp As New Bitmap(width, height)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.Lime)
        End Using
        For Each name As String In New String() {"LoadedImage", "BackupImage", "markImage"}
            GetType(Form1).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(form, bmp)
        Next
        form._mark2RadioButton.Checked = True
        form._markHScrollBar.Value = 0
        form._markCountComboBox.SelectedIndex = count
        Try
            form._markSizeUpDown.Value = scale
            Return Run()
        Finally
            Press(form._markDeleteButton)
        End Try
    End Function

    Private Shared ReadOnly Lime As Func(Of Color, Boolean) = Function(c) c.G > 200 And c.R < 80 And c.B < 80

    <Fact>
    Public Sub RoundCornersMaskTakesTheLowestRadiusItsBoxAllows()
        form._mask2RadioButton.Checked = True
        form._maskRoundRadiusUpDown.Value = form._maskRoundRadiusUpDown.Minimum
        Run().Dispose()
    End Sub

    <Fact>
    Public Sub TiledWatermarkPictureCoversTheWholeImage()
        Using result As Bitmap = RunWithMark(100, 50, 1, 100)
            Assert.True(Lime(result.GetPixel(200, 290)))
        End Using
    End Sub

    <Fact>
    Public Sub WatermarkPictureIsScaledOnce()
        Using result As Bitmap = RunWithMark(100, 100, 0, 50)
            Assert.InRange(CountPixels(result, New Rectangle(0, 0, 400, 300), Lime), 2000, 2600)
        End Using
    End Sub

    <Fact>
    Public Sub TabPreviewsShowTheWholePicture()
        For Each box As PictureBox In New PictureBox() {form._effectsPictureBox, form._borderPreviewPictureBox, form._maskPictureBox}
            Using wide As Bitmap = Load(Picture("wide.png", 4 * box.Width, box.Height)), shot As New Bitmap(box.Width, box.Height)
                box.BackgroundImage = wide
                box.DrawToBitmap(shot, New Rectangle(0, 0, box.Width, box.Height))
                box.BackgroundImage = Nothing
                Assert.Equal(Color.Blue.ToArgb(), shot.GetPixel(box.Width - 5, box.Height \ 2).ToArgb())
            End Using
        Next
    End Sub

    ' The mask tab's preview, on the main window as it is once shown (this form never is, see
    ' TestProgram), and the crop window each release the picture they replace.
    <Fact>
    Public Sub PreviewsReleaseThePicturesTheyReplace()
        List(40, 30)
        form._imageListView.Items(0).Focused = True
        form._imageListView.Items(0).Selected = True
        form.SHOWimgPrev()
        Dim created As FieldInfo = GetType(Control).GetField("is_created", BindingFlags.NonPublic Or BindingFlags.Instance)
        created.SetValue(form, True)
        Try
            form._mask_prev()
            Dim replaced As Image = form._maskPictureBox.BackgroundImage
            form._mask_prev()
            Assert.Throws(Of ArgumentException)(Function() replaced.Width)
        Finally
            created.SetValue(form, False)
            form._imageListView.SelectedItems.Clear()
        End Try

        ' The crop window draws over vspl.bmp in the working folder.
        Dim source As String = Path.Combine(Environment.CurrentDirectory, "vspl.bmp")
        Using bmp As New Bitmap(60, 40)
            bmp.Save(source, Imaging.ImageFormat.Bmp)
        End Using
        Try
            Using crop As New Crop()
                crop.Show()
                Dim move As New MouseEventArgs(MouseButtons.None, 0, 5, 5, 0)
                TestProgram.Raise(crop, "OnMouseMove", move)
                Dim frame As Image = crop.BackgroundImage
                TestProgram.Raise(crop, "OnMouseMove", move)
                Assert.Throws(Of ArgumentException)(Function() frame.Width)
            End Using
        Finally
            File.Delete(source)
        End Try
    End Sub

    ' With the source's format the listed target name is the source's file name, as the batch
    ' writes it, so the start's check for earlier output finds it; a name pattern keeps the
    ' source's extension the same way.
    <Fact>
    Public Sub BatchListsTheNamesItWrites()
        Dim names() As String = List(40, 30)
        Fill(form._resultNameComboBox, 2) : form._resultNameComboBox.SelectedIndex = 0
        Fill(form._exportExtensionComboBox, 1) : form._exportExtensionComboBox.SelectedIndex = 0
        form._selectAllFilesMenuItem.PerformClick()
        Try
            Assert.Equal(names(0), form._fileNamePreviewTextBox.Text)
            form._resultNameComboBox.SelectedIndex = 1
            form._fileNamePatternTextBox.Text = "out"
            Assert.Equal("out." & form.ImageFormats(0, 2), form._fileNamePreviewTextBox.Text)
        Finally
            form._fileNamePatternTextBox.Text = String.Empty
            form._resultNameComboBox.SelectedIndex = 0
            form._imageListView.SelectedItems.Clear()
        End Try
    End Sub

#End Region

#Region "Tab captions, prompts, captions' limit and alignment, effects, flips"

    ''' <summary>
    ''' The texts applied as the load's end applies them (NactiTexty), on the seven tab items that
    ''' DesignStart adds after the load's stop (Form1.Initialization), each tagged with the tab it shows. The
    ''' message box LoadDefaults shows on a hidden string is closed.
    ''' </summary>
    Private Sub ApplyTexts()
        form._tabMenuStrip.Items.Clear()
        For index As Integer = 0 To 6
            form._tabMenuStrip.Items.Add(New ToolStripMenuItem With {.Tag = index})
        Next
        Answering(Nothing, AddressOf form.NactiTexty)
    End Sub

    <Fact>
    Public Sub TabItemsAreCaptionedAsThePanelTheyShow()
        ApplyTexts()
        Dim shows As Func(Of String, Form1.MainTab) = Function(caption) CType(form._tabMenuStrip.Items.Cast(Of ToolStripItem)().Single(Function(i) i.Text = caption).Tag, Form1.MainTab)
        Assert.Equal(Form1.MainTab.tabEfekty, shows("Effects"))
        Assert.Equal(Form1.MainTab.tabOkraj, shows("Border"))
    End Sub

    <Fact>
    Public Sub CustomQualityBoxLiesBesideTheQualityCombo()
        ApplyTexts()
        form._qualityComboBox.SelectedIndex = 0
        Assert.True(form._qualityUpDown.Enabled)
        Assert.False(form._qualityUpDown.Bounds.IntersectsWith(form._qualityComboBox.Bounds))
        form._qualityComboBox.SelectedIndex = 3
    End Sub

    <Fact>
    Public Sub EffectButtonsApplyTheEffectTheyName()
        ApplyTexts()
        Try
            For Each effect As KeyValuePair(Of String, Form1.EffectType) In New Dictionary(Of String, Form1.EffectType) From {{"Sepia", Form1.EffectType.Sepia}, {"Black and white", Form1.EffectType.BW}, {"Colours (RGB)", Form1.EffectType.RGB}}
                form._effectsTabPanel.Controls.OfType(Of RadioButton)().Single(Function(r) r.Text = effect.Key).Checked = True
                Assert.Equal(effect.Value, form.pouzity_efekt)
            Next
        Finally
            form._effects1RadioButton.Checked = True
        End Try
    End Sub

    ''' <summary>The captions go again, and their list with them.</summary>
    Private Sub ClearCaptions()
        form.Texty = New Form1.Text_Format(0) {}
        form.nacti_lvTexty()
    End Sub

    <Fact>
    Public Sub AddAsksTheCaptionsNameAndListsIt()
        ' The caption kinds LoadDefaults lists past the hidden string it stops on (Form1.Initialization).
        Fill(form._textTypeComboBox, 2) : form._textTypeComboBox.SelectedIndex = 0
        Try
            Answering("Title", Sub() Press(form._textAddButton))
            Assert.Equal(New Object() {"Title"}, form._textListBox.Items.Cast(Of Object)().ToArray())
        Finally
            ClearCaptions()
        End Try
    End Sub

    ' Unlicensed, a third caption is refused: two are listed and two are drawn.
    <Fact>
    Public Sub ThirdCaptionIsRefusedUnlicensed()
        Caption("WWWW", Form1._text_align.TopLeft)
        ReDim Preserve form.Texty(2)
        form.Texty(2) = form.Texty(1)
        Try
            Answering("Third", Sub() Press(form._textAddButton))
            Assert.Equal(2, form._textListBox.Items.Count)
            Assert.Equal(2, form.Texty.GetUpperBound(0))
        Finally
            ClearCaptions()
        End Try
    End Sub

    <Fact>
    Public Sub AlignmentButtonAlignsTheSelectedCaption()
        ' The load's first step makes the alignment buttons (Form1.Initialization:143), then stops on the
        ' hidden string (Form1.Initialization:148).
        Assert.Throws(Of NullReferenceException)(Sub() form.inicializace())
        Caption("WWWW", Form1._text_align.MiddleCenter)
        Try
            Answering(Nothing, AddressOf form.nacti_lvTexty)
            Press(form.AdjustmentsGroup.Controls.OfType(Of RadioButton)().Single(Function(r) r.Text = "I"))
            Using result As Bitmap = Run()
                Assert.True(CountPixels(result, New Rectangle(200, 150, 200, 150), Yellow) > 50)
                Assert.Equal(0, CountPixels(result, New Rectangle(0, 0, 200, 150), Yellow))
            End Using
        Finally
            ClearCaptions()
        End Try
    End Sub

    ' Add size stores the preset as the size list reads it back (Form1.Initialization, PopulateSizePresets): four
    ' fields split on "~". The stand-in names the key that list reads otherwise than the one
    ' written here, so the stored value itself is read.
    <Fact>
    Public Sub AddedSizePresetIsStoredInTheFieldsTheListReads()
        ChooseSize(1, 0, 200, 150)
        Answering("Mine", Sub() TestProgram.Raise(form._resizeCopyToolStripButton, "OnClick", EventArgs.Empty))
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\PhotoLaboratory" & StringTable.GetString(464193635), True)
            Dim name As String = key.GetValueNames().Single(Function(n) CStr(key.GetValue(n)).StartsWith("Mine"))
            Try
                Assert.Equal(New String() {"Mine", "200", "150", "0"}, CStr(key.GetValue(name)).Split("~"c))
            Finally
                key.DeleteValue(name)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub HorizontalFlipMirrorsTheOutput()
        form._flipCheckBox.Checked = True
        form._flipHCheckBox.Checked = True
        Try
            Using result As Bitmap = Run()
                Assert.Equal(Color.Blue.ToArgb(), result.GetPixel(50, 150).ToArgb())
                Assert.Equal(Color.Red.ToArgb(), result.GetPixel(350, 150).ToArgb())
            End Using
        Finally
            form._flipCheckBox.Checked = False
        End Try
    End Sub

#End Region

End Class
