Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Zdroje - nacteni slozky"
    ''' <summary>
    ''' Lists a folder: its sub-folders go into _folderListView ("..", the way up, first) and its files
    ''' of the program's formats (ImageFormats column 2) that the filter lets through into the file
    ''' list, with the columns the list shows (name, type, date, path) and the full path as the
    ''' item's Name. An empty folder means the folder listed now; a name from the folder list is
    ''' taken inside it. Texty (a new filter) reads the files only. In a custom selection an empty
    ''' folder only drops the files gone from disk, and a folder given returns to the local folder.
    ''' </summary>
    Friend Sub Nacti(ByVal folder As String, ByVal mode As ListingMode)
        Try
            If folder Is Nothing Then folder = String.Empty
            If folder <> String.Empty Then
                If folder = ".." Then
                    Dim parent As IO.DirectoryInfo = New IO.DirectoryInfo(CurrentFolder).Parent
                    If parent Is Nothing Then folder = CurrentFolder Else folder = parent.FullName
                Else
                    folder = IO.Path.Combine(CurrentFolder, folder)
                End If
            End If

            If _folderSelectionToolStripButton.Checked Then
                If folder = String.Empty Then
                    For i As Integer = _imageListView.Items.Count - 1 To 0 Step -1
                        If Not IO.File.Exists(_imageListView.Items(i).Name) Then _imageListView.Items.RemoveAt(i) : f_dat.RemoveAt(i)
                    Next
                    For i As Integer = customFiles.Count - 1 To 0 Step -1
                        If Not IO.File.Exists(CStr(customFiles(i)(0))) Then customFiles.RemoveAt(i)
                    Next
                    ShowListCounts()
                Else
                    CurrentFolder = Helpers.AddBackslash(IO.Path.GetFullPath(folder))
                    My.Application.SourceMode = 0
                    _slozka_mistni_vlastni(True)
                End If
                Exit Sub
            End If

            SetBusyState(True)
            ' The folder becomes the current one only once it has been read.
            If folder = String.Empty Then folder = CurrentFolder Else folder = Helpers.AddBackslash(IO.Path.GetFullPath(folder))
            Dim dir As New IO.DirectoryInfo(folder)

            If mode <> ListingMode.Texty Then
                Dim folders() As IO.DirectoryInfo = dir.GetDirectories()
                Array.Sort(folders, Function(a As IO.DirectoryInfo, b As IO.DirectoryInfo) String.Compare(a.Name, b.Name, StringComparison.CurrentCultureIgnoreCase))
                _folderListView.BeginUpdate()
                _folderListView.Items.Clear()
                _folderListView.Items.Add("..")
                For Each d As IO.DirectoryInfo In folders
                    If (d.Attributes And IO.FileAttributes.Hidden) = 0 Then _folderListView.Items.Add(d.Name).Name = d.FullName
                Next
                _folderListView.EndUpdate()
            End If

            ' The formats the filter lets through: FilterDialog writes "файлы" & ext joined by "|",
            ' the load sequence _misc(11) & ext joined by ";"; an empty filter passes every format.
            Dim tokens() As String = If(filtr, String.Empty).Split(New Char() {";"c, "|"c}, StringSplitOptions.RemoveEmptyEntries)
            Dim formats As New List(Of String)
            For i As Integer = 0 To ImageFormats.GetUpperBound(0)
                Dim ext As String = ImageFormats(i, 2).ToLower
                If tokens.Length = 0 OrElse Array.IndexOf(tokens, _misc(11) & ext) <> -1 OrElse Array.IndexOf(tokens, "файлы" & ext) <> -1 Then formats.Add(ext)
            Next

            Dim files() As IO.FileInfo = dir.GetFiles()
            CurrentFolder = folder
            Array.Sort(files, Function(a As IO.FileInfo, b As IO.FileInfo) String.Compare(a.Name, b.Name, StringComparison.CurrentCultureIgnoreCase))
            _thumbTimer.Enabled = False
            _imageListView.BeginUpdate()
            _imageListView.Items.Clear()
            f_dat.Clear()
            For Each file As IO.FileInfo In files
                If file.Extension.Length < 2 OrElse Not formats.Contains(file.Extension.Substring(1).ToLower) Then Continue For
                Dim stamp As String = GetFileTimestamp(file)
                Dim itm As ListViewItem = _imageListView.Items.Add(Config.FormatText(file.Name, CaseMode._nazev))
                itm.Tag = file.Name
                itm.Name = file.FullName
                itm.SubItems.Add(Config.FormatText(file.Name, CaseMode._tip))
                itm.SubItems.Add(Config.FormatDate(stamp))
                itm.SubItems.Add(file.FullName)
                itm.ToolTipText = Config.FormatText(file.Extension.ToUpper.Substring(1), file.Name, stamp)
                f_dat.Add(stamp)
            Next
            _imageListView.EndUpdate()

            _pathStatusLabel.Text = CurrentFolder
            ShowListCounts()
            SetBusyState(False)
            If _imageListView.Items.Count > 0 Then createThumbs()
        Catch ex As Exception
            SetBusyState(False)
            MessageBox.Show(CStr(ResourceTable.Messages(1027)), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        ' The selection timer runs again after a reload, as the load leaves it (the local folder
        ' button stops it first).
        _selectionTimer.Enabled = True
    End Sub

    ' The folder count (the ".." row is not counted), the file count in the status bar and the
    ' "n of m" selection label.
    Private Sub ShowListCounts()
        If _folderListView.Enabled AndAlso _folderListView.Items.Count > 0 Then _folderCountLabel.Text = Config.FormatCount(_folderListView.Items.Count - 1, String.Empty)
        _fileCountStatusLabel.Text = StringTable.GetString(464194432) & CStr(_imageListView.Items.Count)
        RefreshStatus(StatusMode.Normal)
    End Sub

    ''' <summary>The file's last write time as stored with the list (Config.FormatDate shows it).</summary>
    Private Function GetFileTimestamp(ByVal file As IO.FileInfo) As String
        Return file.LastWriteTime.ToString("yyyyMMddHHmmss", Globalization.CultureInfo.InvariantCulture)
    End Function
#End Region

#Region "Nahledy"
    ''' <summary>
    ''' Starts the background thumbnails from the first item: the image lists are emptied, every
    ''' item shows the default picture, and _thumbTimer builds one thumbnail per tick.
    ''' </summary>
    Private Sub createThumbs()
        _thumbTimer.Enabled = False
        PageIndex = 0
        _smallIconList.Images.Clear()
        _largeIconList.Images.Clear()
        _smallIconList.Images.Add(StringTable.GetString(464194492), Icons.DefaultThumbnail)
        _largeIconList.Images.Add(StringTable.GetString(464194492), Icons.DefaultThumbnail)
        For Each itm As ListViewItem In _imageListView.Items
            itm.ImageKey = StringTable.GetString(464194492)
        Next
        SetThumbnailsPaused(False)
    End Sub

    ''' <summary>GetThumbnailImage never stops early.</summary>
    Private Function ludva() As Boolean
        Return False
    End Function

    ' The file, time stamp and box size of the picture SHOWimgPrev shows now.
    Private _previewShown As String

    ''' <summary>
    ''' Shows the focused file in _previewPictureBox, fitted to the box, keeps its size in RightEdges
    ''' and the preview's in LeftEdges, and redraws the preview of the active tab.
    ''' </summary>
    Public Sub SHOWimgPrev()
        Dim itm As ListViewItem = _imageListView.FocusedItem
        If itm Is Nothing AndAlso _imageListView.SelectedItems.Count > 0 Then itm = _imageListView.SelectedItems(0)
        If itm Is Nothing Then Exit Sub
        ' Drawn again only for another picture, a changed file or a resized box (the selection
        ' timer asks on every tick).
        Dim shown As String = itm.Name & "|" & IO.File.GetLastWriteTimeUtc(itm.Name).Ticks & "|" & _previewPictureBox.Size.ToString()
        If shown = _previewShown Then Exit Sub
        _previewShown = shown
        Try
            ' Read through a stream, so the file stays free for rotating, renaming and deleting.
            Using stream As New IO.FileStream(itm.Name, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite), source As Image = Image.FromStream(stream)
                Dim size() As Integer = Config.FitSize(source.Width, source.Height, _previewPictureBox.Width, _previewPictureBox.Height, source.HorizontalResolution, source.VerticalResolution, False)
                Dim preview As New Bitmap(size(0), size(1))
                Using g As Graphics = Graphics.FromImage(preview)
                    g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                    g.DrawImage(source, 0, 0, size(0), size(1))
                End Using
                Dim old As Image = _previewPictureBox.Image
                _previewPictureBox.Image = preview
                If old IsNot Nothing Then old.Dispose()
                _currentState.RightEdges = New Integer() {source.Width, source.Height}
                _currentState.LeftEdges = New Integer() {size(0), size(1)}
                _currentState.Scale = CSng(size(0) / source.Width)
            End Using
        Catch ex As Exception
            _previewPictureBox.Image = Nothing
            _currentState.RightEdges = New Integer() {0, 0}
            _currentState.LeftEdges = New Integer() {0, 0}
        End Try
        UpdateScaleFactor(Me, EventArgs.Empty)
        RefreshActiveTab()
    End Sub
#End Region

    ''' <summary>
    ''' Opens the focused file with the program the system has for it, as a link is opened (on
    ''' Unix the desktop's opener, since Mono would try to run the file itself).
    ''' </summary>
    Private Sub OpenFocusedFile()
        If _imageListView.FocusedItem Is Nothing Then Exit Sub
        Try
            Helpers.OpenLink(Helpers.LinkAction.Open, _imageListView.FocusedItem.Name)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
End Class
