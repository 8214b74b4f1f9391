Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents attaches every handler declared with Handles on these fields again whenever a
    ''' field is reassigned, and renaming a field breaks those Handles clauses.
    ''' </summary>
    Friend WithEvents markGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents markPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents openFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents backgroundGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents textSetGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents textTextGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents markDeleteButton As System.Windows.Forms.Button
    Friend WithEvents markBackgroundGroupBox As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' RadioButtons exclude each other only within one parent container, so these three and mark1-3
    ''' stay independent only while they sit in different group boxes.
    ''' </summary>
    Friend WithEvents markBackground3RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents markBackground2RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents markBackground1RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents textBackTransLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' A scroll bar can be dragged only up to Maximum - LargeChange + 1, so a full-range
    ''' transparency value must be set in code or Maximum raised to match.
    ''' </summary>
    Friend WithEvents textBackTransHScrollBar As System.Windows.Forms.HScrollBar
    Friend WithEvents textBackTransValueLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal kept within Minimum and Maximum, so drawing code must
    ''' convert it.
    ''' </summary>
    Friend WithEvents textTransUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents textBackgroundProcUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents languageMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents markTransparencyUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents saveFileDialog As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' SelectedIndex is -1 and SelectedItem is Nothing until an entry is chosen.
    ''' </summary>
    Friend WithEvents markCountComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents markCountLabel As System.Windows.Forms.Label
    Friend WithEvents borderStrokeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents formatToolStripButton As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents toolTipLabel As System.Windows.Forms.Label
    Friend WithEvents borderStrokeColorButton As System.Windows.Forms.Button
    Friend WithEvents borderStrokeUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents borderStrokeGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents borderStrokeWidthLabel As System.Windows.Forms.Label
    Friend WithEvents borderBorderGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents borderBorderColorLabel As System.Windows.Forms.Label
    Friend WithEvents borderBorderWidthLabel As System.Windows.Forms.Label
    Friend WithEvents borderBorderCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents borderBorderUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents borderBorderColorButton As System.Windows.Forms.Button
    Friend WithEvents borderStrokeColorLabel As System.Windows.Forms.Label
    Friend WithEvents borderBorderPxLabel As System.Windows.Forms.Label
    Friend WithEvents borderStrokePxLabel As System.Windows.Forms.Label
    Friend WithEvents markTextGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents markTextUnderlineCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents markTextComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents markTextColorButton As System.Windows.Forms.Button
    Friend WithEvents markTextFontLabel As System.Windows.Forms.Label
    Friend WithEvents markTextSizeLabel As System.Windows.Forms.Label
    Friend WithEvents markTextUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents markTextItalicCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents markTextBoldCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents markTextStrokeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents mark3RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents mark2RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents mark1RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents markTextValueBox As System.Windows.Forms.TextBox
    Friend WithEvents markTextTextLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' The split button raises ButtonClick for its main face, while each menu item under it raises
    ''' its own Click.
    ''' </summary>
    Friend WithEvents folderToolStripSplitButton As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents folderDocumentsMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
