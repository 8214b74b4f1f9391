' Stand-in for the program's hidden string tables (StringTable, s and Form1's _misc).
' Their texts are not in the sources and are not to be recovered, so this holds no strings: it
' answers each id with its decimal digits. Two look-ups of one id therefore always agree (keys,
' value names, separators written and read by one id), while whatever depends on a text itself
' (an extension, a MIME type, a dialog filter) does not work.
Public Module StringTable
    Public Function GetString(ByVal id As Integer) As String
        Return id.ToString(Globalization.CultureInfo.InvariantCulture)
    End Function
End Module

Public Module s
    Public Function v(ByVal id As Integer) As String
        Return StringTable.GetString(id)
    End Function
End Module

Partial Public Class Form1
    Private Function _misc(ByVal id As Integer) As String
        Return StringTable.GetString(id)
    End Function
End Class
