Imports System.Drawing.Drawing2D

''' <summary>
''' Styles: paints the menus, tool strips, tabs and items from Form1.design while a style is
''' active (AppConfig.ActiveStyle not empty). A style is the file StyleFolder &amp; id &amp; ".style",
''' lines "key=value": author, site, and any field of Form1.DesignOptions (colours as #RRGGBB or
''' a colour name, the glass levels 0-255 and directions 0-3 as numbers).
''' </summary>
Module PaintHandlers

    Public ReadOnly Property StyleFolder() As String
        Get
            Return IO.Path.Combine(Application.StartupPath, "styles") & IO.Path.DirectorySeparatorChar
        End Get
    End Property

    Private ReadOnly Property D() As Form1.DesignOptions
        Get
            Return My.Forms.Form1.design
        End Get
    End Property

    Private Function Styled() As Boolean
        Return AppConfig.ActiveStyle <> String.Empty
    End Function

    Private Function ReadStyle(ByVal path As String) As Dictionary(Of String, String)
        Dim values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each line As String In IO.File.ReadAllLines(path)
            Dim i As Integer = line.IndexOf("="c)
            If i > 0 AndAlso Not line.StartsWith("#") Then values(line.Substring(0, i).Trim) = line.Substring(i + 1).Trim
        Next
        Return values
    End Function

    ''' <summary>
    ''' The styles in StyleFolder, rows: file, id, name (the id), author, site.
    ''' </summary>
    Public Function StyleList() As List(Of String())
        Dim list As New List(Of String())
        If IO.Directory.Exists(StyleFolder) Then
            For Each file As String In IO.Directory.GetFiles(StyleFolder, "*.style")
                Dim values As Dictionary(Of String, String) = ReadStyle(file)
                Dim id As String = IO.Path.GetFileNameWithoutExtension(file)
                Dim author As String = String.Empty, site As String = String.Empty
                values.TryGetValue("author", author)
                values.TryGetValue("site", site)
                list.Add(New String() {file, id, id, author, site})
            Next
        End If
        Return list
    End Function

    ''' <summary>
    ''' The design of style id: the colours the form uses without a style, then every field its
    ''' file names.
    ''' </summary>
    Public Function LoadDesign(ByVal id As String) As Form1.DesignOptions
        Dim design As New Form1.DesignOptions
        With design
            .tabBgColor = SystemColors.Control
            .tabComboBoxTextColor = SystemColors.WindowText
            .colorActivated = SystemColors.GradientActiveCaption
        End With
        Dim boxed As ValueType = design ' ValueType, not Object: VB would copy an Object before each SetValue
        Dim file As String = StyleFolder & id & ".style"
        If id <> String.Empty AndAlso IO.File.Exists(file) Then
            For Each kv As KeyValuePair(Of String, String) In ReadStyle(file)
                Dim field As Reflection.FieldInfo = GetType(Form1.DesignOptions).GetField(kv.Key)
                If field Is Nothing Then Continue For
                If field.FieldType Is GetType(Color) Then
                    field.SetValue(boxed, ColorTranslator.FromHtml(kv.Value))
                Else
                    field.SetValue(boxed, Convert.ChangeType(kv.Value, field.FieldType, Globalization.CultureInfo.InvariantCulture))
                End If
            Next
        End If
        Return DirectCast(boxed, Form1.DesignOptions)
    End Function

    ''' <summary>
    ''' The style id kept in the registry: "" when no such style file exists.
    ''' </summary>
    Public Sub FixPath(ByRef id As String)
        id = IO.Path.GetFileNameWithoutExtension(id)
        If Not IO.File.Exists(StyleFolder & id & ".style") Then id = String.Empty
    End Sub

    ''' <summary>
    ''' Gradient from c1 to c2 (direction = LinearGradientMode), glass = alpha of a white upper half.
    ''' </summary>
    Private Sub Fill(ByVal g As Graphics, ByVal r As Rectangle, ByVal c1 As Color, ByVal c2 As Color, ByVal glass As Byte, ByVal direction As Byte)
        If r.Width <= 0 OrElse r.Height <= 0 Then Exit Sub
        Using b As New LinearGradientBrush(r, c1, c2, CType(direction Mod 4, LinearGradientMode))
            g.FillRectangle(b, r)
        End Using
        If glass > 0 Then
            Using w As New SolidBrush(Color.FromArgb(glass, Color.White))
                g.FillRectangle(w, r.X, r.Y, r.Width, r.Height \ 2)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Items a paint handler draws. The renderer leaves their background, check, image and text
    ''' to it: .NET raises an item's Paint after drawing the item, Mono before.
    ''' </summary>
    Private ReadOnly Painted As New Runtime.CompilerServices.ConditionalWeakTable(Of ToolStripItem, Object)

    Private Function Own(ByVal item As ToolStripItem, ByVal mark As Boolean) As Boolean
        Dim unused As Object = Nothing
        If Painted.TryGetValue(item, unused) Then Return True
        If mark Then Painted.Add(item, Nothing)
        Return mark
    End Function

    Private Class StyleRenderer
        Inherits ToolStripProfessionalRenderer

        Protected Overrides Sub OnRenderMenuItemBackground(ByVal e As ToolStripItemRenderEventArgs)
            If Not Own(e.Item, False) Then MyBase.OnRenderMenuItemBackground(e)
        End Sub

        Protected Overrides Sub OnRenderItemCheck(ByVal e As ToolStripItemImageRenderEventArgs)
            If Not Own(e.Item, False) Then MyBase.OnRenderItemCheck(e)
        End Sub

        Protected Overrides Sub OnRenderItemImage(ByVal e As ToolStripItemImageRenderEventArgs)
            If Not Own(e.Item, False) Then MyBase.OnRenderItemImage(e)
        End Sub

        Protected Overrides Sub OnRenderItemText(ByVal e As ToolStripItemTextRenderEventArgs)
            If Not Own(e.Item, False) Then MyBase.OnRenderItemText(e)
        End Sub

        Protected Overrides Sub OnRenderToolStripBackground(ByVal e As ToolStripRenderEventArgs)
            Dim r As New Rectangle(Point.Empty, e.ToolStrip.Size)
            If TypeOf e.ToolStrip Is ToolStripDropDown Then
                Fill(e.Graphics, r, D.menuItemBackgroundColor1, D.menuItemBackgroundColor2, D._glassBackground, 0)
            ElseIf TypeOf e.ToolStrip Is StatusStrip Then
                Fill(e.Graphics, r, D.statusBarColor1, D.statusBarColor2, D._glassStatusBar, D._directionStatusBar)
            ElseIf TypeOf e.ToolStrip Is MenuStrip Then
                Fill(e.Graphics, r, D.topMenuColor1, D.topMenuColor2, D._glassTopMenu, D._directionTopMenu)
            Else
                Fill(e.Graphics, r, D.toolBarColor1, D.toolBarColor2, D._glassToolBar, D._directionToolBar)
            End If
        End Sub

        Protected Overrides Sub OnRenderImageMargin(ByVal e As ToolStripRenderEventArgs)
            Fill(e.Graphics, e.AffectedBounds, D.menuItemSquareColor1, D.menuItemSquareColor2, D._glassMenuSquare, 0)
        End Sub

        Protected Overrides Sub OnRenderToolStripBorder(ByVal e As ToolStripRenderEventArgs)
            If TypeOf e.ToolStrip Is ToolStripDropDown Then
                Using p As New Pen(D.menuItemColorBorder)
                    e.Graphics.DrawRectangle(p, 0, 0, e.ToolStrip.Width - 1, e.ToolStrip.Height - 1)
                End Using
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Tool strip or context menu: the style's renderer, for its drop-downs too (dropped again
    ''' without a style). With a style, form: back and text colour; panel: text colour, combo
    ''' boxes and links inside it.
    ''' </summary>
    Public Sub ApplyTheme(ByVal c As Control)
        If TypeOf c Is ToolStrip Then
            Dim ts As ToolStrip = DirectCast(c, ToolStrip)
            If Styled() Then
                ts.Renderer = New StyleRenderer
            ElseIf TypeOf ts.Renderer Is StyleRenderer Then
                ts.RenderMode = ToolStripRenderMode.ManagerRenderMode
            End If
            For Each item As ToolStripItem In ts.Items
                ApplyTheme(item)
            Next
        ElseIf Styled() AndAlso TypeOf c Is Form Then
            c.BackColor = D.bgColor1
            c.ForeColor = D.bgTextColor
        ElseIf Styled() Then
            c.ForeColor = D.tabTextColor
            ThemeChildren(c)
        End If
    End Sub

    ''' <summary>
    ''' A drop-down item (menu item, split button): its drop-down.
    ''' </summary>
    Public Sub ApplyTheme(ByVal item As ToolStripItem)
        If TypeOf item Is ToolStripDropDownItem Then ApplyTheme(DirectCast(item, ToolStripDropDownItem).DropDown)
    End Sub

    Private Sub ThemeChildren(ByVal c As Control)
        For Each child As Control In c.Controls
            If TypeOf child Is ComboBox Then child.BackColor = D.tabComboBoxColor : child.ForeColor = D.tabComboBoxTextColor
            If TypeOf child Is LinkLabel Then DirectCast(child, LinkLabel).LinkColor = D.tabHyperlinkColor
            ThemeChildren(child)
        Next
    End Sub

    ''' <summary>
    ''' Menu, tool and status strips: the renderer and the text colour.
    ''' </summary>
    Public Sub ApplyStyle(ByVal ts As ToolStrip)
        ApplyTheme(ts)
        If Not Styled() Then Exit Sub
        If TypeOf ts Is MenuStrip Then
            ts.ForeColor = D.topMenuTextColor
        ElseIf Not TypeOf ts Is StatusStrip Then
            ts.ForeColor = D.toolBarTBoxTextColor
            For Each item As ToolStripItem In ts.Items
                If TypeOf item Is ToolStripTextBox OrElse TypeOf item Is ToolStripComboBox Then item.BackColor = D.toolBarTBoxBgColor
            Next
        End If
    End Sub

    ''' <summary>
    ''' Paint handler of the tab items (vid1 to vid7): tab bar colours, checked = active tab.
    ''' </summary>
    Public Sub PaintTabItem(ByVal sender As Object, ByVal e As PaintEventArgs)
        Dim item As ToolStripItem = DirectCast(sender, ToolStripItem)
        If Not Styled() OrElse Not Own(item, True) Then Exit Sub
        Dim menuItem As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
        Dim r As New Rectangle(Point.Empty, item.Size)
        If menuItem IsNot Nothing AndAlso menuItem.Checked Then
            Fill(e.Graphics, r, D.tabBarCheckedColor1, D.tabBarCheckedColor2, D._glassTabChecked, D._directionTabBar)
        Else
            Fill(e.Graphics, r, D.tabBarColor1, D.tabBarColor2, D._glassTabBar, D._directionTabBar)
        End If
        Using p As New Pen(D.tabBarBorder)
            e.Graphics.DrawRectangle(p, 0, 0, r.Width - 1, r.Height - 1)
        End Using
        DrawContent(e.Graphics, item, r, D.tabBarForeColor, TextFormatFlags.HorizontalCenter)
    End Sub

    ''' <summary>
    ''' Paint handler of the preview panels: border, and the style's picture when
    ''' AppConfig.ShowStyleImage is on.
    ''' </summary>
    Public Sub PaintPreviewPanel(ByVal sender As Object, ByVal e As PaintEventArgs)
        Dim panel As Control = DirectCast(sender, Control)
        If Not Styled() Then Exit Sub
        Dim picture As String = StyleFolder & D.imgName
        If AppConfig.ShowStyleImage AndAlso D.imgName <> String.Empty AndAlso IO.File.Exists(picture) Then
            Using img As Image = Image.FromFile(picture)
                e.Graphics.DrawImage(img, panel.Width - img.Width, panel.Height - img.Height, img.Width, img.Height)
            End Using
        End If
        Using p As New Pen(D.tabBarBorder)
            e.Graphics.DrawRectangle(p, 0, 0, panel.Width - 1, panel.Height - 1)
        End Using
    End Sub

    ''' <summary>
    ''' Paint handler of menu and drop-down items: background (highlighted while selected), the
    ''' image square, a check mark, the image and the text.
    ''' </summary>
    Public Sub PaintItem(ByVal sender As Object, ByVal e As PaintEventArgs)
        Dim item As ToolStripItem = DirectCast(sender, ToolStripItem)
        If Not Styled() OrElse Not Own(item, True) Then Exit Sub
        Dim r As New Rectangle(Point.Empty, item.Size)
        Dim square As Integer = If(item.IsOnDropDown, 24, 0)
        Dim textColor As Color = D.menuItemTextColor
        If Not item.Enabled Then
            textColor = D.menuItemTextColorDisabled
            Fill(e.Graphics, r, D.menuItemBackgroundColor1, D.menuItemBackgroundColor2, D._glassBackground, 0)
        ElseIf item.Selected Then
            textColor = D.menuItemTextColorOver
            Fill(e.Graphics, r, D.menuItemHighlightColor1, D.menuItemHighlightColor2, D._glassMenuItem, 0)
            Using p As New Pen(D.menuItemColorBorder)
                e.Graphics.DrawRectangle(p, 0, 0, r.Width - 1, r.Height - 1)
            End Using
        Else
            Fill(e.Graphics, r, D.menuItemBackgroundColor1, D.menuItemBackgroundColor2, D._glassBackground, 0)
        End If
        If square > 0 AndAlso Not item.Selected Then Fill(e.Graphics, New Rectangle(0, 0, square, r.Height), D.menuItemSquareColor1, D.menuItemSquareColor2, D._glassMenuSquare, 0)
        Dim menuItem As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
        If menuItem IsNot Nothing AndAlso menuItem.Checked AndAlso item.Image Is Nothing Then
            Fill(e.Graphics, New Rectangle(3, 3, 18, r.Height - 6), D.menuItemHighlightColor1, D.menuItemHighlightColor2, D._glassChecked, 0)
            Using p As New Pen(textColor, 2)
                Dim y As Integer = r.Height \ 2
                e.Graphics.DrawLines(p, New Point() {New Point(7, y), New Point(10, y + 3), New Point(16, y - 4)})
            End Using
        End If
        DrawContent(e.Graphics, item, New Rectangle(square, 0, r.Width - square, r.Height), textColor, TextFormatFlags.Left)
    End Sub

    Private Sub DrawContent(ByVal g As Graphics, ByVal item As ToolStripItem, ByVal r As Rectangle, ByVal textColor As Color, ByVal align As TextFormatFlags)
        If item.Image IsNot Nothing Then
            Dim size As Integer = Math.Min(16, r.Height)
            g.DrawImage(item.Image, If(item.IsOnDropDown, 4, r.X + 4), (r.Height - size) \ 2, size, size)
            If Not item.IsOnDropDown Then r = New Rectangle(r.X + size + 6, 0, r.Width - size - 6, r.Height)
        End If
        TextRenderer.DrawText(g, item.Text, item.Font, New Rectangle(r.X + 4, r.Y, r.Width - 8, r.Height), textColor, align Or TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine)
    End Sub

    ''' <summary>
    ''' Repaints the form after a resize or a style change.
    ''' </summary>
    Public Sub RefreshLayout(ByVal f As Form)
        f.Invalidate(True)
    End Sub

    ''' <summary>
    ''' frmPrev's tool strip: the style's renderer and item painter.
    ''' </summary>
    Public Sub Glass_setup(ByVal ts As ToolStrip)
        ApplyStyle(ts)
        For Each item As ToolStripItem In ts.Items
            RemoveHandler item.Paint, AddressOf PaintItem
            If Styled() Then AddHandler item.Paint, AddressOf PaintItem
        Next
    End Sub

    ''' <summary>
    ''' frmPrev's window: the style's colours.
    ''' </summary>
    Public Sub Set_formDesign(ByVal ts As ToolStrip)
        If Styled() AndAlso ts.FindForm IsNot Nothing Then ApplyTheme(ts.FindForm)
    End Sub
End Module

Partial Public Class Form1
    ''' <summary>
    ''' Registry value name of the active style, as HandleFormLoad reads it.
    ''' </summary>
    Friend ReadOnly Property StyleValueName() As String
        Get
            Return _misc(13)
        End Get
    End Property
End Class
