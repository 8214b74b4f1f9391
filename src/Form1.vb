Imports System.Drawing.Imaging
Imports Microsoft.Win32
Imports System.Math
Imports System.Threading
Imports System.Drawing.Text

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This holds the non-control components the designer adds, such as timers, image lists and the
    ''' tooltip. Disposing the container disposes each of them.
    ''' </summary>
    Private _components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets Handles clauses in other parts of this partial class bind to these fields by
    ''' name, so renaming a field breaks those clauses. Assigning a new instance moves the handlers
    ''' to it and detaches them from the old one. These controls may be read or changed only on the
    ''' UI thread; other threads must go through Invoke or BeginInvoke.
    ''' </summary>
    Friend WithEvents _folderListView As System.Windows.Forms.ListView
    ''' <summary>
    ''' A StatusStrip does not overflow by default, so a status label whose text no longer fits can
    ''' vanish from the strip instead of being cut short. The Spring property lets one label take
    ''' whatever width the other items leave.
    ''' </summary>
    Friend WithEvents _pathStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' Each ImageList dimension is limited to 256 pixels; a larger ImageSize throws
    ''' ArgumentException. The default ColorDepth is 8-bit, so photo thumbnails look banded unless
    ''' ColorDepth is raised.
    ''' </summary>
    ''' <summary>
    ''' _largeIconList, _listViewImageList and _smallIconList are separate ImageList instances, so an
    ''' image index only has meaning within the list it came from.
    ''' </summary>
    Friend WithEvents _largeIconList As System.Windows.Forms.ImageList
    ''' <summary>
    ''' A ListView item points at its picture by ImageIndex or ImageKey in the list set as the
    ''' view's LargeImageList or SmallImageList. Removing an image shifts the index of each image
    ''' after it, so items that hold indexes then show the wrong picture. Keys do not shift.
    ''' </summary>
    Friend WithEvents _listViewImageList As System.Windows.Forms.ImageList
    ''' <summary>
    ''' A System.Windows.Forms.Timer raises Tick on the UI thread through the message loop, so its
    ''' handlers may touch controls directly. No tick runs while the UI thread is busy. A long
    ''' handler delays the next tick rather than overlapping it.
    ''' </summary>
    Friend WithEvents _batchTimer As System.Windows.Forms.Timer
    Friend WithEvents _folderCountLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' Assigning a new Image to a PictureBox does not dispose the old one, so the caller must.
    ''' Disposing an image while it is still assigned here makes the next repaint throw. The box
    ''' must therefore get its new image, or Nothing, before the old one is disposed.
    ''' </summary>
    Friend WithEvents _previewPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents _playButton As System.Windows.Forms.Button
    ''' <summary>
    ''' ComboBox.SelectedIndex is -1 when nothing is selected, including right after Items is
    ''' cleared. Indexing a list with it unchecked throws.
    ''' </summary>
    Friend WithEvents _basicSizeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _heightLabel As System.Windows.Forms.Label
    Friend WithEvents _widthCaptionLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' Setting Value outside Minimum..Maximum throws ArgumentOutOfRangeException. With Minimum and
    ''' Maximum both 0, as for an empty batch, the only valid Value is 0.
    ''' </summary>
    Friend WithEvents _progressBar As System.Windows.Forms.ToolStripProgressBar
    ''' <summary>
    ''' If a NotifyIcon is not hidden or disposed before the process exits, its icon stays in the
    ''' notification area until the pointer passes over it.
    ''' </summary>
    Friend WithEvents _notifyIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents _fileCountStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _borderWidthLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' One ColorDialog instance serves every colour button. Its Color property keeps the last value
    ''' set or picked, so the dialog opens on that colour unless the caller sets Color before
    ''' ShowDialog.
    ''' </summary>
    Friend WithEvents _colorDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents _borderColorLabel As System.Windows.Forms.Label
    Friend WithEvents _borderColorButton1 As System.Windows.Forms.Button
    Friend WithEvents _borderPxLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' CheckedChanged is raised when Checked is set from code as well as by a click. Its handlers
    ''' therefore also run while saved settings are being loaded into the controls.
    ''' </summary>
    Friend WithEvents _borderCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _previewButton As System.Windows.Forms.Button
    ''' <summary>
    ''' A single ToolTip component serves all controls. Each control's text is set through
    ''' SetToolTip on this instance.
    ''' </summary>
    Friend WithEvents _toolTip As System.Windows.Forms.ToolTip
    Friend WithEvents _helpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _helpOnlineMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _separator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _helpAboutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _programMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' With DropDownStyle set to DropDown, the user can type text that matches no entry.
    ''' SelectedIndex is then -1 and only Text holds the value, so it must be parsed before use. For
    ''' example, Integer.TryParse on "12x" returns False and leaves the result at 0.
    ''' </summary>
    Friend WithEvents _sizeProcComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _textColorButton As System.Windows.Forms.Button
    Friend WithEvents _textBackgroundCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _textBackgroundColorButton As System.Windows.Forms.Button
    Friend WithEvents _textGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _textAlignLabel As System.Windows.Forms.Label
    Friend WithEvents _fontNameLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' TextChanged fires on every keystroke and on each assignment to Text from code. A handler
    ''' that redraws a preview therefore runs once per typed character.
    ''' </summary>
    Friend WithEvents _textValueBox As System.Windows.Forms.TextBox
    Friend WithEvents _textLabel As System.Windows.Forms.Label
    Friend WithEvents _textFontComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _stringSizeLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' FontStyle is a flags enumeration in which Bold is 1, Italic 2 and Underline 4. Checked
    ''' styles combine with Or, so Bold Or Underline gives 5.
    ''' </summary>
    Friend WithEvents _stringBoldCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _stringUnderlineCheckBox As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A ToolStrip moves items that no longer fit into an overflow drop-down by default, so a
    ''' button can leave the visible strip when the window narrows.
    ''' </summary>
    Friend WithEvents _sourceToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents _smallIconList As System.Windows.Forms.ImageList
    ''' <summary>
    ''' Interval is in milliseconds, and setting it below 1 throws ArgumentOutOfRangeException.
    ''' Setting Enabled to False or calling Stop cancels pending ticks. Start then counts the
    ''' interval again from zero rather than resuming.
    ''' </summary>
    Friend WithEvents _thumbTimer As System.Windows.Forms.Timer
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal. Setting it outside Minimum..Maximum from code throws
    ''' ArgumentOutOfRangeException, so Minimum and Maximum must be set before a saved value is
    ''' restored.
    ''' </summary>
    Friend WithEvents _stringSizeUpDown As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' SizeMode decides how the picture fits. Normal draws it at the top-left corner and clips it,
    ''' StretchImage fills the box and distorts the aspect ratio, and Zoom scales it to fit while
    ''' keeping that ratio.
    ''' </summary>
    Friend WithEvents _textPreviewPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents _textTransProcLabel As System.Windows.Forms.Label
    Friend WithEvents _textTransparencyLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' A user dragging or clicking an HScrollBar can reach at most Maximum - LargeChange + 1. With
    ''' Maximum 100 and LargeChange 10 that is 91. Only code can set Value all the way to Maximum.
    ''' </summary>
    Friend WithEvents _textTransHScrollBar As System.Windows.Forms.HScrollBar
    ''' <summary>
    ''' A LinkLabel reports clicks through LinkClicked, whose event arguments name the Link that was
    ''' hit. LinkVisited is never set automatically.
    ''' </summary>
    Friend WithEvents _textSpecLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents _stringItalicCheckBox As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A click here is handled by the UI thread's message loop. It can only take effect between
    ''' ticks and other handlers, never while one of them is running, unless that handler calls
    ''' Application.DoEvents.
    ''' </summary>
    Friend WithEvents _stopToolStripButton As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Removing an item shifts the index of each item after it. Removing several items by index
    ''' must therefore start from the highest index, or the second removal hits the wrong item or
    ''' runs past the end.
    ''' </summary>
    Friend WithEvents _textListBox As System.Windows.Forms.ListBox
    Friend WithEvents _textRemoveButton As System.Windows.Forms.Button
    Friend WithEvents _textAddButton As System.Windows.Forms.Button
    Friend WithEvents _textPresetLabel As System.Windows.Forms.Label
    Friend WithEvents _addPresetButton As System.Windows.Forms.Button
    Friend WithEvents _textDescLabel As System.Windows.Forms.Label
    Friend WithEvents _selectMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _deselectAllMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _separator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _selectInvertMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _programOptionsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _separator2 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Closing the form raises FormClosing, where setting e.Cancel keeps the form open.
    ''' Application.Exit also raises FormClosing for each open form, and that can be cancelled the
    ''' same way.
    ''' </summary>
    Friend WithEvents _programEndMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _refreshToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _resultNameComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _resultNameLabel As System.Windows.Forms.Label
    Friend WithEvents _fileNamePatternLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' Windows rejects file names that contain a character from Path.GetInvalidFileNameChars, such
    ''' as ? or *. A name built from typed text must be checked, or have those characters replaced,
    ''' before a file is created with it.
    ''' </summary>
    Friend WithEvents _fileNamePatternTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _fileNamePreviewTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _exportExtensionComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _exportFormatLabel As System.Windows.Forms.Label
    Friend WithEvents _fileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _separator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _borderColorComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _borderPreviewPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents _borderColorButton2 As System.Windows.Forms.Button
    Friend WithEvents _borderTransTypeComboBox As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal, and CInt rounds a Decimal half to even: CInt(2.5D) is 2
    ''' and CInt(3.5D) is 4. This matters only when DecimalPlaces lets fractions in.
    ''' </summary>
    Friend WithEvents _borderWidthUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents _borderToothLabel As System.Windows.Forms.Label
    Friend WithEvents _borderToothUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents _effectsPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents _effectsGUpDown As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' Color.FromArgb throws ArgumentException when any channel lies outside 0..255. A value taken
    ''' from a channel control must stay inside that range before a colour is built from it.
    ''' </summary>
    Friend WithEvents _effectsRUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents _effectsBUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents _effectsRLabel As System.Windows.Forms.Label
    Friend WithEvents _effectsBLabel As System.Windows.Forms.Label
    Friend WithEvents _effectsGLabel As System.Windows.Forms.Label
    Friend WithEvents _exportStatusLabel As System.Windows.Forms.Label
    Friend WithEvents _viewMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _viewAllMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _viewCustomMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _contextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _fileOpenMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _fileRenameMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _fileDeleteMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Image.RotateFlip turns a bitmap in place and swaps its width and height for quarter turns.
    ''' Rotate90FlipNone turns it clockwise and Rotate270FlipNone counter-clockwise, so a 4000 by
    ''' 3000 photo becomes 3000 by 4000. Each time a rotated JPEG is saved again it loses some
    ''' quality.
    ''' </summary>
    Friend WithEvents _fileRotateCcwMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _fileRotateCwMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _separator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _separator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _markSourceLabel As System.Windows.Forms.Label
    Friend WithEvents _markTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _markLoadButton As System.Windows.Forms.Button
    Friend WithEvents _markProcLabel As System.Windows.Forms.Label
    Friend WithEvents _markSizeUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents _markProcValueLabel As System.Windows.Forms.Label
    Friend WithEvents _markTransparencyLabel As System.Windows.Forms.Label
    Friend WithEvents _markHScrollBar As System.Windows.Forms.HScrollBar
    Friend WithEvents _markTransLabel As System.Windows.Forms.Label
    Friend WithEvents _markGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _markPictureBox As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' This OpenFileDialog and the SaveFileDialog declared further down are reused. FileName,
    ''' Filter and InitialDirectory keep the values from their previous use.
    ''' </summary>
    Friend WithEvents _openFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents _backgroundGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _textSetGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _textTextGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _markDeleteButton As System.Windows.Forms.Button
    Friend WithEvents _markBackgroundGroupBox As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Radio buttons exclude one another only within the same parent container. Buttons in
    ''' different group boxes or panels can be checked at the same time.
    ''' </summary>
    Friend WithEvents _markBackground3RadioButton As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Moving the check from one radio button to another in the same container raises
    ''' CheckedChanged on both buttons. A shared handler should act only when its sender's Checked
    ''' is True, or it runs its work twice.
    ''' </summary>
    Friend WithEvents _markBackground2RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents _markBackground1RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents _textBackTransLabel As System.Windows.Forms.Label
    Friend WithEvents _textBackTransHScrollBar As System.Windows.Forms.HScrollBar
    Friend WithEvents _textBackTransValueLabel As System.Windows.Forms.Label
    Friend WithEvents _textTransUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents _textBackgroundProcUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents _languageMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _markTransparencyUpDown As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' OverwritePrompt and AddExtension both default to True. The user is asked before a file is
    ''' replaced, and the chosen filter's extension is added when none is typed. ShowDialog returns
    ''' DialogResult.OK only when a name was accepted.
    ''' </summary>
    Friend WithEvents _saveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents _markCountComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _markCountLabel As System.Windows.Forms.Label
    Friend WithEvents _borderStrokeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _formatToolStripButton As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents _toolTipLabel As System.Windows.Forms.Label
    Friend WithEvents _borderStrokeColorButton As System.Windows.Forms.Button
    Friend WithEvents _borderStrokeUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents _borderStrokeGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _borderStrokeWidthLabel As System.Windows.Forms.Label
    Friend WithEvents _borderBorderGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _borderBorderColorLabel As System.Windows.Forms.Label
    Friend WithEvents _borderBorderWidthLabel As System.Windows.Forms.Label
    Friend WithEvents _borderBorderCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _borderBorderUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents _borderBorderColorButton As System.Windows.Forms.Button
    Friend WithEvents _borderStrokeColorLabel As System.Windows.Forms.Label
    Friend WithEvents _borderBorderPxLabel As System.Windows.Forms.Label
    Friend WithEvents _borderStrokePxLabel As System.Windows.Forms.Label
    Friend WithEvents _markTextGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _markTextUnderlineCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _markTextComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _markTextColorButton As System.Windows.Forms.Button
    Friend WithEvents _markTextFontLabel As System.Windows.Forms.Label
    Friend WithEvents _markTextSizeLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' A Font built from a size alone measures that size in points. At 96 DPI a point is 96/72
    ''' pixels, so 12 points give an em size of 16 pixels. To give the size in pixels, pass
    ''' GraphicsUnit.Pixel to the Font constructor.
    ''' </summary>
    Friend WithEvents _markTextUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents _markTextItalicCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _markTextBoldCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _markTextStrokeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _mark3RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents _mark2RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents _mark1RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents _markTextValueBox As System.Windows.Forms.TextBox
    Friend WithEvents _markTextTextLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' A ToolStripSplitButton raises ButtonClick when its main part is clicked and
    ''' DropDownItemClicked when an entry in its list is chosen. The two parts therefore need
    ''' separate handlers.
    ''' </summary>
    Friend WithEvents _folderToolStripSplitButton As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents _folderDocumentsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _folderImagesMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _folderSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _exportExportLabel As System.Windows.Forms.Label
    Friend WithEvents _localFolderToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _folderSelectionToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _toolbarSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _exportSpecLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents _filesCountLabel As System.Windows.Forms.Label
    Friend WithEvents _filterLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' Each change to an item's Selected raises SelectedIndexChanged. Selecting, clearing or
    ''' inverting many items in a loop raises it once per changed item. BeginUpdate and EndUpdate
    ''' hold back only repainting, not these events.
    ''' </summary>
    Friend WithEvents _imageListView As System.Windows.Forms.ListView
    Friend WithEvents _toolbarSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _rotate90RRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents _rotateGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _rotate270LRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents _rotate180LRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents _rotate90LRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents _rotate270RRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents _rotate180RRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents _rotateCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _flipGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _flipCheckBox As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' RotateNoneFlipX mirrors left to right and RotateNoneFlipY mirrors top to bottom.
    ''' RotateNoneFlipXY, which does both, equals Rotate180FlipNone, so applying both flips turns
    ''' the picture upside down rather than leaving it unchanged.
    ''' </summary>
    Friend WithEvents _flipVCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _flipHCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _fileDeleteSelectionMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _afterRotateContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _rotNotToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _rotPrevMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _rotNextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _pathAddToolStripButton As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Directory.Exists returns False without throwing for a path that is empty, malformed,
    ''' unreachable or unreadable by the process. Typed text can be tested with it before a listing
    ''' is attempted.
    ''' </summary>
    Friend WithEvents _pathToolStripTextBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents _fileToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents _rotLeftToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _rotRightToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _leftToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _rightToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _toolbarSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _rotOptToolStripDropDownButton As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents _hddToolStripSplitButton As System.Windows.Forms.ToolStripSplitButton
    ''' <summary>
    ''' A 32-bit bitmap of W by H pixels needs W*H*4 bytes, so 8000 by 6000 takes 192,000,000 bytes.
    ''' The Bitmap constructor throws ArgumentException when given a width or height of 0 or a size
    ''' GDI+ cannot allocate.
    ''' </summary>
    Friend WithEvents _descWidthUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents _descHeightUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents _toolbarSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _previewMoreLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' Modal dialogs run their own message loop. Tick handlers of these timers therefore keep
    ''' running while a MessageBox or a ShowDialog call is open on the UI thread.
    ''' </summary>
    Friend WithEvents _selectionTimer As System.Windows.Forms.Timer
    Friend WithEvents _borderGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _specContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _specItem1MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _specItemSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _specItem2MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _specItem3MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _specItem4MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _addCharButton As System.Windows.Forms.Button
    Friend WithEvents _charContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _exportInsertButton As System.Windows.Forms.Button
    Friend WithEvents _textInsertButton As System.Windows.Forms.Button
    ''' <summary>
    ''' When a scroll bar and an up-down mirror each other, setting one from the other's
    ''' ValueChanged raises ValueChanged on the second control in turn. The loop ends only because
    ''' assigning Value the number it already holds raises no event.
    ''' </summary>
    Friend WithEvents _effectsBHScrollBar As System.Windows.Forms.HScrollBar
    Friend WithEvents _effectsGHScrollBar As System.Windows.Forms.HScrollBar
    Friend WithEvents _effectsRHScrollBar As System.Windows.Forms.HScrollBar
    Friend WithEvents _projectLoadMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _projectSaveMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _projectSaveAsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _locateToolStripButton As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' SelectedPath keeps the last chosen folder between ShowDialog calls on this instance.
    ''' </summary>
    Friend WithEvents _folderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents _addSpecButton As System.Windows.Forms.Button
    Friend WithEvents _exportShutCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _borderInOutComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _borderStretchCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _helpUpdateMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _effects2RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents _effects4RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents _effects3RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents _effects1RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents _mask0RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents _mask2RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents _mask1RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents _ellipseGroupBox As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' GraphicsPath.AddEllipse and Graphics.FillEllipse take a bounding rectangle, not a centre and
    ''' a radius. A circle of radius 50 centred at (100,100) needs the rectangle (50,50,100,100),
    ''' and an oval needs separate widths and heights.
    ''' </summary>
    Friend WithEvents _maskRadius1UpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents _maskOvalRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents _maskCircleRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents _maskRadius1Label As System.Windows.Forms.Label
    Friend WithEvents _maskRadius2UpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents _maskRadius2Label As System.Windows.Forms.Label
    Friend WithEvents _maskPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents _maskColor1Button As System.Windows.Forms.Button
    Friend WithEvents _maskGradComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _maskColor2Button As System.Windows.Forms.Button
    Friend WithEvents _maskColorComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _maskColorLabel As System.Windows.Forms.Label
    Friend WithEvents _maskProcComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _maskInvertCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _maskReverseColorCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _roundGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _maskColorGroupBox As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A rounded corner drawn with AddArc sits in a square whose side is twice the radius. On a
    ''' rectangle 100 pixels high, any radius above 50 makes the arcs overlap. A radius of 0 gives
    ''' AddArc a zero size, which GDI+ rejects with ArgumentException.
    ''' </summary>
    Friend WithEvents _maskRoundRadiusUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents _maskRoundRadiusLabel As System.Windows.Forms.Label
    Friend WithEvents _maskTransUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents _maskTransProcLabel As System.Windows.Forms.Label
    Friend WithEvents _maskTransHScrollBar As System.Windows.Forms.HScrollBar
    Friend WithEvents _maskRoundBUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents _maskRoundBLabel As System.Windows.Forms.Label
    Friend WithEvents _maskRoundAUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents _maskRoundALabel As System.Windows.Forms.Label
    Friend WithEvents _maskRoundProcComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _maskPosGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _maskPosCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _maskPosProcComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _maskPosYUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents _maskPosYLabel As System.Windows.Forms.Label
    Friend WithEvents _maskPosXUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents _maskPosXLabel As System.Windows.Forms.Label
    Friend WithEvents _maskRoundRadiusPxLabel As System.Windows.Forms.Label
    Friend WithEvents _maskTransGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _borderTransRevCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _exportBgColorLabel As System.Windows.Forms.Label
    Friend WithEvents _exportColorButton As System.Windows.Forms.Button
    Friend WithEvents _progressLabel As System.Windows.Forms.Label
    Friend WithEvents _resizeTabPanel As System.Windows.Forms.Panel
    Friend WithEvents _exportTabPanel As System.Windows.Forms.Panel
    Friend WithEvents _textTabPanel As System.Windows.Forms.Panel
    Friend WithEvents _effectsTabPanel As System.Windows.Forms.Panel
    Friend WithEvents _borderTabPanel As System.Windows.Forms.Panel
    Friend WithEvents _maskTabPanel As System.Windows.Forms.Panel
    Friend WithEvents _markTabPanel As System.Windows.Forms.Panel
    Friend WithEvents _tabMenuStrip As System.Windows.Forms.MenuStrip
    ''' <summary>
    ''' Visible reads False on a control inside a tab page that is not on view, even after it was
    ''' set to True. Visible therefore cannot be used to store a setting. SelectedIndexChanged
    ''' reports each change of page.
    ''' </summary>
    Friend WithEvents _tabControl As System.Windows.Forms.TabControl
    Friend WithEvents _tabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents _tabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents _tabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents _tabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents _tabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents _tabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents _tabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents _toolbarSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _imageDimToolStripLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents _resizePictureBox As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' RotateTransform takes degrees, turns clockwise on screen and pivots about the current
    ''' origin. To turn a mark about its own centre, first call TranslateTransform to that centre,
    ''' then shift back by half the mark's size before drawing.
    ''' </summary>
    Friend WithEvents _markAngleUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents _borderColorGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _resizePresetToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents _resizeSaveToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _resizeCopyToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _resizeDeleteToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _resizeToolStripTextBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents _styleRefreshButton As System.Windows.Forms.Button
    Friend WithEvents _presetsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _rotateR1RadioButton As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Image.Save applies a chosen quality only when given the JPEG ImageCodecInfo and
    ''' EncoderParameters holding Encoder.Quality as a Long from 0 to 100. Save with only
    ''' ImageFormat.Jpeg uses the encoder's default quality. Converting this Decimal with CLng
    ''' rounds half to even.
    ''' </summary>
    Friend WithEvents _qualityUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents _qualityComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _qualityLabel As System.Windows.Forms.Label
    Friend WithEvents _qualityProcLabel As System.Windows.Forms.Label
    Friend WithEvents _rotateR3RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents _rotateR2RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents _markAngleLabel As System.Windows.Forms.Label
    Friend WithEvents _commandMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _commandStartMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _commandStopMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _separator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _commandSortWhMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _startToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _commandRefreshMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _separator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _borderToothGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _borderToothCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _borderLineCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _borderLineUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents _borderLineXLabel As System.Windows.Forms.Label
    Friend WithEvents _projectNewMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _separator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _projectCloseMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _separator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _programSampleMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _toolbarSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _programRecentMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _separator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _separator15 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' ListView.View has five values: LargeIcon, Details, SmallIcon, List and Tile. Details shows
    ''' nothing until Columns holds at least one column, and Tile falls back to LargeIcon when
    ''' visual styles are not enabled.
    ''' </summary>
    Friend WithEvents _view1MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _view2MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _view3MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _view4MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _view5MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _imageList2 As System.Windows.Forms.ImageList
    Friend WithEvents _commandFoldersMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _formatContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _markAdjustCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _textStrokeGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _textStrokeColorButton As System.Windows.Forms.Button
    Friend WithEvents _textStrokeUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents _textStrokeLabel As System.Windows.Forms.Label
    Friend WithEvents _textStrokeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _textTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _markMarginUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents _markMarginLabel As System.Windows.Forms.Label
    Friend WithEvents _markRotationLabel As System.Windows.Forms.Label
    Friend WithEvents _textMarginUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents _textMarginLabel As System.Windows.Forms.Label
    Friend WithEvents _textPxLabel As System.Windows.Forms.Label
    Friend WithEvents _markMarginPxLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' When one ContextMenuStrip is attached to several controls, its SourceControl property
    ''' returns the control it was opened from. A shared menu can use it to tell which control it
    ''' was opened for.
    ''' </summary>
    Friend WithEvents _colorContextMenu As System.Windows.Forms.ContextMenuStrip
    ''' <summary>
    ''' Color.Transparent has an alpha of 0. JPEG stores no alpha channel, so transparent areas
    ''' survive only in a format that keeps alpha, such as PNG.
    ''' </summary>
    Friend WithEvents _colorTransparentMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _colorSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _colorColorMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Apart from design, none of these fields has an initializer, so each starts at its type
    ''' default: Nothing for strings, arrays, ArrayLists and other references, 0 for numbers, and
    ''' False for Booleans. Code that reads a field before it is assigned must cope with that
    ''' default.
    ''' </summary>
    Private SelectedFolderName As String
    ''' <summary>
    ''' Because the field is Public, code outside the form can change it at any time. Calling a
    ''' String method on it while it is Nothing throws NullReferenceException, whereas VB's = and
    ''' &amp; operators treat Nothing as an empty string.
    ''' </summary>
    Public filtr As String
    Public filtr_vse As String
    ''' <summary>
    ''' Not every font family offers every style. IsStyleAvailable tells whether a style exists, and
    ''' building a Font in a missing style throws ArgumentException. FontFamily implements
    ''' IDisposable.
    ''' </summary>
    Public active_font As System.Drawing.FontFamily
    Private _activeTab As MainTab
    ''' <summary>
    ''' Button is a reference type, so comparing this field with a control needs the Is operator.
    ''' Using = does not compile.
    ''' </summary>
    Private _activeButton As System.Windows.Forms.Button
    ''' <summary>
    ''' VB array bounds are inclusive, so a table declared as (3, 1) has 4 rows and 2 columns, and
    ''' GetLength(0) returns 4. ReDim Preserve can resize only the last dimension, so it cannot add
    ''' rows to a table laid out this way.
    ''' </summary>
    Private _extensionTable As String(,)
    ''' <summary>
    ''' Image is IDisposable and holds an unmanaged GDI+ bitmap. Overwriting this field or
    ''' BackupImage without disposing the old value keeps that memory until finalization, which adds
    ''' up quickly with large photos. An image opened with Image.FromFile also keeps its file locked
    ''' until it is disposed.
    ''' </summary>
    Private LoadedImage As System.Drawing.Image
    ''' <summary>
    ''' Assigning one Image variable to another copies the reference, not the pixels. If both fields
    ''' point at one bitmap, a RotateFlip through either field shows in both, and disposing either
    ''' disposes the shared bitmap. New Bitmap(image) makes an independent copy.
    ''' </summary>
    Private BackupImage As System.Drawing.Image
    ''' <summary>
    ''' RegistryKey holds an open handle until Close or Dispose is called. Calling SetValue on a key
    ''' opened read-only throws UnauthorizedAccessException.
    ''' </summary>
    Public reg As RegistryKey
    ''' <summary>
    ''' Field initializers run during construction, after the base Form constructor and before the
    ''' rest of any constructor body. DefaultDesign therefore runs before any InitializeComponent
    ''' call in that body. It must not read the control fields, which are still Nothing at that
    ''' point.
    ''' </summary>
    Public design As DesignOptions = DefaultDesign()
End Class
