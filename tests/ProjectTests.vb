''' <summary>
''' Projects: saving the tabs to a file and the recent list, on the main form the program creates
''' after the start (TestProgram). The load stops in inicializace (Form1.8:148) before its last
''' steps (Form1.7:258), so MainForm takes those two: the project table and the recent menu.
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
        f.GetCheckBox01.Checked = True
        f.GetNumericUpDown01.Value = f.GetNumericUpDown01.Maximum
        Using saved As New System.Data.DataSet()
            saved.ReadXml(SaveAs())
            ' The columns LoadProject reads these two controls back from.
            Dim row As System.Data.DataRow = saved.Tables(StringTable.GetString(464192384)).Rows(0)
            Assert.Equal(StringTable.GetString(464216013), CStr(row(StringTable.GetString(464192062))))
            Assert.Equal(f.GetNumericUpDown01.Maximum, CDec(row(StringTable.GetString(464192087))))
        End Using
    End Sub

    <Fact>
    Public Sub RecentListKeepsTheSixNewest()
        Dim f As Form1 = MainForm()
        Dim files As New List(Of String)
        For i As Integer = 1 To 7
            files.Add(SaveAs())
        Next

        Dim listed As IEnumerable(Of String) = f.PrintMenuItem.DropDownItems.Cast(Of ToolStripItem)().Select(Function(item) CStr(item.Tag))
        Assert.Equal(Enumerable.Reverse(files.Skip(1)), listed)
    End Sub
End Class
