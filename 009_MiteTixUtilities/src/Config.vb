' Holds key/value settings in a DataSet that is read from a compressed config.cso in PermFolder,
' going through a temporary config.xml that is deleted after use. GetConfigSetting must run first,
' because only it sets the table that the lookups search. Changes stay in memory until
' SetConfigSetting writes the file and compresses it again.
Imports System.Windows.Forms

Public Class Config
    Private myDS As New DataSet("Config")
    Private myDT As DataTable
    Public PermFolder As String = Application.StartupPath
    Public TempFolder As String = My.Computer.FileSystem.SpecialDirectories.Temp
    Public Sub New()

    End Sub
    Public Sub New(ByVal PermFolder As String, ByVal TempFolder As String)
        Me.PermFolder = PermFolder
        Me.TempFolder = TempFolder
    End Sub
    Public Sub GetConfigSetting()
        CMyXCeed.XCeedInit()
        CMyXCeed.DoDecompress(PermFolder & "\config.cso", TempFolder & "\config.xml")

        myDS.ReadXml(TempFolder & "\config.xml")
        myDT = myDS.Tables("Config")
        System.IO.File.Delete(TempFolder & "\config.xml")
    End Sub

    Public Sub SetConfigSetting()
        Dim CMyXCeed As New MiteTix.Utilities.CMyXCeed
        CMyXCeed.XCeedInit()

        myDS.WriteXml(TempFolder & "\config.xml")

        CMyXCeed.DoCompress(TempFolder & "\config.xml", PermFolder & "\config.cso")

        System.IO.File.Delete(TempFolder & "\config.xml")
    End Sub

    Public Function GetConfigValue(Byval Key as String) as String
        Dim sRet as String
        ' Single quotes are doubled so the filter stays one string literal; for example, a key of
        ' it's becomes Key='it''s'.
        Dim myDR() as DataRow = myDT.Select("Key='" & key.ToString.Replace("'", "''") & "'")

        ' A missing key yields an empty string, and if several rows match, only the first is read.
        if myDr.Length = 0 then
            sRet = ""
        Else
            sRet = myDR(0)("Value").ToString
        End if

        Return sRet
    End Function

    Public Sub SetConfigValue(ByVal Key as String, ByVal Value as String)
        Dim myDR() as DataRow = myDT.Select("Key='" & key.ToString.Replace("'", "''") & "'")

        ' A new row is added only when no row matches, so repeated calls for one key never add
        ' duplicates.
        If myDr.Length = 0 then

            Dim newRow as DataRow
            newRow = myDT.NewRow()
            newRow("Key") = Key
            newRow("Value") = Value
            myDT.Rows.Add(newRow)
        Else

            myDR(0)("Value") = Value
        End If
    End Sub

End Class
