''' <summary>
''' The program's options while it runs: the active style, the output subfolder name, the
''' language name and the three option switches read by LoadSettings (Form1.Mask) and set by the
''' options dialog (nastaveni).
''' </summary>
Module AppConfig
    ''' <summary>
    ''' Id of the active style (its file name in PaintHandlers.StyleFolder); empty = no style.
    ''' </summary>
    Public PaintOption As String = String.Empty
    Public LanguageName As String = String.Empty
    ''' <summary>
    ''' nastaveni: OptionA = preview quality, OptionB = show the dimensions on the preview,
    ''' OptionC = paint the style's picture.
    ''' </summary>
    Public OptionA As Boolean = True
    Public OptionB As Boolean = True
    Public OptionC As Boolean = True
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

    Public ReadOnly Property _up_folder() As String
        Get
            Return SubfolderName
        End Get
    End Property

    Public ReadOnly Property DaOrezyFotku() As Boolean
        Get
            Return OptionB
        End Get
    End Property

    ''' <summary>
    ''' Activates style id ("" = none): loads its file into Form1.design, applies it through
    ''' DesignStart and, with store, keeps the choice for the next start.
    ''' </summary>
    Public Sub ActivateStyle(ByVal id As String, ByVal store As Boolean)
        Dim f As Form1 = My.Forms.Form1
        PaintOption = id
        f.design = PaintHandlers.LoadDesign(id)
        f.DesignStart()
        If PaintOption = String.Empty Then f.nastaveni()
        PaintHandlers.RefreshLayout(f)
        If store Then Config.WriteValue(f.StyleValueName, PaintOption)
    End Sub

End Module
