' The other names the code uses for Form1's controls. The controls themselves are the fields of
' Form1.vb, Form1.Controls.vb and Form1.Load.vb; each name here returns the one control it means. A
' property without parameters works both as X and as X(), the form ProjectStorage uses.
Partial Public Class Form1
    Friend ReadOnly Property DpiLabel As Label
        Get
            Return _heightCaptionLabel
        End Get
    End Property
    Friend ReadOnly Property FilterMenuItem As ToolStripMenuItem
        Get
            Return _helpAboutMenuItem
        End Get
    End Property
    Friend ReadOnly Property BackgroundColorButton As Button
        Get
            Return _textBackgroundColorButton
        End Get
    End Property
    Friend ReadOnly Property PageSetupButton As Button
        Get
            Return _textBackgroundColorButton
        End Get
    End Property
    Friend ReadOnly Property TextColorButton As Button
        Get
            Return _textBackgroundColorButton
        End Get
    End Property
    Friend ReadOnly Property ItalicCheck As CheckBox
        Get
            Return _stringItalicCheckBox
        End Get
    End Property
    Friend ReadOnly Property MaskOption As CheckBox
        Get
            Return _stringItalicCheckBox
        End Get
    End Property
    Friend ReadOnly Property OptionCheck7 As CheckBox
        Get
            Return _stringItalicCheckBox
        End Get
    End Property
    Friend ReadOnly Property TextItalicCheck As CheckBox
        Get
            Return _stringItalicCheckBox
        End Get
    End Property
    Friend ReadOnly Property Button1 As Button
        Get
            Return _addPresetButton
        End Get
    End Property
    Friend ReadOnly Property ToolStripMenuItem1 As ToolStripMenuItem
        Get
            Return _selectMenuItem
        End Get
    End Property
    Friend ReadOnly Property ToolStripMenuItem3 As ToolStripMenuItem
        Get
            Return _deselectAllMenuItem
        End Get
    End Property
    Friend ReadOnly Property ToolStripMenuItem4 As ToolStripMenuItem
        Get
            Return _selectInvertMenuItem
        End Get
    End Property
    Friend ReadOnly Property ToolStripMenuItem5 As ToolStripMenuItem
        Get
            Return _programOptionsMenuItem
        End Get
    End Property
    Friend ReadOnly Property ToolStripMenuItem6 As ToolStripMenuItem
        Get
            Return _programEndMenuItem
        End Get
    End Property
    Friend ReadOnly Property ToolStripButton1 As ToolStripButton
        Get
            Return _refreshToolStripButton
        End Get
    End Property
    Friend ReadOnly Property ComboBox2 As ComboBox
        Get
            Return _resultNameComboBox
        End Get
    End Property
    Friend ReadOnly Property Label3 As Label
        Get
            Return _resultNameLabel
        End Get
    End Property
    Friend ReadOnly Property Label4 As Label
        Get
            Return _fileNamePatternLabel
        End Get
    End Property
    Friend ReadOnly Property TextBox1 As TextBox
        Get
            Return _fileNamePatternTextBox
        End Get
    End Property
    ' LogBox: guess; the only text box that lists per-file output.
    Friend ReadOnly Property LogBox As TextBox
        Get
            Return _fileNamePreviewTextBox
        End Get
    End Property
    Friend ReadOnly Property SavedNamesLabel As TextBox
        Get
            Return _fileNamePreviewTextBox
        End Get
    End Property
    Friend ReadOnly Property ComboBox3 As ComboBox
        Get
            Return _exportExtensionComboBox
        End Get
    End Property
    Friend ReadOnly Property Label5 As Label
        Get
            Return _exportFormatLabel
        End Get
    End Property
    Friend ReadOnly Property FileMenuItem As ToolStripMenuItem
        Get
            Return _fileMenuItem
        End Get
    End Property
    Friend ReadOnly Property ComboBox4 As ComboBox
        Get
            Return _borderColorComboBox
        End Get
    End Property
    Friend ReadOnly Property PictureBox1 As PictureBox
        Get
            Return _borderPreviewPictureBox
        End Get
    End Property
    Friend ReadOnly Property Button2 As Button
        Get
            Return _borderColorButton2
        End Get
    End Property
    Friend ReadOnly Property ComboBox5 As ComboBox
        Get
            Return _borderTransTypeComboBox
        End Get
    End Property
    Friend ReadOnly Property NumericUpDown1 As NumericUpDown
        Get
            Return _borderWidthUpDown
        End Get
    End Property
    Friend ReadOnly Property Label6 As Label
        Get
            Return _borderToothLabel
        End Get
    End Property
    Friend ReadOnly Property NumericUpDown2 As NumericUpDown
        Get
            Return _borderToothUpDown
        End Get
    End Property
    Friend ReadOnly Property PictureBox2 As PictureBox
        Get
            Return _effectsPictureBox
        End Get
    End Property
    Friend ReadOnly Property NumericUpDown3 As NumericUpDown
        Get
            Return _effectsGUpDown
        End Get
    End Property
    Friend ReadOnly Property GetNumericUpDown2 As NumericUpDown
        Get
            Return _effectsRUpDown
        End Get
    End Property
    Friend ReadOnly Property GetRedUpDown As NumericUpDown
        Get
            Return _effectsRUpDown
        End Get
    End Property
    Friend ReadOnly Property NumericUpDown4 As NumericUpDown
        Get
            Return _effectsRUpDown
        End Get
    End Property
    Friend ReadOnly Property NumericUpDown5 As NumericUpDown
        Get
            Return _effectsBUpDown
        End Get
    End Property
    Friend ReadOnly Property Label7 As Label
        Get
            Return _effectsRLabel
        End Get
    End Property
    Friend ReadOnly Property Label8 As Label
        Get
            Return _effectsBLabel
        End Get
    End Property
    Friend ReadOnly Property Label9 As Label
        Get
            Return _effectsGLabel
        End Get
    End Property
    Friend ReadOnly Property Label10 As Label
        Get
            Return _exportStatusLabel
        End Get
    End Property
    Friend ReadOnly Property ToolStripMenuItem8 As ToolStripMenuItem
        Get
            Return _viewMenuItem
        End Get
    End Property
    Friend ReadOnly Property ToolStripMenuItem9 As ToolStripMenuItem
        Get
            Return _viewAllMenuItem
        End Get
    End Property
    Friend ReadOnly Property ToolStripMenuItem10 As ToolStripMenuItem
        Get
            Return _viewCustomMenuItem
        End Get
    End Property
    Friend ReadOnly Property ContextMenuStrip1 As ContextMenuStrip
        Get
            Return _contextMenu
        End Get
    End Property
    Friend ReadOnly Property ToolStripMenuItem13 As ToolStripMenuItem
        Get
            Return _fileOpenMenuItem
        End Get
    End Property
    Friend ReadOnly Property ToolStripMenuItem12 As ToolStripMenuItem
        Get
            Return _fileRenameMenuItem
        End Get
    End Property
    Friend ReadOnly Property ToolStripMenuItem11 As ToolStripMenuItem
        Get
            Return _fileDeleteMenuItem
        End Get
    End Property
    Friend ReadOnly Property ToolStripMenuItem14 As ToolStripMenuItem
        Get
            Return _fileRotateCcwMenuItem
        End Get
    End Property
    Friend ReadOnly Property ToolStripMenuItem15 As ToolStripMenuItem
        Get
            Return _fileRotateCwMenuItem
        End Get
    End Property
    Friend ReadOnly Property Label11 As Label
        Get
            Return _markSourceLabel
        End Get
    End Property
    Friend ReadOnly Property TextBox3 As TextBox
        Get
            Return _markTextBox
        End Get
    End Property
    Friend ReadOnly Property Button3 As Button
        Get
            Return _markLoadButton
        End Get
    End Property
    Friend ReadOnly Property Label13 As Label
        Get
            Return _markProcLabel
        End Get
    End Property
    Friend ReadOnly Property NumericUpDown6 As NumericUpDown
        Get
            Return _markSizeUpDown
        End Get
    End Property
    Friend ReadOnly Property Label12 As Label
        Get
            Return _markProcValueLabel
        End Get
    End Property
    Friend ReadOnly Property Label15 As Label
        Get
            Return _markTransparencyLabel
        End Get
    End Property
    Friend ReadOnly Property HScrollBar1 As HScrollBar
        Get
            Return _markHScrollBar
        End Get
    End Property
    Friend ReadOnly Property Label14 As Label
        Get
            Return _markTransLabel
        End Get
    End Property
    Friend ReadOnly Property GroupBox1 As GroupBox
        Get
            Return _markGroupBox
        End Get
    End Property
    Friend ReadOnly Property GetImageDropBox As PictureBox
        Get
            Return _markPictureBox
        End Get
    End Property
    Friend ReadOnly Property GetOpenImageDialog As OpenFileDialog
        Get
            Return _openFileDialog
        End Get
    End Property
    Friend ReadOnly Property ExposureGroup As GroupBox
        Get
            Return _backgroundGroupBox
        End Get
    End Property
    Friend ReadOnly Property FilterGroup As GroupBox
        Get
            Return _textSetGroupBox
        End Get
    End Property
    Friend ReadOnly Property ColorGroup As GroupBox
        Get
            Return _textTextGroupBox
        End Get
    End Property
    Friend ReadOnly Property ApplyButton1 As Button
        Get
            Return _markDeleteButton
        End Get
    End Property
    Friend ReadOnly Property GetResultGroup As GroupBox
        Get
            Return _markBackgroundGroupBox
        End Get
    End Property
    Friend ReadOnly Property ResultGroup As GroupBox
        Get
            Return _markBackgroundGroupBox
        End Get
    End Property
    Friend ReadOnly Property GetModeRadioC As RadioButton
        Get
            Return _markBackground3RadioButton
        End Get
    End Property
    Friend ReadOnly Property ModeRadioC As RadioButton
        Get
            Return _markBackground3RadioButton
        End Get
    End Property
    Friend ReadOnly Property GetModeRadioB As RadioButton
        Get
            Return _markBackground2RadioButton
        End Get
    End Property
    Friend ReadOnly Property ModeRadioB As RadioButton
        Get
            Return _markBackground2RadioButton
        End Get
    End Property
    Friend ReadOnly Property GetModeRadioA As RadioButton
        Get
            Return _markBackground1RadioButton
        End Get
    End Property
    Friend ReadOnly Property ModeRadioA As RadioButton
        Get
            Return _markBackground1RadioButton
        End Get
    End Property
    Friend ReadOnly Property BrightnessLabel As Label
        Get
            Return _textBackTransLabel
        End Get
    End Property
    Friend ReadOnly Property BrightnessScroll As HScrollBar
        Get
            Return _textBackTransHScrollBar
        End Get
    End Property
    Friend ReadOnly Property GetBrightnessScroll As HScrollBar
        Get
            Return _textBackTransHScrollBar
        End Get
    End Property
    Friend ReadOnly Property StatusLabel1 As Label
        Get
            Return _textBackTransValueLabel
        End Get
    End Property
    Friend ReadOnly Property ContrastUpDown As NumericUpDown
        Get
            Return _textTransUpDown
        End Get
    End Property
    Friend ReadOnly Property GetContrastUpDown As NumericUpDown
        Get
            Return _textTransUpDown
        End Get
    End Property
    Friend ReadOnly Property GetSaturationUpDown As NumericUpDown
        Get
            Return _textBackgroundProcUpDown
        End Get
    End Property
    Friend ReadOnly Property SaturationUpDown As NumericUpDown
        Get
            Return _textBackgroundProcUpDown
        End Get
    End Property
    Friend ReadOnly Property SaveMenuItem02 As ToolStripMenuItem
        Get
            Return _languageMenuItem
        End Get
    End Property
    Friend ReadOnly Property GetSharpnessUpDown As NumericUpDown
        Get
            Return _markTransparencyUpDown
        End Get
    End Property
    Friend ReadOnly Property SharpnessUpDown As NumericUpDown
        Get
            Return _markTransparencyUpDown
        End Get
    End Property
    Friend ReadOnly Property GetSaveImageDialog As SaveFileDialog
        Get
            Return _saveFileDialog
        End Get
    End Property
    Friend ReadOnly Property GetPresetCombo As ComboBox
        Get
            Return _markCountComboBox
        End Get
    End Property
    Friend ReadOnly Property PresetCombo As ComboBox
        Get
            Return _markCountComboBox
        End Get
    End Property
    Friend ReadOnly Property PresetLabel1 As Label
        Get
            Return _markCountLabel
        End Get
    End Property
    Friend ReadOnly Property GetAutoCorrectCheck As CheckBox
        Get
            Return _borderStrokeCheckBox
        End Get
    End Property
    Friend ReadOnly Property FolderDropDown As ToolStripDropDownButton
        Get
            Return _formatToolStripButton
        End Get
    End Property
    Friend ReadOnly Property FormatMenuItem As ToolStripDropDownButton
        Get
            Return _formatToolStripButton
        End Get
    End Property
    Friend ReadOnly Property GetFormatLabel As Label
        Get
            Return _toolTipLabel
        End Get
    End Property
    Friend ReadOnly Property GetOpenButton2 As Button
        Get
            Return _borderStrokeColorButton
        End Get
    End Property
    Friend ReadOnly Property OpenButton2 As Button
        Get
            Return _borderStrokeColorButton
        End Get
    End Property
    Friend ReadOnly Property GetGammaUpDown As NumericUpDown
        Get
            Return _borderStrokeUpDown
        End Get
    End Property
    Friend ReadOnly Property GetHistogramGroup As GroupBox
        Get
            Return _borderStrokeGroupBox
        End Get
    End Property
    Friend ReadOnly Property HistogramGroup As GroupBox
        Get
            Return _borderStrokeGroupBox
        End Get
    End Property
    Friend ReadOnly Property HistogramLabel1 As Label
        Get
            Return _borderStrokeWidthLabel
        End Get
    End Property
    Friend ReadOnly Property CurveGroup As GroupBox
        Get
            Return _borderBorderGroupBox
        End Get
    End Property
    Friend ReadOnly Property CurveLabel As Label
        Get
            Return _borderBorderColorLabel
        End Get
    End Property
    Friend ReadOnly Property CurveValueLabel As Label
        Get
            Return _borderBorderWidthLabel
        End Get
    End Property
    Friend ReadOnly Property GetCheckBox7 As CheckBox
        Get
            Return _borderBorderCheckBox
        End Get
    End Property
    Friend ReadOnly Property GetTintCheck As CheckBox
        Get
            Return _borderBorderCheckBox
        End Get
    End Property
    Friend ReadOnly Property OptionCheck3 As CheckBox
        Get
            Return _borderBorderCheckBox
        End Get
    End Property
    Friend ReadOnly Property GetTintUpDown As NumericUpDown
        Get
            Return _borderBorderUpDown
        End Get
    End Property
    Friend ReadOnly Property GetSharpenButton As Button
        Get
            Return _borderBorderColorButton
        End Get
    End Property
    Friend ReadOnly Property SharpenButton As Button
        Get
            Return _borderBorderColorButton
        End Get
    End Property
    Friend ReadOnly Property SharpenLabel As Label
        Get
            Return _borderStrokeColorLabel
        End Get
    End Property
    Friend ReadOnly Property GetToolsGroup As GroupBox
        Get
            Return _markTextGroupBox
        End Get
    End Property
    Friend ReadOnly Property ToolsGroup As GroupBox
        Get
            Return _markTextGroupBox
        End Get
    End Property
    Friend ReadOnly Property EffectCheck As CheckBox
        Get
            Return _markTextUnderlineCheckBox
        End Get
    End Property
    Friend ReadOnly Property GetCheckBox6 As CheckBox
        Get
            Return _markTextUnderlineCheckBox
        End Get
    End Property
    Friend ReadOnly Property OptionCheck8 As CheckBox
        Get
            Return _markTextUnderlineCheckBox
        End Get
    End Property
    Friend ReadOnly Property UnderlineCheck As CheckBox
        Get
            Return _markTextUnderlineCheckBox
        End Get
    End Property
    Friend ReadOnly Property FilterCombo As ComboBox
        Get
            Return _markTextComboBox
        End Get
    End Property
    Friend ReadOnly Property GetFilterCombo As ComboBox
        Get
            Return _markTextComboBox
        End Get
    End Property
    Friend ReadOnly Property GetRotateButton As Button
        Get
            Return _markTextColorButton
        End Get
    End Property
    Friend ReadOnly Property RotateButton1 As Button
        Get
            Return _markTextColorButton
        End Get
    End Property
    Friend ReadOnly Property RotateLabel As Label
        Get
            Return _markTextFontLabel
        End Get
    End Property
    Friend ReadOnly Property FlipLabel As Label
        Get
            Return _markTextSizeLabel
        End Get
    End Property
    Friend ReadOnly Property FontSizeNumeric As NumericUpDown
        Get
            Return _markTextUpDown
        End Get
    End Property
    Friend ReadOnly Property GetNumericUpDown3 As NumericUpDown
        Get
            Return _markTextUpDown
        End Get
    End Property
    Friend ReadOnly Property GetRedEyeCheck As CheckBox
        Get
            Return _markTextItalicCheckBox
        End Get
    End Property
    Friend ReadOnly Property RedEyeCheck As CheckBox
        Get
            Return _markTextItalicCheckBox
        End Get
    End Property
    Friend ReadOnly Property GetNoiseCheck As CheckBox
        Get
            Return _markTextBoldCheckBox
        End Get
    End Property
    Friend ReadOnly Property NoiseCheck As CheckBox
        Get
            Return _markTextBoldCheckBox
        End Get
    End Property
    Friend ReadOnly Property VignetteCheck As CheckBox
        Get
            Return _markTextStrokeCheckBox
        End Get
    End Property
    Friend ReadOnly Property GetScaleRadioA As RadioButton
        Get
            Return _mark3RadioButton
        End Get
    End Property
    Friend ReadOnly Property ScaleRadioA As RadioButton
        Get
            Return _mark3RadioButton
        End Get
    End Property
    Friend ReadOnly Property GetScaleRadioB As RadioButton
        Get
            Return _mark2RadioButton
        End Get
    End Property
    Friend ReadOnly Property ScaleRadioB As RadioButton
        Get
            Return _mark2RadioButton
        End Get
    End Property
    ' DefaultOptionCheck: the 'no mark' radio, checked once the mark alignment buttons exist.
    Friend ReadOnly Property DefaultOptionCheck As RadioButton
        Get
            Return _mark1RadioButton
        End Get
    End Property
    Friend ReadOnly Property GetScaleRadioC As RadioButton
        Get
            Return _mark1RadioButton
        End Get
    End Property
    Friend ReadOnly Property ScaleRadioC As RadioButton
        Get
            Return _mark1RadioButton
        End Get
    End Property
    Friend ReadOnly Property GetNameTextBox As TextBox
        Get
            Return _markTextValueBox
        End Get
    End Property
    Friend ReadOnly Property NameLabel As Label
        Get
            Return _markTextTextLabel
        End Get
    End Property
    Friend ReadOnly Property ExportSplitButton As ToolStripSplitButton
        Get
            Return _folderToolStripSplitButton
        End Get
    End Property
    Friend ReadOnly Property GetExportSplitButton As ToolStripSplitButton
        Get
            Return _folderToolStripSplitButton
        End Get
    End Property
    Friend ReadOnly Property ExportMenuItem1 As ToolStripMenuItem
        Get
            Return _folderDocumentsMenuItem
        End Get
    End Property
    Friend ReadOnly Property MenuItem01 As ToolStripMenuItem
        Get
            Return _folderImagesMenuItem
        End Get
    End Property
    Friend ReadOnly Property Label01 As Label
        Get
            Return _exportExportLabel
        End Get
    End Property
    Friend ReadOnly Property GetToolButton01 As ToolStripButton
        Get
            Return _localFolderToolStripButton
        End Get
    End Property
    Friend ReadOnly Property ToolButton01 As ToolStripButton
        Get
            Return _localFolderToolStripButton
        End Get
    End Property
    Friend ReadOnly Property GetToolButton02 As ToolStripButton
        Get
            Return _folderSelectionToolStripButton
        End Get
    End Property
    Friend ReadOnly Property ToolButton02 As ToolStripButton
        Get
            Return _folderSelectionToolStripButton
        End Get
    End Property
    Friend ReadOnly Property LinkLabel01 As LinkLabel
        Get
            Return _exportSpecLinkLabel
        End Get
    End Property
    Friend ReadOnly Property GetLabel02 As Label
        Get
            Return _filesCountLabel
        End Get
    End Property
    Friend ReadOnly Property Label02 As Label
        Get
            Return _filesCountLabel
        End Get
    End Property
    Friend ReadOnly Property GetLabel03 As Label
        Get
            Return _filterLabel
        End Get
    End Property
    Friend ReadOnly Property CheckedListBox2 As ListView
        Get
            Return _imageListView
        End Get
    End Property
    Friend ReadOnly Property FileList As ListView
        Get
            Return _imageListView
        End Get
    End Property
    Friend ReadOnly Property FileListView As ListView
        Get
            Return _imageListView
        End Get
    End Property
    Friend ReadOnly Property FilesList As ListView
        Get
            Return _imageListView
        End Get
    End Property
    Friend ReadOnly Property GetFileList As ListView
        Get
            Return _imageListView
        End Get
    End Property
    Friend ReadOnly Property ListView01 As ListView
        Get
            Return _imageListView
        End Get
    End Property
    Friend ReadOnly Property ListView6 As ListView
        Get
            Return _imageListView
        End Get
    End Property
    Friend ReadOnly Property res As ListView
        Get
            Return _imageListView
        End Get
    End Property
    Friend ReadOnly Property GetGroupBox01 As GroupBox
        Get
            Return _rotateGroupBox
        End Get
    End Property
    Friend ReadOnly Property GroupBox01 As GroupBox
        Get
            Return _rotateGroupBox
        End Get
    End Property
    Friend ReadOnly Property GetRadioButton02 As RadioButton
        Get
            Return _rotate270LRadioButton
        End Get
    End Property
    Friend ReadOnly Property GetRadioButton03 As RadioButton
        Get
            Return _rotate180LRadioButton
        End Get
    End Property
    Friend ReadOnly Property GetRadioButton04 As RadioButton
        Get
            Return _rotate90LRadioButton
        End Get
    End Property
    Friend ReadOnly Property GetRadioButton05 As RadioButton
        Get
            Return _rotate270RRadioButton
        End Get
    End Property
    Friend ReadOnly Property GetRadioButton06 As RadioButton
        Get
            Return _rotate180RRadioButton
        End Get
    End Property
    Friend ReadOnly Property GetCheckBox01 As CheckBox
        Get
            Return _rotateCheckBox
        End Get
    End Property
    Friend ReadOnly Property GroupBox02 As GroupBox
        Get
            Return _flipGroupBox
        End Get
    End Property
    Friend ReadOnly Property GetCheckBox02 As CheckBox
        Get
            Return _flipCheckBox
        End Get
    End Property
    Friend ReadOnly Property GetCheckBox03 As CheckBox
        Get
            Return _flipVCheckBox
        End Get
    End Property
    Friend ReadOnly Property GetCheckBox04 As CheckBox
        Get
            Return _flipHCheckBox
        End Get
    End Property
    Friend ReadOnly Property MenuItem02 As ToolStripMenuItem
        Get
            Return _fileDeleteSelectionMenuItem
        End Get
    End Property
    Friend ReadOnly Property ThumbnailContextMenu As ContextMenuStrip
        Get
            Return _afterRotateContextMenu
        End Get
    End Property
    Friend ReadOnly Property MenuItem03 As ToolStripMenuItem
        Get
            Return _rotNotToolStripMenuItem
        End Get
    End Property
    Friend ReadOnly Property ToolStripMenuItem30 As ToolStripMenuItem
        Get
            Return _rotNotToolStripMenuItem
        End Get
    End Property
    Friend ReadOnly Property GetMenuItem04 As ToolStripMenuItem
        Get
            Return _rotPrevMenuItem
        End Get
    End Property
    Friend ReadOnly Property MenuItem04 As ToolStripMenuItem
        Get
            Return _rotPrevMenuItem
        End Get
    End Property
    Friend ReadOnly Property GetMenuItem05 As ToolStripMenuItem
        Get
            Return _rotNextMenuItem
        End Get
    End Property
    Friend ReadOnly Property MenuItem05 As ToolStripMenuItem
        Get
            Return _rotNextMenuItem
        End Get
    End Property
    Friend ReadOnly Property ToolButton03 As ToolStripButton
        Get
            Return _pathAddToolStripButton
        End Get
    End Property
    Friend ReadOnly Property GetTextBox01 As ToolStripTextBox
        Get
            Return _pathToolStripTextBox
        End Get
    End Property
    Friend ReadOnly Property tbSourcePath As ToolStripTextBox
        Get
            Return _pathToolStripTextBox
        End Get
    End Property
    Friend ReadOnly Property TextBox01 As ToolStripTextBox
        Get
            Return _pathToolStripTextBox
        End Get
    End Property
    Friend ReadOnly Property GetToolStrip01 As ToolStrip
        Get
            Return _toolStrip2
        End Get
    End Property
    Friend ReadOnly Property GetToolButton04 As ToolStripButton
        Get
            Return _rotLeftToolStripButton
        End Get
    End Property
    Friend ReadOnly Property ToolButton04 As ToolStripButton
        Get
            Return _rotLeftToolStripButton
        End Get
    End Property
    Friend ReadOnly Property ToolButton05 As ToolStripButton
        Get
            Return _rotRightToolStripButton
        End Get
    End Property
    Friend ReadOnly Property GetToolButton06 As ToolStripButton
        Get
            Return _leftToolStripButton
        End Get
    End Property
    Friend ReadOnly Property ToolButton06 As ToolStripButton
        Get
            Return _leftToolStripButton
        End Get
    End Property
    Friend ReadOnly Property GetToolButton07 As ToolStripButton
        Get
            Return _rightToolStripButton
        End Get
    End Property
    Friend ReadOnly Property ToolButton07 As ToolStripButton
        Get
            Return _rightToolStripButton
        End Get
    End Property
    Friend ReadOnly Property DropDownButton01 As ToolStripDropDownButton
        Get
            Return _rotOptToolStripDropDownButton
        End Get
    End Property
    Friend ReadOnly Property GetSplitButton01 As ToolStripSplitButton
        Get
            Return _hddToolStripSplitButton
        End Get
    End Property
    Friend ReadOnly Property GetNumericUpDown01 As NumericUpDown
        Get
            Return _descWidthUpDown
        End Get
    End Property
    Friend ReadOnly Property NumericUpDown01 As NumericUpDown
        Get
            Return _descWidthUpDown
        End Get
    End Property
    ' ValuePicker: guess; the width box, which takes pixel sizes.
    Friend ReadOnly Property ValuePicker As NumericUpDown
        Get
            Return _descWidthUpDown
        End Get
    End Property
    Friend ReadOnly Property GetNumericUpDown02 As NumericUpDown
        Get
            Return _descHeightUpDown
        End Get
    End Property
    Friend ReadOnly Property NumericUpDown02 As NumericUpDown
        Get
            Return _descHeightUpDown
        End Get
    End Property
    Friend ReadOnly Property GetZoomLabel As Label
        Get
            Return _previewMoreLabel
        End Get
    End Property
    Friend ReadOnly Property GetTimer01 As Timer
        Get
            Return _runTimer
        End Get
    End Property
    Friend ReadOnly Property GroupBox03 As GroupBox
        Get
            Return _borderGroupBox
        End Get
    End Property
    Friend ReadOnly Property GetContextMenu01 As ContextMenuStrip
        Get
            Return _specContextMenu
        End Get
    End Property
    Friend ReadOnly Property Button01 As Button
        Get
            Return _addCharButton
        End Get
    End Property
    Friend ReadOnly Property GetButton01 As Button
        Get
            Return _addCharButton
        End Get
    End Property
    Friend ReadOnly Property GetContextMenu02 As ContextMenuStrip
        Get
            Return _specContextMenu
        End Get
    End Property
    Friend ReadOnly Property Button02 As Button
        Get
            Return _exportInsertButton
        End Get
    End Property
    Friend ReadOnly Property GetButton2 As Button
        Get
            Return _exportInsertButton
        End Get
    End Property
    Friend ReadOnly Property Button03 As Button
        Get
            Return _textInsertButton
        End Get
    End Property
    Friend ReadOnly Property GetButton3 As Button
        Get
            Return _textInsertButton
        End Get
    End Property
    Friend ReadOnly Property GetBlueScrollBar As HScrollBar
        Get
            Return _effectsBHScrollBar
        End Get
    End Property
    Friend ReadOnly Property HScrollBar01 As HScrollBar
        Get
            Return _effectsBHScrollBar
        End Get
    End Property
    Friend ReadOnly Property HScrollBar5 As HScrollBar
        Get
            Return _effectsBHScrollBar
        End Get
    End Property
    Friend ReadOnly Property NumericUpDown9 As HScrollBar
        Get
            Return _effectsBHScrollBar
        End Get
    End Property
    Friend ReadOnly Property GetHScrollBar2 As HScrollBar
        Get
            Return _effectsGHScrollBar
        End Get
    End Property
    Friend ReadOnly Property HScrollBar2 As HScrollBar
        Get
            Return _effectsGHScrollBar
        End Get
    End Property
    Friend ReadOnly Property GetHScrollBar3 As HScrollBar
        Get
            Return _effectsRHScrollBar
        End Get
    End Property
    Friend ReadOnly Property HScrollBar3 As HScrollBar
        Get
            Return _effectsRHScrollBar
        End Get
    End Property
    Friend ReadOnly Property ToolStripMenuItem02 As ToolStripMenuItem
        Get
            Return _projectLoadMenuItem
        End Get
    End Property
    Friend ReadOnly Property GetToolStripMenuItem2 As ToolStripMenuItem
        Get
            Return _projectSaveMenuItem
        End Get
    End Property
    Friend ReadOnly Property ToolStripMenuItem01 As ToolStripMenuItem
        Get
            Return _projectSaveMenuItem
        End Get
    End Property
    Friend ReadOnly Property ToolStripMenuItem03 As ToolStripMenuItem
        Get
            Return _projectSaveAsMenuItem
        End Get
    End Property
    Friend ReadOnly Property ToolStripButton01 As ToolStripButton
        Get
            Return _locateToolStripButton
        End Get
    End Property
    Friend ReadOnly Property GetFolderBrowserDialog1 As FolderBrowserDialog
        Get
            Return _folderBrowserDialog
        End Get
    End Property
    Friend ReadOnly Property Button4 As Button
        Get
            Return _addSpecButton
        End Get
    End Property
    Friend ReadOnly Property CheckBox1 As CheckBox
        Get
            Return _exportShutCheckBox
        End Get
    End Property
    Friend ReadOnly Property GetCheckBox1 As CheckBox
        Get
            Return _exportShutCheckBox
        End Get
    End Property
    Friend ReadOnly Property ComboBox1 As ComboBox
        Get
            Return _borderInOutComboBox
        End Get
    End Property
    Friend ReadOnly Property GetComboBox1 As ComboBox
        Get
            Return _borderInOutComboBox
        End Get
    End Property
    Friend ReadOnly Property CheckBox2 As CheckBox
        Get
            Return _borderStretchCheckBox
        End Get
    End Property
    Friend ReadOnly Property GetCheckBox2 As CheckBox
        Get
            Return _borderStretchCheckBox
        End Get
    End Property
    Friend ReadOnly Property ToolStripMenuItem04 As ToolStripMenuItem
        Get
            Return _helpUpdateMenuItem
        End Get
    End Property
    Friend ReadOnly Property RadioButton3 As RadioButton
        Get
            Return _effects3RadioButton
        End Get
    End Property
    Friend ReadOnly Property RadioButton1 As RadioButton
        Get
            Return _effects2RadioButton
        End Get
    End Property
    Friend ReadOnly Property RadioButton2 As RadioButton
        Get
            Return _effects4RadioButton
        End Get
    End Property
    Friend ReadOnly Property GetRadioButton4 As RadioButton
        Get
            Return _effects1RadioButton
        End Get
    End Property
    Friend ReadOnly Property RadioButton4 As RadioButton
        Get
            Return _effects1RadioButton
        End Get
    End Property
    Friend ReadOnly Property GetRadioButton5 As RadioButton
        Get
            Return _mask0RadioButton
        End Get
    End Property
    Friend ReadOnly Property RadioButton5 As RadioButton
        Get
            Return _mask0RadioButton
        End Get
    End Property
    Friend ReadOnly Property RadioButton6 As RadioButton
        Get
            Return _mask2RadioButton
        End Get
    End Property
    Friend ReadOnly Property RadioButton7 As RadioButton
        Get
            Return _mask1RadioButton
        End Get
    End Property
    Friend ReadOnly Property GetGroupBox1 As GroupBox
        Get
            Return _ellipseGroupBox
        End Get
    End Property
    Friend ReadOnly Property GetNumericUpDown1 As NumericUpDown
        Get
            Return _maskRadius1UpDown
        End Get
    End Property
    Friend ReadOnly Property GetRadioButton8 As RadioButton
        Get
            Return _maskOvalRadioButton
        End Get
    End Property
    Friend ReadOnly Property RadioButton8 As RadioButton
        Get
            Return _maskOvalRadioButton
        End Get
    End Property
    Friend ReadOnly Property GetRadioButton9 As RadioButton
        Get
            Return _maskCircleRadioButton
        End Get
    End Property
    Friend ReadOnly Property RadioButton9 As RadioButton
        Get
            Return _maskCircleRadioButton
        End Get
    End Property
    Friend ReadOnly Property GetLabel1 As Label
        Get
            Return _maskRadius1Label
        End Get
    End Property
    Friend ReadOnly Property Label1 As Label
        Get
            Return _maskRadius1Label
        End Get
    End Property
    Friend ReadOnly Property GetMarginUpDown As NumericUpDown
        Get
            Return _maskRadius2UpDown
        End Get
    End Property
    Friend ReadOnly Property NumericUpDown11 As NumericUpDown
        Get
            Return _maskRadius2UpDown
        End Get
    End Property
    Friend ReadOnly Property GetLabel2 As Label
        Get
            Return _maskRadius2Label
        End Get
    End Property
    Friend ReadOnly Property Label2 As Label
        Get
            Return _maskRadius2Label
        End Get
    End Property
    Friend ReadOnly Property GetPictureBox1 As PictureBox
        Get
            Return _maskPictureBox
        End Get
    End Property
    Friend ReadOnly Property Button5 As Button
        Get
            Return _maskColor1Button
        End Get
    End Property
    Friend ReadOnly Property GetButton5 As Button
        Get
            Return _maskColor1Button
        End Get
    End Property
    Friend ReadOnly Property ComboBox02 As ComboBox
        Get
            Return _maskGradComboBox
        End Get
    End Property
    Friend ReadOnly Property GetComboBox2 As ComboBox
        Get
            Return _maskGradComboBox
        End Get
    End Property
    Friend ReadOnly Property Button6 As Button
        Get
            Return _maskColor2Button
        End Get
    End Property
    Friend ReadOnly Property GetButton6 As Button
        Get
            Return _maskColor2Button
        End Get
    End Property
    Friend ReadOnly Property ComboBox03 As ComboBox
        Get
            Return _maskColorComboBox
        End Get
    End Property
    Friend ReadOnly Property GetComboBox3 As ComboBox
        Get
            Return _maskColorComboBox
        End Get
    End Property
    Friend ReadOnly Property Label03 As Label
        Get
            Return _maskColorLabel
        End Get
    End Property
    Friend ReadOnly Property GetComboBox4 As ComboBox
        Get
            Return _maskProcComboBox
        End Get
    End Property
    Friend ReadOnly Property CheckBox3 As CheckBox
        Get
            Return _maskInvertCheckBox
        End Get
    End Property
    Friend ReadOnly Property GetCheckBox3 As CheckBox
        Get
            Return _maskInvertCheckBox
        End Get
    End Property
    Friend ReadOnly Property CheckBox4 As CheckBox
        Get
            Return _maskReverseColorCheckBox
        End Get
    End Property
    Friend ReadOnly Property GetCheckBox4 As CheckBox
        Get
            Return _maskReverseColorCheckBox
        End Get
    End Property
    Friend ReadOnly Property GetGroupBox2 As GroupBox
        Get
            Return _roundGroupBox
        End Get
    End Property
    Friend ReadOnly Property GroupBox2 As GroupBox
        Get
            Return _roundGroupBox
        End Get
    End Property
    Friend ReadOnly Property GroupBox3 As GroupBox
        Get
            Return _maskColorGroupBox
        End Get
    End Property
    Friend ReadOnly Property GetNumericUpDown7 As NumericUpDown
        Get
            Return _maskRoundRadiusUpDown
        End Get
    End Property
    Friend ReadOnly Property NumericUpDown03 As NumericUpDown
        Get
            Return _maskRoundRadiusUpDown
        End Get
    End Property
    Friend ReadOnly Property NumericUpDown8 As NumericUpDown
        Get
            Return _maskRoundRadiusUpDown
        End Get
    End Property
    Friend ReadOnly Property Label04 As Label
        Get
            Return _maskRoundRadiusLabel
        End Get
    End Property
    Friend ReadOnly Property GetNumericUpDown4 As NumericUpDown
        Get
            Return _maskTransUpDown
        End Get
    End Property
    Friend ReadOnly Property NumericUpDown04 As NumericUpDown
        Get
            Return _maskTransUpDown
        End Get
    End Property
    Friend ReadOnly Property Label05 As Label
        Get
            Return _maskTransProcLabel
        End Get
    End Property
    Friend ReadOnly Property GetHScrollBar4 As HScrollBar
        Get
            Return _maskTransHScrollBar
        End Get
    End Property
    Friend ReadOnly Property HScrollBar4 As HScrollBar
        Get
            Return _maskTransHScrollBar
        End Get
    End Property
    Friend ReadOnly Property GetNumericUpDown5 As NumericUpDown
        Get
            Return _maskRoundBUpDown
        End Get
    End Property
    Friend ReadOnly Property NumericUpDown05 As NumericUpDown
        Get
            Return _maskRoundBUpDown
        End Get
    End Property
    Friend ReadOnly Property Label06 As Label
        Get
            Return _maskRoundBLabel
        End Get
    End Property
    Friend ReadOnly Property GetNumericUpDown6 As NumericUpDown
        Get
            Return _maskRoundAUpDown
        End Get
    End Property
    Friend ReadOnly Property NumericUpDown06 As NumericUpDown
        Get
            Return _maskRoundAUpDown
        End Get
    End Property
    Friend ReadOnly Property Label07 As Label
        Get
            Return _maskRoundALabel
        End Get
    End Property
    Friend ReadOnly Property ComboBox05 As ComboBox
        Get
            Return _maskRoundProcComboBox
        End Get
    End Property
    Friend ReadOnly Property GetComboBox5 As ComboBox
        Get
            Return _maskRoundProcComboBox
        End Get
    End Property
    Friend ReadOnly Property GetGroupBox4 As GroupBox
        Get
            Return _maskPosGroupBox
        End Get
    End Property
    Friend ReadOnly Property GroupBox4 As GroupBox
        Get
            Return _maskPosGroupBox
        End Get
    End Property
    Friend ReadOnly Property CheckBox5 As CheckBox
        Get
            Return _maskPosCheckBox
        End Get
    End Property
    Friend ReadOnly Property GetCheckBox5 As CheckBox
        Get
            Return _maskPosCheckBox
        End Get
    End Property
    Friend ReadOnly Property GetModeComboBox As ComboBox
        Get
            Return _maskPosProcComboBox
        End Get
    End Property
    Friend ReadOnly Property ModeComboBox As ComboBox
        Get
            Return _maskPosProcComboBox
        End Get
    End Property
    Friend ReadOnly Property GetWidthNumeric As NumericUpDown
        Get
            Return _maskPosYUpDown
        End Get
    End Property
    Friend ReadOnly Property GetHeightNumeric As NumericUpDown
        Get
            Return _maskPosXUpDown
        End Get
    End Property
    Friend ReadOnly Property StatusLabel2 As Label
        Get
            Return _maskRoundRadiusPxLabel
        End Get
    End Property
    Friend ReadOnly Property GetOptionsGroup As GroupBox
        Get
            Return _maskTransGroupBox
        End Get
    End Property
    Friend ReadOnly Property OptionsGroup As GroupBox
        Get
            Return _maskTransGroupBox
        End Get
    End Property
    Friend ReadOnly Property GetSharpenCheckBox As CheckBox
        Get
            Return _borderTransRevCheckBox
        End Get
    End Property
    Friend ReadOnly Property SharpenCheckBox As CheckBox
        Get
            Return _borderTransRevCheckBox
        End Get
    End Property
    Friend ReadOnly Property CaptionLabel1 As Label
        Get
            Return _exportBgColorLabel
        End Get
    End Property
    Friend ReadOnly Property ApplyButton02 As Button
        Get
            Return _exportColorButton
        End Get
    End Property
    Friend ReadOnly Property GetApplyButton2 As Button
        Get
            Return _exportColorButton
        End Get
    End Property
    Friend ReadOnly Property GetFilterPanel As Panel
        Get
            Return _effectsTabPanel
        End Get
    End Property
    Friend ReadOnly Property GetAdjustPanel As Panel
        Get
            Return _maskTabPanel
        End Get
    End Property
    Friend ReadOnly Property GetMainMenu As MenuStrip
        Get
            Return _tabMenuStrip
        End Get
    End Property
    Friend ReadOnly Property MainTabs As TabControl
        Get
            Return _tabControl
        End Get
    End Property
    Friend ReadOnly Property GetSizeLabel As ToolStripStatusLabel
        Get
            Return _statusTextLabel
        End Get
    End Property
    Friend ReadOnly Property GetStatusLabel01 As ToolStripStatusLabel
        Get
            Return _statusTextLabel
        End Get
    End Property
    Friend ReadOnly Property GetImagePicture As PictureBox
        Get
            Return _resizePictureBox
        End Get
    End Property
    Friend ReadOnly Property ContrastNumeric As NumericUpDown
        Get
            Return _markAngleUpDown
        End Get
    End Property
    Friend ReadOnly Property GetContrastNumeric As NumericUpDown
        Get
            Return _markAngleUpDown
        End Get
    End Property
    Friend ReadOnly Property ToolGroup As GroupBox
        Get
            Return _borderColorGroupBox
        End Get
    End Property
    Friend ReadOnly Property ViewToolStrip As ToolStrip
        Get
            Return _resizePresetToolStrip
        End Get
    End Property
    Friend ReadOnly Property GetOpenButton As ToolStripButton
        Get
            Return _resizeSaveToolStripButton
        End Get
    End Property
    Friend ReadOnly Property OpenButton1 As ToolStripButton
        Get
            Return _resizeSaveToolStripButton
        End Get
    End Property
    Friend ReadOnly Property GetSaveButton As ToolStripButton
        Get
            Return _resizeCopyToolStripButton
        End Get
    End Property
    Friend ReadOnly Property SaveButton1 As ToolStripButton
        Get
            Return _resizeCopyToolStripButton
        End Get
    End Property
    Friend ReadOnly Property ActionButton As ToolStripButton
        Get
            Return _resizeDeleteToolStripButton
        End Get
    End Property
    Friend ReadOnly Property FileNameButton As ToolStripButton
        Get
            Return _resizeDeleteToolStripButton
        End Get
    End Property
    Friend ReadOnly Property GetSearchTextBox As ToolStripTextBox
        Get
            Return _resizeToolStripTextBox
        End Get
    End Property
    Friend ReadOnly Property GetResetButton2 As Button
        Get
            Return _styleRefreshButton
        End Get
    End Property
    Friend ReadOnly Property ResetButton2 As Button
        Get
            Return _styleRefreshButton
        End Get
    End Property
    Friend ReadOnly Property ExposureGroup2 As GroupBox
        Get
            Return _presetsGroupBox
        End Get
    End Property
    Friend ReadOnly Property GetGrayscaleRadio As RadioButton
        Get
            Return _rotateR1RadioButton
        End Get
    End Property
    Friend ReadOnly Property GrayscaleRadio As RadioButton
        Get
            Return _rotateR1RadioButton
        End Get
    End Property
    Friend ReadOnly Property BrightnessNumeric As NumericUpDown
        Get
            Return _qualityUpDown
        End Get
    End Property
    Friend ReadOnly Property GetBrightnessNumeric As NumericUpDown
        Get
            Return _qualityUpDown
        End Get
    End Property
    Friend ReadOnly Property GetPresetComboBox As ComboBox
        Get
            Return _qualityComboBox
        End Get
    End Property
    Friend ReadOnly Property PresetComboBox As ComboBox
        Get
            Return _qualityComboBox
        End Get
    End Property
    Friend ReadOnly Property BrightnessLabel2 As Label
        Get
            Return _qualityLabel
        End Get
    End Property
    Friend ReadOnly Property ContrastLabel As Label
        Get
            Return _qualityProcLabel
        End Get
    End Property
    Friend ReadOnly Property GetSepiaRadio As RadioButton
        Get
            Return _rotateR3RadioButton
        End Get
    End Property
    Friend ReadOnly Property SepiaRadio As RadioButton
        Get
            Return _rotateR3RadioButton
        End Get
    End Property
    Friend ReadOnly Property GetInvertRadio As RadioButton
        Get
            Return _rotateR2RadioButton
        End Get
    End Property
    Friend ReadOnly Property InvertRadio As RadioButton
        Get
            Return _rotateR2RadioButton
        End Get
    End Property
    Friend ReadOnly Property SaturationLabel As Label
        Get
            Return _markAngleLabel
        End Get
    End Property
    Friend ReadOnly Property ToolStripMenuItem7 As ToolStripMenuItem
        Get
            Return _commandMenuItem
        End Get
    End Property
    Friend ReadOnly Property ExitMenuItem1 As ToolStripMenuItem
        Get
            Return _commandStartMenuItem
        End Get
    End Property
    Friend ReadOnly Property GetExitMenuItem As ToolStripMenuItem
        Get
            Return _commandStartMenuItem
        End Get
    End Property
    Friend ReadOnly Property GetSaveMenuItem As ToolStripMenuItem
        Get
            Return _commandStopMenuItem
        End Get
    End Property
    Friend ReadOnly Property SaveMenuItem1 As ToolStripMenuItem
        Get
            Return _commandStopMenuItem
        End Get
    End Property
    Friend ReadOnly Property GetPrintMenuItem As ToolStripMenuItem
        Get
            Return _commandSortWhMenuItem
        End Get
    End Property
    Friend ReadOnly Property PrintMenuItem1 As ToolStripMenuItem
        Get
            Return _commandSortWhMenuItem
        End Get
    End Property
    Friend ReadOnly Property GetUndoButton As ToolStripButton
        Get
            Return _startToolStripButton
        End Get
    End Property
    Friend ReadOnly Property UndoButton As ToolStripButton
        Get
            Return _startToolStripButton
        End Get
    End Property
    Friend ReadOnly Property AboutMenuItem As ToolStripMenuItem
        Get
            Return _commandRefreshMenuItem
        End Get
    End Property
    Friend ReadOnly Property CropGroup As GroupBox
        Get
            Return _borderToothGroupBox
        End Get
    End Property
    Friend ReadOnly Property GetFlipCheckBox As CheckBox
        Get
            Return _borderToothCheckBox
        End Get
    End Property
    Friend ReadOnly Property GetMirrorCheckBox As CheckBox
        Get
            Return _borderLineCheckBox
        End Get
    End Property
    Friend ReadOnly Property MirrorCheckBox As CheckBox
        Get
            Return _borderLineCheckBox
        End Get
    End Property
    Friend ReadOnly Property GetGammaNumeric As NumericUpDown
        Get
            Return _borderLineUpDown
        End Get
    End Property
    Friend ReadOnly Property QualityUpDown As NumericUpDown
        Get
            Return _textStrokeUpDown
        End Get
    End Property
    Friend ReadOnly Property ProgressLabel As Label
        Get
            Return _markMarginPxLabel
        End Get
    End Property
    Friend ReadOnly Property StatusToolStrip As StatusStrip
        Get
            Return StatusBar
        End Get
    End Property
    Friend ReadOnly Property GetMainToolStrip As MenuStrip
        Get
            Return _mainMenuBar
        End Get
    End Property
    Friend ReadOnly Property ToolStrip_Top As MenuStrip
        Get
            Return _mainMenuBar
        End Get
    End Property
    Friend ReadOnly Property InsertItemBox As ComboBox
        Get
            Return TextCharComboBox
        End Get
    End Property
    Friend ReadOnly Property OutputFormatBox As ComboBox
        Get
            Return TextCharComboBox
        End Get
    End Property

    ''' <summary>
    ''' SetMaskMode passes the first radius box through BindControl and stores it back here.
    ''' </summary>
    Friend ReadOnly Property GetResetButton As Button
        Get
            Return _saveImageButton
        End Get
    End Property
    Friend ReadOnly Property ResetButton1 As Button
        Get
            Return _saveImageButton
        End Get
    End Property
    Friend ReadOnly Property ToolStripMenuItem2 As ToolStripMenuItem
        Get
            Return _selectAllFilesMenuItem
        End Get
    End Property
    Friend Sub SetNumericUpDown1(ByVal value As NumericUpDown)
        _maskRadius1UpDown = value
    End Sub

    ''' <summary>
    ''' The colours of DesignOptions until a style file sets them, so that highlights, the font
    ''' list and the panels paint in plain system colours.
    ''' </summary>
    Private Shared Function DefaultDesign() As DesignOptions
        Dim d As DesignOptions
        d.imgName = String.Empty
        d.statusBarColor1 = SystemColors.Control : d.statusBarColor2 = SystemColors.Control
        d.topMenuColor1 = SystemColors.MenuBar : d.topMenuColor2 = SystemColors.MenuBar
        d.topMenuCheckedColor1 = SystemColors.MenuHighlight : d.topMenuCheckedColor2 = SystemColors.MenuHighlight
        d.topMenuColorBorder = SystemColors.ControlDark : d.topMenuTextColor = SystemColors.MenuText
        d.toolBarColor1 = SystemColors.Control : d.toolBarColor2 = SystemColors.Control
        d.toolBarTBoxBgColor = SystemColors.Window : d.toolBarTBoxTextColor = SystemColors.WindowText
        d.menuItemBackgroundColor1 = SystemColors.Menu : d.menuItemBackgroundColor2 = SystemColors.Menu
        d.menuItemHighlightColor1 = SystemColors.MenuHighlight : d.menuItemHighlightColor2 = SystemColors.MenuHighlight
        d.menuItemSquareColor1 = SystemColors.Control : d.menuItemSquareColor2 = SystemColors.Control
        d.menuItemColorBorder = SystemColors.ControlDark : d.menuItemTextColor = SystemColors.MenuText
        d.menuItemTextColorOver = SystemColors.HighlightText : d.menuItemTextColorDisabled = SystemColors.GrayText
        d.bgColor1 = SystemColors.Control : d.bgColor2 = SystemColors.Control : d.bgTextColor = SystemColors.ControlText
        d.tabHyperlinkColor = Color.Blue
        d.tabBarBorder = SystemColors.ControlDark : d.tabBarForeColor = SystemColors.ControlText
        d.tabBarColor1 = SystemColors.Control : d.tabBarColor2 = SystemColors.Control
        d.tabBarCheckedColor1 = SystemColors.ControlLightLight : d.tabBarCheckedColor2 = SystemColors.ControlLightLight
        d.tabBgColor = SystemColors.Control : d.tabTextColor = SystemColors.ControlText
        d.tabComboBoxColor = SystemColors.Window : d.tabComboBoxTextColor = SystemColors.WindowText
        d.colorActivated = Color.LightSkyBlue
        Return d
    End Function
End Class
