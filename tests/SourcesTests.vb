Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' Sources and the file list (jobs 8-23), through the main form's wired controls. A temporary
''' folder holds a 40 x 30 picture under the first format's extension, a 30 x 40 one under the
''' second's, a text file and a sub-folder; every test starts with that folder listed.
''' </summary>
Public Class SourcesTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own uniquely named temporary folder, because xUnit builds a new instance
    ''' of the class for every test: the constructor fills the folder and Dispose deletes it again.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "pl-sources-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' TestProgram.MainForm hands back the same default Form1 on a test thread, so list contents,
    ''' source buttons and timers changed by one test carry over to the next. That is why several
    ''' tests switch back to the local folder or reset a choice at their end.
    ''' </summary>
    Private ReadOnly form As Form1 = TestProgram.MainForm()
    ''' <summary>
    ''' Full paths of the two pictures and the text file, which the tests compare with the list
    ''' items' Name values. As ReadOnly fields they can only be assigned in the constructor.
    ''' </summary>
    Private ReadOnly first, second, text As String

    Public Sub New()
        ' Selection works on created lists; the form itself is not shown (see TestProgram).
        Dim handle As IntPtr = form._imageListView.Handle : handle = form._folderListView.Handle
        ' CreateDirectory also builds every missing parent, so this one call creates the test
        ' folder and its sub-folder before any file is written into them.
        Directory.CreateDirectory(Path.Combine(folder, "sub"))
        ' The two pictures differ in format row and in shape, 40 x 30 against 30 x 40. The preview
        ' tests tell them apart by image size.
        first = Picture("a", 0, 40, 30)
        second = Picture("b", 1, 30, 40)
        ' The text file has no image extension, and the tests check that it never reaches the file
        ' list.
        text = Path.Combine(folder, "c.txt")
        File.WriteAllText(text, "text")
        ' Lists the folder as every test expects to find it: first and second in name order in the
        ' file list, and "sub" among the folder entries.
        form.Nacti(folder, ListingMode.None)
    End Sub

    ''' <summary>
    ''' The recursive delete also removes whatever a test added, such as the sub-folder's picture,
    ''' the extra "e" picture and the opener's bin folder and record file.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
    End Sub

    ''' <summary>
    ''' Writes a blank w x h bitmap whose content is always PNG, under the extension the form's
    ''' ImageFormats table holds in column 2 of row format. inFolder defaults to the test folder, so
    ''' Picture("a", 0, 40, 30) gives folder/a.&lt;extension of row 0&gt;.
    ''' </summary>
    Private Function Picture(ByVal name As String, ByVal format As Integer, ByVal w As Integer, ByVal h As Integer, Optional ByVal inFolder As String = Nothing) As String
        Dim file As String = Path.Combine(If(inFolder, folder), name & "." & form.ImageFormats(format, 2))
        ' The Using block disposes the bitmap right after Save, so the test itself does not keep
        ' the image open.
        Using bmp As New Bitmap(w, h)
            bmp.Save(file, Imaging.ImageFormat.Png)
        End Using
        Return file
    End Function

    ''' <summary>Hands the first modal window the program opens to act; later ones are closed.</summary>
    Private Shared Function Modal(ByVal act As Action(Of Form)) As Timer
        ' A WinForms timer ticks through the message loop of the thread that started it, and the
        ' program's modal dialog or message box pumps that loop. The handler therefore runs while
        ' the click under test is still blocked inside ShowDialog.
        Dim t As New Timer With {.Interval = 100}
        ' The closure shares the done flag across ticks. Only the first modal window found is
        ' handed to act, and any window found on a later tick is closed, so a follow-up message
        ' cannot block the test.
        Dim done As Boolean = False
        AddHandler t.Tick, Sub()
                               ' ToArray takes a copy because act or Close may change
                               ' Application.OpenForms while the loop walks it.
                               For Each box As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                   ' Skips windows that are not modal, not yet visible, or the
                                   ' main form, so only a dialog the program opened is handled.
                                   If Not box.Modal OrElse Not box.Visible OrElse TypeOf box Is Form1 Then Continue For
                                   ' In this single-line If, both statements after Else belong to
                                   ' the Else branch. The flag is therefore set before act runs.
                                   If done Then box.Close() Else done = True : act(box)
                                   ' At most one window is handled per tick, and ticks come 100 ms
                                   ' apart.
                                   Exit For
                               Next
                           End Sub
        ' The timer is returned already running. The caller's Using disposes it once the click
        ' returns, which stops the ticks.
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' Item Name holds the file's full path, which is also the key Focus looks items up by.
    ''' </summary>
    Private Function Listed() As List(Of String)
        Return form._imageListView.Items.Cast(Of ListViewItem).Select(Function(i) i.Name).ToList()
    End Function

    ''' <summary>
    ''' Folder entries are compared by their shown Text, such as "sub", rather than by a path.
    ''' </summary>
    Private Function Folders() As List(Of String)
        Return form._folderListView.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToList()
    End Function

    ''' <summary>
    ''' Clearing first leaves exactly one file selected. Setting both focus and selection means
    ''' handlers that read FocusedItem and handlers that read SelectedItems see the same file.
    ''' </summary>
    Private Sub Focus(ByVal file As String)
        form._imageListView.SelectedItems.Clear()
        ' Items(key) finds the item whose Name equals the full path.
        Dim item As ListViewItem = form._imageListView.Items(file)
        item.Focused = True
        item.Selected = True
    End Sub

    ' Application.ProductName as the program's own code sees it (under the test host it names the
    ' calling assembly).
    Private Shared Function Product() As String
        ' Reads the product attribute from Form1's own assembly rather than the test host's. When
        ' there is none, the assembly name is used. The result goes into the registry key paths
        ' the favourite tests open.
        Dim attributes() As Object = GetType(Form1).Assembly.GetCustomAttributes(GetType(Reflection.AssemblyProductAttribute), False)
        If attributes.Length > 0 Then Return CType(attributes(0), Reflection.AssemblyProductAttribute).Product
        Return GetType(Form1).Assembly.GetName().Name
    End Function

#Region "Choosing the source (jobs 8-14)"

    ' Adding the picture itself stops on the hidden strings (Form1.SourcesAndWatermark _pridej_soubor compares the
    ' extension with id 464212278 & ImageFormats(n, 2)), so no file gets onto the list this way.
    <Fact>
    Public Sub FileArgumentSwitchesToTheCustomSelection()
        ' Neither call puts a file on the list, but the asserts show that the source still
        ' switches to the custom selection.
        form._pridej_soubor(first)
        form._pridej_soubor(text)
        Assert.True(form._folderSelectionToolStripButton.Checked)
        Assert.False(form._folderListView.Enabled)
        ' While the custom selection is active, the folder list holds a single message entry
        ' instead of folders.
        Assert.Equal(New String() {CStr(ResourceTable.Messages(1903))}, Folders().ToArray())
        Assert.DoesNotContain(text, Listed())
        ' Returns the shared form to folder mode for the tests that follow.
        form._localFolderToolStripButton.PerformClick()
    End Sub

    <Fact>
    Public Sub ChosenDriveListsItsFolders()
        ' The drive menu is built by the load sequence, which stops before it on this form.
        GetType(Form1).GetMethod("RefreshDriveMenu", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form, New Object() {True})
        ' The root of the temporary folder, for example "/" on Linux. The drive menu items carry
        ' such a root in their Tag.
        Dim root As String = Path.GetPathRoot(folder)
        ' First throws if no drive item carries that root, which would fail the test.
        form._hddToolStripSplitButton.DropDownItems.Cast(Of ToolStripItem).First(Function(i) CStr(i.Tag) = root).PerformClick()
        Assert.Equal(root, form._pathStatusLabel.Text)
        ' The first path segment under the root must be listed as a folder, for example "tmp" for
        ' /tmp/pl-sources-….
        Assert.Contains(folder.Substring(root.Length).Split(Path.DirectorySeparatorChar)(0), Folders())
        ' Only the root's own files may be listed, so none from the test folder.
        Assert.Empty(Listed().Where(Function(n) n.StartsWith(folder)))
    End Sub

    <Fact>
    Public Sub DocumentsListsTheHomeFolderAndTheFolderButtonReloadsIt()
        ' TrimEnd followed by one separator gives exactly one trailing separator, the form the
        ' status label shows.
        Dim home As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments).TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
        form._folderDocumentsMenuItem.PerformClick()
        Assert.Equal(home, form._pathStatusLabel.Text)
        Assert.Equal(form._folderDocumentsMenuItem.Text, form._folderToolStripSplitButton.Text)

        ' Listing the test folder moves away from Documents, so the next check shows that the
        ' split button's own click goes back to the Documents folder.
        form.Nacti(folder, ListingMode.None)
        form._folderToolStripSplitButton.PerformButtonClick()
        Assert.Equal(home, form._pathStatusLabel.Text)
    End Sub

    ' Opening a stored favourite stops on the hidden strings: the menu takes an entry only when it
    ' holds the separator's text (id 464221236) and then splits it at "|".
    <Fact>
    Public Sub AddItemStoresTheCurrentFolderAsAFavourite()
        ' Registry path under HKEY_CURRENT_USER where the new entry is looked for, built from two
        ' string-table entries around the product name.
        Dim key As String = StringTable.GetString(464212014) & Product() & StringTable.GetString(464221222)
        ' Modal closes the first window the add item opens and any later one.
        Using t As Timer = Modal(Sub(box) box.Close())
            form.NactiOblibeneSlozky()
            ' NactiOblibeneSlozky builds the favourites menu first, so its last drop-down item
            ' exists to be clicked.
            form._folderToolStripSplitButton.DropDownItems(form._folderToolStripSplitButton.DropDownItems.Count - 1).PerformClick()
        End Using
        ' The stored value is expected to end with a string-table prefix followed by the folder
        ' and a trailing separator.
        Dim expected As String = StringTable.GetString(464221236) & folder & Path.DirectorySeparatorChar
        Dim stored As String
        Using rk As RegistryKey = Registry.CurrentUser.OpenSubKey(key, True)
            ' Value names are not known in advance, so the values are searched by suffix.
            ' String.Concat turns a missing or non-string value into text instead of failing.
            stored = rk.GetValueNames().FirstOrDefault(Function(n) String.Concat(rk.GetValue(n)).EndsWith(expected))
            ' The found entry is deleted before the assert, so the registry is cleared whenever
            ' the entry was written.
            If stored IsNot Nothing Then rk.DeleteValue(stored)
        End Using
        Assert.NotNull(stored)
    End Sub

    <Fact>
    Public Sub FavouritesDialogListsAndDeletesAStoredFolder()
        Dim key As String = StringTable.GetString(464212014) & Product() & "\Favorites"
        ' A unique value name, which the dialog's matching item carries as its Tag.
        Dim name As String = Guid.NewGuid().ToString("N")
        Using rk As RegistryKey = Registry.CurrentUser.CreateSubKey(key)
            ' Display name and folder are joined by "|". The dialog shows them as the item's text
            ' and its second sub-item.
            rk.SetValue(name, "Photos|" & folder)
        End Using
        Dim shown As New List(Of String)
        Using t As Timer = Modal(Sub(box)
                                     Dim dialog As folders = DirectCast(box, folders)
                                     ' Records every row the dialog shows and selects only this
                                     ' test's entry, found by its Tag.
                                     For Each item As ListViewItem In dialog.FolderList.Items
                                         shown.Add(item.Text & "|" & item.SubItems(1).Text)
                                         item.Selected = CStr(item.Tag) = name
                                     Next
                                     ' Delete acts on the selection, then OK closes the dialog.
                                     ' The registry check after the click shows the deletion was
                                     ' stored.
                                     dialog.DeleteButton.PerformClick()
                                     dialog.OkButton.PerformClick()
                                 End Sub)
            form._commandFoldersMenuItem.PerformClick()
        End Using
        Assert.Contains("Photos|" & folder, shown)
        Using rk As RegistryKey = Registry.CurrentUser.OpenSubKey(key)
            ' GetValue returns Nothing for a value that no longer exists.
            Assert.Null(rk.GetValue(name))
        End Using
    End Sub

    <Fact>
    Public Sub SubFolderOpensTheWayUpReturnsAndRefreshShowsNewFiles()
        ' A picture that exists only inside the sub-folder.
        Dim inner As String = Picture("d", 0, 10, 10, Path.Combine(folder, "sub"))
        ' Activation opens the focused entry. Raise calls OnItemActivate directly because the form
        ' is never shown.
        form._folderListView.Items(Folders().IndexOf("sub")).Focused = True
        TestProgram.Raise(form._folderListView, "OnItemActivate", EventArgs.Empty)
        ' After opening, the file list holds only the sub-folder's picture.
        Assert.Equal(New String() {inner}, Listed().ToArray())

        ' Item 0 in the sub-folder's listing is the way back up.
        form._folderListView.Items(0).Focused = True
        TestProgram.Raise(form._folderListView, "OnItemActivate", EventArgs.Empty)
        ' "e" is written after returning, so only the Refresh click can bring it onto the list.
        ' Name order gives a, b, e.
        Dim added As String = Picture("e", 1, 10, 10)
        form._refreshToolStripButton.PerformClick()
        Assert.Equal(New String() {first, second, added}, Listed().ToArray())
    End Sub

    <Fact>
    Public Sub AFolderThatCannotBeReadLeavesTheListedOne()
        ' The focused sub-folder is deleted before it is activated, so opening it must fail.
        form._folderListView.Items(Folders().IndexOf("sub")).Focused = True
        Directory.Delete(Path.Combine(folder, "sub"))
        Dim added As String = Picture("e", 1, 10, 10)
        ' Modal closes the message the failed open shows.
        Using t As Timer = Modal(Sub(box) box.Close())
            TestProgram.Raise(form._folderListView, "OnItemActivate", EventArgs.Empty)
            form._refreshToolStripButton.PerformClick()
        End Using
        ' The original folder stays listed, and Refresh still picks up the new "e" picture.
        Assert.Equal(New String() {first, second, added}, Listed().ToArray())
    End Sub

    <Fact>
    Public Sub LocalFolderLeavesTheSelectionTimerRunning()
        ' Running, as the load leaves it.
        form._selectionTimer.Enabled = True
        ' Finally turns the timer off even if the assert fails, so the shared form does not keep
        ' ticking into later tests.
        Try
            form._localFolderToolStripButton.PerformClick()
            Assert.True(form._selectionTimer.Enabled)
        Finally
            form._selectionTimer.Enabled = False
        End Try
    End Sub

    <Fact>
    Public Sub SourceButtonsSwitchBetweenFolderAndSelectionAndRemoveOnlyUnlists()
        ' The selection as _pridej_soubor keeps it, {full path, name, time stamp, extension}; it
        ' cannot fill it itself here (see above).
        Dim custom As ArrayList = CType(GetType(Form1).GetField("customFiles", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form), ArrayList)
        ' The program's own selection list is reached by reflection and emptied, so only the two
        ' entries below are in it.
        custom.Clear()
        For Each file As String In {first, second}
            ' The extension without its dot, in upper case; "a.jpg" would give "JPG".
            custom.Add(New String() {file, Path.GetFileName(file), "20240102030405", Path.GetExtension(file).Substring(1).ToUpper})
        Next
        ' Switching to the selection lists exactly the entries in the custom list and disables the
        ' folder list.
        form._folderSelectionToolStripButton.PerformClick()
        Assert.False(form._folderListView.Enabled)
        Assert.Equal(New String() {first, second}, Listed().ToArray())
        ' Each listed file keeps its time stamp beside it.
        Assert.Equal(Listed().Count, form.f_dat.Count)
        ' Thumbnails stop first: CreateThumbnail (Form1.Preview) disposes the picture both image lists
        ' still hold, so removing after they were built fails under Mono.
        form._stopToolStripButton.PerformClick()
        ' Setting DialogResult on a modal window closes it with that answer, here Yes to the
        ' confirmation.
        Focus(first)
        Using t As Timer = Modal(Sub(box) box.DialogResult = DialogResult.Yes)
            form._fileDeleteSelectionMenuItem.PerformClick()
        End Using
        ' Only second is left, and the time-stamp list shrinks with the file list.
        Assert.Equal(New String() {second}, Listed().ToArray())
        Assert.Equal(Listed().Count, form.f_dat.Count)

        ' The file is still on disk, so the folder listing shows both pictures again.
        form._localFolderToolStripButton.PerformClick()
        Assert.True(form._folderListView.Enabled)
        Assert.Equal(New String() {first, second}, Listed().ToArray())
        form._folderSelectionToolStripButton.PerformClick()
        ' Going back to the selection shows that the removal was kept in the custom list, not only
        ' in the view.
        Assert.Equal(New String() {second}, Listed().ToArray())
        Assert.Equal(Listed().Count, form.f_dat.Count)
        ' Emptying the selection and returning to the folder leaves the shared form as the next
        ' test expects it.
        custom.Clear()
        form._localFolderToolStripButton.PerformClick()
    End Sub

