Imports System.IO

' Reads values from an INI file such as System.dat ("[Section]" lines, then "Key=Value" lines;
' section and key names match without regard to case).
Public Class IniFile
    Private IniFullPath As String

    Public Sub New(ByVal path As String)
        IniFullPath = path
    End Sub

    ' A missing file, section or key gives "".
    Public Function ReadValue(ByVal Section As String, ByVal Key As String) As String
        Dim inSection As Boolean = False
        If Not File.Exists(IniFullPath) Then Return ""
        For Each line As String In File.ReadAllLines(IniFullPath)
            Dim s As String = line.Trim()
            Dim eq As Integer = s.IndexOf("="c)
            If s.StartsWith("[") AndAlso s.EndsWith("]") Then
                inSection = String.Compare(s.Substring(1, s.Length - 2).Trim(), Section, True) = 0
            ElseIf inSection AndAlso eq > 0 AndAlso String.Compare(s.Substring(0, eq).Trim(), Key, True) = 0 Then
                Return s.Substring(eq + 1).Trim()
            End If
        Next
        Return ""
    End Function
End Class
