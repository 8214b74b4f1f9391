''' <summary>
''' Keeps the project settings of Form1 (size, quality, rotation, border, mask, effect, mark and
''' text overlay values) in a single-row table of SettingsDataSet and moves them between the form's
''' controls and an XML file. EnsureSchema builds or reads the table layout. SaveProject reads every
''' control into one row and writes it with WriteXml. LoadProject reads a file back and pushes each
''' column into its control, partly through SetRotation, SetViewMode, SetMaskType and SetMaskMode.
''' Both load and save record the file in a current-user registry list of up to six paths, which
''' RebuildRecentMenu turns into menu items that call LoadProject again; CurrentFilePath, ViewMode,
''' MaskMode and IsLoading are state these methods share with the form.
''' </summary>
Module ProjectStorage

    ''' <summary>
    ''' Path of the file that holds the table layout, fixed when the module is first used. It is the
    ''' folder returned by Helpers.EnsureFolder for Application.CommonAppDataPath, then a
    ''' StringTable piece, then the version from Helpers.GetVersion with one StringTable substring
    ''' removed, then a closing StringTable piece. Because the version is part of the name, a
    ''' different version looks for a different file, which EnsureSchema writes on first run and
    ''' reads afterwards.
    ''' </summary>
    Public SettingsFilePath As String = Helpers.EnsureFolder(Application.CommonAppDataPath) & StringTable.GetString(464192474) & Helpers.GetVersion(FolderKind.Application).Replace(StringTable.GetString(464212278), String.Empty) & StringTable.GetString(464192488)
    ''' <summary>
    ''' Holds the settings table. LoadProject clears its tables and refills them from a project
    ''' file, so after a load the table layout comes from that file rather than from EnsureSchema.
    ''' </summary>
    Public SettingsDataSet As New System.Data.DataSet(StringTable.GetString(464192506))
    ''' <summary>
    ''' Path of the open project file; empty means there is none. LoadProject with no argument
    ''' reloads this path, NewProject empties it, and the dialog branch of SaveProject sets it.
    ''' </summary>
    Public CurrentFilePath As String = String.Empty
    ''' <summary>
    ''' Written in the shown code only by SetMaskMode, and read by SaveProject when it builds the
    ''' row.
    ''' </summary>
    Public MaskMode As Byte = 0
    ''' <summary>
    ''' View mode last passed to SetViewMode; SaveProject stores it in polozka(5) and LoadProject
    ''' hands column 5 back to SetViewMode.
    ''' </summary>
    Public ViewMode As Byte = 0
    ''' <summary>
    ''' LoadProject sets it just before writing stored values into the controls and clears it after
    ''' the overlays are read, right before the overlay list is rebuilt.
    ''' </summary>
    Public IsLoading As Boolean = False

    ''' <summary>
    ''' Makes sure SettingsDataSet has the settings table layout. With no schema file, it builds a
    ''' table of 103 columns, one per polozka slot 0 to 102 in SaveProject, keys it on the first
    ''' column and saves the layout with WriteXmlSchema; otherwise it reads that saved layout back.
    ''' Rows.Add in SaveProject fills columns by position, so adding, removing or moving a column
    ''' here must be matched in polozka and in the column names LoadProject reads.
    ''' </summary>
    Public Sub EnsureSchema()

        If IO.File.Exists(SettingsFilePath) = False Then
            ' Columns are added by name only, which makes them String columns, so every value is
            ' stored as text and LoadProject converts it back with CInt, CDec, CSng and the like.
            Dim Tabulka As DataTable = SettingsDataSet.Tables.Add(StringTable.GetString(464192384))
            With Tabulka.Columns
                ' Column 0 is the key. SaveProject leaves it empty, and because the table is
                ' cleared before its one row is added, the empty key never collides.
                .Add(StringTable.GetString(464223767))
                .Add(StringTable.GetString(464192406))
                .Add(StringTable.GetString(464192420))
                ' Column 3 receives the version from polozka(3); LoadProject compares its major
                ' part with the running version.
                .Add(StringTable.GetString(464212291))
                .Add(StringTable.GetString(464192438))
                .Add(StringTable.GetString(464192065))
                .Add(StringTable.GetString(464192087))
                .Add(StringTable.GetString(464192103))
                .Add(StringTable.GetString(464192118))
                .Add(StringTable.GetString(464192007))
                .Add(StringTable.GetString(464192017))
                .Add(StringTable.GetString(464192062))
                .Add(StringTable.GetString(464192201))
                .Add(StringTable.GetString(464192215))
                .Add(StringTable.GetString(464192228))
                .Add(StringTable.GetString(464192143))
                ' Column 16 holds the overlay count, and columns 17 to 38 hold the 22 joined
                ' overlay fields that SaveProject builds in its seznam list.
                .Add(StringTable.GetString(464192148))
                .Add(StringTable.GetString(464192164))
                .Add(StringTable.GetString(464192185))
                .Add(StringTable.GetString(464192836))
                .Add(StringTable.GetString(464192848))
                .Add(StringTable.GetString(464192865))
                .Add(StringTable.GetString(464192781))
                .Add(StringTable.GetString(464192770))
                .Add(StringTable.GetString(464192813))
                .Add(StringTable.GetString(464192828))
                .Add(StringTable.GetString(464192973))
                .Add(StringTable.GetString(464192985))
                .Add(StringTable.GetString(464192992))
                .Add(StringTable.GetString(464193008))
                .Add(StringTable.GetString(464192896))
                .Add(StringTable.GetString(464192912))
                .Add(StringTable.GetString(464192929))
                .Add(StringTable.GetString(464192944))
                .Add(StringTable.GetString(464192604))
                .Add(StringTable.GetString(464192623))
                .Add(StringTable.GetString(464192629))
                .Add(StringTable.GetString(464192515))
                .Add(StringTable.GetString(464192528))
                .Add(StringTable.GetString(464192547))
                .Add(StringTable.GetString(464192566))
                .Add(StringTable.GetString(464192704))
                .Add(StringTable.GetString(464192722))
                .Add(StringTable.GetString(464192766))
                .Add(StringTable.GetString(464192649))
                .Add(StringTable.GetString(464192666))
                .Add(StringTable.GetString(464192679))
                .Add(StringTable.GetString(464193358))
                .Add(StringTable.GetString(464193375))
                .Add(StringTable.GetString(464193380))
                .Add(StringTable.GetString(464193294))
                .Add(StringTable.GetString(464193310))
                .Add(StringTable.GetString(464193317))
                .Add(StringTable.GetString(464193334))
                .Add(StringTable.GetString(464193502))
                .Add(StringTable.GetString(464193510))
                .Add(StringTable.GetString(464193523))
                .Add(StringTable.GetString(464193435))
                .Add(StringTable.GetString(464193443))
                .Add(StringTable.GetString(464193103))
                .Add(StringTable.GetString(464193116))
                .Add(StringTable.GetString(464193133))
                .Add(StringTable.GetString(464193122))
                .Add(StringTable.GetString(464193139))
                .Add(StringTable.GetString(464193027))
                .Add(StringTable.GetString(464193042))
                .Add(StringTable.GetString(464193085))
                .Add(StringTable.GetString(464193074))
                .Add(StringTable.GetString(464193219))
                .Add(StringTable.GetString(464193260))
                .Add(StringTable.GetString(464193273))
                .Add(StringTable.GetString(464193157))
                .Add(StringTable.GetString(464193178))
                .Add(StringTable.GetString(464193189))
                .Add(StringTable.GetString(464193201))
                .Add(StringTable.GetString(464206145))
                .Add(StringTable.GetString(464206184))
                .Add(StringTable.GetString(464206200))
                .Add(StringTable.GetString(464206084))
                .Add(StringTable.GetString(464206103))
                .Add(StringTable.GetString(464206116))
                .Add(StringTable.GetString(464206134))
                .Add(StringTable.GetString(464206273))
                .Add(StringTable.GetString(464206319))
                .Add(StringTable.GetString(464206332))
                .Add(StringTable.GetString(464206216))
                .Add(StringTable.GetString(464206235))
                .Add(StringTable.GetString(464206250))
                .Add(StringTable.GetString(464206256))
                .Add(StringTable.GetString(464205890))
                .Add(StringTable.GetString(464205935))
                .Add(StringTable.GetString(464205947))
                .Add(StringTable.GetString(464205831))
                .Add(StringTable.GetString(464205868))
                .Add(StringTable.GetString(464205877))
                .Add(StringTable.GetString(464206020))
                .Add(StringTable.GetString(464206034))
                .Add(StringTable.GetString(464206069))
                .Add(StringTable.GetString(464205980))
                .Add(StringTable.GetString(464205994))
                .Add(StringTable.GetString(464206000))
                .Add(StringTable.GetString(464206687))
                .Add(StringTable.GetString(464206693))
            End With
            Tabulka.PrimaryKey = New System.Data.DataColumn() {Tabulka.Columns(StringTable.GetString(464223767))}
            ' Only the layout is written, so the file at SettingsFilePath holds no settings
            ' values, and the next run takes the Else branch.
            SettingsDataSet.WriteXmlSchema(SettingsFilePath)
        Else
            ' On later runs the layout comes from this file alone, so changes to the column list
            ' above take effect only where no schema file exists yet.
            SettingsDataSet.ReadXmlSchema(SettingsFilePath)
        End If

    End Sub

    ''' <summary>
    ''' Resets Form1's title with Helpers.ResetTitle and appends CurrentFilePath between two
    ''' StringTable pieces; LoadProject calls it once a file has passed the version check.
    ''' </summary>
    Public Sub UpdateWindowTitle()
        Helpers.ResetTitle(My.Forms.Form1)
        My.Forms.Form1.Text &= StringTable.GetString(464206705) & CurrentFilePath & StringTable.GetString(464213330)
    End Sub

    ''' <summary>
    ''' Returns the form to an empty project: no path, an empty settings table, no text overlays,
    ''' and the close and save menu items disabled. Both handlers in LoadProject call it, so it
    ''' cannot rely on a table having been read. Control values other than the overlays are left as
    ''' they are.
    ''' </summary>
    Public Sub NewProject()
        ' With the dialog's file name cleared, the next save dialog does not start from the
        ' previous project's name.
        My.Forms.Form1._saveFileDialog.FileName = Nothing
        CurrentFilePath = String.Empty
        ' A load that failed before its file was read leaves no table, so the schema is built
        ' again.
        If SettingsDataSet.Tables.Contains(StringTable.GetString(464192384)) Then
            SettingsDataSet.Tables(StringTable.GetString(464192384)).Clear()
        Else
            EnsureSchema()
        End If
        ReDim My.Forms.Form1.Texty(0) ' the captions go with the other settings
        ' Resetting the title drops the path that UpdateWindowTitle appended.
        Helpers.ResetTitle(My.Forms.Form1)
        My.Forms.Form1._projectCloseMenuItem.Enabled = False
        My.Forms.Form1._projectSaveMenuItem.Enabled = False
    End Sub

    ''' <summary>
    ''' Rebuilds the recent-projects submenu from values named 6 down to 1 under a current-user
    ''' registry key named after the product, and creates the key when it is missing. Each non-empty
    ''' value becomes an item, numbered from 1, whose Tag holds the path, so the highest name (the
    ''' newest entry from pridejSchranku) comes first. Example: names 1, 2 and 3 holding paths A, B
    ''' and C give items 1 C, 2 B and 3 A. With no value at all, a disabled placeholder taken from
    ''' ResourceTable.Messages(88) is shown instead.
    ''' </summary>
    Public Sub RebuildRecentMenu()
        ' Becomes True once any item is added, and decides whether the placeholder is needed.
        Dim zmenit As Boolean = False
        Dim vnorenyKlic As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(StringTable.GetString(464212014) & Application.ProductName & StringTable.GetString(464206602), True)

        ' Old items are removed first, so repeated calls do not pile up entries.
        My.Forms.Form1._programRecentMenuItem.DropDownItems.Clear()
        If vnorenyKlic Is Nothing Then
            'Vytvorime klic do reestru, pokud neexistuje
            Microsoft.Win32.Registry.CurrentUser.CreateSubKey(StringTable.GetString(464212014) & Application.ProductName & StringTable.GetString(464206602), Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree).Close()
            'otevreme klic reestru jako zapisovatelny
            vnorenyKlic = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(StringTable.GetString(464212014) & Application.ProductName & StringTable.GetString(464206602), Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree, System.Security.AccessControl.RegistryRights.FullControl)
        Else
            ' _Count numbers only the non-empty values, so gaps among the names leave no gaps in
            ' the menu numbers.
            Dim _Count As Short = 1
            Dim reestr_hodnoty As String

            ' Counting down from 6 lists the newest entry first.
            For j As Short = 6 To 1 Step -1
                ' j is a Short, so the value name looked up is its text, 6 to 1; a missing name
                ' yields String.Empty.
                reestr_hodnoty = vnorenyKlic.GetValue(j, String.Empty)

                If reestr_hodnoty = String.Empty Then
                    'N/A
                Else
                    zmenit = True
                    Dim nove_tlacitko As New ToolStripMenuItem
                    ' The caption is the running number, a StringTable separator and the full
                    ' path.
                    nove_tlacitko.Text = (_Count) & StringTable.GetString(464213370) & reestr_hodnoty
                    nove_tlacitko.Tag = reestr_hodnoty
                    ' The click handler reads the path back from Tag, so Tag must hold the path
                    ' exactly as it is stored in the registry.
                    AddHandler nove_tlacitko.Click, AddressOf recentFileClick

                    ' The item is new, so RemoveHandler has nothing to remove. The painter is
                    ' attached only while AppConfig.ActiveStyle is non-empty.
                    RemoveHandler nove_tlacitko.Paint, AddressOf PaintHandlers.PaintItem
                    If AppConfig.ActiveStyle <> String.Empty Then AddHandler nove_tlacitko.Paint, AddressOf PaintHandlers.PaintItem

                    My.Forms.Form1._programRecentMenuItem.DropDownItems.Add(nove_tlacitko)

                    _Count += 1
                End If
            Next
        End If

        ' Both branches reach here with the key open, so it is closed once for either.
        vnorenyKlic.Close()

        If zmenit = False Then
            Dim nove_tlacitko As New ToolStripMenuItem
            nove_tlacitko.Text = ResourceTable.Messages(88)
            nove_tlacitko.Enabled = False
            ' The placeholder has no path, so its Tag is empty; it is disabled and gets no click
            ' handler.
            nove_tlacitko.Tag = String.Empty

            RemoveHandler nove_tlacitko.Paint, AddressOf PaintHandlers.PaintItem
            If AppConfig.ActiveStyle <> String.Empty Then AddHandler nove_tlacitko.Paint, AddressOf PaintHandlers.PaintItem

            My.Forms.Form1._programRecentMenuItem.DropDownItems.Add(nove_tlacitko)
        End If

    End Sub

    ''' <summary>
    ''' Loads the project whose path RebuildRecentMenu stored in the clicked item's Tag. LoadProject
    ''' then passes the path to pridejSchranku, which returns early when that path is already the
    ''' newest entry.
    ''' </summary>
    Private Sub recentFileClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LoadProject(CType(sender, ToolStripMenuItem).Tag)
    End Sub

    ''' <summary>
    ''' Adds path as the newest entry of the registry recent list. The list keeps at most six values
    ''' named 1 to 6, with the newest under the highest name, and the menu is rebuilt whenever a
    ''' value is written. Only the newest value is compared, so a path that sits under an older name
    ''' is written again and can appear twice.
    ''' </summary>
    Private Sub pridejSchranku(ByVal path As String)
        Dim vnorenyKlic As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(StringTable.GetString(464212014) & Application.ProductName & StringTable.GetString(464206602), True)

        If vnorenyKlic Is Nothing Then
            'Vytvorime klic do reestru, pokud neexistuje
            Microsoft.Win32.Registry.CurrentUser.CreateSubKey(StringTable.GetString(464212014) & Application.ProductName & StringTable.GetString(464206602), Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree).Close()
            'otevreme klic reestru jako zapisovatelny
            vnorenyKlic = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(StringTable.GetString(464212014) & Application.ProductName & StringTable.GetString(464206602), Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree, System.Security.AccessControl.RegistryRights.FullControl)
            ' The new key's list starts at name 1, as an empty list does below.
            vnorenyKlic.SetValue(1, path)
            ' Falls through to the Close at the end of the method.
            RebuildRecentMenu()
        Else
            Dim radek As String
            ' Value names come back as strings; for single-digit names 1 to 6, string sorting
            ' matches numeric order.
            Dim vnorene_hodnoty() As String = vnorenyKlic.GetValueNames
            Array.Sort(vnorene_hodnoty) ' Mono returns the names in any order; the code below expects 1 to 6.

            If vnorene_hodnoty.Length > 0 Then
                ' Only the value under the last name, the newest path, is compared. A path equal
                ' to it leaves the list unchanged and skips the menu rebuild.
                Dim posledniZaznam As String = vnorenyKlic.GetValue(vnorene_hodnoty(vnorene_hodnoty.GetUpperBound(0)), String.Empty)

                If posledniZaznam <> String.Empty Then
                    If posledniZaznam = path Then
                        vnorenyKlic.Close()
                        Exit Sub
                    End If
                End If

                ' With six names the list is full: each value moves down one name, and the oldest,
                ' under the first name, is dropped. Example: with names 1 to 6 holding A to F,
                ' adding G leaves B to F under names 1 to 5 and G under 6.
                If vnorene_hodnoty.Length = 6 Then
                    For x As Short = 0 To vnorene_hodnoty.GetUpperBound(0) - 1
                        ' IsNumeric keeps any non-numeric value name out of the shift.
                        If IsNumeric(vnorene_hodnoty(x)) = True Then
                            vnorenyKlic.SetValue(vnorene_hodnoty(x), vnorenyKlic.GetValue(vnorene_hodnoty(x + 1), String.Empty))
                        End If
                    Next
                    ' The freed last name, 6 in the example, receives the new path.
                    radek = vnorene_hodnoty(vnorene_hodnoty.GetUpperBound(0))
                Else
                    ' Below six names, the new name is one past the highest: names 1, 2 and 3 give
                    ' 4. CDbl needs that last name to be numeric.
                    radek = CDbl(vnorene_hodnoty(vnorene_hodnoty.GetUpperBound(0))) + 1
                End If

            Else
                ' A key with no values starts the list at name 1.
                radek = 1
            End If

            ' radek is text here, so the value name is its string form.
            vnorenyKlic.SetValue(radek, path)
            RebuildRecentMenu()
        End If
        vnorenyKlic.Close()
    End Sub

    ''' <summary>
    ''' Loads the project at cesta, or reloads CurrentFilePath when cesta is empty, and applies it
    ''' to Form1. The file replaces every table in SettingsDataSet; the first row is read column by
    ''' column into the controls, and the overlays are then rebuilt from the joined columns. A file
    ''' whose version is newer than the running major version stops with a warning. A failure while
    ''' reading the file or applying its values shows ResourceTable.Messages(1024) and starts a new
    ''' project; a successful load adds the path to the recent list.
    ''' </summary>
    Public Sub LoadProject(Optional ByVal cesta As String = "")
        Dim values() As String
        Dim rozdelovac As String
        Dim pocet_textu As Short
        Dim sirka As Integer

        Try
            ' With no argument and no open project there is nothing to load, so the method returns
            ' without touching the form.
            If CurrentFilePath = String.Empty And cesta = String.Empty Then Exit Sub

            If cesta <> String.Empty Then
                ' The path is taken before the file is read, so a failed read leaves it set until
                ' NewProject in the handler empties it.
                CurrentFilePath = cesta
            End If

            ' Clearing all tables lets ReadXml rebuild them from the file. A file from
            ' SaveProject's WriteXml carries data only, so the table layout is inferred from the
            ' elements it contains.
            SettingsDataSet.Tables.Clear()
            SettingsDataSet.ReadXml(CurrentFilePath)

            ' Takes the text before the first dot of the version in column 3 and compares it with
            ' the running major version. Example: a stored version starting with 3 against a
            ' running major version of 2 gives 3 > 2, so the warning is shown and the method
            ' returns. The form keeps its previous values, while CurrentFilePath and the tables
            ' already hold the new file.
            If CDbl(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464212291)).ToString.Split("."c)(0)) > My.Application.Info.Version.Major Then
                MsgBox(ResourceTable.Messages(1040), MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' Close and save are enabled only once the file has been read and its version
            ' accepted.
            My.Forms.Form1._projectCloseMenuItem.Enabled = True
            My.Forms.Form1._projectSaveMenuItem.Enabled = True

            UpdateWindowTitle()

            ' This is the same StringTable separator that SaveProject uses to join the overlay
            ' fields.
            rozdelovac = StringTable.GetString(464221236)

            ' The overlay count comes from column 16. Texty gets one slot per overlay at indexes 1
            ' to pocet_textu, and slot 0 is not filled here, which matches SaveProject's loop from
            ' 1.
            pocet_textu = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192148)))
            ReDim My.Forms.Form1.Texty(pocet_textu)
            IsLoading = True

            ' Each stored value below is converted and written straight into its control. A
            ' conversion error, a missing column, or a value outside a NumericUpDown's range or a
            ' ComboBox's items raises and reaches the Catch, which warns and starts a new project.
            Try
                With My.Forms.Form1
                    ' The column order in EnsureSchema matches the polozka slots, so the value
                    ' SaveProject put in polozka(n) is read from column n; for example, column 4
                    ' holds polozka(4), the _basicSizeComboBox index.
                    ._basicSizeComboBox.SelectedIndex = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192438)))
                    ' CDec matches the Decimal type of NumericUpDown.Value.
                    ._descWidthUpDown.Value = CDec(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192087)))
                    ._descHeightUpDown.Value = CDec(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192103)))
                    ._sizeProcComboBox.SelectedIndex = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192118)))
                    ._qualityComboBox.SelectedIndex = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192007)))
                    ._qualityUpDown.Value = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192017)))
                    ' A box is ticked only when the stored text equals the StringTable entry that
                    ' SaveProject writes for a ticked box; any other text, including the entry for
                    ' unticked, clears it.
                    ._borderCheckBox.Checked = IIf(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192547)) = StringTable.GetString(464216013), True, False)
                    ._rotateCheckBox.Checked = IIf(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192062)) = StringTable.GetString(464216013), True, False)
                    ' SetRotation highlights the stored rotation's radio button and records the
                    ' rotation in pouzite_otoceni, which SaveProject writes to polozka(12).
                    SetRotation(CType(CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192201))), Form1.otoceni))
                    ._flipCheckBox.Checked = IIf(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192215)) = StringTable.GetString(464216013), True, False)
                    ._flipHCheckBox.Checked = IIf(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192228)) = StringTable.GetString(464216013), True, False)
                    ._flipVCheckBox.Checked = IIf(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192143)) = StringTable.GetString(464216013), True, False)
                    ._borderWidthUpDown.Value = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192566)))
                    ._borderColorComboBox.SelectedIndex = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192766)))
                    ' Colours were stored as ToArgb integers, so FromArgb restores them with their
                    ' alpha.
                    ._borderColorButton1.BackColor = Color.FromArgb(CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192649))))
                    ._borderColorButton2.BackColor = Color.FromArgb(CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192666))))
                    ._borderTransTypeComboBox.SelectedIndex = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464193358)))
                    ._borderLineCheckBox.Checked = IIf(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464193375)) = StringTable.GetString(464216013), True, False)
                    ._borderLineUpDown.Value = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464193380)))
                    ._borderToothCheckBox.Checked = IIf(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464193294)) = StringTable.GetString(464216013), True, False)
                    ._borderToothUpDown.Value = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464193310)))
                    ._borderStrokeCheckBox.Checked = (True = IIf(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464193317)) = StringTable.GetString(464216013), True, False))
                    ._borderStrokeUpDown.Value = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464193334)))
                    ._borderStrokeColorButton.BackColor = Color.FromArgb(CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464193502))))
                    ._borderBorderCheckBox.Checked = (True = IIf(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464193510)) = StringTable.GetString(464216013), True, False))
                    ._borderBorderUpDown.Value = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464193523)))
                    ._borderBorderColorButton.BackColor = Color.FromArgb(CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464193435))))
                    ' Besides the highlights and ViewMode, SetViewMode makes the form run
                    ' resizeVelikosti.
                    SetViewMode(CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192065))))
                    ' SetMaskType must run before _maskColorComboBox is set from column 84.
                    ' Through SetMaskButtons, a mask of _nic on a created form resets that combo
                    ' to index 0, and the later assignment then puts the stored index back.
                    SetMaskType(CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464206319))))
                    ' SetMaskMode receives column 95, the value SaveProject took from MaskMode.
                    SetMaskMode(CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464206020))))
                    ._borderInOutComboBox.SelectedIndex = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192704)))
                    ._borderStretchCheckBox.Checked = IIf(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192722)) = StringTable.GetString(464216013), True, False)
                    ._borderTransRevCheckBox.Checked = IIf(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192679)) = StringTable.GetString(464216013), True, False)
                    ._exportColorButton.BackColor = Color.FromArgb(CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464206273))))
                    ._markAngleUpDown.Value = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464206184)))
                    ._maskColorComboBox.SelectedIndex = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464206332)))
                    ._maskGradComboBox.SelectedIndex = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464206256)))
                    ._maskInvertCheckBox.Checked = IIf(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464205877)) = StringTable.GetString(464216013), True, False)
                    ._maskColor1Button.BackColor = Color.FromArgb(CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464206216))))
                    ._maskColor2Button.BackColor = Color.FromArgb(CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464206235))))
                    ._maskRoundRadiusUpDown.Value = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464205994)))
                    ._maskRoundAUpDown.Value = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464206000)))
                    ._maskRoundBUpDown.Value = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464206687)))
                    ._maskRoundProcComboBox.SelectedIndex = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464206693)))
                    ._maskReverseColorCheckBox.Checked = IIf(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464206250)) = StringTable.GetString(464216013), True, False)
                    ._maskPosCheckBox.Checked = IIf(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464205890)) = StringTable.GetString(464216013), True, False)
                    ._maskPosXUpDown.Value = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464205935)))
                    ._maskPosYUpDown.Value = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464205947)))
                    ._maskPosProcComboBox.SelectedIndex = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464205831)))
                    ._maskTransUpDown.Value = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464205868)))
                    ._maskRadius1UpDown.Value = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464206034)))
                    ._maskRadius2UpDown.Value = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464206069)))
                    ._maskProcComboBox.SelectedIndex = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464205980)))
                    ' The effect read from column 58 drives both the highlight and the radio
                    ' button chosen on the next lines.
                    .pouzity_efekt = CType(CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464193443))), Form1.EffectType)
                    ' The effect's button is named by a StringTable prefix followed by the effect
                    ' value plus one, and the next line checks that same button.
                    SetEffectButtons(.pouzity_efekt)
                    CType(._effectsTabPanel.Controls(StringTable.GetString(464206634) & (.pouzity_efekt + 1)), RadioButton).Checked = True ' the effect's button shows it, and New's None then changes it
                    ._effectsRUpDown.Value = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464193103)))
                    ._effectsGUpDown.Value = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464193116)))
                    ._effectsBUpDown.Value = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464193133)))
                    ._resultNameComboBox.SelectedIndex = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464206103)))
                    ._fileNamePatternTextBox.Text = CStr(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464206116)))
                    ._exportExtensionComboBox.SelectedIndex = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464206134)))

                    ' Reads the code GetMarkKind wrote into polozka(62). 2 selects B, 3
                    ' selects A, and any other value, including 1, selects C.
                    Select Case CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464193122)))
                        Case 2
                            ._mark2RadioButton.Checked = True
                        Case 3
                            ._mark3RadioButton.Checked = True
                        Case Else
                            ._mark1RadioButton.Checked = True
                    End Select

                    ._markTextBox.Text = CStr(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464193042)))
                    ._markSizeUpDown.Value = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464193085)))
                    ._markTextValueBox.Text = CStr(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464193074)))
                    ._markTextComboBox.SelectedIndex = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464193219)))
                    ._markTextUpDown.Value = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464193260)))
                    ' Column 63 holds mark_align as SaveProject wrote it. SelectRadioByTag checks
                    ' the radio button in _markGroupBox whose Tag matches it.
                    SelectRadioByTag(._markGroupBox, CStr(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464193139))))
                    ._markCountComboBox.SelectedIndex = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464193027)))
                    ._markTextColorButton.BackColor = Color.FromArgb(CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464193273))))
                    ._markTextBoldCheckBox.Checked = IIf(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464193157)) = StringTable.GetString(464216013), True, False)
                    ._markTextItalicCheckBox.Checked = IIf(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464193178)) = StringTable.GetString(464216013), True, False)
                    ._markTextUnderlineCheckBox.Checked = IIf(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464193189)) = StringTable.GetString(464216013), True, False)
                    ._markHScrollBar.Value = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464193201)))
                    ._markAdjustCheckBox.Checked = IIf(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464206200)) = StringTable.GetString(464216013), True, False)

                    sirka = CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464206084)))
                    ' NumericUpDown rejects a Value above Maximum, so the maximum is raised first;
                    ' the margin is the only value here that widens its control's range instead of
                    ' failing. Example: a stored 500 with a Maximum of 100 makes both the Maximum
                    ' and the Value 500.
                    If sirka > ._markMarginUpDown.Maximum Then
                        ._markMarginUpDown.Maximum = sirka
                    End If
                    ._markMarginUpDown.Value = sirka

                    Select Case CInt(SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464206145)))
                        Case 1
                            ._markBackground3RadioButton.Checked = True
                        Case 2
                            ._markBackground2RadioButton.Checked = True
                        Case Else
                            ._markBackground1RadioButton.Checked = True
                    End Select

                    ' Each overlay field is one column holding every overlay's value joined by the
                    ' separator, and overlay a reads element a - 1. Splitting uses only the first
                    ' character of rozdelovac. A column with fewer than pocet_textu elements
                    ' raises in values(a - 1), and the inner handler then starts a new project.
                    For a As Short = 1 To pocet_textu
                        ' Every field re-reads and re-splits its whole column for each overlay,
                        ' and overlay a takes the a-th element of each.
                        values = SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192164)).ToString.Split(CChar(rozdelovac))
                        .Texty(a)._Text = values(a - 1)
                        values = SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192185)).ToString.Split(CChar(rozdelovac))
                        .Texty(a).LineHeight = CSng(values(a - 1))
                        values = SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192836)).ToString.Split(CChar(rozdelovac))
                        .Texty(a).LineWidth = CSng(values(a - 1))
                        values = SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192848)).ToString.Split(CChar(rozdelovac))
                        .Texty(a)._FontFamily = values(a - 1)
                        values = SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192865)).ToString.Split(CChar(rozdelovac))
                        .Texty(a)._FontFamilyIndex = CShort(values(a - 1))
                        values = SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192781)).ToString.Split(CChar(rozdelovac))
                        .Texty(a)._FontSize = CByte(values(a - 1))
                        values = SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192770)).ToString.Split(CChar(rozdelovac))
                        .Texty(a)._Color = Color.FromArgb(CInt(values(a - 1)))
                        values = SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192828)).ToString.Split(CChar(rozdelovac))
                        ' CBool accepts the True and False text that string concatenation produced
                        ' in SaveProject.
                        .Texty(a)._Background = CBool(values(a - 1))
                        values = SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192973)).ToString.Split(CChar(rozdelovac))
                        .Texty(a)._BackgroundColor = Color.FromArgb(CInt(values(a - 1)))
                        values = SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192985)).ToString.Split(CChar(rozdelovac))
                        .Texty(a)._BackgroundTransparency = CShort(values(a - 1))
                        values = SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192992)).ToString.Split(CChar(rozdelovac))
                        .Texty(a)._TitleInList = values(a - 1)
                        values = SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464193008)).ToString.Split(CChar(rozdelovac))
                        ' _Align comes back through its integer value, which is the text VB
                        ' concatenation wrote for the enum in SaveProject.
                        .Texty(a)._Align = CType(CInt(values(a - 1)), Form1._text_align)
                        values = SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192896)).ToString.Split(CChar(rozdelovac))
                        .Texty(a)._Transparency = CByte(values(a - 1))
                        values = SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192912)).ToString.Split(CChar(rozdelovac))
                        .Texty(a)._Bold = CBool(values(a - 1))
                        values = SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192929)).ToString.Split(CChar(rozdelovac))
                        .Texty(a)._Italic = CBool(values(a - 1))
                        values = SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192944)).ToString.Split(CChar(rozdelovac))
                        .Texty(a)._Underline = CBool(values(a - 1))
                        values = SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192604)).ToString.Split(CChar(rozdelovac))
                        .Texty(a)._StrokeOnly = CBool(values(a - 1))
                        values = SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192623)).ToString.Split(CChar(rozdelovac))
                        .Texty(a)._StrokeWidth = CShort(values(a - 1))
                        values = SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192629)).ToString.Split(CChar(rozdelovac))
                        .Texty(a)._StrokeColor = Color.FromArgb(CInt(values(a - 1)))
                        values = SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192515)).ToString.Split(CChar(rozdelovac))
                        .Texty(a)._Type = CByte(values(a - 1))
                        values = SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows(0).Item(StringTable.GetString(464192528)).ToString.Split(CChar(rozdelovac))
                        .Texty(a)._Offset = CShort(values(a - 1))
                    Next

                    ' IsLoading goes back to False only after every stored value has been applied,
                    ' and before nacti_lvTexty rebuilds the overlay list.
                    IsLoading = False
                    .nacti_lvTexty()
                End With

            Catch ex As Exception
                ' This inner handler catches failures while applying values, after the file itself
                ' was read.
                MsgBox(ResourceTable.Messages(1024), MsgBoxStyle.Exclamation)

                NewProject()

            End Try

            ' NewProject clears the path when the settings could not be applied; then nothing is
            ' added to the recent list.
            If CurrentFilePath <> String.Empty Then pridejSchranku(CurrentFilePath)
        Catch ex As Exception
            ' The outer handler covers the read itself: a missing or malformed file, or a file
            ' without the settings table or a first row.
            MessageBox.Show(CStr(ResourceTable.Messages(1024)), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            ' When the failed read left no settings table, NewProject rebuilds it through
            ' EnsureSchema.
            NewProject()

        End Try
    End Sub

    ''' <summary>
    ''' Writes every project setting of Form1 as one row into an XML file. With nic empty, the path
    ''' comes from the save dialog and also becomes CurrentFilePath; otherwise nic is the path and
    ''' CurrentFilePath is left unchanged. The text overlays are joined field by field into 22
    ''' strings, the row is built in the fixed column order of EnsureSchema, the old file is
    ''' replaced, and CurrentFilePath is added to the recent list.
    ''' </summary>
    Public Sub SaveProject(Optional ByVal nic As String = "")
        Dim cesta As String = String.Empty

        If nic = String.Empty Then
            With My.Forms.Form1
                ' The filter is ResourceTable.Messages(2200) with one StringTable substring
                ' removed, followed by a fixed StringTable suffix.
                ._saveFileDialog.Filter = ResourceTable.Messages(2200).ToString.Replace(StringTable.GetString(464223814), String.Empty) & StringTable.GetString(464194082)

                If ._saveFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                    cesta = ._saveFileDialog.FileName
                    ' Cancelling leaves cesta empty, so nothing below is written.
                    CurrentFilePath = ._saveFileDialog.FileName
                End If
            End With
        Else
            cesta = nic
        End If

        ' The table is emptied before the path is checked, so a cancelled dialog still leaves it
        ' without a row. When there is a path, clearing it keeps the table to the single row that
        ' Rows.Add puts in below.
        SettingsDataSet.Tables(StringTable.GetString(464192384)).Clear()

        If cesta <> String.Empty Then
            ' This is the same separator LoadProject splits on.
            Dim vlastniZnacka As String = StringTable.GetString(464221236)
            Dim seznam As New ArrayList

            ' There are 22 accumulators, one per overlay field, and they become polozka(17) to
            ' polozka(38).
            For b As Short = 0 To 21
                seznam.Add(String.Empty)
            Next

            With My.Forms.Form1
                ' Overlays live at Texty indexes 1 to the upper bound. After NewProject's ReDim
                ' Texty(0), the loop does not run and every field stays empty.
                For a As Short = 1 To .Texty.GetUpperBound(0)
                    ' A separator goes before each value once the field is non-empty. Example:
                    ' texts A, B and C give A, separator, B, separator, C.
                    seznam(0) &= IIf(seznam(0) <> String.Empty, vlastniZnacka, String.Empty) & .Texty(a)._Text
                    seznam(1) &= IIf(seznam(1) <> String.Empty, vlastniZnacka, String.Empty) & .Texty(a).LineHeight
                    seznam(2) &= IIf(seznam(2) <> String.Empty, vlastniZnacka, String.Empty) & .Texty(a).LineWidth
                    seznam(3) &= IIf(seznam(3) <> String.Empty, vlastniZnacka, String.Empty) & .Texty(a)._FontFamily
                    seznam(4) &= IIf(seznam(4) <> String.Empty, vlastniZnacka, String.Empty) & .Texty(a)._FontFamilyIndex
                    seznam(5) &= IIf(seznam(5) <> String.Empty, vlastniZnacka, String.Empty) & .Texty(a)._FontSize
                    ' Colours are joined as ToArgb integers, which LoadProject turns back with
                    ' Color.FromArgb.
                    seznam(6) &= IIf(seznam(6) <> String.Empty, vlastniZnacka, String.Empty) & .Texty(a)._Color.ToArgb
                    seznam(7) &= IIf(seznam(7) <> String.Empty, vlastniZnacka, String.Empty) & String.Empty
                    seznam(8) &= IIf(seznam(8) <> String.Empty, vlastniZnacka, String.Empty) & .Texty(a)._Background
                    seznam(9) &= IIf(seznam(9) <> String.Empty, vlastniZnacka, String.Empty) & .Texty(a)._BackgroundColor.ToArgb
                    seznam(10) &= IIf(seznam(10) <> String.Empty, vlastniZnacka, String.Empty) & .Texty(a)._BackgroundTransparency
                    seznam(11) &= IIf(seznam(11) <> String.Empty, vlastniZnacka, String.Empty) & .Texty(a)._TitleInList
                    seznam(12) &= IIf(seznam(12) <> String.Empty, vlastniZnacka, String.Empty) & .Texty(a)._Align
                    seznam(13) &= IIf(seznam(13) <> String.Empty, vlastniZnacka, String.Empty) & .Texty(a)._Transparency
                    seznam(14) &= IIf(seznam(14) <> String.Empty, vlastniZnacka, String.Empty) & .Texty(a)._Bold
                    seznam(15) &= IIf(seznam(15) <> String.Empty, vlastniZnacka, String.Empty) & .Texty(a)._Italic
                    seznam(16) &= IIf(seznam(16) <> String.Empty, vlastniZnacka, String.Empty) & .Texty(a)._Underline
                    seznam(17) &= IIf(seznam(17) <> String.Empty, vlastniZnacka, String.Empty) & .Texty(a)._StrokeOnly
                    seznam(18) &= IIf(seznam(18) <> String.Empty, vlastniZnacka, String.Empty) & .Texty(a)._StrokeWidth
                    seznam(19) &= IIf(seznam(19) <> String.Empty, vlastniZnacka, String.Empty) & .Texty(a)._StrokeColor.ToArgb
                    seznam(20) &= IIf(seznam(20) <> String.Empty, vlastniZnacka, String.Empty) & .Texty(a)._Type
                    seznam(21) &= IIf(seznam(21) <> String.Empty, vlastniZnacka, String.Empty) & .Texty(a)._Offset
                Next

                ' The row has 103 values, slots 0 to 102, one per column of EnsureSchema in the
                ' same order; LoadProject reads slot n back from column n.
                Dim polozka(102) As String
                polozka(0) = String.Empty
                ' The date is built from the current day, month and year with a StringTable
                ' format.
                polozka(1) = String.Format(StringTable.GetString(464206616), Date.Now.Day, Date.Now.Month, Date.Now.Year)
                polozka(2) = String.Empty
                ' The running version; LoadProject refuses a file whose stored major version is
                ' higher than its own.
                polozka(3) = Helpers.GetVersion(FolderKind.Application)
                ' Numbers assigned to the String array are turned into text here, which is why
                ' LoadProject converts each column back.
                polozka(4) = ._basicSizeComboBox.SelectedIndex
                polozka(5) = ViewMode
                polozka(6) = ._descWidthUpDown.Value
                polozka(7) = ._descHeightUpDown.Value
                polozka(8) = ._sizeProcComboBox.SelectedIndex
                polozka(9) = ._qualityComboBox.SelectedIndex
                polozka(10) = ._qualityUpDown.Value
                ' A ticked box stores one StringTable entry and an unticked one another;
                ' LoadProject checks only for the ticked entry.
                polozka(11) = IIf(._rotateCheckBox.Checked, StringTable.GetString(464216013), StringTable.GetString(464215837))
                polozka(12) = CStr(.pouzite_otoceni)
                polozka(13) = IIf(._flipCheckBox.Checked, StringTable.GetString(464216013), StringTable.GetString(464215837))
                polozka(14) = IIf(._flipHCheckBox.Checked, StringTable.GetString(464216013), StringTable.GetString(464215837))
                polozka(15) = IIf(._flipVCheckBox.Checked, StringTable.GetString(464216013), StringTable.GetString(464215837))
                'TEXTY
                polozka(16) = .Texty.GetUpperBound(0)
                polozka(17) = seznam(0)
                polozka(18) = seznam(1)
                polozka(19) = seznam(2)
                polozka(20) = seznam(3)
                polozka(21) = seznam(4)
                polozka(22) = seznam(5)
                polozka(23) = seznam(6)
                polozka(24) = seznam(7)
                polozka(25) = seznam(8)
                polozka(26) = seznam(9)
                polozka(27) = seznam(10)
                polozka(28) = seznam(11)
                polozka(29) = seznam(12)
                polozka(30) = seznam(13)
                polozka(31) = seznam(14)
                polozka(32) = seznam(15)
                polozka(33) = seznam(16)
                polozka(34) = seznam(17)
                polozka(35) = seznam(18)
                polozka(36) = seznam(19)
                polozka(37) = seznam(20)
                polozka(38) = seznam(21)
                polozka(39) = IIf(._borderCheckBox.Checked, StringTable.GetString(464216013), StringTable.GetString(464215837))
                polozka(40) = ._borderWidthUpDown.Value
                polozka(41) = ._borderInOutComboBox.SelectedIndex
                polozka(42) = IIf(._borderStretchCheckBox.Checked, StringTable.GetString(464216013), StringTable.GetString(464215837))
                polozka(43) = ._borderColorComboBox.SelectedIndex
                polozka(44) = ._borderColorButton1.BackColor.ToArgb
                polozka(45) = ._borderColorButton2.BackColor.ToArgb
                polozka(46) = IIf(._borderTransRevCheckBox.Checked, StringTable.GetString(464216013), StringTable.GetString(464215837))
                polozka(47) = ._borderTransTypeComboBox.SelectedIndex
                polozka(48) = IIf(._borderLineCheckBox.Checked, StringTable.GetString(464216013), StringTable.GetString(464215837))
                polozka(49) = ._borderLineUpDown.Value
                polozka(50) = IIf(._borderToothCheckBox.Checked, StringTable.GetString(464216013), StringTable.GetString(464215837))
                polozka(51) = ._borderToothUpDown.Value
                polozka(52) = IIf(._borderStrokeCheckBox.Checked, StringTable.GetString(464216013), StringTable.GetString(464215837))
                polozka(53) = ._borderStrokeUpDown.Value
                polozka(54) = ._borderStrokeColorButton.BackColor.ToArgb
                polozka(55) = IIf(._borderBorderCheckBox.Checked, StringTable.GetString(464216013), StringTable.GetString(464215837))
                polozka(56) = ._borderBorderUpDown.Value
                polozka(57) = ._borderBorderColorButton.BackColor.ToArgb
                polozka(58) = CStr(.pouzity_efekt)
                polozka(59) = ._effectsRUpDown.Value
                polozka(60) = ._effectsGUpDown.Value
                polozka(61) = ._effectsBUpDown.Value
                ' GetMarkKind returns 1, 2 or 3 for the checked mark button.
                polozka(62) = GetMarkKind()
                polozka(63) = CStr(.mark_align)
                polozka(64) = ._markCountComboBox.SelectedIndex
                polozka(65) = ._markTextBox.Text
                polozka(66) = ._markSizeUpDown.Value
                polozka(67) = ._markTextValueBox.Text
                polozka(68) = ._markTextComboBox.SelectedIndex
                polozka(69) = ._markTextUpDown.Value
                polozka(70) = ._markTextColorButton.BackColor.ToArgb
                polozka(71) = IIf(._markTextBoldCheckBox.Checked, StringTable.GetString(464216013), StringTable.GetString(464215837))
                polozka(72) = IIf(._markTextItalicCheckBox.Checked, StringTable.GetString(464216013), StringTable.GetString(464215837))
                polozka(73) = IIf(._markTextUnderlineCheckBox.Checked, StringTable.GetString(464216013), StringTable.GetString(464215837))
                polozka(74) = IIf(._markTransparencyUpDown.Value >= 0, ._markTransparencyUpDown.Value, StringTable.GetString(464215837))
                ' This is a three-way code for the mark background: one StringTable entry when
                ' _markBackground2RadioButton is checked, another for _markBackground1RadioButton,
                ' and the ticked-box entry otherwise. LoadProject reads column 75 back as an
                ' integer.
                polozka(75) = IIf(._markBackground2RadioButton.Checked, StringTable.GetString(464215829), IIf(._markBackground1RadioButton.Checked, StringTable.GetString(464215853), StringTable.GetString(464216013)))
                polozka(76) = ._markAngleUpDown.Value
                polozka(77) = IIf(._markAdjustCheckBox.Checked, StringTable.GetString(464216013), StringTable.GetString(464215837))
                polozka(78) = ._markMarginUpDown.Value
                polozka(79) = ._resultNameComboBox.SelectedIndex
                polozka(80) = ._fileNamePatternTextBox.Text
                polozka(81) = ._exportExtensionComboBox.SelectedIndex
                polozka(82) = ._exportColorButton.BackColor.ToArgb
                ' Int gives the mask enum's numeric value, which SetMaskType casts back on load.
                polozka(83) = CStr(Int(.pouzita_maska))
                polozka(84) = ._maskColorComboBox.SelectedIndex
                polozka(85) = ._maskColor1Button.BackColor.ToArgb
                polozka(86) = ._maskColor2Button.BackColor.ToArgb
                polozka(87) = IIf(._maskReverseColorCheckBox.Checked, StringTable.GetString(464216013), StringTable.GetString(464215837))
                polozka(88) = ._maskGradComboBox.SelectedIndex
                polozka(89) = IIf(._maskPosCheckBox.Checked, StringTable.GetString(464216013), StringTable.GetString(464215837))
                polozka(90) = ._maskPosXUpDown.Value
                polozka(91) = ._maskPosYUpDown.Value
                polozka(92) = ._maskPosProcComboBox.SelectedIndex
                polozka(93) = ._maskTransUpDown.Value
                polozka(94) = IIf(._maskInvertCheckBox.Checked, StringTable.GetString(464216013), StringTable.GetString(464215837))
                polozka(95) = MaskMode
                polozka(96) = ._maskRadius1UpDown.Value
                polozka(97) = ._maskRadius2UpDown.Value
                polozka(98) = ._maskProcComboBox.SelectedIndex
                polozka(99) = ._maskRoundRadiusUpDown.Value
                polozka(100) = ._maskRoundAUpDown.Value
                polozka(101) = ._maskRoundBUpDown.Value
                polozka(102) = ._maskRoundProcComboBox.SelectedIndex

                ' polozka is passed as the whole value list, so each slot lands in the column at
                ' the same position.
                SettingsDataSet.Tables(StringTable.GetString(464192384)).Rows.Add(polozka)
                ' The old file is removed only once the row is made, so a row that cannot be
                ' made leaves it as it was. If WriteXml then fails, nothing is left at that path.
                If IO.File.Exists(cesta) = True Then
                    IO.File.Delete(cesta)
                End If
                ' WriteXml writes only the data, not the schema; the layout is kept separately at
                ' SettingsFilePath.
                SettingsDataSet.WriteXml(cesta)
            End With

            ' CurrentFilePath is used rather than cesta, so when nic is given the recent list
            ' receives the earlier path.
            pridejSchranku(CurrentFilePath)
        End If
    End Sub

    ''' <summary>
    ''' Highlights the radio button in _rotateGroupBox whose Tag equals nazev, and records nazev in
    ''' pouzite_otoceni for SaveProject. The matching button keeps its Checked state; every other
    ''' radio button is unchecked and made transparent, and controls that are not radio buttons are
    ''' skipped.
    ''' </summary>
    Public Sub SetRotation(ByVal nazev As Form1.otoceni)
        Dim radio As New RadioButton
        For Each child As Control In My.Forms.Form1._rotateGroupBox.Controls
            If TypeOf (child) Is RadioButton Then
                radio = CType(child, RadioButton)
                If radio.Tag = nazev Then
                    radio.BackColor = My.Forms.Form1.design.colorActivated
                Else
                    radio.Checked = False
                    radio.BackColor = Color.Transparent
                End If
            End If
        Next

        ' Stored even when no button's Tag matches.
        My.Forms.Form1.pouzite_otoceni = nazev
    End Sub

    ''' <summary>
    ''' Highlights one of the three _rotateR radio buttons for view mode 0, 1 or 2, stores the mode
    ''' in ViewMode and calls the form's resizeVelikosti. Any other value, such as 3, leaves the
    ''' highlights as they were but is still stored and later saved.
    ''' </summary>
    Public Sub SetViewMode(ByVal jaky As Short)
        With My.Forms.Form1
            Select Case jaky
                Case 0
                    ._rotateR1RadioButton.BackColor = .design.colorActivated
                    ._rotateR2RadioButton.BackColor = Color.Transparent
                    ._rotateR3RadioButton.BackColor = Color.Transparent
                Case 1
                    ._rotateR1RadioButton.BackColor = Color.Transparent
                    ._rotateR2RadioButton.BackColor = .design.colorActivated
                    ._rotateR3RadioButton.BackColor = Color.Transparent
                Case 2
                    ._rotateR1RadioButton.BackColor = Color.Transparent
                    ._rotateR2RadioButton.BackColor = Color.Transparent
                    ._rotateR3RadioButton.BackColor = .design.colorActivated
            End Select

            ViewMode = jaky
        End With

        ' Runs after ViewMode is updated, for every value of jaky.
        My.Forms.Form1.resizeVelikosti()
    End Sub

    ''' <summary>
    ''' Enables or disables the three _rotateR radio buttons together and, in both cases, checks the
    ''' first one. ViewMode and the highlights are left to SetViewMode.
    ''' </summary>
    Public Sub SetPanelEnabled(ByVal povoleno As Boolean)
        With My.Forms.Form1
            ._rotateR1RadioButton.Enabled = povoleno
            ._rotateR2RadioButton.Enabled = povoleno
            ._rotateR3RadioButton.Enabled = povoleno
            ._rotateR1RadioButton.Checked = True
        End With
    End Sub

    ''' <summary>
    ''' Applies the mask kind jemyto. It stores the kind in pouzita_maska, enables the transparency
    ''' group for any kind above _nic, shows the ellipse group only for oval and the round group
    ''' only for round, and then updates the mask buttons and the mask preview. Both groups are
    ''' moved to the same spot, left 6 and top 96, and only one of them is visible at a time because
    ''' the mask has a single value.
    ''' </summary>
    Public Sub SetMaskType(ByVal jemyto As Short)
        With My.Forms.Form1
            .pouzita_maska = CType(jemyto, Form1._maska)

            If .pouzita_maska > Form1._maska._nic Then
                ._maskTransGroupBox.Enabled = True
            Else
                ._maskTransGroupBox.Enabled = False
            End If

            If .pouzita_maska = Form1._maska.oval Then
                ._ellipseGroupBox.Visible = True
                ._ellipseGroupBox.Left = 6
                ._ellipseGroupBox.Top = 96
            Else
                ._ellipseGroupBox.Visible = False
            End If

            If .pouzita_maska = Form1._maska.round Then
                ._roundGroupBox.Visible = True
                ._roundGroupBox.Left = 6
                ._roundGroupBox.Top = 96
            Else
                ._roundGroupBox.Visible = False
            End If

            ' SetMaskButtons runs after pouzita_maska is set; for _nic on a created form, it
            ' resets _maskColorComboBox to index 0.
            SetMaskButtons(.pouzita_maska)
            ._mask_prev()
        End With
    End Sub

    ''' <summary>
    ''' 0 is one mode and every other value the second; only mode 0 places _maskRadius1UpDown
    ''' beside its label and hides the second radius. The value is kept in MaskMode and saved to polozka(95).
    ''' </summary>
    Public Sub SetMaskMode(ByVal rezim As Short)

        With My.Forms.Form1

            Select Case rezim
                Case 0
                    ._maskCircleRadioButton.BackColor = .design.colorActivated
                    ._maskOvalRadioButton.BackColor = Color.Transparent

                    Helpers.PlaceBeside(._maskRadius1UpDown, ._maskRadius1Label, 0, True)
                    ._maskRadius2UpDown.Visible = False
                    ._maskRadius2Label.Visible = False

                Case Else
                    ._maskCircleRadioButton.BackColor = Color.Transparent
                    ._maskOvalRadioButton.BackColor = .design.colorActivated

                    ' The second radius is shown, and _maskRadius1UpDown keeps whatever position
                    ' it already had.
                    ._maskRadius2UpDown.Visible = True
                    ._maskRadius2Label.Visible = True

            End Select

            MaskMode = rezim

            .maska_polomery()

            ._mask_prev()
        End With
    End Sub

    ''' <summary>
    ''' Checks and highlights the radio buttons in container whose Tag equals jake, and unchecks and
    ''' clears the rest, so with no match none is left checked. The loop variable is a RadioButton,
    ''' so every child of container must be one or the cast fails. For one container, recognised by
    ''' its Name against a StringTable entry, a match also sets mark_align from the Tag and
    ''' refreshes the mark preview.
    ''' </summary>
    Public Sub SelectRadioByTag(ByVal container As Control, ByVal jake As String)
        Dim radio As RadioButton

        For Each radio In container.Controls
            If radio.Tag <> jake Then
                radio.BackColor = Color.Transparent
                radio.Checked = False
            Else
                radio.BackColor = My.Forms.Form1.design.colorActivated
                radio.Checked = True

                ' Only this container's match changes mark_align, which SaveProject writes to
                ' polozka(63).
                If container.Name = StringTable.GetString(464217592) Then
                    My.Forms.Form1.mark_align = CType(CInt(radio.Tag), Form1._text_align)
                    My.Forms.Form1._mark_prev()
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Highlights the effect button for rezim and clears the other three. The buttons live in
    ''' _effectsTabPanel under a StringTable prefix followed by 1 to 4, and rezim's value plus one
    ''' picks the name: value 0 highlights button 1 and value 3 highlights button 4. All four names
    ''' must exist, because looking up a missing name yields Nothing.
    ''' </summary>
    Public Sub SetEffectButtons(ByVal rezim As Form1.EffectType)
        For cisloefektu As Byte = 1 To 4
            If cisloefektu = CInt(rezim) + 1 Then
                My.Forms.Form1._effectsTabPanel.Controls(StringTable.GetString(464206634) & cisloefektu).BackColor = My.Forms.Form1.design.colorActivated
            Else
                My.Forms.Form1._effectsTabPanel.Controls(StringTable.GetString(464206634) & cisloefektu).BackColor = Color.Transparent
            End If
        Next
    End Sub

    ''' <summary>
    ''' Updates the mask option controls and highlights the mask button for rezim. The enable and
    ''' disable step runs only once the form has been created, while the highlight step always runs.
    ''' The mask buttons sit in _maskTabPanel under a StringTable prefix followed by 0 to 2, matched
    ''' directly to rezim's value, so value 1 highlights button 1.
    ''' </summary>
    Public Sub SetMaskButtons(ByVal rezim As Form1._maska)
        If My.Forms.Form1.Created = True Then
            If rezim = Form1._maska._nic Then
                My.Forms.Form1._maskInvertCheckBox.Enabled = False
                My.Forms.Form1._maskColorComboBox.Enabled = False
                My.Forms.Form1._maskPosGroupBox.Enabled = False

                ' Resetting to index 0 needs at least one item, because SelectedIndex 0 is out of
                ' range on an empty list.
                If My.Forms.Form1._maskColorComboBox.Items.Count > 0 Then
                    My.Forms.Form1._maskColorComboBox.SelectedIndex = 0
                End If
            Else
                My.Forms.Form1._maskInvertCheckBox.Enabled = True
                My.Forms.Form1._maskColorComboBox.Enabled = True
                My.Forms.Form1._maskPosGroupBox.Enabled = True
            End If
        End If

        For cisloefektu As Byte = 0 To 2
            If cisloefektu = CInt(rezim) Then
                My.Forms.Form1._maskTabPanel.Controls(StringTable.GetString(464206651) & cisloefektu).BackColor = My.Forms.Form1.design.colorActivated
            Else
                My.Forms.Form1._maskTabPanel.Controls(StringTable.GetString(464206651) & cisloefektu).BackColor = Color.Transparent
            End If
        Next
    End Sub

    ''' <summary>
    ''' Codes the checked mark button as 1, 2 or 3 for polozka(62). It tests _mark1RadioButton
    ''' first, then _mark2RadioButton, and returns 3 whenever neither is checked. LoadProject maps 2
    ''' and 3 back to _mark2RadioButton and _mark3RadioButton and any other value to
    ''' _mark1RadioButton, so each code comes back to the button that produced it.
    ''' </summary>
    Function GetMarkKind() As Object
        If My.Forms.Form1._mark1RadioButton.Checked = True Then
            GetMarkKind = 1
        ElseIf My.Forms.Form1._mark2RadioButton.Checked = True Then
            GetMarkKind = 2
        Else
            GetMarkKind = 3
        End If
    End Function

End Module
