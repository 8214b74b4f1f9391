Imports System.Drawing.Drawing2D

''' <summary>
''' Settings in the program's registry key, size fitting, the size-unit setup, name patterns, the
''' small text formatters and the caption renderer.
''' </summary>
Public Module Config

    ' The pattern tokens are the snippet texts of Form1's act table (column 0); they are hidden
    ' strings, so they are compared through the same ids.
    Private Const NameToken As Integer = 464221316
    Private Const CounterToken As Integer = 464221342
    Private Const DateToken As Integer = 464221331
    Private Const TimeToken As Integer = 464221360
    Private Const DateTimeToken As Integer = 464222043

    Private Const PixelMaximum As Integer = 32767
    Private Const PercentMaximum As Integer = 100

#Region "Registry settings"

    ''' <summary>Reads a value of the program key; the default when it is missing.</summary>
    Public Function ReadSetting(ByVal name As String, ByVal defaultValue As Object) As Object
        Using key As Microsoft.Win32.RegistryKey = Helpers.OpenProgramKey()
            Return key.GetValue(name, defaultValue)
        End Using
    End Function

    Public Sub WriteValue(ByVal name As String, ByVal value As Object)
        Using key As Microsoft.Win32.RegistryKey = Helpers.OpenProgramKey()
            key.SetValue(name, If(value, String.Empty))
        End Using
    End Sub

    ''' <summary>Splash progress: shows the text on the loading form.</summary>
    Public Sub ShowSplashMessage(ByVal splash As loading, ByVal text As Object)
        splash.MessageLabel.Text = CStr(text)
        splash.Refresh()
    End Sub

#End Region

