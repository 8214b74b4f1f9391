' Holds the state that the rest of the form shares: file lists and indexes, the source, originals
' and preview folders, the size and format lookup tables, the effect, mask, rotation and zoom
' choices, the text labels, and the preview panels. The constructor only builds the designer
' controls, so every field here starts at the value given in its declaration. Dispose frees the
' designer component container before the base form disposes itself.
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports Microsoft.Win32
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Drawing.Drawing2D
Imports System.IO.Compression

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "own variables"
    Private RowIndex As Integer = 0
    Private FileIndex As Integer = 0
    ''' <summary>
    ''' Image.GetThumbnailImage needs a delegate of this type. It is bound to ludva once here, so
    ''' the same instance can be passed on every thumbnail call.
    ''' </summary>
    Private _thumbnailAbortCallback As New System.Drawing.Image.GetThumbnailImageAbort(AddressOf ludva)
    Public FileData As New ArrayList
    Private PreviousIndex As Short = -1
    Private _autoRefresh As Boolean = True
    Private _currentState As New ImageDimensions
    Private BackgroundColor As Color = Color.Transparent
    Public rezim As _rezim = _rezim._normalni
    Private _fileList As New ArrayList
    Private SourceFolder As String = String.Empty
    Private OriginalsFolder As String = String.Empty
    Private PreviewFolder As String = String.Empty
    Private _patternChanged As Boolean = True
    ''' <summary>
    ''' Each of the 11 rows, indexed 0 to 10, is width, height, a third value and a label. Because
    ''' the array is String, the numeric literals are stored as text (640 becomes "640"), so readers
    ''' must parse them. Rows 8 to 10 leave width and height at zero and set only the third column,
    ''' to 25, 50 and 75.
    ''' </summary>
    Private _formatTable(,) As String = {{0, 0, 0, ""}, {0, 0, 0, StringTable.GetString(464221382)}, {0, 0, 0, ""}, {640, 480, 0, StringTable.GetString(464221399)}, {720, 486, 0, StringTable.GetString(464221419)}, {720, 576, 0, StringTable.GetString(464221438)}, {800, 600, 0, ""}, _
    {0, 0, 0, ""}, {0, 0, 25, ""}, {0, 0, 50, ""}, {0, 0, 75, ""}}    'velikosti formatu 0-10
    ''' <summary>
    ''' Shared, so all instances use one 6-by-3 table. Rows 1 and 2 fill only their first column.
    ''' </summary>
    Private Shared _formatTypes(,) As String = {{StringTable.GetString(464215709), StringTable.GetString(464221426), StringTable.GetString(464215709)}, {StringTable.GetString(464221316), "", ""}, {StringTable.GetString(464221342), "", ""}, {StringTable.GetString(464221331), "", StringTable.GetString(464221372)}, {StringTable.GetString(464221360), "", StringTable.GetString(464221372)}, {StringTable.GetString(464222043), "", StringTable.GetString(464221372)}}    'typy formatu 0-5
    Public ImageFormats(,) As String = {{StringTable.GetString(464222058), StringTable.GetString(464222079), StringTable.GetString(464221966)}, {StringTable.GetString(464221952), StringTable.GetString(464221978), StringTable.GetString(464221994)}, {StringTable.GetString(464222012), StringTable.GetString(464222006), StringTable.GetString(464222150)}, {StringTable.GetString(464222168), StringTable.GetString(464222189), StringTable.GetString(464222204)}}
    ''' <summary>
    ''' These are the characters Windows rejects in file names. Chr(34) supplies the double quote,
    ''' which cannot be written directly inside a quoted literal.
    ''' </summary>
    Public nepovolene_znaky() As Char = {"*", "/", "\", "{", "}", "?", ":", "|", Chr(34), "<", ">"}
    'stare efekty
    Private _outputNames As New ArrayList
    Private _overwriteAll As Boolean = False
    Private _existingFiles As New ArrayList
    Private FailedConversions As New ArrayList

    '2007 novy efekt
    Public pouzity_efekt As EffectType = EffectType.None
    Public pouzita_maska As _maska = _maska._nic
    Private _zoomFactor As Single = 1
    Private _zoomMode As ZoomMode = ZoomMode.None
    Public pouzite_otoceni As otoceni = otoceni.None
    Public mark_align As _text_align = _text_align.MiddleCenter       'stred

    Private _defaultDrive As String = String.Empty

    Private _drivesLoaded As Boolean = False
    Private CurrentFolder As String = String.Empty

    Private _textCount As Short = 0 'aktualni promenna pocitadla pro nastavovani textovych popisku
    ''' <summary>
    ''' In VB, (0) is the upper bound, so this starts as a one-element array.
    ''' </summary>
    Public Texty(0) As Text_Format
    ''' <summary>
    ''' Nine slots, each starting at -1.
    ''' </summary>
    Private AlignCursors() As Short = {-1, -1, -1, -1, -1, -1, -1, -1, -1}
    Private LeftMargin As Short = 10
    Private VerticalMargin As Short = 10

    Private MiddleExtents As Short() = {0, 0, 0}

    Private _isDirty As Boolean = False
    Private _isLocked As Boolean = False

    Private _jpegQuality As Integer = 100

    Private UseHighQualityScaling As Boolean = True
    Private OutputWidth As Integer = 0
    Private OutputHeight As Integer = 0
    Private PageIndex As Short = 0

    Private _previewEnabled As Boolean = True
    ''' <summary>
    ''' Starts with a single element, upper bound 0.
    ''' </summary>
    Private _previewPanels(0) As Panel

    ''' <summary>
    ''' SByte holds only -128 to 127, which is enough for the -1 start value and small counts.
    ''' </summary>
    Private _lastPanelIndex As SByte = -1
    Private _itemList As New ArrayList

    Private _isInitialized As Boolean = False

    Private _focusedIndex As Short = -1
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit Dispose(True), and only when it exists.
        ' The base call still runs in every case.
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
