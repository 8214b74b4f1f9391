' Declares the form's controls as WithEvents fields, so methods with Handles clauses can receive
' their events.
Partial Public Class Form1
    Inherits Form

#Region "Windows form generated components and initializations"

    Friend WithEvents _statusBar As StatusStrip
    Friend WithEvents _heightCaptionLabel As Label
    Friend WithEvents _widthLabel As Label
    Friend WithEvents AdjustmentsGroup As GroupBox
    Friend WithEvents _textCharComboBox As ComboBox

#End Region
End Class
