' The tests drive one WinForms program through its default forms, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Every test starts behind the licence check, as a user does: the activation dialog first, and
''' Play once the dialog's own countdown has enabled it; the program stays unlicensed. The main
''' form Play opens stops loading in inicializace (Form1.Initialization: a control looked up under another
''' hidden string's id than it was named with) and Mono disposes it, so the tests go on with the
''' main form the program creates next. My.Forms keeps one default form per thread, so this runs
''' once on each test thread.
''' </summary>
Friend Module TestProgram
    <ThreadStatic> Private _started As Boolean

    Friend Function MainForm() As Form1
        If Not _started Then
            _started = True
            Using dialog As New _Aktivace()
                dialog.Show()
                Pump(Function() dialog.PlayButton.Enabled, 10)
                dialog.PlayButton.PerformClick()
            End Using
            If PhotoLaboratory.My.MyProject.Forms.Form1.IsDisposed Then PhotoLaboratory.My.MyProject.Forms.Form1 = Nothing
            ' The load's stop makes Mono end the program (Application.Exit); the end request it
            ' leaves on the thread would end the next modal loop (a test's dialog or message box)
            ' at once, so an empty dialog takes it.
            Using absorb As New Form, closer As New Timer With {.Interval = 50}
                AddHandler closer.Tick, Sub() absorb.Close()
                closer.Start()
                absorb.ShowDialog()
            End Using
        End If
        Return PhotoLaboratory.My.MyProject.Forms.Form1
    End Function

    ''' <summary>
    ''' Runs the job while a timer answers what it asks: the text prompt takes the answer and OK,
    ''' a message box is closed.
    ''' </summary>
    Friend Sub Answering(ByVal answer As String, ByVal job As Action)
        Using closer As New Timer With {.Interval = 100}
            AddHandler closer.Tick, Sub()
                                        For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToArray()
                                            Dim prompt As InputDialog = TryCast(box, InputDialog)
                                            If prompt Is Nothing Then box.Close() Else prompt.InputTextBox.Text = answer : prompt.OkButton.PerformClick()
                                        Next
                                    End Sub
            closer.Start()
            job()
        End Using
    End Sub

    ''' <summary>Runs the message loop until done() holds or the seconds have passed.</summary>
    Friend Sub Pump(ByVal done As Func(Of Boolean), ByVal seconds As Integer)
        Dim limit As Date = Date.Now.AddSeconds(seconds)
        Do While Not done() AndAlso Date.Now < limit
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>
    ''' Clicks the link as a user does, with a stand-in for the desktop's opener (xdg-open) first on
    ''' the search path, and returns the address the opener was handed.
    ''' </summary>
    Friend Function Opened(ByVal link As LinkLabel) As String
        Dim bin As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        Dim opener As String = IO.Path.Combine(bin, "xdg-open"), record As String = IO.Path.Combine(bin, "opened")
        IO.File.WriteAllText(opener, "#!/bin/sh" & vbLf & "echo ""$1"" > '" & record & ".part' && mv '" & record & ".part' '" & record & "'" & vbLf)
        Process.Start("chmod", "+x " & opener).WaitForExit()
        Dim searchPath As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", bin & IO.Path.PathSeparator & searchPath)
        Try
            Raise(link, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(link.Links(0)))
            Pump(Function() IO.File.Exists(record), 10)
            Return IO.File.ReadAllText(record).Trim()
        Finally
            Environment.SetEnvironmentVariable("PATH", searchPath)
            IO.Directory.Delete(bin, True)
        End Try
    End Function

    ''' <summary>Raises a control's event as the control does, through its protected On... method.</summary>
    Friend Sub Raise(ByVal target As Object, ByVal method As String, ByVal e As EventArgs)
        target.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {e.GetType()}, Nothing).Invoke(target, New Object() {e})
    End Sub
End Module
