Partial Public Class __about

    Private Sub __about_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = String.Format(ResourceTable.GetText(11), Application.ProductName)
        If Not AppFlags.IsLicensed Then
            OrganizationLabel.Visible = False
            LicensedLabel.Text = StringTable.GetString(464214434) & Helpers.GetLicenseNotice()
            LicensedLabel.Font = New Font(LicensedLabel.Font, FontStyle.Bold)
            LicensedLabel.ForeColor = Color.Red
        Else
            Dim licenseName As String = CStr(Config.ReadSetting(StringTable.GetString(464214453), ResourceTable.GetText(32)))
            Dim organization As String = CStr(Config.ReadSetting(StringTable.GetString(464214094), String.Empty))
            LicensedLabel.Text = licenseName
            ' Both IIf branches give the same text, so the label simply shows the stored
            ' organization, or nothing when it is empty.
            OrganizationLabel.Text = CStr(IIf(Not organization = String.Empty, organization, String.Empty))
        End If
        NameLabel.Text = Application.ProductName
        VersionLabel.Text = ResourceTable.GetText(12) & StringTable.GetString(464214107) & Helpers.GetVersion(Helpers.FolderKind.Program)
        CopyrightLabel.Text = My.Application.Info.Copyright
        LogoPicture.Image = Icons.GetLogo()
        ' Keeps the logo 10 pixels from the right edge: with a client width of 400 and a 64-pixel
        ' logo, Left is 326.
        LogoPicture.Left = Me.ClientSize.Width - LogoPicture.Width - 10
        LogoPicture.Top = 10
        WebsiteLink.Text = Helpers.LinkAddress(Helpers.LinkAction.Homepage)
        ProductLink.Text = ResourceTable.GetText(13)
    End Sub

    Private Sub ProductLink_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles ProductLink.LinkClicked
        Helpers.OpenLink(Helpers.LinkAction.ProductPage, String.Empty)
    End Sub

    Private Sub WebsiteLink_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles WebsiteLink.LinkClicked
        Helpers.OpenLink(Helpers.LinkAction.Homepage, String.Empty)
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Me.Close()
    End Sub

End Class
