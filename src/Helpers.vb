Imports Microsoft.Win32

''' <summary>
''' General helpers (paths, placement, window restore, version, links, dialog placement). Each
''' behaviour is written once.
''' </summary>
Public Module Helpers

    Public Enum SizeUnit
        px = 0
        procenta = 1
    End Enum

    Public Enum FolderKind
        None = 0
        Program = 1
        Application = 2
    End Enum

    ' _Aktivace casts 0 (activation link) and 2 (web site); __about names Homepage and ProductPage.
    Public Enum LinkAction
        ProductPage = 0
        Open = 1
        Homepage = 2
    End Enum

    ' Form1 restores size and place; _Aktivace (1) is a fixed dialog and gets its place only.
    Public Enum DialogMode
        Normal = 0
        Dialog = 1
    End Enum

    Public Enum MessageStyle
        Normal = 0
    End Enum

    Public Enum RestoreResult
        NotRestored = 0
        Restored = 1
    End Enum

    Public Enum TextAction
        Help = 0
    End Enum

    ' The only web address the sources hold (nastaveni.vb's home page link).
    Private Const HomePage As String = "http://www.homepage.example"
    Private Const PlacementValue As String = "_placement"

    ''' <summary>Set by CloseProgram; the load sequence stops at its next check.</summary>
    Public IsClosing As Boolean = False

#Region "Paths"

    ''' <summary>The folder path with one trailing separator; an empty path stays empty.</summary>
    Public Function AddBackslash(ByVal path As String) As String
        If String.IsNullOrEmpty(path) Then Return String.Empty
        If path.EndsWith(IO.Path.DirectorySeparatorChar) OrElse path.EndsWith(IO.Path.AltDirectorySeparatorChar) Then Return path
        Return path & IO.Path.DirectorySeparatorChar
    End Function

    ''' <summary>Creates the folder when missing and returns it with a trailing separator.</summary>
    Public Function EnsureFolder(ByVal path As String) As String
        If Not String.IsNullOrEmpty(path) Then IO.Directory.CreateDirectory(path)
        Return AddBackslash(path)
    End Function

    Public Function CountOf(ByVal text As String, ByVal part As String) As Integer
        If String.IsNullOrEmpty(text) OrElse String.IsNullOrEmpty(part) Then Return 0
        Dim count As Integer = 0
        Dim pos As Integer = text.IndexOf(part, StringComparison.Ordinal)
        While pos <> -1
            count += 1
            pos = text.IndexOf(part, pos + part.Length, StringComparison.Ordinal)
        End While
        Return count
    End Function

#End Region

    ''' <summary>Degrees to radians.</summary>
    Public Function ToRadians(ByVal degrees As Single) As Single
        Return CSng(degrees * Math.PI / 180)
    End Function

#Region "Placement"

    ''' <summary>
    ''' Sets ctrl.Left only: after = True puts it right of the anchor, False left of it, gap pixels
    ''' apart.
    ''' </summary>
    Public Sub PlaceBeside(ByVal ctrl As Control, ByVal anchor As Control, ByVal gap As Integer, ByVal after As Boolean)
        If after Then
            ctrl.Left = anchor.Left + anchor.Width + gap
        Else
            ctrl.Left = anchor.Left - ctrl.Width - gap
        End If
    End Sub

    ''' <summary>
    ''' Puts ctrl in the anchor's column: after = True below the anchor, False above it, gap pixels
    ''' apart.
    ''' </summary>
    Public Sub PlaceBelow(ByVal ctrl As Control, ByVal anchor As Control, ByVal gap As Integer, ByVal after As Boolean)
        ctrl.Left = anchor.Left
        If after Then
            ctrl.Top = anchor.Top + anchor.Height + gap
        Else
            ctrl.Top = anchor.Top - ctrl.Height - gap
        End If
    End Sub

#End Region

