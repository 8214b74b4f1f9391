Imports System.IO

''' <summary>
''' The start behind the licence check (_Aktivace). Every test runs unlicensed and sets no licence.
''' </summary>
Public Class LicenceTests
    Private Shared Sub Pump(ByVal done As Func(Of Boolean), ByVal seconds As Integer)
        Dim limit As Date = Date.Now.AddSeconds(seconds)
        Do While Not done() AndAlso Date.Now < limit
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    Private Shared Function OpenForm(Of T As Form)() As T
        For Each f As Form In Application.OpenForms
            If TypeOf f Is T Then Return DirectCast(f, T)
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub PlayAfterCountdownOpensMainFormUnlicensed()
        Dim dlg As New _Aktivace()
        dlg.Show()
        Assert.False(dlg.PlayButton.Enabled)
        Pump(Function() dlg.PlayButton.Enabled, 10)
        Assert.True(dlg.PlayButton.Enabled)
        dlg.PlayButton.PerformClick()
        Dim main As Form1 = OpenForm(Of Form1)()
        Assert.NotNull(main)
        Assert.True(main.Visible)
        Assert.False(dlg.Visible)
        Assert.False(LicenseState.IsLicensed)
        main.Close()
    End Sub

    <Fact>
    Public Sub WrongActivationCodeIsRefusedWithTheDialogsMessage()
        Dim texts As New List(Of String)
        Using dlg As New _Aktivace(), closer As New Timer() With {.Interval = 200}
            dlg.Show()
            ' Closes the message box the dialog shows and keeps the strings it holds.
            AddHandler closer.Tick, Sub()
                                        Dim box As Form = Nothing
                                        For Each f As Form In Application.OpenForms
                                            If f IsNot dlg AndAlso f.Modal Then box = f
                                        Next
                                        If box Is Nothing Then Return
                                        For Each fi As Reflection.FieldInfo In box.GetType().GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                            If fi.FieldType Is GetType(String) Then texts.Add(CStr(fi.GetValue(box)))
                                        Next
                                        box.Close()
                                    End Sub
            closer.Start()
            ' One character can never be the ten-character code the dialog derives.
            dlg.ActivationBox.Text = "0"
            dlg.ActivateButton.PerformClick()
            closer.Stop()
            Assert.Contains(ResourceTable.cy(28), texts)
            Assert.False(LicenseState.IsLicensed)
            Assert.True(dlg.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub BrokenSettingIniIsRestored()
        Using dlg As New _Aktivace()
            ' The dialog's own data folder: Application.UserAppDataPath as the program sees it.
            Dim licenceFile As String = CStr(GetType(_Aktivace).GetField("FileName", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(dlg))
            Dim iniPath As String = Path.Combine(Path.GetDirectoryName(licenceFile), "setting.ini")
            File.WriteAllText(iniPath, "broken")
            dlg.Show()
            Assert.Contains(dlg.NameLabel.Text, File.ReadAllLines(iniPath)(0))
            Assert.True(New FileInfo(iniPath).Length >= 200)
            Assert.StartsWith(RegistryValues.cd, dlg.RegistrationBox.Text)
        End Using
    End Sub

    <Fact>
    Public Sub HostKeyStaysTheSameAtTheNextStart()
        Dim first, second As String
        Using dlg As New _Aktivace()
            dlg.Show()
            first = dlg.RegistrationBox.Text
        End Using
        Using dlg As New _Aktivace()
            dlg.Show()
            second = dlg.RegistrationBox.Text
        End Using
        Assert.StartsWith(RegistryValues.cd, first)
        Assert.Equal(first, second)
    End Sub
End Class
