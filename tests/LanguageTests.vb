Imports PhotoLaboratory

Public Class LanguageTests
    <Fact>
    Public Sub ShippedLanguageLoads()
        ' Needs the shipped en file with an @lang row; message 8 and program text 12 must be
        ' non-empty.
        Assert.Contains(ResourceTable.Languages, Function(row) row(0) = "en")
        ResourceTable._prepare_data()
        Assert.True(ResourceTable.TextyNacteny)
        Assert.False(String.IsNullOrEmpty(CStr(ResourceTable.Messages(8))))
        Assert.False(String.IsNullOrEmpty(ResourceTable.GetText(12)))
    End Sub

    <Fact>
    Public Sub MissingIdGivesNothing()
        ResourceTable._prepare_data()
        ' Hashtable gives Nothing for an absent key rather than throwing, so an unknown id yields
        ' Nothing.
        Assert.Null(ResourceTable.Messages(123456))
    End Sub

    <Fact>
    Public Sub WordFormsComeOutOfOneMessage()
        Assert.Equal("file", ResourceTable.GetWordForm("file|files", 0))
        Assert.Equal("files", ResourceTable.GetWordForm("file|files", 1))
        ' One-part text: form 1 is clamped by Math.Min(1, 0) to index 0, so "Start" comes back;
        ' message 38 must hold two different forms.
        Assert.Equal("Start", ResourceTable.GetWordForm("Start", 1))
        ResourceTable._prepare_data()
        Assert.NotEqual(ResourceTable.GetWordForm(ResourceTable.Messages(38), 0), ResourceTable.GetWordForm(ResourceTable.Messages(38), 1))
    End Sub

    ' The texts the code builds formats, folders, markers and a dialog filter from.
    <Fact>
    Public Sub ShippedTextsFitTheirUse()
        ' String.Format throws FormatException when a placeholder index exceeds the arguments
        ' passed, so each call checks the shipped text against the arguments the code supplies,
        ' e.g. m(504) may use only {0} to {2}; the Filter assignment likewise throws on a
        ' malformed filter.
        ResourceTable._prepare_data()
        Dim m As Hashtable = ResourceTable.Messages
        String.Format(m(504), vbCrLf, 2, "a\b")
        String.Format(m(20), vbCrLf, 1, 2, m(4), m(5))
        String.Format(m(507), "x") : String.Format(m(515), "x") : String.Format(m(43), "x")
        String.Format(ResourceTable.GetText(29), vbCrLf) : String.Format(ResourceTable.GetText(26), vbCrLf)
        Assert.NotEqual(m(26), m(27))
        ' Messages 24 and 1065 must each be exactly one character.
        Assert.Equal(1, m(24).ToString.Length)
        Assert.Equal(1, m(1065).ToString.Length)
        Dim filter As New OpenFileDialog
        filter.Filter = m(2200).ToString.Replace("...", String.Empty) & m(1155)
    End Sub

    <Fact>
    Public Sub HelpTranslateLinkOpensAWebAddress()
        Using dlg As New __language()
            dlg.Show()
            Assert.True(dlg.TranslateLink.Visible)
            Assert.StartsWith("http://", TestProgram.Opened(dlg.TranslateLink))
        End Using
    End Sub

    ' A stored language the list lacks leaves nothing chosen; Save then closes and keeps it.
    <Fact>
    Public Sub SaveWithNoLanguageChosenKeepsTheLanguage()
        ' LanguageCode is shared module state, so it is saved here and put back in Finally.
        Dim code As String = ResourceTable.LanguageCode
        ResourceTable.LanguageCode = "xx"
        Try
            Using dlg As New __language()
                dlg.Show()
                ' "xx" matches no row, so the combo selects nothing.
                Assert.Equal(-1, dlg.LanguageCombo.SelectedIndex)
                dlg.SaveButton.PerformClick()
                Assert.Equal(DialogResult.OK, dlg.DialogResult)
            End Using
            Assert.Equal("xx", ResourceTable.LanguageCode)
        Finally
            ResourceTable.LanguageCode = code
        End Try
    End Sub

    <Fact>
    Public Sub SwitchingLanguageChangesTheMessages()
        Dim folder As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "lang")
        Dim file As String = IO.Path.Combine(folder, "zz.txt")
        ' A temporary language with message 8 and program text t12 only; Languages is filled once
        ' at start, so its row is added by hand.
        IO.File.WriteAllText(file, "@lang" & vbTab & "zz" & vbTab & "Test" & vbLf & "8" & vbTab & "Go" & vbLf & "t12" & vbTab & "Ver" & vbLf)
        Dim row As String() = {"zz", "Test", "", "", "", "", "", "", ""}
        ResourceTable.Languages.Add(row)
        Try
            ResourceTable._create_interface(ResourceTable.Languages.Count - 1, False)
            ResourceTable._prepare_data()
            Assert.Equal("zz", ResourceTable.LanguageCode)
            Assert.Equal("Go", ResourceTable.Messages(8))
            Assert.Equal("Ver", ResourceTable.GetText(12))
            ' Message 9 is absent from zz.txt, and no other language fills it in.
            Assert.Null(ResourceTable.Messages(9))
            ' _create_interface with False wrote the code under HKCU\Software\ plus the product
            ' name, expected here to be PhotoLaboratory.
            Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\PhotoLaboratory")
                Assert.Equal("zz", key.GetValue("Language"))
            End Using
        Finally
            ResourceTable.Languages.Remove(row)
            IO.File.Delete(file)
            ResourceTable._create_interface(CShort(ResourceTable.Languages.FindIndex(Function(r) r(0) = "en")), False)
            ResourceTable._prepare_data()
        End Try
        ' Back on en, message 8 is the shipped text again.
        Assert.Equal("Start", ResourceTable.Messages(8))
    End Sub
End Class