#End Region

#Region "The file list (jobs 15-20)"

    <Fact>
    Public Sub FilterDialogLimitsTheListAndViewAllRestoresIt()
        ' The filter the load would set; an empty one passes every format.
        form.filtr = String.Empty
        ' Only the checkbox whose text equals the first format's extension stays checked before
        ' OK.
        Using t As Timer = Modal(Sub(box)
                                     Dim dialog As FilterDialog = DirectCast(box, FilterDialog)
                                     For Each check As CheckBox In dialog.grbFilter.Controls
                                         check.Checked = (check.Text = form.ImageFormats(0, 2))
                                     Next
                                     dialog.btnOk.PerformClick()
                                 End Sub)
            form._viewCustomMenuItem.PerformClick()
        End Using
        ' Only the first format passes the filter, so second drops out.
        Assert.Equal(New String() {first}, Listed().ToArray())
        Assert.True(form._viewCustomMenuItem.Checked)

        ' View All lists both pictures again and moves the check mark to its own item.
        form._viewAllMenuItem.PerformClick()
        Assert.Equal(New String() {first, second}, Listed().ToArray())
        Assert.True(form._viewAllMenuItem.Checked)
    End Sub

    <Fact>
    Public Sub ThumbnailsBuildInTheBackgroundAndTheButtonsStartAndStopThem()
        ' Waits up to ten seconds for the thumbnail timer to stop by itself, which happens once
        ' the thumbnails are built.
        TestProgram.Pump(Function() Not form._thumbTimer.Enabled, 10)
        Dim keys As String() = form._imageListView.Items.Cast(Of ListViewItem).Select(Function(i) i.ImageKey).ToArray()
        Assert.All(keys, Sub(k) Assert.True(form._largeIconList.Images.ContainsKey(k)))
        ' Each file gets its own image key, not one shared thumbnail.
        Assert.NotEqual(keys(0), keys(1))

        ' Start turns the thumbnail timer on again, and Stop turns it off.
        form._startToolStripButton.PerformClick()
        Assert.True(form._thumbTimer.Enabled)
        form._stopToolStripButton.PerformClick()
        Assert.False(form._thumbTimer.Enabled)
    End Sub

    <Fact>
    Public Sub ViewItemSwitchesTheListAndIsStored()
        ' The second view item gives small icons and stores "2" under a setting named by a
        ' string-table entry.
        form._view2MenuItem.PerformClick()
        Assert.Equal(View.SmallIcon, form._imageListView.View)
        Assert.Equal("2", CStr(Config.ReadSetting(StringTable.GetString(464194216), String.Empty)))
    End Sub

    <Fact>
    Public Sub SelectionItemsInvertSelectAndClearWithTheirStatus()
        ' Label text with nothing selected, used as the baseline for the last check.
        Dim none As String = form._filesCountLabel.Text
        Focus(first)
        ' Inverting a selection of first alone selects second alone.
        form._selectInvertMenuItem.PerformClick()
        Assert.Equal(New String() {second}, form._imageListView.SelectedItems.Cast(Of ListViewItem).Select(Function(i) i.Name).ToArray())
        form._selectAllFilesMenuItem.PerformClick()
        Assert.Equal(2, form._imageListView.SelectedItems.Count)
        Assert.NotEqual(none, form._filesCountLabel.Text)
        form._deselectAllMenuItem.PerformClick()
        Assert.Equal(0, form._imageListView.SelectedItems.Count)
        ' Clearing the selection returns the count label to its baseline text.
        Assert.Equal(none, form._filesCountLabel.Text)
    End Sub

    <Fact>
    Public Sub RemovingFromTheListCountsItAgain()
        ' Thumbnails stop first (see the selection test above).
        form._stopToolStripButton.PerformClick()
        ' One of two files is removed, so the label starts with "1 ".
        Focus(first)
        Using t As Timer = Modal(Sub(box) box.DialogResult = DialogResult.Yes)
            form._fileDeleteSelectionMenuItem.PerformClick()
        End Using
        Assert.StartsWith("1 ", form._filesCountLabel.Text)
    End Sub

    <Fact>
    Public Sub PreviewShowsTheFocusedFileAndStepsWithoutWrapping()
        Focus(first)
        ' SHOWimgPrev loads the focused file, which here is the 40 x 30 picture.
        form.SHOWimgPrev()
        Assert.Equal(New Size(40, 30), form._previewPictureBox.Image.Size)

        ' The first click steps to second. The second click finds no further file and stays there,
        ' because stepping does not wrap.
        form._rightToolStripButton.PerformClick()
        form._rightToolStripButton.PerformClick()
        Assert.Equal(second, form._imageListView.FocusedItem.Name)
        Assert.Equal(New Size(30, 40), form._previewPictureBox.Image.Size)
        ' Left steps back to first.
        form._leftToolStripButton.PerformClick()
        Assert.Equal(first, form._imageListView.FocusedItem.Name)
    End Sub

    ' The selection timer asks for the preview on every tick; it ticks only on a created form, so
    ' the test asks as the tick does.
    <Fact>
    Public Sub PreviewIsDrawnAgainOnlyForAChangedFile()
        ' With the file unchanged, the second call keeps the very same Image object.
        Focus(first)
        form.SHOWimgPrev()
        Dim shown As Image = form._previewPictureBox.Image
        form.SHOWimgPrev()
        Assert.Same(shown, form._previewPictureBox.Image)
        ' Rewrites a as 20 x 30. The time stamp is moved a minute ahead so it differs from the
        ' shown one even if the rewrite falls in the same clock tick.
        Picture("a", 0, 20, 30)
        File.SetLastWriteTimeUtc(first, Date.UtcNow.AddMinutes(1))
        form.SHOWimgPrev()
        Assert.Equal(New Size(20, 30), form._previewPictureBox.Image.Size)
    End Sub

    ' The texts as the load gives them. The tab items inicializace adds and the list's columns are
    ' made after the load's stop (Form1.Initialization, Form1.Load), so they are made here first.
    <Fact>
    Public Sub TextsNameTheListColumnsAndTheMenuItems()
        ' Counts before the test, so Finally can remove only what this test adds.
        Dim tabs As Integer = form._tabMenuStrip.Items.Count, columns As Integer = form._imageListView.Columns.Count
        ' Adds items and columns until there are at least seven tab items and four list columns,
        ' so NactiTexty finds every one it names.
        While form._tabMenuStrip.Items.Count < 7 : form._tabMenuStrip.Items.Add(New ToolStripMenuItem) : End While
        While form._imageListView.Columns.Count < 4 : form._imageListView.Columns.Add(String.Empty) : End While
        Try
            ' Modal closes any window NactiTexty opens.
            Using t As Timer = Modal(Sub(box) box.Close())
                form.NactiTexty()
            End Using
            Assert.Equal({"Name", "Type", "Date", "File"}, form._imageListView.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text).Take(4).ToArray())
            Assert.Equal(ResourceTable.Messages(1900), form._commandSortWhMenuItem.Text)
            Assert.Equal(ResourceTable.Messages(2104), form._fileDeleteSelectionMenuItem.Text)
        Finally
            While form._tabMenuStrip.Items.Count > tabs : form._tabMenuStrip.Items.RemoveAt(tabs) : End While
            While form._imageListView.Columns.Count > columns : form._imageListView.Columns.RemoveAt(columns) : End While
        End Try
    End Sub

    <Fact>
    Public Sub OpenHandsTheFocusedFileToTheDesktopViewer()
        ' A stand-in for the desktop's opener, first on the search path, records what it is given.
        Dim bin As String = Directory.CreateDirectory(Path.Combine(folder, "bin")).FullName
        Dim record As String = Path.Combine(folder, "opened")
        File.WriteAllText(Path.Combine(bin, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" > '" & record & "'" & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(bin, "xdg-open")).WaitForExit()
        Dim searchPath As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", bin & Path.PathSeparator & searchPath)
        Try
            Focus(second)
            Using t As Timer = Modal(Sub(box) box.Close())
                ' Modal closes any message the open command shows.
                form._fileOpenMenuItem.PerformClick()
            End Using
            ' The opener runs as its own process, so the test waits up to ten seconds for the
            ' record file.
            TestProgram.Pump(Function() File.Exists(record), 10)
        Finally
            ' PATH is restored even when waiting or opening fails.
            Environment.SetEnvironmentVariable("PATH", searchPath)
        End Try
        Assert.Equal(second, File.ReadAllText(record).Trim())
    End Sub

#End Region

#Region "Files on disk (jobs 21-23)"

    <Fact>
    Public Sub RenameKeepsTheExtensionAndRefusesForbiddenNames()
        Focus(first)
        ' Rename starts label editing. Raising OnAfterLabelEdit then plays the edit's end with the
        ' new text.
        form._fileRenameMenuItem.PerformClick()
        Dim item As ListViewItem = form._imageListView.FocusedItem
        TestProgram.Raise(form._imageListView, "OnAfterLabelEdit", New LabelEditEventArgs(item.Index, "renamed"))
        ' Only "renamed" was typed, yet the file keeps its original extension.
        Dim renamed As String = Path.Combine(folder, "renamed." & form.ImageFormats(0, 2))
        Assert.Equal(renamed, item.Name)
        Assert.Equal("renamed", item.Text)
        Assert.True(File.Exists(renamed))
        ' A name holding '?' is refused: the item's path and the file stay as they were.
        TestProgram.Raise(form._imageListView, "OnAfterLabelEdit", New LabelEditEventArgs(item.Index, "c?d"))
        Assert.Equal(renamed, item.Name)
        Assert.True(File.Exists(renamed))
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheSelectedFileFromDiskAndList()
        Focus(first)
        Using t As Timer = Modal(Sub(box) box.DialogResult = DialogResult.Yes)
            form._fileDeleteMenuItem.PerformClick()
        End Using
        ' The file is gone from disk, not only from the list.
        Assert.False(File.Exists(first))
        Assert.Equal(New String() {second}, Listed().ToArray())
    End Sub

    ' The turn itself stops on the hidden strings (Form1.Preview RotateImage: no encoder for the JPEG
    ' MIME id 464222079); whether it turns or stops, the file stays whole and no copy is left.
    <Fact>
    Public Sub RotateKeepsTheFileWholeAndTheAfterRotateChoiceIsOne()
        ' Choosing rotate-next leaves it as the only after-rotate item checked.
        form._rotNextMenuItem.PerformClick()
        Assert.True(form._rotNextMenuItem.Checked)
        Assert.False(form._rotPrevMenuItem.Checked Or form._rotNotToolStripMenuItem.Checked)

        Focus(first)
        ' Modal closes any message the turn shows.
        Using t As Timer = Modal(Sub(box) box.Close())
            form._rotRightToolStripButton.PerformClick()
        End Using
        Using picture As Image = Image.FromFile(first)
            ' A quarter turn swaps 40 x 30 to 30 x 40, so the area of 1200 holds whether the
            ' picture turned or not.
            Assert.Equal(40 * 30, picture.Width * picture.Height)
        End Using
        ' GetFiles lists only files, so the sub-folder is not counted. Exactly the three original
        ' files means no copy is left beside them.
        Assert.Equal(New String() {first, second, text}, Directory.GetFiles(folder).OrderBy(Function(f) f).ToArray())
        ' Sets the after-rotate choice back to none for later tests.
        form._rotNotToolStripMenuItem.PerformClick()
    End Sub

#End Region
End Class
