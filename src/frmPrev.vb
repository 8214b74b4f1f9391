' Shows a preview of the bitmap stored as tmp.bmp in the user app-data folder, drawn under the
' toolstrip. On load it reads the file, sizes it with Config.FitSize against the primary screen's
' working area, and calls _prev(-1). _prev works out the preview size and scale, then draws a
' tiled texture, the scaled image and an optional dimensions box into a bitmap that becomes the
' form's BackgroundImage. The load then sets the title with the percentage, sizes the client area
' and centres the form over Form1. Clicking the form, the Close button and FormClosing go through
' _close_, which disposes the image and sets DialogResult OK. Save hands the work to
' Form1._uloz_jednotlive.
Imports System.IO
Imports System.Drawing.Drawing2D
Public Class frmPrev

#Region "/*** Prom ===============================================================================================================================***/"
    ''' <summary>
    ''' Preview scale in percent. -1 asks _prev for a fit-to-screen preview, and the field stays -1
    ''' when no fitted size is computed.
    ''' </summary>
    Dim _procent As Integer = 0
    Dim _new_image As Bitmap
    Dim _kvalita As Byte = 10
    Dim _img_left As Single = 0.0F
    ''' <summary>
    ''' Toolstrip height, used as the top of the drawn image so it sits below the menu.
    ''' </summary>
    Dim _menu_h As Single = 0.0F
    Dim _prev_width As Single = 0.0F
    Dim _prev_height As Single = 0.0F

#End Region

#Region "/*** Sub New ===============================================================================================================================***/"
    Public Sub New()
        InitializeComponent()
    End Sub

#End Region

#Region "/*** Over a close ===============================================================================================================================***/"

    ''' <summary>
    ''' A click anywhere on the form surface closes the preview.
    ''' </summary>
    Private Sub frmPrev_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        _close_()
    End Sub

    Private Sub frmPrev_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Without a loaded preview the load's Cancel stands.
        If _new_image IsNot Nothing Then _close_()
    End Sub

    Private Sub frmPrev_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' When the form is shown as a dialog, setting DialogResult closes it, which raises
        ' FormClosing and so reaches _close_.
        If e.KeyCode = Keys.Escape Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If

    End Sub

#End Region

