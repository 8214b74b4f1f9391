Partial Public Class Form1
    Inherits Form

#Region "Aspect #1 Windows form generated components and initializations"

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these fields. Assigning a different control to a
    ''' field moves those handlers from the old instance to the new one, so replacing a control
    ''' keeps its event wiring. Friend makes every field reachable from any code in the assembly,
    ''' not just this form.
    ''' </summary>
    Friend WithEvents ResultsList As ListView
    Friend WithEvents StatusBar As StatusStrip
    Friend WithEvents StatusMessage As ToolStripStatusLabel
    ''' <summary>
    ''' ThumbnailImages, FilterImages and ToolIcons are separate ImageList instances, so an image
    ''' index only has meaning within the list it came from.
    ''' </summary>
    Friend WithEvents ThumbnailImages As ImageList
    Friend WithEvents FilterImages As ImageList
    Friend WithEvents RefreshTimer As Timer
    Friend WithEvents TitleLabel As Label
    Friend WithEvents PreviewPicture As PictureBox
    Friend WithEvents OpenButton As Button
    Friend WithEvents PaperSizeBox As ComboBox
    Friend WithEvents CaptionLabel As Label
    Friend WithEvents HeaderLabel As Label
    Friend WithEvents FooterLabel As Label
    Friend WithEvents DetailLabel As Label
    Friend WithEvents JobProgress As ToolStripProgressBar
    Friend WithEvents TrayIcon As NotifyIcon
    Friend WithEvents TimeStatus As ToolStripStatusLabel
    Friend WithEvents ElapsedLabel As Label
    Friend WithEvents TintDialog As ColorDialog
    Friend WithEvents TintLabel As Label
    Friend WithEvents ApplyButton2 As Button
    Friend WithEvents ExposureLabel As Label
    Friend WithEvents AutoLevelCheck As CheckBox
    Friend WithEvents ResetButton As Button
    Friend WithEvents HintTips As ToolTip
    Friend WithEvents MainMenu As MenuStrip
    Friend WithEvents FileMenu As ToolStripMenuItem
    Friend WithEvents OpenMenuItem2 As ToolStripMenuItem
    Friend WithEvents MenuDivider As ToolStripSeparator
    Friend WithEvents SaveMenuItem As ToolStripMenuItem
    Friend WithEvents ExitMenuItem As ToolStripMenuItem
    Friend WithEvents FilterBox As ComboBox
    Friend WithEvents RotateButton As Button
    Friend WithEvents SharpenCheck As CheckBox
    Friend WithEvents CropButton As Button
    Friend WithEvents AdjustmentsGroup As GroupBox
    Friend WithEvents ZoomLabel As Label
    Friend WithEvents ScaleLabel As Label
    Friend WithEvents CaptionBox As TextBox
    Friend WithEvents CaptionHint As Label
    Friend WithEvents PresetBox As ComboBox
    Friend WithEvents PresetLabel As Label
    Friend WithEvents GrayscaleCheck As CheckBox
    Friend WithEvents SepiaCheck As CheckBox
    Friend WithEvents EditToolbar As ToolStrip
    Friend WithEvents ToolIcons As ImageList
    Friend WithEvents AutoSaveTimer As Timer
    Friend WithEvents StrengthPicker As NumericUpDown
    Friend WithEvents ThumbnailPicture As PictureBox
    Friend WithEvents HistogramLabel As Label
    Friend WithEvents HistogramTitle As Label
    Friend WithEvents PositionScroll As HScrollBar
    Friend WithEvents HelpLink As LinkLabel
    Friend WithEvents ShowGridCheck As CheckBox
    Friend WithEvents ToolbarSave As ToolStripButton
    Friend WithEvents QueueList As ListBox
    Friend WithEvents ClearButton As Button
    Friend WithEvents SaveButton As Button
    Friend WithEvents TextCharComboBox As ComboBox

#End Region
End Class
