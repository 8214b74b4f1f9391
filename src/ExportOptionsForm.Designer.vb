<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExportOptionsForm
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.DetailsList = New System.Windows.Forms.ListView
        Me.TokenColumn = New System.Windows.Forms.ColumnHeader
        Me.SampleColumn = New System.Windows.Forms.ColumnHeader
        Me.OkButton = New System.Windows.Forms.Button
        Me.CancelButton1 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'DetailsList
        '
        Me.DetailsList.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DetailsList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.TokenColumn, Me.SampleColumn})
        Me.DetailsList.FullRowSelect = True
        Me.DetailsList.HideSelection = False
        Me.DetailsList.Location = New System.Drawing.Point(8, 8)
        Me.DetailsList.MultiSelect = False
        Me.DetailsList.Name = "DetailsList"
        Me.DetailsList.Size = New System.Drawing.Size(344, 200)
        Me.DetailsList.View = System.Windows.Forms.View.Details
        Me.TokenColumn.Width = 150
        Me.SampleColumn.Width = 170
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OkButton.Location = New System.Drawing.Point(196, 216)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(75, 23)
        Me.OkButton.Text = "OK"
        '
        'CancelButton1
        '
        Me.CancelButton1.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CancelButton1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton1.Location = New System.Drawing.Point(277, 216)
        Me.CancelButton1.Name = "CancelButton1"
        Me.CancelButton1.Size = New System.Drawing.Size(75, 23)
        Me.CancelButton1.Text = "Cancel"
        '
        'ExportOptionsForm
        '
        Me.AcceptButton = Me.OkButton
        Me.CancelButton = Me.CancelButton1
        Me.ClientSize = New System.Drawing.Size(360, 247)
        Me.Controls.Add(Me.DetailsList)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.CancelButton1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "ExportOptionsForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents DetailsList As System.Windows.Forms.ListView
    Friend WithEvents TokenColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents SampleColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton1 As System.Windows.Forms.Button
End Class
