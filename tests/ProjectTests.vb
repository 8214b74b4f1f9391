Imports Microsoft.Win32

''' <summary>
''' Projects, the options dialog and styles, through the main form the program shows.
''' </summary>
Public Class ProjectTests
    Private Shared ReadOnly RecentKey As String = StringTable.GetString(464212014) & Application.ProductName & StringTable.GetString(464206602)

    Private Shared Function ShownForm() As Form1
        Dim f As Form1 = PhotoLaboratory.My.MyProject.Forms.Form1
        If Not f.Visible Then
            f.Show()
            Application.DoEvents()
        End If
        If ProjectStorage.SettingsDataSet.Tables.Count = 0 Then ProjectStorage.EnsureSchema()
        Return f
    End Function

    Private Shared Function SaveAs(ByVal f As Form1) As String
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xml")
        ProjectStorage.CurrentFilePath = file
        ProjectStorage.SaveProject(file)
        Return file
    End Function

    <Fact>
    Public Sub SavedProjectLoadsBackIntoTheTabs()
        Dim f As Form1 = ShownForm()
        f.GetCheckBox01.Checked = True
        f.GetMirrorCheckBox.Checked = True
        f.GetNumericUpDown01.Value = f.GetNumericUpDown01.Maximum
        Dim file As String = SaveAs(f)
        f.GetCheckBox01.Checked = False
        f.GetMirrorCheckBox.Checked = False
        f.GetNumericUpDown01.Value = f.GetNumericUpDown01.Minimum

        ProjectStorage.LoadProject(file)

        Assert.True(f.GetCheckBox01.Checked)
        Assert.True(f.GetMirrorCheckBox.Checked)
        Assert.Equal(f.GetNumericUpDown01.Maximum, f.GetNumericUpDown01.Value)
        Assert.Contains(file, f.Text)
    End Sub

    <Fact>
    Public Sub NewResetsSettingsCaptionsAndTitle()
        Dim f As Form1 = ShownForm()
        f.GetCheckBox01.Checked = True
        ReDim f.Texty(2)
        Dim file As String = SaveAs(f)
        ProjectStorage.UpdateWindowTitle()

        GetType(Form1).GetMethod("OnResetClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, New Object() {Nothing, EventArgs.Empty})

        Assert.False(f.GetCheckBox01.Checked)
        Assert.Equal(0, f.Texty.GetUpperBound(0))
        Assert.Equal(String.Empty, ProjectStorage.CurrentFilePath)
        Assert.DoesNotContain(file, f.Text)
    End Sub

    <Fact>
    Public Sub RecentListKeepsTheSixNewest()
        Dim f As Form1 = ShownForm()
        Registry.CurrentUser.DeleteSubKeyTree(RecentKey, False)
        ProjectStorage.RebuildRecentMenu()
        Dim files As New List(Of String)
        For i As Integer = 1 To 7
            files.Add(SaveAs(f))
        Next

        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(RecentKey)
            Dim kept As List(Of String) = key.GetValueNames().Select(Function(n) CStr(key.GetValue(n))).ToList()
            Assert.Equal(6, kept.Count)
            Assert.DoesNotContain(files(0), kept)
            Assert.Equal(files(6), CStr(key.GetValue("6")))
        End Using
        Assert.Equal(6, f.PrintMenuItem.DropDownItems.Count)
        Assert.Equal(files(6), CStr(f.PrintMenuItem.DropDownItems(0).Tag))
    End Sub

    <Fact>
    Public Sub OptionsSaveStoresTheSubfolderName()
        ShownForm()
        Using dialog As New nastaveni
            dialog.Show()
            Application.DoEvents()
            dialog.txtDest.Text = "web"
            dialog.btnSave.PerformClick()
            Assert.Equal(DialogResult.OK, dialog.DialogResult)
        End Using
        Assert.Equal("web", AppConfig.SubfolderName)
        Assert.Equal("web", CStr(Config._Global(AppConfig.SubfolderValueName, String.Empty)))
    End Sub

    <Fact>
    Public Sub ActivatedStyleIsPainted()
        Dim f As Form1 = ShownForm()
        AppConfig.SaveOption("Blue", False)
        Try
            Assert.Equal("Blue", AppConfig.PaintOption)
            Assert.Equal("StyleRenderer", f.GetMainMenu.Renderer.GetType().Name)
            Dim expected As Color = f.design.menuItemBackgroundColor1
            Assert.NotEqual(Color.Empty, expected)
            Using bmp As New Bitmap(60, 20), g As Graphics = Graphics.FromImage(bmp)
                Dim item As New ToolStripMenuItem("x")
                PaintHandlers.PaintItem(item, New PaintEventArgs(g, New Rectangle(0, 0, 60, 20)))
                Dim p As Color = bmp.GetPixel(0, 1)
                Assert.InRange(Math.Abs(CInt(p.R) - expected.R) + Math.Abs(CInt(p.G) - expected.G) + Math.Abs(CInt(p.B) - expected.B), 0, 12)
            End Using
        Finally
            AppConfig.SaveOption(String.Empty, False)
        End Try
        Assert.NotEqual("StyleRenderer", f.GetMainMenu.Renderer.GetType().Name)
    End Sub
End Class
