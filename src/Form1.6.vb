Imports System.IO, System.Math, System.Threading, System.Globalization

Partial Public Class Form1
    Inherits Form

    ''' <summary>
    ''' WithEvents lets handlers elsewhere in this class attach through Handles clauses. Assigning a
    ''' different control to one of these fields moves those handlers to the new instance, and
    ''' setting it to Nothing detaches them.
    ''' </summary>
    Friend WithEvents maskPosCheckBox As CheckBox
    Friend WithEvents maskPosProcComboBox As ComboBox
    Friend WithEvents maskPosYUpDown As NumericUpDown
    Friend WithEvents maskPosYLabel As Label
    Friend WithEvents maskPosXUpDown As NumericUpDown
    Friend WithEvents maskPosXLabel As Label
    Friend WithEvents maskRoundRadiusPxLabel As Label
    Friend WithEvents maskTransGroupBox As GroupBox
    Friend WithEvents borderTransRevCheckBox As CheckBox
    Friend WithEvents exportBgColorLabel As Label
    Friend WithEvents exportColorButton As Button
    ''' <summary>
    ''' As with every control here, only the thread that created the form may change it. Other
    ''' threads must go through Invoke or BeginInvoke.
    ''' </summary>
    Friend WithEvents progressLabel As Label

    ''' <summary>
    ''' Friend makes these controls reachable from any code in the same assembly, not just from this
    ''' form.
    ''' </summary>
    Friend WithEvents resizeTabPanel As Panel
    Friend WithEvents exportTabPanel As Panel
    Friend WithEvents textTabPanel As Panel
    Friend WithEvents effectsTabPanel As Panel
    Friend WithEvents borderTabPanel As Panel
    Friend WithEvents maskTabPanel As Panel
    Friend WithEvents markTabPanel As Panel

    Friend WithEvents tabMenuStrip As MenuStrip
    Friend WithEvents tabControl As TabControl
    Friend WithEvents tabPage1 As TabPage
    Friend WithEvents tabPage2 As TabPage
    Friend WithEvents tabPage3 As TabPage
    Friend WithEvents tabPage4 As TabPage
    Friend WithEvents tabPage5 As TabPage
    Friend WithEvents tabPage6 As TabPage
    Friend WithEvents tabPage7 As TabPage
    Friend WithEvents toolbarSeparator1 As ToolStripSeparator
    Friend WithEvents imageDimToolStripLabel As ToolStripLabel
    Friend WithEvents resizePictureBox As PictureBox
    Friend WithEvents markAngleUpDown As NumericUpDown
    Friend WithEvents borderColorGroupBox As GroupBox
    Friend WithEvents resizePresetToolStrip As ToolStrip

    ''' <summary>
    ''' Each toolbar button raises its own events, so every button needs its own handler binding.
    ''' </summary>
    Friend WithEvents resizeSaveToolStripButton As ToolStripButton
    Friend WithEvents resizeCopyToolStripButton As ToolStripButton
    Friend WithEvents resizeDeleteToolStripButton As ToolStripButton

    Friend WithEvents resizeToolStripTextBox As ToolStripTextBox
    Friend WithEvents styleRefreshButton As Button
    Friend WithEvents presetsGroupBox As GroupBox
    Friend WithEvents rotateR1RadioButton As RadioButton
    Friend WithEvents qualityUpDown As NumericUpDown
    Friend WithEvents qualityComboBox As ComboBox
    Friend WithEvents qualityLabel As Label
    Friend WithEvents qualityProcLabel As Label
    Friend WithEvents rotateR3RadioButton As RadioButton
    Friend WithEvents rotateR2RadioButton As RadioButton
    Friend WithEvents markAngleLabel As Label
    Friend WithEvents commandMenuItem As ToolStripMenuItem
    Friend WithEvents commandStartMenuItem As ToolStripMenuItem
    Friend WithEvents commandStopMenuItem As ToolStripMenuItem
    Friend WithEvents separator10 As ToolStripSeparator
    Friend WithEvents commandSortWhMenuItem As ToolStripMenuItem
    Friend WithEvents startToolStripButton As ToolStripButton
    Friend WithEvents commandRefreshMenuItem As ToolStripMenuItem
    Friend WithEvents separator11 As ToolStripSeparator
    Friend WithEvents borderToothGroupBox As GroupBox
    Friend WithEvents borderToothCheckBox As CheckBox
    Friend WithEvents borderLineCheckBox As CheckBox
    Friend WithEvents borderLineUpDown As NumericUpDown

End Class
