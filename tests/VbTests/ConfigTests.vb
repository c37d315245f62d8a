Imports System.IO
Imports MiteTix.Utilities
Imports Xunit

Public Class ConfigTests
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "cfg" & Guid.NewGuid().ToString("N"))

    <Fact>
    Public Sub ReadsConfigCsoAndWritesChangeBack()
        Directory.CreateDirectory(Folder)
        Dim xml As String = Path.Combine(Folder, "made.xml")
        File.WriteAllText(xml, "<Config><Config><Key>MFSName</Key><Value>mfs.dat</Value></Config>" &
                               "<Config><Key>ConvertAgentInfo</Key><Value>TRUE</Value></Config></Config>")
        ' Config reads settings from a config.cso file, which here is made by compressing a
        ' Key/Value XML list.
        CMyXCeed.DoCompress(xml, Path.Combine(Folder, "config.cso"))

        Dim cfg As New Config(Folder, Folder)
        cfg.GetConfigSetting()
        Assert.Equal("mfs.dat", cfg.GetConfigValue("MFSName"))
        cfg.SetConfigValue("ConvertAgentInfo", "FALSE")
        cfg.SetConfigSetting()

        ' A fresh Config re-reads config.cso, so the new value must have been written to disk and
        ' the untouched MFSName kept.
        Dim again As New Config(Folder, Folder)
        again.GetConfigSetting()
        Assert.Equal("FALSE", again.GetConfigValue("ConvertAgentInfo"))
        Assert.Equal("mfs.dat", again.GetConfigValue("MFSName"))
    End Sub
End Class
