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
            UndoButton.Text = ConfigValues.Entries(1905)

            SetRunState(True)

            HelpLink.Text = ConfigValues.Entries(163)
            LinkLabel01.Text = ConfigValues.Entries(163)

            MainMenu.Items(0).Text = ConfigValues.Entries(50)
            MainMenu.Items(1).Text = ConfigValues.Entries(51)
            MainMenu.Items(2).Text = ConfigValues.Entries(54)
            MainMenu.Items(3).Text = ConfigValues.Entries(53)
            MainMenu.Items(4).Text = ConfigValues.Entries(57)
            MainMenu.Items(5).Text = ConfigValues.Entries(55)
            MainMenu.Items(6).Text = ConfigValues.Entries(56)

            OpenButton.Text = ConfigValues.Entries(8)
            ResetButton.Text = ConfigValues.Entries(7)
            ResetButton1.Text = ConfigValues.Entries(19)
            ' Concatenating "" turns a Nothing entry into an empty string before it reaches
            ' Text.
            ResetButton2.Text = ConfigValues.Entries(10005) & ""

            LayoutButtons()

            ExposureGroup2.Text = ConfigValues.Entries(100) & ""

            ' The label text is set before the placement calls, so the controls are lined up
            ' against the label's new text.
            DetailLabel.Text = ConfigValues.Entries(4) & ""
            ' Each call lines the first control up against the second. A chain runs label,
            ' field, trailing label, and must keep that order so each anchor is already
            ' placed.
            Messages.PopulateFromTo(NumericUpDown01, DetailLabel, 0, True)
            Messages.PopulateFromTo(FooterLabel, NumericUpDown01, 0, True)

            HeaderLabel.Text = ConfigValues.Entries(5) & ""
            Messages.PopulateFromTo(NumericUpDown02, HeaderLabel, 0, True)
            Messages.PopulateFromTo(CaptionLabel, NumericUpDown02, 0, True)
            BrightnessLabel2.Text = ConfigValues.Entries(6) & ""
            HintTips.SetToolTip(GrayscaleRadio, ConfigValues.Entries(109))
            HintTips.SetToolTip(InvertRadio, ConfigValues.Entries(110))
            HintTips.SetToolTip(SepiaRadio, ConfigValues.Entries(111))

            ScaleLabel.Text = ConfigValues.Entries(151) & ""
            Messages.PopulateFromTo(PresetBox, ScaleLabel, 0, True)

            PresetLabel.Text = ConfigValues.Entries(152) & ""
            Messages.PopulateFromTo(StrengthPicker, PresetLabel, 0, True)
            Messages.PopulateFromTo(RotateButton, StrengthPicker, 0, True)

            RotateButton.Text = ConfigValues.Entries(34)

            HistogramTitle.Text = ConfigValues.Entries(154) & ""
            Messages.PopulateFromTo(PositionScroll, HistogramTitle, 0, True)
            Messages.PopulateFromTo(ContrastUpDown, PositionScroll, 0, True)
            Messages.PopulateFromTo(HistogramLabel, ContrastUpDown, 0, True)

            HintTips.SetToolTip(GrayscaleCheck, ConfigValues.Entries(155))
            HintTips.SetToolTip(MaskOption, ConfigValues.Entries(156))
            HintTips.SetToolTip(SepiaCheck, ConfigValues.Entries(157))

            SaveButton.Text = ConfigValues.Entries(164)
            ClearButton.Text = ConfigValues.Entries(165)
            ExposureGroup.Text = ConfigValues.Entries(162)
            ColorGroup.Text = ConfigValues.Entries(158)
            FilterGroup.Text = ConfigValues.Entries(160)

            BrightnessLabel.Text = ConfigValues.Entries(154)
            Messages.PopulateFromTo(SaturationUpDown, BrightnessScroll, 0, True)
            Messages.PopulateFromTo(StatusLabel1, SaturationUpDown, 0, True)
            ZoomLabel.Text = ConfigValues.Entries(159)

            SharpenCheck.Text = ConfigValues.Entries(35)
            PageSetupButton.Text = ConfigValues.Entries(34)

            CaptionHint.Text = ConfigValues.Entries(158) & ""
            Messages.PopulateFromTo(CaptionBox, CaptionHint, 0, True)

            SettingsGroup.Text = ConfigValues.Entries(153)

            StatusLabel.Text = ConfigValues.Entries(169) & ""
            Messages.PopulateFromTo(QualityUpDown, StatusLabel, 0, True)
            Messages.PopulateFromTo(ApplyButton, QualityUpDown, 0, True)

            ApplyButton.Text = ConfigValues.Entries(21)

            ZoomLabel2.Text = ConfigValues.Entries(316) & ""
            Messages.PopulateFromTo(ZoomLabel2, HeightUpDown, 0, False)

            PrintMenuItem1.Text = ConfigValues.Entries(1900)
            ToolStripButton1.Text = ConfigValues.Entries(1901)

            Label3.Text = ConfigValues.Entries(400) & ""


            ' Clearing first keeps a repeated call from adding the two choices again.
            ComboBox2.Items.Clear()
            ComboBox2.Items.Add(ConfigValues.Entries(401))
            ComboBox2.Items.Add(ConfigValues.Entries(402))

            ' SelectedIndex must be below the number of items just added, or an
            ' ArgumentOutOfRangeException goes to the Catch block.
            ComboBox2.SelectedIndex = 0

            Messages.PopulateFromTo(ComboBox2, Label3, 0, True)

            ToolButton04.Text = ConfigValues.Entries(10)
            ToolButton05.Text = ConfigValues.Entries(11)
            ToolButton06.Text = ConfigValues.Entries(12)
            ToolButton07.Text = ConfigValues.Entries(13)
            DropDownButton01.Text = ConfigValues.Entries(14)
            MenuItem03.Text = ConfigValues.Entries(1906)
            MenuItem04.Text = ConfigValues.Entries(1907)
            MenuItem05.Text = ConfigValues.Entries(1908)
            Button1.Text = ConfigValues.Entries(36)

            _textPresetLabel.Text = ConfigValues.Entries(161) & ""
            Messages.PopulateFromTo(InsertItemBox, _textPresetLabel, 0, True)
            Messages.PopulateFromTo(Button1, InsertItemBox, 0, True)

            PresetComboBox.Items.Clear()
            PresetComboBox.Items.Add(ConfigValues.Entries(32))
            PresetComboBox.Items.Add(ConfigValues.Entries(16))
            PresetComboBox.Items.Add(ConfigValues.Entries(17))
            PresetComboBox.Items.Add(ConfigValues.Entries(18))

            ' Index 3 selects the fourth and last of the four presets added above, which is
            ' Entries(18).
            PresetComboBox.SelectedIndex = 3
            Messages.PopulateFromTo(PresetComboBox, BrightnessLabel2, 0, True)

            Messages.PopulateFromTo(BrightnessNumeric, PresetComboBox, 0, True)

            Messages.PopulateFromTo(ContrastLabel, BrightnessNumeric, 0, True)

            OpenButton1.Text = ConfigValues.Entries(106)
            SaveButton1.Text = ConfigValues.Entries(107)
            ActionButton.Text = ConfigValues.Entries(108)
            GroupBox01.Text = ConfigValues.Entries(103) & ""
            GroupBox02.Text = ConfigValues.Entries(104) & ""

            ' The guard keeps Count - 1 from reaching -1. CUShort still throws
            ' OverflowException once Count - 1 exceeds 65535, and the Catch block handles it.
            ' Example: 12 items pass 11.
            If ResultsList.Items.Count > 0 Then
                TitleLabel.Text = FormatLookup.FormatCount(CUShort(ResultsList.Items.Count - 1), "")
            End If
            If ListView01.Items.Count > 0 Then
                Label02.Text = FormatLookup.FormatCount(CUShort(ListView01.Items.Count - 1), "")
            End If

            ToolGroup.Text = ConfigValues.Entries(34)

            ElapsedLabel.Text = ConfigValues.Entries(4) & ""
            Messages.PopulateFromTo(NumericUpDown1, ElapsedLabel, 0, True)
            Messages.PopulateFromTo(ExposureLabel, NumericUpDown1, 0, True)

            TintLabel.Text = ConfigValues.Entries(34) & ""
            Messages.PopulateFromTo(ComboBox4, TintLabel, 0, True)

            ComboBox4.Items.Clear()
            ComboBox4.Items.Add(ConfigValues.Entries(206))
            ComboBox4.Items.Add(ConfigValues.Entries(207))

            ComboBox4.SelectedIndex = 0

            GroupBox03.Text = ConfigValues.Entries(202)
            CropGroup.Text = ConfigValues.Entries(203)
            MirrorCheckBox.Text = ConfigValues.Entries(219)

            ComboBox5.Items.Clear()
            ComboBox5.Items.Add(ConfigValues.Entries(208))
            ComboBox5.Items.Add(ConfigValues.Entries(209))
            ComboBox5.Items.Add(ConfigValues.Entries(210))
            ComboBox5.SelectedIndex = 0

            Label6.Text = ConfigValues.Entries(211)
            Messages.PopulateFromTo(NumericUpDown2, Label6, 0, True)

            ApplyButton2.Text = ConfigValues.Entries(21)
            Button2.Text = ConfigValues.Entries(21)
            OpenButton2.Text = ConfigValues.Entries(21)
            SharpenButton.Text = ConfigValues.Entries(21)

            HistogramGroup.Text = ConfigValues.Entries(212)
            CurveGroup.Text = ConfigValues.Entries(213)

            HistogramLabel1.Text = ConfigValues.Entries(4) & ""
            CurveValueLabel.Text = ConfigValues.Entries(4) & ""
            SharpenLabel.Text = ConfigValues.Entries(34) & ""
            CurveLabel.Text = ConfigValues.Entries(34) & ""

            CheckBox2.Text = ConfigValues.Entries(218)


            UpdateRelatedControls(ComboBox4, ApplyButton2, Button2, ComboBox5, SharpenCheckBox)

            RadioButton4.Text = ConfigValues.Entries(250)
            RadioButton1.Text = ConfigValues.Entries(255)
            RadioButton3.Text = ConfigValues.Entries(252)
            RadioButton2.Text = ConfigValues.Entries(253)

            Label7.Text = ConfigValues.Entries(256) & ""
            Label9.Text = ConfigValues.Entries(257) & ""
            Label8.Text = ConfigValues.Entries(258) & ""

            ' The three scroll bars are lined up against one shared label, so they start at
            ' the same left edge.
            Dim LabelVybratEllipsa As Label

            ' Label7 is chosen when its text is at least as long as Label9's and Label8's.
            ' Otherwise the longer of Label9 and Label8 is chosen. Example: lengths 5, 8 and 3
            ' choose Label9.
            If Label7.Text.Length >= Label9.Text.Length AndAlso Label7.Text.Length >= Label8.Text.Length Then

                LabelVybratEllipsa = Label7

            ElseIf (Label9.Text.Length >= Label8.Text.Length) Then

                LabelVybratEllipsa = Label9

            Else

                LabelVybratEllipsa = Label8
            End If

            Messages.PopulateFromTo(HScrollBar3, LabelVybratEllipsa, 0, True)
            Messages.PopulateFromTo(HScrollBar2, LabelVybratEllipsa, 0, True)
            Messages.PopulateFromTo(HScrollBar01, LabelVybratEllipsa, 0, True)

            ' Each number box is placed after its scroll bar, because the scroll bar is the
            ' anchor it is lined up against.
            Messages.PopulateFromTo(NumericUpDown4, HScrollBar3, 0, True)
            Messages.PopulateFromTo(NumericUpDown3, HScrollBar2, 0, True)
            Messages.PopulateFromTo(NumericUpDown5, HScrollBar01, 0, True)

            Button3.Text = ConfigValues.Entries(44)

            Label11.Text = ConfigValues.Entries(300) & ""

            Messages.PopulateFromTo(TextBox3, Label11, 0, True)
            Messages.PopulateFromTo(Button3, TextBox3, 0, True)


            ApplyButton1.Text = ConfigValues.Entries(46)
            Messages.PopulateFromTo(ApplyButton1, Button3, 0, True)

            Label15.Text = ConfigValues.Entries(154) & ""
            Messages.PopulateFromTo(HScrollBar1, Label15, 0, True)
            Messages.PopulateFromTo(SharpnessUpDown, HScrollBar1, 0, True)
            Messages.PopulateFromTo(Label14, SharpnessUpDown, 0, True)

            Label13.Text = ConfigValues.Entries(301) & ""
            Messages.PopulateFromTo(NumericUpDown6, Label13, 0, True)
            Messages.PopulateFromTo(Label12, NumericUpDown6, 0, True)

            ResultGroup.Text = ConfigValues.Entries(302)
            ModeRadioC.Text = ConfigValues.Entries(303)
            ModeRadioB.Text = ConfigValues.Entries(304)
            ModeRadioA.Text = ConfigValues.Entries(305)

            PresetLabel1.Text = ConfigValues.Entries(306) & ""
            PresetCombo.Items.Clear()
            PresetCombo.Items.Add(ConfigValues.Entries(307))
            PresetCombo.Items.Add(ConfigValues.Entries(308))
            PresetCombo.SelectedIndex = 0

            ToolsGroup.Text = ConfigValues.Entries(150)

            RotateLabel.Text = ConfigValues.Entries(151) & ""
            FlipLabel.Text = ConfigValues.Entries(152) & ""
            RotateButton1.Text = ConfigValues.Entries(34)
            NoiseCheck.Text = ConfigValues.Entries(155)
            RedEyeCheck.Text = ConfigValues.Entries(156)
            EffectCheck.Text = ConfigValues.Entries(157)

            VignetteCheck.Text = ConfigValues.Entries(153)


            NameLabel.Text = ConfigValues.Entries(312) & ""

            HintTips.SetToolTip(NumericUpDown6, ConfigValues.Entries(215))
            ScaleRadioC.Text = ConfigValues.Entries(310)
            ScaleRadioB.Text = ConfigValues.Entries(311)
            ScaleRadioA.Text = ConfigValues.Entries(312)
            Button01.Text = ConfigValues.Entries(313)
            Button4.Text = ConfigValues.Entries(314)


            WidthLabel.Text = ConfigValues.Entries(316) & ""
            Messages.PopulateFromTo(WidthUpDown, WidthLabel, 0, True)
            Messages.PopulateFromTo(ProgressLabel, WidthUpDown, 0, True)

            HeightLabel.Text = ConfigValues.Entries(317) & ""
            Messages.PopulateFromTo(ContrastNumeric, HeightLabel, 0, True)
            Messages.PopulateFromTo(SaturationLabel, ContrastNumeric, 0, True)

            Label03.Text = ConfigValues.Entries(34) & ""
            Messages.PopulateFromTo(ComboBox03, Label03, 0, True)


            ' Cleared before adding so a repeated call does not duplicate the three choices.
            ' Item 0 here is Entries(359), followed by the same two entries ComboBox4 uses.
            ComboBox03.Items.Clear()
            ComboBox03.Items.Add(ConfigValues.Entries(359))
            ComboBox03.Items.Add(ConfigValues.Entries(206))
            ComboBox03.Items.Add(ConfigValues.Entries(207))

            ComboBox03.SelectedIndex = 0

            ComboBox02.Items.Clear()
            ComboBox02.Items.Add(ConfigValues.Entries(208))
            ComboBox02.Items.Add(ConfigValues.Entries(209))
            ComboBox02.Items.Add(ConfigValues.Entries(210))

            ComboBox02.SelectedIndex = 0

            CheckBox3.Text = ConfigValues.Entries(361)

            Button5.Text = ConfigValues.Entries(21)
            Button6.Text = ConfigValues.Entries(21)

            RadioButton5.Text = ConfigValues.Entries(350)
            RadioButton7.Text = ConfigValues.Entries(351)
            RadioButton6.Text = ConfigValues.Entries(352)
            RadioButton9.Text = ConfigValues.Entries(353)
            RadioButton8.Text = ConfigValues.Entries(354)

            GetGroupBox1.Text = ConfigValues.Entries(351)
            GroupBox2.Text = ConfigValues.Entries(352)
            Button5.Text = ConfigValues.Entries(21)
            Button6.Text = ConfigValues.Entries(21)

            Label03.Text = ConfigValues.Entries(34) & ""

            Messages.PopulateFromTo(ComboBox03, Label03, 0, True)

            Label04.Text = ConfigValues.Entries(356) & ""
            Messages.PopulateFromTo(NumericUpDown03, Label04, 0, True)
            Messages.PopulateFromTo(StatusLabel2, NumericUpDown03, 0, True)

            HintTips.SetToolTip(CheckBox4, ConfigValues.Entries(360))
            HintTips.SetToolTip(SharpenCheckBox, ConfigValues.Entries(360))

            maska_polomery()

            GroupBox3.Text = ConfigValues.Entries(34)
            OptionsGroup.Text = ConfigValues.Entries(154)

            Messages.PopulateFromTo(NumericUpDown04, HScrollBar4, 0, True)
            Messages.PopulateFromTo(Label05, NumericUpDown04, 0, True)

            Label07.Text = ConfigValues.Entries(4) & ""
            Messages.PopulateFromTo(NumericUpDown06, Label07, 0, True)
            Messages.PopulateFromTo(ComboBox05, NumericUpDown06, 10, True)

            Label06.Text = ConfigValues.Entries(5) & ""
            Messages.PopulateFromTo(NumericUpDown05, Label06, 0, True)

            GroupBox4.Text = ConfigValues.Entries(357)

            HintTips.SetToolTip(CheckBox5, ConfigValues.Entries(358))

            Label4.Text = ConfigValues.Entries(403) & ""
            Messages.PopulateFromTo(TextBox1, Label4, 0, True)
            Messages.PopulateFromTo(Button02, TextBox1, 0, True)
            Messages.PopulateFromTo(LinkLabel01, Button02, 0, True)

            CheckBox1.Text = ConfigValues.Entries(407)

            CaptionLabel1.Text = ConfigValues.Entries(408) & ""
            Messages.PopulateFromTo(ApplyButton02, CaptionLabel1, 0, True)
            ApplyButton02.Text = ConfigValues.Entries(21)

            Label5.Text = ConfigValues.Entries(404) & ""
            Messages.PopulateFromTo(ComboBox3, Label5, 0, True)

            Label01.Text = ConfigValues.Entries(406) & ""

            ComboBox3.Items.Clear()
            ' Item 0 is the combined entry listing every format, with Entries(405) between the
            ' GIF and WMF patterns. The per-format entries follow from index 1.
            ComboBox3.Items.Add("  *.BMP; *.JPG; *.GIF; " & ConfigValues.Entries(405) & "; *.WMF")

            ' Clearing the drop-down first keeps a repeated call from leaving a second
            ' combined item.
            FormatMenuItem.DropDownItems.Clear()
            ' The combined menu item starts checked, and Tag 0 matches its position as item 0
            ' in ComboBox3.
            Dim ItalicMenuItem As ToolStripMenuItem = DirectCast(FormatMenuItem.DropDownItems.Add("  *.BMP; *.JPG; *.GIF; " & ConfigValues.Entries(405) & "; *.WMF"), ToolStripMenuItem)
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

                ' ComboBox3 and the context menu receive the rows in the same order as
                ' ImageFormats.
                ComboBox3.Items.Add(ImageFormats(i, 0))

                ItalicMenuItem = DirectCast(ImageContextMenu.Items.Add(ImageFormats(i, 0)), ToolStripMenuItem)

                ' Tag i + 1 matches the row's index in ComboBox3, because item 0 there is the
                ' combined entry. Example: the first row, i = 0, gets Tag 1, which is its
                ' ComboBox3 index.
                ItalicMenuItem.Tag = i + 1

                AddHandler ItalicMenuItem.Click, AddressOf OnFavoriteItemClicked

                RemoveHandler ItalicMenuItem.Paint, AddressOf PaintHandlers.PaintMenuItem
                ' Same single-subscription rule as for the combined item above.
                If AppConfig.PaintOption <> String.Empty Then AddHandler ItalicMenuItem.Paint, AddressOf PaintHandlers.PaintMenuItem

            Next


            Button02.Text = ConfigValues.Entries(314)
            ' The link's left edge is set to the button's left edge after the button has
            ' received its text.
            LinkLabel01.Left = Button02.Left
            Button03.Text = ConfigValues.Entries(314)

            ListView01.Columns(0).Text = ConfigValues.Entries(10010)
            ListView01.Columns(1).Text = ConfigValues.Entries(10011)
            ListView01.Columns(2).Text = ConfigValues.Entries(10012)
            ListView01.Columns(3).Text = ConfigValues.Entries(10013)

            ExitMenuItem.Text = ConfigValues.Entries(2000)
            ToolStripMenuItem5.Text = ConfigValues.Entries(2001)
            SaveMenuItem02.Text = ConfigValues.Entries(2003)
            ToolStripMenuItem6.Text = ConfigValues.Entries(2002)
            ExportMenuItem.Text = ConfigValues.Entries(2004)

            PrintMenuItem.Text = ConfigValues.Entries(2005)

            ToolStripMenuItem1.Text = ConfigValues.Entries(2050)
            ToolStripMenuItem2.Text = ConfigValues.Entries(2051)
            ToolStripMenuItem3.Text = ConfigValues.Entries(2052)
            ToolStripMenuItem4.Text = ConfigValues.Entries(2053)

            UndoMenuItem.Text = ConfigValues.Entries(2153)
            RedoMenuItem.Text = ConfigValues.Entries(2154)
            CutMenuItem.Text = ConfigValues.Entries(2155)
            CopyMenuItem.Text = ConfigValues.Entries(2156)
            PasteMenuItem.Text = ConfigValues.Entries(2157)

            FileMenu.Text = ConfigValues.Entries(2500)
            OpenMenuItem2.Text = ConfigValues.Entries(2501)
            FilterMenuItem.Text = ConfigValues.Entries(2502)
            ToolStripMenuItem04.Text = ConfigValues.Entries(2503)

            ToolStripMenuItem7.Text = ConfigValues.Entries(2100)
            ToolStripMenuItem13.Text = ConfigValues.Entries(2101)
            MenuItem02.Text = ConfigValues.Entries(2104)
            ToolStripMenuItem11.Text = ConfigValues.Entries(2103)
            ToolStripMenuItem12.Text = ConfigValues.Entries(2102)

            ToolStripMenuItem14.Text = ConfigValues.Entries(10)
            ToolStripMenuItem15.Text = ConfigValues.Entries(11)

            ToolStripMenuItem8.Text = ConfigValues.Entries(2150)
            ToolStripMenuItem9.Text = ConfigValues.Entries(2151)
            ToolStripMenuItem10.Text = ConfigValues.Entries(2152)

            ToolStripMenuItem02.Text = ConfigValues.Entries(2201)
            ToolStripMenuItem03.Text = ConfigValues.Entries(2203)
            ToolStripMenuItem01.Text = ConfigValues.Entries(2202)
            OpenMenuItem.Text = ConfigValues.Entries(2204)
            SaveMenuItem.Text = ConfigValues.Entries(2205)
            FileMenuItem.Text = ConfigValues.Entries(2250)
            ExitMenuItem1.Text = ConfigValues.Entries(1905)
            SaveMenuItem1.Text = ConfigValues.Entries(1904)
            AboutMenuItem.Text = ConfigValues.Entries(1901)
            RotateMenuItem.Text = ConfigValues.Entries(9807)
            ExportSplitButton.Text = ConfigValues.Entries(803)
            ToolButton01.Text = ConfigValues.Entries(1902)
            ToolButton02.Text = ConfigValues.Entries(1903)

            TextBox01.ToolTipText = ConfigValues.Entries(1909)
            ToolButton03.Text = ConfigValues.Entries(1910)

            ToolStripButton01.Text = ConfigValues.Entries(1911)

            ExportMenuItem1.Text = ConfigValues.Entries(800)

            MenuItem01.Text = ConfigValues.Entries(801)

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
