Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32

''' <summary>
''' Sources and the file list, through the program's main form: a temporary folder holds
''' a 40 x 30 picture under the first format's extension, a 30 x 40 one under the second's, a
''' text file and a sub-folder.
''' </summary>
Public Class SourcesTests
    Implements IDisposable

    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "pl-sources-" & Guid.NewGuid().ToString("N"))
    Private form As Form1
    Private first, second As String

    ' Run first by every test, on the test's own thread: My.Forms keeps one default form per thread.
    ' The form is not shown: its load stops in inicializace (a control name from hidden strings),
    ' and under Mono an exception in Load ends the application's forms.
    Private Sub Prepare()
        form = PhotoLaboratory.My.MyProject.Forms.Form1
        ' What the load gives the lists: the message texts and window handles (selection needs them).
        ResourceTable._prepare_data()
        Dim handle As IntPtr = form.Handle : handle = form.FileList.Handle : handle = form.ResultsList.Handle
        Directory.CreateDirectory(Path.Combine(folder, "sub"))
        first = Picture("a", 0, 40, 30)
        second = Picture("b", 1, 30, 40)
        File.WriteAllText(Path.Combine(folder, "c.txt"), "text")
        If form.filtr_vse Is Nothing Then
            ' The filter the load sequence builds (Form1.7), which does not run here.
            Dim prefix As String = CStr(GetType(Form1).GetMethod("_misc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, New Object() {11}))
            form.filtr_vse = String.Join(";", Enumerable.Range(0, form.ImageFormats.GetLength(0)).Select(Function(i) prefix & form.ImageFormats(i, 2)))
        End If
        form.filtr = form.filtr_vse
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
    End Sub

    Private Function Picture(ByVal name As String, ByVal format As Integer, ByVal w As Integer, ByVal h As Integer, Optional ByVal inFolder As String = Nothing) As String
        Dim file As String = Path.Combine(If(inFolder, folder), name & "." & form.ImageFormats(format, 2))
        Using bmp As New Bitmap(w, h)
            bmp.Save(file, Imaging.ImageFormat.Png)
        End Using
        Return file
    End Function

    Private Sub Run(ByVal method As String, ParamArray args() As Object)
        GetType(Form1).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(form, args)
    End Sub

    Private Sub Click(ByVal handler As String, Optional ByVal sender As Object = Nothing)
        Run(handler, sender, EventArgs.Empty)
    End Sub

    ''' <summary>Hands the next modal window the program opens (a dialog or message box) to act.</summary>
    Private Shared Function WhenModal(ByVal act As Action(Of Form)) As Timer
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim box As Form = Nothing
                               For Each f As Form In Application.OpenForms
                                   If f.Modal AndAlso f.Visible AndAlso Not TypeOf f Is Form1 Then box = f
                               Next
                               If box Is Nothing Then Return
                               t.Stop()
                               act(box)
                           End Sub
        t.Start()
        Return t
    End Function

    ' Application.ProductName as the program's own code sees it (under the test host it names the
    ' calling assembly).
    Private Shared Function Product() As String
        Dim attributes() As Object = GetType(Form1).Assembly.GetCustomAttributes(GetType(AssemblyProductAttribute), False)
        If attributes.Length > 0 Then Return CType(attributes(0), AssemblyProductAttribute).Product
        Return GetType(Form1).Assembly.GetName().Name
    End Function

    Private Function Listed() As List(Of String)
        Dim names As New List(Of String)
        For Each item As ListViewItem In form.FileList.Items
            names.Add(item.Name)
        Next
        Return names
    End Function

    Private Function Edges(ByVal name As String) As Integer()
        Dim state As Object = GetType(Form1).GetField("_currentState", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)
        Return CType(state.GetType().GetField(name).GetValue(state), Integer())
    End Function

    Private Sub Focus(ByVal index As Integer)
        form.FileList.SelectedItems.Clear()
        form.FileList.Items(index).Focused = True
        form.FileList.Items(index).Selected = True
    End Sub

    <Fact>
    Public Sub ChosenDriveListsItsSubFoldersAndImageFiles()
        Prepare()
        Dim drive As New ToolStripMenuItem With {.Tag = folder}
        Click("OnDriveItemClick", drive)

        Assert.Equal(New String() {"..", "sub"}, form.ResultsList.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())
        Assert.Equal(New String() {first, second}, Listed().ToArray())
        Dim item As ListViewItem = form.FileList.Items(0)
        Assert.Equal("a", item.Text)
        Assert.Equal(form.ImageFormats(0, 2).ToUpper, item.SubItems(1).Text)
        Assert.Equal(first, item.SubItems(3).Text)
        Assert.Equal(folder & Path.DirectorySeparatorChar, form.StatusMessage.Text)
        Assert.EndsWith("2", form.TimeStatus.Text)
    End Sub

    <Fact>
    Public Sub SubFolderOpensAndRefreshShowsNewFiles()
        Prepare()
        Dim inner As String = Picture("d", 0, 10, 10, Path.Combine(folder, "sub"))
        form.Nacti(folder, LoadMode3.None)
        form.ResultsList.Items(1).Focused = True
        Click("OnItemActivated")
        Assert.Equal(New String() {inner}, Listed().ToArray())

        form.Nacti("..", LoadMode3.None)
        Assert.Equal(2, form.FileList.Items.Count)
        Dim added As String = Picture("e", 1, 10, 10)
        Click("OnNewListClick")
        Assert.Contains(added, Listed())
    End Sub

    <Fact>
    Public Sub FilterDialogLimitsTheListToTheCheckedFormats()
        Prepare()
        form.Nacti(folder, LoadMode3.None)
        Using t As Timer = WhenModal(Sub(box)
                                         Dim dialog As FilterDialog = DirectCast(box, FilterDialog)
                                         For Each check As CheckBox In dialog.grbFilter.Controls
                                             check.Checked = (check.Text = form.ImageFormats(0, 2))
                                         Next
                                         dialog.btnOk.PerformClick()
                                     End Sub)
            Click("ShowFilterDialog")
        End Using
        Assert.Equal(New String() {first}, Listed().ToArray())

        Click("ApplyFilter")
        Assert.Equal(2, form.FileList.Items.Count)
    End Sub

    <Fact>
    Public Sub ThumbnailsBuildOnePerTickAndStop()
        Prepare()
        form.Nacti(folder, LoadMode3.None)
        Assert.True(form.AutoSaveTimer.Enabled)
        Click("OnThumbnailTimerTick")
        Assert.True(form.ThumbnailImages.Images.ContainsKey(form.FileList.Items(0).ImageKey))
        Assert.NotEqual(form.FileList.Items(0).ImageKey, form.FileList.Items(1).ImageKey)

        Click("OnEnableOptions")
        Assert.False(form.AutoSaveTimer.Enabled)
    End Sub

    <Fact>
    Public Sub SelectAllAndInvertChangeTheSelectionAndItsStatus()
        Prepare()
        form.Nacti(folder, LoadMode3.None)
        Dim none As String = form.GetLabel02.Text
        Click("OnSelectAllClick")
        Assert.Equal(2, form.FileList.SelectedItems.Count)
        Assert.NotEqual(none, form.GetLabel02.Text)
        Click("OnInvertSelectionClick")
        Assert.Equal(0, form.FileList.SelectedItems.Count)
        Assert.Equal(none, form.GetLabel02.Text)
    End Sub

    <Fact>
    Public Sub PreviewShowsTheFocusedFileAndStepsToTheNext()
        Prepare()
        form.Nacti(folder, LoadMode3.None)
        Focus(0)
        form.SHOWimgPrev()
        Assert.NotNull(form.PreviewPicture.Image)
        Assert.Equal(New Integer() {40, 30}, Edges("RightEdges"))

        Click("OnNextClick")
        Assert.Equal(1, form.FileList.FocusedItem.Index)
        Assert.Equal(New Integer() {30, 40}, Edges("RightEdges"))
        Assert.Equal(New Integer() {form.PreviewPicture.Image.Width, form.PreviewPicture.Image.Height}, Edges("LeftEdges"))
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheSelectedFileFromDiskAndList()
        Prepare()
        form.Nacti(folder, LoadMode3.None)
        Focus(0)
        Using t As Timer = WhenModal(Sub(box) box.DialogResult = DialogResult.Yes)
            Click("OnDeleteClick")
        End Using
        Assert.False(File.Exists(first))
        Assert.Equal(New String() {second}, Listed().ToArray())
    End Sub

    <Fact>
    Public Sub CustomSelectionShowsItsFilesRemovesSomeAndGivesBackTheFolder()
        Prepare()
        form.Nacti(folder, LoadMode3.None)
        ' The entries _pridej_soubor keeps: {full path, name, time stamp, extension}.
        Dim custom As ArrayList = CType(GetType(Form1).GetField("customFiles", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form), ArrayList)
        custom.Clear()
        custom.Add(New String() {first, Path.GetFileName(first), "20240102030405", form.ImageFormats(0, 2).ToUpper})
        custom.Add(New String() {second, Path.GetFileName(second), "20240102030405", form.ImageFormats(1, 2).ToUpper})
        Click("OnSourceButtonClick", form.GetToolButton02)
        Assert.False(form.ResultsList.Enabled)
        Assert.Equal(New String() {first, second}, Listed().ToArray())

        Focus(0)
        Using t As Timer = WhenModal(Sub(box) box.DialogResult = DialogResult.Yes)
            Click("OnRemoveFilesClick")
        End Using
        Assert.Equal(New String() {second}, Listed().ToArray())
        Assert.True(File.Exists(first))

        Click("OnSourceButtonClick", form.GetToolButton01)
        Assert.True(form.ResultsList.Enabled)
        Assert.Equal(New String() {first, second}, Listed().ToArray())
        custom.Clear()
    End Sub

    <Fact>
    Public Sub CurrentFolderIsStoredAsAFavourite()
        Prepare()
        Dim key As String = StringTable.GetString(464212014) & Product() & StringTable.GetString(464221222)
        form.Nacti(folder, LoadMode3.None)
        ' Where the separator's text keeps the menu from reading the entry back, its message is closed.
        Using t As Timer = WhenModal(Sub(box) box.Close())
            Click("OnSaveFavoriteClicked")
        End Using
        Dim expected As String = StringTable.GetString(464221236) & folder & Path.DirectorySeparatorChar
        Dim stored As String
        Using rk As RegistryKey = Registry.CurrentUser.OpenSubKey(key, True)
            stored = rk.GetValueNames().FirstOrDefault(Function(n) String.Concat(rk.GetValue(n)).EndsWith(expected))
            If stored IsNot Nothing Then rk.DeleteValue(stored)
        End Using
        Assert.NotNull(stored)
    End Sub

    <Fact>
    Public Sub FavouritesDialogDeletesAStoredFolder()
        Prepare()
        Dim key As String = StringTable.GetString(464212014) & Product() & "\Favorites"
        Dim name As String = Guid.NewGuid().ToString("N")
        Using rk As RegistryKey = Registry.CurrentUser.CreateSubKey(key)
            rk.SetValue(name, "Photos|" & folder)
        End Using
        Dim shown As New List(Of String)
        Using t As Timer = WhenModal(Sub(box)
                                         Dim dialog As folders = DirectCast(box, folders)
                                         For Each item As ListViewItem In dialog.FolderList.Items
                                             shown.Add(item.Text & "|" & item.SubItems(1).Text)
                                             item.Selected = CStr(item.Tag) = name
                                         Next
                                         dialog.DeleteButton.PerformClick()
                                         dialog.OkButton.PerformClick()
                                     End Sub)
            Click("OnShowFoldersClick")
        End Using
        Assert.Contains("Photos|" & folder, shown)
        Using rk As RegistryKey = Registry.CurrentUser.OpenSubKey(key)
            Assert.Null(rk.GetValue(name))
        End Using
    End Sub
End Class
