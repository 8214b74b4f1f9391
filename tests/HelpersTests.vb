Imports PhotoLaboratory

''' <summary>The rules of the shared helpers (Helpers/Messages, Config/FormatLookup) the jobs rest on.</summary>
Public Class HelpersTests

    <Fact>
    Public Sub FittingKeepsProportionsAndDoesNotEnlarge()
        Assert.Equal(New Integer() {1000, 750}, Config.FitSize(4000, 3000, 1000, 1000, 0, 0, False))
        Assert.Equal(New Integer() {36, 48}, Config.ec(300, 400, 48, 48, 72, 72, False))
        Assert.Equal(New Integer() {200, 100}, FormatLookup.Proportion(200, 100, 1000, 1000, 0, 0, False))
        ' Unequal resolutions: 300 x 150 at 150/75 dpi shows as 300 x 300 square pixels.
        Assert.Equal(New Integer() {100, 100}, Config.ScaleToFit(300, 150, 100, 100, 150, 75, False))
    End Sub

    <Fact>
    Public Sub UnitSetupFollowsTheCombo()
        Using box As New ComboBox, first As New NumericUpDown, second As New NumericUpDown
            box.Items.AddRange(New Object() {"px", "%"})
            box.SelectedIndex = 0
            Assert.Equal(Helpers.SizeUnit.px, Config.ResetUnitValues(box, False, first, second, Nothing))
            first.Value = 800
            Assert.Equal(800D, first.Value)
            box.SelectedIndex = 1
            Assert.Equal(Helpers.SizeUnit.procenta, Config.ec(box, False, first, second, Nothing))
            Assert.Equal(100D, second.Value)
            Assert.Equal(100D, first.Maximum)
        End Using
    End Sub

    <Fact>
    Public Sub PatternExpandsNameAndCounterForImageI()
        Dim pattern As String = StringTable.GetString(464221316) & "_" & StringTable.GetString(464221342) & ".jpg"
        Assert.Equal("holiday_3.jpg", Config.Compose(pattern, 2, "/photos/holiday.png", True))
        Assert.Equal("_1.jpg", Config.ec(pattern, 0, Nothing, False))
        Assert.Equal(Date.Now.ToString("yyyy-MM-dd"), Config.FormatName(StringTable.GetString(464221331), 0, Nothing, False))
        Assert.Equal("plain", FormatLookup.GetString("plain", CShort(0)))
    End Sub

    <Fact>
    Public Sub CountPhrase()
        Assert.Equal("3 files", Config.FormatText(CUShort(3), "files"))
        Assert.Equal("5", FormatLookup.FormatCount(CUShort(5), ""))
        Assert.Equal("1 file", Config.Compose(1, "file"))
    End Sub

    <Fact>
    Public Sub FileNameParts()
        Assert.Equal("Jpg", FormatLookup.ec("/a/photo.Jpg", CaseMode.source))
        Assert.Equal("JPG", Config.FormatText("photo.Jpg", CaseMode._tip))
        Assert.Equal("photo", Config.FormatText("photo.Jpg", CaseMode._nazev))
        Assert.Equal("My Trip", Config.FormatText("my trip.xml", CaseMode.Proper))
        Assert.Equal("photo", Config.ReadEntry("/a/b/photo.jpg"))
    End Sub

    <Fact>
    Public Sub SettingsRoundTripInTheRegistry()
        Dim name As String = "HelpersTests_" & Guid.NewGuid().ToString("N")
        Assert.Equal("none", Config._Global(name, "none"))
        Config._Alter(name, 42)
        Assert.Equal(42, CInt(Config.ReadSetting(name, 0)))
        Config.SaveSetting(name, "text")
        Assert.Equal("text", CStr(FormatLookup.Read(name, String.Empty)))
        Using key As Microsoft.Win32.RegistryKey = Helpers.OpenProgramKey()
            key.DeleteValue(name)
        End Using
    End Sub

    <Fact>
    Public Sub WindowPlacementIsSavedOnCloseAndRestored()
        Dim reg As Microsoft.Win32.RegistryKey = Nothing
        Using form As New Form With {.Name = "HelpersTests_" & Guid.NewGuid().ToString("N"), .StartPosition = FormStartPosition.Manual}
            Assert.Equal(Helpers.RestoreResult.NotRestored, Helpers._restoreWindow(form, reg, Helpers.DialogMode.Normal, True, Helpers.FolderKind.None))
            Assert.NotNull(reg)
            form.Show()
            form.Bounds = New Rectangle(40, 50, 300, 200)
            form.Close()
            Using again As New Form With {.Name = form.Name}
                Assert.Equal(Helpers.RestoreResult.Restored, Helpers.bz(again, reg, Helpers.DialogMode.Normal, False, Helpers.FolderKind.None))
                Assert.Equal(New Size(300, 200), again.Size)
                Assert.Equal(New Point(40, 50), again.Location)
            End Using
            reg.DeleteValue(form.Name & "_placement")
        End Using
    End Sub

    <Fact>
    Public Sub ControlsArePlacedBesideTheAnchor()
        Using anchor As New Label With {.Left = 100, .Width = 50}, ctrl As New Button With {.Left = 0, .Top = 7, .Width = 30}
            Messages.PopulateFromTo(ctrl, anchor, 0, True)
            Assert.Equal(150, ctrl.Left)
            Helpers.PlaceBeside(ctrl, anchor, 5, False)
            Assert.Equal(65, ctrl.Left)
            Assert.Equal(7, ctrl.Top)
        End Using
    End Sub

    <Fact>
    Public Sub PathsAndVersion()
        Dim sep As String = IO.Path.DirectorySeparatorChar
        Assert.Equal("/tmp" & sep, Helpers.AddBackslash("/tmp"))
        Assert.Equal("/tmp" & sep, Helpers.ConvertPath(Helpers.ConvertPath("/tmp")))
        Assert.Equal(String.Empty, Helpers.Resolve(CStr(Nothing)))
        Assert.Equal(2, Helpers.CountOf("/a/b", "/"))
        ' Kind 0 is split on its single dot by _Aktivace and the project files.
        Assert.Equal(1, Helpers.CountOf(Helpers.bz(CType(0, Helpers.FolderKind)), "."))
        Assert.Equal(CSng(Math.PI / 2), Helpers.ca(90.0F))
    End Sub

End Class
