''' <summary>
''' The pictures the program ships (blank placeholders in My/Resources.resx) and the setting.ini
''' template the activation dialog restores.
''' </summary>
Public Module Icons
    ''' <summary>
    ''' The setting.ini template: the product name on line 0, "###" on line 1 (first start), a
    ''' Code line the dialog rewrites, 21 lines and more than 200 bytes. No other line holds "#"
    ''' or "Code", since the dialog replaces those.
    ''' </summary>
    Public Function SettingsTemplate() As String
        Dim lines As String() = { _
            "[" & Application.ProductName & "]", _
            "###", _
            "Code=0.0.0.0", _
            "; Written by the program at its first start and checked at every start.", _
            "; When this file is missing, shorter than 200 bytes or altered, the program", _
            "; writes it again from its template and the host key changes.", _
            ";", ";", ";", ";", ";", ";", ";", ";", ";", ";", ";", ";", ";", ";", ";"}
        Return String.Join(vbCrLf, lines) & vbCrLf
    End Function

    Public Function GetLogo() As Image
        Return My.Resources.logo
    End Function

    Public Function FolderImage() As Image
        Return My.Resources.folder
    End Function

    Public Function DefaultThumbnail() As Image
        Return My.Resources.thumbnail
    End Function
End Module

Public Module ImageResources
    Private texture As Image

    Public Function RotationsGet() As Image
        Return My.Resources.rotations
    End Function

    ''' <summary>Tiled over the preview window, so it is loaded once.</summary>
    Public ReadOnly Property TextureLeather() As Image
        Get
            If texture Is Nothing Then texture = My.Resources.texture_leather
            Return texture
        End Get
    End Property

    Public Function Overlay() As Image
        Return My.Resources.overlay
    End Function
End Module
