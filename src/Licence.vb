Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' The licence state and the program's own one-way hashes that the activation dialog (_Aktivace)
''' derives its product code, user check and activation code from.
''' </summary>
Public Module AppFlags
    ''' <summary>
    ''' True only when the licence is valid: set by _Aktivace after a correct activation code or
    ''' when the stored activation matches at start.
    ''' </summary>
    Public IsLicensed As Boolean
    ''' <summary>True once _Aktivace has handed over to the main form.</summary>
    Public MainFormStarted As Boolean
    ''' <summary>The host key in numeric form (its Flag hash).</summary>
    Public HostKeyNumber As Long

    Public Enum HashMode
        ''' <summary>12 digits (the user check hashes the user name twice).</summary>
        User = 0
        ''' <summary>18 digits, so the result fits a Long.</summary>
        Flag = 2
        ''' <summary>16 hexadecimal characters (the product field of the licence file).</summary>
        Product = 3
    End Enum

    Public Function HashText(ByVal text As String, ByVal mode As HashMode) As String
        Dim hash As Byte() = Digest(CInt(mode).ToString() & ":" & text)
        Select Case mode
            Case HashMode.Product
                Return BitConverter.ToString(hash, 0, 8).Replace("-", String.Empty)
            Case HashMode.Flag
                Return Digits(hash, 18)
            Case Else
                Return Digits(hash, 12)
        End Select
    End Function

    ''' <summary>
    ''' The activation code of a key: 10 letters and digits (the dialog's box takes at most 10).
    ''' </summary>
    Public Function ActivationCode(ByVal text As String) As String
        Const Alphabet As String = "ABCDEFGHJKLMNPQRSTUVWXYZ23456789"
        Dim hash As Byte() = Digest("A:" & text)
        Dim sb As New StringBuilder()
        For n As Integer = 0 To 9
            sb.Append(Alphabet.Chars(hash(n) Mod Alphabet.Length))
        Next
        Return sb.ToString()
    End Function

    Private Function Digest(ByVal text As String) As Byte()
        Using sha As SHA256 = SHA256.Create()
            Return sha.ComputeHash(Encoding.UTF8.GetBytes(text))
        End Using
    End Function

    Private Function Digits(ByVal hash As Byte(), ByVal count As Integer) As String
        Dim sb As New StringBuilder()
        For n As Integer = 0 To count - 1
            sb.Append(hash(n) Mod 10)
        Next
        Return sb.ToString()
    End Function
End Module

''' <summary>
''' Names the activation dialog uses in the registry and in the host key.
''' </summary>
Public Module RegistryValues
    ''' <summary>The prefix of the host key shown in the activation dialog.</summary>
    Public Const HostKeyPrefix As String = "PL-"
    ''' <summary>The registry value holding the activation check.</summary>
    Public Const ActivationValueName As String = "PL_Aktivace"
End Module

