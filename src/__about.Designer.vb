<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class __about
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(__about))
        Me.NameLabel = New System.Windows.Forms.Label
        Me.VersionLabel = New System.Windows.Forms.Label
        Me.CopyrightLabel = New System.Windows.Forms.Label
        Me.WebsiteLink = New System.Windows.Forms.LinkLabel
        Me.ProductLink = New System.Windows.Forms.LinkLabel
        Me.OkButton = New System.Windows.Forms.Button
        Me.BackgroundPicture = New System.Windows.Forms.PictureBox
        Me.LogoPicture = New System.Windows.Forms.PictureBox
        Me.LicensedLabel = New System.Windows.Forms.Label
        Me.OrganizationLabel = New System.Windows.Forms.Label
        CType(Me.BackgroundPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LogoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NameLabel
        '
        Me.NameLabel.AutoSize = True
        Me.NameLabel.BackColor = System.Drawing.Color.White
        Me.NameLabel.Font = New System.Drawing.Font(StringTable.GetString(464214345), 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.NameLabel.Location = New System.Drawing.Point(110, 19)
        Me.NameLabel.Name = StringTable.GetString(464214354)
        Me.NameLabel.Size = New System.Drawing.Size(69, 18)
        Me.NameLabel.TabIndex = 0
        Me.NameLabel.Text = StringTable.GetString(464214354)
        '
        'VersionLabel
        '
        Me.VersionLabel.AutoSize = True
        Me.VersionLabel.BackColor = System.Drawing.Color.White
        Me.VersionLabel.Font = New System.Drawing.Font(StringTable.GetString(464214345), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.VersionLabel.Location = New System.Drawing.Point(110, 45)
        Me.VersionLabel.Name = StringTable.GetString(464214368)
        Me.VersionLabel.Size = New System.Drawing.Size(43, 16)
        Me.VersionLabel.TabIndex = 1
        Me.VersionLabel.Text = StringTable.GetString(464214368)
        '
        'CopyrightLabel
        '
        Me.CopyrightLabel.AutoSize = True
        Me.CopyrightLabel.BackColor = System.Drawing.Color.White
        Me.CopyrightLabel.Font = New System.Drawing.Font(StringTable.GetString(464214345), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.CopyrightLabel.Location = New System.Drawing.Point(110, 71)
        Me.CopyrightLabel.Name = StringTable.GetString(464214391)
        Me.CopyrightLabel.Size = New System.Drawing.Size(54, 16)
        Me.CopyrightLabel.TabIndex = 2
        Me.CopyrightLabel.Text = StringTable.GetString(464214391)
        '
        'WebsiteLink
        '
        Me.WebsiteLink.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebsiteLink.BackColor = System.Drawing.Color.Transparent
        Me.WebsiteLink.Location = New System.Drawing.Point(189, 121)
        Me.WebsiteLink.Name = StringTable.GetString(464214277)
        Me.WebsiteLink.Size = New System.Drawing.Size(169, 13)
        Me.WebsiteLink.TabIndex = 4
        Me.WebsiteLink.TabStop = True
        Me.WebsiteLink.Text = StringTable.GetString(464214277)
        Me.WebsiteLink.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ProductLink
        '
        Me.ProductLink.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProductLink.Location = New System.Drawing.Point(189, 99)
        Me.ProductLink.Name = StringTable.GetString(464214303)
        Me.ProductLink.Size = New System.Drawing.Size(169, 13)
        Me.ProductLink.TabIndex = 5
        Me.ProductLink.TabStop = True
        Me.ProductLink.Text = StringTable.GetString(464214303)
        Me.ProductLink.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OkButton.Location = New System.Drawing.Point(284, 150)
        Me.OkButton.Name = StringTable.GetString(464214318)
        Me.OkButton.Size = New System.Drawing.Size(75, 25)
        Me.OkButton.TabIndex = 0
        Me.OkButton.Text = StringTable.GetString(464214306)
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'BackgroundPicture
        '
        Me.BackgroundPicture.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.BackgroundPicture.Image = CType(resources.GetObject(StringTable.GetString(464214325)), System.Drawing.Image)
        Me.BackgroundPicture.Location = New System.Drawing.Point(0, 0)
        Me.BackgroundPicture.Name = StringTable.GetString(464214471)
        Me.BackgroundPicture.Size = New System.Drawing.Size(104, 404)
        Me.BackgroundPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.BackgroundPicture.TabIndex = 7
        Me.BackgroundPicture.TabStop = False
        '
        'LogoPicture
        '
        Me.LogoPicture.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LogoPicture.Location = New System.Drawing.Point(295, 19)
        Me.LogoPicture.Name = StringTable.GetString(464214491)
        Me.LogoPicture.Size = New System.Drawing.Size(64, 52)
        Me.LogoPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.LogoPicture.TabIndex = 8
        Me.LogoPicture.TabStop = False
        '
        'LicensedLabel
        '
        Me.LicensedLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LicensedLabel.AutoSize = True
        Me.LicensedLabel.BackColor = System.Drawing.Color.White
        Me.LicensedLabel.Font = New System.Drawing.Font(StringTable.GetString(464214509), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.LicensedLabel.Location = New System.Drawing.Point(110, 140)
        Me.LicensedLabel.Name = StringTable.GetString(464214496)
        Me.LicensedLabel.Size = New System.Drawing.Size(69, 13)
        Me.LicensedLabel.TabIndex = 9
        Me.LicensedLabel.Text = StringTable.GetString(464214496)
        '
        'OrganizationLabel
        '
        Me.OrganizationLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OrganizationLabel.AutoSize = True
        Me.OrganizationLabel.BackColor = System.Drawing.Color.White
        Me.OrganizationLabel.Font = New System.Drawing.Font(StringTable.GetString(464214509), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.OrganizationLabel.Location = New System.Drawing.Point(110, 156)
        Me.OrganizationLabel.Name = StringTable.GetString(464214514)
        Me.OrganizationLabel.Size = New System.Drawing.Size(78, 13)
        Me.OrganizationLabel.TabIndex = 10
        Me.OrganizationLabel.Text = StringTable.GetString(464214514)
        '
        '__about
        '
        Me.AcceptButton = Me.OkButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(371, 185)
        Me.Controls.Add(Me.OrganizationLabel)
        Me.Controls.Add(Me.LogoPicture)
        Me.Controls.Add(Me.WebsiteLink)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.ProductLink)
        Me.Controls.Add(Me.CopyrightLabel)
        Me.Controls.Add(Me.VersionLabel)
        Me.Controls.Add(Me.NameLabel)
        Me.Controls.Add(Me.BackgroundPicture)
        Me.Controls.Add(Me.LicensedLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringTable.GetString(464214424)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = StringTable.GetString(464214446)
        CType(Me.BackgroundPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LogoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents VersionLabel As System.Windows.Forms.Label
    Friend WithEvents CopyrightLabel As System.Windows.Forms.Label
    Friend WithEvents WebsiteLink As System.Windows.Forms.LinkLabel
    Friend WithEvents ProductLink As System.Windows.Forms.LinkLabel
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents BackgroundPicture As System.Windows.Forms.PictureBox
    Friend WithEvents LogoPicture As System.Windows.Forms.PictureBox
    Friend WithEvents LicensedLabel As System.Windows.Forms.Label
    Friend WithEvents OrganizationLabel As System.Windows.Forms.Label
End Class
