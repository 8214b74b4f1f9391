''' <summary>
''' Projects: saving the tabs to a file and the recent list, on the main form the program creates
''' after the start (TestProgram). The load stops in inicializace (Form1.Initialization:148)
''' before its last steps (Form1.Load:225), so MainForm takes those two: the project table and
''' the recent menu.
''' Opening a project, New/Close, the options dialog's Save and styles stop on that same stop: the
''' lists LoadProject and ResetAllControls select in (LoadDefaults) and the mode menu items
''' DesignStart walks (inicializace) are filled after it.
''' </summary>
Public Class ProjectTests

    Private Shared Function MainForm() As Form1
        Dim f As Form1 = TestProgram.MainForm()
        If ProjectStorage.SettingsDataSet.Tables.Count = 0 Then ProjectStorage.EnsureSchema()
        ProjectStorage.RebuildRecentMenu()
        Return f
    End Function

    ''' <summary>What Save As does with the file its dialog returns.</summary>
    Private Shared Function SaveAs() As String
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xml")
        ProjectStorage.CurrentFilePath = file
        ProjectStorage.SaveProject(file)
        Return file
    End Function

    <Fact>
    Public Sub SaveWritesTheTabsIntoTheProjectFile()
        Dim f As Form1 = MainForm()
        f._rotateCheckBox.Checked = True
        f._descWidthUpDown.Value = f._descWidthUpDown.Maximum
        Using saved As New System.Data.DataSet()
            saved.ReadXml(SaveAs())
            ' The columns LoadProject reads these two controls back from.
            Dim row As System.Data.DataRow = saved.Tables(StringTable.GetString(464192384)).Rows(0)
            Assert.Equal(StringTable.GetString(464216013), CStr(row(StringTable.GetString(464192062))))
            Assert.Equal(f._descWidthUpDown.Maximum, CDec(row(StringTable.GetString(464192087))))
        End Using
    End Sub

    <Fact>
    Public Sub RecentListKeepsTheSixNewest()
        Dim f As Form1 = MainForm()
        Dim files As New List(Of String)
        For i As Integer = 1 To 7
            files.Add(SaveAs())
        Next

        Dim listed As IEnumerable(Of String) = f._programRecentMenuItem.DropDownItems.Cast(Of ToolStripItem)().Select(Function(item) CStr(item.Tag))
        Assert.Equal(Enumerable.Reverse(files.Skip(1)), listed)
    End Sub

    ''' <summary>
    ''' The lists the load fills after its stop: the size rows and their table (PopulateSizePresets,
    ''' with the row handler removed while it runs) and the pickers New selects in.
    ''' </summary>
    Private Shared Sub FillLists(ByVal f As Form1)
        Dim rowHandler As EventHandler = CType([Delegate].CreateDelegate(GetType(EventHandler), f, "OnSizePresetChanged"), EventHandler)
        RemoveHandler f._basicSizeComboBox.SelectedIndexChanged, rowHandler
        GetType(Form1).GetMethod("PopulateSizePresets", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, New Object() {String.Empty})
        AddHandler f._basicSizeComboBox.SelectedIndexChanged, rowHandler
        For Each combo As ComboBox In New ComboBox() {f._sizeProcComboBox, f._textTypeComboBox, f._maskColorComboBox, f._borderColorComboBox, f._markCountComboBox, f._resultNameComboBox, f._exportExtensionComboBox}
            If combo.Items.Count = 0 Then combo.Items.Add("item")
        Next
    End Sub

    ' A project that cannot be read is reported and leaves a new project, which saves.
    <Fact>
    Public Sub AProjectThatCannotBeReadLeavesANewOne()
        MainForm()
        Answering(Nothing, Sub() ProjectStorage.LoadProject(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xml")))
        Assert.Equal(String.Empty, ProjectStorage.CurrentFilePath)
        Assert.True(IO.File.Exists(SaveAs()))
    End Sub

    ' A project file that lacks a column opens with the message; saving over it then fails, and
    ' leaves the file as it was.
    <Fact>
    Public Sub SavingOverAProjectWithFewerColumnsKeepsItsFile()
        MainForm()
        Dim file As String = SaveAs()
        Using older As New System.Data.DataSet()
            older.ReadXml(file)
            older.Tables(0).Columns.Remove(StringTable.GetString(464192438))
            older.WriteXml(file)
        End Using
        Dim saved As String = IO.File.ReadAllText(file)
        Try
            Answering(Nothing, Sub() ProjectStorage.LoadProject(file))
            Record.Exception(Sub() ProjectStorage.SaveProject(file))
            Assert.Equal(saved, IO.File.ReadAllText(file))
        Finally
            ' The next test's MainForm builds the table again.
            ProjectStorage.SettingsDataSet.Tables.Clear()
        End Try
    End Sub

    ' A project saved with Sepia opens with Sepia's button checked, so New's None clears the effect.
    <Fact>
    Public Sub OpeningShowsTheEffectAndNewClearsIt()
        Dim f As Form1 = MainForm()
        FillLists(f)
        f._effects3RadioButton.Checked = True
        SaveAs()
        f._effects1RadioButton.Checked = True
        CType(f._programRecentMenuItem.DropDownItems(0), ToolStripMenuItem).PerformClick()
        Assert.True(f._effects3RadioButton.Checked)
        f._projectNewMenuItem.PerformClick()
        Assert.Equal(Form1.EffectType.None, f.pouzity_efekt)
    End Sub
End Class