#Region "Sizes"

    ''' <summary>
    ''' Fits w x h into maxW x maxH keeping the proportions; unequal resolutions correct the height
    ''' to square pixels. A picture already inside the box keeps its size unless enlarge is set.
    ''' Returns {width, height}.
    ''' </summary>
    Public Function FitSize(ByVal w As Integer, ByVal h As Integer, ByVal maxW As Integer, ByVal maxH As Integer, ByVal hRes As Single, ByVal vRes As Single, ByVal enlarge As Boolean) As Integer()
        Dim height As Double = h
        If hRes > 0 AndAlso vRes > 0 Then height = h * hRes / vRes
        Dim scale As Double = Math.Min(maxW / CDbl(w), maxH / height)
        If scale > 1 AndAlso Not enlarge Then scale = 1
        Return New Integer() {Math.Max(1, CInt(Math.Round(w * scale))), Math.Max(1, CInt(Math.Round(height * scale)))}
    End Function

    ''' <summary>
    ''' The unit chosen in the combo (index 0 pixels, 1 percent) sets the range of both fields:
    ''' pixels up to 32767, percent up to 100 with both fields reset to 100.
    ''' </summary>
    Public Function ResetUnitValues(ByVal unitBox As ComboBox, ByVal linked As Boolean, ByVal first As NumericUpDown, ByVal second As NumericUpDown, ByVal source As Object) As Helpers.SizeUnit
        Dim unit As Helpers.SizeUnit = If(unitBox.SelectedIndex = 1, Helpers.SizeUnit.procenta, Helpers.SizeUnit.px)
        For Each field As NumericUpDown In New NumericUpDown() {first, second}
            If field Is Nothing Then Continue For
            If unit = Helpers.SizeUnit.procenta Then
                field.Maximum = PercentMaximum
                field.Value = 100
            Else
                field.Maximum = PixelMaximum
            End If
        Next
        Return unit
    End Function

#End Region

#Region "Name patterns"

    ''' <summary>
    ''' Expands the tokens of a name or caption pattern for image index: the file name (without
    ''' extension), the counter (index + 1), and the file's date, time and both. The file is
    ''' source (a path) or, when fromList is set, the index-th selected file of the main list;
    ''' without a file the name is empty and the date is now.
    ''' </summary>
    Public Function Compose(ByVal pattern As String, ByVal index As Integer, ByVal source As Object, ByVal fromList As Boolean) As String
        If pattern Is Nothing Then Return String.Empty
        Dim path As String = If(source Is Nothing, Nothing, CStr(source))
        If path Is Nothing AndAlso fromList Then path = SelectedFile(index)
        Dim stamp As Date = Date.Now
        Dim name As String = String.Empty
        If Not String.IsNullOrEmpty(path) Then
            name = IO.Path.GetFileNameWithoutExtension(path)
            If IO.File.Exists(path) Then stamp = IO.File.GetLastWriteTime(path)
        End If
        Dim result As String = pattern
        result = result.Replace(StringTable.GetString(NameToken), name)
        result = result.Replace(StringTable.GetString(CounterToken), (index + 1).ToString())
        result = result.Replace(StringTable.GetString(DateToken), stamp.ToString("yyyy-MM-dd"))
        result = result.Replace(StringTable.GetString(TimeToken), stamp.ToString("HH-mm-ss"))
        result = result.Replace(StringTable.GetString(DateTimeToken), stamp.ToString("yyyy-MM-dd HH-mm-ss"))
        Return result
    End Function

    ' The path of the index-th selected file of the open main form; Nothing when there is none.
    Private Function SelectedFile(ByVal index As Integer) As String
        For Each f As Form In Application.OpenForms
            Dim main As Form1 = TryCast(f, Form1)
            If main IsNot Nothing AndAlso index >= 0 AndAlso index < main._imageListView.SelectedItems.Count Then Return main._imageListView.SelectedItems(index).Name
        Next
        Return Nothing
    End Function

#End Region

#Region "Texts"

    ''' <summary>"count word"; the count alone when the word is empty.</summary>
    Public Function FormatCount(ByVal count As Integer, ByVal word As String) As String
        If String.IsNullOrEmpty(word) Then Return count.ToString()
        Return count & " " & word
    End Function

    ''' <summary>
    ''' A part of a file name: source the extension without the dot, _tip the same in upper case,
    ''' _nazev the name without extension, Proper that name with capital initials.
    ''' </summary>
    Public Function FormatText(ByVal fileName As String, ByVal part As CaseMode) As String
        If fileName Is Nothing Then Return String.Empty
        Select Case part
            Case CaseMode.source
                Return IO.Path.GetExtension(fileName).TrimStart("."c)
            Case CaseMode._tip
                Return IO.Path.GetExtension(fileName).TrimStart("."c).ToUpper()
            Case CaseMode.Proper
                Return StrConv(IO.Path.GetFileNameWithoutExtension(fileName), VbStrConv.ProperCase)
            Case Else
                Return IO.Path.GetFileNameWithoutExtension(fileName)
        End Select
    End Function

    ''' <summary>The file list tooltip: name, type and date on three lines.</summary>
    Public Function FormatText(ByVal extension As String, ByVal fileName As String, ByVal timestamp As String) As String
        Return fileName & Environment.NewLine & extension & Environment.NewLine & FormatDate(timestamp)
    End Function

    ''' <summary>A stored time stamp as a local date and time; text that is no date stays as it is.</summary>
    Public Function FormatDate(ByVal timestamp As String) As String
        Dim value As Date
        If Date.TryParseExact(timestamp, "yyyyMMddHHmmss", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, value) OrElse Date.TryParse(timestamp, value) Then
            Return value.ToString("g")
        End If
        Return timestamp
    End Function

    ''' <summary>The output name of a file: its name without folder.</summary>
    Public Function OutputName(ByVal path As String) As String
        Return IO.Path.GetFileName(path)
    End Function

    ''' <summary>Asks for a text in InputDialog; "" when cancelled.</summary>
    Public Function AskText(ByVal prompt As String, ByVal defaultText As String) As String
        Using dialog As New InputDialog
            dialog.Caption = prompt
            dialog.InputTextBox.Text = defaultText
            If dialog.ShowDialog() = DialogResult.OK Then Return dialog.InputTextBox.Text
        End Using
        Return String.Empty
    End Function

