Imports System.IO
Imports MiteTix.Utilities
Imports Xunit

Public Class IniFileTests
    Private Function MakeSystemDat() As String
        ' The GUID-named temp folder gives each run its own System.dat.
        Dim folder As String = Path.Combine(Path.GetTempPath(), "ini" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(folder, "System.dat"),
            "[Investment illustrator]" & vbLf & "LANGUAGE=English" & vbLf & "[Class Plus]" & vbLf & "LANGUAGE=French" & vbLf)
        Return folder & "\System.dat"
    End Function

    <Fact>
    Public Sub ReadsKeyOfItsSection()
        ' Both sections define LANGUAGE, so getting "French" shows the key comes from the named
        ' section rather than the first match.
        Assert.Equal("French", New IniFile(MakeSystemDat()).ReadValue("Class Plus", "LANGUAGE"))
    End Sub
End Class
