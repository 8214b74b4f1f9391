' The placeholder picker OpenInsertDialog opens: the tokens of the program's snippet table, each
' with what it gives for the first image. OK (or a double click) returns the selected row.
Public Class ExportOptionsForm

    Private Sub ExportOptionsForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        DetailsList.Items.Clear()
        For Each token As String In My.Forms.Form1.PlaceholderTokens()
            DetailsList.Items.Add(New ListViewItem(New String() {token, Config.Compose(token, 0, Nothing, False)}))
        Next
        If DetailsList.Items.Count > 0 Then DetailsList.Items(0).Selected = True
    End Sub

    Private Sub DetailsList_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles DetailsList.DoubleClick
        If DetailsList.SelectedItems.Count > 0 Then DialogResult = DialogResult.OK
    End Sub

End Class
