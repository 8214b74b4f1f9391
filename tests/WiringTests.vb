Imports System.IO
Imports System.Reflection
Imports PhotoLaboratory

''' <summary>
''' The main form's controls reach their handlers: each test changes or clicks a control of one
''' area of the shown form and checks what the handler does.
''' </summary>
Public Class WiringTests

    Private Shared Function ShownForm() As Form1
        Dim f As Form1 = PhotoLaboratory.My.MyProject.Forms.Form1
        If Not f.Visible Then
            f.Show()
            Application.DoEvents()
        End If
        Return f
    End Function

    Private Shared Sub Raise(ByVal target As Object, ByVal method As String, ByVal e As EventArgs)
        target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {e})
    End Sub

    Private Shared Function Picture(ByVal folder As String, ByVal name As String, ByVal side As Integer) As String
        Dim file As String = Path.Combine(folder, name)
        Using bmp As New Bitmap(side, side)
            bmp.Save(file, Imaging.ImageFormat.Png)
        End Using
        Return file
    End Function

    Private Shared Function ListFiles(ByVal f As Form1, ByVal ParamArray files() As String) As String()
        f.FileList.Items.Clear()
        For Each file As String In files
            f.FileList.Items.Add(file, Path.GetFileNameWithoutExtension(file), 0)
        Next
        Return files
    End Function

    <Fact>
    Public Sub TabItemShowsItsPanel()
        Dim f As Form1 = ShownForm()
        f.MainMenu.Items(3).PerformClick()
        Assert.True(f._borderTabPanel.Visible)
        Assert.False(f._resizeTabPanel.Visible)
    End Sub

    <Fact>
    Public Sub RotationCheckEnablesTheTurnsAndATurnIsKept()
        Dim f As Form1 = ShownForm()
        f._rotateCheckBox.Checked = True
        Assert.True(f._rotate180RRadioButton.Enabled)
        f._rotate180RRadioButton.PerformClick()
        Assert.Equal(Form1.otoceni.R180, f.pouzite_otoceni)
        f._rotateCheckBox.Checked = False
        Assert.False(f._rotate180RRadioButton.Enabled)
        Assert.Equal(Form1.otoceni.None, f.pouzite_otoceni)
    End Sub

    <Fact>
    Public Sub TextBackgroundCheckEnablesItsColour()
        Dim f As Form1 = ShownForm()
        f._textBackgroundCheckBox.Checked = True
        Assert.True(f._textBackgroundColorButton.Enabled)
        f._textBackgroundCheckBox.Checked = False
        Assert.False(f._textBackgroundColorButton.Enabled)
    End Sub

    <Fact>
    Public Sub EffectRadioSetsTheEffectAndTheChannelsFollow()
        Dim f As Form1 = ShownForm()
        f._effects2RadioButton.Checked = True
        Assert.Equal(Form1.EffectType.RGB, f.pouzity_efekt)
        Assert.True(f._effectsGUpDown.Enabled)
        f._effectsRUpDown.Value = 150
        Assert.Equal(150, f._effectsRHScrollBar.Value)
        f._effects3RadioButton.Checked = True
        Assert.Equal(Form1.EffectType.Sepia, f.pouzity_efekt)
        Assert.False(f._effectsGUpDown.Enabled)
    End Sub

    <Fact>
    Public Sub BorderCheckEnablesTheBorderControls()
        Dim f As Form1 = ShownForm()
        f._borderCheckBox.Checked = True
        Assert.True(f._borderWidthUpDown.Enabled)
        f._borderCheckBox.Checked = False
        Assert.False(f._borderWidthUpDown.Enabled)
        Assert.False(f._borderColorComboBox.Enabled)
    End Sub

    <Fact>
    Public Sub MaskRadioSetsTheMask()
        Dim f As Form1 = ShownForm()
        f._mask1RadioButton.Checked = True
        Assert.Equal(Form1._maska.oval, f.pouzita_maska)
        Assert.True(f._maskTransGroupBox.Enabled)
        f._mask0RadioButton.Checked = True
        Assert.Equal(Form1._maska._nic, f.pouzita_maska)
        Assert.False(f._maskTransGroupBox.Enabled)
    End Sub

    <Fact>
    Public Sub MarkTypeRadioEnablesItsTools()
        Dim f As Form1 = ShownForm()
        f._mark3RadioButton.Checked = True
        Assert.True(f._markTextGroupBox.Enabled)
        f._mark2RadioButton.Checked = True
        Assert.False(f._markTextGroupBox.Enabled)
        Assert.True(f._markLoadButton.Enabled)
    End Sub

    <Fact>
    Public Sub NameModeEnablesThePattern()
        Dim f As Form1 = ShownForm()
        While f._resultNameComboBox.Items.Count < 2
            f._resultNameComboBox.Items.Add("mode")
        End While
        f._resultNameComboBox.SelectedIndex = 1
        Assert.True(f._fileNamePatternTextBox.Enabled)
        f._resultNameComboBox.SelectedIndex = 0
        Assert.False(f._fileNamePatternTextBox.Enabled)
    End Sub

    <Fact>
    Public Sub ThumbnailButtonsStartAndStop()
        Dim f As Form1 = ShownForm()
        ListFiles(f, Path.Combine(Path.GetTempPath(), "none.png"))
        f._startToolStripButton.PerformClick()
        Assert.True(f._thumbTimer.Enabled)
        f._stopToolStripButton.PerformClick()
        Assert.False(f._thumbTimer.Enabled)
    End Sub

    <Fact>
    Public Sub SelectMenuSelectsAndInvertsTheFiles()
        Dim f As Form1 = ShownForm()
        ListFiles(f, "a.png", "b.png", "c.png")
        f._selectAllFilesMenuItem.PerformClick()
        Assert.Equal(3, f.FileList.SelectedItems.Count)
        f._selectInvertMenuItem.PerformClick()
        Assert.Equal(0, f.FileList.SelectedItems.Count)
    End Sub

    <Fact>
    Public Sub ColourMenuItemColoursTheClickedButton()
        Dim f As Form1 = ShownForm()
        f.MainMenu.Items(1).PerformClick()
        f._textColorButton.BackColor = Color.Black
        f._textColorButton.PerformClick()
        f._colorTransparentMenuItem.PerformClick()
        f._colorContextMenu.Close()
        Assert.Equal(Color.Transparent, f._textColorButton.BackColor)
    End Sub

    <Fact>
    Public Sub EditedLabelRenamesTheFileAndKeepsItsExtension()
        Dim f As Form1 = ShownForm()
        Dim folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        ListFiles(f, Picture(folder, "a.png", 4))
        Dim item As ListViewItem = f.FileList.Items(0)
        Raise(f.FileList, "OnAfterLabelEdit", New LabelEditEventArgs(0, "b"))
        Assert.Equal(Path.Combine(folder, "b.png"), item.Name)
        Assert.Equal("b", item.Text)
        Assert.True(File.Exists(item.Name))
        Raise(f.FileList, "OnAfterLabelEdit", New LabelEditEventArgs(0, "c?d"))
        Assert.Equal(Path.Combine(folder, "b.png"), item.Name)
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub SortItemOrdersTheFilesByArea()
        Dim f As Form1 = ShownForm()
        Dim folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        ListFiles(f, Picture(folder, "big.png", 40), Picture(folder, "small.png", 10))
        f._commandSortWhMenuItem.PerformClick()
        Assert.Equal("small", f.FileList.Items(0).Text)
        Assert.Equal("big", f.FileList.Items(1).Text)
        f.FileList.Items.Clear()
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub ClosingStoresTheColumnWidths()
        Dim f As Form1 = ShownForm()
        If f.res.Columns.Count = 0 Then f.res.Columns.Add("name")
        f.res.Columns(0).Width = 123
        Raise(f, "OnFormClosing", New FormClosingEventArgs(CloseReason.UserClosing, False))
        Assert.Equal(123, CInt(Config._Global(StringTable.GetString(3), 0)))
    End Sub

End Class
