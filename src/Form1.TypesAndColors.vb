' Declares the enums and structures Form1 uses for its tabs, modes, effects, masks, rotations,
' caption alignment and caption formatting, plus a theme built from system colours. Caption
' controls write their values into the selected Texty entry, and Texty's index is the list box
' position plus one. A colour change takes three steps: ShowColorMenu stores the button in
' _activeButton and opens the colour menu, either menu item then calls ApplyPickedColor, and
' ApplyPickedColor paints the button and picks the preview to refresh from the button's Name. The
' scroll handlers copy scroll bar positions into their numeric boxes.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.Security.Permissions



Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '/*** Zmena UI ***/
    Public Enum MainTab
        ''' <summary>
        ''' Values follow declaration order, so tabZmensit is 0 and tabExport is 6.
        ''' </summary>
        tabZmensit
        tabText
        tabEfekty
        tabOkraj
        tabMask
        tabMark
        tabExport
    End Enum

    ''' <summary>
    ''' Both arrays are Nothing in a new instance until something assigns them.
    ''' </summary>
    Private Structure ImageDimensions
        Public LeftEdges() As Integer
        Public RightEdges() As Integer
        Public Scale As Single
    End Structure

    Structure DesignOptions
        ''' <summary>
        ''' DefaultDesign never sets the glass and direction bytes, so they stay 0.
        ''' </summary>
        Dim _glassTopMenu As Byte
        Dim _glassToolBar As Byte
        Dim _glassStatusBar As Byte
        Dim _glassTabBar As Byte
        Dim _glassTabChecked As Byte
        Dim _glassMenuSquare As Byte
        Dim _glassMenuItem As Byte
        Dim _glassChecked As Byte
        Dim _glassBackground As Byte

        '/*** Smery ***/
        Dim _directionTopMenu As Byte
        Dim _directionToolBar As Byte
        Dim _directionStatusBar As Byte
        Dim _directionTabBar As Byte

        '/*** Obrazek ***/
        Dim imgName As String

        '/*** Barvy ***/
        Dim statusBarColor1 As Color
        Dim statusBarColor2 As Color

        Dim topMenuColor1 As Color
        Dim topMenuColor2 As Color
        Dim topMenuCheckedColor1 As Color
        Dim topMenuCheckedColor2 As Color

        Dim topMenuColorBorder As Color
        Dim topMenuTextColor As Color

        Dim toolBarColor1 As Color
        Dim toolBarColor2 As Color
        Dim toolBarTBoxBgColor As Color
        Dim toolBarTBoxTextColor As Color

        Dim menuItemBackgroundColor1 As Color
        Dim menuItemBackgroundColor2 As Color

        Dim menuItemHighlightColor1 As Color
        Dim menuItemHighlightColor2 As Color

        Dim menuItemSquareColor1 As Color
        Dim menuItemSquareColor2 As Color

        Dim menuItemColorBorder As Color
        Dim menuItemTextColor As Color
        Dim menuItemTextColorOver As Color
        Dim menuItemTextColorDisabled As Color

        Dim bgColor1 As Color
        Dim bgColor2 As Color
        Dim bgTextColor As Color

        Dim tabHyperlinkColor As Color

        Dim tabBarBorder As Color
        Dim tabBarForeColor As Color
        Dim tabBarColor1 As Color
        Dim tabBarColor2 As Color
        Dim tabBarCheckedColor1 As Color
        Dim tabBarCheckedColor2 As Color
        Dim tabBgColor As Color
        Dim tabTextColor As Color
        Dim tabComboBoxColor As Color
        Dim tabComboBoxTextColor As Color

        Dim colorActivated As Color
    End Structure

    ''' <summary>
    ''' The colours of DesignOptions until a style file sets them, so that highlights, the font
    ''' list and the panels paint in plain system colours.
    ''' </summary>
    Private Shared Function DefaultDesign() As DesignOptions
        ' A structure variable starts with every field at its default: bytes 0, imgName Nothing
        ' and every Color Color.Empty. The lines below fill imgName and every Color field.
        Dim d As DesignOptions
        d.imgName = String.Empty
        ' Both ends of each numbered colour pair get the same value. The SystemColors values are
        ' read when this runs, so they follow the current Windows colour scheme.
        d.statusBarColor1 = SystemColors.Control : d.statusBarColor2 = SystemColors.Control
        d.topMenuColor1 = SystemColors.MenuBar : d.topMenuColor2 = SystemColors.MenuBar
        d.topMenuCheckedColor1 = SystemColors.MenuHighlight : d.topMenuCheckedColor2 = SystemColors.MenuHighlight
        d.topMenuColorBorder = SystemColors.ControlDark : d.topMenuTextColor = SystemColors.MenuText
        d.toolBarColor1 = SystemColors.Control : d.toolBarColor2 = SystemColors.Control
        d.toolBarTBoxBgColor = SystemColors.Window : d.toolBarTBoxTextColor = SystemColors.WindowText
        d.menuItemBackgroundColor1 = SystemColors.Menu : d.menuItemBackgroundColor2 = SystemColors.Menu
        d.menuItemHighlightColor1 = SystemColors.MenuHighlight : d.menuItemHighlightColor2 = SystemColors.MenuHighlight
        d.menuItemSquareColor1 = SystemColors.Control : d.menuItemSquareColor2 = SystemColors.Control
        d.menuItemColorBorder = SystemColors.ControlDark : d.menuItemTextColor = SystemColors.MenuText
        d.menuItemTextColorOver = SystemColors.HighlightText : d.menuItemTextColorDisabled = SystemColors.GrayText
        d.bgColor1 = SystemColors.Control : d.bgColor2 = SystemColors.Control : d.bgTextColor = SystemColors.ControlText
        ' tabHyperlinkColor and colorActivated are the only fixed colours here, not system ones.
        d.tabHyperlinkColor = Color.Blue
        d.tabBarBorder = SystemColors.ControlDark : d.tabBarForeColor = SystemColors.ControlText
        d.tabBarColor1 = SystemColors.Control : d.tabBarColor2 = SystemColors.Control
        d.tabBarCheckedColor1 = SystemColors.ControlLightLight : d.tabBarCheckedColor2 = SystemColors.ControlLightLight
        d.tabBgColor = SystemColors.Control : d.tabTextColor = SystemColors.ControlText
        d.tabComboBoxColor = SystemColors.Window : d.tabComboBoxTextColor = SystemColors.WindowText
        d.colorActivated = Color.LightSkyBlue
        Return d
    End Function

    Public Enum _rezim
        _normalni
        styl
        Language
    End Enum

    Public Enum EffectType
        None
        RGB
        Sepia
        BW
        CUS
    End Enum

    Public Enum _maska
        _nic
        oval
        round
    End Enum

    ''' <summary>
    ''' The numeric value is the declaration position, not an angle: None is 0, L90 is 1 and R270 is
    ''' 6.
    ''' </summary>
    Public Enum otoceni
        None
        L90
        R90
        L180
        R180
        L270
        R270
    End Enum

    ''' <summary>
    ''' Values run row by row, three to a row. So value \ 3 gives the row and value Mod 3 gives the
    ''' column: MiddleCenter is 4, which is row 1, column 1.
    ''' </summary>
    Public Enum _text_align
        TopLeft
        TopCenter
        TopRight
        MiddleLeft
        MiddleCenter
        MiddleRight
        BottomLeft
        BottomCenter
        BottomRight
    End Enum

    ''' <summary>
    ''' _FontSize, _Transparency and _Type are Bytes, so they hold 0 to 255. The other numeric
    ''' fields are Int16 or Single.
    ''' </summary>
    Public Structure Text_Format
        Public _FontFamily As String
        Public _FontFamilyIndex As Int16
        Public _FontSize As Byte
        Public _Color As Color
        Public _StrokeOnly As Boolean
        Public _Transparency As Byte
        Public _Bold As Boolean
        Public _Italic As Boolean
        Public _Underline As Boolean
        Public _Text As String
        Public _Align As _text_align
        Public _Background As Boolean
        Public _BackgroundColor As Color
        Public _BackgroundTransparency As Int16
        Public _TitleInList As String
        Public LineHeight As Single
        Public LineWidth As Single
        Public _StrokeWidth As Int16
        Public _StrokeColor As Color
        Public _Leading As Int16
        Public _Type As Byte
        Public _Offset As Int16
    End Structure

    Private Sub OnCaptionTypeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _textTypeComboBox.SelectedIndexChanged
        ' _texty is called here before the field is written, while ApplyPickedColor writes the
        ' field first and then calls _texty.
        _texty()
        If (_textListBox.Items.Count > 0) Then
            ' _Type is a Byte, so _textTypeComboBox must have a selection; an index of -1 does not
            ' fit the field.
            Texty(_textListBox.SelectedIndex + 1)._Type = _textTypeComboBox.SelectedIndex
        End If
    End Sub

    Private Sub OnPlaceholderClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Each step of the angle box redraws the mark preview.
    ''' </summary>
    Private Sub OnMarkAngleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _markAngleUpDown.ValueChanged

        _mark_prev()

    End Sub

    Private Sub OnTextMarginChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _textMarginUpDown.ValueChanged
        ' The same order as OnCaptionTypeChanged: _texty runs before _Offset is stored.
        _texty()
        If (_textListBox.Items.Count > 0) Then
            ' CShort rounds a fractional value half to even, so 2.5 gives 2, and _textMarginUpDown must
            ' stay within the Int16 range.
            Texty(_textListBox.SelectedIndex + 1)._Offset = CShort(_textMarginUpDown.Value)
        End If
    End Sub

