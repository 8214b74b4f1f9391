''' <summary>
''' Dialog for choosing the interface language from ResourceTable.Languages, where each entry is a
''' row of indexed fields: the code is field (0), the name shown in the list is field (1), and the
''' rest are this dialog's own texts and links in that language. Load fills the list and selects the
''' current language. Each change of selection relabels the dialog in the chosen language, rebuilds
''' its link areas through NaplnOdkazy and resizes the window. Save applies a different language to
''' the whole program and makes the main window reload its texts, while Escape closes with Cancel.
''' The translator's address is parsed from field (4) into translatorAddress, which the translation
''' link uses when clicked.
''' </summary>
Public Class __language

    ''' <summary>
    ''' Starts empty and is cleared when field (4) of the selected language lacks either marker; it
    ''' is set only when the selection changes.
    ''' </summary>
    Private translatorAddress As String = String.Empty
    ' Label suffix; the text between "Version" and the translation's version; the value of
    ' language field (2) that shows the "help translate" link; the joiner between its two parts
    ' (two characters, the link starts after it); the markers around the translator's address in
    ' field (4); the page the "help translate" link opens.
    Private Const _sep As String = ":"
    Private Const _versionGap As String = " "
    Private Const _http As String = "http://"
    Private Const _linkJoiner As String = ", "
    Private Const _addressOpen As String = "<"
    Private Const _addressClose As String = ">"
    Private Const _translatePage As String = _http & "www.homepage.example/translate"

    Public Sub New()

        ' Dieser Aufruf ist erforderlich.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Closing as cancelled means SaveButton_Click never runs, so no language is applied.
    ''' </summary>
    Private Sub __language_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.Escape Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    Private Sub Language_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = ResourceTable.GetText(14)

        For i As Int16 = 0 To ResourceTable.Languages.Count - 1
            Me.LanguageCombo.Items.Add(ResourceTable.Languages.Item(i)(1))
            ' Setting SelectedIndex raises SelectedIndexChanged, so the matching language's texts
            ' are already applied while the list is still filling. If no code matches, the index
            ' stays -1, the lookups below throw, and the Try leaves the controls' earlier texts.
            If ResourceTable.Languages.Item(i)(0) = ResourceTable.LanguageCode Then Me.LanguageCombo.SelectedIndex = i
        Next

        Try
            Me.SaveButton.Text = ResourceTable.Languages.Item(Me.LanguageCombo.SelectedIndex)(7)
            Me.LanguageLabel.Text = ResourceTable.Languages.Item(Me.LanguageCombo.SelectedIndex)(6) & _sep
            NaplnOdkazy()
            Me.VersionLabel.Text = ResourceTable.GetText(12) & _versionGap & ResourceTable.Languages.Item(Me.LanguageCombo.SelectedIndex)(8)
            Helpers.PlaceBeside(Me.LanguageCombo, Me.LanguageLabel, 0, True)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SaveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        ' The language is applied and the main window's texts reloaded only when a language is
        ' chosen and differs. Either way the dialog closes with OK.
        If Me.LanguageCombo.SelectedIndex > -1 AndAlso (ResourceTable.LanguageCode <> ResourceTable.Languages.Item(Me.LanguageCombo.SelectedIndex)(0)) Then
            ' The new language is set up first; only then is the data prepared and are the main
            ' form's texts reread in it.
            ResourceTable._create_interface(Me.LanguageCombo.SelectedIndex, False)
            ResourceTable._prepare_data()
            My.Forms.Form1.NactiTexty()
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Needs a valid SelectedIndex; with -1 the field lookups throw, and each caller's Try absorbs
    ''' this.
    ''' </summary>
    Private Sub NaplnOdkazy()
        If ResourceTable.Languages.Count > 0 Then

            Me.MoreLanguagesLink.Links.Clear()
            Me.MoreLanguagesLink.Text = ResourceTable.Languages.Item(Me.LanguageCombo.SelectedIndex)(5)
            ' The whole of field (5) is the clickable area.
            Me.MoreLanguagesLink.Links.Add(0, ResourceTable.Languages.Item(Me.LanguageCombo.SelectedIndex)(5).Length)

            If ResourceTable.Languages.Item(Me.LanguageCombo.SelectedIndex)(2) <> _http Then
                Me.TranslateLink.Text = String.Empty : Me.TranslateLink.Visible = False
                ' Without the translate link, the dialog ends 40 pixels below where that link
                ' would start, plus the button's height.
                Me.Height = Me.TranslateLink.Top + 40 + Me.SaveButton.Height
            Else
                Me.TranslateLink.Links.Clear() : Me.TranslateLink.Text = ResourceTable.TranslatePrompt & _linkJoiner & ResourceTable.TranslateAction
                ' The clickable part starts after the prompt and the two-character joiner. A
                ' 10-character prompt gives Add(12, action length), so only the action text is a
                ' link.
                Me.TranslateLink.Links.Add(ResourceTable.TranslatePrompt.Length + 2, ResourceTable.TranslateAction.Length)
                Me.TranslateLink.Visible = True
                Me.Height = Me.TranslateLink.Top + Me.TranslateLink.Height + 50 + Me.SaveButton.Height
            End If
        End If
    End Sub

    Private Sub LanguageCombo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LanguageCombo.SelectedIndexChanged
        Dim translatorCaption As String = String.Empty
        Dim translatorLinkText As String = String.Empty
        Dim openAt, closeAt As Int16
        Dim translatorField As String

        If ResourceTable.Languages.Count > 0 Then
            Try
                translatorCaption = ResourceTable.Languages.Item(Me.LanguageCombo.SelectedIndex)(3)
                translatorLinkText = ResourceTable.Languages.Item(Me.LanguageCombo.SelectedIndex)(4)
                NaplnOdkazy()
                Me.LanguageLabel.Text = ResourceTable.Languages.Item(Me.LanguageCombo.SelectedIndex)(6) & _sep
                Me.SaveButton.Text = ResourceTable.Languages.Item(Me.LanguageCombo.SelectedIndex)(7)
                Me.VersionLabel.Text = ResourceTable.GetText(12) & _versionGap & ResourceTable.Languages.Item(Me.LanguageCombo.SelectedIndex)(8)
                translatorField = ResourceTable.Languages.Item(Me.LanguageCombo.SelectedIndex)(4)
                ' Only the first occurrence of each marker counts.
                openAt = translatorField.IndexOf(_addressOpen)
                closeAt = translatorField.IndexOf(_addressClose)
                ' If both markers are found but the end comes first, the labels and translatorAddress
                ' keep their earlier values.
                If openAt > -1 And closeAt > -1 Then
                    If closeAt > openAt Then
                        Me.TranslationLabel.Text = translatorCaption
                        Me.TranslationLink.Text = translatorLinkText
                        Me.TranslationLink.LinkBehavior = Windows.Forms.LinkBehavior.AlwaysUnderline
                        Me.TranslationLink.Links.Clear()
                        ' The clickable area runs from the opening marker up to, but not
                        ' including, the closing one. For example, openAt = 5 and closeAt = 12
                        ' give Add(5, 7), covering characters 5 to 11.
                        Me.TranslationLink.Links.Add(openAt, closeAt - openAt)
                        ' Only the text strictly between the markers is kept. For example, openAt = 5
                        ' and closeAt = 12 give Substring(6, 6).
                        translatorAddress = translatorField.Substring(openAt + 1, closeAt - openAt - 1)
                    End If
                Else
                    ' The captions keep whatever the previous language set, and a click on the
                    ' translation link now passes an empty address.
                    translatorAddress = String.Empty
                End If

            Catch ex As Exception
            End Try
        Else
            ' With no languages loaded, both captions are set to empty strings.
            Me.TranslationLabel.Text = translatorCaption
            Me.TranslationLink.Text = translatorLinkText
        End If
        Helpers.PlaceBeside(Me.TranslationLink, Me.TranslationLabel, 0, True)
    End Sub

    Private Sub TranslationLink_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles TranslationLink.LinkClicked
        ' Uses the address parsed when the selection last changed, not one read at click time.
        Helpers.OpenLink(Helpers.LinkAction.Open, translatorAddress)
    End Sub

    Private Sub MoreLanguagesLink_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles MoreLanguagesLink.LinkClicked
        Helpers.OpenLink(Helpers.LinkAction.Homepage, String.Empty)
    End Sub

    Private Sub TranslateLink_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles TranslateLink.LinkClicked
        ' The page is fixed and does not depend on the selected language.
        Helpers.OpenLink(Helpers.LinkAction.Open, _translatePage)
    End Sub
End Class
