<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class _Aktivace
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
Me.components = New System.ComponentModel.Container
Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(_Aktivace))
Me.PlayButton = New System.Windows.Forms.Button
Me.NameLabel = New System.Windows.Forms.Label
Me.ExitButton = New System.Windows.Forms.Button
Me.ActivateButton = New System.Windows.Forms.Button
Me.RegistrationBox = New System.Windows.Forms.TextBox
Me.KeyLabel = New System.Windows.Forms.Label
Me.ActivationBox = New System.Windows.Forms.TextBox
Me.ActivationLabel = New System.Windows.Forms.Label
Me.WebsiteLink = New System.Windows.Forms.LinkLabel
Me.VersionLabel = New System.Windows.Forms.Label
Me.ActivateLink = New System.Windows.Forms.LinkLabel
Me.InfoLabel = New System.Windows.Forms.Label
Me.CountdownTimer = New System.Windows.Forms.Timer(Me.components)
Me.CountdownLabel = New System.Windows.Forms.Label
Me.IconBox = New System.Windows.Forms.PictureBox
Me.TitleLabel = New System.Windows.Forms.Label
Me.HeaderPanel = New System.Windows.Forms.Panel
Me.MoreInfoLabel = New System.Windows.Forms.Label
CType(Me.IconBox, System.ComponentModel.ISupportInitialize).BeginInit()
Me.HeaderPanel.SuspendLayout()
Me.SuspendLayout()
'
'PlayButton
'
Me.PlayButton.Enabled = False
Me.PlayButton.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
Me.PlayButton.Location = New System.Drawing.Point(161, 276)
Me.PlayButton.Name = "PlayButton"
Me.PlayButton.Size = New System.Drawing.Size(129, 25)
Me.PlayButton.TabIndex = 2
Me.PlayButton.Text = "PlayButton"
Me.PlayButton.UseVisualStyleBackColor = True
'
'NameLabel
'
Me.NameLabel.AutoSize = True
Me.NameLabel.Font = New System.Drawing.Font("Arial", 12.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(238, Byte))
Me.NameLabel.Location = New System.Drawing.Point(44, 13)
Me.NameLabel.Name = "NameLabel"
Me.NameLabel.Size = New System.Drawing.Size(80, 21)
Me.NameLabel.TabIndex = 2
Me.NameLabel.Text = "NameLabel"
'
'ExitButton
'
Me.ExitButton.Location = New System.Drawing.Point(12, 276)
Me.ExitButton.Name = "ExitButton"
Me.ExitButton.Size = New System.Drawing.Size(75, 25)
Me.ExitButton.TabIndex = 1
Me.ExitButton.Text = "ExitButton"
Me.ExitButton.UseVisualStyleBackColor = True
'
'ActivateButton
'
Me.ActivateButton.Enabled = False
Me.ActivateButton.Location = New System.Drawing.Point(178, 236)
Me.ActivateButton.Name = "ActivateButton"
Me.ActivateButton.Size = New System.Drawing.Size(112, 23)
Me.ActivateButton.TabIndex = 0
Me.ActivateButton.Text = "ActivateButton"
Me.ActivateButton.UseVisualStyleBackColor = True
'
'RegistrationBox
'
Me.RegistrationBox.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
Me.RegistrationBox.Location = New System.Drawing.Point(130, 184)
Me.RegistrationBox.MaxLength = 10
Me.RegistrationBox.Name = "RegistrationBox"
Me.RegistrationBox.ReadOnly = True
Me.RegistrationBox.Size = New System.Drawing.Size(160, 20)
Me.RegistrationBox.TabIndex = 8
'
'KeyLabel
'
Me.KeyLabel.AutoSize = True
Me.KeyLabel.Location = New System.Drawing.Point(16, 187)
Me.KeyLabel.Name = "KeyLabel"
Me.KeyLabel.Size = New System.Drawing.Size(39, 13)
Me.KeyLabel.TabIndex = 11
Me.KeyLabel.Text = "KeyLabel"
'
'ActivationBox
'
Me.ActivationBox.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
Me.ActivationBox.Location = New System.Drawing.Point(130, 210)
Me.ActivationBox.MaxLength = 10
Me.ActivationBox.Name = "ActivationBox"
Me.ActivationBox.Size = New System.Drawing.Size(160, 20)
Me.ActivationBox.TabIndex = 10
'
'ActivationLabel
'
Me.ActivationLabel.AutoSize = True
Me.ActivationLabel.Location = New System.Drawing.Point(16, 213)
Me.ActivationLabel.Name = "ActivationLabel"
Me.ActivationLabel.Size = New System.Drawing.Size(39, 13)
Me.ActivationLabel.TabIndex = 9
Me.ActivationLabel.Text = "ActivationLabel"
'
'WebsiteLink
'
Me.WebsiteLink.AutoSize = True
Me.WebsiteLink.BackColor = System.Drawing.Color.Transparent
Me.WebsiteLink.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
Me.WebsiteLink.Location = New System.Drawing.Point(16, 241)
Me.WebsiteLink.Name = "WebsiteLink"
Me.WebsiteLink.Size = New System.Drawing.Size(148, 13)
Me.WebsiteLink.TabIndex = 11
Me.WebsiteLink.TabStop = True
Me.WebsiteLink.Text = "https://regnow.com/PRODUCT_ID"
'
'VersionLabel
'
Me.VersionLabel.AutoSize = True
Me.VersionLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
Me.VersionLabel.Location = New System.Drawing.Point(54, 36)
Me.VersionLabel.Name = "VersionLabel"
Me.VersionLabel.Size = New System.Drawing.Size(37, 14)
Me.VersionLabel.TabIndex = 12
Me.VersionLabel.Text = "VersionLabel"
'
'ActivateLink
'
Me.ActivateLink.BackColor = System.Drawing.Color.White
Me.ActivateLink.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
Me.ActivateLink.Location = New System.Drawing.Point(0, 160)
Me.ActivateLink.Name = "ActivateLink"
Me.ActivateLink.Size = New System.Drawing.Size(301, 21)
Me.ActivateLink.TabIndex = 13
Me.ActivateLink.TabStop = True
Me.ActivateLink.Text = "ActivateLink"
Me.ActivateLink.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
'
'InfoLabel
'
Me.InfoLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
Me.InfoLabel.Location = New System.Drawing.Point(5, 66)
Me.InfoLabel.Name = "InfoLabel"
Me.InfoLabel.Size = New System.Drawing.Size(293, 45)
Me.InfoLabel.TabIndex = 14
Me.InfoLabel.Text = "InfoLabel"
Me.InfoLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
'
'CountdownTimer
'
Me.CountdownTimer.Enabled = True
Me.CountdownTimer.Interval = 1000
'
'CountdownLabel
'
Me.CountdownLabel.AutoSize = True
Me.CountdownLabel.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
Me.CountdownLabel.Location = New System.Drawing.Point(137, 279)
Me.CountdownLabel.Name = "CountdownLabel"
Me.CountdownLabel.Size = New System.Drawing.Size(17, 18)
Me.CountdownLabel.TabIndex = 15
Me.CountdownLabel.Text = "5"
'
'IconBox
'
Me.IconBox.Location = New System.Drawing.Point(6, 16)
Me.IconBox.Name = "IconBox"
Me.IconBox.Size = New System.Drawing.Size(32, 32)
Me.IconBox.TabIndex = 16
Me.IconBox.TabStop = False
'
'TitleLabel
'
Me.TitleLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
Me.TitleLabel.Location = New System.Drawing.Point(5, 112)
Me.TitleLabel.Name = "TitleLabel"
Me.TitleLabel.Size = New System.Drawing.Size(293, 18)
Me.TitleLabel.TabIndex = 17
Me.TitleLabel.Text = "TitleLabel"
Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
'
'HeaderPanel
'
Me.HeaderPanel.BackColor = System.Drawing.Color.White
Me.HeaderPanel.Controls.Add(Me.NameLabel)
Me.HeaderPanel.Controls.Add(Me.VersionLabel)
Me.HeaderPanel.Controls.Add(Me.IconBox)
Me.HeaderPanel.ForeColor = System.Drawing.Color.Black
Me.HeaderPanel.Location = New System.Drawing.Point(0, -2)
Me.HeaderPanel.Name = "HeaderPanel"
Me.HeaderPanel.Size = New System.Drawing.Size(307, 59)
Me.HeaderPanel.TabIndex = 18
'
'MoreInfoLabel
'
Me.MoreInfoLabel.BackColor = System.Drawing.Color.White
Me.MoreInfoLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
Me.MoreInfoLabel.Location = New System.Drawing.Point(0, 142)
Me.MoreInfoLabel.Name = "MoreInfoLabel"
Me.MoreInfoLabel.Size = New System.Drawing.Size(301, 18)
Me.MoreInfoLabel.TabIndex = 19
Me.MoreInfoLabel.Text = "MoreInfoLabel"
Me.MoreInfoLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
'
'_Aktivace
'
Me.AcceptButton = Me.PlayButton
Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
Me.ClientSize = New System.Drawing.Size(302, 308)
Me.Controls.Add(Me.MoreInfoLabel)
Me.Controls.Add(Me.HeaderPanel)
Me.Controls.Add(Me.TitleLabel)
Me.Controls.Add(Me.CountdownLabel)
Me.Controls.Add(Me.ActivateLink)
Me.Controls.Add(Me.ActivationBox)
Me.Controls.Add(Me.RegistrationBox)
Me.Controls.Add(Me.ActivateButton)
Me.Controls.Add(Me.ExitButton)
Me.Controls.Add(Me.PlayButton)
Me.Controls.Add(Me.WebsiteLink)
Me.Controls.Add(Me.InfoLabel)
Me.Controls.Add(Me.ActivationLabel)
Me.Controls.Add(Me.KeyLabel)
Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
Me.MaximizeBox = False
Me.Name = "_Aktivace"
Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
Me.Text = "Aktivace"
CType(Me.IconBox, System.ComponentModel.ISupportInitialize).EndInit()
Me.HeaderPanel.ResumeLayout(False)
Me.HeaderPanel.PerformLayout()
Me.ResumeLayout(False)
Me.PerformLayout()

End Sub
    Friend WithEvents PlayButton As System.Windows.Forms.Button
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents ExitButton As System.Windows.Forms.Button
    Friend WithEvents ActivateButton As System.Windows.Forms.Button
    Friend WithEvents RegistrationBox As System.Windows.Forms.TextBox
    Friend WithEvents KeyLabel As System.Windows.Forms.Label
    Friend WithEvents ActivationBox As System.Windows.Forms.TextBox
    Friend WithEvents ActivationLabel As System.Windows.Forms.Label
    Friend WithEvents WebsiteLink As System.Windows.Forms.LinkLabel
    Friend WithEvents VersionLabel As System.Windows.Forms.Label
    Friend WithEvents ActivateLink As System.Windows.Forms.LinkLabel
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents CountdownTimer As System.Windows.Forms.Timer
    Friend WithEvents CountdownLabel As System.Windows.Forms.Label
    Friend WithEvents IconBox As System.Windows.Forms.PictureBox
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents MoreInfoLabel As System.Windows.Forms.Label
End Class
