Imports PhotoLaboratory

''' <summary>The rules of the shared helpers (Helpers, Config) the jobs rest on.</summary>
Public Class HelpersTests

    ''' <summary>
    ''' Traced: 4000 x 3000 into 1000 x 1000 is limited by the width, 1000/4000 = 0.25, so the
    ''' height is 3000 x 0.25 = 750; 200 x 100 already fits and stays as it is.
    ''' </summary>
    <Fact>
    Public Sub FittingKeepsProportionsDoesNotEnlargeAndSquaresPixels()
        Assert.Equal(New Integer() {1000, 750}, Config.FitSize(4000, 3000, 1000, 1000, 0, 0, False))
        Assert.Equal(New Integer() {200, 100}, Config.FitSize(200, 100, 1000, 1000, 0, 0, False))
        ' 300 x 150 at 150/75 dpi shows as 300 x 300 square pixels.
        Assert.Equal(New Integer() {100, 100}, Config.FitSize(300, 150, 100, 100, 150, 75, False))
    End Sub

    ''' <summary>
    ''' Items go in as "px", "%", so SelectedIndex 0 and 1 choose those units; each call should
    ''' return the unit and reset the boxes to suit it.
    ''' </summary>
    <Fact>
    Public Sub UnitSetupFollowsTheCombo()
        Using box As New ComboBox, first As New NumericUpDown, second As New NumericUpDown
            box.Items.AddRange(New Object() {"px", "%"})
            box.SelectedIndex = 0
            Assert.Equal(Helpers.SizeUnit.px, Config.ResetUnitValues(box, False, first, second, Nothing))
            Assert.Equal(32767D, first.Maximum)
            box.SelectedIndex = 1
            Assert.Equal(Helpers.SizeUnit.procenta, Config.ResetUnitValues(box, False, first, second, Nothing))
            Assert.Equal(New Decimal() {100, 100, 100}, New Decimal() {first.Value, second.Value, first.Maximum})
        End Using
    End Sub

    <Fact>
    Public Sub PatternExpandsNameCounterAndDate()
        ' Two StringTable entries are joined by an underscore; per the expected results, the
        ' file's name without extension fills the first part.
        Dim pattern As String = StringTable.GetString(464221316) & "_" & StringTable.GetString(464221342) & ".jpg"
        ' With 2 the second part comes out as 3; with 0 below it gives 1.
        Assert.Equal("holiday_3.jpg", Config.Compose(pattern, 2, "/photos/holiday.png", False))
        ' Without a file the name is empty and the date is today's.
        Assert.Equal("_1.jpg", Config.Compose(pattern, 0, Nothing, False))
        ' That one entry alone expands to today's date as yyyy-MM-dd.
        Assert.Equal(Date.Now.ToString("yyyy-MM-dd"), Config.Compose(StringTable.GetString(464221331), 0, Nothing, False))
    End Sub

    <Fact>
    Public Sub CountPhraseLeavesOutAnEmptyWord()
        ' Count and word are joined by a space; an empty word leaves the bare number with no
        ' trailing space.
        Assert.Equal("3 files", Config.FormatCount(CUShort(3), "files"))
        Assert.Equal("5", Config.FormatCount(CUShort(5), ""))
    End Sub

    <Fact>
    Public Sub FileNameParts()
        ' Expected: source keeps the extension's letters as written, _tip capitalises them, _nazev
        ' gives the name before the dot, and Proper capitalises each word and drops the extension.
        Assert.Equal("Jpg", Config.FormatText("/a/photo.Jpg", CaseMode.source))
        Assert.Equal("JPG", Config.FormatText("photo.Jpg", CaseMode._tip))
        Assert.Equal("photo", Config.FormatText("photo.Jpg", CaseMode._nazev))
        Assert.Equal("My Trip", Config.FormatText("my trip.xml", CaseMode.Proper))
    End Sub

    <Fact>
    Public Sub SettingsRoundTripInTheRegistry()
        ' A fresh Guid gives a name that no real setting uses, so the first read returns the given
        ' default.
        Dim name As String = "HelpersTests_" & Guid.NewGuid().ToString("N")
        Assert.Equal("none", Config.ReadSetting(name, "none"))
        Config.WriteValue(name, 42)
        Assert.Equal(42, CInt(Config.ReadSetting(name, 0)))
        Using key As Microsoft.Win32.RegistryKey = Helpers.OpenProgramKey()
            key.DeleteValue(name)
        End Using
    End Sub

    <Fact>
    Public Sub WindowPlacementIsSavedOnCloseAndRestored()
        ' reg starts as Nothing but DeleteValue is called on it at the end, so RestoreWindow is
        ' expected to hand the key back through this argument.
        Dim reg As Microsoft.Win32.RegistryKey = Nothing
        Using form As New Form With {.Name = "HelpersTests_" & Guid.NewGuid().ToString("N"), .StartPosition = FormStartPosition.Manual}
            Assert.Equal(Helpers.RestoreResult.NotRestored, Helpers.RestoreWindow(form, reg, Helpers.DialogMode.Normal, True, Helpers.FolderKind.None))
            form.Show()
            form.Bounds = New Rectangle(40, 50, 300, 200)
            ' Closing should store the bounds under the form's name plus _placement, as the
            ' cleanup below shows.
            form.Close()
            Using again As New Form With {.Name = form.Name}
                Assert.Equal(Helpers.RestoreResult.Restored, Helpers.RestoreWindow(again, reg, Helpers.DialogMode.Normal, False, Helpers.FolderKind.None))
                Assert.Equal(New Rectangle(40, 50, 300, 200), again.Bounds)
            End Using
            reg.DeleteValue(form.Name & "_placement")
        End Using
    End Sub

    <Fact>
    Public Sub ControlsArePlacedBesideTheAnchor()
        Using anchor As New Label With {.Left = 100, .Width = 50}, ctrl As New Button With {.Left = 0, .Top = 7, .Width = 30}
            ' Traced: True places the control right of the anchor at 100 + 50 + 0 = 150; False
            ' with gap 5 places it left, 100 - 5 - 30 = 65, and Top stays 7.
            Helpers.PlaceBeside(ctrl, anchor, 0, True)
            Assert.Equal(150, ctrl.Left)
            Helpers.PlaceBeside(ctrl, anchor, 5, False)
            Assert.Equal(65, ctrl.Left)
            Assert.Equal(7, ctrl.Top)
        End Using
    End Sub

    <Fact>
    Public Sub MaskRadiusBoxesArePlacedBelowTheirLabelsInsideTheirGroup()
        Dim f As Form1 = TestProgram.MainForm()
        ' The main form's radio states are put back in Finally so later tests find them unchanged.
        Dim circle As Boolean = f._maskCircleRadioButton.Checked, oval As Boolean = f._maskOvalRadioButton.Checked
        Try
            f._maskCircleRadioButton.Checked = True
            f._maskOvalRadioButton.Checked = True
            For Each box As Control In New Control() {f._maskRadius1UpDown, f._maskProcComboBox, f._maskRadius2UpDown}
                Assert.True(f._ellipseGroupBox.ClientRectangle.Contains(box.Bounds), box.Bounds.ToString())
            Next
            ' _maskProcComboBox must sit exactly 10 pixels below the first radius box.
            Assert.Equal(f._maskRadius1UpDown.Bottom + 10, f._maskProcComboBox.Top)
        Finally
            f._maskCircleRadioButton.Checked = circle
            f._maskOvalRadioButton.Checked = oval
        End Try
    End Sub

End Class
