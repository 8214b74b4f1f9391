<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class folders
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(folders))
        Me.FolderList = New System.Windows.Forms.ListView()
        Me.FolderImages = New System.Windows.Forms.ImageList(Me.components)
        Me.OkButton = New System.Windows.Forms.Button()
        Me.ToolBar = New System.Windows.Forms.ToolStrip()
        Me.AddButton = New System.Windows.Forms.ToolStripButton()
        Me.Separator = New System.Windows.Forms.ToolStripSeparator()
        Me.LocateButton = New System.Windows.Forms.ToolStripButton()
        Me.RenameButton = New System.Windows.Forms.ToolStripButton()
        Me.DeleteButton = New System.Windows.Forms.ToolStripButton()
        Me.FolderDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.ToolBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'FolderList
        '
        Me.FolderList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FolderList.FullRowSelect = True
        Me.FolderList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.FolderList.HideSelection = False
        Me.FolderList.LabelEdit = True
        Me.FolderList.LargeImageList = Me.FolderImages
        Me.FolderList.Location = New System.Drawing.Point(12, 12)
        Me.FolderList.MultiSelect = False
        Me.FolderList.Name = "lv"
        Me.FolderList.Size = New System.Drawing.Size(277, 130)
        Me.FolderList.SmallImageList = Me.FolderImages
        Me.FolderList.TabIndex = 0
        Me.FolderList.UseCompatibleStateImageBehavior = False
        Me.FolderList.View = System.Windows.Forms.View.Details
        '
        'FolderImages
        '
        Me.FolderImages.ImageStream = CType(resources.GetObject("im.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.FolderImages.TransparentColor = System.Drawing.Color.Transparent
        Me.FolderImages.Images.SetKeyName(0, "folder.ico")
        '
        'OkButton
        '
        Me.OkButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.OkButton.Location = New System.Drawing.Point(102, 149)
        Me.OkButton.Name = "btnOk"
        Me.OkButton.Size = New System.Drawing.Size(93, 25)
        Me.OkButton.TabIndex = 2
        Me.OkButton.Text = "btnOk"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'ToolBar
        '
        Me.ToolBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolBar.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddButton, Me.Separator, Me.LocateButton, Me.RenameButton, Me.DeleteButton})
        Me.ToolBar.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.ToolBar.Location = New System.Drawing.Point(289, 12)
        Me.ToolBar.Name = "t"
        Me.ToolBar.Size = New System.Drawing.Size(24, 100)
        Me.ToolBar.TabIndex = 1
        Me.ToolBar.Text = "ToolStrip1"
        '
        'AddButton
        '
        Me.AddButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddButton.Image = CType(resources.GetObject("tAdd.Image"), System.Drawing.Image)
        Me.AddButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AddButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddButton.Name = "tAdd"
        Me.AddButton.Size = New System.Drawing.Size(22, 20)
        '
        'Separator
        '
        Me.Separator.Name = "ToolStripSeparator1"
        Me.Separator.Size = New System.Drawing.Size(22, 6)
        '
        'LocateButton
        '
        Me.LocateButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.LocateButton.Image = CType(resources.GetObject("tLocate.Image"), System.Drawing.Image)
        Me.LocateButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.LocateButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.LocateButton.Name = "tLocate"
        Me.LocateButton.Size = New System.Drawing.Size(22, 20)
        Me.LocateButton.Text = "Umístnit"
        '
        'RenameButton
        '
        Me.RenameButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RenameButton.Image = CType(resources.GetObject("tRename.Image"), System.Drawing.Image)
        Me.RenameButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.RenameButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RenameButton.Name = "tRename"
        Me.RenameButton.Size = New System.Drawing.Size(22, 20)
        '
        'DeleteButton
        '
        Me.DeleteButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DeleteButton.Image = CType(resources.GetObject("tDelete.Image"), System.Drawing.Image)
        Me.DeleteButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.DeleteButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DeleteButton.Name = "tDelete"
        Me.DeleteButton.Size = New System.Drawing.Size(22, 20)
        '
        'folders
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(321, 182)
        Me.Controls.Add(Me.ToolBar)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.FolderList)
        Me.Name = "folders"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "folders"
        Me.ToolBar.ResumeLayout(False)
        Me.ToolBar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FolderList As System.Windows.Forms.ListView
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents FolderImages As System.Windows.Forms.ImageList
    Friend WithEvents ToolBar As System.Windows.Forms.ToolStrip
    Friend WithEvents LocateButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents RenameButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeleteButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents FolderDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents AddButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents Separator As System.Windows.Forms.ToolStripSeparator
End Class
