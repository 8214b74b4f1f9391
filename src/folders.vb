' Manages the user's favourite folders, which are stored as values under a per-user registry key
' named Favorites, each holding "caption|path". Load opens or creates that key and fills the list,
' putting each registry value name in its item's Tag. The add, locate, rename and delete handlers
' then write straight to the key through that Tag and set bZmeny_Pouzit_ihned. When that flag is
' set, OK and FormClosed call Form1.NactiOblibeneSlozky. The key stays open from Load until
' FormClosed, so every handler depends on Load having run first.
Imports Microsoft.Win32
Public Class folders
    ''' <summary>
    ''' Opened writable in Load and closed only in FormClosed; every edit goes through it.
    ''' </summary>
    Private favoritesKey As RegistryKey

#Region "Inicializace"

    Public Sub New()

        ' Tato metoda je vyžadována Návrháøem formuláøù systému Windows.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Zda zmìny mají být pøehrány do mìøítka
    ''' </summary>
    Dim bZmeny_Pouzit_ihned As Boolean = False

    Private Sub folders_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        favoritesKey.Close()
        ' btnOk_Click makes the same call before it sets DialogResult.
        If bZmeny_Pouzit_ihned Then My.Forms.Form1.NactiOblibeneSlozky()
    End Sub

    Private Sub folders_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        FolderList.Columns.Add(ResourceTable.Messages(9806), 120)
        FolderList.Columns.Add(ResourceTable.Messages(9805), 250)

        AddButton.Text = ResourceTable.Messages(9801) : RenameButton.Text = ResourceTable.Messages(9802) : LocateButton.Text = ResourceTable.Messages(9803) : DeleteButton.Text = ResourceTable.Messages(9804) : OkButton.Text = ResourceTable.Messages(39)

        ' The size set in the designer becomes the smallest size the user can shrink the form to.
        Text = ResourceTable.Messages(9807) : Me.Icon = My.Forms.Form1.Icon : Me.MinimumSize = Me.Size

        ' The key is opened writable because SetValue and DeleteValue are used on it later.
        favoritesKey = Registry.CurrentUser.OpenSubKey(RegistrySubKey & Application.ProductName & "\Favorites", True)
        If favoritesKey Is Nothing Then
            ' CreateSubKey's returned key is closed at once, and the key is reopened writable.
            Registry.CurrentUser.CreateSubKey(RegistrySubKey & Application.ProductName & "\Favorites").Close()
            favoritesKey = Registry.CurrentUser.OpenSubKey(RegistrySubKey & Application.ProductName & "\Favorites", True)
        End If

        Dim values() As String = favoritesKey.GetValueNames
        If values.Length > 0 Then
            Dim entry As String, parts() As String, item As ListViewItem
            For x As Short = 0 To values.Length - 1
                entry = favoritesKey.GetValue(values(x))
                ' Values that are empty or have no "|" are skipped. For example, "Docs|C:\Docs"
                ' gives caption "Docs" and path "C:\Docs"; any text after a second "|" is dropped.
                If entry = String.Empty OrElse entry.IndexOf("|") = -1 Then Continue For
                parts = entry.Split("|")
                item = New ListViewItem
                ' Tag keeps the registry value name, so later writes and deletes reach the same
                ' value.
                item.Text = parts(0) : item.ImageIndex = 0 : item.SubItems.Add(ShownPath(parts(1))) : item.Tag = values(x)
                FolderList.Items.Add(item)
            Next
            ' Both the focus and the selection of the first row happen only when at least one row
            ' was added.
            If FolderList.Items.Count > 0 Then FolderList.Focus() : FolderList.Items(0).Selected = True
            ' These two calls run only when the key already had at least one value.
            ShowPlaceholderIfEmpty()
            UpdateToolButtons()
        End If

    End Sub

#End Region

