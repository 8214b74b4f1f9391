' The main form's handlers that the code relies on but no other file holds.
Partial Public Class Form1

    ''' <summary>
    ''' Renames the file on disk once the label editor opened by BeginRenameSelected closes. The
    ''' label shows the name without its extension, so the old extension is kept; a name holding a
    ''' character of nepovolene_znaky is refused.
    ''' </summary>
    Private Sub OnFileRenamed(ByVal sender As Object, ByVal e As LabelEditEventArgs) Handles _imageListView.AfterLabelEdit
        If e.Label Is Nothing Then Exit Sub
        ' The item text is set below from the name actually given to the file.
        e.CancelEdit = True
        Dim item As ListViewItem = _imageListView.Items(e.Item)
        Dim name As String = e.Label.Trim
        If name = String.Empty OrElse name.IndexOfAny(nepovolene_znaky) <> -1 Then Exit Sub
        Dim extension As String = IO.Path.GetExtension(item.Name)
        If Not name.ToLower.EndsWith(extension.ToLower) Then name &= extension
        Dim path As String = IO.Path.Combine(IO.Path.GetDirectoryName(item.Name), name)
        Try
            IO.File.Move(item.Name, path)
        Catch ex As Exception
            MessageBox.Show(CStr(ResourceTable.Messages(1027)), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
        ' The custom list is rebuilt from customFiles, so its entry follows the file.
        For Each entry As String() In customFiles
            If entry(0) = item.Name Then entry(0) = path : entry(1) = name
        Next
        item.Name = path
        item.Tag = name
        item.Text = Config.FormatText(name, CaseMode._nazev)
    End Sub

    ''' <summary>
    ''' Stores the column widths and the folder shown, which HandleFormLoad reads back; the window
    ''' place is stored by Helpers (the save flag of _restoreWindow). Nothing is stored when the
    ''' load stopped half way.
    ''' </summary>
    Private Sub OnMainFormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If Helpers.IsClosing Then Exit Sub
        For column As Integer = 0 To _imageListView.Columns.Count - 1
            Config.WriteValue(_misc(3 + 2 * column), _imageListView.Columns(column).Width)
        Next
        Config.WriteValue(_misc(2), _pathStatusLabel.Text)
    End Sub

    Private Sub OnEndClick(ByVal sender As Object, ByVal e As EventArgs) Handles _programEndMenuItem.Click
        Close()
    End Sub

    Private Sub OnLanguageClick(ByVal sender As Object, ByVal e As EventArgs) Handles _languageMenuItem.Click
        Using dialog As New __language
            dialog.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Command > Sort: orders the file list by picture area, width times height, smallest first.
    ''' Thumbnails stop first, because they are built by list position.
    ''' </summary>
    Private Sub OnSortClick(ByVal sender As Object, ByVal e As EventArgs) Handles _commandSortWhMenuItem.Click
        SetThumbnailsPaused(True)
        Dim items(_imageListView.Items.Count - 1) As ListViewItem, areas(_imageListView.Items.Count - 1) As Long
        _imageListView.Items.CopyTo(items, 0)
        For index As Integer = 0 To items.Length - 1
            Try
                Using picture As Image = Image.FromFile(items(index).Name)
                    areas(index) = CLng(picture.Width) * picture.Height
                End Using
            Catch ex As Exception
                ' A file that cannot be read sorts first.
            End Try
        Next
        Array.Sort(areas, items)
        _imageListView.Items.Clear()
        _imageListView.Items.AddRange(items)
    End Sub

End Class
