Imports System.Configuration
Imports System.IO
Imports Xunit

' The agent and case dialogs (002 AgentInfo, 010 AgentInfoDB, 006 OpenCase), driven through their own handlers;
' what they save is read back the way the programs read it (004 GetAgentUDT / GetAgentPrefUDT).
Public Class AgentCaseTests
    ''' <summary>
    ''' Folder of the test build, from which the database and data files are copied and to which
    ''' MfsName leads back.
    ''' </summary>
    Private ReadOnly Bin As String = AppDomain.CurrentDomain.BaseDirectory
    ''' <summary>
    ''' A fresh folder name for each instance. xUnit builds a new instance for every test, so no
    ''' test sees another test's files.
    ''' </summary>
    Private ReadOnly Tmp As String = Path.Combine(Path.GetTempPath(), "agentcase" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Tmp)
    End Sub

    ' The dialogs read appSettings of the program that opens them; here the test host's (tests/VbTests/App.config).

    Private Function CopyDb(ByVal name As String) As String
        ' File.Copy throws if the target already exists. Each test therefore copies a given
        ' database only once into its own Tmp.
        File.Copy(Path.Combine(Bin, name), Path.Combine(Tmp, name))
        ' The connection points at the copy in Tmp, so the dialogs write to a throwaway database
        ' and never to the one in bin.
        Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path.Combine(Tmp, name) & ";"
    End Function

    Private Function Query(ByVal db As String, ByVal sql As String) As String
        ' Runs the sqlite3 command-line tool on the copied database, with the path and the SQL
        ' each wrapped in double quotes. SQL passed here must therefore contain no double quote.
        Dim info As New ProcessStartInfo("sqlite3", """" & Path.Combine(Tmp, db) & """ """ & sql & """")
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        Using p As Process = Process.Start(info)
            ' Output is read to the end before WaitForExit, so a full redirected pipe cannot block
            ' the child. In sqlite3's default list mode, columns come back joined by "|" and NULL
            ' prints as nothing.
            Dim s As String = p.StandardOutput.ReadToEnd().Trim()
            p.WaitForExit()
            Return s
        End Using
    End Function

    ' The file-mode dialogs unpack StartupPath\MFSName; the test host starts elsewhere, so the name leads back to bin/.
    Private Function MfsName() As String
        Dim up As String = ""
        ' Adds one "..\" per segment of the startup path. For example, StartupPath "/usr/lib/mono"
        ' has three parts, so up = "..\..\..\".
        For Each part As String In Application.StartupPath.Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries)
            up &= "..\"
        Next
        ' The leading "/" of the absolute bin path is dropped so it can follow the climb. With bin
        ' "/home/u/bin", the result is "..\..\..\home/u/bin/mfs.dat".
        Return up & Path.Combine(Bin, "mfs.dat").TrimStart("/"c)
    End Function

    ''' <summary>
    ''' Settings are loaded by GetConfigSetting before the Config is handed to a dialog, so the
    ''' dialog gets it already filled.
    ''' </summary>
    Private Function FileConfig() As MiteTix.Utilities.Config
        Dim cfg As New MiteTix.Utilities.Config(Bin, Tmp)
        cfg.GetConfigSetting()
        Return cfg
    End Function

    ''' <summary>
    ''' Reads a saved file the way the program does, with the same QuoteSave call and serialization
    ''' mode. The resulting list is keyed by control name.
    ''' </summary>
    Private Function LoadList(ByVal file As String, ByVal mode As MiteTix.SerializeFileType) As SortedList
        Dim qs As New MiteTix.Utilities.QuoteSave()
        qs.LoadFile(file, mode)
        Return qs.ListArray
    End Function

    <Fact>
    Public Sub AgentInfoFileModeSavesAgentDatThatTheProgramReads()
        Dim f As New MiteTix.AgentInfo.AgentInfoForm(MiteTix.Controls.LanguageTypes.English,
            "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Tmp & "\mfs.tmp;", Tmp, Tmp, MfsName(), FileConfig())
        f.Show()
        Find(Of MiteTix.Controls.TextBoxString)(f, "AgentFName").Value = "Marie"
        Find(Of MiteTix.Controls.TextBoxString)(f, "AgentLName").Value = "Roy"
        ' The OK handler is what writes agent.dat. Clicking it before Close makes the save happen
        ' through the dialog's own path.
        Find(Of Button)(f, "btnOK").PerformClick()
        f.Close()

        ' 004 GetAgentUDT (file mode): QuoteSave.LoadFile(agent.dat, Soap)
        Dim list As SortedList = LoadList(Path.Combine(Tmp, "agent.dat"), MiteTix.SerializeFileType.Soap)
        Assert.Equal("Marie", list("AgentFName"))
        Assert.Equal("Roy", list("AgentLName"))
    End Sub

    <Fact>
    Public Sub AgentPrefFileModeSavesGoToPDFThatTheProgramReads()
        Dim f As New MiteTix.AgentInfo.frmAgentPref(MiteTix.Controls.LanguageTypes.English,
            "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Tmp & "\mfs.tmp;", Tmp, Tmp, MfsName(), FileConfig())
        f.Show()
        Find(Of MiteTix.Controls.CheckBox)(f, "chkGoToPDF").Checked = True
        Find(Of Button)(f, "btnOK").PerformClick()
        f.Close()

        ' 004 GetAgentPrefUDT (file mode) loads agentPref.dat as Binary; GoToPDF() reads chkGoToPDF = "TRUE"
        Dim list As SortedList = LoadList(Path.Combine(Tmp, "agentPref.dat"), MiteTix.SerializeFileType.Binary)
        ' Compared upper-cased, so both "True" and "TRUE" pass, matching the case-blind check the
        ' comment above describes.
        Assert.Equal("TRUE", list("chkGoToPDF").ToString.ToUpper)
    End Sub

    <Fact>
    Public Sub AgentInfoDBModeSavesNewAgentAsLastCase()
        Dim conn As String = CopyDb("agentclient.csm")
        Dim f As New MiteTix.AgentInfoDB.AgentInfoDBForm2(MiteTix.Controls.LanguageTypes.English, conn, False, 7)
        f.Show()
        ' New empties the form first. Only the three fields typed next should reach the new Agent
        ' row (checked below).
        Find(Of Button)(f, "btnNew").PerformClick()
        Find(Of MiteTix.Controls.TextBoxString)(f, "AgentCode").Value = "020345"
        Find(Of MiteTix.Controls.TextBoxString)(f, "AgentFName").Value = "Marie"
        Find(Of MiteTix.Controls.TextBoxString)(f, "AgentLName").Value = "Roy"
        Find(Of Button)(f, "btnOK").PerformClick()

        ' 004 GetAgentUDT (DB mode): GetAgentID from LastCase, then the Agent row of that ID
        Dim id As String = Query("agentclient.csm", "SELECT MyValue FROM LastCase WHERE MyKey='AgentID'")
        ' LastCase must now point at the newly created agent, whose ID in the copied database is
        ' expected to be 2.
        Assert.Equal("2", id)
        ' only what was entered: nothing of the agent shown before New
        Assert.Equal("020345|Marie|Roy||||", Query("agentclient.csm", "SELECT AgentCode, AgentFName, AgentLName, Title, AgencyName, Address1, City FROM Agent WHERE AgentID=" & id))
        ' A second dialog on the same connection opens on the LastCase agent. It shows the new
        ' first name and an empty city, proving the reload reads the saved row.
        Dim again As New MiteTix.AgentInfoDB.AgentInfoDBForm2(MiteTix.Controls.LanguageTypes.English, conn, False, 7)
        again.Show()
        Assert.Equal("Marie|", Find(Of MiteTix.Controls.TextBoxString)(again, "AgentFName").Value & "|" & Find(Of MiteTix.Controls.TextBoxString)(again, "AgentCity").Value)
        again.Close()
    End Sub

    <Fact>
    Public Sub AgentInfoDBModePreselectsTheLastCaseAgent()
        ' No agent is picked by the test; the name shown must come from the agent that LastCase
        ' names in the copied database.
        Dim f As New MiteTix.AgentInfoDB.AgentInfoDBForm2(MiteTix.Controls.LanguageTypes.English, CopyDb("agentclient.csm"), False, 7)
        f.Show()
        Assert.Equal("Claire", Find(Of MiteTix.Controls.TextBoxString)(f, "AgentFName").Value)
        f.Close()
    End Sub

    <Fact>
    Public Sub AgentInfoDBModeLoadsAnAgentWithNoFirstName()
        Dim conn As String = CopyDb("agentclient.csm")
        ' Runs on the copy made just above, after CopyDb and before the dialog opens. It gives
        ' agent 1 a NULL first name.
        Query("agentclient.csm", "UPDATE Agent SET AgentFName=NULL WHERE AgentID=1")
        Dim f As New MiteTix.AgentInfoDB.AgentInfoDBForm2(MiteTix.Controls.LanguageTypes.English, conn, False, 4)
        f.Show()
        ' The last name still loading shows that the NULL first name did not stop the row from
        ' being read.
        Assert.Equal("Tremblay", Find(Of MiteTix.Controls.TextBoxString)(f, "AgentLName").Value)
        f.Close()
    End Sub

    <Fact>
    Public Sub AgentInfoDBModeHoldsANewEntryOpenWhileRequiredFieldsAreEmpty()
        Dim f As New MiteTix.AgentInfoDB.AgentInfoDBForm2(MiteTix.Controls.LanguageTypes.English, CopyDb("agentclient.csm"), False, 7)
        f.Show()
        Find(Of Button)(f, "btnNew").PerformClick()
        ' The close is refused while the new entry's required fields are empty. The form therefore
        ' stays visible.
        f.Close()
        Assert.True(f.Visible)
        ' Because Close did not go through, the form must be disposed explicitly.
        f.Dispose()
    End Sub

    <Fact>
    Public Sub AgentPrefDBModeSavesGoToPDFThatTheProgramReads()
        Dim conn As String = CopyDb("agentclient.csm")
        Dim f As New MiteTix.AgentInfoDB.frmAgentPref(MiteTix.Controls.LanguageTypes.English, conn, 1)
        f.Show()
        Find(Of MiteTix.Controls.CheckBox)(f, "chkGoToPDF").Checked = True
        Find(Of Button)(f, "btnOK").PerformClick()
        f.Close()

        ' 004 GetAgentPrefUDT (DB mode): "Select * from AgentPreferences where agentID=?", column GoToPDF = "YES"
        Assert.Equal("YES", Query("agentclient.csm", "SELECT upper(GoToPDF) FROM AgentPreferences WHERE AgentID=1"))
    End Sub

    Private Shared Function CaseData() As DataTable
        Dim dt As New DataTable()
        For Each c As String In New String() {"Agent.AgentId", "Client.AgentId", "AgentCode", "AgentFName", "AgentLName", "ClientId", "FirstName", "LastName", "DateOfBirth", "Description", "QuoteID"}
            ' EndsWith is case-sensitive, so "QuoteID" would not match "Id" and is named on its
            ' own. The three ...Id columns and QuoteID are Integer; the rest are String.
            dt.Columns.Add(c, If(c.EndsWith("Id") OrElse c = "QuoteID", GetType(Integer), GetType(String)))
        Next
        ' Four quotes: agent 1 has client 5 with quote 50. Agent 2 has client 6 with quotes 60 and
        ' 61, and client 7 with quote 70.
        dt.Rows.Add(1, 1, "100", "Ann", "Zed", 5, "Carl", "Ames", "1960-01-01", "Ames quote", 50)
        dt.Rows.Add(2, 2, "200", "Bob", "Young", 6, "Dina", "Bell", "1955-02-02", "Bell first", 60)
        dt.Rows.Add(2, 2, "200", "Bob", "Young", 6, "Dina", "Bell", "1955-02-02", "Bell second", 61)
        dt.Rows.Add(2, 2, "200", "Bob", "Young", 7, "Eve", "Cole", "1950-03-03", "Cole quote", 70)
        Return dt
    End Function

    <Fact>
    Public Sub OpenCaseRaisesOKWithPickedQuoteAgentAndClient()
        Dim oc As New OpenCase.OpenCase()
        oc.CaseData = CaseData()
        oc.CurrentAgentID = 1
        Dim got As Integer() = Nothing
        AddHandler oc.OnOKCase, Sub(s As Object, e1 As Integer, e2 As Integer, e3 As Integer)
                                    got = New Integer() {e1, e2, e3}
                                    oc.CloseDialog()
                                End Sub
        ' ShowDialog blocks the test thread, so a WinForms timer fires inside the dialog's own
        ' message loop to drive it. It stops itself so it runs only once.
        Dim tm As New Timer()
        tm.Interval = 100
        AddHandler tm.Tick, Sub()
                                tm.Stop()
                                Dim f As Form = Application.OpenForms("FrmOpenCase")
                                Try
                                    Dim cbo As ComboBox = Find(Of ComboBox)(f, "cboAgent")
                                    ' The combo entry is the agent code followed by "last
                                    ' name,first name". This switches from agent 1
                                    ' (CurrentAgentID) to agent 2.
                                    cbo.SelectedIndex = cbo.Items.IndexOf("200 Young,Bob")
                                    Dim lst As ListView = Find(Of ListView)(f, "listClient")
                                    For Each it As ListViewItem In lst.Items
                                        If CInt(it.Tag) = 6 Then it.Selected = True
                                    Next
                                    Dim tr As TreeView = Find(Of TreeView)(f, "trCaseTree")
                                    ' The second tree node is expected to be client 6's second
                                    ' quote, 61.
                                    tr.SelectedNode = tr.Nodes(1)
                                    Find(Of Button)(f, "cmdOK").PerformClick()
                                Finally
                                    ' Closes the dialog even if a lookup or click above fails, so
                                    ' ShowDialog returns and the test does not hang.
                                    If f.Visible Then f.Close()
                                End Try
                            End Sub
        tm.Start()
        oc.ShowDialog()

        ' The OK event carries quote, agent and client in that order: quote 61, agent 2, client 6.
        Assert.Equal(New Integer() {61, 2, 6}, got)
    End Sub

    <Fact>
    Public Sub OpenCaseDoubleClickOnNoCaseAfterADeleteRaisesNoOK()
        Dim oc As New OpenCase.OpenCase()
        oc.CaseData = CaseData()
        oc.CurrentAgentID = 2
        Dim got As Integer() = Nothing
        AddHandler oc.OnDeleteCase, Sub(s As Object, e As Integer)
                                        ' DataTable.Select returns an array, so rows can be
                                        ' removed from the table while looping over it.
                                        For Each r As DataRow In oc.CaseData.Select("QuoteID = " & e)
                                            oc.CaseData.Rows.Remove(r)
                                        Next
                                        ' After the delete, the dialog is rebuilt from CaseData
                                        ' without quote 60, leaving the selection on no case.
                                        oc.RefreshDialog()
                                    End Sub
        AddHandler oc.OnOKCase, Sub(s As Object, e1 As Integer, e2 As Integer, e3 As Integer)
                                    got = New Integer() {e1, e2, e3}
                                    oc.CloseDialog()
                                End Sub
        OnDialog("FrmOpenCase", Sub(f)
                                    PickCase(f, 60, "cmdDelete")
                                    ' a double-click in the tree, on no case
                                    GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Find(Of TreeView)(f, "trCaseTree"), New Object() {EventArgs.Empty})
                                End Sub)
        oc.ShowDialog()

        ' got stays Nothing only if the double-click on no case raised no OnOKCase.
        Assert.Null(got)
    End Sub

End Class
