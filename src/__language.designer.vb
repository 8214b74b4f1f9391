<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class __language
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
        Me.SaveButton = New System.Windows.Forms.Button
        Me.LanguageLabel = New System.Windows.Forms.Label
        Me.LanguageCombo = New System.Windows.Forms.ComboBox
        Me.TranslationLabel = New System.Windows.Forms.Label
        Me.TranslationLink = New System.Windows.Forms.LinkLabel
        Me.TranslateLink = New System.Windows.Forms.LinkLabel
        Me.VersionLabel = New System.Windows.Forms.Label
        Me.MoreLanguagesLink = New System.Windows.Forms.LinkLabel
        Me.SuspendLayout()
        '
        'SaveButton
        '
        Me.SaveButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SaveButton.Location = New System.Drawing.Point(104, 183)
        Me.SaveButton.Name = "btnSave"
        Me.SaveButton.Size = New System.Drawing.Size(116, 23)
        Me.SaveButton.TabIndex = 1
        Me.SaveButton.Text = "btnSave"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'LanguageLabel
        '
        Me.LanguageLabel.BackColor = System.Drawing.Color.Transparent
        Me.LanguageLabel.Location = New System.Drawing.Point(8, 32)
        Me.LanguageLabel.Name = "lblLang"
        Me.LanguageLabel.Size = New System.Drawing.Size(102, 18)
        Me.LanguageLabel.TabIndex = 2
        Me.LanguageLabel.Text = "lblLang"
        Me.LanguageLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LanguageCombo
        '
        Me.LanguageCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LanguageCombo.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.LanguageCombo.FormattingEnabled = True
        Me.LanguageCombo.Location = New System.Drawing.Point(116, 29)
        Me.LanguageCombo.Name = "cbLang"
        Me.LanguageCombo.Size = New System.Drawing.Size(187, 24)
        Me.LanguageCombo.TabIndex = 3
        '
        'TranslationLabel
        '
        Me.TranslationLabel.BackColor = System.Drawing.Color.Transparent
        Me.TranslationLabel.Location = New System.Drawing.Point(-4, 63)
        Me.TranslationLabel.Name = "lblLngTrans"
        Me.TranslationLabel.Size = New System.Drawing.Size(114, 21)
        Me.TranslationLabel.TabIndex = 4
        Me.TranslationLabel.Text = "lblLngTrans"
        Me.TranslationLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TranslationLink
        '
        Me.TranslationLink.BackColor = System.Drawing.Color.Transparent
        Me.TranslationLink.LinkArea = New System.Windows.Forms.LinkArea(0, 11)
        Me.TranslationLink.Location = New System.Drawing.Point(113, 63)
        Me.TranslationLink.Name = "lnkLngTrans"
        Me.TranslationLink.Size = New System.Drawing.Size(190, 21)
        Me.TranslationLink.TabIndex = 5
        Me.TranslationLink.TabStop = True
        Me.TranslationLink.Text = "lnkLngTrans"
        '
        'TranslateLink
        '
        Me.TranslateLink.BackColor = System.Drawing.Color.White
        Me.TranslateLink.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TranslateLink.Location = New System.Drawing.Point(3, 110)
        Me.TranslateLink.Margin = New System.Windows.Forms.Padding(0)
        Me.TranslateLink.Name = "lnkTranslate"
        Me.TranslateLink.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.TranslateLink.Size = New System.Drawing.Size(315, 38)
        Me.TranslateLink.TabIndex = 6
        Me.TranslateLink.TabStop = True
        Me.TranslateLink.Text = "lnkTranslate"
        Me.TranslateLink.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'VersionLabel
        '
        Me.VersionLabel.BackColor = System.Drawing.Color.Transparent
        Me.VersionLabel.Location = New System.Drawing.Point(-1, 84)
        Me.VersionLabel.Name = "lblVer"
        Me.VersionLabel.Size = New System.Drawing.Size(304, 20)
        Me.VersionLabel.TabIndex = 7
        Me.VersionLabel.Text = "lblVer"
        Me.VersionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MoreLanguagesLink
        '
        Me.MoreLanguagesLink.BackColor = System.Drawing.Color.Transparent
        Me.MoreLanguagesLink.LinkArea = New System.Windows.Forms.LinkArea(0, 11)
        Me.MoreLanguagesLink.Location = New System.Drawing.Point(2, 3)
        Me.MoreLanguagesLink.Name = "lnkMoreLang"
        Me.MoreLanguagesLink.Size = New System.Drawing.Size(312, 21)
        Me.MoreLanguagesLink.TabIndex = 8
        Me.MoreLanguagesLink.TabStop = True
        Me.MoreLanguagesLink.Text = "lnkMoreLang"
        Me.MoreLanguagesLink.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '__language
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(315, 214)
        Me.Controls.Add(Me.MoreLanguagesLink)
        Me.Controls.Add(Me.VersionLabel)
        Me.Controls.Add(Me.TranslateLink)
        Me.Controls.Add(Me.TranslationLink)
        Me.Controls.Add(Me.TranslationLabel)
        Me.Controls.Add(Me.LanguageCombo)
        Me.Controls.Add(Me.LanguageLabel)
        Me.Controls.Add(Me.SaveButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "__language"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Language"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents LanguageLabel As System.Windows.Forms.Label
    Friend WithEvents LanguageCombo As System.Windows.Forms.ComboBox
    Friend WithEvents TranslationLabel As System.Windows.Forms.Label
    Friend WithEvents TranslationLink As System.Windows.Forms.LinkLabel
    Friend WithEvents TranslateLink As System.Windows.Forms.LinkLabel
    Friend WithEvents VersionLabel As System.Windows.Forms.Label
    Friend WithEvents MoreLanguagesLink As System.Windows.Forms.LinkLabel
End Class
