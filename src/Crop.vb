''' <summary>
''' Lets the user place and grow a rectangle frame over a bitmap loaded from file, redrawing on
''' every mouse move. The fields x, y, w and h hold the frame and are changed only by the mouse
''' handler. With the left button held, the handler either grows the frame or moves its top-left
''' corner to the pointer. DrawFrame then paints a fresh copy of bm with the frame outline, plus a
''' 15x15 icon in whichever corner square the pointer is over. The copy replaces the form's
''' background image.
''' </summary>
Public Class Crop
	Dim bm As Bitmap
	Dim composed As Bitmap
	Dim composedGraphics As Graphics
	Dim x As Single = 0
	Dim y As Single = 0
	Dim w As Single = 150
	Dim h As Single = 100
	Sub New()

		' Этот вызов является обязательным для конструктора форм Windows Forms.
		InitializeComponent()

		' Добавьте все инициализирующие действия после вызова InitializeComponent()

	End Sub

	Sub Crop_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Relative path, resolved against the working directory; DrawFrame draws from bm, so it
		' must load before any mouse move.
		bm = New Bitmap("vspl.bmp")
	End Sub
	Sub Crop_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
		Dim b As Boolean = False

		If e.Button = Windows.Forms.MouseButtons.Left Then
			' The grow zone is a 10x10 square lying 10 to 20 pixels past the bottom-right corner;
			' with the defaults (0, 0, 150, 100) it spans X 160–170 and Y 110–120. Each move
			' inside it adds 1 to both w and h, so the zone shifts with the frame.
			If e.X >= x + w + 10 And e.X <= x + w + 20 And e.Y >= y + h + 10 And e.Y <= y + h + 20 Then
				w += 1
				h += 1
			Else
				x = e.X
				y = e.Y
			End If

		End If

		' Runs on every move, with or without a button, so the corner icons follow the hover.
		DrawFrame(b, e.X, e.Y, x, y, w, h)
		Me.Text = String.Format("e.X: {0} x: {1} e.Y: {2} y: {3}", e.X, x, e.Y, y)
	End Sub
	Private Sub DrawFrame(ByVal MOUSE_DOWN As Boolean, ByVal MouseX As Single, ByVal MouseY As Single, _
					ByVal MovableRectX As Single, ByVal MovableRectY As Single, ByVal w As Single, ByVal h As Single)

		Dim MPointsArray(2) As System.Drawing.Point
		Dim MRectSize As Byte = 15
		Dim BaseColor As Byte = 5


		' A new bitmap the size of bm is built on each call, so earlier frames never persist; a
		' frame reaching past bm's edges is clipped.
		composed = New Bitmap(bm.Width, bm.Height)
		composedGraphics = Graphics.FromImage(composed)

		composedGraphics.DrawImage(bm, New Rectangle(0, 0, bm.Width, bm.Height), New Rectangle(0, 0, bm.Width, bm.Height), GraphicsUnit.Pixel)

		'ТОЧКИ
		composedGraphics.DrawRectangle(Pens.Black, MovableRectX, MovableRectY, w, h)

		If MouseX >= MovableRectX And MouseX <= MovableRectX + MRectSize And MouseY >= MovableRectY And MouseY < MovableRectY + MRectSize Then
			composedGraphics.DrawImage(ImageResources.RotationsGet, New Rectangle(MovableRectX, MovableRectY, 15, 15), New Rectangle(0, 0, 15, 15), GraphicsUnit.Pixel)
		End If

		' Each corner test uses a 15-pixel square inside the frame; for (0, 0, 150, 100) the
		' top-right square is X 135–150, Y 0–15.
		If MouseX >= MovableRectX + w - MRectSize And MouseX <= MovableRectX + w And MouseY >= MovableRectY And MouseY < MovableRectY + MRectSize Then
			composedGraphics.DrawImage(ImageResources.RotationsGet, New Rectangle(MovableRectX + w - MRectSize, MovableRectY, 15, 15), New Rectangle(0, 0, 15, 15), GraphicsUnit.Pixel)
		End If

		If MouseX >= MovableRectX And MouseX <= MovableRectX + MRectSize And MouseY >= MovableRectY + h - MRectSize And MouseY <= MovableRectY + h Then
			composedGraphics.DrawImage(ImageResources.RotationsGet, New Rectangle(MovableRectX, MovableRectY + h - MRectSize, 15, 15), New Rectangle(0, 0, 15, 15), GraphicsUnit.Pixel)
		End If

		If MouseX >= MovableRectX + w - MRectSize And MouseX <= MovableRectX + w And MouseY >= MovableRectY + h - MRectSize And MouseY < MovableRectY + h Then
			composedGraphics.DrawImage(ImageResources.RotationsGet, New Rectangle(MovableRectX + w - MRectSize, MovableRectY + h - MRectSize, 15, 15), New Rectangle(0, 0, 15, 15), GraphicsUnit.Pixel)
		End If
		composedGraphics.Dispose()
		' The old background is disposed only after the new one is assigned, so the form never
		' holds a disposed image.
		Dim shown As Image = Me.BackgroundImage
		Me.BackgroundImage = composed
		If shown IsNot Nothing Then shown.Dispose()
	End Sub

End Class
