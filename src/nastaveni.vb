''' <summary>
''' Settings dialog that loads the preview, subfolder, style and language options into its controls
''' and, on Save, writes them back through AppConfig and Config. Captions come from ResourceTable
''' through iniTXT, which runs on Load and again after the language dialog closes, so visible texts
''' are refreshed in place. The style combo holds a leading "no style" entry followed by one entry
''' per row of designToolsList, so combo index n maps to row n-1. The selection handler uses that
''' mapping to fill the author/home link and preview picture, and Save uses it to activate the
''' chosen style's id.
''' </summary>
Public Class nastaveni
    ' The main form, the styles found when the dialog is created, the registry value names of
    ' the dimensions and style-picture options, the link opener and the subfolder name check.
    Private MainForm As Form1 = My.Forms.Form1
    Private designToolsList As List(Of String()) = PaintHandlers.StyleList()
    Private PrevDimen As String = ResourceTable.Messages(1154)
    Private StyleIma As String = ResourceTable.Messages(1099)
    Private OpenWith As Action(Of Integer, String) = Sub(kind, target) Helpers.OpenLink(LinkAction.Open, If(target.Contains("://"), target, IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, target)))
    Private testDirectory As Func(Of String, Boolean) = Function(name) name.IndexOfAny(MainForm.nepovolene_znaky) < 0
    ''' <summary>
    ''' Index of the current language in ResourceTable.Languages.
    ''' </summary>
    Private Function currentLanguageIndex() As Integer
        For i As Integer = 0 To ResourceTable.Languages.Count - 1
            If ResourceTable.Languages.Item(i)(0) = ResourceTable.LanguageCode Then Return i
        Next
        ' Falls back to the first language when no row's code column matches LanguageCode.
        Return 0
    End Function

    Private Sub iniTXT()
        ' Removes every "&" from the title text.
        Me.Text = ResourceTable.Messages.Item(2001).ToString.Replace("&", String.Empty)
        lblOptions.Text = ResourceTable.Messages.Item(9)

        lblLangTxt.Text = ResourceTable.Languages.Item(currentLanguageIndex)(6) & ":"
        ' lblLang and btnLang are positioned relative to lblLangTxt, whose text and width may have
        ' just changed.
        Helpers.PlaceBeside(lblLang, lblLangTxt, 0, True)
        lblLang.Text = ResourceTable.Languages.Item(currentLanguageIndex)(1)
        Helpers.PlaceBeside(btnLang, lblLangTxt, 0, True)

        chkPrevQ.Text = ResourceTable.Messages.Item(1500)
        chkPrevDim.Text = ResourceTable.Messages.Item(1503)
        btnSave.Text = ResourceTable.Messages.Item(2)
        btnCancel.Text = ResourceTable.Messages.Item(40)

        lblDest.Text = ResourceTable.Messages.Item(1502) & ":"
        txtDest.Text = AppConfig.SubfolderName

        ' On Load the combo is still unfilled, so this is skipped; after a language change it
        ' re-translates the leading "no style" entry.
        If cbDsgTool.Items.Count > 0 Then cbDsgTool.Items(0) = ResourceTable.Messages.Item(10000)
        lblStyleAuthor.Text = ResourceTable.Messages.Item(10001) & ":"
        grbStyle.Text = ResourceTable.Messages.Item(1504)

        ' Repositions the contact link because the author label's text, and so its width, has just
        ' been set.
        Helpers.PlaceBeside(lnkStyleContact, lblStyleAuthor, 0, True)
        lnkHowCreateStyle.Text = ResourceTable.Messages.Item(10003)
        lnkStyleHome.Text = ResourceTable.Messages.Item(10004)
        chkStyleImage.Text = ResourceTable.Messages.Item(1505)

        btnLang.Text = ResourceTable.Messages.Item(2003)
    End Sub

    Private Sub nastaveni_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = MainForm.Icon

        ' Runs before the combo is filled, which is why iniTXT checks the item count before
        ' touching item 0.
        Call iniTXT()

        cbDsgTool.Items.Clear()
        cbDsgTool.Items.Add(ResourceTable.Messages.Item(10000))
        For i As Int16 = 0 To designToolsList.Count - 1
            cbDsgTool.Items.Add(designToolsList.Item(i)(2))
        Next
        ' Otherwise setting Text selects the item whose text matches ActiveStyle, compared against
        ' the display names (column 2) added above.
        If ActiveStyle = vbNullString Then
            cbDsgTool.SelectedIndex = 0
        Else
            cbDsgTool.Text = ActiveStyle
        End If

        chkPrevQ.Checked = AppConfig.PreviewQuality
        chkPrevDim.Checked = AppConfig.ShowPreviewDimensions
        chkStyleImage.Checked = AppConfig.ShowStyleImage
    End Sub

    Private Sub Save(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        'instantne menit
        If AppConfig.PreviewQuality <> chkPrevQ.Checked Then
            AppConfig.PreviewQuality = chkPrevQ.Checked
            Config.WriteValue(ResourceTable.Messages(1146), AppConfig.PreviewQuality)
            MainForm.SHOWimgPrev()
        End If

        ' An empty box leaves the subfolder name unchanged.
        If txtDest.Text <> vbNullString Then
            ' The old name is kept for _tPath_obnova after the subfolder name changes.
            Dim previousSubfolder As String = AppConfig.SubfolderName
            ' Rejects any name containing one of MainForm.nepovolene_znaky. Exit Sub then returns
            ' before the remaining settings are written and before DialogResult is set.
            If testDirectory(txtDest.Text) Then
                AppConfig.SubfolderName = txtDest.Text
                ' Falls back to Messages(49) if the stored name reads back empty.
                If AppConfig.SubfolderName = vbNullString Then AppConfig.SubfolderName = ResourceTable.Messages.Item(49)
                Config.WriteValue(AppConfig.SubfolderValueName, AppConfig.SubfolderName)
                MainForm._pathToolStripTextBox.Text = MainForm._tPath_obnova(previousSubfolder)
            Else
                Exit Sub
            End If
        End If

        ' These two options are written on every successful Save, whether changed or not.
        AppConfig.ShowPreviewDimensions = chkPrevDim.Checked
        Config.WriteValue(PrevDimen, AppConfig.ShowPreviewDimensions)
        AppConfig.ShowStyleImage = chkStyleImage.Checked
        Config.WriteValue(StyleIma, AppConfig.ShowStyleImage)

        If cbDsgTool.SelectedIndex = 0 Then
            AppConfig.ActivateStyle(String.Empty, True)
        Else
            ' Index is shifted by one for the leading entry: SelectedIndex 3 activates the id in
            ' column 1 of designToolsList(2).
            AppConfig.ActivateStyle(designToolsList(cbDsgTool.SelectedIndex - 1)(1), True)
        End If

        ' Setting DialogResult closes the modal dialog.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cbDsgTool_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDsgTool.SelectedIndexChanged
        Dim nameAuthor, nameHome As String
        ' The "no style" entry shows dashes in place of author and home and clears the picture.
        If cbDsgTool.SelectedIndex = 0 Then
            nameAuthor = " - - - "
            nameHome = " - - - "
            picStyle.ImageLocation = Nothing
        Else
            nameAuthor = designToolsList(cbDsgTool.SelectedIndex - 1)(3)
            nameHome = designToolsList(cbDsgTool.SelectedIndex - 1)(4)

            ' Preview path is the style folder plus the style's id plus "_prev.jpe", e.g. id "x"
            ' gives StyleFolder & "x_prev.jpe". A missing file clears the picture.
            Dim filePREV As String = PaintHandlers.StyleFolder & designToolsList(cbDsgTool.SelectedIndex - 1)(1) & "_prev" & ".jpe"
            If System.IO.File.Exists(filePREV) Then
                picStyle.ImageLocation = filePREV
            Else
                picStyle.ImageLocation = Nothing
            End If
        End If

        Dim linkOffset As Byte

        ' Long pairs use "author (home )" and short ones use "author - home )". The offset is the
        ' separator length before home. Example: "Ann" and "site.org" give 3+8+2=13, which is not
        ' over 30, so the text is "Ann - site.org )" with offset 3.
        If (nameAuthor.Length + nameHome.Length + 2) > 30 Then
            lnkStyleContact.Text = nameAuthor & " (" & nameHome & " )"
            linkOffset = 2
        Else
            lnkStyleContact.Text = nameAuthor & " - " & nameHome & " )"
            linkOffset = 3
        End If

        ' Clearing removes the default link over the whole text, so only the home part stays
        ' clickable.
        lnkStyleContact.Links.Clear()
        lnkStyleContact.Tag = nameHome
        lnkStyleContact.LinkBehavior = LinkBehavior.AlwaysUnderline
        ' The link region covers only the nameHome characters, starting linkOffset characters after
        ' the author name; clicking it opens the address kept in Tag.
        lnkStyleContact.Links.Add((nameAuthor.Length + linkOffset), nameHome.Length)
    End Sub

    Private Sub lnkStyleContact_LinkClicked(ByVal sender As System.Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lnkStyleContact.LinkClicked
        OpenWith(7, "http://" & lnkStyleContact.Tag)
    End Sub

    Private Sub lnkStyleHome_Click(ByVal sender As System.Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lnkStyleHome.LinkClicked
        OpenWith(6, "http://www.homepage.example")
    End Sub

    Private Sub lnkHowCreateStyle_LinkClicked(ByVal sender As System.Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lnkHowCreateStyle.LinkClicked
        ' A bare file name contains no "://", so OpenWith resolves it against the application's
        ' base directory.
        OpenWith(1, "styles_help.htm")
    End Sub

    Private Sub cancel(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes the dialog without writing any setting.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnLang_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLang.Click
        My.Forms.__language.ShowDialog()
        ' Re-applies all captions from ResourceTable, so a language chosen in the dialog shows
        ' immediately.
        iniTXT()
    End Sub
End Class
