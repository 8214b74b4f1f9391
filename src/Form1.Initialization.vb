' Sets up the main form's tool panels and keeps a per-user, registry-backed list of favourite
' folders. inicializace fills the option combo boxes, builds the alignment radio grids and mode
' menu items, and moves one panel from each tab page onto the form before the tab control is
' disposed. LoadDefaults fills the character list and, through PopulateSizePresets, the size list,
' whose combo rows must stay index-aligned with _itemList. Favourites are numbered values under
' one registry key: SaveFavoriteFolder adds the next number, and LoadFavoriteFolders turns each
' value into a drop-down item whose Tag holds the path that OnFavoriteMenuClick hands to
' LoadFolder. Registry failures in both favourite routines show the same warning box instead of
' propagating.
Imports Microsoft.Win32

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Refers to the same array object as _formatTypes. LoadDefaults reads column 0 as the value,
    ''' column 1 as a resource message number and column 2 as the kind that decides how the row is
    ''' shown.
    ''' </summary>
    Dim act(,) As String = _formatTypes
    ' panely nastroju

    Private Sub LoadFavoriteFolders(ByVal mode As LoadMode, ByVal count As Short)
        ' Only LoadMode.oblibene reads entries; any other mode just opens the key, creating it if
        ' needed, and closes it. Items are appended to the split button's drop-down, which is not
        ' cleared here, so each call adds to what is already there.
        Dim key As RegistryKey
        Dim valueNames() As String
        Dim menuItem As ToolStripItem
        Dim entry As String
        Dim index As Short
        Dim parts() As String
        Try
            key = Registry.CurrentUser.OpenSubKey(StringTable.GetString(464212014) & Application.ProductName & StringTable.GetString(464221222))
            ' A missing key is created and then reopened read-only, so GetValueNames below works
            ' on a fresh profile instead of failing on Nothing.
            If key Is Nothing Then
                Registry.CurrentUser.CreateSubKey(StringTable.GetString(464212014) & Application.ProductName & StringTable.GetString(464221222)).Close()
                key = Registry.CurrentUser.OpenSubKey(StringTable.GetString(464212014) & Application.ProductName & StringTable.GetString(464221222))
            End If
            If mode = LoadMode.oblibene Then
                valueNames = key.GetValueNames
                If valueNames.Length > 0 Then ' Radek je nastaven
                    For index = 0 To valueNames.Length - 1
                        entry = key.GetValue(valueNames(index))
                        If entry <> String.Empty Then
                            ' Values without the marker string that SaveFavoriteFolder writes
                            ' between the short name and the full path are skipped. The split then
                            ' uses "|", taking field 0 as the menu text and field 1 as the folder
                            ' path.
                            If entry.IndexOf(StringTable.GetString(464221236)) <> -1 Then ' mam cestu
                                parts = entry.Split("|")
                                menuItem = _folderToolStripSplitButton.DropDownItems.Add(parts(0), Icons.FolderImage())
                                menuItem.ImageScaling = ToolStripItemImageScaling.None
                                ' The Tag carries the path that OnFavoriteMenuClick later passes
                                ' to LoadFolder.
                                menuItem.Tag = Helpers.AddBackslash(parts(1))
                                AddHandler menuItem.Click, AddressOf OnFavoriteMenuClick
                                ' Removing a handler that is not attached does nothing; Paint is
                                ' hooked only while AppConfig.ActiveStyle is non-empty.
                                RemoveHandler menuItem.Paint, AddressOf PaintHandlers.PaintItem
                                If AppConfig.ActiveStyle <> String.Empty Then
                                    AddHandler menuItem.Paint, AddressOf PaintHandlers.PaintItem
                                End If
                            End If
                        End If
                    Next
                End If
            End If
            key.Close()
        Catch ex As Exception
            ' Any failure, including a key that still could not be opened, shows one generic
            ' warning; items added before the failure stay in the menu.
            MessageBox.Show(CStr(ResourceTable.Messages(1020)), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the folder shown in _pathStatusLabel as a new numbered favourite and then calls
    ''' NactiOblibeneSlozky. The stored value is the short name, the marker string, then the full
    ''' label text.
    ''' </summary>
    Private Sub SaveFavoriteFolder()
        Dim newName As String
        Dim highest As Integer
        Dim key As RegistryKey
        Dim valueNames() As String
        Dim folder As String
        Dim index As Short
        Try
            ' Opened writable (second argument True) because SetValue follows; a missing key is
            ' created first.
            key = Registry.CurrentUser.OpenSubKey(StringTable.GetString(464212014) & Application.ProductName & StringTable.GetString(464221222), True)
            If key Is Nothing Then
                Registry.CurrentUser.CreateSubKey(StringTable.GetString(464212014) & Application.ProductName & StringTable.GetString(464221222)).Close()
                key = Registry.CurrentUser.OpenSubKey(StringTable.GetString(464212014) & Application.ProductName & StringTable.GetString(464221222), True)
            End If
            folder = _pathStatusLabel.Text
            ' With more than one separator string in the path, the last character is dropped and
            ' only the text after the last remaining separator is kept, so a path ending in a
            ' separator yields its last folder name. With one or no separator the whole text is
            ' used as the name.
            If Helpers.CountOf(folder, StringTable.GetString(464215741)) > 1 Then ' bydlistni cesta - orizuju ji na posledni slozku
                folder = folder.Substring(0, _pathStatusLabel.Text.Length - 1)
                folder = folder.Substring(folder.LastIndexOf(StringTable.GetString(464215741)) + 1)
            End If
            valueNames = key.GetValueNames
            newName = String.Empty
            highest = 0
            If valueNames.Length > 0 Then ' Radek je nastaven
                ' Names are compared as numbers because the String is converted implicitly: for
                ' names 1, 3 and 2, highest ends at 3 and the new value is named 4, and with 1 and
                ' 5 it is 6, so gaps are not reused. A non-numeric name raises a cast error that
                ' lands in the Catch.
                For index = 0 To valueNames.GetUpperBound(0)
                    If valueNames(index) > highest Then
                        highest = valueNames(index)
                    End If
                Next
                newName = highest + 1
            Else
                newName = 1
            End If
            ' newName is a String, so the value name is the decimal text of the number.
            key.SetValue(newName, folder & StringTable.GetString(464221236) & _pathStatusLabel.Text)
            key.Close()
            NactiOblibeneSlozky()
        Catch ex As Exception
            MessageBox.Show(CStr(ResourceTable.Messages(1020)), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub OnSaveFavoriteClicked(ByVal sender As Object, ByVal e As EventArgs)
        SaveFavoriteFolder()
    End Sub

    ''' <summary>
    ''' Reopens a favourite. The clicked item's text and image go to LoadFolder with the path from
    ''' its Tag, passed through AddBackslash again.
    ''' </summary>
    Private Sub OnFavoriteMenuClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim menuItem As ToolStripItem
        menuItem = DirectCast(sender, ToolStripItem)
        LoadFolder(menuItem.Text, menuItem.Image, Helpers.AddBackslash(menuItem.Tag))
    End Sub

    ''' <summary>
    ''' Builds the form's working controls once. The panel move at the end has to come before
    ''' _tabControl is disposed, because disposing a control also disposes the controls it still
    ''' contains.
    ''' </summary>
    Public Sub inicializace()
        Dim menuItems() As ToolStripMenuItem
        Dim index As Byte
        Dim panelControl As Control

        ' The four procedure combo boxes get the same two string-table entries.
        _sizeProcComboBox.Items.Clear()
        _sizeProcComboBox.Items.Add(StringTable.GetString(464218153))
        _sizeProcComboBox.Items.Add(StringTable.GetString(464219448))
        _sizeProcComboBox.SelectedIndex = 0
        _maskProcComboBox.Items.Clear()
        _maskProcComboBox.Items.Add(StringTable.GetString(464218153))
        _maskProcComboBox.Items.Add(StringTable.GetString(464219448))
        ' These three boxes start on the second item, _sizeProcComboBox on the first.
        _maskProcComboBox.SelectedIndex = 1
        _maskRoundProcComboBox.Items.Clear()
        _maskRoundProcComboBox.Items.Add(StringTable.GetString(464218153))
        _maskRoundProcComboBox.Items.Add(StringTable.GetString(464219448))
        _maskRoundProcComboBox.SelectedIndex = 1
        _maskPosProcComboBox.Items.Clear()
        _maskPosProcComboBox.Items.Add(StringTable.GetString(464218153))
        _maskPosProcComboBox.Items.Add(StringTable.GetString(464219448))
        _maskPosProcComboBox.SelectedIndex = 1
        ResetColorsToBlack()

        _maskRadius1UpDown.Value = 100
        _maskRadius2UpDown.Value = 100
        LoadFontList(_textFontComboBox) : LoadFontList(_markTextComboBox)
        _stringSizeUpDown.Value = 12
        ' Each call adds nine radio buttons named from the given prefix. The named lookups a few
        ' lines below expect one of those buttons to exist in AdjustmentsGroup.
        CreateRadioButtons(StringTable.GetString(464193840), AdjustmentsGroup)
        CreateRadioButtons(StringTable.GetString(464193985), _markGroupBox)
        _mark1RadioButton.Checked = True
        _stringSizeUpDown.Value = 12
        DirectCast(AdjustmentsGroup.Controls(StringTable.GetString(464194006)), RadioButton).BackColor = design.colorActivated
        DirectCast(AdjustmentsGroup.Controls(StringTable.GetString(464194006)), RadioButton).Checked = True
        ' ReDim with upper bound 6 makes seven items, tagged 0 to 6 and named with suffixes 1 to
        ' 7. Only the first starts checked, and all of them share OnModeItemClick.
        ReDim menuItems(6)
        For index = 0 To menuItems.Length - 1
            menuItems(index) = New ToolStripMenuItem
            menuItems(index).Tag = index
            menuItems(index).Name = StringTable.GetString(464194022) & (index + 1)
            menuItems(index).CheckOnClick = True
            If index = 0 Then menuItems(index).Checked = True
            AddHandler menuItems(index).Click, AddressOf OnModeItemClick
        Next
        _tabMenuStrip.Items.AddRange(menuItems)
        Dim panelLocation As Point = New Point(10, 335)
        ' Only the first Panel on each tab page is taken. Setting Parent to the form removes it
        ' from the page's Controls, which is why Exit For follows: going on would index a
        ' collection that has just shrunk.
        For pageIndex As Byte = 0 To _tabControl.TabPages.Count - 1
            For controlIndex As Byte = 0 To _tabControl.TabPages(pageIndex).Controls.Count - 1
                If TypeOf _tabControl.TabPages(pageIndex).Controls(controlIndex) Is Panel Then
                    panelControl = _tabControl.TabPages(pageIndex).Controls(controlIndex)
                    With panelControl
                        .Parent = Me
                        .Location = panelLocation
                    End With
                    ' The index starts at -1 and is raised before the store, so the first panel
                    ' lands in slot 0; the SByte index allows at most 128 panels.
                    _lastPanelIndex += 1
                    ReDim Preserve _previewPanels(_lastPanelIndex)
                    _previewPanels(_lastPanelIndex) = panelControl
                    Exit For
                End If
            Next
        Next
        ' The panels were reparented above, so they outlive this call; any other controls still on
        ' the pages are disposed with the tab control.
        _tabControl.Dispose()

        SetEditorEnabled(True)
    End Sub

    ' Nastaveni oken nastroju
    Private Sub LoadDefaults()
        ' The whole body sits in one Try, so a failure at any step skips every later step, and
        ' only ResourceTable.ShowError reports it.
        Dim itemText As String
        Try
            _descWidthUpDown.Maximum = 32767
            _textCharComboBox.Items.Clear()
            For RowIndex = 0 To act.GetUpperBound(0)
                ' Column 2 of act picks the row text. One kind shows the Config.Compose result for
                ' column 0 followed by column 0 in wrappers, another shows the resource message
                ' numbered in column 1, and all others show column 0 unchanged. Combo rows follow
                ' act's row order.
                If act(RowIndex, 2) = StringTable.GetString(464221372) Then
                    itemText = Config.Compose(act(RowIndex, 0), 0, Nothing, False) & StringTable.GetString(464194037) & act(RowIndex, 0) & StringTable.GetString(464214986)
                ElseIf act(RowIndex, 2) = StringTable.GetString(464215709) Then
                    itemText = StringTable.GetString(464193932) & ResourceTable.Messages(CInt(act(RowIndex, 1))) & StringTable.GetString(464193927)
                Else
                    itemText = act(RowIndex, 0)
                End If
                _textCharComboBox.Items.Add(itemText)
            Next
            _textCharComboBox.SelectedIndex = 0

            ProjectStorage.SetEffectButtons(pouzity_efekt)
            ProjectStorage.SetMaskButtons(pouzita_maska)
            ProjectStorage.SetRotation(otoceni.None)

            _markAdjustCheckBox.Text = ResourceTable.Messages(315)
            ' prekomponovat obrazek
            maska_polomery()
            ' An empty selection makes PopulateSizePresets select its first row.
            PopulateSizePresets(String.Empty)
            _borderInOutComboBox.Items.Clear()
            _borderInOutComboBox.Items.Add(ResourceTable.Messages(216))
            _borderInOutComboBox.Items.Add(ResourceTable.Messages(217))
            _borderInOutComboBox.SelectedIndex = 0
            SetMarkControlsEnabled(False)
            ' _textTypeComboBox is not cleared before these two adds.
            _textTypeComboBox.Items.Add(ResourceTable.Messages(168))
            _textTypeComboBox.Items.Add(ResourceTable.Messages(167))
            _textTypeComboBox.SelectedIndex = 0
        Catch ex As Exception
            ResourceTable.ShowError()
        End Try
    End Sub

    ''' <summary>
    ''' Each branch below adds one _basicSizeComboBox row and one _itemList entry together; adding only
    ''' one side shifts every later index.
    ''' </summary>
    Private Sub PopulateSizePresets(ByVal selection As String)
        ' In each seven-slot _itemList entry, slot 0 is a kind string and slot 1 the display text.
        ' For table rows, slot 4 is 0 for sizes built from columns 0 and 1, 1 for rows built from
        ' column 2 and 2 for the header row. Slot 5 holds the registry value name for user presets
        ' and -1 for empty table rows.
        Dim placeholder As String = StringTable.GetString(464193950)
        Dim caption As String
        Dim key As RegistryKey
        Dim valueNames() As String
        Dim index As Short
        Dim parts() As String
        ' Both lists are cleared together so their indexes start aligned.
        _basicSizeComboBox.Items.Clear()
        ' cistit kolekci
        _itemList.Clear()
        _basicSizeComboBox.Items.Add(StringTable.GetString(464193932) & ResourceTable.Messages(31) & StringTable.GetString(464193927))
        _basicSizeComboBox.Items.Add(StringTable.GetString(464193932) & ResourceTable.Messages(32) & StringTable.GetString(464193927))
        _itemList.Add(New String() {StringTable.GetString(464193969), String.Empty, String.Empty, String.Empty, String.Empty, StringTable.GetString(464193601), String.Empty})
        _itemList.Add(New String() {StringTable.GetString(464193624), String.Empty, String.Empty, String.Empty, String.Empty, StringTable.GetString(464193601), String.Empty})
        ' Dalsi definovane vykresy
        key = Registry.CurrentUser.OpenSubKey(StringTable.GetString(464212014) & Application.ProductName & StringTable.GetString(464193635), True)
        If Not key Is Nothing Then
            valueNames = key.GetValueNames
            ' A placeholder row comes before the user presets only when at least one value exists.
            If valueNames.Length > 0 Then
                _basicSizeComboBox.Items.Add(placeholder)
                _itemList.Add(New String() {StringTable.GetString(464193654), String.Empty, String.Empty, String.Empty, String.Empty, StringTable.GetString(464193601), String.Empty})
            End If
            For index = 0 To valueNames.GetUpperBound(0)
                ' Only numerically named values are read, and only if they split into exactly four
                ' "~" fields. For example, value "A~1~2~3" under name 7 adds combo text "A" and
                ' the entry {kind, "A", "1", "2", "3", "7", "A"}. Any other value is skipped
                ' without adding a row.
                If IsNumeric(valueNames(index)) Then
                    ' Nacist informace
                    parts = key.GetValue(valueNames(index), String.Empty).ToString.Split("~")
                    If parts.Length = 4 Then
                        ' Vse probehlo v poradku
                        _basicSizeComboBox.Items.Add(parts(0))
                        _itemList.Add(New String() {StringTable.GetString(464193544), parts(0), parts(1), parts(2), parts(3), valueNames(index), parts(0)})
                    End If
                End If
            Next
            key.Close()
        End If
        Dim isHeader As Boolean = False
        For RowIndex = 0 To _formatTable.GetUpperBound(0)
            Dim isNamed As Boolean = False
            isHeader = False
            ' A non-empty column 3 that starts with the marker string makes a named row. Its
            ' caption is column 3 without its first and last characters, so a five-character value
            ' yields the middle three.
            If _formatTable(RowIndex, 3).Length > 0 Then
                If _formatTable(RowIndex, 3).Substring(0, 1) = StringTable.GetString(464213354) Then ' pojmenovany vykres
                    caption = _formatTable(RowIndex, 3).Substring(1, _formatTable(RowIndex, 3).Length - 2)
                    isNamed = True
                    Select Case caption
                        Case StringTable.GetString(464193560)
                            ' The primary screen's working area is written back into the table, so
                            ' later calls see the current screen size.
                            _formatTable(RowIndex, 0) = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width
                            _formatTable(RowIndex, 1) = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height
                            caption = ResourceTable.Messages(1450)
                        Case StringTable.GetString(464193583)
                            caption = ResourceTable.Messages(1451)
                            isHeader = True
                        Case StringTable.GetString(464193571)
                            caption = StringTable.GetString(464193589)
                        Case StringTable.GetString(464193733)
                            caption = StringTable.GetString(464193759)
                        Case StringTable.GetString(464193775)
                            caption = StringTable.GetString(464193760)
                    End Select
                    ' Named rows always append the caption in wrappers, because column 3 is
                    ' non-empty on this path.
                    If isHeader = False Then
                        _itemList.Add(New String() {StringTable.GetString(464193779), _formatTable(RowIndex, 0) & StringTable.GetString(464193689) & _formatTable(RowIndex, 1) & IIf(_formatTable(RowIndex, 3) <> Nothing, StringTable.GetString(464194037) & caption & StringTable.GetString(464214986), String.Empty), _formatTable(RowIndex, 0), _formatTable(RowIndex, 1), 0, StringTable.GetString(464193601), String.Empty})
                        _basicSizeComboBox.Items.Add(_formatTable(RowIndex, 0) & StringTable.GetString(464193689) & _formatTable(RowIndex, 1) & IIf(_formatTable(RowIndex, 3) <> Nothing, StringTable.GetString(464194037) & caption & StringTable.GetString(464214986), String.Empty))
                    Else
                        _itemList.Add(New String() {StringTable.GetString(464193779), caption & StringTable.GetString(464213370) & _formatTable(RowIndex, 0) & StringTable.GetString(464193689) & _formatTable(RowIndex, 1) & StringTable.GetString(464193683), _formatTable(RowIndex, 0), _formatTable(RowIndex, 1), 2, StringTable.GetString(464193601), String.Empty})
                        _basicSizeComboBox.Items.Add(caption & StringTable.GetString(464213370) & _formatTable(RowIndex, 0) & StringTable.GetString(464193689) & _formatTable(RowIndex, 1) & StringTable.GetString(464193683))
                    End If
                End If
            End If
            If isNamed = False Then
                ' Unnamed rows include those whose column 3 lacks the marker. With column 2 at 0,
                ' the row is a width-by-height size, or a placeholder when both are 0; with column
                ' 2 set, the text is built from column 2 alone.
                If _formatTable(RowIndex, 2) = 0 Then
                    If _formatTable(RowIndex, 0) <> 0 Or _formatTable(RowIndex, 1) <> 0 Then
                        ' prazdny vykres
                        caption = _formatTable(RowIndex, 3)
                        _basicSizeComboBox.Items.Add(_formatTable(RowIndex, 0) & StringTable.GetString(464193689) & _formatTable(RowIndex, 1) & IIf(_formatTable(RowIndex, 3) <> Nothing, StringTable.GetString(464194037) & caption & StringTable.GetString(464214986), String.Empty))
                        _itemList.Add(New String() {StringTable.GetString(464193779), _formatTable(RowIndex, 0) & StringTable.GetString(464193689) & _formatTable(RowIndex, 1) & IIf(_formatTable(RowIndex, 3) <> Nothing, StringTable.GetString(464194037) & caption & StringTable.GetString(464214986), String.Empty), _formatTable(RowIndex, 0), _formatTable(RowIndex, 1), 0, StringTable.GetString(464193601), String.Empty})
                    Else
                        _itemList.Add(New String() {StringTable.GetString(464193654), 0, 0, 0, 0, -1, String.Empty})
                        _basicSizeComboBox.Items.Add(placeholder)
                    End If
                Else
                    _itemList.Add(New String() {StringTable.GetString(464193779), _formatTable(RowIndex, 2) & StringTable.GetString(464193706) & IIf(_formatTable(RowIndex, 3) <> Nothing, StringTable.GetString(464194037) & _formatTable(RowIndex, 3) & StringTable.GetString(464214986), String.Empty), _formatTable(RowIndex, 2), 0, 1, StringTable.GetString(464193601), String.Empty})
                    _basicSizeComboBox.Items.Add(_formatTable(RowIndex, 2) & StringTable.GetString(464193706) & IIf(_formatTable(RowIndex, 3) <> Nothing, StringTable.GetString(464194037) & _formatTable(RowIndex, 3) & StringTable.GetString(464214986), String.Empty))
                End If
            End If
        Next
        ' A given selection is set as the combo text. Otherwise the first fixed row is selected,
        ' as on every call from LoadDefaults.
        If selection <> String.Empty Then
            _basicSizeComboBox.Text = selection
        Else
            _basicSizeComboBox.SelectedIndex = 0
        End If
    End Sub

    Public Sub maska_polomery()
        ' With _maskCircleRadioButton checked only _maskRadius1Label is retitled; _maskRadius2Label keeps its earlier text.
        If _maskCircleRadioButton.Checked = True Then
            _maskRadius1Label.Text = ResourceTable.Messages(356) & StringTable.GetString(464214173)
        Else
            _maskRadius1Label.Text = ResourceTable.Messages(4) & StringTable.GetString(464214173)
            _maskRadius2Label.Text = ResourceTable.Messages(5) & StringTable.GetString(464214173)
        End If
        ' prekomponovat
        Helpers.PlaceBelow(_maskRadius1Label, _maskCircleRadioButton, 0, True)
        ' Each call anchors on the control moved by the call before it, so label, up-down and
        ' combo stack in this order; the second column hangs from _maskOvalRadioButton the same
        ' way.
        Helpers.PlaceBelow(_maskRadius1UpDown, _maskRadius1Label, 0, True)
        Helpers.PlaceBelow(_maskProcComboBox, _maskRadius1UpDown, 10, True)
        Helpers.PlaceBelow(_maskRadius2Label, _maskOvalRadioButton, 0, True)
        Helpers.PlaceBelow(_maskRadius2UpDown, _maskRadius2Label, 0, True)
    End Sub

    ''' <summary>
    ''' Adds up to nine disabled, button-style radios to group in a 3 by 3 grid, named namePrefix
    ''' followed by 0 to 8. Names already present are skipped, so a repeat call adds no duplicates.
    ''' </summary>
    Private Sub CreateRadioButtons(ByVal namePrefix As String, ByVal group As GroupBox)
        Dim index As Byte
        Dim button As RadioButton
        For index = 1 To 9
            button = New RadioButton
            button.Name = namePrefix & index - 1
            ' Controls(name) gives Nothing when no control has that name, and TypeOf Nothing Is
            ' Control is False, so only an existing name causes the skip.
            If TypeOf group.Controls(button.Name) Is Control Then Continue For
            button.Tag = index - 1
            button.Width = 20 : button.Height = 20
            button.Enabled = False
            button.Appearance = Appearance.Button
            button.Parent = group
            ' Only in the group whose Name matches this string is the button at position
            ' mark_align highlighted.
            If group.Name = StringTable.GetString(464217592) AndAlso mark_align = index - 1 Then button.BackColor = design.colorActivated
            ' Chr(64 + index) labels the buttons A to I.
            button.Text = Chr(64 + index)
            ' The column is (index-1) Mod 3 and the row is (index-1) \ 3. For index 5 that gives
            ' column 1, row 1, so Left = 25 and Top = 30.
            button.Left = ((index - 1) Mod 3) * button.Width + 5
            button.Top = ((index - 1) \ 3) * button.Height + 10
            AddHandler button.Click, AddressOf Config.AlignButtonClick
            group.Controls.Add(button)
        Next
    End Sub

    Private Sub OnItemActivated(ByVal sender As Object, ByVal e As EventArgs) Handles _folderListView.ItemActivate
        ' Activating a list item passes its text to Nacti with ListingMode.None.
        Nacti(_folderListView.FocusedItem.Text, ListingMode.None)
    End Sub

End Class
