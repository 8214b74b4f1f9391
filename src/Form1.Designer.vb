Partial Public Class Form1

    ' Controls the code needs that have no declaration in the other parts: the program menu bar,
    ' the bottom Save button, the run-state status label, the Select all item and InputPanel.
    Friend WithEvents _mainMenuBar As MenuStrip
    Friend WithEvents _selectAllFilesMenuItem As ToolStripMenuItem
    Friend WithEvents _statusTextLabel As ToolStripStatusLabel
    Friend WithEvents InputPanel As Panel
    Friend WithEvents _saveImageButton As Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Me._toolTip = New ToolTip(Me._components)
        Me._batchTimer = New Timer(Me._components)
        Me._thumbTimer = New Timer(Me._components)
        Me._selectionTimer = New Timer(Me._components)
        Me._largeIconList = New ImageList(Me._components)
        Me._smallIconList = New ImageList(Me._components)
        Me._listViewImageList = New ImageList(Me._components)
        Me._imageList2 = New ImageList(Me._components)
        Me._notifyIcon = New NotifyIcon(Me._components)
        Me._colorDialog = New ColorDialog
        Me._openFileDialog = New OpenFileDialog
        Me._saveFileDialog = New SaveFileDialog
        Me._folderBrowserDialog = New FolderBrowserDialog
        Me._mainMenuBar = New MenuStrip
        Me._programMenuItem = New ToolStripMenuItem
        Me._programOptionsMenuItem = New ToolStripMenuItem
        Me._languageMenuItem = New ToolStripMenuItem
        Me._separator2 = New ToolStripSeparator
        Me._programEndMenuItem = New ToolStripMenuItem
        Me._fileMenuItem = New ToolStripMenuItem
        Me._projectNewMenuItem = New ToolStripMenuItem
        Me._separator13 = New ToolStripSeparator
        Me._projectLoadMenuItem = New ToolStripMenuItem
        Me._projectSaveMenuItem = New ToolStripMenuItem
        Me._projectSaveAsMenuItem = New ToolStripMenuItem
        Me._separator1 = New ToolStripSeparator
        Me._projectCloseMenuItem = New ToolStripMenuItem
        Me._separator12 = New ToolStripSeparator
        Me._programSampleMenuItem = New ToolStripMenuItem
        Me._toolbarSeparator2 = New ToolStripSeparator
        Me._programRecentMenuItem = New ToolStripMenuItem
        Me._selectMenuItem = New ToolStripMenuItem
        Me._selectAllFilesMenuItem = New ToolStripMenuItem
        Me._deselectAllMenuItem = New ToolStripMenuItem
        Me._separator3 = New ToolStripSeparator
        Me._selectInvertMenuItem = New ToolStripMenuItem
        Me._commandMenuItem = New ToolStripMenuItem
        Me._commandStartMenuItem = New ToolStripMenuItem
        Me._commandStopMenuItem = New ToolStripMenuItem
        Me._commandRefreshMenuItem = New ToolStripMenuItem
        Me._separator10 = New ToolStripSeparator
        Me._commandFoldersMenuItem = New ToolStripMenuItem
        Me._separator11 = New ToolStripSeparator
        Me._commandSortWhMenuItem = New ToolStripMenuItem
        Me._viewMenuItem = New ToolStripMenuItem
        Me._viewAllMenuItem = New ToolStripMenuItem
        Me._viewCustomMenuItem = New ToolStripMenuItem
        Me._separator8 = New ToolStripSeparator
        Me._view1MenuItem = New ToolStripMenuItem
        Me._view2MenuItem = New ToolStripMenuItem
        Me._view3MenuItem = New ToolStripMenuItem
        Me._view4MenuItem = New ToolStripMenuItem
        Me._view5MenuItem = New ToolStripMenuItem
        Me._helpMenuItem = New ToolStripMenuItem
        Me._helpOnlineMenuItem = New ToolStripMenuItem
        Me._helpUpdateMenuItem = New ToolStripMenuItem
        Me._separator7 = New ToolStripSeparator
        Me._helpAboutMenuItem = New ToolStripMenuItem
        Me._sourceToolStrip = New ToolStrip
        Me._hddToolStripSplitButton = New ToolStripSplitButton
        Me._folderToolStripSplitButton = New ToolStripSplitButton
        Me._folderDocumentsMenuItem = New ToolStripMenuItem
        Me._folderImagesMenuItem = New ToolStripMenuItem
        Me._folderSeparator = New ToolStripSeparator
        Me._toolbarSeparator14 = New ToolStripSeparator
        Me._localFolderToolStripButton = New ToolStripButton
        Me._folderSelectionToolStripButton = New ToolStripButton
        Me._toolbarSeparator15 = New ToolStripSeparator
        Me._refreshToolStripButton = New ToolStripButton
        Me._startToolStripButton = New ToolStripButton
        Me._stopToolStripButton = New ToolStripButton
        Me._formatToolStripButton = New ToolStripDropDownButton
        Me._imageDimToolStripLabel = New ToolStripLabel
        Me._fileToolStrip = New ToolStrip
        Me._rotLeftToolStripButton = New ToolStripButton
        Me._rotRightToolStripButton = New ToolStripButton
        Me._rotOptToolStripDropDownButton = New ToolStripDropDownButton
        Me._toolbarSeparator4 = New ToolStripSeparator
        Me._leftToolStripButton = New ToolStripButton
        Me._rightToolStripButton = New ToolStripButton
        Me._toolbarSeparator5 = New ToolStripSeparator
        Me._pathAddToolStripButton = New ToolStripButton
        Me._pathToolStripTextBox = New ToolStripTextBox
        Me._locateToolStripButton = New ToolStripButton
        Me._toolbarSeparator1 = New ToolStripSeparator
        Me._statusBar = New StatusStrip
        Me._pathStatusLabel = New ToolStripStatusLabel
        Me._statusTextLabel = New ToolStripStatusLabel
        Me._fileCountStatusLabel = New ToolStripStatusLabel
        Me._progressBar = New ToolStripProgressBar
        Me._contextMenu = New ContextMenuStrip(Me._components)
        Me._fileOpenMenuItem = New ToolStripMenuItem
        Me._separator4 = New ToolStripSeparator
        Me._fileRenameMenuItem = New ToolStripMenuItem
        Me._fileDeleteMenuItem = New ToolStripMenuItem
        Me._fileDeleteSelectionMenuItem = New ToolStripMenuItem
        Me._separator5 = New ToolStripSeparator
        Me._fileRotateCcwMenuItem = New ToolStripMenuItem
        Me._fileRotateCwMenuItem = New ToolStripMenuItem
        Me._afterRotateContextMenu = New ContextMenuStrip(Me._components)
        Me._rotNotToolStripMenuItem = New ToolStripMenuItem
        Me._rotPrevMenuItem = New ToolStripMenuItem
        Me._rotNextMenuItem = New ToolStripMenuItem
        Me._specContextMenu = New ContextMenuStrip(Me._components)
        Me._specItem1MenuItem = New ToolStripMenuItem
        Me._specItemSeparator1 = New ToolStripSeparator
        Me._specItem2MenuItem = New ToolStripMenuItem
        Me._specItem3MenuItem = New ToolStripMenuItem
        Me._specItem4MenuItem = New ToolStripMenuItem
        Me._charContextMenu = New ContextMenuStrip(Me._components)
        Me._formatContextMenu = New ContextMenuStrip(Me._components)
        Me._colorContextMenu = New ContextMenuStrip(Me._components)
        Me._colorColorMenuItem = New ToolStripMenuItem
        Me._colorSeparator = New ToolStripSeparator
        Me._colorTransparentMenuItem = New ToolStripMenuItem
        Me.InputPanel = New Panel
        Me._folderCountLabel = New Label
        Me._folderListView = New ListView
        Me._filesCountLabel = New Label
        Me._filterLabel = New Label
        Me._imageListView = New ListView
        Me._tabMenuStrip = New MenuStrip
        Me._previewPictureBox = New PictureBox
        Me._previewMoreLabel = New Label
        Me._progressLabel = New Label
        Me._toolTipLabel = New Label
        Me._styleRefreshButton = New Button
        Me._saveImageButton = New Button
        Me._previewButton = New Button
        Me._playButton = New Button
        Me._tabControl = New TabControl
        Me._tabPage1 = New TabPage
        Me._resizeTabPanel = New Panel
        Me._tabPage2 = New TabPage
        Me._textTabPanel = New Panel
        Me._tabPage3 = New TabPage
        Me._effectsTabPanel = New Panel
        Me._tabPage4 = New TabPage
        Me._borderTabPanel = New Panel
        Me._tabPage5 = New TabPage
        Me._maskTabPanel = New Panel
        Me._tabPage6 = New TabPage
        Me._markTabPanel = New Panel
        Me._tabPage7 = New TabPage
        Me._exportTabPanel = New Panel
        Me._presetsGroupBox = New GroupBox
        Me._basicSizeComboBox = New ComboBox
        Me._resizePresetToolStrip = New ToolStrip
        Me._resizeToolStripTextBox = New ToolStripTextBox
        Me._resizeSaveToolStripButton = New ToolStripButton
        Me._resizeCopyToolStripButton = New ToolStripButton
        Me._resizeDeleteToolStripButton = New ToolStripButton
        Me._widthCaptionLabel = New Label
        Me._descWidthUpDown = New NumericUpDown
        Me._widthLabel = New Label
        Me._heightCaptionLabel = New Label
        Me._descHeightUpDown = New NumericUpDown
        Me._heightLabel = New Label
        Me._sizeProcComboBox = New ComboBox
        Me._rotateR1RadioButton = New RadioButton
        Me._rotateR2RadioButton = New RadioButton
        Me._rotateR3RadioButton = New RadioButton
        Me._qualityLabel = New Label
        Me._qualityComboBox = New ComboBox
        Me._qualityUpDown = New NumericUpDown
        Me._qualityProcLabel = New Label
        Me._rotateGroupBox = New GroupBox
        Me._rotateCheckBox = New CheckBox
        Me._rotate90LRadioButton = New RadioButton
        Me._rotate180LRadioButton = New RadioButton
        Me._rotate270LRadioButton = New RadioButton
        Me._rotate90RRadioButton = New RadioButton
        Me._rotate180RRadioButton = New RadioButton
        Me._rotate270RRadioButton = New RadioButton
        Me._flipGroupBox = New GroupBox
        Me._flipCheckBox = New CheckBox
        Me._flipHCheckBox = New CheckBox
        Me._flipVCheckBox = New CheckBox
        Me._resizePictureBox = New PictureBox
        Me._textSetGroupBox = New GroupBox
        Me._textListBox = New ListBox
        Me._textAddButton = New Button
        Me._textRemoveButton = New Button
        Me._textTypeComboBox = New ComboBox
        Me._textTextGroupBox = New GroupBox
        Me._textLabel = New Label
        Me._textValueBox = New TextBox
        Me._textInsertButton = New Button
        Me._fontNameLabel = New Label
        Me._textFontComboBox = New ComboBox
        Me._stringSizeLabel = New Label
        Me._stringSizeUpDown = New NumericUpDown
        Me._textColorButton = New Button
        Me._stringBoldCheckBox = New CheckBox
        Me._stringItalicCheckBox = New CheckBox
        Me._stringUnderlineCheckBox = New CheckBox
        Me._textPresetLabel = New Label
        Me._textCharComboBox = New ComboBox
        Me._addPresetButton = New Button
        Me._backgroundGroupBox = New GroupBox
        Me._textTransparencyLabel = New Label
        Me._textTransHScrollBar = New HScrollBar
        Me._textTransUpDown = New NumericUpDown
        Me._textTransProcLabel = New Label
        Me._textBackgroundCheckBox = New CheckBox
        Me._textBackgroundColorButton = New Button
        Me._textBackTransLabel = New Label
        Me._textBackTransHScrollBar = New HScrollBar
        Me._textBackgroundProcUpDown = New NumericUpDown
        Me._textBackTransValueLabel = New Label
        Me._textMarginLabel = New Label
        Me._textMarginUpDown = New NumericUpDown
        Me._textPxLabel = New Label
        Me._textSpecLinkLabel = New LinkLabel
        Me._textDescLabel = New Label
        Me._textAlignLabel = New Label
        Me._textGroupBox = New GroupBox
        Me.AdjustmentsGroup = Me._textGroupBox
        Me._textStrokeGroupBox = New GroupBox
        Me._textStrokeLabel = New Label
        Me._textStrokeUpDown = New NumericUpDown
        Me._textStrokeColorButton = New Button
        Me._textStrokeCheckBox = New CheckBox
        Me._textPreviewPictureBox = New PictureBox
        Me._effects1RadioButton = New RadioButton
        Me._effects2RadioButton = New RadioButton
        Me._effects3RadioButton = New RadioButton
        Me._effects4RadioButton = New RadioButton
        Me._effectsRLabel = New Label
        Me._effectsRHScrollBar = New HScrollBar
        Me._effectsRUpDown = New NumericUpDown
        Me._effectsGLabel = New Label
        Me._effectsGHScrollBar = New HScrollBar
        Me._effectsGUpDown = New NumericUpDown
        Me._effectsBLabel = New Label
        Me._effectsBHScrollBar = New HScrollBar
        Me._effectsBUpDown = New NumericUpDown
        Me._effectsPictureBox = New PictureBox
        Me._borderGroupBox = New GroupBox
        Me._borderCheckBox = New CheckBox
        Me._borderWidthLabel = New Label
        Me._borderWidthUpDown = New NumericUpDown
        Me._borderPxLabel = New Label
        Me._borderInOutComboBox = New ComboBox
        Me._borderColorGroupBox = New GroupBox
        Me._borderColorLabel = New Label
        Me._borderColorComboBox = New ComboBox
        Me._borderColorButton1 = New Button
        Me._borderColorButton2 = New Button
        Me._borderTransTypeComboBox = New ComboBox
        Me._borderTransRevCheckBox = New CheckBox
        Me._borderLineCheckBox = New CheckBox
        Me._borderLineUpDown = New NumericUpDown
        Me._borderLineXLabel = New Label
        Me._borderToothGroupBox = New GroupBox
        Me._borderToothCheckBox = New CheckBox
        Me._borderToothLabel = New Label
        Me._borderToothUpDown = New NumericUpDown
        Me._borderStretchCheckBox = New CheckBox
        Me._borderStrokeGroupBox = New GroupBox
        Me._borderStrokeCheckBox = New CheckBox
        Me._borderStrokeWidthLabel = New Label
        Me._borderStrokeUpDown = New NumericUpDown
        Me._borderStrokePxLabel = New Label
        Me._borderStrokeColorLabel = New Label
        Me._borderStrokeColorButton = New Button
        Me._borderBorderGroupBox = New GroupBox
        Me._borderBorderCheckBox = New CheckBox
        Me._borderBorderWidthLabel = New Label
        Me._borderBorderUpDown = New NumericUpDown
        Me._borderBorderPxLabel = New Label
        Me._borderBorderColorLabel = New Label
        Me._borderBorderColorButton = New Button
        Me._borderPreviewPictureBox = New PictureBox
        Me._mask0RadioButton = New RadioButton
        Me._mask1RadioButton = New RadioButton
        Me._mask2RadioButton = New RadioButton
        Me._maskInvertCheckBox = New CheckBox
        Me._ellipseGroupBox = New GroupBox
        Me._maskCircleRadioButton = New RadioButton
        Me._maskOvalRadioButton = New RadioButton
        Me._maskRadius1Label = New Label
        Me._maskRadius1UpDown = New NumericUpDown
        Me._maskProcComboBox = New ComboBox
        Me._maskRadius2Label = New Label
        Me._maskRadius2UpDown = New NumericUpDown
        Me._roundGroupBox = New GroupBox
        Me._maskRoundRadiusLabel = New Label
        Me._maskRoundRadiusUpDown = New NumericUpDown
        Me._maskRoundRadiusPxLabel = New Label
        Me._maskRoundALabel = New Label
        Me._maskRoundAUpDown = New NumericUpDown
        Me._maskRoundProcComboBox = New ComboBox
        Me._maskRoundBLabel = New Label
        Me._maskRoundBUpDown = New NumericUpDown
        Me._maskColorGroupBox = New GroupBox
        Me._maskColorLabel = New Label
        Me._maskColorComboBox = New ComboBox
        Me._maskColor1Button = New Button
        Me._maskColor2Button = New Button
        Me._maskReverseColorCheckBox = New CheckBox
        Me._maskGradComboBox = New ComboBox
        Me._maskTransGroupBox = New GroupBox
        Me._maskTransHScrollBar = New HScrollBar
        Me._maskTransUpDown = New NumericUpDown
        Me._maskTransProcLabel = New Label
        Me._maskPosGroupBox = New GroupBox
        Me._maskPosCheckBox = New CheckBox
        Me._maskPosXLabel = New Label
        Me._maskPosXUpDown = New NumericUpDown
        Me._maskPosYLabel = New Label
        Me._maskPosYUpDown = New NumericUpDown
        Me._maskPosProcComboBox = New ComboBox
        Me._maskPictureBox = New PictureBox
        Me._mark1RadioButton = New RadioButton
        Me._mark2RadioButton = New RadioButton
        Me._mark3RadioButton = New RadioButton
        Me._markSourceLabel = New Label
        Me._markTextBox = New TextBox
        Me._markLoadButton = New Button
        Me._markDeleteButton = New Button
        Me._markProcLabel = New Label
        Me._markSizeUpDown = New NumericUpDown
        Me._markProcValueLabel = New Label
        Me._markTransparencyLabel = New Label
        Me._markHScrollBar = New HScrollBar
        Me._markTransparencyUpDown = New NumericUpDown
        Me._markTransLabel = New Label
        Me._markCountLabel = New Label
        Me._markCountComboBox = New ComboBox
        Me._markMarginLabel = New Label
        Me._markMarginUpDown = New NumericUpDown
        Me._markMarginPxLabel = New Label
        Me._markRotationLabel = New Label
        Me._markAngleUpDown = New NumericUpDown
        Me._markAngleLabel = New Label
        Me._markAdjustCheckBox = New CheckBox
        Me._markGroupBox = New GroupBox
        Me._markBackgroundGroupBox = New GroupBox
        Me._markBackground1RadioButton = New RadioButton
        Me._markBackground2RadioButton = New RadioButton
        Me._markBackground3RadioButton = New RadioButton
        Me._markPictureBox = New PictureBox
        Me._markTextGroupBox = New GroupBox
        Me._markTextTextLabel = New Label
        Me._markTextValueBox = New TextBox
        Me._addCharButton = New Button
        Me._addSpecButton = New Button
        Me._markTextFontLabel = New Label
        Me._markTextComboBox = New ComboBox
        Me._markTextSizeLabel = New Label
        Me._markTextUpDown = New NumericUpDown
        Me._markTextColorButton = New Button
        Me._markTextBoldCheckBox = New CheckBox
        Me._markTextItalicCheckBox = New CheckBox
        Me._markTextUnderlineCheckBox = New CheckBox
        Me._markTextStrokeCheckBox = New CheckBox
        Me._resultNameLabel = New Label
        Me._resultNameComboBox = New ComboBox
        Me._fileNamePatternLabel = New Label
        Me._fileNamePatternTextBox = New TextBox
        Me._exportInsertButton = New Button
        Me._exportSpecLinkLabel = New LinkLabel
        Me._fileNamePreviewTextBox = New TextBox
        Me._exportStatusLabel = New Label
        Me._exportFormatLabel = New Label
        Me._exportExtensionComboBox = New ComboBox
        Me._exportExportLabel = New Label
        Me._exportShutCheckBox = New CheckBox
        Me._exportBgColorLabel = New Label
        Me._exportColorButton = New Button
        Me._separator14 = New ToolStripSeparator
        Me._separator15 = New ToolStripSeparator
        Me._mainMenuBar.SuspendLayout()
        Me._sourceToolStrip.SuspendLayout()
        Me._fileToolStrip.SuspendLayout()
        Me._statusBar.SuspendLayout()
        Me._tabMenuStrip.SuspendLayout()
        Me._resizePresetToolStrip.SuspendLayout()
        Me.SuspendLayout()
        Me._batchTimer.Interval = 100
        Me._thumbTimer.Interval = 50
        Me._selectionTimer.Interval = 300
        Me._largeIconList.ColorDepth = ColorDepth.Depth32Bit
        Me._largeIconList.ImageSize = New Size(48, 48)
        Me._smallIconList.ColorDepth = ColorDepth.Depth32Bit
        Me._smallIconList.ImageSize = New Size(16, 16)
        Me._projectSaveMenuItem.Enabled = False
        Me._projectCloseMenuItem.Enabled = False
        Me._view1MenuItem.Tag = 1
        Me._view2MenuItem.Tag = 2
        Me._view3MenuItem.Tag = 3
        Me._view4MenuItem.Tag = 4
        Me._view5MenuItem.Tag = 5
        Me._folderDocumentsMenuItem.Tag = StringTable.GetString(464199368)
        Me._folderImagesMenuItem.Tag = StringTable.GetString(464199413)
        Me._localFolderToolStripButton.Name = StringTable.GetString(464195913)
        Me._localFolderToolStripButton.Checked = True
        Me._stopToolStripButton.Tag = StringTable.GetString(464194486)
        Me._formatToolStripButton.DropDown = Me._formatContextMenu
        Me._rotOptToolStripDropDownButton.DropDown = Me._afterRotateContextMenu
        Me._pathToolStripTextBox.Size = New Size(300, 25)
        Me._pathStatusLabel.AutoSize = False
        Me._pathStatusLabel.TextAlign = ContentAlignment.MiddleLeft
        Me._pathStatusLabel.Size = New Size(500, 17)
        Me._statusTextLabel.AutoSize = False
        Me._statusTextLabel.Size = New Size(150, 17)
        Me._fileCountStatusLabel.AutoSize = False
        Me._fileCountStatusLabel.Size = New Size(120, 17)
        Me._progressBar.Size = New Size(150, 16)
        Me._rotNotToolStripMenuItem.Checked = True
        Me._specItem1MenuItem.Text = ChrW(169)
        Me._specItem2MenuItem.Text = ChrW(174)
        Me._specItem3MenuItem.Text = ChrW(8482)
        Me._specItem4MenuItem.Text = ChrW(176)
        Me.InputPanel.SetBounds(10, 78, 560, 226)
        Me._folderCountLabel.AutoSize = True
        Me._folderCountLabel.Location = New Point(0, 0)
        Me._folderListView.SetBounds(0, 18, 200, 208)
        Me._folderListView.View = View.List
        Me._folderListView.MultiSelect = False
        Me._folderListView.HideSelection = False
        Me._filesCountLabel.AutoSize = True
        Me._filesCountLabel.Location = New Point(210, 0)
        Me._filterLabel.AutoSize = True
        Me._filterLabel.Location = New Point(410, 0)
        Me._imageListView.SetBounds(210, 18, 350, 208)
        Me._imageListView.LabelEdit = True
        Me._imageListView.HideSelection = False
        Me._imageListView.LargeImageList = Me._largeIconList
        Me._imageListView.SmallImageList = Me._smallIconList
        Me._tabMenuStrip.SetBounds(10, 308, 560, 24)
        Me._tabMenuStrip.Dock = DockStyle.None
        Me._tabMenuStrip.AutoSize = False
        Me._previewPictureBox.SetBounds(580, 78, 390, 520)
        Me._previewPictureBox.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Me._previewPictureBox.BorderStyle = BorderStyle.FixedSingle
        Me._previewPictureBox.SizeMode = PictureBoxSizeMode.Zoom
        Me._previewPictureBox.BackgroundImageLayout = ImageLayout.Zoom
        Me._previewMoreLabel.AutoSize = True
        Me._previewMoreLabel.Location = New Point(580, 602)
        Me._previewMoreLabel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        Me._progressLabel.AutoSize = True
        Me._progressLabel.Location = New Point(580, 620)
        Me._progressLabel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        Me._toolTipLabel.AutoSize = True
        Me._toolTipLabel.Location = New Point(0, 0)
        Me._toolTipLabel.BorderStyle = BorderStyle.FixedSingle
        Me._toolTipLabel.BackColor = SystemColors.Info
        Me._toolTipLabel.Visible = False
        Me._styleRefreshButton.SetBounds(555, 645, 100, 25)
        Me._styleRefreshButton.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me._styleRefreshButton.Visible = False
        Me._saveImageButton.SetBounds(660, 645, 100, 25)
        Me._saveImageButton.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me._previewButton.SetBounds(765, 645, 100, 25)
        Me._previewButton.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me._playButton.SetBounds(870, 645, 100, 25)
        Me._playButton.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me._tabControl.SetBounds(10, 335, 560, 300)
        Me._tabPage1.Text = MainTab.tabZmensit.ToString
        Me._resizeTabPanel.SetBounds(0, 0, 560, 300)
        Me._resizeTabPanel.Name = MainTab.tabZmensit.ToString
        Me._tabPage2.Text = MainTab.tabText.ToString
        Me._textTabPanel.SetBounds(0, 0, 560, 300)
        Me._textTabPanel.Name = MainTab.tabText.ToString
        Me._tabPage3.Text = MainTab.tabEfekty.ToString
        Me._effectsTabPanel.SetBounds(0, 0, 560, 300)
        Me._effectsTabPanel.Name = MainTab.tabEfekty.ToString
        Me._tabPage4.Text = MainTab.tabOkraj.ToString
        Me._borderTabPanel.SetBounds(0, 0, 560, 300)
        Me._borderTabPanel.Name = MainTab.tabOkraj.ToString
        Me._tabPage5.Text = MainTab.tabMask.ToString
        Me._maskTabPanel.SetBounds(0, 0, 560, 300)
        Me._maskTabPanel.Name = MainTab.tabMask.ToString
        Me._tabPage6.Text = MainTab.tabMark.ToString
        Me._markTabPanel.SetBounds(0, 0, 560, 300)
        Me._markTabPanel.Name = MainTab.tabMark.ToString
        Me._tabPage7.Text = MainTab.tabExport.ToString
        Me._exportTabPanel.SetBounds(0, 0, 560, 300)
        Me._exportTabPanel.Name = MainTab.tabExport.ToString
        Me._presetsGroupBox.SetBounds(5, 5, 300, 290)
        Me._basicSizeComboBox.SetBounds(10, 20, 280, 21)
        Me._resizePresetToolStrip.SetBounds(10, 45, 280, 25)
        Me._resizePresetToolStrip.Dock = DockStyle.None
        Me._resizePresetToolStrip.GripStyle = ToolStripGripStyle.Hidden
        Me._resizeToolStripTextBox.Size = New Size(100, 25)
        Me._widthCaptionLabel.AutoSize = True
        Me._widthCaptionLabel.Location = New Point(10, 80)
        Me._descWidthUpDown.SetBounds(70, 77, 70, 20)
        Me._descWidthUpDown.Maximum = 32767
        Me._widthLabel.AutoSize = True
        Me._widthLabel.Location = New Point(145, 80)
        Me._heightCaptionLabel.AutoSize = True
        Me._heightCaptionLabel.Location = New Point(10, 106)
        Me._descHeightUpDown.SetBounds(70, 103, 70, 20)
        Me._descHeightUpDown.Maximum = 32767
        Me._heightLabel.AutoSize = True
        Me._heightLabel.Location = New Point(145, 106)
        Me._sizeProcComboBox.SetBounds(200, 77, 90, 21)
        Me._sizeProcComboBox.DropDownStyle = ComboBoxStyle.DropDownList
        Me._rotateR1RadioButton.SetBounds(10, 132, 30, 24)
        Me._rotateR1RadioButton.Appearance = Appearance.Button
        Me._rotateR1RadioButton.Text = "1"
        Me._rotateR1RadioButton.Tag = 0
        Me._rotateR2RadioButton.SetBounds(45, 132, 30, 24)
        Me._rotateR2RadioButton.Appearance = Appearance.Button
        Me._rotateR2RadioButton.Text = "2"
        Me._rotateR2RadioButton.Tag = 1
        Me._rotateR3RadioButton.SetBounds(80, 132, 30, 24)
        Me._rotateR3RadioButton.Appearance = Appearance.Button
        Me._rotateR3RadioButton.Text = "3"
        Me._rotateR3RadioButton.Tag = 2
        Me._qualityLabel.AutoSize = True
        Me._qualityLabel.Location = New Point(10, 172)
        Me._qualityComboBox.SetBounds(70, 169, 100, 21)
        Me._qualityComboBox.DropDownStyle = ComboBoxStyle.DropDownList
        Me._qualityUpDown.SetBounds(175, 169, 50, 20)
        Me._qualityUpDown.Maximum = 100
        Me._qualityUpDown.Value = 100
        Me._qualityProcLabel.AutoSize = True
        Me._qualityProcLabel.Location = New Point(230, 172)
        Me._rotateGroupBox.SetBounds(310, 5, 245, 100)
        Me._rotateCheckBox.AutoSize = True
        Me._rotateCheckBox.Location = New Point(10, 18)
        Me._rotate90LRadioButton.SetBounds(10, 42, 70, 22)
        Me._rotate90LRadioButton.Text = "L90"
        Me._rotate90LRadioButton.Tag = CInt(otoceni.L90)
        Me._rotate90LRadioButton.Enabled = False
        Me._rotate180LRadioButton.SetBounds(85, 42, 70, 22)
        Me._rotate180LRadioButton.Text = "L180"
        Me._rotate180LRadioButton.Tag = CInt(otoceni.L180)
        Me._rotate180LRadioButton.Enabled = False
        Me._rotate270LRadioButton.SetBounds(160, 42, 70, 22)
        Me._rotate270LRadioButton.Text = "L270"
        Me._rotate270LRadioButton.Tag = CInt(otoceni.L270)
        Me._rotate270LRadioButton.Enabled = False
        Me._rotate90RRadioButton.SetBounds(10, 68, 70, 22)
        Me._rotate90RRadioButton.Text = "R90"
        Me._rotate90RRadioButton.Tag = CInt(otoceni.R90)
        Me._rotate90RRadioButton.Enabled = False
        Me._rotate180RRadioButton.SetBounds(85, 68, 70, 22)
        Me._rotate180RRadioButton.Text = "R180"
        Me._rotate180RRadioButton.Tag = CInt(otoceni.R180)
        Me._rotate180RRadioButton.Enabled = False
        Me._rotate270RRadioButton.SetBounds(160, 68, 70, 22)
        Me._rotate270RRadioButton.Text = "R270"
        Me._rotate270RRadioButton.Tag = CInt(otoceni.R270)
        Me._rotate270RRadioButton.Enabled = False
        Me._flipGroupBox.SetBounds(310, 110, 245, 75)
        Me._flipCheckBox.AutoSize = True
        Me._flipCheckBox.Location = New Point(10, 18)
        Me._flipHCheckBox.SetBounds(10, 44, 60, 22)
        Me._flipHCheckBox.Text = "H"
        Me._flipHCheckBox.Enabled = False
        Me._flipVCheckBox.SetBounds(85, 44, 60, 22)
        Me._flipVCheckBox.Text = "V"
        Me._flipVCheckBox.Enabled = False
        Me._resizePictureBox.SetBounds(310, 190, 245, 105)
        Me._resizePictureBox.BorderStyle = BorderStyle.FixedSingle
        Me._resizePictureBox.SizeMode = PictureBoxSizeMode.CenterImage
        Me._textSetGroupBox.SetBounds(5, 5, 150, 290)
        Me._textListBox.SetBounds(8, 18, 134, 199)
        Me._textAddButton.SetBounds(8, 222, 65, 23)
        Me._textRemoveButton.SetBounds(77, 222, 65, 23)
        Me._textTypeComboBox.SetBounds(8, 254, 134, 21)
        Me._textTypeComboBox.DropDownStyle = ComboBoxStyle.DropDownList
        Me._textTextGroupBox.SetBounds(160, 5, 250, 150)
        Me._textLabel.AutoSize = True
        Me._textLabel.Location = New Point(8, 20)
        Me._textValueBox.SetBounds(60, 17, 182, 20)
        Me._textInsertButton.SetBounds(60, 40, 90, 23)
        Me._fontNameLabel.AutoSize = True
        Me._fontNameLabel.Location = New Point(8, 70)
        Me._textFontComboBox.SetBounds(60, 67, 182, 21)
        Me._textFontComboBox.DropDownStyle = ComboBoxStyle.DropDownList
        Me._textFontComboBox.Name = StringTable.GetString(464218720)
        Me._stringSizeLabel.AutoSize = True
        Me._stringSizeLabel.Location = New Point(8, 96)
        Me._stringSizeUpDown.SetBounds(60, 93, 50, 20)
        Me._stringSizeUpDown.Maximum = 255
        Me._stringSizeUpDown.Minimum = 1
        Me._stringSizeUpDown.Value = 12
        Me._textColorButton.SetBounds(115, 92, 55, 23)
        Me._textColorButton.Name = "_LabelTextColor"
        Me._stringBoldCheckBox.SetBounds(176, 92, 22, 23)
        Me._stringBoldCheckBox.Appearance = Appearance.Button
        Me._stringBoldCheckBox.Text = "B"
        Me._stringItalicCheckBox.SetBounds(198, 92, 22, 23)
        Me._stringItalicCheckBox.Appearance = Appearance.Button
        Me._stringItalicCheckBox.Text = "I"
        Me._stringUnderlineCheckBox.SetBounds(220, 92, 22, 23)
        Me._stringUnderlineCheckBox.Appearance = Appearance.Button
        Me._stringUnderlineCheckBox.Text = "U"
        Me._textPresetLabel.AutoSize = True
        Me._textPresetLabel.Location = New Point(8, 124)
        Me._textCharComboBox.SetBounds(60, 121, 120, 21)
        Me._textCharComboBox.DropDownStyle = ComboBoxStyle.DropDownList
        Me._addPresetButton.SetBounds(184, 120, 58, 23)
        Me._backgroundGroupBox.SetBounds(160, 158, 250, 137)
        Me._textTransparencyLabel.AutoSize = True
        Me._textTransparencyLabel.Location = New Point(8, 20)
        Me._textTransHScrollBar.SetBounds(90, 20, 100, 17)
        Me._textTransHScrollBar.Maximum = 264
        Me._textTransHScrollBar.LargeChange = 10
        Me._textTransUpDown.SetBounds(193, 18, 40, 20)
        Me._textTransUpDown.Maximum = 100
        Me._textTransProcLabel.AutoSize = True
        Me._textTransProcLabel.Location = New Point(234, 20)
        Me._textBackgroundCheckBox.AutoSize = True
        Me._textBackgroundCheckBox.Location = New Point(8, 44)
        Me._textBackgroundColorButton.SetBounds(150, 42, 55, 23)
        Me._textBackgroundColorButton.Name = "_LabelBackgroundColor"
        Me._textBackgroundColorButton.Enabled = False
        Me._textBackTransLabel.AutoSize = True
        Me._textBackTransLabel.Location = New Point(8, 72)
        Me._textBackTransHScrollBar.SetBounds(90, 72, 100, 17)
        Me._textBackTransHScrollBar.Maximum = 264
        Me._textBackTransHScrollBar.LargeChange = 10
        Me._textBackgroundProcUpDown.SetBounds(193, 70, 40, 20)
        Me._textBackgroundProcUpDown.Maximum = 100
        Me._textBackTransValueLabel.AutoSize = True
        Me._textBackTransValueLabel.Location = New Point(234, 72)
        Me._textMarginLabel.AutoSize = True
        Me._textMarginLabel.Location = New Point(8, 100)
        Me._textMarginUpDown.SetBounds(90, 97, 50, 20)
        Me._textMarginUpDown.Maximum = 1000
        Me._textPxLabel.AutoSize = True
        Me._textPxLabel.Location = New Point(145, 100)
        Me._textSpecLinkLabel.AutoSize = True
        Me._textSpecLinkLabel.Location = New Point(8, 118)
        Me._textDescLabel.AutoSize = True
        Me._textDescLabel.Location = New Point(150, 118)
        Me._textAlignLabel.AutoSize = True
        Me._textAlignLabel.Location = New Point(415, 5)
        Me._textGroupBox.SetBounds(415, 20, 72, 75)
        Me._textStrokeGroupBox.SetBounds(415, 98, 140, 92)
        Me._textStrokeLabel.AutoSize = True
        Me._textStrokeLabel.Location = New Point(8, 20)
        Me._textStrokeUpDown.SetBounds(70, 17, 45, 20)
        Me._textStrokeUpDown.Maximum = 100
        Me._textStrokeColorButton.SetBounds(8, 42, 60, 23)
        Me._textStrokeColorButton.Name = "_LabelBorderColor"
        Me._textStrokeCheckBox.AutoSize = True
        Me._textStrokeCheckBox.Location = New Point(8, 68)
        Me._textPreviewPictureBox.SetBounds(415, 195, 140, 100)
        Me._textPreviewPictureBox.BorderStyle = BorderStyle.FixedSingle
        Me._effects1RadioButton.SetBounds(10, 10, 130, 22)
        Me._effects1RadioButton.Name = StringTable.GetString(464206634) & "1"
        Me._effects1RadioButton.Tag = 0
        Me._effects2RadioButton.SetBounds(10, 36, 130, 22)
        Me._effects2RadioButton.Name = StringTable.GetString(464206634) & "2"
        Me._effects2RadioButton.Tag = 1
        Me._effects3RadioButton.SetBounds(10, 62, 130, 22)
        Me._effects3RadioButton.Name = StringTable.GetString(464206634) & "3"
        Me._effects3RadioButton.Tag = 2
        Me._effects4RadioButton.SetBounds(10, 88, 130, 22)
        Me._effects4RadioButton.Name = StringTable.GetString(464206634) & "4"
        Me._effects4RadioButton.Tag = 3
        Me._effectsRLabel.AutoSize = True
        Me._effectsRLabel.Location = New Point(150, 12)
        Me._effectsRHScrollBar.SetBounds(190, 12, 220, 17)
        Me._effectsRHScrollBar.Maximum = 209
        Me._effectsRHScrollBar.LargeChange = 10
        Me._effectsRHScrollBar.Value = 100
        Me._effectsRHScrollBar.Enabled = False
        Me._effectsRUpDown.SetBounds(415, 10, 55, 20)
        Me._effectsRUpDown.Maximum = 200
        Me._effectsRUpDown.Value = 100
        Me._effectsRUpDown.Enabled = False
        Me._effectsGLabel.AutoSize = True
        Me._effectsGLabel.Location = New Point(150, 42)
        Me._effectsGHScrollBar.SetBounds(190, 42, 220, 17)
        Me._effectsGHScrollBar.Maximum = 209
        Me._effectsGHScrollBar.LargeChange = 10
        Me._effectsGHScrollBar.Value = 100
        Me._effectsGHScrollBar.Enabled = False
        Me._effectsGUpDown.SetBounds(415, 40, 55, 20)
        Me._effectsGUpDown.Maximum = 200
        Me._effectsGUpDown.Value = 100
        Me._effectsGUpDown.Enabled = False
        Me._effectsBLabel.AutoSize = True
        Me._effectsBLabel.Location = New Point(150, 72)
        Me._effectsBHScrollBar.SetBounds(190, 72, 220, 17)
        Me._effectsBHScrollBar.Maximum = 209
        Me._effectsBHScrollBar.LargeChange = 10
        Me._effectsBHScrollBar.Value = 100
        Me._effectsBHScrollBar.Enabled = False
        Me._effectsBUpDown.SetBounds(415, 70, 55, 20)
        Me._effectsBUpDown.Maximum = 200
        Me._effectsBUpDown.Value = 100
        Me._effectsBUpDown.Enabled = False
        Me._effectsPictureBox.SetBounds(150, 105, 400, 190)
        Me._effectsPictureBox.BorderStyle = BorderStyle.FixedSingle
        Me._effectsPictureBox.BackgroundImageLayout = ImageLayout.Zoom
        Me._borderGroupBox.SetBounds(5, 5, 270, 75)
        Me._borderCheckBox.AutoSize = True
        Me._borderCheckBox.Location = New Point(8, 18)
        Me._borderWidthLabel.AutoSize = True
        Me._borderWidthLabel.Location = New Point(8, 47)
        Me._borderWidthUpDown.SetBounds(60, 44, 50, 20)
        Me._borderWidthUpDown.Maximum = 1000
        Me._borderPxLabel.AutoSize = True
        Me._borderPxLabel.Location = New Point(112, 47)
        Me._borderInOutComboBox.SetBounds(150, 44, 110, 21)
        Me._borderInOutComboBox.DropDownStyle = ComboBoxStyle.DropDownList
        Me._borderColorGroupBox.SetBounds(5, 85, 270, 110)
        Me._borderColorLabel.AutoSize = True
        Me._borderColorLabel.Location = New Point(8, 22)
        Me._borderColorComboBox.SetBounds(60, 19, 100, 21)
        Me._borderColorComboBox.DropDownStyle = ComboBoxStyle.DropDownList
        Me._borderColorComboBox.Name = StringTable.GetString(464219852)
        Me._borderColorButton1.SetBounds(165, 18, 45, 23)
        Me._borderColorButton1.Name = "_labelSimpleFrameColor"
        Me._borderColorButton2.SetBounds(214, 18, 45, 23)
        Me._borderColorButton2.Name = "_labelCustomFrameColor"
        Me._borderTransTypeComboBox.SetBounds(60, 47, 100, 21)
        Me._borderTransTypeComboBox.DropDownStyle = ComboBoxStyle.DropDownList
        Me._borderTransRevCheckBox.SetBounds(165, 49, 22, 22)
        Me._borderTransRevCheckBox.Appearance = Appearance.Button
        Me._borderTransRevCheckBox.Text = ChrW(8644)
        Me._borderLineCheckBox.AutoSize = True
        Me._borderLineCheckBox.Location = New Point(8, 78)
        Me._borderLineUpDown.SetBounds(165, 76, 50, 20)
        Me._borderLineUpDown.Maximum = 1000
        Me._borderLineXLabel.AutoSize = True
        Me._borderLineXLabel.Location = New Point(218, 79)
        Me._borderToothGroupBox.SetBounds(5, 200, 270, 95)
        Me._borderToothCheckBox.AutoSize = True
        Me._borderToothCheckBox.Location = New Point(8, 18)
        Me._borderToothLabel.AutoSize = True
        Me._borderToothLabel.Location = New Point(8, 46)
        Me._borderToothUpDown.SetBounds(120, 43, 50, 20)
        Me._borderToothUpDown.Maximum = 1000
        Me._borderStretchCheckBox.AutoSize = True
        Me._borderStretchCheckBox.Location = New Point(8, 70)
        Me._borderStrokeGroupBox.SetBounds(280, 5, 135, 120)
        Me._borderStrokeCheckBox.AutoSize = True
        Me._borderStrokeCheckBox.Location = New Point(8, 18)
        Me._borderStrokeWidthLabel.AutoSize = True
        Me._borderStrokeWidthLabel.Location = New Point(8, 47)
        Me._borderStrokeUpDown.SetBounds(60, 44, 45, 20)
        Me._borderStrokeUpDown.Maximum = 1000
        Me._borderStrokePxLabel.AutoSize = True
        Me._borderStrokePxLabel.Location = New Point(107, 47)
        Me._borderStrokeColorLabel.AutoSize = True
        Me._borderStrokeColorLabel.Location = New Point(8, 76)
        Me._borderStrokeColorButton.SetBounds(60, 72, 65, 23)
        Me._borderStrokeColorButton.Name = "_LabelSeparatorColor"
        Me._borderBorderGroupBox.SetBounds(420, 5, 135, 120)
        Me._borderBorderCheckBox.AutoSize = True
        Me._borderBorderCheckBox.Location = New Point(8, 18)
        Me._borderBorderWidthLabel.AutoSize = True
        Me._borderBorderWidthLabel.Location = New Point(8, 47)
        Me._borderBorderUpDown.SetBounds(60, 44, 45, 20)
        Me._borderBorderUpDown.Maximum = 1000
        Me._borderBorderPxLabel.AutoSize = True
        Me._borderBorderPxLabel.Location = New Point(107, 47)
        Me._borderBorderColorLabel.AutoSize = True
        Me._borderBorderColorLabel.Location = New Point(8, 76)
        Me._borderBorderColorButton.SetBounds(60, 72, 65, 23)
        Me._borderBorderColorButton.Name = "_LabelFrameColor"
        Me._borderPreviewPictureBox.SetBounds(280, 130, 275, 165)
        Me._borderPreviewPictureBox.BorderStyle = BorderStyle.FixedSingle
        Me._borderPreviewPictureBox.BackgroundImageLayout = ImageLayout.Zoom
        Me._mask0RadioButton.SetBounds(6, 5, 190, 22)
        Me._mask0RadioButton.Name = StringTable.GetString(464206651) & "0"
        Me._mask0RadioButton.Tag = 0
        Me._mask1RadioButton.SetBounds(6, 28, 190, 22)
        Me._mask1RadioButton.Name = StringTable.GetString(464206651) & "1"
        Me._mask1RadioButton.Tag = 1
        Me._mask2RadioButton.SetBounds(6, 51, 190, 22)
        Me._mask2RadioButton.Name = StringTable.GetString(464206651) & "2"
        Me._mask2RadioButton.Tag = 2
        Me._maskInvertCheckBox.AutoSize = True
        Me._maskInvertCheckBox.Location = New Point(6, 74)
        Me._ellipseGroupBox.SetBounds(6, 96, 200, 130)
        Me._ellipseGroupBox.Visible = False
        Me._maskCircleRadioButton.SetBounds(8, 18, 90, 20)
        Me._maskCircleRadioButton.Tag = 0
        Me._maskOvalRadioButton.SetBounds(100, 18, 90, 20)
        Me._maskOvalRadioButton.Tag = 1
        Me._maskRadius1Label.AutoSize = True
        Me._maskRadius1Label.Location = New Point(8, 42)
        Me._maskRadius1UpDown.SetBounds(8, 58, 70, 20)
        Me._maskRadius1UpDown.Maximum = 32767
        Me._maskProcComboBox.SetBounds(8, 88, 70, 21)
        Me._maskProcComboBox.DropDownStyle = ComboBoxStyle.DropDownList
        Me._maskRadius2Label.AutoSize = True
        Me._maskRadius2Label.Location = New Point(100, 42)
        Me._maskRadius2UpDown.SetBounds(100, 58, 70, 20)
        Me._maskRadius2UpDown.Maximum = 32767
        Me._roundGroupBox.SetBounds(6, 96, 200, 130)
        Me._roundGroupBox.Visible = False
        Me._maskRoundRadiusLabel.AutoSize = True
        Me._maskRoundRadiusLabel.Location = New Point(8, 22)
        Me._maskRoundRadiusUpDown.SetBounds(90, 19, 55, 20)
        Me._maskRoundRadiusUpDown.Maximum = 32767
        Me._maskRoundRadiusUpDown.Minimum = 1 ' AddPie takes no empty corner
        Me._maskRoundRadiusPxLabel.AutoSize = True
        Me._maskRoundRadiusPxLabel.Location = New Point(150, 22)
        Me._maskRoundALabel.AutoSize = True
        Me._maskRoundALabel.Location = New Point(8, 50)
        Me._maskRoundAUpDown.SetBounds(90, 47, 55, 20)
        Me._maskRoundAUpDown.Maximum = 32767
        Me._maskRoundProcComboBox.SetBounds(150, 47, 45, 21)
        Me._maskRoundProcComboBox.DropDownStyle = ComboBoxStyle.DropDownList
        Me._maskRoundBLabel.AutoSize = True
        Me._maskRoundBLabel.Location = New Point(8, 78)
        Me._maskRoundBUpDown.SetBounds(90, 75, 55, 20)
        Me._maskRoundBUpDown.Maximum = 32767
        Me._maskColorGroupBox.SetBounds(215, 5, 200, 110)
        Me._maskColorLabel.AutoSize = True
        Me._maskColorLabel.Location = New Point(8, 22)
        Me._maskColorComboBox.SetBounds(60, 19, 130, 21)
        Me._maskColorComboBox.DropDownStyle = ComboBoxStyle.DropDownList
        Me._maskColor1Button.SetBounds(8, 46, 60, 23)
        Me._maskColor1Button.Name = "_LabelMaskColor"
        Me._maskColor2Button.SetBounds(72, 46, 60, 23)
        Me._maskColor2Button.Name = "_LabelMaskbackgroundColor"
        Me._maskReverseColorCheckBox.SetBounds(138, 46, 22, 23)
        Me._maskReverseColorCheckBox.Appearance = Appearance.Button
        Me._maskReverseColorCheckBox.Text = ChrW(8644)
        Me._maskGradComboBox.SetBounds(8, 78, 130, 21)
        Me._maskGradComboBox.DropDownStyle = ComboBoxStyle.DropDownList
        Me._maskTransGroupBox.SetBounds(215, 120, 200, 50)
        Me._maskTransHScrollBar.SetBounds(8, 22, 100, 17)
        Me._maskTransHScrollBar.Maximum = 264
        Me._maskTransHScrollBar.LargeChange = 10
        Me._maskTransUpDown.SetBounds(112, 20, 45, 20)
        Me._maskTransUpDown.Maximum = 100
        Me._maskTransProcLabel.AutoSize = True
        Me._maskTransProcLabel.Location = New Point(160, 22)
        Me._maskPosGroupBox.SetBounds(215, 175, 200, 120)
        Me._maskPosCheckBox.AutoSize = True
        Me._maskPosCheckBox.Location = New Point(8, 18)
        Me._maskPosXLabel.AutoSize = True
        Me._maskPosXLabel.Location = New Point(8, 48)
        Me._maskPosXLabel.Text = "X"
        Me._maskPosXUpDown.SetBounds(25, 45, 65, 20)
        Me._maskPosXUpDown.Maximum = 32767
        Me._maskPosXUpDown.Minimum = -32767
        Me._maskPosYLabel.AutoSize = True
        Me._maskPosYLabel.Location = New Point(100, 48)
        Me._maskPosYLabel.Text = "Y"
        Me._maskPosYUpDown.SetBounds(117, 45, 65, 20)
        Me._maskPosYUpDown.Maximum = 32767
        Me._maskPosYUpDown.Minimum = -32767
        Me._maskPosProcComboBox.SetBounds(8, 75, 80, 21)
        Me._maskPosProcComboBox.DropDownStyle = ComboBoxStyle.DropDownList
        Me._maskPictureBox.SetBounds(420, 5, 135, 290)
        Me._maskPictureBox.BorderStyle = BorderStyle.FixedSingle
        Me._maskPictureBox.BackgroundImageLayout = ImageLayout.Zoom
        Me._mark1RadioButton.SetBounds(5, 5, 90, 20)
        Me._mark1RadioButton.Tag = 1
        Me._mark2RadioButton.SetBounds(100, 5, 90, 20)
        Me._mark2RadioButton.Tag = 2
        Me._mark3RadioButton.SetBounds(195, 5, 90, 20)
        Me._mark3RadioButton.Tag = 3
        Me._markSourceLabel.AutoSize = True
        Me._markSourceLabel.Location = New Point(5, 33)
        Me._markTextBox.SetBounds(80, 30, 150, 20)
        Me._markTextBox.AllowDrop = True
        Me._markLoadButton.SetBounds(235, 29, 60, 23)
        Me._markDeleteButton.SetBounds(299, 29, 60, 23)
        Me._markProcLabel.AutoSize = True
        Me._markProcLabel.Location = New Point(5, 59)
        Me._markSizeUpDown.SetBounds(80, 56, 55, 20)
        Me._markSizeUpDown.Maximum = 1000
        Me._markSizeUpDown.Minimum = 1
        Me._markSizeUpDown.Value = 100
        Me._markProcValueLabel.AutoSize = True
        Me._markProcValueLabel.Location = New Point(138, 59)
        Me._markTransparencyLabel.AutoSize = True
        Me._markTransparencyLabel.Location = New Point(5, 85)
        Me._markHScrollBar.SetBounds(80, 85, 100, 17)
        Me._markHScrollBar.Maximum = 109
        Me._markHScrollBar.LargeChange = 10
        Me._markTransparencyUpDown.SetBounds(184, 82, 45, 20)
        Me._markTransparencyUpDown.Maximum = 100
        Me._markTransLabel.AutoSize = True
        Me._markTransLabel.Location = New Point(232, 85)
        Me._markCountLabel.AutoSize = True
        Me._markCountLabel.Location = New Point(5, 111)
        Me._markCountComboBox.SetBounds(80, 108, 110, 21)
        Me._markCountComboBox.DropDownStyle = ComboBoxStyle.DropDownList
        Me._markMarginLabel.AutoSize = True
        Me._markMarginLabel.Location = New Point(5, 137)
        Me._markMarginUpDown.SetBounds(80, 134, 55, 20)
        Me._markMarginUpDown.Maximum = 1000
        Me._markMarginPxLabel.AutoSize = True
        Me._markMarginPxLabel.Location = New Point(138, 137)
        Me._markRotationLabel.AutoSize = True
        Me._markRotationLabel.Location = New Point(5, 163)
        Me._markAngleUpDown.SetBounds(80, 160, 55, 20)
        Me._markAngleUpDown.Maximum = 360
        Me._markAngleUpDown.Minimum = -360
        Me._markAngleLabel.AutoSize = True
        Me._markAngleLabel.Location = New Point(138, 163)
        Me._markAdjustCheckBox.AutoSize = True
        Me._markAdjustCheckBox.Location = New Point(5, 186)
        Me._markGroupBox.SetBounds(285, 100, 72, 75)
        Me._markGroupBox.Name = StringTable.GetString(464217592)
        Me._markBackgroundGroupBox.SetBounds(5, 208, 200, 87)
        Me._markBackground1RadioButton.SetBounds(8, 18, 185, 20)
        Me._markBackground2RadioButton.SetBounds(8, 40, 185, 20)
        Me._markBackground3RadioButton.SetBounds(8, 62, 185, 20)
        Me._markPictureBox.SetBounds(210, 208, 150, 87)
        Me._markPictureBox.BorderStyle = BorderStyle.FixedSingle
        Me._markPictureBox.AllowDrop = True
        Me._markTextGroupBox.SetBounds(365, 5, 190, 290)
        Me._markTextTextLabel.AutoSize = True
        Me._markTextTextLabel.Location = New Point(8, 18)
        Me._markTextValueBox.SetBounds(8, 34, 174, 20)
        Me._addCharButton.SetBounds(8, 58, 80, 23)
        Me._addSpecButton.SetBounds(94, 58, 88, 23)
        Me._addSpecButton.Name = "Button34"
        Me._markTextFontLabel.AutoSize = True
        Me._markTextFontLabel.Location = New Point(8, 91)
        Me._markTextComboBox.SetBounds(60, 88, 122, 21)
        Me._markTextComboBox.DropDownStyle = ComboBoxStyle.DropDownList
        Me._markTextSizeLabel.AutoSize = True
        Me._markTextSizeLabel.Location = New Point(8, 117)
        Me._markTextUpDown.SetBounds(60, 114, 45, 20)
        Me._markTextUpDown.Maximum = 1000
        Me._markTextUpDown.Minimum = 1
        Me._markTextUpDown.Value = 12
        Me._markTextColorButton.SetBounds(110, 113, 72, 23)
        Me._markTextColorButton.Name = "_LabelImageColor"
        Me._markTextBoldCheckBox.AutoSize = True
        Me._markTextBoldCheckBox.Location = New Point(8, 142)
        Me._markTextItalicCheckBox.AutoSize = True
        Me._markTextItalicCheckBox.Location = New Point(8, 164)
        Me._markTextUnderlineCheckBox.AutoSize = True
        Me._markTextUnderlineCheckBox.Location = New Point(8, 186)
        Me._markTextStrokeCheckBox.AutoSize = True
        Me._markTextStrokeCheckBox.Location = New Point(8, 208)
        Me._resultNameLabel.AutoSize = True
        Me._resultNameLabel.Location = New Point(5, 8)
        Me._resultNameComboBox.SetBounds(120, 5, 200, 21)
        Me._resultNameComboBox.DropDownStyle = ComboBoxStyle.DropDownList
        Me._fileNamePatternLabel.AutoSize = True
        Me._fileNamePatternLabel.Location = New Point(5, 36)
        Me._fileNamePatternTextBox.SetBounds(120, 33, 200, 20)
        Me._fileNamePatternTextBox.Enabled = False
        Me._exportInsertButton.SetBounds(325, 32, 80, 23)
        Me._exportInsertButton.Name = "Button37"
        Me._exportInsertButton.Enabled = False
        Me._exportSpecLinkLabel.AutoSize = True
        Me._exportSpecLinkLabel.Location = New Point(325, 60)
        Me._fileNamePreviewTextBox.SetBounds(120, 58, 200, 100)
        Me._fileNamePreviewTextBox.Multiline = True
        Me._fileNamePreviewTextBox.ReadOnly = True
        Me._fileNamePreviewTextBox.ScrollBars = ScrollBars.Vertical
        Me._exportStatusLabel.AutoSize = True
        Me._exportStatusLabel.Location = New Point(120, 163)
        Me._exportFormatLabel.AutoSize = True
        Me._exportFormatLabel.Location = New Point(5, 192)
        Me._exportExtensionComboBox.SetBounds(120, 189, 200, 21)
        Me._exportExtensionComboBox.DropDownStyle = ComboBoxStyle.DropDownList
        Me._exportExportLabel.AutoSize = True
        Me._exportExportLabel.Location = New Point(5, 220)
        Me._exportShutCheckBox.AutoSize = True
        Me._exportShutCheckBox.Location = New Point(5, 244)
        Me._exportBgColorLabel.AutoSize = True
        Me._exportBgColorLabel.Location = New Point(5, 274)
        Me._exportColorButton.SetBounds(120, 269, 60, 23)
        Me._exportColorButton.Name = "_LabelTemplateBGColor"
        Me.Controls.AddRange(New Control() {Me._toolTipLabel, Me.InputPanel, Me._tabMenuStrip, Me._previewPictureBox,
            Me._previewMoreLabel, Me._progressLabel, Me._styleRefreshButton, Me._saveImageButton, Me._previewButton,
            Me._playButton, Me._tabControl, Me._statusBar, Me._fileToolStrip, Me._sourceToolStrip, Me._mainMenuBar})
        Me._mainMenuBar.Items.AddRange(New ToolStripItem() {Me._programMenuItem, Me._fileMenuItem,
            Me._selectMenuItem, Me._commandMenuItem, Me._viewMenuItem, Me._helpMenuItem})
        Me._programMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me._programOptionsMenuItem,
            Me._languageMenuItem, Me._separator2, Me._programEndMenuItem})
        Me._fileMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me._projectNewMenuItem, Me._separator13,
            Me._projectLoadMenuItem, Me._projectSaveMenuItem, Me._projectSaveAsMenuItem, Me._separator1,
            Me._projectCloseMenuItem, Me._separator12, Me._programSampleMenuItem, Me._toolbarSeparator2,
            Me._programRecentMenuItem})
        Me._selectMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me._selectAllFilesMenuItem,
            Me._deselectAllMenuItem, Me._separator3, Me._selectInvertMenuItem})
        Me._commandMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me._commandStartMenuItem,
            Me._commandStopMenuItem, Me._commandRefreshMenuItem, Me._separator10, Me._commandFoldersMenuItem,
            Me._separator11, Me._commandSortWhMenuItem})
        Me._viewMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me._viewAllMenuItem, Me._viewCustomMenuItem,
            Me._separator8, Me._view1MenuItem, Me._view2MenuItem, Me._view3MenuItem, Me._view4MenuItem,
            Me._view5MenuItem})
        Me._helpMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me._helpOnlineMenuItem, Me._helpUpdateMenuItem,
            Me._separator7, Me._helpAboutMenuItem})
        Me._sourceToolStrip.Items.AddRange(New ToolStripItem() {Me._hddToolStripSplitButton,
            Me._folderToolStripSplitButton, Me._toolbarSeparator14, Me._localFolderToolStripButton,
            Me._folderSelectionToolStripButton, Me._toolbarSeparator15, Me._refreshToolStripButton,
            Me._startToolStripButton, Me._stopToolStripButton, Me._formatToolStripButton, Me._imageDimToolStripLabel})
        Me._folderToolStripSplitButton.DropDownItems.AddRange(New ToolStripItem() {Me._folderDocumentsMenuItem,
            Me._folderImagesMenuItem, Me._folderSeparator})
        Me._fileToolStrip.Items.AddRange(New ToolStripItem() {Me._rotLeftToolStripButton, Me._rotRightToolStripButton,
            Me._rotOptToolStripDropDownButton, Me._toolbarSeparator4, Me._leftToolStripButton,
            Me._rightToolStripButton, Me._toolbarSeparator5, Me._pathAddToolStripButton, Me._pathToolStripTextBox,
            Me._locateToolStripButton, Me._toolbarSeparator1})
        Me._statusBar.Items.AddRange(New ToolStripItem() {Me._pathStatusLabel, Me._statusTextLabel,
            Me._fileCountStatusLabel, Me._progressBar})
        Me._contextMenu.Items.AddRange(New ToolStripItem() {Me._fileOpenMenuItem, Me._separator4,
            Me._fileRenameMenuItem, Me._fileDeleteMenuItem, Me._fileDeleteSelectionMenuItem, Me._separator5,
            Me._fileRotateCcwMenuItem, Me._fileRotateCwMenuItem})
        Me._afterRotateContextMenu.Items.AddRange(New ToolStripItem() {Me._rotNotToolStripMenuItem,
            Me._rotPrevMenuItem, Me._rotNextMenuItem})
        Me._specContextMenu.Items.AddRange(New ToolStripItem() {Me._specItem1MenuItem, Me._specItemSeparator1,
            Me._specItem2MenuItem, Me._specItem3MenuItem, Me._specItem4MenuItem})
        Me._colorContextMenu.Items.AddRange(New ToolStripItem() {Me._colorColorMenuItem, Me._colorSeparator,
            Me._colorTransparentMenuItem})
        Me.InputPanel.Controls.AddRange(New Control() {Me._folderCountLabel, Me._folderListView, Me._filesCountLabel,
            Me._filterLabel, Me._imageListView})
        Me._tabControl.Controls.AddRange(New Control() {Me._tabPage1, Me._tabPage2, Me._tabPage3, Me._tabPage4,
            Me._tabPage5, Me._tabPage6, Me._tabPage7})
        Me._tabPage1.Controls.AddRange(New Control() {Me._resizeTabPanel})
        Me._tabPage2.Controls.AddRange(New Control() {Me._textTabPanel})
        Me._tabPage3.Controls.AddRange(New Control() {Me._effectsTabPanel})
        Me._tabPage4.Controls.AddRange(New Control() {Me._borderTabPanel})
        Me._tabPage5.Controls.AddRange(New Control() {Me._maskTabPanel})
        Me._tabPage6.Controls.AddRange(New Control() {Me._markTabPanel})
        Me._tabPage7.Controls.AddRange(New Control() {Me._exportTabPanel})
        Me._resizeTabPanel.Controls.AddRange(New Control() {Me._presetsGroupBox, Me._rotateGroupBox,
            Me._flipGroupBox, Me._resizePictureBox})
        Me._presetsGroupBox.Controls.AddRange(New Control() {Me._basicSizeComboBox, Me._resizePresetToolStrip,
            Me._widthCaptionLabel, Me._descWidthUpDown, Me._widthLabel, Me._heightCaptionLabel, Me._descHeightUpDown,
            Me._heightLabel, Me._sizeProcComboBox, Me._rotateR1RadioButton, Me._rotateR2RadioButton,
            Me._rotateR3RadioButton, Me._qualityLabel, Me._qualityComboBox, Me._qualityUpDown, Me._qualityProcLabel})
        Me._resizePresetToolStrip.Items.AddRange(New ToolStripItem() {Me._resizeToolStripTextBox,
            Me._resizeSaveToolStripButton, Me._resizeCopyToolStripButton, Me._resizeDeleteToolStripButton})
        Me._rotateGroupBox.Controls.AddRange(New Control() {Me._rotateCheckBox, Me._rotate90LRadioButton,
            Me._rotate180LRadioButton, Me._rotate270LRadioButton, Me._rotate90RRadioButton,
            Me._rotate180RRadioButton, Me._rotate270RRadioButton})
        Me._flipGroupBox.Controls.AddRange(New Control() {Me._flipCheckBox, Me._flipHCheckBox, Me._flipVCheckBox})
        Me._textTabPanel.Controls.AddRange(New Control() {Me._textSetGroupBox, Me._textTextGroupBox,
            Me._backgroundGroupBox, Me._textAlignLabel, Me._textGroupBox, Me._textStrokeGroupBox,
            Me._textPreviewPictureBox})
        Me._textSetGroupBox.Controls.AddRange(New Control() {Me._textListBox, Me._textAddButton,
            Me._textRemoveButton, Me._textTypeComboBox})
        Me._textTextGroupBox.Controls.AddRange(New Control() {Me._textLabel, Me._textValueBox, Me._textInsertButton,
            Me._fontNameLabel, Me._textFontComboBox, Me._stringSizeLabel, Me._stringSizeUpDown, Me._textColorButton,
            Me._stringBoldCheckBox, Me._stringItalicCheckBox, Me._stringUnderlineCheckBox, Me._textPresetLabel,
            Me._textCharComboBox, Me._addPresetButton})
        Me._backgroundGroupBox.Controls.AddRange(New Control() {Me._textTransparencyLabel, Me._textTransHScrollBar,
            Me._textTransUpDown, Me._textTransProcLabel, Me._textBackgroundCheckBox, Me._textBackgroundColorButton,
            Me._textBackTransLabel, Me._textBackTransHScrollBar, Me._textBackgroundProcUpDown,
            Me._textBackTransValueLabel, Me._textMarginLabel, Me._textMarginUpDown, Me._textPxLabel,
            Me._textSpecLinkLabel, Me._textDescLabel})
        Me._textStrokeGroupBox.Controls.AddRange(New Control() {Me._textStrokeLabel, Me._textStrokeUpDown,
            Me._textStrokeColorButton, Me._textStrokeCheckBox})
        Me._effectsTabPanel.Controls.AddRange(New Control() {Me._effects1RadioButton, Me._effects2RadioButton,
            Me._effects3RadioButton, Me._effects4RadioButton, Me._effectsRLabel, Me._effectsRHScrollBar,
            Me._effectsRUpDown, Me._effectsGLabel, Me._effectsGHScrollBar, Me._effectsGUpDown, Me._effectsBLabel,
            Me._effectsBHScrollBar, Me._effectsBUpDown, Me._effectsPictureBox})
        Me._borderTabPanel.Controls.AddRange(New Control() {Me._borderGroupBox, Me._borderColorGroupBox,
            Me._borderToothGroupBox, Me._borderStrokeGroupBox, Me._borderBorderGroupBox, Me._borderPreviewPictureBox})
        Me._borderGroupBox.Controls.AddRange(New Control() {Me._borderCheckBox, Me._borderWidthLabel,
            Me._borderWidthUpDown, Me._borderPxLabel, Me._borderInOutComboBox})
        Me._borderColorGroupBox.Controls.AddRange(New Control() {Me._borderColorLabel, Me._borderColorComboBox,
            Me._borderColorButton1, Me._borderColorButton2, Me._borderTransTypeComboBox, Me._borderTransRevCheckBox,
            Me._borderLineCheckBox, Me._borderLineUpDown, Me._borderLineXLabel})
        Me._borderToothGroupBox.Controls.AddRange(New Control() {Me._borderToothCheckBox, Me._borderToothLabel,
            Me._borderToothUpDown, Me._borderStretchCheckBox})
        Me._borderStrokeGroupBox.Controls.AddRange(New Control() {Me._borderStrokeCheckBox,
            Me._borderStrokeWidthLabel, Me._borderStrokeUpDown, Me._borderStrokePxLabel, Me._borderStrokeColorLabel,
            Me._borderStrokeColorButton})
        Me._borderBorderGroupBox.Controls.AddRange(New Control() {Me._borderBorderCheckBox,
            Me._borderBorderWidthLabel, Me._borderBorderUpDown, Me._borderBorderPxLabel, Me._borderBorderColorLabel,
            Me._borderBorderColorButton})
        Me._maskTabPanel.Controls.AddRange(New Control() {Me._mask0RadioButton, Me._mask1RadioButton,
            Me._mask2RadioButton, Me._maskInvertCheckBox, Me._ellipseGroupBox, Me._roundGroupBox,
            Me._maskColorGroupBox, Me._maskTransGroupBox, Me._maskPosGroupBox, Me._maskPictureBox})
        Me._ellipseGroupBox.Controls.AddRange(New Control() {Me._maskCircleRadioButton, Me._maskOvalRadioButton,
            Me._maskRadius1Label, Me._maskRadius1UpDown, Me._maskProcComboBox, Me._maskRadius2Label,
            Me._maskRadius2UpDown})
        Me._roundGroupBox.Controls.AddRange(New Control() {Me._maskRoundRadiusLabel, Me._maskRoundRadiusUpDown,
            Me._maskRoundRadiusPxLabel, Me._maskRoundALabel, Me._maskRoundAUpDown, Me._maskRoundProcComboBox,
            Me._maskRoundBLabel, Me._maskRoundBUpDown})
        Me._maskColorGroupBox.Controls.AddRange(New Control() {Me._maskColorLabel, Me._maskColorComboBox,
            Me._maskColor1Button, Me._maskColor2Button, Me._maskReverseColorCheckBox, Me._maskGradComboBox})
        Me._maskTransGroupBox.Controls.AddRange(New Control() {Me._maskTransHScrollBar, Me._maskTransUpDown,
            Me._maskTransProcLabel})
        Me._maskPosGroupBox.Controls.AddRange(New Control() {Me._maskPosCheckBox, Me._maskPosXLabel,
            Me._maskPosXUpDown, Me._maskPosYLabel, Me._maskPosYUpDown, Me._maskPosProcComboBox})
        Me._markTabPanel.Controls.AddRange(New Control() {Me._mark1RadioButton, Me._mark2RadioButton,
            Me._mark3RadioButton, Me._markSourceLabel, Me._markTextBox, Me._markLoadButton, Me._markDeleteButton,
            Me._markProcLabel, Me._markSizeUpDown, Me._markProcValueLabel, Me._markTransparencyLabel,
            Me._markHScrollBar, Me._markTransparencyUpDown, Me._markTransLabel, Me._markCountLabel,
            Me._markCountComboBox, Me._markMarginLabel, Me._markMarginUpDown, Me._markMarginPxLabel,
            Me._markRotationLabel, Me._markAngleUpDown, Me._markAngleLabel, Me._markAdjustCheckBox, Me._markGroupBox,
            Me._markBackgroundGroupBox, Me._markPictureBox, Me._markTextGroupBox})
        Me._markBackgroundGroupBox.Controls.AddRange(New Control() {Me._markBackground1RadioButton,
            Me._markBackground2RadioButton, Me._markBackground3RadioButton})
        Me._markTextGroupBox.Controls.AddRange(New Control() {Me._markTextTextLabel, Me._markTextValueBox,
            Me._addCharButton, Me._addSpecButton, Me._markTextFontLabel, Me._markTextComboBox, Me._markTextSizeLabel,
            Me._markTextUpDown, Me._markTextColorButton, Me._markTextBoldCheckBox, Me._markTextItalicCheckBox,
            Me._markTextUnderlineCheckBox, Me._markTextStrokeCheckBox})
        Me._exportTabPanel.Controls.AddRange(New Control() {Me._resultNameLabel, Me._resultNameComboBox,
            Me._fileNamePatternLabel, Me._fileNamePatternTextBox, Me._exportInsertButton, Me._exportSpecLinkLabel,
            Me._fileNamePreviewTextBox, Me._exportStatusLabel, Me._exportFormatLabel, Me._exportExtensionComboBox,
            Me._exportExportLabel, Me._exportShutCheckBox, Me._exportBgColorLabel, Me._exportColorButton})
        Me.ClientSize = New Size(980, 700)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me._mainMenuBar
        Me.Text = Application.ProductName
        Me._resizePresetToolStrip.ResumeLayout(False)
        Me._resizePresetToolStrip.PerformLayout()
        Me._tabMenuStrip.ResumeLayout(False)
        Me._tabMenuStrip.PerformLayout()
        Me._statusBar.ResumeLayout(False)
        Me._statusBar.PerformLayout()
        Me._fileToolStrip.ResumeLayout(False)
        Me._fileToolStrip.PerformLayout()
        Me._sourceToolStrip.ResumeLayout(False)
        Me._sourceToolStrip.PerformLayout()
        Me._mainMenuBar.ResumeLayout(False)
        Me._mainMenuBar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
