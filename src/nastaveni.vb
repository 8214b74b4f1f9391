Public Class nastaveni
    ' The names this dialog was written against, pointed at the helper, config and language
    ' services (AppConfig, PaintHandlers, Helpers, Config, ResourceTable).
    Private MainForm As Form1 = My.Forms.Form1
    Private designToolsList As List(Of String()) = PaintHandlers.StyleList()
    Private styleDir As String = PaintHandlers.StyleFolder
    Private SavePazz As String = AppConfig.SubfolderValueName
    Private PrevDimen As String = ResourceTable.Messages(1154)
    Private StyleIma As String = ResourceTable.Messages(1099)
    Private aLANG As Func(Of Integer, Object) = Function(i) ResourceTable.Languages.Item(i)
    Private resizeLabel As Action(Of Control, Control, Integer, Boolean) = Sub(c, reference, gap, right) Helpers.PlaceBeside(c, reference, gap, right)
    Private regSave As Action(Of String, Object) = Sub(name, value) Config.WriteValue(name, value)
    Private regSet As Action(Of String, Object) = regSave
    Private setActDesignTool As Action(Of String, Boolean) = AddressOf AppConfig.ActivateStyle
    Private OpenWith As Action(Of Integer, String) = Sub(kind, target) Helpers.OpenLink(LinkAction.Open, If(target.Contains("://"), target, IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, target)))
    Private setLanguage As Action(Of Object) = Sub(owner) My.Forms.__language.ShowDialog()
    Private testDirectory As Func(Of String, Boolean) = Function(name) name.IndexOfAny(MainForm.nepovolene_znaky) < 0
    Private Property savePath() As String
        Get
            Return AppConfig.SubfolderName
        End Get
        Set(ByVal value As String)
            AppConfig.SubfolderName = value
        End Set
    End Property
    Private Property Prev_QUALITY() As Boolean
        Get
            Return AppConfig.OptionA
        End Get
        Set(ByVal value As Boolean)
            AppConfig.OptionA = value
        End Set
    End Property
    Private Property PrevDimension() As Boolean
        Get
            Return AppConfig.OptionB
        End Get
        Set(ByVal value As Boolean)
            AppConfig.OptionB = value
        End Set
    End Property
    Private Property StyleImage() As Boolean
        Get
            Return AppConfig.OptionC
        End Get
        Set(ByVal value As Boolean)
            AppConfig.OptionC = value
        End Set
    End Property
    ''' <summary>
    ''' Index of the current language in ResourceTable.Languages.
    ''' </summary>
    Private Function actLangLisName() As Integer
        For i As Integer = 0 To ResourceTable.Languages.Count - 1
            If ResourceTable.Languages.Item(i)(0) = ResourceTable.LanguageCode Then Return i
        Next
        Return 0
    End Function

    Private Sub iniTXT()
        ' Removes "&" access-key markers so the menu text can serve as the window title.
        Me.Text = ResourceTable.Messages.Item(2001).ToString.Replace("&", String.Empty)
        lblOptions.Text = ResourceTable.Messages.Item(9)

        lblLangTxt.Text = aLANG(actLangLisName)(6) & ":"
        resizeLabel(lblLang, lblLangTxt, 0, True)
        lblLang.Text = aLANG(actLangLisName)(1)
        resizeLabel(btnLang, lblLangTxt, 0, True)

        chkPrevQ.Text = ResourceTable.Messages.Item(1500)
        lblPrevDim.Text = ResourceTable.Messages.Item(1503)
        btnSave.Text = ResourceTable.Messages.Item(2)
        btnCancel.Text = ResourceTable.Messages.Item(40)

        lblDest.Text = ResourceTable.Messages.Item(1502) & ":"
        txtDest.Text = savePath

        If cbDsgTool.Items.Count > 0 Then cbDsgTool.Items(0) = ResourceTable.Messages.Item(10000)
        lblStyleAuthor.Text = ResourceTable.Messages.Item(10001) & ":"
        grbStyle.Text = ResourceTable.Messages.Item(1504)

        resizeLabel(lnkStyleContact, lblStyleAuthor, 0, True)
        lnkHowCreateStyle.Text = ResourceTable.Messages.Item(10003)
        lnkStyleHome.Text = ResourceTable.Messages.Item(10004)
        chkStyleImage.Text = ResourceTable.Messages.Item(1505)

        btnLang.Text = ResourceTable.Messages.Item(2003)
    End Sub

    Private Sub nastaveni_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = MainForm.Icon

        ' The combo is still empty here, so the Count check in iniTXT skips entry 0 on first load;
        ' after a language switch it relabels it.
        Call iniTXT()

        cbDsgTool.Items.Clear()
        cbDsgTool.Items.Add(ResourceTable.Messages.Item(10000))
        For i As Int16 = 0 To designToolsList.Count - 1
            cbDsgTool.Items.Add(designToolsList.Item(i)(2))
        Next
        ' Either branch raises SelectedIndexChanged, which fills the author link and preview for
        ' the initial choice.
        If PaintOption = vbNullString Then
            cbDsgTool.SelectedIndex = 0
        Else
            cbDsgTool.Text = PaintOption
        End If

        chkPrevQ.Checked = Prev_QUALITY
        lblPrevDim.Checked = PrevDimension
        chkStyleImage.Checked = StyleImage
    End Sub

    Private Sub Save(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        'instantne menit
        If Prev_QUALITY <> chkPrevQ.Checked Then
            Prev_QUALITY = chkPrevQ.Checked
            regSet(ResourceTable.Messages(1146), Prev_QUALITY)
            MainForm.SHOWimgPrev()
        End If

        ' An empty box leaves savePath unchanged.
        If txtDest.Text <> vbNullString Then
            ' The old path is kept for _tPath_obnova after savePath changes.
            Dim testpath As String = savePath
            If testDirectory(txtDest.Text) Then
                savePath = txtDest.Text
                If savePath = vbNullString Then savePath = ResourceTable.Messages.Item(49)
                regSave(SavePazz, savePath)
                MainForm._pathToolStripTextBox.Text = MainForm._tPath_obnova(testpath)
            Else
                ' Returns without setting DialogResult, so the dialog stays open; preview quality
                ' is already stored, the remaining settings are not.
                Exit Sub
            End If
        End If

        PrevDimension = lblPrevDim.Checked
        regSave(PrevDimen, PrevDimension)
        StyleImage = chkStyleImage.Checked
        regSave(StyleIma, StyleImage)

        If cbDsgTool.SelectedIndex = 0 Then
            setActDesignTool(String.Empty, True)
        Else
            setActDesignTool(designToolsList(cbDsgTool.SelectedIndex - 1)(1), True)
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub lnkMan_Designer(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDsgTool.SelectedIndexChanged
        Dim nameAuthor, nameHome As String
        If cbDsgTool.SelectedIndex = 0 Then
            nameAuthor = " - - - "
            nameHome = " - - - "
            picStyle.ImageLocation = Nothing
        Else
            ' Combo entry 0 is the "none" item, so list entries sit one index lower than
            ' SelectedIndex.
            nameAuthor = designToolsList(cbDsgTool.SelectedIndex - 1)(3)
            nameHome = designToolsList(cbDsgTool.SelectedIndex - 1)(4)

            ' Preview path is styleDir plus the style's id plus "_prev.jpe", e.g. id "x" gives
            ' styleDir & "x_prev.jpe". A missing file clears the picture.
            Dim filePREV As String = styleDir & designToolsList(cbDsgTool.SelectedIndex - 1)(1) & "_prev" & ".jpe"
            If System.IO.File.Exists(filePREV) Then
                picStyle.ImageLocation = filePREV
            Else
                picStyle.ImageLocation = Nothing
            End If
        End If

        Dim li As Byte

        If (nameAuthor.Length + nameHome.Length + 2) > 30 Then
            lnkStyleContact.Text = nameAuthor & " (" & nameHome & " )"
            li = 2
        Else
            lnkStyleContact.Text = nameAuthor & " - " & nameHome & " )"
            li = 3
        End If

        lnkStyleContact.Links.Clear()
        lnkStyleContact.Tag = nameHome
        lnkStyleContact.LinkBehavior = LinkBehavior.AlwaysUnderline
        ' The link region covers only the nameHome characters, starting li characters after the
        ' author name; clicking it opens the address kept in Tag.
        lnkStyleContact.Links.Add((nameAuthor.Length + li), nameHome.Length)
    End Sub

    Private Sub lnkHome_DESIGNER(ByVal sender As System.Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lnkStyleContact.LinkClicked
        OpenWith(7, "http://" & lnkStyleContact.Tag)
    End Sub

    Private Sub lnkStyleHome_Click(ByVal sender As System.Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lnkStyleHome.LinkClicked
        OpenWith(6, "http://www.homepage.example")
    End Sub

    Private Sub lnkNewDesignTool(ByVal sender As System.Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lnkHowCreateStyle.LinkClicked
        OpenWith(1, "styles_help.htm")
    End Sub

    Private Sub cancel(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Relabels this open dialog in the newly chosen language.
    ''' </summary>
    Private Sub save_DEFAULT(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLang.Click
        setLanguage(Nothing)
        iniTXT()
    End Sub
End Class
