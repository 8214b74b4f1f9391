' Runs part of the main form: a drive drop-down that loads listings, project open and save
' commands, startup settings, and the live mask preview with its controls. RefreshDriveMenu(True)
' builds the drive menu, and volume names are added the first time it opens. A clicked item stores
' its root in the split button's Tag, so a later button click can reload the same drive. Each mask
' control handler calls _mask_prev, which renders into a fresh bitmap through PaintMaskedImage and
' ComputeMaskOffset. Those use _zoomFactor and _zoomMode, which UpdateScaleFactor sets from the
' output size controls and PaintMaskedImage reads on each redraw.
Imports System.IO
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' With rebuild True the menu is emptied and refilled with one item per drive, using the root
    ''' path as both Text and Tag. With False the existing items only get their captions refreshed,
    ''' and _drivesLoaded is set. A rebuild does not touch _drivesLoaded or read volume labels; that
    ''' waits for a later call with False. SetBusyState(True) is undone on both the normal and the
    ''' exception path, so an error does not leave the form busy, but items added before the error
    ''' stay in the menu.
    ''' </summary>
    Private Sub RefreshDriveMenu(ByVal rebuild As Boolean)
        Dim volumeText As String, item As ToolStripItem
        Try
            SetBusyState(True)
            volumeText = String.Empty
            If rebuild Then
                _hddToolStripSplitButton.DropDownItems.Clear()
                For Each drive As IO.DriveInfo In IO.DriveInfo.GetDrives
                    item = _hddToolStripSplitButton.DropDownItems.Add(drive.Name)
                    item.Tag = drive.Name
                    ' Only the first fixed drive found while _defaultDrive is still empty becomes
                    ' the default; a value already set survives later rebuilds.
                    If _defaultDrive = String.Empty And drive.DriveType = DriveType.Fixed Then
                        _defaultDrive = drive.Name
                    End If

                    If rebuild = True Then
                        ' Drive types not listed here, such as RAM or unknown drives, get no
                        ' image.
                        Select Case drive.DriveType
                            Case DriveType.CDRom
                                item.Image = My.Resources.disk_medium
                            Case DriveType.Fixed
                                item.Image = My.Resources.disk_small
                            Case DriveType.Network
                                item.Image = My.Resources.plocha_network
                            Case DriveType.Removable
                                item.Image = My.Resources.plocha_floppy
                        End Select
                        AddHandler item.Click, AddressOf OnDriveItemClick
                        ' The Paint hook to PaintHandlers.PaintItem is attached only while
                        ' AppConfig.ActiveStyle is non-empty; removing it first means it is never
                        ' attached twice.
                        RemoveHandler item.Paint, AddressOf PaintHandlers.PaintItem
                        If AppConfig.ActiveStyle <> String.Empty Then
                            AddHandler item.Paint, AddressOf PaintHandlers.PaintItem
                        End If
                    End If
                Next
            End If
            If rebuild = False Then
                For index As Int16 = 0 To _hddToolStripSplitButton.DropDownItems.Count - 1
                    ' Each item's Tag is the drive root stored during the rebuild, so the
                    ' DriveInfo is recreated from it here.
                    Dim info As New DriveInfo(_hddToolStripSplitButton.DropDownItems(index).Tag)
                    If info.IsReady Then
                        ' A ready drive with a label gets the root, Messages(1018), the label and
                        ' Messages(19) as its caption. A drive that is not ready or has no label
                        ' shows only its root.
                        If info.VolumeLabel <> String.Empty Then volumeText = ResourceTable.Messages(1018) & info.VolumeLabel & ResourceTable.Messages(19) Else volumeText = String.Empty
                    Else
                        volumeText = String.Empty
                    End If
                    _hddToolStripSplitButton.DropDownItems(index).Text = info.Name & volumeText
                Next
                ' Marks the labels as read so later drop-down openings skip this loop.
                _drivesLoaded = True
            End If
            SetBusyState(False)
        Catch ex As Exception
            SetBusyState(False)
            MessageBox.Show(ResourceTable.Messages(1020), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    Private Sub OnDriveItemClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The sender is a drive item built in RefreshDriveMenu, whose Tag holds the drive root.
        Dim item As ToolStripItem = sender
        ' Stops the thumbnail timer outright, unlike ReloadCurrentDrive, which pauses and resumes
        ' it.
        _thumbTimer.Enabled = False
        _hddToolStripSplitButton.Text = item.Tag
        ' The root is copied into the split button's Tag so ReloadCurrentDrive can reload the same
        ' drive later.
        _hddToolStripSplitButton.Tag = item.Tag
        ' Pending messages are processed so the button shows the new root before the listing load
        ' starts.
        Application.DoEvents()
        Nacti(item.Tag, ListingMode.None)
    End Sub
    Private Sub ReloadCurrentDrive(ByVal sender As Object, ByVal e As System.EventArgs) Handles _hddToolStripSplitButton.ButtonClick
        ' Nothing happens until a drive has been chosen and OnDriveItemClick has stored its root
        ' in the Tag.
        If _hddToolStripSplitButton.Tag <> String.Empty Then
            ' SetThumbnailsPaused is called around the load only when the timer was running at entry.
            Dim wasRunning As Boolean = _thumbTimer.Enabled
            If wasRunning = True Then SetThumbnailsPaused(True)
            Nacti(_hddToolStripSplitButton.Tag, ListingMode.None)
            If wasRunning = True Then SetThumbnailsPaused(False)
        End If
    End Sub
    Private Sub AdjustPanelWidth(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The path label gets whatever width the other three status items and a 20 px margin
        ' leave. For example, a client width of 800 with items of 100, 80 and 120 gives 480.
        Me._pathStatusLabel.Width = Me.ClientSize.Width - 20 - (Me._statusTextLabel.Width + Me._fileCountStatusLabel.Width + Me._progressBar.Width)
        ' Resize can fire before the window exists, so the layout refresh waits until the form has
        ' been created.
        If Me.Created Then PaintHandlers.RefreshLayout(Me)
    End Sub
    Private Sub ShowLocalFolderPanel(ByVal sender As Object, ByVal e As System.EventArgs)
        _slozka_mistni_vlastni(True)
    End Sub
    Private Sub ShowContextMenuBelowButton(ByVal sender As Object, ByVal e As System.EventArgs) Handles _addCharButton.Click
        ' The point is in button coordinates, so the menu opens with its top-left corner at the
        ' button's bottom-left corner.
        Me._specContextMenu.Show(Me._addCharButton, New Point(0, Me._addCharButton.Height))
    End Sub
    Private Sub InsertToolItemText(ByVal sender As Object, ByVal e As System.EventArgs) Handles _specItem1MenuItem.Click, _specItem2MenuItem.Click, _specItem3MenuItem.Click, _specItem4MenuItem.Click
        ' The four menu items share this handler; each one inserts its own caption.
        Dim item As ToolStripItem = sender
        TextBox_Insert(Me._markTextValueBox, item.Text)
    End Sub
    Private Sub OpenInsertDialog(ByVal sender As Object, ByVal e As System.EventArgs) Handles _textInsertButton.Click, _addSpecButton.Click, _exportInsertButton.Click
        ' The dialog is shown modally before the target box is picked, and it is disposed on both
        ' the OK and the cancel path.
        Dim dialog As New ExportOptionsForm
        dialog.ShowDialog()
        Dim clicked As Button
        clicked = sender

        Dim target As TextBox
        ' The target box is chosen from the sender's name; any sender other than these two buttons
        ' writes into _textValueBox.
        If clicked.Name = "Button37" Then
            target = Me._fileNamePatternTextBox
        ElseIf clicked.Name = "Button34" Then
            target = Me._markTextValueBox
        Else
            target = Me._textValueBox
        End If

        If dialog.DialogResult = DialogResult.OK Then
            If dialog.DetailsList.SelectedItems.Count > 0 Then
                Dim insertText As String
                ' Only the first column of the first selected row is inserted.
                insertText = dialog.DetailsList.SelectedItems(0).SubItems(0).Text
                ' The caret must be inside the text, not at its end, so the one-character
                ' Substring below stays in range. With the caret at the end, the text is inserted
                ' unchanged.
                If target.SelectionStart >= 0 And target.SelectionStart < target.Text.Length Then
                    Dim openPos As Int16, closePos As Int16
                    openPos = target.Text.IndexOf(ResourceTable.Messages(24), 0)
                    ' The closing search starts at the caret, while the opening search runs from
                    ' the start of the text.
                    closePos = target.Text.IndexOf(ResourceTable.Messages(1065), target.SelectionStart)
                    ' When these conditions hold and the caret is not on a Messages(24), both
                    ' Messages(24) and Messages(1065) are removed from the text before it is
                    ' inserted.
                    If closePos <> -1 And (openPos <> -1 Or openPos < closePos) Then
                        If target.Text.Substring(target.SelectionStart, 1) <> ResourceTable.Messages(24) Then insertText = insertText.Replace(ResourceTable.Messages(24), String.Empty).Replace(ResourceTable.Messages(1065), String.Empty)
                    End If
                End If
                TextBox_Insert(target, insertText)
            End If
            dialog.Dispose()
        Else
            dialog.Dispose()
        End If
    End Sub
    Private Sub RefreshDriveLabelsIfNeeded(ByVal sender As Object, ByVal e As System.EventArgs) Handles _hddToolStripSplitButton.DropDownOpening
        ' Volume labels are read only while _drivesLoaded is False; once RefreshDriveMenu(False)
        ' sets it, later openings reuse the captions.
        If _drivesLoaded = False Then RefreshDriveMenu(False)
    End Sub
    Private Sub OnProjectOpenClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _projectLoadMenuItem.Click
        ' The filter is Messages(2200) with any "..." removed, followed by Messages(1155).
        _openFileDialog.Filter = ResourceTable.Messages(2200).ToString.Replace("...", String.Empty) & ResourceTable.Messages(1155)
        If _openFileDialog.ShowDialog = DialogResult.OK Then
            ' CurrentFilePath is assigned before LoadProject runs; LoadProject itself receives an
            ' empty string.
            ProjectStorage.CurrentFilePath = _openFileDialog.FileName
            ProjectStorage.LoadProject(String.Empty)
        End If
    End Sub
    Private Sub OnProjectSaveAsClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _projectSaveAsMenuItem.Click
        ' Save As passes an empty path, whereas Save passes CurrentFilePath. The Save and Close
        ' items are enabled afterwards whatever the outcome.
        ProjectStorage.SaveProject(String.Empty)
        _projectCloseMenuItem.Enabled = True
        _projectSaveMenuItem.Enabled = True
        ' The window title is updated only when a path is now set.
        If ProjectStorage.CurrentFilePath <> String.Empty Then ProjectStorage.UpdateWindowTitle()
    End Sub
    Private Sub OnProjectSaveClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _projectSaveMenuItem.Click
        ProjectStorage.SaveProject(ProjectStorage.CurrentFilePath)
    End Sub
    Private Sub OnLocateOutputFolderClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _locateToolStripButton.Click
        Me._folderBrowserDialog.ShowNewFolderButton = True
        Me._folderBrowserDialog.Description = ResourceTable.Messages(513)
        If Me._pathToolStripTextBox.Text <> String.Empty Then
            ' The dialog's current path is kept so it can be restored if the text box holds a path
            ' the dialog rejects.
            Dim previousPath As String = Me._folderBrowserDialog.SelectedPath
            Try
                Me._folderBrowserDialog.SelectedPath = _pathToolStripTextBox.Text
            Catch ex As Exception
                Me._folderBrowserDialog.SelectedPath = previousPath
            End Try
        End If


        ' Only OK writes the path back; cancelling leaves the text box as it was.
        If _folderBrowserDialog.ShowDialog = DialogResult.OK Then _pathToolStripTextBox.Text = _folderBrowserDialog.SelectedPath
    End Sub
    Private Sub LoadSettings()
        AppConfig.PreviewQuality = Config.ReadSetting(ResourceTable.Messages(1146), True)
        AppConfig.LanguageName = Config.ReadSetting(ResourceTable.Messages(1153), ResourceTable.Messages(49))

        AppConfig.ShowPreviewDimensions = Config.ReadSetting(ResourceTable.Messages(1154), True)
        AppConfig.ShowStyleImage = Config.ReadSetting(ResourceTable.Messages(1099), True)

        Dim found As Boolean = False
        ' The stored level is read twice: once to check that it is numeric, so the Int16
        ' conversion cannot fail on text, and once for the value itself.
        If IsNumeric(Config.ReadSetting(ResourceTable.Messages(1105), 1)) = True Then
            Dim level As Int16 = Config.ReadSetting(ResourceTable.Messages(1105), 1)
            ' Only levels 1 to 5 are applied. Anything else, such as 7 or a non-numeric string,
            ' leaves found False and ends in ApplyLevel(1).
            If level >= 1 And level <= 5 Then
                found = True
                Config.ApplyLevel(level)
            End If
        End If
        If found = False Then Config.ApplyLevel(1)

        ' The language was read with Messages(49) as its default, and it falls back to that same
        ' default if Config.IsValidFolderName rejects it.
        If Config.IsValidFolderName(AppConfig.LanguageName) = False Then AppConfig.LanguageName = ResourceTable.Messages(49)
    End Sub
    Private Sub OnBorderInOutChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _borderInOutComboBox.SelectedIndexChanged
        ' _borderStretchCheckBox is only available in the first mode.
        If Me._borderInOutComboBox.SelectedIndex = 0 Then
            Me._borderStretchCheckBox.Enabled = True
        Else
            Me._borderStretchCheckBox.Enabled = False
        End If
        RefreshBorderPreview()
    End Sub
    Private Sub RefreshControlStates(ByVal sender As Object, ByVal e As System.EventArgs)
        RefreshBorderPreview()
    End Sub
    Private Sub HandleExtraButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Helpers.ShowInfo()
    End Sub
    Private Sub OnEffectChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _effects1RadioButton.CheckedChanged, _effects2RadioButton.CheckedChanged, _effects3RadioButton.CheckedChanged, _effects4RadioButton.CheckedChanged
        Dim radio As RadioButton
        radio = sender
        ' Each radio's Tag holds its EffectType; the value is kept in pouzity_efekt and passed to
        ' ProjectStorage.SetEffectButtons.
        pouzity_efekt = radio.Tag
        ProjectStorage.SetEffectButtons(pouzity_efekt)
        ' The six RGB inputs are enabled only for EffectType.RGB, and then RenderPreview redraws
        ' with the new effect.
        If pouzity_efekt = EffectType.RGB Then
            Me._effectsRUpDown.Enabled = True
            Me._effectsGUpDown.Enabled = True
            Me._effectsBUpDown.Enabled = True
            Me._effectsRHScrollBar.Enabled = True
            Me._effectsGHScrollBar.Enabled = True
            Me._effectsBHScrollBar.Enabled = True
        Else
            Me._effectsRUpDown.Enabled = False
            Me._effectsGUpDown.Enabled = False
            Me._effectsBUpDown.Enabled = False
            Me._effectsRHScrollBar.Enabled = False
            Me._effectsGHScrollBar.Enabled = False
            Me._effectsBHScrollBar.Enabled = False
        End If
        RenderPreview()
    End Sub
    Private Sub OnMaskTypeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _mask0RadioButton.CheckedChanged, _mask1RadioButton.CheckedChanged, _mask2RadioButton.CheckedChanged
        Dim radio As RadioButton
        radio = sender
        ' Each radio's Tag carries the mask type, converted to Short for
        ' ProjectStorage.SetMaskType.
        ProjectStorage.SetMaskType(CShort(radio.Tag))
    End Sub
    Private Sub OnMaskShapeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _maskCircleRadioButton.CheckedChanged, _maskOvalRadioButton.CheckedChanged
        Dim radio As RadioButton = sender
        ' The shape follows the same pattern: the Tag is converted to Short for
        ' ProjectStorage.SetMaskMode.
        ProjectStorage.SetMaskMode(CShort(radio.Tag))
    End Sub
    Public Sub _mask_prev()
        Dim preview As Bitmap
        ' Nothing is drawn until the form is created and the preview box holds an image; the new
        ' bitmap matches that image's size.
        If Me.Created Then
            If Me._previewPictureBox.Image Is Nothing = False Then
                preview = New Bitmap(Me._previewPictureBox.Image.Width, Me._previewPictureBox.Image.Height)
                Dim gfx As Graphics = Graphics.FromImage(preview)
                Dim shown As Image = Me._maskPictureBox.BackgroundImage
                ' BackgroundColor fills the whole bitmap before the masked image is painted over
                ' it.
                gfx.Clear(BackgroundColor)
                If Me._maskColorComboBox.SelectedIndex = 0 Then
                    Me._maskTransGroupBox.Enabled = False
                    ' Setting the value raises OnMaskTransparencyChanged, which calls _mask_prev
                    ' again if the value actually changed. That nested call finds the value
                    ' already 0 and goes no deeper.
                    Me._maskTransUpDown.Value = 0
                Else
                    Me._maskTransGroupBox.Enabled = True
                End If

                ' With no list item selected, the mask box keeps its current background.
                If Me._imageListView.SelectedItems.Count > 0 Then
                    If Me._previewPictureBox.Image Is Nothing = False And (_currentState.RightEdges(0) > 0 And _currentState.RightEdges(1) > 0) Then
                        ' The preview image's size is passed as both draw size and canvas size,
                        ' with resized True and _currentState.LeftEdges as the crop size.
                        PaintMaskedImage(gfx, Me._previewPictureBox.Image, New Integer() {Me._previewPictureBox.Image.Width, Me._previewPictureBox.Image.Height}, New Integer() {Me._previewPictureBox.Image.Width, Me._previewPictureBox.Image.Height}, True, _currentState.LeftEdges)
                        Me._maskPictureBox.BackgroundImage = preview
                    Else
                        ' Without positive output dimensions in _currentState.RightEdges, the mask
                        ' box is cleared.
                        Me._maskPictureBox.BackgroundImage = Nothing
                    End If
                End If
                gfx.Dispose()
                ' The preview is released when it is not shown, and the picture it replaced when
                ' it is.
                If Me._maskPictureBox.BackgroundImage IsNot preview Then preview.Dispose()
                If shown IsNot Nothing AndAlso shown IsNot Me._maskPictureBox.BackgroundImage Then shown.Dispose()
            End If

        End If
    End Sub
    ''' <summary>
    ''' Builds the mask shape as a GraphicsPath. In colour mode 0 it clips the image to that shape;
    ''' in modes 1 and 2 it draws the image and lays a solid or gradient layer inside or outside the
    ''' shape. The layer, its Graphics and the path are disposed on both return paths.
    ''' </summary>
    Private Sub PaintMaskedImage(ByRef target As Graphics, ByVal source As Bitmap, ByVal drawSize As Integer(), ByVal canvasSize As Integer(), ByVal resized As Boolean, ByVal cropSize As Integer())
        Dim maskX As Single, maskY As Single, maskWidth As Single, maskHeight As Single 'drobne
        ' The layer starts fully transparent, so only the clipped fill shows when it is drawn over
        ' the image.
        Dim layer As Bitmap = New Bitmap(canvasSize(0), canvasSize(1))
        Dim layerGraphics As Graphics
        layerGraphics = Graphics.FromImage(layer)
        Dim gpat As System.Drawing.Drawing2D.GraphicsPath = New System.Drawing.Drawing2D.GraphicsPath
        Dim fillArea As System.Drawing.Rectangle
        layerGraphics.Clear(Color.Transparent)

        Dim previewScale As Single = 1
        If resized = True Then
            Dim outputWidth As Single
            If _zoomMode = ZoomMode.Percent Then
                ' In percent mode the output width is RightEdges(0) * factor / 100; in pixel mode
                ' it is RightEdges(0) / factor. For example, 2000 at 50 percent and 2000 with
                ' factor 2 both give 1000.
                outputWidth = _currentState.RightEdges(0) * _zoomFactor / 100
            Else
                outputWidth = _currentState.RightEdges(0) / _zoomFactor
            End If
            ' previewScale is how many preview pixels stand for 100 output pixels. For example,
            ' output 1000 wide shown 500 wide gives previewScale 50, so a 200 px mask becomes 100 px.
            previewScale = (_currentState.LeftEdges(0) * 100) / outputWidth 'reseni crop a neorizovani obrazek
        Else
            ' Without resizing, sizes are used as given: the crop becomes the draw size, and a
            ' scale of 100 leaves pixel values unchanged.
            cropSize = drawSize 'reseni noresize
            previewScale = 100 'reseni noresize
        End If

        ' The fill covers the whole canvas unless a resized shape narrows it to the centred crop
        ' below.
        fillArea = New System.Drawing.Rectangle(0, 0, canvasSize(0), canvasSize(1))
        If pouzita_maska = _maska.oval Then
            maskWidth = Me._maskRadius1UpDown.Value
            maskHeight = Me._maskRadius2UpDown.Value
            ' Index 0 means pixel values scaled by previewScale. Any other index means a percentage
            ' of the crop, so 25 on an 800 wide crop gives 200.
            If Me._maskProcComboBox.SelectedIndex = 0 Then
                maskWidth = (maskWidth * previewScale) / 100
                maskHeight = (maskHeight * previewScale) / 100
            Else
                maskWidth = cropSize(0) * (maskWidth / 100)
                maskHeight = cropSize(1) * (maskHeight / 100)
            End If

        ElseIf pouzita_maska = _maska.round Then
            maskWidth = Me._maskRoundAUpDown.Value
            maskHeight = Me._maskRoundBUpDown.Value
            If Me._maskRoundProcComboBox.SelectedIndex = 0 Then
                maskWidth = (maskWidth * previewScale) / 100
                maskHeight = (maskHeight * previewScale) / 100
            Else
                maskWidth = cropSize(0) * (maskWidth / 100)
                maskHeight = cropSize(1) * (maskHeight / 100)
            End If

        End If


        Select Case pouzita_maska
            Case _maska.oval

                ' With the height control hidden, the oval is a circle of width maskWidth.
                If Me._maskRadius2UpDown.Visible = False Then maskHeight = maskWidth
                ' The offset is computed only after the final width and height are known.
                ComputeMaskOffset(maskX, maskY, cropSize, canvasSize, maskWidth, maskHeight, previewScale)
                gpat.AddEllipse(New System.Drawing.Rectangle(maskX, maskY, maskWidth, maskHeight))

                ' When resized, the fill is limited to the crop, centred in the canvas. A 600x400
                ' canvas and a 500x300 crop give a 500x300 rectangle at 50,50.
                If resized = True Then fillArea = New Rectangle(((canvasSize(0) - cropSize(0)) / 2), (canvasSize(1) - cropSize(1)) / 2, cropSize(0), cropSize(1))
            Case _maska.round
                Dim bodyHeight As Single, radius As Single, cornerSize As Single
                If Me._maskRoundProcComboBox.SelectedIndex = 0 Then
                    ' The corner radius uses the same unit choice as the round mask's width and
                    ' height.
                    radius = (Me._maskRoundRadiusUpDown.Value * previewScale) / 100
                Else
                    radius = cropSize(0) * (Me._maskRoundRadiusUpDown.Value / 100)
                End If
                cornerSize = radius / 2
                ' The body height is maskHeight minus cornerSize, and the strips added above and below
                ' are cornerSize/2 each, so the total is maskHeight again. For example, maskHeight 100
                ' and radius 40 give cornerSize 20, a body of 80 and two strips of 10.
                bodyHeight = maskHeight - cornerSize
                ' The body is centred using bodyHeight, not maskHeight; because the strips are the same
                ' on both sides, the whole shape stays centred.
                ComputeMaskOffset(maskX, maskY, cropSize, canvasSize, maskWidth, bodyHeight, previewScale)
                ' Winding fill merges the overlapping rectangles and pies into one area; with
                ' alternate fill the overlaps would become holes.
                gpat.FillMode = Drawing2D.FillMode.Winding


                'nahore
                gpat.AddRectangle(New System.Drawing.RectangleF(maskX, maskY, maskWidth, bodyHeight))
                ' The strips start cornerSize/2 in from each side and are cornerSize narrower than the
                ' body, so they run between the centres of the corner pies, which are cornerSize wide.
                gpat.AddRectangle(New System.Drawing.RectangleF(maskX + (cornerSize / 2), maskY - (cornerSize / 2), maskWidth - (radius / 2), cornerSize / 2))
                gpat.AddRectangle(New System.Drawing.RectangleF(maskX + (cornerSize / 2), maskY + bodyHeight, maskWidth - (radius / 2), cornerSize / 2))
                ' Each pie is a quarter circle of diameter cornerSize, centred on the top or
                ' bottom edge of the body, cornerSize/2 in from the side. Start angles of 180,
                ' 270, 90 and 0 give the top-left, top-right, bottom-left and bottom-right
                ' corners.
                gpat.AddPie(maskX, maskY - (cornerSize / 2), cornerSize, cornerSize, 180, 90)
                gpat.AddPie(maskX + maskWidth - (cornerSize), maskY - (cornerSize / 2), cornerSize, cornerSize, 270, 90)
                gpat.AddPie(maskX, maskY + bodyHeight - (cornerSize / 2), cornerSize, cornerSize, 90, 90)
                gpat.AddPie(maskX + maskWidth - (cornerSize), maskY + bodyHeight - (cornerSize / 2), cornerSize, cornerSize, 0, 90)

                If resized = True Then fillArea = New Rectangle(((canvasSize(0) - cropSize(0)) / 2), (canvasSize(1) - cropSize(1)) / 2, cropSize(0), cropSize(1))
            Case _maska._nic
                ' With no mask, the resources are released here and the routine exits early, so
                ' the disposal at the end does not run a second time.
                layerGraphics.Dispose() : gpat.Dispose() : layer.Dispose()
                If resized = False Then
                    DrawSourceImage(Nothing, drawSize, target, source, False, False)
                    Exit Sub
                End If
                ' Resized drawing goes through DrawEffectImage with EffectDrawMode.stred, the same
                ' call the masked cases use.
                DrawEffectImage(target, source, drawSize, 0, 0, drawSize(0), drawSize(1), EffectDrawMode.stred)
                Exit Sub
        End Select
        Select Case Me._maskColorComboBox.SelectedIndex
            Case 0
                If Me._maskInvertCheckBox.Checked = True Then 'oriznuty je vnitek

                    ' Mode 0 clips the target itself. The clip stays set after return, and
                    ' _mask_prev disposes that Graphics right afterwards.
                    target.SetClip(gpat, Drawing2D.CombineMode.Exclude)
                Else ' oriznuty je okoli
                    target.SetClip(gpat, Drawing2D.CombineMode.Intersect)
                End If
                If resized = False Then
                    DrawSourceImage(Nothing, drawSize, target, source, False, False)
                Else
                    DrawEffectImage(target, source, drawSize, 0, 0, drawSize(0), drawSize(1), EffectDrawMode.stred)
                End If

            Case 1
                ' Modes 1 and 2 draw the image unclipped first and then paint the coloured layer
                ' over it.
                If resized = False Then
                    DrawSourceImage(Nothing, drawSize, target, source, False, False)
                Else
                    DrawEffectImage(target, source, drawSize, 0, 0, drawSize(0), drawSize(1), EffectDrawMode.stred)
                End If

                ' When checked, everything outside the shape is coloured; when unchecked, only the
                ' inside is.
                If Me._maskInvertCheckBox.Checked = True Then
                    layerGraphics.SetClip(gpat, Drawing2D.CombineMode.Exclude)
                Else
                    layerGraphics.SetClip(gpat, Drawing2D.CombineMode.Intersect)
                End If
                ' Alpha is 255 minus the transparency scroll value, so 0 gives an opaque fill and
                ' 255 an invisible one.
                Dim fillBrush As New SolidBrush(Color.FromArgb(255 - Me._maskTransHScrollBar.Value, Me._maskColor1Button.BackColor))
                layerGraphics.FillRectangle(fillBrush, fillArea)
                fillBrush.Dispose()
                ' The canvas-sized layer is scaled onto drawSize.
                target.DrawImage(layer, 0, 0, drawSize(0), drawSize(1))

            Case 2
                If resized = False Then
                    DrawSourceImage(Nothing, drawSize, target, source, False, False)
                Else
                    DrawEffectImage(target, source, drawSize, 0, 0, drawSize(0), drawSize(1), EffectDrawMode.stred)
                End If

                Dim rezim As Drawing2D.LinearGradientMode
                ' An index outside 0 to 2 leaves rezim at its default, Horizontal.
                Select Case Me._maskGradComboBox.SelectedIndex
                    Case 0
                        rezim = Drawing2D.LinearGradientMode.Horizontal
                    Case 1
                        rezim = Drawing2D.LinearGradientMode.Vertical
                    Case 2
                        rezim = Drawing2D.LinearGradientMode.BackwardDiagonal
                End Select


                Dim gradientBrush As Drawing2D.LinearGradientBrush, startColor As Color, endColor As Color
                ' When checked, the gradient runs from colour 1 to colour 2; when unchecked, from
                ' colour 2 to colour 1. Both ends share one alpha.
                If Me._maskReverseColorCheckBox.Checked = True Then
                    startColor = Me._maskColor1Button.BackColor
                    endColor = Me._maskColor2Button.BackColor
                Else
                    startColor = Me._maskColor2Button.BackColor
                    endColor = Me._maskColor1Button.BackColor
                End If
                ' The brush spans fillArea, so when resized the gradient runs across the crop
                ' rather than the whole canvas.
                gradientBrush = New Drawing2D.LinearGradientBrush(fillArea, Color.FromArgb(255 - Me._maskTransHScrollBar.Value, startColor), Color.FromArgb(255 - Me._maskTransHScrollBar.Value, endColor), rezim)

                If Me._maskInvertCheckBox.Checked = True Then
                    layerGraphics.SetClip(gpat, Drawing2D.CombineMode.Exclude)
                Else
                    layerGraphics.SetClip(gpat, Drawing2D.CombineMode.Intersect)
                End If
                layerGraphics.FillRectangle(gradientBrush, fillArea)
                gradientBrush.Dispose()
                target.DrawImage(layer, 0, 0, drawSize(0), drawSize(1))

        End Select
        layerGraphics.Dispose() : gpat.Dispose()
        layer.Dispose()
    End Sub
    ''' <summary>
    ''' When _maskPosCheckBox is checked, the X offset comes from _maskPosXUpDown and the Y offset from
    ''' _maskPosYUpDown, either multiplied by scale / 100 or taken as a percentage of the crop.
    ''' Otherwise the mask is centred: canvas 600 and mask 200 give 200.
    ''' </summary>
    Private Sub ComputeMaskOffset(ByRef offsetX As Single, ByRef offsetY As Single, ByVal cropSize As Integer(), ByVal canvasSize As Integer(), ByVal maskWidth As Single, ByVal maskHeight As Single, ByVal scale As Single)
        If Me._maskPosCheckBox.Checked = True Then
            If Me._maskPosProcComboBox.SelectedIndex = 0 Then
                offsetX = (Me._maskPosXUpDown.Value * scale) / 100
                offsetY = (Me._maskPosYUpDown.Value * scale) / 100
            Else
                offsetX = (cropSize(0) * Me._maskPosXUpDown.Value) / 100
                offsetY = (cropSize(1) * Me._maskPosYUpDown.Value) / 100
            End If
        Else
            ' Centring uses canvasSize, which matches the centred fillArea in PaintMaskedImage.
            ' For the round mask, maskHeight here is its body height.
            offsetX = (canvasSize(0) - maskWidth) / 2
            offsetY = (canvasSize(1) - maskHeight) / 2
        End If
    End Sub
    Private Sub OnMaskColor1Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _maskColor1Button.Click
        ' Both colour buttons pass themselves to ShowColorMenu as the sender.
        ShowColorMenu(sender)
    End Sub
    Private Sub OnMaskInvertChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _maskInvertCheckBox.CheckedChanged
        _mask_prev()
    End Sub
    Private Sub OnMaskColorModeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _maskColorComboBox.SelectedIndexChanged
        ' UpdateRelatedControls receives the colour combo and the controls that depend on it
        ' before the preview is redrawn.
        UpdateRelatedControls(Me._maskColorComboBox, Me._maskColor1Button, Me._maskColor2Button, Me._maskGradComboBox, Me._maskReverseColorCheckBox)


        _mask_prev()
    End Sub
    Private Sub OnMaskControlChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _maskRoundRadiusUpDown.ValueChanged, _maskRoundAUpDown.ValueChanged, _maskRoundBUpDown.ValueChanged
        ' Each change to a mask size, position, colour or option ends in _mask_prev, so the
        ' preview follows every edit.
        _mask_prev()
    End Sub
    Private Sub UpdateScaleFactor(ByVal sender As Object, ByVal e As System.EventArgs) Handles _descWidthUpDown.ValueChanged, _descHeightUpDown.ValueChanged
        ' _isInitialized is set only once the form exists, so value changes during construction
        ' leave it untouched.
        If Me.Created Then _isInitialized = True
        If Me._basicSizeComboBox.SelectedIndex = 0 Then
            ' No paper size means no scaling: factor 1 in pixel mode.
            _zoomFactor = 1
            _zoomMode = ZoomMode.Pixels
        Else
            If Me._sizeProcComboBox.SelectedIndex = 0 Then 'resize
                ' Unless the output dimensions and both target sizes are positive, scaling falls
                ' back to factor 1.
                If _currentState.RightEdges(0) > 0 And _currentState.RightEdges(1) > 0 And (Me._descWidthUpDown.Value > 0 And Me._descHeightUpDown.Value > 0) Then

                    Dim fitted As Integer()
                    fitted = Config.FitSize(_currentState.RightEdges(0), _currentState.RightEdges(1), Me._descWidthUpDown.Value, Me._descHeightUpDown.Value, 0, 0, False)
                    ' The factor is the output width divided by the fitted width, and
                    ' PaintMaskedImage divides by it in pixel mode. If FitSize returns 1000 for an
                    ' output 4000 wide, the factor is 4, and 4000 / 4 gives back 1000.
                    _zoomFactor = _currentState.RightEdges(0) / fitted(0)
                    _zoomMode = ZoomMode.Pixels
                Else
                    _zoomFactor = 1
                    _zoomMode = ZoomMode.Pixels
                End If
            Else
                ' percent
                _zoomFactor = Me._descWidthUpDown.Value
                ' The width value is used as the percentage, and the height value is not read
                ' here.
                _zoomMode = ZoomMode.Percent
            End If
        End If

    End Sub
    Private Sub OnMaskUnitChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _maskProcComboBox.SelectedIndexChanged
        ' The size inputs go through Config.ResetUnitValues before the redraw.
        Config.ResetUnitValues(Me._maskProcComboBox, False, Me._maskRadius1UpDown, Me._maskRadius2UpDown, Nothing)
        _mask_prev()
    End Sub
    Private Sub OnMaskSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _maskRadius1UpDown.ValueChanged, _maskRadius2UpDown.ValueChanged
        _mask_prev()
    End Sub
    Private Sub OnMaskReverseColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _maskReverseColorCheckBox.CheckedChanged
        SetCheckBoxHighlight(Me._maskReverseColorCheckBox)
        _mask_prev()
    End Sub

    Private Sub OnMaskGradientChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _maskGradComboBox.SelectedIndexChanged
        _mask_prev()
    End Sub
    Private Sub OnMaskTransparencyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _maskTransUpDown.ValueChanged
        ' Converts the 0 to 100 percentage to a 0 to 255 value. For example, 50 gives 127.5, which
        ' VB rounds to the even 128, for an alpha of 127.
        Me._maskTransHScrollBar.Value = (Me._maskTransUpDown.Value * 255) / 100
        _mask_prev()
    End Sub
    Private Sub OnMaskRoundUnitChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _maskRoundProcComboBox.SelectedIndexChanged
        Config.ResetUnitValues(Me._maskRoundProcComboBox, False, Me._maskRoundAUpDown, Me._maskRoundBUpDown, Nothing)
        _mask_prev()
    End Sub
    Private Sub OnMaskPositionUnitChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _maskPosProcComboBox.SelectedIndexChanged
        ' The position inputs are reset with True, unlike the two size groups, which pass False.
        Config.ResetUnitValues(Me._maskPosProcComboBox, True, Me._maskPosXUpDown, Me._maskPosYUpDown, Nothing)
        _mask_prev()
    End Sub
    Private Sub OnMaskPositionToggled(ByVal sender As Object, ByVal e As System.EventArgs) Handles _maskPosCheckBox.CheckedChanged
        ' The unit combo and both position inputs are usable only while custom positioning is on;
        ' otherwise ComputeMaskOffset centres the mask.
        Me._maskPosProcComboBox.Enabled = Me._maskPosCheckBox.Checked
        Me._maskPosXUpDown.Enabled = Me._maskPosCheckBox.Checked
        Me._maskPosYUpDown.Enabled = Me._maskPosCheckBox.Checked
        _mask_prev()
    End Sub
    Private Sub OnMaskPositionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _maskPosXUpDown.ValueChanged, _maskPosYUpDown.ValueChanged
        _mask_prev()
    End Sub
    Private Sub OnBorderTransparencyReverseChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _borderTransRevCheckBox.CheckedChanged
        SetCheckBoxHighlight(Me._borderTransRevCheckBox)
        RefreshBorderPreview()
    End Sub
    Private Sub SetCheckBoxHighlight(ByVal box As CheckBox)
        If box.Checked Then
            ' Checked boxes take design.colorActivated as their background; unchecked ones become
            ' transparent.
            box.BackColor = Me.design.colorActivated
        Else
            box.BackColor = Color.Transparent
        End If
    End Sub
    Public Sub nastaveni() 'nastaveni designu
        ' Switches the menu bar and both tool strips to the professional renderer.
        _mainMenuBar.RenderMode = ToolStripRenderMode.Professional
        _sourceToolStrip.RenderMode = ToolStripRenderMode.Professional
        _fileToolStrip.RenderMode = ToolStripRenderMode.Professional
    End Sub
    Private Sub OnMaskColor2Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _maskColor2Button.Click
        ShowColorMenu(sender)
    End Sub
End Class
