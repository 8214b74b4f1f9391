Imports System.IO

''' <summary>
''' The start behind the licence check (_Aktivace). Every test runs unlicensed and sets no licence.
''' </summary>
Public Class LicenceTests

    <Fact>
    Public Sub PlayAfterCountdownStartsTheMainFormUnlicensed()
        Dim dlg As New _Aktivace()
        Dim notice As Label = Nothing
        ' The main form's load shows the splash and stops in inicializace (Form1.Initialization:148, a control
        ' looked up under another hidden string's id); Mono then ends the program and closes the
        ' main form before the splash, so the splash is read as the main form's window goes.
        AddHandler PhotoLaboratory.My.MyProject.Forms.Form1.HandleDestroyed, Sub() notice = Application.OpenForms.OfType(Of loading)().First().LicenseLabel
        dlg.Show()
        Assert.False(dlg.PlayButton.Enabled)
        TestProgram.Pump(Function() dlg.PlayButton.Enabled, 10)
        dlg.PlayButton.PerformClick()
        Application.DoEvents() ' takes the end request Mono left, which would close the next message box
        Assert.True(dlg.IsDisposed)
        Assert.Equal(Helpers.GetLicenseNotice(), notice.Text)
        Assert.Equal(Color.Red, notice.ForeColor)
        Assert.False(AppFlags.IsLicensed)
    End Sub

    <Fact>
    Public Sub WrongActivationCodeIsRefusedWithTheDialogsMessage()
        Dim texts As New List(Of String)
        Using dlg As New _Aktivace(), closer As New Timer() With {.Interval = 200}
            dlg.Show()
            ' Closes the message box the dialog shows and keeps the strings it holds.
            AddHandler closer.Tick, Sub()
                                        Dim box As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f IsNot dlg AndAlso f.Modal)
                                        If box Is Nothing Then Return
                                        For Each fi As Reflection.FieldInfo In box.GetType().GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                            If fi.FieldType Is GetType(String) Then texts.Add(CStr(fi.GetValue(box)))
                                        Next
                                        box.Close()
                                    End Sub
            closer.Start()
            ' One character can never be the ten-character code the dialog derives.
            dlg.ActivationBox.Text = "0"
            Assert.True(dlg.ActivateButton.Enabled)
            dlg.ActivateButton.PerformClick()
            closer.Stop()
            Assert.Contains(ResourceTable.GetText(28), texts)
            Assert.False(AppFlags.IsLicensed)
            Assert.True(dlg.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub EachLabelStandsBesideItsBox()
        Using dlg As New _Aktivace()
            dlg.Show()
            Assert.InRange(dlg.ActivationLabel.Top, dlg.ActivationBox.Top, dlg.ActivationBox.Bottom)
            Assert.InRange(dlg.KeyLabel.Top, dlg.RegistrationBox.Top, dlg.RegistrationBox.Bottom)
        End Using
    End Sub

    <Fact>
    Public Sub ActivateLinkHandsItsAddressToTheDesktopOpener()
        Using dlg As New _Aktivace()
            dlg.Show()
            Assert.Equal(dlg.ActivateLink.Text, TestProgram.Opened(dlg.ActivateLink))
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
            Assert.StartsWith(RegistryValues.HostKeyPrefix, dlg.RegistrationBox.Text)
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
        Assert.StartsWith(RegistryValues.HostKeyPrefix, first)
        Assert.Equal(first, second)
    End Sub
End Class