#Region "/*** Prev ===============================================================================================================================***/"

    Private Sub frmPrev_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Titulek okna
        Me.Text = ResourceTable.Messages(7)

        'Ikona 
        Me.Icon = My.Forms.Form1.Icon
        _menu_h = ts.Height
        '/*** Polozky menu ***/
        PaintHandlers.Glass_setup(ts)

        PaintHandlers.Set_formDesign(ts)

        '/*** Pokud existuje docasny soubor, tak provedu nahled ***/
        If File.Exists(Helpers.AddBackslash(Application.UserAppDataPath) & "tmp.bmp") Then

            ' A Bitmap built from a path keeps that file locked until the Bitmap is disposed in
            ' _close_.
            _new_image = New Bitmap(Helpers.AddBackslash(Application.UserAppDataPath) & "tmp.bmp")
            Dim maxWidth As Int32 = Screen.PrimaryScreen.WorkingArea.Width
            Dim maxHeight As Int32 = Screen.PrimaryScreen.WorkingArea.Height

            ' Only the first two entries of the returned array, width and height, are used.
            Dim pom As Integer() = Config.FitSize(_new_image.Width, _new_image.Height, maxWidth, maxHeight, _new_image.HorizontalResolution, _new_image.VerticalResolution, False)
            _prev_width = pom(0)
            _prev_height = pom(1)

            _prev(-1)

            ' If _prev did not change _procent, it is still -1 and the title uses Messages(15)
            ' instead of a percentage.
            If _procent <> -1 Then
                Me.Text = ResourceTable.Messages(7) & ResourceTable.Messages(13) & _procent & ResourceTable.Messages(14)
            Else
                Me.Text = ResourceTable.Messages(7) & ResourceTable.Messages(15)
            End If

            ' Height adds the toolstrip so the whole preview fits below it.
            Me.SetClientSizeCore(_prev_width, _prev_height + ts.Height)

            With Me

                ' Centring comes after sizing so it uses the final window size.
                Helpers.CenterOver(Me, My.Forms.Form1)

                tSave.Text = ResourceTable.Messages(19) & ResourceTable.Messages(89)
                tClose.Text = ResourceTable.Messages(47) & ResourceTable.Messages(20)

            End With

        Else

            ' _new_image stays Nothing, so FormClosing skips _close_ and the Cancel result stays.
            MsgBox(ResourceTable.Messages(1038), MsgBoxStyle.Exclamation)
            Me.DialogResult = Windows.Forms.DialogResult.Cancel

        End If

    End Sub

    '/*** Nahled obrazku ****/
    Private Sub _prev(ByVal _procent As Single)

        ' The parameter hides the field of the same name, so Me. is needed to store it.
        Me._procent = _procent

        If Me.Created And ((_prev_width > 0) And (_prev_height > 0)) Then

            Dim g As Graphics

            If _procent = -1 Then
                '/*** Opiravani nahled ***/
                If _new_image.Width > Screen.PrimaryScreen.WorkingArea.Width Or _new_image.Height + ts.Height > Screen.PrimaryScreen.WorkingArea.Height Then
                    ' Only images wider or taller than the work area are shrunk, keeping the
                    ' aspect ratio, with the title bar and borders plus 100 pixels left free.
                    ' Example: a 4000x3000 image, 1040 height and 39 frame pixels give height 901,
                    ' width 901 / 0.75 = 1201.3, and _procent 30 once stored as an Integer.
                    Me._prev_height = Screen.PrimaryScreen.WorkingArea.Height - (Me.Height - Me.ClientSize.Height) - 100
                    _prev_width = _prev_height / (_new_image.Height / _new_image.Width)
                    Me._procent = _prev_width * 100 / _new_image.Width
                End If
            Else
                '/*** Nahled dle velikosti ***/
                If _new_image.Width > _new_image.Height Then
                    ' Scales by the longer side. Example: 800x600 at 50 gives width 400 and height
                    ' 400 / (800 / 600) = 300. The next line works the percentage back out from
                    ' the width.
                    _prev_width = (_new_image.Width * _procent) / 100
                    _prev_height = _prev_width / (_new_image.Width / _new_image.Height)
                Else
                    _prev_height = (_new_image.Height * _procent) / 100
                    _prev_width = _prev_height / (_new_image.Height / _new_image.Width)
                End If

                Me._procent = _prev_width * 100 / _new_image.Width

            End If

            ' The bitmap is the preview plus the toolstrip height. CInt rounds, so 1201.3 becomes
            ' 1201.
            Dim _pom As New Bitmap(CInt(_prev_width), CInt(_prev_height + ts.Height))
            g = Graphics.FromImage(_pom)

            ' The tile counts come from the current ClientSize, and the loops below run from 0 to
            ' the count inclusive. Tiles start under the toolstrip, and the parts past the bitmap
            ' edge are clipped.
            Dim tilesAcross As Integer = CInt(Math.Ceiling(Me.ClientSize.Width / ImageResources.TextureLeather.Width))
            Dim tilesDown As Integer = CInt(Math.Ceiling(Me.ClientSize.Height / ImageResources.TextureLeather.Height))

            For i As Int16 = 0 To tilesAcross
                For j As Int16 = 0 To tilesDown
                    g.DrawImage(ImageResources.TextureLeather, New Rectangle(ImageResources.TextureLeather.Width * i, ts.Height + ImageResources.TextureLeather.Height * j, ImageResources.TextureLeather.Width, ImageResources.TextureLeather.Height), New Rectangle(0, 0, ImageResources.TextureLeather.Width, ImageResources.TextureLeather.Height), GraphicsUnit.Pixel)
                Next
            Next

            '/*** Nahled ***/
            g.DrawImage(_new_image, New Rectangle(_img_left, _menu_h, _prev_width, _prev_height), New Rectangle(0, 0, _new_image.Width, _new_image.Height), GraphicsUnit.Pixel)

            '/*** Rozliseni ***/

            If AppConfig.ShowPreviewDimensions = True Then

                ' Messages(20) is a composite format string taking a newline, width, height and
                ' two more messages as {0} to {4}.
                Dim message As String = String.Format(CStr(ResourceTable.Messages(20)), Environment.NewLine, _new_image.Width, _new_image.Height, ResourceTable.Messages(4), ResourceTable.Messages(5))
                Dim messageFont As New Font(My.Forms.Form1.active_font, 10), boldFont As New Font(My.Forms.Form1.active_font, 10, FontStyle.Bold)
                Dim messageSize As SizeF = g.MeasureString(message, messageFont)
                ' The black box is sized from the regular font's measurement plus 5 pixels, and
                ' the text is drawn in bold on top.
                g.FillRectangle(Brushes.Black, _img_left + 10, _menu_h + 10, messageSize.Width + 5, messageSize.Height)
                g.DrawString(message, boldFont, Brushes.Yellow, _img_left + 10, _menu_h + 10)
                messageFont.Dispose() : boldFont.Dispose()

            End If

            ' The whole preview is shown through BackgroundImage, rebuilt on each call.
            Me.BackgroundImage = _pom

            g.Dispose()

        End If

    End Sub

    '/*** Pomocna funkce pro operace nad obrazkem predevsim ulozeni ***/
    Private Sub tSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tSave.Click

        ' Saving is done by Form1, and the preview stays open.
        My.Forms.Form1._uloz_jednotlive()

    End Sub

    Private Function _text(ByVal e As Integer) As Object

        Return Math.Round(New Decimal(e))

    End Function

#End Region

    Private Sub tClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tClose.Click

        _close_()

    End Sub

    '/*** Over zmeny a vypnuti ***/
    Private Sub _close_()

        ' The field is not cleared after Dispose, so when FormClosing runs after a click or tClose
        ' it passes this check again and disposes once more.
        If _new_image IsNot Nothing Then
            _new_image.Dispose()
        End If
        ' OK is the result for every close path through here.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

End Class
