''' <summary>
''' Modal prompt whose label shows the caller-set Caption, with localized button texts; each button
''' sets DialogResult, which closes the form when it is shown with ShowDialog.
''' </summary>
Public Class InputDialog
    Public Caption As String

#Region "Form | Form methods"

    ''' <summary>
    ''' Caption is read only here, so it must be assigned before the form loads.
    ''' </summary>
    Private Sub InputDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Application.ProductName
        Me.Icon = My.Forms.Form1.Icon

        Me.TitleLabel.Text = Me.Caption & ":"

        Me.CancelButton.Text = ResourceTable.Messages(47)
        Me.OkButton.Text = ResourceTable.Messages(39)


    End Sub


    Private Sub CancelButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub OkButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

#End Region

End Class
