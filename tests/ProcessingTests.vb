Imports System.IO
Imports System.Reflection
Imports PhotoLaboratory

' The image pipeline (Form1.proved_upravu) on real bitmaps. The main form's default instance is
' used, because the watermark and resize code reach the form through My.Forms.Form1.
Public Class ProcessingTests
    Implements IDisposable

    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "pl-processing-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly form As Form1

    Public Sub New()
        Directory.CreateDirectory(folder)
        form = Global.PhotoLaboratory.My.MyProject.Forms.Form1
        ' The state the load sequence and the size list would give, so the resize handlers run.
        Dim stateField As FieldInfo = GetType(Form1).GetField("_currentState", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim state As Object = stateField.GetValue(form)
        state.GetType().GetField("LeftEdges").SetValue(state, New Integer() {0, 0})
        state.GetType().GetField("RightEdges").SetValue(state, New Integer() {0, 0})
        stateField.SetValue(form, state)
        Dim rows As ArrayList = CType(GetType(Form1).GetField("_itemList", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form), ArrayList)
        rows.Clear()
        For Each kind As Integer In {464193969, 464193624}
            rows.Add(New String() {StringTable.GetString(kind), "", "", "", "", StringTable.GetString(464193601), ""})
        Next
        Fill(form.PaperSizeBox, 2) : Fill(form.FilterBox, 2)
        form.PaperSizeBox.SelectedIndex = 0
        form.FilterBox.SelectedIndex = 0
        form.GetCheckBox01.Checked = False
        form.GetCheckBox02.Checked = False
        form.pouzity_efekt = Form1.EffectType.None
        form.pouzita_maska = Form1._maska._nic
        form.AutoLevelCheck.Checked = False
        form.Texty = New Form1.Text_Format(0) {}
        form.GetScaleRadioC.Checked = True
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

    ''' <summary>A 400 x 300 PNG, left half red and right half blue.</summary>
    Private Function Source() As String
        Dim file As String = Path.Combine(folder, "source.png")
        Using bmp As New Bitmap(400, 300), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.Blue)
            g.FillRectangle(Brushes.Red, 0, 0, 200, 300)
            bmp.Save(file, Imaging.ImageFormat.Png)
        End Using
        Return file
    End Function

    ''' <summary>Runs the pipeline into a PNG (the source's format) and loads the result.</summary>
    Private Function Run() As Bitmap
        Dim target As String = Path.Combine(folder, "out.png")
        Assert.Equal(ProcessResult.pouzity_stejny_format, form.proved_upravu(Source(), target, ProcessingMode.file, Nothing, False, -1))
        Using loaded As Image = Image.FromFile(target)
            Return New Bitmap(loaded)
        End Using
    End Function

    Private Sub SelectCustomSize(ByVal unit As Integer, ByVal width As Decimal, ByVal height As Decimal)
        form.PaperSizeBox.SelectedIndex = 1
        form.FilterBox.SelectedIndex = unit
        form.GetNumericUpDown01.Enabled = True
        form.GetNumericUpDown02.Enabled = True
        SetValue(form.GetNumericUpDown01, width)
        SetValue(form.GetNumericUpDown02, height)
    End Sub

    Private Shared Function CountPixels(ByVal bmp As Bitmap, ByVal area As Rectangle, ByVal test As Func(Of Color, Boolean)) As Integer
        Dim count As Integer = 0
        For x As Integer = area.Left To area.Right - 1
            For y As Integer = area.Top To area.Bottom - 1
                If test(bmp.GetPixel(x, y)) Then count += 1
            Next
        Next
        Return count
    End Function

    <Fact>
    Public Sub OriginalSizeRowKeepsTheImage()
        Using result As Bitmap = Run()
            Assert.Equal(New Size(400, 300), result.Size)
            Assert.Equal(Color.Red.ToArgb(), result.GetPixel(50, 150).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub PixelSizeFitsInsideTheBoxKeepingTheAspect()
        SelectCustomSize(0, 200, 200)
        Using result As Bitmap = Run()
            Assert.Equal(New Size(200, 150), result.Size)
        End Using
    End Sub

    <Fact>
    Public Sub PixelSizeWithALockedHeightFollowsTheWidth()
        SelectCustomSize(0, 100, 100)
        form.GetNumericUpDown02.Enabled = False
        Using result As Bitmap = Run()
            Assert.Equal(New Size(100, 75), result.Size)
        End Using
    End Sub

    <Fact>
    Public Sub PercentScalesBothSides()
        SelectCustomSize(1, 25, 1)
        Using result As Bitmap = Run()
            Assert.Equal(New Size(100, 75), result.Size)
        End Using
    End Sub

    <Fact>
    Public Sub RotationRight90TurnsTheLeftEdgeToTheTop()
        form.GetCheckBox01.Checked = True
        form.pouzite_otoceni = Form1.otoceni.R90
        Using result As Bitmap = Run()
            Assert.Equal(New Size(300, 400), result.Size)
            Assert.Equal(Color.Red.ToArgb(), result.GetPixel(150, 50).ToArgb())
            Assert.Equal(Color.Blue.ToArgb(), result.GetPixel(150, 350).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub BlackAndWhiteEffectGreysTheColours()
        form.pouzity_efekt = Form1.EffectType.BW
        Using result As Bitmap = Run()
            Dim pixel As Color = result.GetPixel(50, 150)
            Assert.Equal(pixel.R, pixel.G)
            Assert.Equal(pixel.G, pixel.B)
            Assert.InRange(CInt(pixel.R), 70, 100)
        End Using
    End Sub

    <Fact>
    Public Sub OutsideBorderWidensTheCanvasAndFramesThePicture()
        form.AutoLevelCheck.Checked = True
        SetValue(form.NumericUpDown1, 10)
        Fill(form.GetComboBox1, 2) : form.GetComboBox1.SelectedIndex = 1
        Fill(form.ComboBox4, 2) : form.ComboBox4.SelectedIndex = 0
        form.ApplyButton2.BackColor = Color.Lime
        Using result As Bitmap = Run()
            Assert.Equal(New Size(420, 320), result.Size)
            Assert.Equal(Color.Lime.ToArgb(), result.GetPixel(3, 160).ToArgb())
            Assert.Equal(Color.Red.ToArgb(), result.GetPixel(30, 160).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub CircleMaskFillsOutsideTheCircle()
        form.pouzita_maska = Form1._maska.oval
        Fill(form.GetComboBox4, 2) : form.GetComboBox4.SelectedIndex = 0
        SetValue(form.GetNumericUpDown1, 100)
        Fill(form.GetComboBox3, 3) : form.GetComboBox3.SelectedIndex = 1
        form.GetCheckBox3.Checked = True
        form.GetCheckBox5.Checked = False
        form.GetHScrollBar4.Value = 0
        form.GetButton5.BackColor = Color.Black
        Using result As Bitmap = Run()
            Assert.Equal(Color.Black.ToArgb(), result.GetPixel(5, 5).ToArgb())
            Assert.Equal(Color.Blue.ToArgb(), result.GetPixel(220, 150).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub CaptionIsDrawnAtItsAlignment()
        form.Texty = New Form1.Text_Format(1) {}
        With form.Texty(1)
            ._Text = "WWWW"
            ._FontFamily = FontFamily.GenericSansSerif.Name
            ._FontSize = 60
            ._Color = Color.Yellow
            ._Align = Form1._text_align.TopLeft
        End With
        Using result As Bitmap = Run()
            Dim yellow As Func(Of Color, Boolean) = Function(c) c.R > 200 And c.G > 200 And c.B < 80
            Assert.True(CountPixels(result, New Rectangle(0, 0, 200, 100), yellow) > 50)
            Assert.Equal(0, CountPixels(result, New Rectangle(0, 200, 400, 100), yellow))
        End Using
    End Sub

    <Fact>
    Public Sub TextWatermarkIsDrawnAtItsAlignment()
        form.GetScaleRadioA.Checked = True
        form.GetNameTextBox.Text = "WWWW"
        form.GetFilterCombo.Text = FontFamily.GenericSansSerif.Name
        SetValue(form.FontSizeNumeric, 40)
        form.GetRotateButton.BackColor = Color.Yellow
        form.HScrollBar1.Value = 0
        Fill(form.GetPresetCombo, 2) : form.GetPresetCombo.SelectedIndex = 0
        form.AutoRotateCheckBox.Checked = False
        form.mark_align = Form1._text_align.BottomRight
        Using result As Bitmap = Run()
            Dim yellow As Func(Of Color, Boolean) = Function(c) c.R > 200 And c.G > 200 And c.B < 80
            Assert.True(CountPixels(result, New Rectangle(200, 150, 200, 150), yellow) > 50)
            Assert.Equal(0, CountPixels(result, New Rectangle(0, 0, 200, 150), yellow))
        End Using
    End Sub

    <Fact>
    Public Sub UnreadableSourceIsReportedAsFailure()
        Dim missing As String = Path.Combine(folder, "missing.png")
        Assert.Equal(ProcessResult.chyba, form.proved_upravu(missing, Path.Combine(folder, "x.png"), ProcessingMode.file, Nothing, False, -1))
    End Sub

End Class
