Imports System.IO
Imports System.Runtime.Serialization.Formatters.Soap
Imports Xunit

' Runs the AgentDataConvert program (001) as a user would, under Mono with a file registry.
Public Class AgentDataConvertTests
    ''' <summary>
    ''' A separate root per instance, holding the file registry, the ini folder and the data folders
    ''' of one test.
    ''' </summary>
    Private ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "adc" & Guid.NewGuid().ToString("N"))

    Private Sub SetRegistryValue(ByVal key As String, ByVal name As String, ByVal value As String)
        ' Mono's file registry keeps each key as a folder under MONO_REGISTRY_PATH, with its
        ' values in values.xml.
        Dim dir As String = Path.Combine(Root, "reg", "LocalMachine", "software", key)
        Directory.CreateDirectory(dir)
        ' The file is rewritten on each call, so every key used here holds just one string value.
        File.WriteAllText(Path.Combine(dir, "values.xml"),
            "<values><value name=""" & name & """ type=""string"">" & value & "</value></values>")
    End Sub

    Private Sub RunProgram(ByVal arguments As String)
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AgentDataConvert.exe")
        Dim info As New ProcessStartInfo("mono", """" & exe & """ " & arguments)
        info.UseShellExecute = False
        info.EnvironmentVariables("MONO_REGISTRY_PATH") = Path.Combine(Root, "reg")
        ' MONO_IOMAP=all lets the program's backslash and mixed-case paths resolve on a
        ' case-sensitive file system.
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Using p As Process = Process.Start(info)
            p.WaitForExit()
            ' A non-zero exit code fails the test. The crash test further down relies on this
            ' alone.
            Assert.Equal(0, p.ExitCode)
        End Using
    End Sub

    Private Sub WriteEnvisionIni()
        Directory.CreateDirectory(Path.Combine(Root, "envision"))
        File.WriteAllText(Path.Combine(Root, "envision", "Envision.ini"),
            "[Producer]" & vbLf & "AgentsName=Jane Doe" & vbLf & "Agentid=4711" & vbLf & "Prov=16" & vbLf & "City=Toronto" & vbLf)
        SetRegistryValue("empire financial group", "InstallPath", Path.Combine(Root, "envision"))
    End Sub

    <Fact>
    Public Sub WritesAgentOfEnvisionIniIntoExistingAgentDat()
        WriteEnvisionIni()
        Directory.CreateDirectory(Path.Combine(Root, "maple"))
        Dim agentDat As String = Path.Combine(Root, "maple", "agent.dat")
        ' An empty agent.dat is enough: the program only writes into an agent.dat that already
        ' exists (see WritesNothingWithoutAgentDat).
        File.WriteAllText(agentDat, "")
        ' Written with backslashes and an exe name; the program is expected to work in the folder
        ' of this path.
        SetRegistryValue("mitetix", "MaplePath", Path.Combine(Root, "maple").Replace("/", "\") & "\GMWB.exe")

        RunProgram("")

        Dim list As SortedList
        Using fs As New FileStream(agentDat, FileMode.Open)
            list = CType(New SoapFormatter().Deserialize(fs), SortedList)
        End Using
        Assert.Equal("C_Ontario", list("AgentProvince"))
        Assert.Equal("Toronto", list("AgentAddress2"))
        Assert.Equal("4711", list("AgentCode"))
    End Sub

    <Fact>
    Public Sub WritesNothingWithoutAgentDat()
        WriteEnvisionIni()
        Dim folder As String = Path.Combine(Root, "other")
        Directory.CreateDirectory(folder)

        ' The folder is given on the command line, and it has no agent.dat.
        RunProgram("""" & folder & """")

        Assert.False(File.Exists(Path.Combine(folder, "agent.dat")))
    End Sub

    <Fact>
    Public Sub EndsWithoutACrashWhenNoMaplePathIsRegistered()
        WriteEnvisionIni()

        ' No MaplePath is registered; the exit-code check inside RunProgram is the whole
        ' assertion.
        RunProgram("")
    End Sub
End Class
