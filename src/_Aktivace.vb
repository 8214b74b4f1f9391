' Decides on load whether the application is activated, then either opens the main form or waits
' for an activation code or for a countdown to end. Load seeds setting.ini from a template and
' ties it to a random index kept in the PL_Seriovy registry value. It also ties the file to a
' random four-part code, stored shifted by ShiftNumbers in PL_Kulc. On any mismatch it resets file
' and values and tries again. The code becomes a host key from which AppFlags derives the expected
' codes, and btnActivate_Click calls Write_History, whose output later loads verify.
Imports Microsoft.Win32

Public Class _Aktivace
    ''' <summary>
    ''' Selects the ShiftNumbers direction: Encode adds 150 to each dot part, Decode subtracts it.
    ''' </summary>
    Private Enum NumberShift
        Encode = 0
        Decode = 1
    End Enum

    ''' <summary>
    ''' ToCode turns digits into MapDigits table entries; FromCode turns entries back into their
    ''' indexes.
    ''' </summary>
    Private Enum CodeDirection
        ToCode = 0
        FromCode = 1
    End Enum

    ''' <summary>
    ''' Selects the ConvertSegments branch: Compose maps "a.b.c.d" indexes to SBStructure entries,
    ''' Parse and ParseLong look entries up the other way, and Tail keeps the last seven characters
    ''' of a ten-character text.
    ''' </summary>
    Private Enum SegmentMode
        Compose = 0
        Parse = 1
        ParseLong = 2
        Tail = 3
    End Enum

    ''' <summary>
    ''' These are filled only on the Load path at the host key step; btnActivate_Click and
    ''' Write_History read sActCode, so they rely on Load having reached that step.
    ''' </summary>
    Dim sHostKey, sFlag, sProductCode, sActCode As String
    Dim sSD As String
    ''' <summary>
    ''' Set by Write_History: sRegistryCheck is ActivationCode applied once to sActCode and goes to
    ''' the registry; sFileCheck is applied twice and goes into the license file.
    ''' </summary>
    Dim sRegistryCheck, sFileCheck As String
    Dim reg As RegistryKey
    ''' <summary>
    ''' Countdown start value; CountdownTimer_Tick lowers it by one per tick and enables PlayButton
    ''' once it has shown 1.
    ''' </summary>
    Dim iTrvani As Byte = 5
    ''' <summary>
    ''' License file; Write_History writes it and Load reads the three fields back from it.
    ''' </summary>
    Dim FileName As String = Helpers.AddBackslash(Application.UserAppDataPath) & "MIATAX.8a0x"
    ''' <summary>
    ''' Each offset is where a field's text starts, and the two characters before it hold its length
    ''' as two digits. A field can therefore be at most 99 characters, and the product field must
    ''' end before position 81 and the user field before 146.
    ''' </summary>
    Dim productOffset As Short = 23
    Dim checkOffset As Short = 148
    Dim userOffset As Short = 83
    ''' <summary>
    ''' Twenty-four filler digits for Write_History; their order changes with every digit drawn.
    ''' </summary>
    Dim fillerDigits As Integer() _
    = {5, 9, 7, 1, 0, 2, 3, 4, _
    7, 8, 9, 5, 4, 1, 2, 8, _
    7, 3, 4, 6, 7, 5, 0, 4}
    ''' <summary>
    ''' Digits of the twice-hashed user name mapped through MapDigits table i. It is written into
    ''' the license file and compared on load, and it is empty when hashing throws.
    ''' </summary>
    Dim sBoki As String = String.Empty
    ''' <summary>
    ''' Four rows: rows 0 to 2 have 100 entries (indexes 0..99) and row 3 has 10 (0..9). The
    ''' position of a dot part in the code chooses the row.
    ''' </summary>
    Dim SBStructure As String()() = { _
        New String() {"B", "I", "H", "D", "A", "F", "G", "J", _
        "C", "P", "Q", "O", "R", "X", "Y", "E", _
        "U", "S", "0", "T", "W", "V", "Z", "N", _
        "K", "R", "W", "H", "B", "G", "M", "D", _
        "I", "3", "A", "E", "P", "Z", "U", "J", _
        "1", "8", "Q", "X", "5", "V", "S", "K", _
        "N", "2", "7", "L", "Y", "4", "F", "O", _
        "C", "6", "T", "8", "W", "3", "G", "X", _
        "U", "I", "S", "N", "J", "9", "P", "K", _
        "M", "7", "6", "B", "H", "Q", "A", "L", _
        "F", "D", "C", "4", "T", "Z", "E", "V", _
        "Y", "O", "1", "2", "0", "8", "9", "5", _
        "3", "X", "Y", "Z"}, _
        New String() {"Y", "C", "S", "V", "W", "A", "Y", "8", _
        "I", "3", "4", "8", "Z", "6", "N", "P", _
        "G", "N", "I", "U", "E", "2", "I", "J", _
        "D", "F", "H", "Z", "T", "K", "X", "V", _
        "B", "6", "9", "N", "K", "L", "R", "K", _
        "W", "G", "R", "0", "G", "E", "Z", "P", _
        "U", "3", "H", "F", "C", "1", "Z", "L", _
        "Q", "B", "5", "5", "J", "T", "U", "X", _
        "T", "H", "O", "F", "Y", "X", "J", "C", _
        "Q", "W", "0", "8", "B", "P", "7", "D", _
        "E", "D", "V", "9", "X", "3", "A", "O", _
        "S", "2", "O", "S", "A", "Y", "1", "M", _
        "M", "Q", "4", "7"}, _
        New String() {"1", "M", "Z", "6", "A", "U", "O", "2", _
        "G", "9", "P", "D", "W", "8", "1", "S", _
        "Z", "X", "X", "I", "L", "F", "Z", "G", _
        "K", "Y", "Q", "D", "E", "U", "U", "K", _
        "V", "W", "O", "N", "J", "V", "K", "R", _
        "7", "3", "O", "D", "J", "A", "Y", "S", _
        "E", "J", "9", "E", "H", "T", "7", "V", _
        "T", "F", "N", "P", "5", "H", "0", "B", _
        "L", "0", "X", "P", "S", "C", "C", "8", _
        "Y", "H", "I", "Y", "G", "M", "T", "B", _
        "F", "Z", "C", "B", "Q", "3", "4", "R", _
        "5", "I", "N", "A", "2", "4", "W", "X", _
        "6", "Q", "8", "3"}, _
        New String() {"-1", "O", "D", "Z", "Y", "B", "G", "0", "S", "5"}}
    ''' <summary>
    ''' The four indexes drawn by GenerateCode, one per SBStructure row.
    ''' </summary>
    Dim arrNumbers As Byte() = {0, 0, 0, 0}
    Dim sUD As String = String.Empty
    Dim sGeneratedCode As String = String.Empty
    ''' <summary>
    ''' Path of setting.ini, assigned at the start of Load.
    ''' </summary>
    Dim sAdresa As String

    Private Sub Aktivace_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' i is the sSP index of this settings file: random on a first run, otherwise read from
        ' PL_Seriovy. It also picks the MapDigits table. nKod is the index recovered from the
        ' file's marker.
        Dim i, nKod As Byte
        ' Must be set before anything calls CopyIniFromRes, WriteIniCode or ReadIniKey, because
        ' they all open this path.
        sAdresa = Helpers.AddBackslash(Application.UserAppDataPath) & "setting.ini"
        Helpers.RestoreWindow(Me, reg, Helpers.DialogMode.Dialog, True, Helpers.FolderKind.None)
        Me.Text = Application.ProductName & " " & ResourceTable.GetText(16)
        VersionLabel.Text = ResourceTable.GetText(12).ToLower() & " " & Helpers.GetVersion(Helpers.FolderKind.Program)
        IconBox.Image = Me.Icon.ToBitmap()
        NameLabel.Text = Application.ProductName
        InfoLabel.Text = ResourceTable.GetText(17) & " " & ResourceTable.GetText(18)
        TitleLabel.Text = ResourceTable.GetText(19)
        ActivateLink.Text = Helpers.LinkAddress(Helpers.LinkAction.Homepage)
        MoreInfoLabel.Text = ResourceTable.GetText(31) & ":"
        ActivationLabel.Text = ResourceTable.GetText(21) & ":"
        KeyLabel.Text = ResourceTable.GetText(22) & ":"
        ActivateButton.Text = ResourceTable.GetText(23)
        ExitButton.Text = ResourceTable.GetText(3)
        PlayButton.Text = ResourceTable.GetText(24)
        ShowCountdown()

        Dim sTMP As String
        Dim rdr As System.IO.StreamReader
        Dim sRadka As String
        ' The four checks that must all pass: 0 needs the product name in the first line, 1 needs
        ' the marker and mode to agree with PL_Seriovy, 2 needs the PL_Kulc code to be in the
        ' file, and 3 needs the user hash to match PL_atd. Any failure leads to Lab.
        Dim bNacitani(3) As Boolean
        bNacitani(0) = False
        bNacitani(1) = False
        bNacitani(2) = False
        bNacitani(3) = False
        Dim arr As System.Collections.ArrayList = New System.Collections.ArrayList()
        Dim sSP(4) As String
        ' Only the first character of the chosen key is used, as the marker that replaces each
        ' "#". Distinct first characters let the search at 188 map the marker back to its index.
        sSP(0) = "FYTQ9W0RTU"
        sSP(1) = "BFXUL4QPNR"
        sSP(2) = "ZZYX96SVOP"
        sSP(3) = "RJDOMUE01S"
        sSP(4) = "MIDFGYPLKZ"
        Dim sKey As String = "#"
        Dim sMD As String = String.Empty
        Dim sStatus As String = String.Empty
        Dim sEndStatus As String = "#"
        Dim sEnd As String = "#"
        Dim bOK As Boolean = True
        ' Each pass validates. Lab resets and loops; success leaves by Exit Sub, and an
        ' unrecoverable state leaves by Exit Do to the error box.
        Do
            If Not System.IO.File.Exists(sAdresa) Then bOK = CopyIniFromRes()
            ' A file shorter than 200 bytes is treated like a missing one and replaced by the
            ' template.
            If System.IO.File.Exists(sAdresa) AndAlso FileLen(sAdresa) < 200 Then bOK = CopyIniFromRes()
            If Not bOK Then Exit Do
            If System.IO.File.Exists(sAdresa) Then
                If FileLen(sAdresa) > 0 Then
                    rdr = New System.IO.StreamReader(sAdresa, System.Text.Encoding.UTF8)
                    sRadka = String.Empty
                    arr.Clear()
                    Dim iR As Byte
                    ' Reads exactly 21 lines; past the end ReadLine gives Nothing, so arr still
                    ' holds 21 items.
                    For iR = 0 To 20
                        sRadka = rdr.ReadLine()
                        arr.Add(sRadka)
                    Next
                    rdr.Close()
                    If arr.Count > 0 Then
                        If arr(0).IndexOf(Application.ProductName) > -1 Then bNacitani(0) = True
                        Dim sKodLict As String = reg.GetValue("PL_Seriovy", String.Empty)
                        ' Happens on a first run, or after a reset, because CopyIniFromRes deletes
                        ' PL_Seriovy. Round(Rnd()*4) gives 0..4, with 0 and 4 half as likely as
                        ' the others. sMD "1" means the file is not stamped yet.
                        If sKodLict = String.Empty Then
                            Randomize()
                            i = CByte(Math.Round(Rnd() * (sSP.Length - 1)))
                            sKey = sSP(i)
                            sMD = CStr(1)
                        Else
                            If sKodLict.Length > 0 Then
                                Dim sKodiky() As String
                                ' PL_Seriovy is written at 224 as version, i and sMD joined by
                                ' dots. Parts 2 and 3 are read as i and sMD, which lines up when
                                ' the version text splits into two parts. An index above 4 is
                                ' clamped to 4, and a non-numeric part leaves i at 0 and sKey at
                                ' "#".
                                sKodiky = sKodLict.Split(".")
                                If sKodiky.Length > 0 Then
                                    If sKodiky(2) <> String.Empty Then
                                        If IsNumeric(sKodiky(2)) Then
                                            i = System.Byte.Parse(sKodiky(2))
                                            If i > sSP.Length - 1 Then i = sSP.Length - 1
                                            sKey = sSP(i)
                                        End If
                                    End If
                                    sMD = sKodiky(3)
                                End If
                            End If
                        End If
                    End If
                    ' A first line without the product name means a foreign or damaged file, so
                    ' reset.
                    If bNacitani(0) = False Then GoTo Lab
                    Dim sHe As String = arr(1).ToString().Substring(0, 3)
                    ' Three "#" at the start of the second line mark a template that has not been
                    ' stamped.
                    If sHe = sEnd & sEnd & sEnd Then
                        If sKey <> String.Empty Then
                            ' Stamping happens only when no PL_Kulc exists; a template paired with
                            ' a leftover PL_Kulc fails check 1 and is reset.
                            If reg.GetValue("PL_Kulc", String.Empty) = String.Empty Then
                                rdr = New System.IO.StreamReader(sAdresa, System.Text.Encoding.UTF8)
                                sRadka = rdr.ReadToEnd
                                ' Every "#" in the file becomes the marker. For i = 2 the second
                                ' line then starts with three copies of sSP(2)'s first character,
                                ' which the ElseIf branch recognises on later loads.
                                sRadka = sRadka.Replace(sEnd, sKey.Substring(0, 1))
                                rdr.Close()
                                Dim writer As New System.IO.StreamWriter(sAdresa)
                                writer.Write(sRadka)
                                writer.Close()
                                ' "5" is saved into PL_Seriovy at 224, and later loads require it
                                ' at 195.
                                sMD = "5"
                                bNacitani(1) = True
                                bNacitani(2) = True
                                GenerateCode()
                                WriteIniCode(sGeneratedCode)
                                reg.SetValue("PL_Kulc", ShiftNumbers(sGeneratedCode, NumberShift.Encode))
                            Else
                                bNacitani(1) = False
                            End If
                        End If
                    ElseIf sHe.Substring(1, 1) = sHe.Substring(0, 1) And sHe.Substring(2, 1) = sHe.Substring(0, 1) Then
                        sEndStatus = sHe.Substring(0, 1)
                        ' Looks for the sSP entry whose first character is the marker; if none
                        ' matches, nKod keeps its earlier value, 0 on a first pass.
                        For iKey As Byte = 0 To sSP.Length - 1
                            If sSP(iKey).Substring(0, 1) = sEndStatus Then
                                nKod = iKey
                                Exit For
                            End If
                        Next
                        ' Check 1 passes when the marker's index equals the index from PL_Seriovy
                        ' and sMD is "5".
                        If nKod = i Then
                            If sMD = "5" Then bNacitani(1) = True
                        Else
                            bNacitani(1) = False
                        End If
                        Dim oZaznamKULC As Object = reg.GetValue("PL_Kulc", String.Empty)
                        oZaznamKULC = ShiftNumbers(CStr(oZaznamKULC), NumberShift.Decode)
                        If oZaznamKULC <> String.Empty Then
                            If oZaznamKULC.ToString.Length > 0 Then
                                Dim sKodik() As String
                                sKodik = oZaznamKULC.ToString.Split(".")
                                If sKodik.Length = 4 Then
                                    Dim oHledany As Object
                                    oHledany = String.Format("{0}.{1}.{2}.{3}", sKodik(0), sKodik(1), sKodik(2), sKodik(3))
                                    Dim iL As Byte
                                    ' Check 2 passes when any of the 21 lines contains the code,
                                    ' which WriteIniCode wrote as a whole line.
                                    For iL = 0 To arr.Count - 1
                                        If arr(iL).IndexOf(oHledany) > -1 Then
                                            bNacitani(2) = True
                                            Exit For
                                        End If
                                    Next
                                End If
                            End If
                        Else
                            bNacitani(2) = False
                        End If
                    Else
                        bNacitani(1) = False
                    End If
                End If
                ' Rewritten on every pass that gets here, so the next load reads back the same i
                ' and sMD.
                reg.SetValue("PL_Seriovy", Helpers.GetVersion(Helpers.FolderKind.None) & "." & i & "." & sMD)
                Try
                    Dim sU As String = Environment.UserName
                    ' The user name is hashed twice. MapDigits keeps only the digits and maps them
                    ' with table i, so sBoki depends on both the user and the settings index.
                    Dim sWorkUser As String = AppFlags.HashText(sU, AppFlags.HashMode.User)
                    sWorkUser = AppFlags.HashText(sWorkUser, AppFlags.HashMode.User)
                    sBoki = MapDigits(sWorkUser, i, CodeDirection.ToCode)
                    ' The first pass stores the hash; later passes require the same hash, so a
                    ' different Windows user triggers a reset.
                    If reg.GetValue("PL_atd", String.Empty) = String.Empty Then
                        reg.SetValue("PL_atd", sWorkUser)
                        bNacitani(3) = True
                    Else
                        If reg.GetValue("PL_atd", String.Empty) = sWorkUser Then
                            bNacitani(3) = True
                        End If
                    End If
                Catch ex As Exception
                    ' Any exception here empties sBoki and lets check 3 pass, and an empty sBoki
                    ' also skips the user field comparison at 275.
                    sBoki = String.Empty
                    bNacitani(3) = True
                End Try
                If Not (bNacitani(0) And bNacitani(1) And bNacitani(2) And bNacitani(3)) Then GoTo Lab
                sTMP = reg.GetValue("PL_Kulc", String.Empty)
                If sTMP <> String.Empty Then
                    ' Decodes PL_Kulc back to "a.b.c.d" and turns each part into one SBStructure
                    ' character, appended after RegistryValues.HostKeyPrefix.
                    sHostKey = RegistryValues.HostKeyPrefix & ConvertSegments(CStr(ShiftNumbers(sTMP, NumberShift.Decode)), SegmentMode.Compose)
                    sFlag = AppFlags.HashText(sHostKey, AppFlags.HashMode.Flag)
                    sProductCode = AppFlags.HashText(sHostKey, AppFlags.HashMode.Product)
                    sActCode = AppFlags.ActivationCode(sHostKey)
                    RegistrationBox.Text = sHostKey
                    ' CLng throws unless the Flag hash is numeric text.
                    AppFlags.HostKeyNumber = CLng(sFlag)
                    If System.IO.File.Exists(FileName) Then
                        rdr = New System.IO.StreamReader(FileName, System.Text.Encoding.UTF8)
                        sRadka = String.Empty
                        sRadka = rdr.ReadToEnd
                        rdr.Close()
                        If sRadka <> String.Empty Then
                            ' The stored file must be longer than checkOffset + 100 (248) before
                            ' the three fields are parsed. Write_History produces about 1551
                            ' characters, which clears this.
                            If sRadka.Length > checkOffset + 100 Then
                                Dim iProductLen, iCheckLen, iUserLen As Short
                                Dim sUserField, sCheckField, sProductField As String
                                ' Each length comes from the two characters before its field. For
                                ' example, "10" at 21..22 means the product field spans 23..32.
                                iProductLen = Short.Parse(sRadka.Substring(productOffset - 2, 2))
                                iCheckLen = Short.Parse(sRadka.Substring(checkOffset - 2, 2))
                                iUserLen = Short.Parse(sRadka.Substring(userOffset - 2, 2))
                                sProductField = sRadka.Substring(productOffset, iProductLen)
                                sCheckField = sRadka.Substring(checkOffset, iCheckLen)
                                sUserField = sRadka.Substring(userOffset, iUserLen)
                                ' This mirrors Write_History. The product field must equal
                                ' sProductCode, the third field must equal ActivationCode(ActivationCode(sActCode)), and
                                ' the registry value must equal ActivationCode(sActCode). The user field must
                                ' match sBoki unless sBoki is empty.
                                If sProductField = sProductCode And sCheckField = AppFlags.ActivationCode(AppFlags.ActivationCode(sActCode)) AndAlso (sUserField = sBoki Or sBoki = String.Empty) AndAlso reg.GetValue(RegistryValues.ActivationValueName) = AppFlags.ActivationCode(sActCode) Then
                                    AppFlags.IsLicensed = True
                                    OpenMainForm()
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            ' Reached whether or not the license check passed; if OpenMainForm ran, this form is
            ' already closing.
            ActivateLink.Text = Helpers.LinkAddress(Helpers.LinkAction.ProductPage)
            Exit Sub
Lab:
            ' Deletes the file and recopies the template. CopyIniFromRes also clears the three
            ' registry values, so the next pass acts as a first run with a new index and code. A
            ' failed delete or a missing file ends the loop.
            If System.IO.File.Exists(sAdresa) Then
                Try
                    System.IO.File.Delete(sAdresa)
                    CopyIniFromRes()
                Catch ex As Exception
                    Exit Do
                End Try
            Else
                Exit Do
            End If
        Loop
        ' Shown only after Exit Do, when the template cannot be written or the reset cannot
        ' proceed.
        MessageBox.Show(String.Format(ResourceTable.GetText(29), Environment.NewLine), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Application.ExitThread()
    End Sub

    ''' <summary>
    ''' Returns True only when the file was written and the registry value reads back as
    ''' sRegistryCheck. Any exception shows a warning and returns False, even if the file was
    ''' already written.
    ''' </summary>
    Private Function Write_History() As Boolean
        Dim bRegistryWritten As Boolean = False
        Dim bFileWritten As Boolean = False
        Dim bFieldWritten As Boolean = False
        Try
            sRegistryCheck = AppFlags.ActivationCode(sActCode)
            sFileCheck = AppFlags.ActivationCode(AppFlags.ActivationCode(sActCode))
            Dim sw As New System.IO.StreamWriter(FileName, False, System.Text.Encoding.UTF8)
            Dim sContent As String = String.Empty
            Dim sLength As String = String.Empty
            ' "-" keeps the user field non-empty; a later load with an empty sBoki skips that
            ' comparison anyway.
            If sBoki = String.Empty Then sBoki = "-"
            Dim iPos As Short
            ' Builds the license file as one string. At offset productOffset - 2 (21) it writes a
            ' two-digit length and then sProductCode, at userOffset - 2 (81) a length and then sBoki,
            ' and at checkOffset - 2 (146) a length and then sFileCheck. Every other position gets
            ' one filler digit. Load reads back at the same offsets, so productOffset, userOffset and
            ' checkOffset must not change unless both sides change together.
            For iPos = 0 To 1550
                ' Reset for each position, so filler is written only where no field started.
                bFieldWritten = False
                If iPos = productOffset - 2 Then
                    sLength = sProductCode.Length.ToString
                    sContent += sLength.PadLeft(2, "0") + sProductCode
                    ' iPos jumps to the field's last character and Next moves one past it, so iPos
                    ' keeps equal to sContent's length. With a 10-character product code, filler
                    ' resumes at 33.
                    iPos = productOffset + sProductCode.Length - 1
                    bFieldWritten = True
                End If
                If iPos = userOffset - 2 Then
                    sLength = sBoki.Length.ToString
                    sContent += sLength.PadLeft(2, "0") + sBoki
                    iPos = userOffset + sBoki.Length - 1
                    bFieldWritten = True
                End If
                If iPos = checkOffset - 2 Then
                    sLength = sFileCheck.Length.ToString
                    sContent += sLength.PadLeft(2, "0") + sFileCheck
                    iPos = checkOffset + sFileCheck.Length - 1
                    bFieldWritten = True
                End If
                If bFieldWritten = False Then
                    ' iRnd is the index (0..23) of the digit to emit. Its swap partner comes from
                    ' 1..23 when iRnd is 0 and from 0..22 when iRnd is 23. Otherwise it comes from
                    ' below iRnd or from iRnd upward.
                    Dim iRnd As Single
                    Randomize()
                    iRnd = Math.Round(Rnd() * (fillerDigits.Length - 1))
                    Dim iSwap As Short = 0
                    If iRnd = 0 Then
                        Randomize()
                        iSwap = Math.Round(Rnd() * (fillerDigits.Length - 1 - 1)) + 1
                    ElseIf iRnd = fillerDigits.Length - 1 Then
                        Randomize()
                        iSwap = Math.Round(Rnd() * (iRnd - 1))
                    Else
                        Randomize()
                        ' Round(Rnd()*3)+1 gives 1..4; the even results, 2 and 4, choose the lower
                        ' range.
                        If ((Math.Round(Rnd() * 3) + 1) Mod 2) = 0 Then
                            Randomize()
                            iSwap = Math.Round(Rnd() * (iRnd - 1))
                        Else
                            Randomize()
                            iSwap = Math.Round(Rnd() * (fillerDigits.Length - 1 - iRnd)) + iRnd
                        End If
                    End If
                    ' The filler digits come from fillerDigits, with two entries swapped after each
                    ' pick. fillerDigits is a field, so its order carries over into later calls. The
                    ' filler is never read back; only the three length-prefixed fields matter.
                    sContent += fillerDigits(iRnd).ToString()
                    Dim ir As Byte = fillerDigits(iRnd)
                    fillerDigits(iRnd) = fillerDigits(iSwap)
                    fillerDigits(iSwap) = ir
                End If
            Next
            sw.Write(sContent)
            bFileWritten = True
            sw.Close()
            reg.SetValue(RegistryValues.ActivationValueName, sRegistryCheck)
            ' Reading the value back confirms it was stored before success is reported.
            If reg.GetValue(RegistryValues.ActivationValueName) = sRegistryCheck Then bRegistryWritten = True
        Catch ex As Exception
            MessageBox.Show(ResourceTable.GetText(25), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        If bFileWritten And bRegistryWritten Then Return True Else Return False
    End Function

    Private Sub btnKonec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        Application.Exit()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Helpers.OpenLink(Helpers.LinkAction.ProductPage, String.Empty)
    End Sub

    ''' <summary>
    ''' PlayButton continues into the application without setting IsLicensed.
    ''' </summary>
    Private Sub cmdPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlayButton.Click
        OpenMainForm()
    End Sub

    ''' <summary>
    ''' Goes on into the application by showing the main form and closing this one. ExitButton
    ''' quits the application instead.
    ''' </summary>
    Private Sub OpenMainForm()
        AppFlags.MainFormStarted = True
        My.Forms.Form1.Show()
        Me.Close()
    End Sub

    Private Sub WebsiteLink_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles WebsiteLink.LinkClicked
        Helpers.OpenLink(Helpers.LinkAction.Homepage, String.Empty)
    End Sub

    Private Sub CountdownTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CountdownTimer.Tick
        ' Starting from 5, the label shows 5 on load and then 4, 3, 2 and 1 on the next four
        ' ticks. The fifth tick hides it, enables PlayButton and stops the timer.
        If iTrvani = 1 Then
            CountdownLabel.Visible = False
            PlayButton.Enabled = True
            CountdownTimer.Enabled = False
            Exit Sub
        End If
        iTrvani = iTrvani - 1
        ShowCountdown()
    End Sub

    Private Sub ShowCountdown()
        CountdownLabel.Text = iTrvani
    End Sub

    Private Sub btnActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActivateButton.Click
        ' Needs an exact, case-sensitive match with sActCode. On success Write_History persists
        ' the activation so later loads pass the license check.
        If ActivationBox.Text = sActCode.ToString() Then
            If Write_History() Then
                MessageBox.Show(String.Format(ResourceTable.GetText(26), vbCrLf), Application.ProductName, _
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                AppFlags.IsLicensed = True
                Me.OpenMainForm()
            Else
                MessageBox.Show(ResourceTable.GetText(27), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Else
            MessageBox.Show(ResourceTable.GetText(28), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub lblAct_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles ActivateLink.LinkClicked
        Helpers.OpenLink(Helpers.LinkAction.ProductPage, String.Empty)
    End Sub

    Private Sub txtAct_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ActivationBox.TextChanged
        ' ActivateButton is enabled only while the box has text.
        If ActivationBox.TextLength > 0 Then
            ActivateButton.Enabled = True
        Else
            ActivateButton.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' ToCode replaces each digit d with SBStr(iTable)(d) and drops any character that is not a
    ''' digit. iTable must be 0..4.
    ''' </summary>
    Private Function MapDigits(ByVal sFrom As String, ByVal iTable As Byte, ByVal direction As CodeDirection) As Object
        Dim sR As String = String.Empty
        Dim iC, iCT As Byte
        Dim sTMP As String
        Dim SBStr(4)() As String
        SBStr(0) = New String() {"D", "B", "5", "Y", "S", "0", "O", "G", "Z", "-1"}
        SBStr(1) = New String() {"S", "Y", "-1", "O", "D", "G", "B", "0", "5", "Z"}
        SBStr(2) = New String() {"0", "-1", "G", "B", "5", "S", "D", "Z", "O", "Y"}
        SBStr(3) = New String() {"-1", "B", "D", "5", "0", "O", "G", "Y", "0", "S"}
        SBStr(4) = New String() {"G", "0", "D", "Y", "B", "Z", "S", "O", "-1", "5"}
        ' With table 0, "a307" gives "YDG": "a" is dropped and 3, 0 and 7 index SBStr(0). A "-1"
        ' entry adds two characters.
        If direction = CodeDirection.ToCode Then
            For iC = 0 To sFrom.Length - 1
                sTMP = sFrom.Substring(iC, 1)
                If IsNumeric(sTMP) Then sR += SBStr(iTable)(Byte.Parse(sTMP))
            Next
        End If
        ' Each character becomes the index of its first equal entry in row iTable; a character
        ' with no match adds nothing.
        If direction = CodeDirection.FromCode Then
            For iC = 0 To sFrom.Length - 1
                sTMP = sFrom.Substring(iC, 1)
                For iCT = 0 To SBStr(iTable).Length
                    If sTMP = SBStr(iTable)(iCT) Then
                        sR += CStr(iCT)
                        Exit For
                    End If
                Next
            Next
        End If
        MapDigits = sR
    End Function

    Private Sub GenerateCode()
        For i As Byte = 0 To arrNumbers.Length - 1
            Randomize()
            arrNumbers(i) = CByte(Math.Round(Rnd() * (SBStructure(i).Length - 1)))
            sUD += SBStructure(i)(arrNumbers(i))
            If i > 0 Then sGeneratedCode += "."
            sGeneratedCode += CStr(arrNumbers(i))
        Next
    End Sub

    Private Function ConvertSegments(ByVal sText As String, ByVal mode As SegmentMode) As Object
        ' Modes whose length conditions are not met return an empty string.
        Dim sAd As String = String.Empty
        Dim sbp As String = sText
        ' ParseLong drops a three-character prefix from a ten-character text before parsing.
        If mode = SegmentMode.ParseLong AndAlso sText.Length = 10 Then sbp = sText.Substring(3)
        If (mode = SegmentMode.Parse Or mode = SegmentMode.ParseLong) AndAlso sbp.Length = 7 Then
            ' Splits into pieces of 2, 2, 2 and 1 characters and matches each against row ix as a
            ' whole entry. The index of the first match is appended, and a piece with no match
            ' leaves its part out.
            Dim sPole() As String = New String(3) {sbp.Substring(0, 2), sbp.Substring(2, 2), sbp.Substring(4, 2), sbp.Substring(6, 1)}
            If sPole.Length = 4 Then
                Dim ix, iy As Byte
                For ix = 0 To sPole.Length - 1
                    For iy = 0 To SBStructure(ix).Length - 1
                        If SBStructure(ix)(iy) = sPole(ix) Then
                            If ix > 0 Then sAd += "."
                            sAd += CStr(iy)
                            Exit For
                        End If
                    Next
                Next
            End If
        End If
        If mode = SegmentMode.Compose Then
            If sbp.Length > 0 Then
                Dim ix As Byte
                Dim sPole() As String = sbp.Split(".")
                For ix = 0 To sPole.Length - 1
                    sAd += SBStructure(ix)(sPole(ix))
                Next
            End If
        End If
        If mode = SegmentMode.Tail Then
            If sText.Length = 10 Then
                ' Tail returns the last seven characters only for a ten-character text.
                sAd = sText.Substring(3)
            End If
        End If
        ConvertSegments = sAd
    End Function

    Private Function ReadIniKey() As Object
        Dim sKey As String = String.Empty
        Dim sRadka As String = String.Empty
        Dim reader_input As New System.IO.StreamReader(sAdresa, System.Text.Encoding.UTF8)
        ' Stops at the first line containing "Key"; if there is none, the last line read is used.
        While Not reader_input.EndOfStream
            sRadka = reader_input.ReadLine
            If sRadka.IndexOf("Key") > -1 Then Exit While
        End While
        ' Cuts after the first character of where sSP(1)'s text appears. If it is absent, IndexOf
        ' gives -1 and the whole line is kept.
        sRadka = sRadka.Substring(sRadka.IndexOf("BFXUL4QPNR") + 1)
        ' Takes two-character pieces at 2, 8, 13 and 16 and joins them with dots, so the remaining
        ' text needs at least 18 characters.
        Dim rPoleKey() As String = New String(6) _
        {sRadka.Substring(2, 2), ".", sRadka.Substring(8, 2), ".", sRadka.Substring(13, 2), ".", sRadka.Substring(16, 2)}
        sKey = String.Concat(rPoleKey)
        reader_input.Close()
        Return sKey
    End Function

    ''' <summary>
    ''' Rewrites every line containing "Code" with the first four dot parts of sCode, so sCode needs
    ''' at least four. The file is written back with CRLF between lines and no trailing newline.
    ''' </summary>
    Private Sub WriteIniCode(ByVal sCode As String)
        Dim sVNov As String = sCode
        Dim PoleVerJ() As String = sVNov.Split(".")
        Dim reader_input As New System.IO.StreamReader(sAdresa, System.Text.Encoding.UTF8)
        Dim sRadek As String = String.Empty
        Dim sRadekVA As String = String.Empty
        Dim sRadekTMP As String = String.Empty
        Dim sRadekNov As String = String.Empty
        Dim bP0 As Boolean = True
        ' Rebuilds the whole file in memory, with CRLF between lines.
        While Not reader_input.EndOfStream
            If bP0 = False Then
                sRadek += vbCrLf
            End If

            sRadekVA = reader_input.ReadLine()
            sRadek += sRadekVA
            bP0 = False

            ' The whole line is replaced by the code. Replace works on all the text gathered so
            ' far, so earlier identical lines change too.
            If sRadekVA.IndexOf("Code") > -1 Then
                sRadekTMP = sRadekVA

                ' Needs at least four dot parts; any extra parts are ignored.
                sRadekNov = String.Format("{0}.{1}.{2}.{3}", PoleVerJ(0), PoleVerJ(1), PoleVerJ(2), PoleVerJ(3))
                sRadek = sRadek.Replace(sRadekTMP, sRadekNov)
            End If
        End While
        reader_input.Close()

        Dim writer As New System.IO.StreamWriter(sAdresa)
        writer.Write(sRadek)
        writer.Close()
    End Sub

    Private Function ShiftNumbers(ByVal StringKeyOrVersion As String, ByVal shift As NumberShift) As Object
        Dim strWorkingKey As String = String.Empty
        If StringKeyOrVersion.Length > 0 Then
            Dim i As Byte
            Dim sB() As String = StringKeyOrVersion.Split(".")
            For i = 0 To sB.Length - 1
                ' The dot is emitted even when a part is skipped, so Encode of "1.x.2" gives
                ' "151..152".
                If i > 0 Then strWorkingKey += "."
                If shift = NumberShift.Encode Then
                    If IsNumeric(sB(i)) Then
                        ' Negative parts encode as 150.
                        If CDbl(sB(i)) < 0 Then sB(i) = CStr(0)
                        strWorkingKey += (CInt(sB(i)) + 150).ToString
                    End If
                End If
                If shift = NumberShift.Decode Then
                    If IsNumeric(sB(i)) Then
                        ' Parts below 150 decode as 0.
                        If CDbl(sB(i)) < 150 Then sB(i) = CStr(150)
                        strWorkingKey += (CInt(sB(i)) - 150).ToString
                    End If
                End If
            Next
        End If
        Return strWorkingKey

    End Function

    ''' <summary>
    ''' Overwrites setting.ini with the template and deletes PL_Kulc, PL_Seriovy and PL_atd so Load
    ''' treats the next pass as a first run. Any exception makes it return False.
    ''' </summary>
    Private Function CopyIniFromRes() As Object
        Dim bCopied As Boolean = True
        Try
            Dim sOut As New System.IO.StreamWriter(sAdresa)
            sOut.Write(Icons.SettingsTemplate())
            sOut.Close()
            ' A missing value reads as Nothing, which VB compares as equal to an empty string, so
            ' only present values are deleted.
            If reg.GetValue("PL_Kulc") <> String.Empty Then
                reg.DeleteValue("PL_Kulc")
            End If
            If reg.GetValue("PL_Seriovy") <> String.Empty Then
                reg.DeleteValue("PL_Seriovy")
            End If
            If reg.GetValue("PL_atd") <> String.Empty Then
                reg.DeleteValue("PL_atd")
            End If
        Catch ex As Exception
            bCopied = False
        End Try
        Return bCopied
    End Function
End Class
