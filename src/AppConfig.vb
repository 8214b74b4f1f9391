''' <summary>
''' The program's options while it runs: the active style, the output subfolder name, the
''' language name and the three option switches read by LoadSettings (Form1.Mask) and set by the
''' options dialog (nastaveni).
''' </summary>
Module AppConfig
    ''' <summary>
    ''' Id of the active style (its file name in PaintHandlers.StyleFolder); empty = no style.
    ''' </summary>
    Public ActiveStyle As String = String.Empty
    Public LanguageName As String = String.Empty
    ''' <summary>
    ''' The options dialog's switches: preview quality, the dimensions shown on the preview, and
    ''' the style's picture painted.
    ''' </summary>
    Public PreviewQuality As Boolean = True
    Public ShowPreviewDimensions As Boolean = True
    Public ShowStyleImage As Boolean = True
    ''' <summary>
    ''' Registry value name of the output subfolder name (nastaveni's SavePazz).
    ''' </summary>
    Public Const SubfolderValueName As String = "SavePazz"
    Private _subfolder As String

    ''' <summary>
    ''' Output subfolder name; read from the registry on first use, default Messages(49) as in
    ''' nastaveni.Save.
    ''' </summary>
    Public Property SubfolderName() As String
        Get
            If _subfolder Is Nothing Then _subfolder = CStr(Config.ReadSetting(SubfolderValueName, ResourceTable.Messages(49)))
            Return _subfolder
        End Get
        Set(ByVal value As String)
            _subfolder = value
        End Set
    End Property


    ''' <summary>
    ''' Activates style id ("" = none): loads its file into Form1.design, applies it through
    ''' DesignStart and, with store, keeps the choice for the next start.
    ''' </summary>
    Public Sub ActivateStyle(ByVal id As String, ByVal store As Boolean)
        Dim f As Form1 = My.Forms.Form1
        ActiveStyle = id
        f.design = PaintHandlers.LoadDesign(id)
        f.DesignStart()
        If ActiveStyle = String.Empty Then f.nastaveni()
        PaintHandlers.RefreshLayout(f)
        If store Then Config.WriteValue(f.StyleValueName, ActiveStyle)
    End Sub

End Module