#Region "Window placement"

    ''' <summary>The program's own key, HKCU\Software\product, opened writable.</summary>
    Public Function OpenProgramKey() As RegistryKey
        Return Registry.CurrentUser.CreateSubKey("Software\" & My.Application.Info.ProductName)
    End Function

    ''' <summary>
    ''' Opens the program key into reg and restores the form's saved place (and size, unless it is a
    ''' dialog). With saveOnClose the place is stored again when the form closes. Restored only
    ''' when a saved place existed.
    ''' </summary>
    Public Function RestoreWindow(ByVal form As Form, ByRef reg As RegistryKey, ByVal mode As DialogMode, ByVal saveOnClose As Boolean, ByVal kind As FolderKind) As RestoreResult
        reg = OpenProgramKey()
        Dim result As RestoreResult = RestoreResult.NotRestored
        Dim parts() As String = CStr(reg.GetValue(form.Name & PlacementValue, String.Empty)).Split(","c)
        If parts.Length = 5 Then
            form.StartPosition = FormStartPosition.Manual
            form.Location = New Point(CInt(parts(0)), CInt(parts(1)))
            If mode = DialogMode.Normal Then
                form.Size = New Size(CInt(parts(2)), CInt(parts(3)))
                If CInt(parts(4)) = FormWindowState.Maximized Then form.WindowState = FormWindowState.Maximized
            End If
            result = RestoreResult.Restored
        End If
        If saveOnClose Then AddHandler form.FormClosing, AddressOf SavePlacement
        Return result
    End Function

    Private Sub SavePlacement(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        Dim form As Form = CType(sender, Form)
        Dim bounds As Rectangle = If(form.WindowState = FormWindowState.Normal, form.Bounds, form.RestoreBounds)
        Dim state As Integer = If(form.WindowState = FormWindowState.Maximized, FormWindowState.Maximized, FormWindowState.Normal)
        Using key As RegistryKey = OpenProgramKey()
            key.SetValue(form.Name & PlacementValue, String.Join(",", New String() {bounds.X, bounds.Y, bounds.Width, bounds.Height, state}))
        End Using
    End Sub

    ''' <summary>Resets the window title to the product name.</summary>
    Public Sub ResetTitle(ByVal form As Form)
        form.Text = Application.ProductName
    End Sub

#End Region

#Region "Version, links, help"

    ''' <summary>
    ''' None and Application give "major.minor" (exactly one dot; _Aktivace and the project files
    ''' split on it); Program gives "major.minor.build" for display.
    ''' </summary>
    Public Function GetVersion(ByVal kind As FolderKind) As String
        Dim v As Version = My.Application.Info.Version
        If kind = FolderKind.Program Then Return v.Major & "." & v.Minor & "." & v.Build
        Return v.Major & "." & v.Minor
    End Function

    ''' <summary>The address a link of the given kind shows: the program's home page.</summary>
    Public Function LinkAddress(ByVal action As LinkAction) As String
        Return HomePage
    End Function

    ''' <summary>
    ''' Opens the target, or the link's address when the target is empty; on Unix through the
    ''' desktop's opener (xdg-open), which Mono's Process.Start does not reach. Failures reach the
    ''' caller.
    ''' </summary>
    Public Function OpenLink(ByVal action As LinkAction, ByVal target As String) As String
        Dim address As String = LinkAddress(action)
        If target <> String.Empty Then address = target
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            Process.Start("xdg-open", """" & address & """")
        Else
            Process.Start(address)
        End If
        Return address
    End Function

    ''' <summary>Help opens the program's home page, the only help address the sources give.</summary>
    Public Sub ShowHelp(ByVal action As TextAction)
        OpenLink(LinkAction.Homepage, String.Empty)
    End Sub

#End Region

#Region "Program, about, licence"

    ''' <summary>Marks the program as closing and ends it.</summary>
    Public Sub CloseProgram()
        IsClosing = True
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Leaves a usable font family in font: one that is missing gets the default UI family.
    ''' </summary>
    Public Sub EnsureFontFamily(ByRef font As FontFamily, ByVal kind As Integer, ByVal text As Object, ByVal style As MessageStyle, ByVal flags As Integer)
        If font Is Nothing Then font = SystemFonts.DefaultFont.FontFamily
    End Sub

    Public Sub ShowInfo()
        Using about As New __about
            about.ShowDialog()
        End Using
    End Sub

    ''' <summary>The notice shown (bold, red) while the program runs unlicensed.</summary>
    Public Function GetLicenseNotice() As String
        Return "Unregistered version"
    End Function

    ''' <summary>Centres the dialog over the main form.</summary>
    Public Sub CenterOver(ByVal dialog As Form, ByVal owner As Form)
        If owner Is Nothing Then Return
        dialog.StartPosition = FormStartPosition.Manual
        dialog.Location = New Point(owner.Left + (owner.Width - dialog.Width) \ 2, owner.Top + (owner.Height - dialog.Height) \ 2)
    End Sub

    ''' <summary>
    ''' Called when the splash closes: brings the main window forward if it is open.
    ''' </summary>
    Public Sub ActivateMainWindow()
        For Each f As Form In Application.OpenForms
            If TypeOf f Is Form1 AndAlso f.Visible Then f.Activate()
        Next
    End Sub

#End Region

End Module
