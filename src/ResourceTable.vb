Imports Microsoft.Win32

''' <summary>
''' The interface texts of the active language: the message table (Messages), the program-text
''' table (GetText) and the list of languages. Each language is a file lang\&lt;code&gt;.txt beside
''' the program (UTF-8, one "key&lt;TAB&gt;text" per line): "@lang" carries the nine Languages fields,
''' "@TranslatePrompt"/"@TranslateAction" the two parts of the "help translate" link, "t&lt;id&gt;" the
''' program texts and "&lt;id&gt;" the messages. Lines starting with # are comments.
''' </summary>
Public Module ResourceTable
    ' Registry value under HKCU\Software\<ProductName> that keeps the chosen language's code.
    Private Const LanguageValue As String = "Language"
    Private ReadOnly LanguageFolder As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "lang")

    ''' <summary>One row of nine fields per language file (see __language for their meaning).</summary>
    Public ReadOnly Languages As List(Of String()) = ReadLanguages()
    Public LanguageCode As String = SavedLanguage()
    ''' <summary>The active language's messages by id; a missing id gives Nothing.</summary>
    Public Messages As New Hashtable
    Public OriginalMessages As Hashtable
    ''' <summary>True once _prepare_data has loaded the messages.</summary>
    Public TextyNacteny As Boolean
    ' Every row of the active language's file, by key.
    Private _rows As Hashtable = ReadRows(LanguageCode)

    Private Function ReadLanguages() As List(Of String())
        Dim list As New List(Of String())
        If IO.Directory.Exists(LanguageFolder) Then
            Dim files() As String = IO.Directory.GetFiles(LanguageFolder, "*.txt")
            Array.Sort(files)
            For Each file As String In files
                Dim header As String = CStr(ReadRows(IO.Path.GetFileNameWithoutExtension(file))("@lang"))
                If header IsNot Nothing Then
                    Dim fields() As String = header.Split(ControlChars.Tab)
                    ReDim Preserve fields(8)
                    list.Add(fields)
                End If
            Next
        End If
        Return list
    End Function

    ' The saved language if it is still there, else the first one.
    Private Function SavedLanguage() As String
        Dim code As String = Nothing
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\" & Application.ProductName)
            If key IsNot Nothing Then code = CStr(key.GetValue(LanguageValue))
        End Using
        For Each row As String() In Languages
            If row(0) = code Then Return code
        Next
        If Languages.Count > 0 Then Return Languages(0)(0)
        Return String.Empty
    End Function

    Private Function ReadRows(ByVal code As String) As Hashtable
        Dim rows As New Hashtable
        Dim path As String = IO.Path.Combine(LanguageFolder, code & ".txt")
        If Not IO.File.Exists(path) Then Return rows
        For Each line As String In IO.File.ReadAllLines(path, Text.Encoding.UTF8)
            Dim tab As Integer = line.IndexOf(ControlChars.Tab)
            If tab > 0 AndAlso Not line.StartsWith("#") Then rows(line.Substring(0, tab)) = line.Substring(tab + 1)
        Next
        Return rows
    End Function

    ''' <summary>
    ''' Makes language row i the active one and loads its program texts. Unless only tried
    ''' (docasne, as /jazyk does), the choice is kept for the next start.
    ''' </summary>
    Public Sub _create_interface(ByVal i As Short, ByVal docasne As Boolean)
        LanguageCode = Languages(i)(0)
        _rows = ReadRows(LanguageCode)
        If Not docasne Then
            Using key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\" & Application.ProductName)
                key.SetValue(LanguageValue, LanguageCode)
            End Using
        End If
    End Sub

    ''' <summary>Fills Messages with the active language's messages and returns it.</summary>
    Public Function _prepare_data() As Hashtable
        Dim table As New Hashtable
        Dim id As Integer
        For Each row As DictionaryEntry In _rows
            If Integer.TryParse(CStr(row.Key), id) Then table(id) = row.Value
        Next
        Messages = table
        TextyNacteny = table.Count > 0
        Return table
    End Function

    Public Function GetText(ByVal id As Integer) As String
        Return CStr(_rows("t" & id)) & String.Empty
    End Function

    Public ReadOnly Property TranslatePrompt() As String
        Get
            Return CStr(_rows("@TranslatePrompt")) & String.Empty
        End Get
    End Property

    Public ReadOnly Property TranslateAction() As String
        Get
            Return CStr(_rows("@TranslateAction")) & String.Empty
        End Get
    End Property

    ''' <summary>Form 0 (singular) or 1 (plural) of a message written "singular|plural".</summary>
    Public Function GetWordForm(ByVal text As String, ByVal form As Byte) As String
        Dim forms() As String = (text & String.Empty).Split("|"c)
        Return forms(Math.Min(form, forms.Length - 1))
    End Function

    Public Sub ShowError()
        MessageBox.Show("The texts of language '" & LanguageCode & "' (" & IO.Path.Combine(LanguageFolder, LanguageCode & ".txt") & ") could not be applied.", _
                        Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
End Module
