' Runs the main form's startup and its keyboard shortcuts. The load handler shows a splash form
' and works through stages: restoring the window, reading the command line, building the list
' columns and the image filter, picking a font, loading menus, applying the style and texts, and
' setting up project storage. It checks Helpers.IsClosing after each stage that could end the
' program. GetCommandLine runs twice: first to handle switch arguments before the interface is
' built, then to pass a plain file argument once CurrentFolder is settled. The mode set by a
' switch later decides whether F5 re-applies the style in the key handler.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


#Region " ---CORE--- "

#Region " STYL- MES"
    ''' <summary>
    ''' Escape drops both the dirty and the locked flag and restores the working state, and it
    ''' always stops _batchTimer. F5 saves the paint option only in style mode.
    ''' </summary>
    Private Sub HandleKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            If _isDirty Or _isLocked Then
                _isDirty = False
                _isLocked = False
                SetWorkingState()
            End If
            _batchTimer.Enabled = False
        End If
        ' This check runs for every key, whether or not Escape was handled above.
        If rezim = _rezim.styl Then
            If e.KeyCode = Keys.F5 Then AppConfig.ActivateStyle(AppConfig.ActiveStyle, True)
        End If
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Only the first argument is examined. With programove True only "/" switches are handled;
    ''' with False only a non-switch argument goes to _pridej_soubor. Any exception, including one
    ''' from Substring on an empty argument, is caught and discarded.
    ''' </summary>
    Public Sub GetCommandLine(ByVal programove As Boolean)
        Try

            Dim report As String

            If My.Application.CommandLineArgs.Count > 0 Then
                report = String.Empty
                If programove Then
                    If My.Application.CommandLineArgs.Item(0).Substring(0, 1) = "/" Then
                        ' The switch is lowercased after the slash, so "/JAZYK" and "/jazyk" both
                        ' match; unknown switches do nothing.
                        Select Case My.Application.CommandLineArgs.Item(0).Substring(1).ToLower
                            Case "jazyk"
                                rezim = _rezim.Language
                                ' For each language the interface is built and the data prepared,
                                ' then the report gets the language's first field followed by the
                                ' resulting message count.
                                For i As Short = 0 To ResourceTable.Languages.Count - 1
                                    report &= ResourceTable.Languages.Item(i)(0) & ("; ")
                                    ResourceTable._create_interface(i, True)

                                    ResourceTable._prepare_data()

                                    report &= ResourceTable.Messages.Count & _misc(1)
                                Next
                                If report <> String.Empty Then MessageBox.Show(report,
                                     Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                ' The load handler checks Helpers.IsClosing right after this call
                                ' and skips the remaining startup when it is set.
                                Me.Close()
                                Helpers.CloseProgram()
                            Case "styl"
                                ' Style mode also makes F5 in HandleKeyDown re-activate the
                                ' current style.
                                rezim = _rezim.styl
                                _styleRefreshButton.Visible = True
                        End Select

                    End If
                Else

                    If My.Application.CommandLineArgs.Item(0).Substring(0, 1) <> "/" Then _pridej_soubor(My.Application.CommandLineArgs.Item(0))
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub HandleFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim loadingForm As New loading
        loadingForm.Show()
        SetBusyState(True)
        ' CurrentFolder is read from settings only when the window was restored; an empty or
        ' missing folder is replaced by _defaultDrive later.
        If Helpers.RestoreWindow(Me, reg, Helpers.DialogMode.Normal, True, Helpers.FolderKind.None) = Helpers.RestoreResult.Restored Then CurrentFolder = Config.ReadSetting(_misc(2), String.Empty)


        loadingForm.licence()
        ' The prepared messages are kept as OriginalMessages before any command-line switch runs.
        ResourceTable.OriginalMessages = ResourceTable._prepare_data()

        If Not Helpers.IsClosing Then
            GetCommandLine(True)
            If Not Helpers.IsClosing Then
                ' This blocks the UI thread for two seconds while the splash form stays up.
                System.Threading.Thread.Sleep(2000)

                Config.ShowSplashMessage(loadingForm, ResourceTable.Messages.Item(9990))
                If Not Helpers.IsClosing Then

                    _statusTextLabel.Text = String.Empty

                    _previewMoreLabel.Text = String.Empty

                    _filterLabel.Text = String.Empty

                    _folderCountLabel.Text = String.Empty

                    _filesCountLabel.Text = String.Empty

                    ' A stored width of 0, which is also the default when no setting exists,
                    ' selects the built-in widths 200, 60, 120 and 200 for the four columns. A
                    ' stored value outside the Short range makes CShort throw.
                    Dim columnWidth As Short = CShort(Config.ReadSetting(_misc(3), 0))
                    If columnWidth <> 0 Then
                        _imageListView.Columns.Add(_misc(4), columnWidth)
                    Else
                        _imageListView.Columns.Add(_misc(4), 200)
                    End If
                    columnWidth = CShort(Config.ReadSetting(_misc(5), 0))
                    If columnWidth <> 0 Then
                        _imageListView.Columns.Add(_misc(6), columnWidth)
                    Else
                        _imageListView.Columns.Add(_misc(6), 60)
                    End If
                    columnWidth = CShort(Config.ReadSetting(_misc(7), 0))
                    If columnWidth <> 0 Then
                        _imageListView.Columns.Add(_misc(8), columnWidth)
                    Else
                        _imageListView.Columns.Add(_misc(8), 120)
                    End If
                    columnWidth = CShort(Config.ReadSetting(_misc(9), 0))
                    If columnWidth <> 0 Then
                        _imageListView.Columns.Add(_misc(10), columnWidth)
                    Else
                        _imageListView.Columns.Add(_misc(10), 200)
                    End If

                    LoadSettings()
                    If Not Helpers.IsClosing Then

                        ' filtr_vse is appended to, not reset. With two format rows whose third
                        ' field is A and B, it gains _misc(11)&A;_misc(11)&B.
                        For formatIndex As Short = 0 To ImageFormats.GetUpperBound(0)
                            If formatIndex > 0 Then filtr_vse &= ";"
                            filtr_vse &= _misc(11) & ImageFormats(formatIndex, 2)
                        Next

                        ' The view state starts unscaled, with two-element edge arrays of zeros.
                        With _currentState
                            .Scale = 1
                            .LeftEdges = New Integer() {0, 0}
                            .RightEdges = New Integer() {0, 0}
                        End With

                        Config.ShowSplashMessage(loadingForm, ResourceTable.Messages.Item(9991))

                        Dim fontName As String = Config.ReadSetting(_misc(12), String.Empty)


                        ' A stored name that FontFamily rejects falls back to EnsureFontFamily,
                        ' but only an absent name causes the chosen font to be written back to
                        ' settings.
                        If fontName <> String.Empty Then
                            Try
                                active_font = New FontFamily(fontName)
                            Catch ex As Exception
                                Helpers.EnsureFontFamily(active_font, 0, ResourceTable.Messages.Item(17), Helpers.MessageStyle.Normal, 0)
                            End Try
                        Else
                            Helpers.EnsureFontFamily(active_font, 0, ResourceTable.Messages.Item(17), Helpers.MessageStyle.Normal, 0)
                            Config.WriteValue(_misc(12), active_font.Name)
                        End If

                        ' The active filter starts as the combined filter over all formats.
                        filtr = filtr_vse
                        _maskCircleRadioButton.Checked = True


                        inicializace()
                        If Not Helpers.IsClosing Then

                            Config.ShowSplashMessage(loadingForm, ResourceTable.Messages.Item(9996))
                            LoadFileMenu()

                            If Not Helpers.IsClosing Then

                                Config.ShowSplashMessage(loadingForm, ResourceTable.Messages.Item(9992))

                                Dim styleId As String = Config.ReadSetting(_misc(13), String.Empty)

                                ' FixPath runs on the stored style id before it is activated.
                                PaintHandlers.FixPath(styleId)

                                AppConfig.ActivateStyle(styleId, True)

                                If Not Helpers.IsClosing Then

                                    Config.ShowSplashMessage(loadingForm, ResourceTable.Messages.Item(9993))

                                    NactiTexty()

                                    If Not Helpers.IsClosing Then
                                        RefreshDriveMenu(True)

                                        ' An empty or no-longer-existing folder falls back to
                                        ' _defaultDrive before GetCommandLine(False) runs.
                                        If CurrentFolder = String.Empty Then
                                            CurrentFolder = _defaultDrive
                                        Else
                                            If Not System.IO.Directory.Exists(CurrentFolder) Then
                                                CurrentFolder = _defaultDrive
                                            End If
                                        End If

                                        GetCommandLine(False)

                                        ResetColorsToBlack()

                                        Config.ShowSplashMessage(loadingForm, ResourceTable.Messages.Item(9994))
                                        ' The schema is ensured before the recent menu is rebuilt
                                        ' from storage.
                                        ProjectStorage.EnsureSchema()
                                        ProjectStorage.RebuildRecentMenu()

                                        _saveFileDialog.AddExtension = True
                                        Config.ShowSplashMessage(loadingForm, ResourceTable.Messages.Item(9995))

                                        ' On the success path the splash form is disposed, busy
                                        ' state cleared and the selection timer started; Exit Sub
                                        ' skips the shutdown below.
                                        loadingForm.Dispose()
                                        SetBusyState(False)

                                        _selectionTimer.Enabled = True
                                        Exit Sub
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' Execution reaches here only when one of the IsClosing checks was true.
        Visible = False
        Helpers.CloseProgram()
    End Sub

End Class