#Region "Barovka"

    Private Sub tLocate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LocateButton.Click
        If FolderList.SelectedItems.Count > 0 Then
            FolderDialog.SelectedPath = FolderList.SelectedItems(0).SubItems.Item(1).Text
            FolderDialog.Description = ResourceTable.Messages(9805) & ":"
            FolderDialog.ShowNewFolderButton = True
            If FolderDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                bZmeny_Pouzit_ihned = True  'poté prohledat novou složku
                ' The same value name is rewritten with the current caption and the new path.
                favoritesKey.SetValue(FolderList.SelectedItems(0).Tag, FolderList.SelectedItems(0).SubItems(0).Text & "|" & FolderDialog.SelectedPath)
                FolderList.SelectedItems(0).SubItems(1).Text = FolderDialog.SelectedPath
            End If
        End If
    End Sub

    Private Sub tRename_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RenameButton.Click
        If FolderList.SelectedItems.Count > 0 Then
            ' The flag is set even if the edit is later cancelled; the label is saved in
            ' lv_AfterLabelEdit.
            bZmeny_Pouzit_ihned = True
            FolderList.SelectedItems(0).BeginEdit()
        End If
    End Sub

    Private Sub lv_AfterLabelEdit(ByVal sender As Object, ByVal e As LabelEditEventArgs) Handles FolderList.AfterLabelEdit
        If Not e.CancelEdit Then
            ' An unchanged label arrives as Nothing, which VB treats as equal to String.Empty, so
            ' nothing is written.
            If Not e.Label = String.Empty Then
                bZmeny_Pouzit_ihned = True
                favoritesKey.SetValue(FolderList.Items(e.Item).Tag, e.Label & "|" & FolderList.Items(e.Item).SubItems(1).Text)
            End If
        End If
    End Sub

    Private Sub tDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteButton.Click
        If FolderList.SelectedItems.Count > 0 Then
            bZmeny_Pouzit_ihned = True
            favoritesKey.DeleteValue(FolderList.SelectedItems(0).Tag)
            FolderList.SelectedItems(0).Remove()

            ShowPlaceholderIfEmpty()
            UpdateToolButtons()
        End If
    End Sub

    ''' <summary>
    ''' The placeholder is one disabled text row in List view; tAdd_Click detects this state by
    ''' FolderList.Enabled being False.
    ''' </summary>
    Private Sub ShowPlaceholderIfEmpty()
        If FolderList.Items.Count = 0 Then
            FolderList.View = View.List
            FolderList.Items.Add(ResourceTable.Messages(9800))
            FolderList.Enabled = False
        Else
            FolderList.View = View.Details
            FolderList.Enabled = True
        End If
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OkButton.Click
        If bZmeny_Pouzit_ihned Then My.Forms.Form1.NactiOblibeneSlozky()
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    ''' <summary>
    ''' The item buttons are usable only while a row is selected.
    ''' </summary>
    Private Sub UpdateToolButtons()
        If FolderList.SelectedItems.Count = 0 Then
            LocateButton.Enabled = False : RenameButton.Enabled = False : DeleteButton.Enabled = False
        Else
            LocateButton.Enabled = True : RenameButton.Enabled = True : DeleteButton.Enabled = True
        End If
    End Sub

    Private Sub tAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AddButton.Click
        FolderDialog.SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        FolderDialog.Description = ResourceTable.Messages(9805) & ":"
        FolderDialog.ShowNewFolderButton = True
        If FolderDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            bZmeny_Pouzit_ihned = True
            ' The search for a free name starts at ValueCount and goes up. With values "1", "3":
            ' the count is 2, "3" exists so the count becomes 3, "4" is free, and the new name is
            ' "4".
            Dim iMaxvalue As Short = favoritesKey.ValueCount
            Do While favoritesKey.GetValue(CStr(iMaxvalue + 1)) IsNot Nothing
                iMaxvalue += 1
            Loop
            Dim sName As String = GetVolumeLabel(FolderDialog.SelectedPath)
            ' The numeric name becomes the value name as text; the Tag on the next line keeps the
            ' number itself.
            favoritesKey.SetValue(iMaxvalue + 1, sName & "|" & FolderDialog.SelectedPath)
            Dim item As New ListViewItem
            item.Text = sName : item.ImageIndex = 0 : item.SubItems.Add(ShownPath(FolderDialog.SelectedPath)) : item.Tag = iMaxvalue + 1
            ' A disabled list means the placeholder is showing, so it is cleared before the real
            ' row is added.
            If Not FolderList.Enabled Then
                FolderList.View = Windows.Forms.View.Details : FolderList.Items.Clear() : FolderList.Enabled = True
            End If
            FolderList.Items.Add(item)
            UpdateToolButtons()
        End If
    End Sub

#End Region

    Private Sub lv_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FolderList.SelectedIndexChanged
        UpdateToolButtons()
    End Sub

    Private Sub folders_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Centres OK. The Double result is rounded on assignment: (300 − 75) / 2 = 112.5 gives
        ' 112.
        OkButton.Left = (ClientSize.Width - OkButton.Width) / 2
    End Sub

#Region "Cesty"

    ''' <summary>The program's registry prefix, the one the main form's keys start with.</summary>
    Private ReadOnly Property RegistrySubKey As String
        Get
            Return StringTable.GetString(464212014)
        End Get
    End Property

    ''' <summary>A stored path as the list shows it; the text is written back as the path.</summary>
    Private Function ShownPath(ByVal path As String) As String
        ' Nothing becomes an empty string, so SubItems.Add gets text.
        If path Is Nothing Then Return String.Empty
        Return path
    End Function

    ''' <summary>
    ''' The caption a new favourite gets: the folder's own name, or for a drive root its volume
    ''' label (the root itself when it has none).
    ''' </summary>
    Private Function GetVolumeLabel(ByVal path As String) As String
        Dim folder As New IO.DirectoryInfo(path)
        ' A folder that is not a root returns its own name, so "C:\Users\Docs" gives "Docs".
        If folder.Parent IsNot Nothing Then Return folder.Name
        Try
            Dim drive As New IO.DriveInfo(folder.Root.FullName)
            If drive.IsReady AndAlso drive.VolumeLabel <> String.Empty Then Return drive.VolumeLabel
        Catch ex As Exception
        End Try
        ' Used when the drive is not ready, has no label or could not be read, so "D:\" gives
        ' "D:\".
        Return folder.Root.FullName
    End Function

#End Region

End Class