#Region "/*** Color dialog ***/"

    ''' <summary>
    ''' Transparent goes through ApplyPickedColor like a picked colour, so the button's BackColor
    ''' becomes Color.Transparent too.
    ''' </summary>
    Private Sub OnTransparentColorClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _colorTransparentMenuItem.Click

        ApplyPickedColor(Color.Transparent)

    End Sub

    'Show color dialog
    Private Sub OnPickColorClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _colorColorMenuItem.Click

        ' _activeButton must already be set by ShowColorMenu. The dialog opens on the button's
        ' current colour.
        _colorDialog.Color = _activeButton.BackColor

        ' Only OK applies the colour. Cancel leaves the button and all data unchanged.
        If (_colorDialog.ShowDialog() = Windows.Forms.DialogResult.OK) Then

            ApplyPickedColor(_colorDialog.Color)

        End If

    End Sub

    Private Sub ShowColorMenu(ByVal button As Button)

        _activeButton = button
        ' Offset (0, Height) relative to the button opens the menu just under its bottom-left
        ' corner.
        _colorContextMenu.Show(_activeButton, 0, _activeButton.Height)

    End Sub

    'Color handling
    Public Sub ApplyPickedColor(ByVal colr As Color)

        ' Every button gets the colour first. A button whose name matches no case below changes
        ' only its BackColor.
        _activeButton.BackColor = colr

        Select Case _activeButton.Name

            Case "_LabelTextColor"

                ' The three caption cases need at least one list entry. Each writes the colour
                ' into the selected Texty entry and then calls _texty.
                If (_textListBox.Items.Count > 0) Then

                    Texty(_textListBox.SelectedIndex + 1)._Color = colr
                    _texty()

                End If

            Case "_LabelBorderColor"

                If (_textListBox.Items.Count > 0) Then

                    Texty(_textListBox.SelectedIndex + 1)._StrokeColor = colr
                    _texty()

                End If

            Case "_LabelBackgroundColor"

                If (_textListBox.Items.Count > 0) Then

                    Texty(_textListBox.SelectedIndex + 1)._BackgroundColor = colr
                    _texty()

                End If


            ' The mask, frame, separator and mark cases store colr only in the button's BackColor
            ' set above, then call their preview routine.
            Case "_LabelMaskbackgroundColor", "_LabelMaskColor"

                _mask_prev()


            Case "_labelSimpleFrameColor", "_labelCustomFrameColor"

                Call RefreshBorderPreview()

            Case "_LabelSeparatorColor", "_LabelFrameColor"

                Call RefreshBorderPreview()

            Case "_LabelImageColor"

                _mark_prev()

            Case "_LabelTemplateBGColor"

                ' Only the template case copies colr to the BackgroundColor member.
                BackgroundColor = colr

        End Select

    End Sub

    Private Sub OnMarkTransparencyScroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _markHScrollBar.Scroll

        ' Assigning a NumericUpDown Value outside its Minimum to Maximum throws
        ' ArgumentOutOfRangeException, so the box's range must cover the scroll bar's range.
        _markTransparencyUpDown.Value = _markHScrollBar.Value
        _mark_prev()

    End Sub

    Private Sub SyncNumericBoxes(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _effectsRHScrollBar.Scroll, _effectsGHScrollBar.Scroll, _effectsBHScrollBar.Scroll

        ' All three boxes are rewritten whichever bar moved, so the boxes always match all three
        ' bars.
        _effectsRUpDown.Value = _effectsRHScrollBar.Value
        _effectsGUpDown.Value = _effectsGHScrollBar.Value
        _effectsBUpDown.Value = _effectsBHScrollBar.Value

    End Sub

    Private Sub OnMaskTransparencyScroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _maskTransHScrollBar.Scroll

        ' Converts 0 to 255 into a percentage: 255 gives 100, and 128 gives 128 / 255 * 100, about
        ' 50.2.
        _maskTransUpDown.Value = _maskTransHScrollBar.Value / 255 * 100
        _mask_prev()

    End Sub

#End Region

End Class
