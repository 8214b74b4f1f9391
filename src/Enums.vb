' The kinds the Form1 files name but nobody declared.
Public Enum LoadMode
    oblibene = 0
End Enum

Public Enum StatusMode
    ''' <summary>
    ''' RefreshStatus acts only on Normal; it is the only member, so every call updates the count
    ''' label.
    ''' </summary>
    Normal = 0
End Enum

Public Enum ListingMode
    None = 0
    _k_analyze = 1
    ''' <summary>
    ''' Refresh and delete both relist through Nacti with Default and an empty path.
    ''' </summary>
    [Default] = 2
    vyfiltrovane = 3
    help = 4
    Texty = 5
End Enum

Public Enum EffectDrawMode
    draw2 = 0
    oriznout = 1
    kontrola = 2
    nic = 3
    stred = 4
End Enum

Public Enum DragStage
    Drop = 0
    Over = 1
    Leave = 2
End Enum

Public Enum RotateDirection
    Left = 0
    Right = 1
    _posun_dol = 2
    _posun_nahoru = 3
End Enum

Public Enum ZoomMode
    None = 0
    Pixels = 1
    Percent = 2
End Enum

Public Enum CaseMode
    source = 0
    ''' <summary>
    ''' _nazev has no Case of its own in Config.FormatText, so it reaches Case Else: the file name
    ''' without extension.
    ''' </summary>
    _nazev = 1
    _tip = 2
    Proper = 3
End Enum

Public Enum ProcessingMode
    Preview = 0
    file = 1
End Enum

Public Enum ProcessResult
    proved_befng = 0
    pouzity_stejny_format = 1
    chyba = 2
End Enum
