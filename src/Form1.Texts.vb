Option Strict Off
Option Explicit On

Partial Public Class Form1
    Inherits Form

    ''' <summary>
    ''' Applies the loaded language texts to every menu, label, button, tooltip and list on the
    ''' form, and lines each input up beside its label. Calling it again clears and rebuilds the
    ''' lists instead of appending to them. Any exception, such as a missing entry or a number
    ''' that does not fit its type, ends the run in the Catch block.
    ''' </summary>
    Sub NactiTexty()
        ' Without loaded texts the routine returns at once, so the controls keep the texts
        ' they already have.
        If ConfigValues.TextyNacteny = False Then Exit Sub

        Try

            ' Busy is cleared both on the normal path and in the Catch block, so a failure
            ' part way through does not leave the form busy.
            SetBusyState(True)

            LoadDefaults()

            DeleteMenuItem.Text = ConfigValues.Entries(89)
            SelectAllMenuItem.Text = ConfigValues.Entries(34)
            ToolbarSave.Text = ConfigValues.Entries(1904)
            _startToolStripButton.Text = ConfigValues.Entries(1905)

            SetRunState(True)

            HelpLink.Text = ConfigValues.Entries(163)
            _exportSpecLinkLabel.Text = ConfigValues.Entries(163)

            MainMenu.Items(0).Text = ConfigValues.Entries(50)
            MainMenu.Items(1).Text = ConfigValues.Entries(51)
            MainMenu.Items(2).Text = ConfigValues.Entries(54)
            MainMenu.Items(3).Text = ConfigValues.Entries(53)
            MainMenu.Items(4).Text = ConfigValues.Entries(57)
            MainMenu.Items(5).Text = ConfigValues.Entries(55)
            MainMenu.Items(6).Text = ConfigValues.Entries(56)

            OpenButton.Text = ConfigValues.Entries(8)
            ResetButton.Text = ConfigValues.Entries(7)
            _saveImageButton.Text = ConfigValues.Entries(19)
            ' Concatenating "" turns a Nothing entry into an empty string before it reaches
            ' Text.
            _styleRefreshButton.Text = ConfigValues.Entries(10005) & ""

            LayoutButtons()

            _presetsGroupBox.Text = ConfigValues.Entries(100) & ""

            ' The label text is set before the placement calls, so the controls are lined up
            ' against the label's new text.
            DetailLabel.Text = ConfigValues.Entries(4) & ""
            ' Each call lines the first control up against the second. A chain runs label,
            ' field, trailing label, and must keep that order so each anchor is already
            ' placed.
            Messages.PopulateFromTo(_descWidthUpDown, DetailLabel, 0, True)
            Messages.PopulateFromTo(FooterLabel, _descWidthUpDown, 0, True)

            HeaderLabel.Text = ConfigValues.Entries(5) & ""
            Messages.PopulateFromTo(_descHeightUpDown, HeaderLabel, 0, True)
            Messages.PopulateFromTo(CaptionLabel, _descHeightUpDown, 0, True)
            _qualityLabel.Text = ConfigValues.Entries(6) & ""
            HintTips.SetToolTip(_rotateR1RadioButton, ConfigValues.Entries(109))
            HintTips.SetToolTip(_rotateR2RadioButton, ConfigValues.Entries(110))
            HintTips.SetToolTip(_rotateR3RadioButton, ConfigValues.Entries(111))

            ScaleLabel.Text = ConfigValues.Entries(151) & ""
            Messages.PopulateFromTo(PresetBox, ScaleLabel, 0, True)

            PresetLabel.Text = ConfigValues.Entries(152) & ""
            Messages.PopulateFromTo(StrengthPicker, PresetLabel, 0, True)
            Messages.PopulateFromTo(RotateButton, StrengthPicker, 0, True)

            RotateButton.Text = ConfigValues.Entries(34)

            HistogramTitle.Text = ConfigValues.Entries(154) & ""
            Messages.PopulateFromTo(PositionScroll, HistogramTitle, 0, True)
            Messages.PopulateFromTo(_textTransUpDown, PositionScroll, 0, True)
            Messages.PopulateFromTo(HistogramLabel, _textTransUpDown, 0, True)

            HintTips.SetToolTip(GrayscaleCheck, ConfigValues.Entries(155))
            HintTips.SetToolTip(_stringItalicCheckBox, ConfigValues.Entries(156))
            HintTips.SetToolTip(SepiaCheck, ConfigValues.Entries(157))

            SaveButton.Text = ConfigValues.Entries(164)
            ClearButton.Text = ConfigValues.Entries(165)
            _backgroundGroupBox.Text = ConfigValues.Entries(162)
            _textTextGroupBox.Text = ConfigValues.Entries(158)
            _textSetGroupBox.Text = ConfigValues.Entries(160)

            _textBackTransLabel.Text = ConfigValues.Entries(154)
            Messages.PopulateFromTo(_textBackgroundProcUpDown, _textBackTransHScrollBar, 0, True)
            Messages.PopulateFromTo(_textBackTransValueLabel, _textBackgroundProcUpDown, 0, True)
            ZoomLabel.Text = ConfigValues.Entries(159)

            SharpenCheck.Text = ConfigValues.Entries(35)
            _textBackgroundColorButton.Text = ConfigValues.Entries(34)

            CaptionHint.Text = ConfigValues.Entries(158) & ""
            Messages.PopulateFromTo(CaptionBox, CaptionHint, 0, True)

            SettingsGroup.Text = ConfigValues.Entries(153)

            StatusLabel.Text = ConfigValues.Entries(169) & ""
            Messages.PopulateFromTo(_textStrokeUpDown, StatusLabel, 0, True)
            Messages.PopulateFromTo(ApplyButton, _textStrokeUpDown, 0, True)

            ApplyButton.Text = ConfigValues.Entries(21)

            ZoomLabel2.Text = ConfigValues.Entries(316) & ""
            Messages.PopulateFromTo(ZoomLabel2, HeightUpDown, 0, False)

            _commandSortWhMenuItem.Text = ConfigValues.Entries(1900)
            _refreshToolStripButton.Text = ConfigValues.Entries(1901)

            _resultNameLabel.Text = ConfigValues.Entries(400) & ""


            ' Clearing first keeps a repeated call from adding the two choices again.
            _resultNameComboBox.Items.Clear()
            _resultNameComboBox.Items.Add(ConfigValues.Entries(401))
            _resultNameComboBox.Items.Add(ConfigValues.Entries(402))

            ' SelectedIndex must be below the number of items just added, or an
            ' ArgumentOutOfRangeException goes to the Catch block.
            _resultNameComboBox.SelectedIndex = 0

            Messages.PopulateFromTo(_resultNameComboBox, _resultNameLabel, 0, True)

            _rotLeftToolStripButton.Text = ConfigValues.Entries(10)
            _rotRightToolStripButton.Text = ConfigValues.Entries(11)
            _leftToolStripButton.Text = ConfigValues.Entries(12)
            _rightToolStripButton.Text = ConfigValues.Entries(13)
            _rotOptToolStripDropDownButton.Text = ConfigValues.Entries(14)
            _rotNotToolStripMenuItem.Text = ConfigValues.Entries(1906)
            _rotPrevMenuItem.Text = ConfigValues.Entries(1907)
            _rotNextMenuItem.Text = ConfigValues.Entries(1908)
            _addPresetButton.Text = ConfigValues.Entries(36)

            _textPresetLabel.Text = ConfigValues.Entries(161) & ""
            Messages.PopulateFromTo(TextCharComboBox, _textPresetLabel, 0, True)
            Messages.PopulateFromTo(_addPresetButton, TextCharComboBox, 0, True)

            _qualityComboBox.Items.Clear()
            _qualityComboBox.Items.Add(ConfigValues.Entries(32))
            _qualityComboBox.Items.Add(ConfigValues.Entries(16))
            _qualityComboBox.Items.Add(ConfigValues.Entries(17))
            _qualityComboBox.Items.Add(ConfigValues.Entries(18))

            ' Index 3 selects the fourth and last of the four presets added above, which is
            ' Entries(18).
            _qualityComboBox.SelectedIndex = 3
            Messages.PopulateFromTo(_qualityComboBox, _qualityLabel, 0, True)

            Messages.PopulateFromTo(_qualityUpDown, _qualityComboBox, 0, True)

            Messages.PopulateFromTo(_qualityProcLabel, _qualityUpDown, 0, True)

            _resizeSaveToolStripButton.Text = ConfigValues.Entries(106)
            _resizeCopyToolStripButton.Text = ConfigValues.Entries(107)
            _resizeDeleteToolStripButton.Text = ConfigValues.Entries(108)
            _rotateGroupBox.Text = ConfigValues.Entries(103) & ""
            _flipGroupBox.Text = ConfigValues.Entries(104) & ""

            ' The guard keeps Count - 1 from reaching -1. CUShort still throws
            ' OverflowException once Count - 1 exceeds 65535, and the Catch block handles it.
            ' Example: 12 items pass 11.
            If ResultsList.Items.Count > 0 Then
                TitleLabel.Text = FormatLookup.FormatCount(CUShort(ResultsList.Items.Count - 1), "")
            End If
            If _imageListView.Items.Count > 0 Then
                _filesCountLabel.Text = FormatLookup.FormatCount(CUShort(_imageListView.Items.Count - 1), "")
            End If

            _borderColorGroupBox.Text = ConfigValues.Entries(34)

            ElapsedLabel.Text = ConfigValues.Entries(4) & ""
            Messages.PopulateFromTo(_borderWidthUpDown, ElapsedLabel, 0, True)
            Messages.PopulateFromTo(ExposureLabel, _borderWidthUpDown, 0, True)

            TintLabel.Text = ConfigValues.Entries(34) & ""
            Messages.PopulateFromTo(_borderColorComboBox, TintLabel, 0, True)

            _borderColorComboBox.Items.Clear()
            _borderColorComboBox.Items.Add(ConfigValues.Entries(206))
            _borderColorComboBox.Items.Add(ConfigValues.Entries(207))

            _borderColorComboBox.SelectedIndex = 0

            _borderGroupBox.Text = ConfigValues.Entries(202)
            _borderToothGroupBox.Text = ConfigValues.Entries(203)
            _borderLineCheckBox.Text = ConfigValues.Entries(219)

            _borderTransTypeComboBox.Items.Clear()
            _borderTransTypeComboBox.Items.Add(ConfigValues.Entries(208))
            _borderTransTypeComboBox.Items.Add(ConfigValues.Entries(209))
            _borderTransTypeComboBox.Items.Add(ConfigValues.Entries(210))
            _borderTransTypeComboBox.SelectedIndex = 0

            _borderToothLabel.Text = ConfigValues.Entries(211)
            Messages.PopulateFromTo(_borderToothUpDown, _borderToothLabel, 0, True)

            ApplyButton2.Text = ConfigValues.Entries(21)
            _borderColorButton2.Text = ConfigValues.Entries(21)
            _borderStrokeColorButton.Text = ConfigValues.Entries(21)
            _borderBorderColorButton.Text = ConfigValues.Entries(21)

            _borderStrokeGroupBox.Text = ConfigValues.Entries(212)
            _borderBorderGroupBox.Text = ConfigValues.Entries(213)

            _borderStrokeWidthLabel.Text = ConfigValues.Entries(4) & ""
            _borderBorderWidthLabel.Text = ConfigValues.Entries(4) & ""
            _borderStrokeColorLabel.Text = ConfigValues.Entries(34) & ""
            _borderBorderColorLabel.Text = ConfigValues.Entries(34) & ""

            _borderStretchCheckBox.Text = ConfigValues.Entries(218)


            UpdateRelatedControls(_borderColorComboBox, ApplyButton2, _borderColorButton2, _borderTransTypeComboBox, _borderTransRevCheckBox)

            _effects1RadioButton.Text = ConfigValues.Entries(250)
            _effects2RadioButton.Text = ConfigValues.Entries(255)
            _effects3RadioButton.Text = ConfigValues.Entries(252)
            _effects4RadioButton.Text = ConfigValues.Entries(253)

            _effectsRLabel.Text = ConfigValues.Entries(256) & ""
            _effectsGLabel.Text = ConfigValues.Entries(257) & ""
            _effectsBLabel.Text = ConfigValues.Entries(258) & ""

            ' The three scroll bars are lined up against one shared label, so they start at
            ' the same left edge.
            Dim LabelVybratEllipsa As Label

            ' _effectsRLabel is chosen when its text is at least as long as _effectsGLabel's and _effectsBLabel's.
            ' Otherwise the longer of _effectsGLabel and _effectsBLabel is chosen. Example: lengths 5, 8 and 3
            ' choose _effectsGLabel.
            If _effectsRLabel.Text.Length >= _effectsGLabel.Text.Length AndAlso _effectsRLabel.Text.Length >= _effectsBLabel.Text.Length Then

                LabelVybratEllipsa = _effectsRLabel

            ElseIf (_effectsGLabel.Text.Length >= _effectsBLabel.Text.Length) Then

                LabelVybratEllipsa = _effectsGLabel

            Else

                LabelVybratEllipsa = _effectsBLabel
            End If

            Messages.PopulateFromTo(_effectsRHScrollBar, LabelVybratEllipsa, 0, True)
            Messages.PopulateFromTo(_effectsGHScrollBar, LabelVybratEllipsa, 0, True)
            Messages.PopulateFromTo(_effectsBHScrollBar, LabelVybratEllipsa, 0, True)

            ' Each number box is placed after its scroll bar, because the scroll bar is the
            ' anchor it is lined up against.
            Messages.PopulateFromTo(_effectsRUpDown, _effectsRHScrollBar, 0, True)
            Messages.PopulateFromTo(_effectsGUpDown, _effectsGHScrollBar, 0, True)
            Messages.PopulateFromTo(_effectsBUpDown, _effectsBHScrollBar, 0, True)

            _markLoadButton.Text = ConfigValues.Entries(44)

            _markSourceLabel.Text = ConfigValues.Entries(300) & ""

            Messages.PopulateFromTo(_markTextBox, _markSourceLabel, 0, True)
            Messages.PopulateFromTo(_markLoadButton, _markTextBox, 0, True)


            _markDeleteButton.Text = ConfigValues.Entries(46)
            Messages.PopulateFromTo(_markDeleteButton, _markLoadButton, 0, True)

            _markTransparencyLabel.Text = ConfigValues.Entries(154) & ""
            Messages.PopulateFromTo(_markHScrollBar, _markTransparencyLabel, 0, True)
            Messages.PopulateFromTo(_markTransparencyUpDown, _markHScrollBar, 0, True)
            Messages.PopulateFromTo(_markTransLabel, _markTransparencyUpDown, 0, True)

            _markProcLabel.Text = ConfigValues.Entries(301) & ""
            Messages.PopulateFromTo(_markSizeUpDown, _markProcLabel, 0, True)
            Messages.PopulateFromTo(_markProcValueLabel, _markSizeUpDown, 0, True)

            _markBackgroundGroupBox.Text = ConfigValues.Entries(302)
            _markBackground3RadioButton.Text = ConfigValues.Entries(303)
            _markBackground2RadioButton.Text = ConfigValues.Entries(304)
            _markBackground1RadioButton.Text = ConfigValues.Entries(305)

            _markCountLabel.Text = ConfigValues.Entries(306) & ""
            _markCountComboBox.Items.Clear()
            _markCountComboBox.Items.Add(ConfigValues.Entries(307))
            _markCountComboBox.Items.Add(ConfigValues.Entries(308))
            _markCountComboBox.SelectedIndex = 0

            _markTextGroupBox.Text = ConfigValues.Entries(150)

            _markTextFontLabel.Text = ConfigValues.Entries(151) & ""
            _markTextSizeLabel.Text = ConfigValues.Entries(152) & ""
            _markTextColorButton.Text = ConfigValues.Entries(34)
            _markTextBoldCheckBox.Text = ConfigValues.Entries(155)
            _markTextItalicCheckBox.Text = ConfigValues.Entries(156)
            _markTextUnderlineCheckBox.Text = ConfigValues.Entries(157)

            _markTextStrokeCheckBox.Text = ConfigValues.Entries(153)


            _markTextTextLabel.Text = ConfigValues.Entries(312) & ""

            HintTips.SetToolTip(_markSizeUpDown, ConfigValues.Entries(215))
            _mark1RadioButton.Text = ConfigValues.Entries(310)
            _mark2RadioButton.Text = ConfigValues.Entries(311)
            _mark3RadioButton.Text = ConfigValues.Entries(312)
            _addCharButton.Text = ConfigValues.Entries(313)
            _addSpecButton.Text = ConfigValues.Entries(314)


            WidthLabel.Text = ConfigValues.Entries(316) & ""
            Messages.PopulateFromTo(WidthUpDown, WidthLabel, 0, True)
            Messages.PopulateFromTo(_markMarginPxLabel, WidthUpDown, 0, True)

            HeightLabel.Text = ConfigValues.Entries(317) & ""
            Messages.PopulateFromTo(_markAngleUpDown, HeightLabel, 0, True)
            Messages.PopulateFromTo(_markAngleLabel, _markAngleUpDown, 0, True)

            _maskColorLabel.Text = ConfigValues.Entries(34) & ""
            Messages.PopulateFromTo(_maskColorComboBox, _maskColorLabel, 0, True)


            ' Cleared before adding so a repeated call does not duplicate the three choices.
            ' Item 0 here is Entries(359), followed by the same two entries _borderColorComboBox uses.
            _maskColorComboBox.Items.Clear()
            _maskColorComboBox.Items.Add(ConfigValues.Entries(359))
            _maskColorComboBox.Items.Add(ConfigValues.Entries(206))
            _maskColorComboBox.Items.Add(ConfigValues.Entries(207))

            _maskColorComboBox.SelectedIndex = 0

            _maskGradComboBox.Items.Clear()
            _maskGradComboBox.Items.Add(ConfigValues.Entries(208))
            _maskGradComboBox.Items.Add(ConfigValues.Entries(209))
            _maskGradComboBox.Items.Add(ConfigValues.Entries(210))

            _maskGradComboBox.SelectedIndex = 0

            _maskInvertCheckBox.Text = ConfigValues.Entries(361)

            _maskColor1Button.Text = ConfigValues.Entries(21)
            _maskColor2Button.Text = ConfigValues.Entries(21)

            _mask0RadioButton.Text = ConfigValues.Entries(350)
            _mask1RadioButton.Text = ConfigValues.Entries(351)
            _mask2RadioButton.Text = ConfigValues.Entries(352)
            _maskCircleRadioButton.Text = ConfigValues.Entries(353)
            _maskOvalRadioButton.Text = ConfigValues.Entries(354)

            _ellipseGroupBox.Text = ConfigValues.Entries(351)
            _roundGroupBox.Text = ConfigValues.Entries(352)
            _maskColor1Button.Text = ConfigValues.Entries(21)
            _maskColor2Button.Text = ConfigValues.Entries(21)

            _maskColorLabel.Text = ConfigValues.Entries(34) & ""

            Messages.PopulateFromTo(_maskColorComboBox, _maskColorLabel, 0, True)

            _maskRoundRadiusLabel.Text = ConfigValues.Entries(356) & ""
            Messages.PopulateFromTo(_maskRoundRadiusUpDown, _maskRoundRadiusLabel, 0, True)
            Messages.PopulateFromTo(_maskRoundRadiusPxLabel, _maskRoundRadiusUpDown, 0, True)

            HintTips.SetToolTip(_maskReverseColorCheckBox, ConfigValues.Entries(360))
            HintTips.SetToolTip(_borderTransRevCheckBox, ConfigValues.Entries(360))

            maska_polomery()

            _maskColorGroupBox.Text = ConfigValues.Entries(34)
            _maskTransGroupBox.Text = ConfigValues.Entries(154)

            Messages.PopulateFromTo(_maskTransUpDown, _maskTransHScrollBar, 0, True)
            Messages.PopulateFromTo(_maskTransProcLabel, _maskTransUpDown, 0, True)

            _maskRoundALabel.Text = ConfigValues.Entries(4) & ""
            Messages.PopulateFromTo(_maskRoundAUpDown, _maskRoundALabel, 0, True)
            Messages.PopulateFromTo(_maskRoundProcComboBox, _maskRoundAUpDown, 10, True)

            _maskRoundBLabel.Text = ConfigValues.Entries(5) & ""
            Messages.PopulateFromTo(_maskRoundBUpDown, _maskRoundBLabel, 0, True)

            _maskPosGroupBox.Text = ConfigValues.Entries(357)

            HintTips.SetToolTip(_maskPosCheckBox, ConfigValues.Entries(358))

            _fileNamePatternLabel.Text = ConfigValues.Entries(403) & ""
            Messages.PopulateFromTo(_fileNamePatternTextBox, _fileNamePatternLabel, 0, True)
            Messages.PopulateFromTo(_exportInsertButton, _fileNamePatternTextBox, 0, True)
            Messages.PopulateFromTo(_exportSpecLinkLabel, _exportInsertButton, 0, True)

            _exportShutCheckBox.Text = ConfigValues.Entries(407)

            _exportBgColorLabel.Text = ConfigValues.Entries(408) & ""
            Messages.PopulateFromTo(_exportColorButton, _exportBgColorLabel, 0, True)
            _exportColorButton.Text = ConfigValues.Entries(21)

            _exportFormatLabel.Text = ConfigValues.Entries(404) & ""
            Messages.PopulateFromTo(_exportExtensionComboBox, _exportFormatLabel, 0, True)

            _exportExportLabel.Text = ConfigValues.Entries(406) & ""

            _exportExtensionComboBox.Items.Clear()
            ' Item 0 is the combined entry listing every format, with Entries(405) between the
            ' GIF and WMF patterns. The per-format entries follow from index 1.
            _exportExtensionComboBox.Items.Add("  *.BMP; *.JPG; *.GIF; " & ConfigValues.Entries(405) & "; *.WMF")

            ' Clearing the drop-down first keeps a repeated call from leaving a second
            ' combined item.
            _formatToolStripButton.DropDownItems.Clear()
            ' The combined menu item starts checked, and Tag 0 matches its position as item 0
            ' in _exportExtensionComboBox.
            Dim ItalicMenuItem As ToolStripMenuItem = DirectCast(_formatToolStripButton.DropDownItems.Add("  *.BMP; *.JPG; *.GIF; " & ConfigValues.Entries(405) & "; *.WMF"), ToolStripMenuItem)
            ItalicMenuItem.Checked = True
            ItalicMenuItem.Tag = 0
            AddHandler ItalicMenuItem.Click, AddressOf OnFavoriteItemClicked
            ' Removing before adding leaves at most one Paint subscription. The custom paint
            ' handler is attached only when PaintOption is not empty.
            RemoveHandler ItalicMenuItem.Paint, AddressOf PaintHandlers.PaintMenuItem
            If AppConfig.PaintOption <> String.Empty Then AddHandler ItalicMenuItem.Paint, AddressOf PaintHandlers.PaintMenuItem
            ' The click handler is called directly to apply the checked combined entry as the
            ' starting choice. Its event argument is Nothing, so the handler must not read it
            ' on this path.
            OnFavoriteItemClicked(ItalicMenuItem, Nothing)

            ' The loop variable is a Byte, so the upper bound of ImageFormats must lie between
            ' 0 and 255. Outside that range the conversion throws and the Catch block runs.
            For i As Byte = 0 To ImageFormats.GetUpperBound(0)

                ' _exportExtensionComboBox and the context menu receive the rows in the same order as
                ' ImageFormats.
                _exportExtensionComboBox.Items.Add(ImageFormats(i, 0))

                ItalicMenuItem = DirectCast(ImageContextMenu.Items.Add(ImageFormats(i, 0)), ToolStripMenuItem)

                ' Tag i + 1 matches the row's index in _exportExtensionComboBox, because item 0 there is the
                ' combined entry. Example: the first row, i = 0, gets Tag 1, which is its
                ' _exportExtensionComboBox index.
                ItalicMenuItem.Tag = i + 1

                AddHandler ItalicMenuItem.Click, AddressOf OnFavoriteItemClicked

                RemoveHandler ItalicMenuItem.Paint, AddressOf PaintHandlers.PaintMenuItem
                ' Same single-subscription rule as for the combined item above.
                If AppConfig.PaintOption <> String.Empty Then AddHandler ItalicMenuItem.Paint, AddressOf PaintHandlers.PaintMenuItem

            Next


            _exportInsertButton.Text = ConfigValues.Entries(314)
            ' The link's left edge is set to the button's left edge after the button has
            ' received its text.
            _exportSpecLinkLabel.Left = _exportInsertButton.Left
            _textInsertButton.Text = ConfigValues.Entries(314)

            _imageListView.Columns(0).Text = ConfigValues.Entries(10010)
            _imageListView.Columns(1).Text = ConfigValues.Entries(10011)
            _imageListView.Columns(2).Text = ConfigValues.Entries(10012)
            _imageListView.Columns(3).Text = ConfigValues.Entries(10013)

            ExitMenuItem.Text = ConfigValues.Entries(2000)
            _programOptionsMenuItem.Text = ConfigValues.Entries(2001)
            _languageMenuItem.Text = ConfigValues.Entries(2003)
            _programEndMenuItem.Text = ConfigValues.Entries(2002)
            ExportMenuItem.Text = ConfigValues.Entries(2004)

            PrintMenuItem.Text = ConfigValues.Entries(2005)

            _selectMenuItem.Text = ConfigValues.Entries(2050)
            _selectAllFilesMenuItem.Text = ConfigValues.Entries(2051)
            _deselectAllMenuItem.Text = ConfigValues.Entries(2052)
            _selectInvertMenuItem.Text = ConfigValues.Entries(2053)

            UndoMenuItem.Text = ConfigValues.Entries(2153)
            RedoMenuItem.Text = ConfigValues.Entries(2154)
            CutMenuItem.Text = ConfigValues.Entries(2155)
            CopyMenuItem.Text = ConfigValues.Entries(2156)
            PasteMenuItem.Text = ConfigValues.Entries(2157)

            FileMenu.Text = ConfigValues.Entries(2500)
            OpenMenuItem2.Text = ConfigValues.Entries(2501)
            _helpAboutMenuItem.Text = ConfigValues.Entries(2502)
            _helpUpdateMenuItem.Text = ConfigValues.Entries(2503)

            _commandMenuItem.Text = ConfigValues.Entries(2100)
            _fileOpenMenuItem.Text = ConfigValues.Entries(2101)
            _fileDeleteSelectionMenuItem.Text = ConfigValues.Entries(2104)
            _fileDeleteMenuItem.Text = ConfigValues.Entries(2103)
            _fileRenameMenuItem.Text = ConfigValues.Entries(2102)

            _fileRotateCcwMenuItem.Text = ConfigValues.Entries(10)
            _fileRotateCwMenuItem.Text = ConfigValues.Entries(11)

            _viewMenuItem.Text = ConfigValues.Entries(2150)
            _viewAllMenuItem.Text = ConfigValues.Entries(2151)
            _viewCustomMenuItem.Text = ConfigValues.Entries(2152)

            _projectLoadMenuItem.Text = ConfigValues.Entries(2201)
            _projectSaveAsMenuItem.Text = ConfigValues.Entries(2203)
            _projectSaveMenuItem.Text = ConfigValues.Entries(2202)
            OpenMenuItem.Text = ConfigValues.Entries(2204)
            SaveMenuItem.Text = ConfigValues.Entries(2205)
            _fileMenuItem.Text = ConfigValues.Entries(2250)
            _commandStartMenuItem.Text = ConfigValues.Entries(1905)
            _commandStopMenuItem.Text = ConfigValues.Entries(1904)
            _commandRefreshMenuItem.Text = ConfigValues.Entries(1901)
            RotateMenuItem.Text = ConfigValues.Entries(9807)
            _folderToolStripSplitButton.Text = ConfigValues.Entries(803)
            _localFolderToolStripButton.Text = ConfigValues.Entries(1902)
            _folderSelectionToolStripButton.Text = ConfigValues.Entries(1903)

            _pathToolStripTextBox.ToolTipText = ConfigValues.Entries(1909)
            _pathAddToolStripButton.Text = ConfigValues.Entries(1910)

            _locateToolStripButton.Text = ConfigValues.Entries(1911)

            _folderDocumentsMenuItem.Text = ConfigValues.Entries(800)

            _folderImagesMenuItem.Text = ConfigValues.Entries(801)

            NactiOblibeneSlozky()
            ' Busy is cleared only after the folder list has been loaded, as the last step of
            ' a successful run.
            SetBusyState(False)

        Catch ex As Exception

            ' Busy is cleared before the language error is shown, so the form is not left busy
            ' behind the message.
            SetBusyState(False)
            ConfigValues.ShowErrorOnStartingLanguageApp()

        End Try


    End Sub

End Class
