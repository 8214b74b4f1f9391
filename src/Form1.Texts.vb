' Sets the form's captions, tooltips, menu texts and choice lists from ResourceTable.Messages, and
' does nothing when ResourceTable.TextyNacteny is False. All the work runs in one Try block that
' begins with SetBusyState(True) and LoadDefaults and ends with NactiOblibeneSlozky and
' SetBusyState(False). An exception at any step also clears the busy state and calls
' ResourceTable.ShowError, and captions assigned before the failure stay in place. After a caption
' changes, Helpers.PlaceBeside calls chain the neighbouring controls, each anchored on the control
' placed before it. Combo boxes are cleared, refilled and given a fixed SelectedIndex. The export
' format list and its menus are rebuilt with Tag values that match combo positions.
Option Strict Off
Option Explicit On

Partial Public Class Form1
    Inherits Form

    Sub NactiTexty()
        ' Returning here skips everything, including SetBusyState, so the form keeps its current
        ' texts and busy state.
        If ResourceTable.TextyNacteny = False Then Exit Sub

        Try

            ' The busy state is switched on before any control is touched. Both exit paths of the
            ' Try block switch it off again.
            SetBusyState(True)

            ' LoadDefaults runs before any caption is assigned, so the texts and selections set
            ' below are applied on top of whatever it sets.
            LoadDefaults()

            _colorTransparentMenuItem.Text = ResourceTable.Messages(89)
            _colorColorMenuItem.Text = ResourceTable.Messages(34)
            _stopToolStripButton.Text = ResourceTable.Messages(1904)
            _startToolStripButton.Text = ResourceTable.Messages(1905)

            ' This method sets the paused state to True and does not change it again on either the
            ' success path or the failure path.
            SetThumbnailsPaused(True)

            ' The same message is used for both link labels.
            _textSpecLinkLabel.Text = ResourceTable.Messages(163)
            _exportSpecLinkLabel.Text = ResourceTable.Messages(163)

            ' Indexes 0 to 6 require _tabMenuStrip to hold at least seven items. With fewer, Items
            ' throws and control jumps to the Catch block. The message numbers do not follow the
            ' item order; for example, item 2 gets 54 and item 3 gets 53.
            _tabMenuStrip.Items(0).Text = ResourceTable.Messages(50)
            _tabMenuStrip.Items(1).Text = ResourceTable.Messages(51)
            _tabMenuStrip.Items(2).Text = ResourceTable.Messages(54)
            _tabMenuStrip.Items(3).Text = ResourceTable.Messages(53)
            _tabMenuStrip.Items(4).Text = ResourceTable.Messages(57)
            _tabMenuStrip.Items(5).Text = ResourceTable.Messages(55)
            _tabMenuStrip.Items(6).Text = ResourceTable.Messages(56)

            _playButton.Text = ResourceTable.Messages(8)
            _previewButton.Text = ResourceTable.Messages(7)
            _saveImageButton.Text = ResourceTable.Messages(19)
            ' In VB, & with "" turns a Nothing entry into an empty String, so Text receives a
            ' String even when the message is missing.
            _styleRefreshButton.Text = ResourceTable.Messages(10005) & ""

            ' LayoutButtons runs after the four button captions above are set, so it works with
            ' the new texts.
            LayoutButtons()

            _presetsGroupBox.Text = ResourceTable.Messages(100) & ""

            _widthCaptionLabel.Text = ResourceTable.Messages(4) & ""
            ' This is the first of many chains. Each PlaceBeside call passes as its anchor the
            ' control handled by the call before it, and this one runs after _widthCaptionLabel
            ' has its new text. Reordering a chain would anchor a control on a neighbour that has
            ' not been placed yet.
            Helpers.PlaceBeside(_descWidthUpDown, _widthCaptionLabel, 0, True)
            Helpers.PlaceBeside(_widthLabel, _descWidthUpDown, 0, True)

            _heightCaptionLabel.Text = ResourceTable.Messages(5) & ""
            Helpers.PlaceBeside(_descHeightUpDown, _heightCaptionLabel, 0, True)
            Helpers.PlaceBeside(_heightLabel, _descHeightUpDown, 0, True)
            _qualityLabel.Text = ResourceTable.Messages(6) & ""
            ' The three rotation radio buttons get tooltips rather than captions, from consecutive
            ' messages 109 to 111.
            _toolTip.SetToolTip(_rotateR1RadioButton, ResourceTable.Messages(109))
            _toolTip.SetToolTip(_rotateR2RadioButton, ResourceTable.Messages(110))
            _toolTip.SetToolTip(_rotateR3RadioButton, ResourceTable.Messages(111))

            _fontNameLabel.Text = ResourceTable.Messages(151) & ""
            Helpers.PlaceBeside(_textFontComboBox, _fontNameLabel, 0, True)

            _stringSizeLabel.Text = ResourceTable.Messages(152) & ""
            Helpers.PlaceBeside(_stringSizeUpDown, _stringSizeLabel, 0, True)
            ' The color button is chained after the size up-down, which in turn follows
            ' _stringSizeLabel, so all three depend on that label's new text.
            Helpers.PlaceBeside(_textColorButton, _stringSizeUpDown, 0, True)

            _textColorButton.Text = ResourceTable.Messages(34)

            _textTransparencyLabel.Text = ResourceTable.Messages(154) & ""
            ' This chain has four steps: label, then scroll bar, then up-down, then percent label.
            Helpers.PlaceBeside(_textTransHScrollBar, _textTransparencyLabel, 0, True)
            Helpers.PlaceBeside(_textTransUpDown, _textTransHScrollBar, 0, True)
            Helpers.PlaceBeside(_textTransProcLabel, _textTransUpDown, 0, True)

            _toolTip.SetToolTip(_stringBoldCheckBox, ResourceTable.Messages(155))
            _toolTip.SetToolTip(_stringItalicCheckBox, ResourceTable.Messages(156))
            _toolTip.SetToolTip(_stringUnderlineCheckBox, ResourceTable.Messages(157))

            _textAddButton.Text = ResourceTable.Messages(164)
            _textRemoveButton.Text = ResourceTable.Messages(165)
            _backgroundGroupBox.Text = ResourceTable.Messages(162)
            _textTextGroupBox.Text = ResourceTable.Messages(158)
            _textSetGroupBox.Text = ResourceTable.Messages(160)

            _textBackTransLabel.Text = ResourceTable.Messages(154)
            ' This chain starts from _textBackTransHScrollBar as its anchor, not from
            ' _textBackTransLabel set just above. Only the up-down and the value label are passed
            ' as the placed controls here.
            Helpers.PlaceBeside(_textBackgroundProcUpDown, _textBackTransHScrollBar, 0, True)
            Helpers.PlaceBeside(_textBackTransValueLabel, _textBackgroundProcUpDown, 0, True)
            _textAlignLabel.Text = ResourceTable.Messages(159)

            _textBackgroundCheckBox.Text = ResourceTable.Messages(35)
            _textBackgroundColorButton.Text = ResourceTable.Messages(34)

            _textLabel.Text = ResourceTable.Messages(158) & ""
            Helpers.PlaceBeside(_textValueBox, _textLabel, 0, True)

            _textStrokeGroupBox.Text = ResourceTable.Messages(153)

            _textStrokeLabel.Text = ResourceTable.Messages(169) & ""
            Helpers.PlaceBeside(_textStrokeUpDown, _textStrokeLabel, 0, True)
            Helpers.PlaceBeside(_textStrokeColorButton, _textStrokeUpDown, 0, True)

            _textStrokeColorButton.Text = ResourceTable.Messages(21)

            _textMarginLabel.Text = ResourceTable.Messages(316) & ""
            ' Unlike the other calls, this one passes the label first, the up-down as its anchor
            ' and False as the last argument.
            Helpers.PlaceBeside(_textMarginLabel, _textMarginUpDown, 0, False)

            _commandSortWhMenuItem.Text = ResourceTable.Messages(1900)
            _refreshToolStripButton.Text = ResourceTable.Messages(1901)

            _resultNameLabel.Text = ResourceTable.Messages(400) & ""


            ' The combo is cleared before refilling so that a repeated call still leaves two
            ' entries. Clear resets the selection to -1, so the assignment of 0 below changes the
            ' index each time and raises SelectedIndexChanged during the reload.
            _resultNameComboBox.Items.Clear()
            _resultNameComboBox.Items.Add(ResourceTable.Messages(401))
            _resultNameComboBox.Items.Add(ResourceTable.Messages(402))

            _resultNameComboBox.SelectedIndex = 0

            ' The combo is placed only after its items and selection are set.
            Helpers.PlaceBeside(_resultNameComboBox, _resultNameLabel, 0, True)

            _rotLeftToolStripButton.Text = ResourceTable.Messages(10)
            _rotRightToolStripButton.Text = ResourceTable.Messages(11)
            _leftToolStripButton.Text = ResourceTable.Messages(12)
            _rightToolStripButton.Text = ResourceTable.Messages(13)
            _rotOptToolStripDropDownButton.Text = ResourceTable.Messages(14)
            ' The entries in the rotation drop-down use messages 1906 to 1908, in the same order
            ' as the menu items.
            _rotNotToolStripMenuItem.Text = ResourceTable.Messages(1906)
            _rotPrevMenuItem.Text = ResourceTable.Messages(1907)
            _rotNextMenuItem.Text = ResourceTable.Messages(1908)
            _addPresetButton.Text = ResourceTable.Messages(36)

            _textPresetLabel.Text = ResourceTable.Messages(161) & ""
            Helpers.PlaceBeside(_textCharComboBox, _textPresetLabel, 0, True)
            Helpers.PlaceBeside(_addPresetButton, _textCharComboBox, 0, True)

            ' The four entries are added in a fixed order, and SelectedIndex 3 below relies on
            ' that order.
            _qualityComboBox.Items.Clear()
            _qualityComboBox.Items.Add(ResourceTable.Messages(32))
            _qualityComboBox.Items.Add(ResourceTable.Messages(16))
            _qualityComboBox.Items.Add(ResourceTable.Messages(17))
            _qualityComboBox.Items.Add(ResourceTable.Messages(18))

            ' Index 3 selects the fourth and last of the four presets added above, which is
            ' Messages(18).
            _qualityComboBox.SelectedIndex = 3
            Helpers.PlaceBeside(_qualityComboBox, _qualityLabel, 0, True)

            ' The up-down is anchored on the quality combo, which is anchored on _qualityLabel.
            ' Moving the combo therefore shifts the up-down and the percent label too.
            Helpers.PlaceBeside(_qualityUpDown, _qualityComboBox, 0, True)

            Helpers.PlaceBeside(_qualityProcLabel, _qualityUpDown, 0, True)

            _resizeSaveToolStripButton.Text = ResourceTable.Messages(106)
            _resizeCopyToolStripButton.Text = ResourceTable.Messages(107)
            _resizeDeleteToolStripButton.Text = ResourceTable.Messages(108)
            _rotateGroupBox.Text = ResourceTable.Messages(103) & ""
            _flipGroupBox.Text = ResourceTable.Messages(104) & ""

            ' The guard keeps Count - 1 at zero or above, because CUShort throws OverflowException
            ' on a negative value. A list with more than 65536 items would also overflow and end
            ' in the Catch block. A count label keeps its previous text when its list is empty.
            If _folderListView.Items.Count > 0 Then
                _folderCountLabel.Text = Config.FormatCount(CUShort(_folderListView.Items.Count - 1), "")
            End If
            ' The same rule applies to the image list: with 10 items, FormatCount receives 9.
            If _imageListView.Items.Count > 0 Then
                _filesCountLabel.Text = Config.FormatCount(CUShort(_imageListView.Items.Count - 1), "")
            End If

            ' Messages(34) serves as caption for the border color group, the border color label
            ' and several color buttons on other tabs.
            _borderColorGroupBox.Text = ResourceTable.Messages(34)

            _borderWidthLabel.Text = ResourceTable.Messages(4) & ""
            Helpers.PlaceBeside(_borderWidthUpDown, _borderWidthLabel, 0, True)
            Helpers.PlaceBeside(_borderPxLabel, _borderWidthUpDown, 0, True)

            _borderColorLabel.Text = ResourceTable.Messages(34) & ""
            Helpers.PlaceBeside(_borderColorComboBox, _borderColorLabel, 0, True)

            ' The two color choices, 206 and 207, reappear later as items 1 and 2 of
            ' _maskColorComboBox.
            _borderColorComboBox.Items.Clear()
            _borderColorComboBox.Items.Add(ResourceTable.Messages(206))
            _borderColorComboBox.Items.Add(ResourceTable.Messages(207))

            _borderColorComboBox.SelectedIndex = 0

            _borderGroupBox.Text = ResourceTable.Messages(202)
            _borderToothGroupBox.Text = ResourceTable.Messages(203)
            _borderLineCheckBox.Text = ResourceTable.Messages(219)

            ' The three choices 208 to 210 are used again, in the same order, for
            ' _maskGradComboBox.
            _borderTransTypeComboBox.Items.Clear()
            _borderTransTypeComboBox.Items.Add(ResourceTable.Messages(208))
            _borderTransTypeComboBox.Items.Add(ResourceTable.Messages(209))
            _borderTransTypeComboBox.Items.Add(ResourceTable.Messages(210))
            _borderTransTypeComboBox.SelectedIndex = 0

            _borderToothLabel.Text = ResourceTable.Messages(211)
            Helpers.PlaceBeside(_borderToothUpDown, _borderToothLabel, 0, True)

            ' All four border color buttons share Messages(21).
            _borderColorButton1.Text = ResourceTable.Messages(21)
            _borderColorButton2.Text = ResourceTable.Messages(21)
            _borderStrokeColorButton.Text = ResourceTable.Messages(21)
            _borderBorderColorButton.Text = ResourceTable.Messages(21)

            _borderStrokeGroupBox.Text = ResourceTable.Messages(212)
            _borderBorderGroupBox.Text = ResourceTable.Messages(213)

            _borderStrokeWidthLabel.Text = ResourceTable.Messages(4) & ""
            _borderBorderWidthLabel.Text = ResourceTable.Messages(4) & ""
            _borderStrokeColorLabel.Text = ResourceTable.Messages(34) & ""
            _borderBorderColorLabel.Text = ResourceTable.Messages(34) & ""

            _borderStretchCheckBox.Text = ResourceTable.Messages(218)


            ' This runs after _borderColorComboBox and _borderTransTypeComboBox have been refilled
            ' and reset to index 0, so it receives those reset selections.
            UpdateRelatedControls(_borderColorComboBox, _borderColorButton1, _borderColorButton2, _borderTransTypeComboBox, _borderTransRevCheckBox)

            ' The radio buttons do not take messages in order: the second gets 255, and the third
            ' and fourth get 252 and 253.
            _effects1RadioButton.Text = ResourceTable.Messages(250)
            _effects2RadioButton.Text = ResourceTable.Messages(255)
            _effects3RadioButton.Text = ResourceTable.Messages(252)
            _effects4RadioButton.Text = ResourceTable.Messages(253)

            _effectsRLabel.Text = ResourceTable.Messages(256) & ""
            _effectsGLabel.Text = ResourceTable.Messages(257) & ""
            _effectsBLabel.Text = ResourceTable.Messages(258) & ""

            ' The three caption texts must be set before this comparison, because it measures the
            ' new text lengths.
            Dim longestLabel As Label

            ' _effectsRLabel is chosen when its text is at least as long as _effectsGLabel's and _effectsBLabel's.
            ' Otherwise the longer of _effectsGLabel and _effectsBLabel is chosen. Example: lengths 5, 8 and 3
            ' choose _effectsGLabel.
            If _effectsRLabel.Text.Length >= _effectsGLabel.Text.Length AndAlso _effectsRLabel.Text.Length >= _effectsBLabel.Text.Length Then

                longestLabel = _effectsRLabel

            ElseIf (_effectsGLabel.Text.Length >= _effectsBLabel.Text.Length) Then

                longestLabel = _effectsGLabel

            Else

                longestLabel = _effectsBLabel
            End If

            ' All three scroll bars are passed the same anchor, longestLabel, so they are placed
            ' from a common reference instead of each following its own caption.
            Helpers.PlaceBeside(_effectsRHScrollBar, longestLabel, 0, True)
            Helpers.PlaceBeside(_effectsGHScrollBar, longestLabel, 0, True)
            Helpers.PlaceBeside(_effectsBHScrollBar, longestLabel, 0, True)

            ' Each up-down is anchored on its own scroll bar, which was placed in the step just
            ' before.
            Helpers.PlaceBeside(_effectsRUpDown, _effectsRHScrollBar, 0, True)
            Helpers.PlaceBeside(_effectsGUpDown, _effectsGHScrollBar, 0, True)
            Helpers.PlaceBeside(_effectsBUpDown, _effectsBHScrollBar, 0, True)

            _markLoadButton.Text = ResourceTable.Messages(44)

            _markSourceLabel.Text = ResourceTable.Messages(300) & ""

            ' The text box follows the source label, the load button follows the text box, and the
            ' delete button follows the load button further down, forming one chain of four.
            Helpers.PlaceBeside(_markTextBox, _markSourceLabel, 0, True)
            Helpers.PlaceBeside(_markLoadButton, _markTextBox, 0, True)


            _markDeleteButton.Text = ResourceTable.Messages(46)
            ' The delete button's caption is set before it is placed, but the load button it
            ' follows was given its caption earlier.
            Helpers.PlaceBeside(_markDeleteButton, _markLoadButton, 0, True)

            _markTransparencyLabel.Text = ResourceTable.Messages(154) & ""
            Helpers.PlaceBeside(_markHScrollBar, _markTransparencyLabel, 0, True)
            Helpers.PlaceBeside(_markTransparencyUpDown, _markHScrollBar, 0, True)
            Helpers.PlaceBeside(_markTransLabel, _markTransparencyUpDown, 0, True)

            _markProcLabel.Text = ResourceTable.Messages(301) & ""
            ' The size up-down also gets a tooltip, Messages(215), further down.
            Helpers.PlaceBeside(_markSizeUpDown, _markProcLabel, 0, True)
            Helpers.PlaceBeside(_markProcValueLabel, _markSizeUpDown, 0, True)

            _markBackgroundGroupBox.Text = ResourceTable.Messages(302)
            _markBackground3RadioButton.Text = ResourceTable.Messages(303)
            _markBackground2RadioButton.Text = ResourceTable.Messages(304)
            _markBackground1RadioButton.Text = ResourceTable.Messages(305)

            ' The mark count combo is cleared and refilled with two choices, and the first is
            ' selected, which raises SelectedIndexChanged as described for _resultNameComboBox.
            _markCountLabel.Text = ResourceTable.Messages(306) & ""
            _markCountComboBox.Items.Clear()
            _markCountComboBox.Items.Add(ResourceTable.Messages(307))
            _markCountComboBox.Items.Add(ResourceTable.Messages(308))
            _markCountComboBox.SelectedIndex = 0

            _markTextGroupBox.Text = ResourceTable.Messages(150)

            _markTextFontLabel.Text = ResourceTable.Messages(151) & ""
            _markTextSizeLabel.Text = ResourceTable.Messages(152) & ""
            _markTextColorButton.Text = ResourceTable.Messages(34)
            _markTextBoldCheckBox.Text = ResourceTable.Messages(155)
            _markTextItalicCheckBox.Text = ResourceTable.Messages(156)
            _markTextUnderlineCheckBox.Text = ResourceTable.Messages(157)

            ' The stroke option here is a check box with the same message (153) that captions
            ' _textStrokeGroupBox on the text tab.
            _markTextStrokeCheckBox.Text = ResourceTable.Messages(153)


            _markTextTextLabel.Text = ResourceTable.Messages(312) & ""

            _toolTip.SetToolTip(_markSizeUpDown, ResourceTable.Messages(215))
            _mark1RadioButton.Text = ResourceTable.Messages(310)
            _mark2RadioButton.Text = ResourceTable.Messages(311)
            ' _mark3RadioButton shares Messages(312) with _markTextTextLabel.
            _mark3RadioButton.Text = ResourceTable.Messages(312)
            _addCharButton.Text = ResourceTable.Messages(313)
            _addSpecButton.Text = ResourceTable.Messages(314)


            _markMarginLabel.Text = ResourceTable.Messages(316) & ""
            ' The margin label uses Messages(316), the same as _textMarginLabel, but here the
            ' up-down follows the label in the usual order.
            Helpers.PlaceBeside(_markMarginUpDown, _markMarginLabel, 0, True)
            Helpers.PlaceBeside(_markMarginPxLabel, _markMarginUpDown, 0, True)

            _markRotationLabel.Text = ResourceTable.Messages(317) & ""
            Helpers.PlaceBeside(_markAngleUpDown, _markRotationLabel, 0, True)
            Helpers.PlaceBeside(_markAngleLabel, _markAngleUpDown, 0, True)

            ' The label text and the combo placement are set here, before the combo is refilled,
            ' and they are repeated after the radio buttons below.
            _maskColorLabel.Text = ResourceTable.Messages(34) & ""
            Helpers.PlaceBeside(_maskColorComboBox, _maskColorLabel, 0, True)


            ' Cleared before adding so a repeated call does not duplicate the three choices.
            ' Item 0 here is Messages(359), followed by the same two entries _borderColorComboBox uses.
            _maskColorComboBox.Items.Clear()
            _maskColorComboBox.Items.Add(ResourceTable.Messages(359))
            _maskColorComboBox.Items.Add(ResourceTable.Messages(206))
            _maskColorComboBox.Items.Add(ResourceTable.Messages(207))

            _maskColorComboBox.SelectedIndex = 0

            _maskGradComboBox.Items.Clear()
            _maskGradComboBox.Items.Add(ResourceTable.Messages(208))
            _maskGradComboBox.Items.Add(ResourceTable.Messages(209))
            _maskGradComboBox.Items.Add(ResourceTable.Messages(210))

            ' Both mask combos start at index 0 after the refill.
            _maskGradComboBox.SelectedIndex = 0

            _maskInvertCheckBox.Text = ResourceTable.Messages(361)

            _maskColor1Button.Text = ResourceTable.Messages(21)
            _maskColor2Button.Text = ResourceTable.Messages(21)

            ' The messages for _mask1RadioButton and _mask2RadioButton (351, 352) also caption
            ' _ellipseGroupBox and _roundGroupBox.
            _mask0RadioButton.Text = ResourceTable.Messages(350)
            _mask1RadioButton.Text = ResourceTable.Messages(351)
            _mask2RadioButton.Text = ResourceTable.Messages(352)
            _maskCircleRadioButton.Text = ResourceTable.Messages(353)
            _maskOvalRadioButton.Text = ResourceTable.Messages(354)

            _ellipseGroupBox.Text = ResourceTable.Messages(351)
            _roundGroupBox.Text = ResourceTable.Messages(352)
            _maskColor1Button.Text = ResourceTable.Messages(21)
            _maskColor2Button.Text = ResourceTable.Messages(21)

            _maskColorLabel.Text = ResourceTable.Messages(34) & ""

            Helpers.PlaceBeside(_maskColorComboBox, _maskColorLabel, 0, True)

            _maskRoundRadiusLabel.Text = ResourceTable.Messages(356) & ""
            Helpers.PlaceBeside(_maskRoundRadiusUpDown, _maskRoundRadiusLabel, 0, True)
            Helpers.PlaceBeside(_maskRoundRadiusPxLabel, _maskRoundRadiusUpDown, 0, True)

            ' The mask and border reverse check boxes share one tooltip, Messages(360).
            _toolTip.SetToolTip(_maskReverseColorCheckBox, ResourceTable.Messages(360))
            _toolTip.SetToolTip(_borderTransRevCheckBox, ResourceTable.Messages(360))

            ' maska_polomery runs after the round-radius chain is placed and before the
            ' transparency chain below.
            maska_polomery()

            _maskColorGroupBox.Text = ResourceTable.Messages(34)
            _maskTransGroupBox.Text = ResourceTable.Messages(154)

            Helpers.PlaceBeside(_maskTransUpDown, _maskTransHScrollBar, 0, True)
            Helpers.PlaceBeside(_maskTransProcLabel, _maskTransUpDown, 0, True)

            _maskRoundALabel.Text = ResourceTable.Messages(4) & ""
            Helpers.PlaceBeside(_maskRoundAUpDown, _maskRoundALabel, 0, True)
            ' This is the only call in the method with a nonzero third argument, 10; every other
            ' call passes 0.
            Helpers.PlaceBeside(_maskRoundProcComboBox, _maskRoundAUpDown, 10, True)

            _maskRoundBLabel.Text = ResourceTable.Messages(5) & ""
            Helpers.PlaceBeside(_maskRoundBUpDown, _maskRoundBLabel, 0, True)

            _maskPosGroupBox.Text = ResourceTable.Messages(357)

            _toolTip.SetToolTip(_maskPosCheckBox, ResourceTable.Messages(358))

            ' The pattern text box, the insert button and the spec link label form a chain of four
            ' starting at the pattern label.
            _fileNamePatternLabel.Text = ResourceTable.Messages(403) & ""
            Helpers.PlaceBeside(_fileNamePatternTextBox, _fileNamePatternLabel, 0, True)
            Helpers.PlaceBeside(_exportInsertButton, _fileNamePatternTextBox, 0, True)
            Helpers.PlaceBeside(_exportSpecLinkLabel, _exportInsertButton, 0, True)

            _exportShutCheckBox.Text = ResourceTable.Messages(407)

            _exportBgColorLabel.Text = ResourceTable.Messages(408) & ""
            ' The export color button is placed before its caption is set on the next line.
            Helpers.PlaceBeside(_exportColorButton, _exportBgColorLabel, 0, True)
            _exportColorButton.Text = ResourceTable.Messages(21)

            _exportFormatLabel.Text = ResourceTable.Messages(404) & ""
            Helpers.PlaceBeside(_exportExtensionComboBox, _exportFormatLabel, 0, True)

            _exportExportLabel.Text = ResourceTable.Messages(406) & ""

            ' Clearing keeps the combo's indexes aligned with the menu Tags assigned below: index
            ' 0 is the combined entry, and row i of ImageFormats is at index i + 1.
            _exportExtensionComboBox.Items.Clear()
            ' Item 0 is the combined entry listing every format, with Messages(405) between the
            ' GIF and WMF patterns. The per-format entries follow from index 1.
            _exportExtensionComboBox.Items.Add("  *.BMP; *.JPG; *.GIF; " & ResourceTable.Messages(405) & "; *.WMF")

            ' The drop-down is cleared before the combined entry is added. DirectCast throws
            ' InvalidCastException if Add returns something other than a ToolStripMenuItem, and
            ' that exception ends in the Catch block.
            _formatToolStripButton.DropDownItems.Clear()
            ' The combined menu item starts checked, and Tag 0 matches its position as item 0
            ' in _exportExtensionComboBox.
            Dim formatItem As ToolStripMenuItem = DirectCast(_formatToolStripButton.DropDownItems.Add("  *.BMP; *.JPG; *.GIF; " & ResourceTable.Messages(405) & "; *.WMF"), ToolStripMenuItem)
            formatItem.Checked = True
            ' The literal 0 is an Integer. In the loop, i + 1 also widens the Byte loop variable
            ' to Integer, so every Tag set here holds a boxed Integer.
            formatItem.Tag = 0
            AddHandler formatItem.Click, AddressOf OnFormatItemClicked
            ' Removing before adding leaves at most one Paint subscription. The custom paint
            ' handler is attached only when ActiveStyle is not empty.
            RemoveHandler formatItem.Paint, AddressOf PaintHandlers.PaintItem
            If AppConfig.ActiveStyle <> String.Empty Then AddHandler formatItem.Paint, AddressOf PaintHandlers.PaintItem
            ' The click handler is called once directly, with Nothing as its event arguments. The
            ' combined Tag-0 entry is therefore applied at load just as if the user had clicked
            ' it.
            OnFormatItemClicked(formatItem, Nothing)

            ' ImageFormats is read as a two-dimensional array: GetUpperBound(0) is the last row,
            ' and column 0 of each row supplies the display text.
            For i As Byte = 0 To ImageFormats.GetUpperBound(0)

                ' _exportExtensionComboBox and the context menu receive the rows in the same order as
                ' ImageFormats.
                _exportExtensionComboBox.Items.Add(ImageFormats(i, 0))

                ' DirectCast applies here in the same way as for the combined item above.
                formatItem = DirectCast(_formatContextMenu.Items.Add(ImageFormats(i, 0)), ToolStripMenuItem)

                ' Tag i + 1 matches the row's index in _exportExtensionComboBox, because item 0 there is the
                ' combined entry. Example: the first row, i = 0, gets Tag 1, which is its
                ' _exportExtensionComboBox index.
                formatItem.Tag = i + 1

                AddHandler formatItem.Click, AddressOf OnFormatItemClicked

                ' As with the combined item, any earlier PaintItem subscription is removed before
                ' one is added again when ActiveStyle is not empty.
                RemoveHandler formatItem.Paint, AddressOf PaintHandlers.PaintItem
                If AppConfig.ActiveStyle <> String.Empty Then AddHandler formatItem.Paint, AddressOf PaintHandlers.PaintItem

            Next


            ' _exportInsertButton's caption is set here, after the pattern chain that uses it as
            ' an anchor has already been placed.
            _exportInsertButton.Text = ResourceTable.Messages(314)
            ' This assignment overrides the horizontal position from the earlier PlaceBeside call
            ' against _exportInsertButton, so the link label now starts at the button's left edge.
            _exportSpecLinkLabel.Left = _exportInsertButton.Left
            _textInsertButton.Text = ResourceTable.Messages(314)

            ' Columns(0) to Columns(3) require at least four columns. With fewer, the exception
            ' ends in the Catch block and the menu captions below are not set.
            _imageListView.Columns(0).Text = ResourceTable.Messages(10010)
            _imageListView.Columns(1).Text = ResourceTable.Messages(10011)
            _imageListView.Columns(2).Text = ResourceTable.Messages(10012)
            _imageListView.Columns(3).Text = ResourceTable.Messages(10013)

            ' Menu captions come from the 2000 range and are grouped by menu: 2000s for program,
            ' 2050s for selection, 2100s for commands, 2150s for view and 2500s for help.
            _programMenuItem.Text = ResourceTable.Messages(2000)
            _programOptionsMenuItem.Text = ResourceTable.Messages(2001)
            _languageMenuItem.Text = ResourceTable.Messages(2003)
            _programEndMenuItem.Text = ResourceTable.Messages(2002)
            _programSampleMenuItem.Text = ResourceTable.Messages(2004)

            _programRecentMenuItem.Text = ResourceTable.Messages(2005)

            _selectMenuItem.Text = ResourceTable.Messages(2050)
            _selectAllFilesMenuItem.Text = ResourceTable.Messages(2051)
            _deselectAllMenuItem.Text = ResourceTable.Messages(2052)
            _selectInvertMenuItem.Text = ResourceTable.Messages(2053)

            _view1MenuItem.Text = ResourceTable.Messages(2153)
            _view2MenuItem.Text = ResourceTable.Messages(2154)
            _view3MenuItem.Text = ResourceTable.Messages(2155)
            _view4MenuItem.Text = ResourceTable.Messages(2156)
            _view5MenuItem.Text = ResourceTable.Messages(2157)

            _helpMenuItem.Text = ResourceTable.Messages(2500)
            _helpOnlineMenuItem.Text = ResourceTable.Messages(2501)
            _helpAboutMenuItem.Text = ResourceTable.Messages(2502)
            _helpUpdateMenuItem.Text = ResourceTable.Messages(2503)

            _commandMenuItem.Text = ResourceTable.Messages(2100)
            _fileOpenMenuItem.Text = ResourceTable.Messages(2101)
            _fileDeleteSelectionMenuItem.Text = ResourceTable.Messages(2104)
            _fileDeleteMenuItem.Text = ResourceTable.Messages(2103)
            _fileRenameMenuItem.Text = ResourceTable.Messages(2102)

            ' The file rotation menu items reuse Messages(10) and Messages(11), the same texts as
            ' _rotLeftToolStripButton and _rotRightToolStripButton.
            _fileRotateCcwMenuItem.Text = ResourceTable.Messages(10)
            _fileRotateCwMenuItem.Text = ResourceTable.Messages(11)

            _viewMenuItem.Text = ResourceTable.Messages(2150)
            _viewAllMenuItem.Text = ResourceTable.Messages(2151)
            _viewCustomMenuItem.Text = ResourceTable.Messages(2152)

            _projectLoadMenuItem.Text = ResourceTable.Messages(2201)
            _projectSaveAsMenuItem.Text = ResourceTable.Messages(2203)
            _projectSaveMenuItem.Text = ResourceTable.Messages(2202)
            _projectNewMenuItem.Text = ResourceTable.Messages(2204)
            _projectCloseMenuItem.Text = ResourceTable.Messages(2205)
            _fileMenuItem.Text = ResourceTable.Messages(2250)
            ' The command menu shares messages 1905, 1904 and 1901 with the start, stop and
            ' refresh toolbar buttons.
            _commandStartMenuItem.Text = ResourceTable.Messages(1905)
            _commandStopMenuItem.Text = ResourceTable.Messages(1904)
            _commandRefreshMenuItem.Text = ResourceTable.Messages(1901)
            _commandFoldersMenuItem.Text = ResourceTable.Messages(9807)
            _folderToolStripSplitButton.Text = ResourceTable.Messages(803)
            _localFolderToolStripButton.Text = ResourceTable.Messages(1902)
            _folderSelectionToolStripButton.Text = ResourceTable.Messages(1903)

            ' The path box gets its text as ToolTipText instead of Text, so the typed path is left
            ' unchanged.
            _pathToolStripTextBox.ToolTipText = ResourceTable.Messages(1909)
            _pathAddToolStripButton.Text = ResourceTable.Messages(1910)

            _locateToolStripButton.Text = ResourceTable.Messages(1911)

            _folderDocumentsMenuItem.Text = ResourceTable.Messages(800)

            _folderImagesMenuItem.Text = ResourceTable.Messages(801)

            ' NactiOblibeneSlozky runs last, still inside the Try block and still in the busy
            ' state, so any exception it throws is also reported through ShowError.
            NactiOblibeneSlozky()
            SetBusyState(False)

        Catch ex As Exception

            ' The busy state is cleared here too, so a failure part-way through does not leave the
            ' form busy. Captions assigned before the failing step keep their new texts, and later
            ' ones keep their old texts.
            SetBusyState(False)
            ResourceTable.ShowError()

        End Try


    End Sub

End Class
