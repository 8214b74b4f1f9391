' Splash window that paints the product name and version into an off-screen bitmap and shows it as
' the form background. Load sizes the bitmaps and then calls grafika, so grafika depends on Load
' having run. licence fills the license label on its own. A timer closes the window when the main
' form is not created, and closing reactivates the main window.
#Region "Imports..."

Imports System.Drawing.Drawing2D

#End Region

Public Class loading

#Region "Private Objects"

    Private frame As Rectangle
    Private backgroundBitmap, buffer As Bitmap

#End Region

#Region "Form | Form methods"

    Public Sub New()
        InitializeComponent()
        AddHandler Load, AddressOf loading_Load
    End Sub

    ''' <summary>
    ''' Sizes frame, the background (a blank placeholder picture) and buffer to the window, then
    ''' draws the splash once.
    ''' </summary>
    Private Sub loading_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.frame = New Rectangle(0, 0, Me.ClientSize.Width, Me.ClientSize.Height)
        Me.backgroundBitmap = New Bitmap(Me.frame.Width, Me.frame.Height)
        Me.buffer = New Bitmap(Me.frame.Width, Me.frame.Height)
        grafika()
    End Sub

    Private Sub loading_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Helpers.ActivateMainWindow()
    End Sub

    Public Sub licence()
        If Not (AppFlags.IsLicensed) Then
            Me.LicenseLabel.Text = Helpers.GetLicenseNotice()
            Me.LicenseLabel.Font = New Font("Tahoma", 13, FontStyle.Bold)
            Me.LicenseLabel.ForeColor = Color.Red
        Else
            If (My.Forms.Form1.reg IsNot Nothing) Then
                Dim firstname As String = CStr(Config.ReadSetting(s.v(46), ResourceTable.GetText(32)))
                Dim lastname As String = CStr(Config.ReadSetting(s.v(159), String.Empty))
                ' The separator from s.v(150) is added only when a last name is stored, and IIf
                ' evaluates both branches either way.
                Me.LicenseLabel.Text = firstname & IIf(lastname <> String.Empty, s.v(150) & lastname, String.Empty)
            End If
        End If
        ' This comes after the text change so that the label's current width keeps it 15 pixels
        ' from the right edge.
        Me.LicenseLabel.Left = Me.ClientSize.Width - Me.LicenseLabel.Width - 15
        ' This pumps pending messages so the splash repaints while the caller keeps the UI thread
        ' busy.
        Application.DoEvents()
    End Sub

    Public Sub grafika()
        Dim gdi As Graphics = Graphics.FromImage(Me.buffer)
        gdi.Clear(Color.Black)
        gdi.SmoothingMode = SmoothingMode.AntiAlias

        ' The blank background is drawn first, and then the overlay image is stretched over the
        ' whole frame.
        gdi.DrawImage(Me.backgroundBitmap, 0, 0)
        gdi.DrawImage(ImageResources.Overlay(), 0, 0, Me.frame.Width, Me.frame.Height)

        Dim textLeft As Single = 20
        Dim textTop As Single = 27
        Dim fontText As New Font(s.v(71), 10, FontStyle.Bold)
        gdi.DrawString(Application.ProductName & s.v(139) & Helpers.GetVersion(Helpers.FolderKind.Program), fontText, Brushes.White, textLeft, textTop)
        fontText.Dispose()
        gdi.Dispose()

        Me.BackgroundImage = Me.buffer
        Application.DoEvents()
    End Sub

    Private Sub RefreshTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefreshTimer.Tick
        ' The splash closes when the main form's Created is false, and FormClosed then calls
        ' ActivateMainWindow.
        If (Not (My.Forms.Form1.Created)) Then
            Me.Close()
        End If
    End Sub

#End Region

End Class
