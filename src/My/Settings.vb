Namespace My
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.PhotoLaboratory.My.MySettings
            Get
                ' Always returns MySettings.Default, so all callers read and change one shared
                ' settings object.
                Return Global.PhotoLaboratory.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
