' The kinds the Form1 files name but nobody declared. Where two members must be one value for a
' branch of the code to be reachable, they share it.
Public Enum LoadMode
    oblibene = 0
    [Default] = 0
End Enum

Public Enum LoadMode2
    Normal = 0
    [Default] = 0
    start_upd = 0
    _aktual = 0
End Enum

Public Enum LoadMode3
    None = 0
    _k_analyze = 1
    [Default] = 2
    vyfiltrovane = 3
    help = 4
    Texty = 5
End Enum

Public Enum DrawMode2
    draw2 = 0
    conv_Aux = 1
    oriznout = 1
    kontrola = 2
    nic = 3
    stred = 4
End Enum

Public Enum DragStage
    poradiTextu = 0
    tbTexty = 1
    is_leave = 2
End Enum

Public Enum RotateDirection
    rrot = 0
    Left = 0
    Right = 1
    _posun_dol = 2
    _posun_nahoru = 3
End Enum

Public Enum ZoomMode
    _bila = 0
    Pixels = 1
    procenta = 1
    Percent = 2
    pixely = 2
End Enum

Public Enum CaseMode
    source = 0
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