#End Region

#Region "Main form settings"

    ''' <summary>
    ''' View level 1..5 of the file list, in the View menu's order: large icons, small icons,
    ''' list, details, thumbnails.
    ''' </summary>
    Public Sub ApplyLevel(ByVal level As Short)
        My.Forms.Form1._imageListView.View = {View.LargeIcon, View.SmallIcon, View.List, View.Details, View.Tile}(level - 1)
    End Sub

    ''' <summary>The stored name is usable: not empty and free of characters a folder name refuses.</summary>
    Public Function IsValidFolderName(ByVal name As String) As Boolean
        Return Not String.IsNullOrEmpty(name) AndAlso name.IndexOfAny(IO.Path.GetInvalidFileNameChars()) = -1
    End Function

    ''' <summary>
    ''' Click of a generated align button: selects it within its group; in the text tab's group it
    ''' also aligns the selected caption and redraws, as the other caption settings do.
    ''' </summary>
    Public Sub AlignButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim button As Control = CType(sender, Control)
        ProjectStorage.SelectRadioByTag(button.Parent, CStr(button.Tag))
        With My.Forms.Form1
            If button.Parent Is .AdjustmentsGroup Then
                If ._textListBox.Items.Count > 0 Then .Texty(._textListBox.SelectedIndex + 1)._Align = CType(CInt(button.Tag), Form1._text_align)
                ._texty()
            End If
        End With
    End Sub

#End Region

#Region "Captions"

    ''' <summary>
    ''' Draws a caption into a new bitmap reaching to the bottom right of area, the text at the
    ''' area's top left: an optional background box (bgColor, 255 - bgTransparency alpha), then the
    ''' text filled in textColor with alpha, outlined with strokeWidth in strokeColor, or only outlined
    ''' when strokeOnly. An empty text leaves bmp Nothing.
    ''' </summary>
    Public Sub CreateText(ByRef bmp As Bitmap, ByVal text As String, ByVal font As Font, ByVal style As FontStyle, ByVal underline As Boolean,
                          ByVal kind As Integer, ByVal background As Boolean, ByVal bgTransparency As Integer, ByVal bgColor As Color,
                          ByVal textColor As Color, ByVal alpha As Integer, ByVal reserved As Integer, ByVal strokeOnly As Boolean,
                          ByVal strokeWidth As Short, ByVal strokeColor As Color, ByVal area As RectangleF)
        If String.IsNullOrEmpty(text) Then
            bmp = Nothing
            Return
        End If
        If underline Then style = style Or FontStyle.Underline
        bmp = New Bitmap(Math.Max(1, CInt(Math.Ceiling(area.Right))), Math.Max(1, CInt(Math.Ceiling(area.Bottom))))
        Using g As Graphics = Graphics.FromImage(bmp), path As New GraphicsPath
            g.SmoothingMode = SmoothingMode.AntiAlias
            If background Then
                Using fill As New SolidBrush(Color.FromArgb(Clamp(255 - bgTransparency), bgColor))
                    g.FillRectangle(fill, area)
                End Using
            End If
            Dim emSize As Single = If(font.Unit = GraphicsUnit.Pixel, font.Size, font.SizeInPoints * g.DpiY / 72)
            path.AddString(text, font.FontFamily, CInt(style), emSize, area.Location, StringFormat.GenericTypographic)
            If Not strokeOnly Then
                Using fill As New SolidBrush(Color.FromArgb(Clamp(alpha), textColor))
                    g.FillPath(fill, path)
                End Using
            End If
            If strokeOnly OrElse strokeWidth > 0 Then
                Using pen As New Pen(Color.FromArgb(Clamp(alpha), strokeColor), Math.Max(1, CInt(strokeWidth)))
                    g.DrawPath(pen, path)
                End Using
            End If
        End Using
    End Sub

    Private Function Clamp(ByVal value As Integer) As Integer
        Return Math.Max(0, Math.Min(255, value))
    End Function

#End Region

End Module
