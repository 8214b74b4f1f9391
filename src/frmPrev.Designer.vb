<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrev
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrev))
        Me.ts = New System.Windows.Forms.ToolStrip
        Me.tSave = New System.Windows.Forms.ToolStripButton
        Me.tClose = New System.Windows.Forms.ToolStripButton
        Me.ts.SuspendLayout()
        Me.SuspendLayout()
        '
        'ts
        '
        Me.ts.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ts.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tSave, Me.tClose})
        Me.ts.Location = New System.Drawing.Point(0, 0)
        Me.ts.Name = "ts"
        Me.ts.Size = New System.Drawing.Size(538, 25)
        Me.ts.TabIndex = 0
        Me.ts.Text = "ToolStrip1"
        '
        'tSave
        '
        Me.tSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tSave.Image = CType(resources.GetObject("tSave.Image"), System.Drawing.Image)
        Me.tSave.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tSave.Name = "tSave"
        Me.tSave.Size = New System.Drawing.Size(23, 22)
        Me.tSave.Text = "tSave"
        '
        'tClose
        '
        Me.tClose.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tClose.Image = CType(resources.GetObject("tClose.Image"), System.Drawing.Image)
        Me.tClose.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tClose.Name = "tClose"
        Me.tClose.Size = New System.Drawing.Size(23, 22)
        '
        'frmPrev
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(538, 324)
        Me.Controls.Add(Me.ts)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmPrev"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmPrev"
        Me.ts.ResumeLayout(False)
        Me.ts.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ts As System.Windows.Forms.ToolStrip
    Friend WithEvents tSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tClose As System.Windows.Forms.ToolStripButton
End Class
