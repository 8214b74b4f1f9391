Imports System.IO
Imports PhotoLaboratory

''' <summary>
''' The main form's controls reach their handlers: each test changes or clicks a control of one
''' area of the main form and checks what the handler does.
''' </summary>
Public Class WiringTests

    ''' <summary>
    ''' Each test gets a new instance of this class but the same per-thread main form, so state
    ''' changed in one test can meet the next.
    ''' </summary>
    Private ReadOnly f As Form1 = TestProgram.MainForm()

    <Fact>
    Public Sub RotationCheckEnablesTheTurnsAndATurnIsKept()
        ' Checking rotation enables the turn buttons. Unchecking it disables them and resets the
        ' kept turn to None.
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
        ' The colour button follows the checkbox in both directions.
        f._textBackgroundCheckBox.Checked = True
        Assert.True(f._textBackgroundColorButton.Enabled)
        f._textBackgroundCheckBox.Checked = False
        Assert.False(f._textBackgroundColorButton.Enabled)
    End Sub

    <Fact>
    Public Sub EffectRadioSetsTheEffectAndTheChannelsFollow()
        ' The RGB effect enables the channel controls. An up-down value of 150 is mirrored into
        ' its scroll bar.
        f._effects2RadioButton.Checked = True
        Assert.Equal(Form1.EffectType.RGB, f.pouzity_efekt)
        Assert.True(f._effectsGUpDown.Enabled)
        f._effectsRUpDown.Value = 150
        Assert.Equal(150, f._effectsRHScrollBar.Value)
        ' Sepia disables the channel controls again.
        f._effects3RadioButton.Checked = True
        Assert.Equal(Form1.EffectType.Sepia, f.pouzity_efekt)
        Assert.False(f._effectsGUpDown.Enabled)
    End Sub

    <Fact>
    Public Sub BorderLineCheckEnablesItsWidthAndColour()
        ' Unchecking the border line disables both its width and its colour.
        f._borderStrokeCheckBox.Checked = True
        Assert.True(f._borderStrokeUpDown.Enabled)
        f._borderStrokeCheckBox.Checked = False
        Assert.False(f._borderStrokeUpDown.Enabled)
        Assert.False(f._borderStrokeColorButton.Enabled)
    End Sub

    <Fact>
    Public Sub MaskRadioSetsTheMask()
        ' The oval mask enables the transparency group, and the first mask radio turns it off
        ' again.
        f._mask1RadioButton.Checked = True
        Assert.Equal(Form1._maska.oval, f.pouzita_maska)
        Assert.True(f._maskTransGroupBox.Enabled)
        f._mask0RadioButton.Checked = True
        Assert.Equal(Form1._maska._nic, f.pouzita_maska)
        Assert.False(f._maskTransGroupBox.Enabled)
    End Sub

    <Fact>
    Public Sub MarkTypeRadioEnablesItsTools()
        ' Mark type 3 enables the text tools. Type 2 disables them and enables loading a mark
        ' instead.
        f._mark3RadioButton.Checked = True
        Assert.True(f._markTextGroupBox.Enabled)
        f._mark2RadioButton.Checked = True
        Assert.False(f._markTextGroupBox.Enabled)
        Assert.True(f._markLoadButton.Enabled)
    End Sub

    <Fact>
    Public Sub NameModeEnablesThePattern()
        ' The list may be empty on this form, so placeholder items are added until index 1 exists.
        While f._resultNameComboBox.Items.Count < 2
            f._resultNameComboBox.Items.Add("mode")
        End While
        f._resultNameComboBox.SelectedIndex = 1
        Assert.True(f._fileNamePatternTextBox.Enabled)
        f._resultNameComboBox.SelectedIndex = 0
        Assert.False(f._fileNamePatternTextBox.Enabled)
    End Sub

    <Fact>
    Public Sub ColourMenuItemColoursTheClickedButton()
        ' Starting from black makes the change to transparent visible. Raising OnClick lets the
        ' program note which button opened the colour menu.
        f._textColorButton.BackColor = Color.Black
        TestProgram.Raise(f._textColorButton, "OnClick", EventArgs.Empty)
        f._colorTransparentMenuItem.PerformClick()
        ' Closing the menu by hand keeps it from staying open into later tests.
        f._colorContextMenu.Close()
        Assert.Equal(Color.Transparent, f._textColorButton.BackColor)
    End Sub

    <Fact>
    Public Sub SortItemOrdersTheFilesByArea()
        Dim folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        ' Square pictures: a is 40 x 40 (area 1600) and b is 10 x 10 (area 100).
        For Each picture As KeyValuePair(Of String, Integer) In {New KeyValuePair(Of String, Integer)("a", 40), New KeyValuePair(Of String, Integer)("b", 10)}
            Using bmp As New Bitmap(picture.Value, picture.Value)
                bmp.Save(Path.Combine(folder, picture.Key & "." & f.ImageFormats(0, 2)), Imaging.ImageFormat.Png)
            End Using
        Next
        f.Nacti(folder, ListingMode.None)
        ' Sorting by area puts b before a, the reverse of the name order Nacti lists them in.
        f._commandSortWhMenuItem.PerformClick()
        Assert.Equal(New String() {"b", "a"}, f._imageListView.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub OptionsStyleLinksOpenTheirOwnPages()
        Using dlg As New nastaveni()
            dlg.Show()
            ' Opened returns the argument the opener received. This link must hand over a rooted
            ' path to a file that exists.
            Dim page As String = TestProgram.Opened(dlg.lnkHowCreateStyle) ' the program's own page, wherever it was started from
            Assert.True(Path.IsPathRooted(page) AndAlso File.Exists(page), page)
            ' The second link hands over its web address unchanged.
            Assert.Equal("http://www.homepage.example", TestProgram.Opened(dlg.lnkStyleHome))
        End Using
    End Sub

    <Fact>
    Public Sub ClosingStoresTheColumnWidths()
        ' Adds a column if the list has none, so a width can be set.
        If f._imageListView.Columns.Count = 0 Then f._imageListView.Columns.Add("name")
        f._imageListView.Columns(0).Width = 123
        ' Raising OnFormClosing plays the close, which stores the first column's width under a
        ' setting named by a string-table entry.
        TestProgram.Raise(f, "OnFormClosing", New FormClosingEventArgs(CloseReason.UserClosing, False))
        Assert.Equal(123, CInt(Config.ReadSetting(StringTable.GetString(3), 0)))
    End Sub

End Class
