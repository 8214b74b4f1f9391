<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class nastaveni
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
        Me.btnSave = New System.Windows.Forms.Button
        Me.chkPrevQ = New System.Windows.Forms.CheckBox
        Me.txtDest = New System.Windows.Forms.TextBox
        Me.lblDest = New System.Windows.Forms.Label
        Me.chkPrevDim = New System.Windows.Forms.CheckBox
        Me.cbDsgTool = New System.Windows.Forms.ComboBox
        Me.lblStyleAuthor = New System.Windows.Forms.Label
        Me.picStyle = New System.Windows.Forms.PictureBox
        Me.lnkStyleContact = New System.Windows.Forms.LinkLabel
        Me.grbStyle = New System.Windows.Forms.GroupBox
        Me.lnkHowCreateStyle = New System.Windows.Forms.LinkLabel
        Me.chkStyleImage = New System.Windows.Forms.CheckBox
        Me.lnkStyleHome = New System.Windows.Forms.LinkLabel
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnLang = New System.Windows.Forms.Button
        Me.lblLangTxt = New System.Windows.Forms.Label
        Me.lblLang = New System.Windows.Forms.Label
        Me.lblOptions = New System.Windows.Forms.Label
        CType(Me.picStyle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbStyle.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Location = New System.Drawing.Point(188, 330)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 5
        Me.btnSave.Text = "btnSave"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'chkPrevQ
        '
        Me.chkPrevQ.AutoSize = True
        Me.chkPrevQ.BackColor = System.Drawing.Color.Transparent
        Me.chkPrevQ.Location = New System.Drawing.Point(24, 96)
        Me.chkPrevQ.Name = "chkPrevQ"
        Me.chkPrevQ.Size = New System.Drawing.Size(74, 17)
        Me.chkPrevQ.TabIndex = 1
        Me.chkPrevQ.Text = "chkPrevQ"
        Me.chkPrevQ.UseVisualStyleBackColor = False
        '
        'txtDest
        '
        Me.txtDest.Location = New System.Drawing.Point(24, 65)
        Me.txtDest.Name = "txtDest"
        Me.txtDest.Size = New System.Drawing.Size(267, 20)
        Me.txtDest.TabIndex = 0
        '
        'lblDest
        '
        Me.lblDest.AutoSize = True
        Me.lblDest.BackColor = System.Drawing.Color.Transparent
        Me.lblDest.Location = New System.Drawing.Point(12, 49)
        Me.lblDest.Name = "lblDest"
        Me.lblDest.Size = New System.Drawing.Size(39, 13)
        Me.lblDest.TabIndex = 5
        Me.lblDest.Text = "lblDest"
        '
        'chkPrevDim
        '
        Me.chkPrevDim.AutoSize = True
        Me.chkPrevDim.BackColor = System.Drawing.Color.Transparent
        Me.chkPrevDim.Location = New System.Drawing.Point(24, 119)
        Me.chkPrevDim.Name = "chkPrevDim"
        Me.chkPrevDim.Size = New System.Drawing.Size(76, 17)
        Me.chkPrevDim.TabIndex = 2
        Me.chkPrevDim.Text = "chkPrevDim"
        Me.chkPrevDim.UseVisualStyleBackColor = False
        '
        'cbDsgTool
        '
        Me.cbDsgTool.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDsgTool.Font = New System.Drawing.Font("Franklin Gothic Medium", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.cbDsgTool.FormattingEnabled = True
        Me.cbDsgTool.Location = New System.Drawing.Point(116, 12)
        Me.cbDsgTool.Name = "cbDsgTool"
        Me.cbDsgTool.Size = New System.Drawing.Size(137, 24)
        Me.cbDsgTool.TabIndex = 0
        '
        'lblStyleAuthor
        '
        Me.lblStyleAuthor.AutoSize = True
        Me.lblStyleAuthor.BackColor = System.Drawing.SystemColors.Control
        Me.lblStyleAuthor.Location = New System.Drawing.Point(113, 40)
        Me.lblStyleAuthor.Name = "lblStyleAuthor"
        Me.lblStyleAuthor.Size = New System.Drawing.Size(71, 13)
        Me.lblStyleAuthor.TabIndex = 10
        Me.lblStyleAuthor.Text = "lblStyleAuthor"
        '
        'picStyle
        '
        Me.picStyle.Location = New System.Drawing.Point(6, 23)
        Me.picStyle.Name = "picStyle"
        Me.picStyle.Size = New System.Drawing.Size(100, 79)
        Me.picStyle.TabIndex = 11
        Me.picStyle.TabStop = False
        '
        'lnkStyleContact
        '
        Me.lnkStyleContact.AutoSize = True
        Me.lnkStyleContact.BackColor = System.Drawing.SystemColors.Control
        Me.lnkStyleContact.Location = New System.Drawing.Point(181, 40)
        Me.lnkStyleContact.Name = "lnkStyleContact"
        Me.lnkStyleContact.Size = New System.Drawing.Size(81, 13)
        Me.lnkStyleContact.TabIndex = 1
        Me.lnkStyleContact.TabStop = True
        Me.lnkStyleContact.Text = "lnkStyleContact"
        '
        'grbStyle
        '
        Me.grbStyle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grbStyle.Controls.Add(Me.lnkHowCreateStyle)
        Me.grbStyle.Controls.Add(Me.chkStyleImage)
        Me.grbStyle.Controls.Add(Me.lnkStyleHome)
        Me.grbStyle.Controls.Add(Me.picStyle)
        Me.grbStyle.Controls.Add(Me.lnkStyleContact)
        Me.grbStyle.Controls.Add(Me.cbDsgTool)
        Me.grbStyle.Controls.Add(Me.lblStyleAuthor)
        Me.grbStyle.Location = New System.Drawing.Point(12, 190)
        Me.grbStyle.Name = "grbStyle"
        Me.grbStyle.Size = New System.Drawing.Size(335, 134)
        Me.grbStyle.TabIndex = 4
        Me.grbStyle.TabStop = False
        Me.grbStyle.Text = "grbStyle"
        '
        'lnkHowCreateStyle
        '
        Me.lnkHowCreateStyle.AutoSize = True
        Me.lnkHowCreateStyle.BackColor = System.Drawing.SystemColors.Control
        Me.lnkHowCreateStyle.Location = New System.Drawing.Point(113, 72)
        Me.lnkHowCreateStyle.Name = "lnkHowCreateStyle"
        Me.lnkHowCreateStyle.Size = New System.Drawing.Size(97, 13)
        Me.lnkHowCreateStyle.TabIndex = 2
        Me.lnkHowCreateStyle.TabStop = True
        Me.lnkHowCreateStyle.Text = "lnkHowCreateStyle"
        '
        'chkStyleImage
        '
        Me.chkStyleImage.AutoSize = True
        Me.chkStyleImage.BackColor = System.Drawing.Color.Transparent
        Me.chkStyleImage.Location = New System.Drawing.Point(6, 111)
        Me.chkStyleImage.Name = "chkStyleImage"
        Me.chkStyleImage.Size = New System.Drawing.Size(96, 17)
        Me.chkStyleImage.TabIndex = 16
        Me.chkStyleImage.Text = "chkStyleImage"
        Me.chkStyleImage.UseVisualStyleBackColor = False
        '
        'lnkStyleHome
        '
        Me.lnkStyleHome.AutoSize = True
        Me.lnkStyleHome.BackColor = System.Drawing.SystemColors.Control
        Me.lnkStyleHome.Location = New System.Drawing.Point(113, 91)
        Me.lnkStyleHome.Name = "lnkStyleHome"
        Me.lnkStyleHome.Size = New System.Drawing.Size(72, 13)
        Me.lnkStyleHome.TabIndex = 3
        Me.lnkStyleHome.TabStop = True
        Me.lnkStyleHome.Text = "lnkStyleHome"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(96, 330)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnLang
        '
        Me.btnLang.Location = New System.Drawing.Point(88, 162)
        Me.btnLang.Name = "btnLang"
        Me.btnLang.Size = New System.Drawing.Size(121, 23)
        Me.btnLang.TabIndex = 3
        Me.btnLang.Text = "btnLang"
        Me.btnLang.UseVisualStyleBackColor = True
        '
        'lblLangTxt
        '
        Me.lblLangTxt.AutoSize = True
        Me.lblLangTxt.Location = New System.Drawing.Point(24, 144)
        Me.lblLangTxt.Name = "lblLangTxt"
        Me.lblLangTxt.Size = New System.Drawing.Size(56, 13)
        Me.lblLangTxt.TabIndex = 18
        Me.lblLangTxt.Text = "lblLangTxt"
        '
        'lblLang
        '
        Me.lblLang.AutoSize = True
        Me.lblLang.Font = New System.Drawing.Font("Franklin Gothic Medium", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblLang.Location = New System.Drawing.Point(85, 144)
        Me.lblLang.Name = "lblLang"
        Me.lblLang.Size = New System.Drawing.Size(48, 13)
        Me.lblLang.TabIndex = 19
        Me.lblLang.Text = "lblLang"
        '
        'lblOptions
        '
        Me.lblOptions.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblOptions.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblOptions.Location = New System.Drawing.Point(0, 0)
        Me.lblOptions.Name = "lblOptions"
        Me.lblOptions.Padding = New System.Windows.Forms.Padding(5, 8, 0, 0)
        Me.lblOptions.Size = New System.Drawing.Size(360, 37)
        Me.lblOptions.TabIndex = 20
        Me.lblOptions.Text = "lblOptions"
        '
        'nastaveni
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(359, 360)
        Me.Controls.Add(Me.lblOptions)
        Me.Controls.Add(Me.lblLang)
        Me.Controls.Add(Me.lblLangTxt)
        Me.Controls.Add(Me.btnLang)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.grbStyle)
        Me.Controls.Add(Me.chkPrevDim)
        Me.Controls.Add(Me.lblDest)
        Me.Controls.Add(Me.txtDest)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.chkPrevQ)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "nastaveni"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "nastaveni"
        CType(Me.picStyle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbStyle.ResumeLayout(False)
        Me.grbStyle.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents chkPrevQ As System.Windows.Forms.CheckBox
    Friend WithEvents txtDest As System.Windows.Forms.TextBox
    Friend WithEvents lblDest As System.Windows.Forms.Label
    Friend WithEvents chkPrevDim As System.Windows.Forms.CheckBox
    Friend WithEvents cbDsgTool As System.Windows.Forms.ComboBox
    Friend WithEvents lblStyleAuthor As System.Windows.Forms.Label
    Friend WithEvents picStyle As System.Windows.Forms.PictureBox
    Friend WithEvents lnkStyleContact As System.Windows.Forms.LinkLabel
    Friend WithEvents grbStyle As System.Windows.Forms.GroupBox
    Friend WithEvents lnkStyleHome As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkHowCreateStyle As System.Windows.Forms.LinkLabel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents chkStyleImage As System.Windows.Forms.CheckBox
    Friend WithEvents btnLang As System.Windows.Forms.Button
    Friend WithEvents lblLangTxt As System.Windows.Forms.Label
    Friend WithEvents lblLang As System.Windows.Forms.Label
    Friend WithEvents lblOptions As System.Windows.Forms.Label
End Class
