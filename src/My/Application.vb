Namespace My
    ' The activation dialog opens first; it shows the main window itself, so the program ends
    ' when its last form closes, not when the dialog does.
    Partial Friend Class MyApplication
        Public SourceMode As Integer

        Public Sub New()
            MyBase.New(ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutdownStyle = ApplicationServices.ShutdownMode.AfterAllFormsClose
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.PhotoLaboratory._Aktivace
        End Sub
    End Class

End Namespace
