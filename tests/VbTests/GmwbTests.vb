Imports System.IO
Imports System.Reflection
Imports Xunit
Imports GMWB

' Windows of one test take the focus from those of another: the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

<CollectionDefinition("GMWB", DisableParallelization:=True)>
Public Class GmwbCollection
End Class

' GMWB (004): its main form started as the program starts it (from bin/ with a language argument, its App.config,
' the databases in the per-user folder) and driven through its own handlers.
<Collection("GMWB")>
Public Class GmwbTests
    Private Shared ReadOnly Bin As String = AppDomain.CurrentDomain.BaseDirectory

    Private Shared Function AppSettingsOf(ByVal configFile As String) As Specialized.NameValueCollection
        Dim col As New Specialized.NameValueCollection()
        Dim x As New Xml.XmlDocument()
        x.Load(configFile)
        For Each n As Xml.XmlElement In x.SelectNodes("/configuration/appSettings/add")
            col(n.GetAttribute("key")) = n.GetAttribute("value")
        Next
        Return col
    End Function

    ' Starts the program's main window with these arguments and runs body on it once it is up; the form is then closed
    ' without the ask-to-save question. An assertion that fails in body fails the test.
    Private Shared Sub Run(ByVal args() As String, ByVal body As Action(Of frmInvIll), Optional ByVal freshDatabases As Boolean = True)
        Dim oldArgs() As String = Environment.GetCommandLineArgs()
        Dim all As New List(Of String)({Path.Combine(Bin, "GMWB.exe")})
        all.AddRange(args)
        mono_runtime_set_main_args(all.Count, all.ToArray())
        ' GMWB.exe.config's appSettings in the test host's configuration (Mono keeps it in ClientConfigurationSystem.cfg)
        Dim loaded As Integer = Configuration.ConfigurationManager.AppSettings.Count
        Dim sys As Object = GetType(Configuration.ConfigurationManager).GetField("configSystem", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Dim settings As Configuration.KeyValueConfigurationCollection = CType(sys.GetType().GetField("cfg", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(sys), Configuration.Configuration).AppSettings.Settings
        Dim own As Specialized.NameValueCollection = AppSettingsOf(Path.Combine(Bin, "GMWB.exe.config"))
        Dim saved As New Dictionary(Of String, String)
        ' a key of the test host's config that GMWB.exe.config lacks is missing for the run as well
        Dim hostOnly As New Dictionary(Of String, String)
        For Each k As String In settings.AllKeys
            If own(k) IsNot Nothing Then Continue For
            hostOnly(k) = settings(k).Value
            settings.Remove(k)
        Next
        For Each k As String In own.AllKeys
            If settings(k) Is Nothing Then
                saved(k) = Nothing
                settings.Add(k, own(k))
            Else
                saved(k) = settings(k).Value
                settings(k).Value = own(k)
            End If
        Next
        Dim perm As String = Path.GetDirectoryName(Application.UserAppDataPath)
        Directory.CreateDirectory(perm)
        For Each db As String In New String() {"agentclient.csm", "maple.csm", "DefaultMaple.csm"}
            If freshDatabases Or Not File.Exists(Path.Combine(perm, db)) Then File.Copy(Path.Combine(Bin, db), Path.Combine(perm, db), True)
        Next
        mainModule.ConfigSetting = New MiteTix.Utilities.Config()

        Dim f As New frmInvIll()
        ' mainModule.Main starts the window minimized when a language argument is given
        f.WindowState = FormWindowState.Minimized
        Dim failure As Exception = Nothing
        Dim noSave As Timer = Nothing
        Dim onError As Threading.ThreadExceptionEventHandler = Sub(s, e)
                                                                   If failure Is Nothing Then failure = e.Exception
                                                               End Sub
        AddHandler Application.ThreadException, onError
        Dim tm As New Timer()
        tm.Interval = 100
        AddHandler tm.Tick, Sub()
                                tm.Stop()
                                Try
                                    body(f)
                                Catch ex As Exception
                                    failure = ex
                                Finally
                                    Call Invoke(f, "ResetChangeFlags")
                                    ' a field the body left changed brings the ask-to-save question: answered No
                                    noSave = OnDialog("frmYesNo", AddressOf AnswerNo)
                                    f.Close()
                                End Try
                            End Sub
        tm.Start()
        Dim guard As Timer = CloseWindowsAfterAMinute(Sub(ex) If failure Is Nothing Then failure = ex)
        Try
            f.ShowDialog()
        Finally
            guard.Stop()
            For Each p As Timer In Pending
                p.Stop()
            Next
            Pending.Clear()
            f.Dispose()
            FreeClosedWindows()
            RemoveHandler Application.ThreadException, onError
            mono_runtime_set_main_args(oldArgs.Length, oldArgs)
            For Each k As String In own.AllKeys
                If saved(k) Is Nothing Then settings.Remove(k) Else settings(k).Value = saved(k)
            Next
            For Each k As String In hostOnly.Keys
                settings.Add(k, hostOnly(k))
            Next
        End Try
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ' Calls one of the form's own private members.
    Private Shared Function Invoke(ByVal f As frmInvIll, ByVal name As String, ByVal ParamArray a() As Object) As Object
        Return GetType(frmInvIll).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, Type.GetTypeArray(a), Nothing).Invoke(f, a)
    End Function

    ' No to the ask-to-save question (frmYesNo or frmYesNoSwitch).
    Private Shared Sub AnswerNo(ByVal d As Form)
        If TypeOf d Is frmYesNoSwitch Then
            CType(d, frmYesNoSwitch).btnNo.PerformClick()
        Else
            CType(d, frmYesNo).btnNo.PerformClick()
        End If
    End Sub

    ' One of the form's private fields.
    Private Shared Function Field(ByVal f As frmInvIll, ByVal name As String) As Object
        Return GetType(frmInvIll).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
    End Function

    ' Types a path into the open or save file dialog once it is shown and presses its Open/Save button.
    Private Shared Sub OnFileDialog(ByVal dlg As FileDialog, ByVal fileName As String)
        Dim tm As New Timer()
        Pending.Add(tm)
        tm.Interval = 100
        AddHandler tm.Tick, Sub()
                                Dim fl As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
                                Dim frm As Form = CType(GetType(FileDialog).GetField("form", fl).GetValue(dlg), Form)
                                If frm Is Nothing OrElse Not frm.Visible Then Return
                                tm.Stop()
                                CType(GetType(FileDialog).GetField("fileNameComboBox", fl).GetValue(dlg), ComboBox).Text = fileName
                                CType(GetType(FileDialog).GetField("openSaveButton", fl).GetValue(dlg), Button).PerformClick()
                            End Sub
        tm.Start()
    End Sub

    Private Shared Function GridRows(ByVal f As frmInvIll) As DataView
        Return CType(f.dgvGMWB.DataSource, DataView)
    End Function

    <Fact>
    Public Sub StartsInEnglishWithCaptionsFilledCombosAndTheDefaultCase()
        Run({"1"}, Sub(f)
                       Assert.StartsWith("Investment Illustrator", f.Text)
                       Assert.Equal("First Name", f.lblClFName.Text)
                       Assert.True(f.cboClProv.Items.Count >= 13)
                       Assert.Equal("C_Ontario", f.cboClProv.SelectedChoiceID)
                       Assert.Equal(100000.0, f.txtCurrSav.Value)
                   End Sub)
    End Sub

    <Fact>
    Public Sub StartsInFrenchWithArgument2()
        Run({"2"}, Sub(f)
                       Assert.StartsWith("Illustrateur de placements", f.Text)
                       Assert.Equal("Prénom", f.lblClFName.Text)
                       Assert.Equal("&Fichier", f.mnuFile.Text)
                       Assert.Equal("C_Ontario", f.cboClProv.SelectedChoiceID)
                   End Sub)
    End Sub


    <Fact>
    Public Sub F9CalculatesTheTableAndADepositChangesIt()
        Run({"1"}, Sub(f)
                       f.btnF9.PerformClick()
                       Assert.True(f.CalcFlag)
                       f.rdoShowTbl.Checked = True
                       Dim rows As DataView = GridRows(f)
                       Assert.True(rows.Count > 10)
                       Dim fund As Double = CDbl(rows(0)("Fund Value"))
                       Assert.True(fund > 0)

                       f.txtCurrSav.Value = 200000
                       f.btnF9.PerformClick()
                       Assert.True(CDbl(GridRows(f)(0)("Fund Value")) > fund)
                       f.rdoDispToday.Checked = True
                       Assert.NotEqual(CDbl(GridRows(f)(9)("Fund Value")), 0.0)
                   End Sub)
    End Sub

    <Fact>
    Public Sub F9WithAMissingFieldShowsTheSoftLandingListAndGoesToIt()
        Run({"1"}, Sub(f)
                       f.cboClProv.SelectedIndex = -1
                       Dim listed As New List(Of String)
                       OnDialog("frmSoftLanding", Sub(d)
                                                      For Each it As ListViewItem In Find(Of ListView)(d, "ListView1").Items
                                                          listed.Add(it.SubItems(4).Text)
                                                      Next
                                                  End Sub)
                       f.btnF9.PerformClick()
                       Assert.False(f.CalcFlag)
                       Assert.Contains("cboClProv", listed)
                   End Sub)
    End Sub


    <Fact>
    Public Sub F10WritesThePdfNamedAfterTheClient()
        Run({"1"}, Sub(f)
                       f.txtClFName.Value = "Ann"
                       f.txtClLName.Value = "Lee"
                       Dim pdf As String = Field(f, "PDF_Folder").ToString().Replace("\", "/") & "/Ann Lee1.pdf"
                       If File.Exists(pdf) Then File.Delete(pdf)
                       OnDialog("frmOK", Sub(d) d.Close())
                       f.mnuProcess.PerformClick()
                       Assert.True(File.Exists(pdf), pdf)
                       Assert.StartsWith("%PDF", File.ReadAllText(pdf))
                   End Sub)
    End Sub


    <Fact>
    Public Sub NewAsksToSaveTheChangedCaseAndStartsFromTheDefault()
        Run({"1"}, Sub(f)
                       f.txtCurrSav.Value = 2500
                       ' a typed name, taken when the focus moves on
                       f.txtClFName.Focus()
                       f.txtClFName.Text = "Ida"
                       f.txtCurrSav.Focus()
                       Dim question As String = Nothing
                       OnDialog("frmYesNoforNew", Sub(d)
                                                      question = Find(Of Control)(d, "Label1").Text
                                                      Find(Of Button)(d, "btnNo").PerformClick()
                                                  End Sub)
                       f.mnuNew.PerformClick()
                       Assert.Equal("Do you want to save the current case before starting a new one?", question)
                       Assert.Equal("", f.txtClFName.Text)
                       Assert.Equal(100000.0, f.txtCurrSav.Value)
                   End Sub)
    End Sub

    <Fact>
    Public Sub SavedToTheDatabaseOpensAgainAndDeleteRemovesIt()
        Run({"1"}, Sub(f)
                       ' two new clients' cases saved one after the other
                       Dim save As Func(Of String, String, Double, Integer) = Function(first, last, amount)
                                                                                   f.txtClFName.Value = first
                                                                                   f.txtClLName.Value = last
                                                                                   f.txtCurrSav.Value = amount
                                                                                   OnDialog("frmSaveQuoteDB", Sub(d)
                                                                                                                  Find(Of TextBox)(d, "TextBoxString1").Text = last & " case"
                                                                                                                  Find(Of Button)(d, "btnOK").PerformClick()
                                                                                                              End Sub)
                                                                                   f.mnuSave.PerformClick()
                                                                                   Return f.QuoteID
                                                                               End Function
                       f.cboInitInc.SelectedChoiceID = "C_WM_LifeTimeAmt"
                       Dim id As Integer = save("Ben", "Roy", 123456)
                       Assert.True(id > 0)
                       f.mnuNew.PerformClick()
                       Dim id2 As Integer = save("Bob", "Chen", 275000)
                       Assert.True(id2 > id)

                       f.txtClFName.Value = "Other"
                       f.txtCurrSav.Value = 5
                       OnDialog("FrmOpenCase", Sub(d) f.OpenCase2.OK_Click(id, 1, 0))
                       f.mnuOpen.PerformClick()
                       Assert.Equal("Ben", f.txtClFName.Text)
                       Assert.Equal(123456.0, f.txtCurrSav.Value)
                       Assert.Equal("C_WM_LifeTimeAmt", f.cboInitInc.SelectedChoiceID)
                       ' both are listed, each with its client
                       Assert.Equal("Roy", f.OpenCase2.CaseData.Select("QuoteID = " & id.ToString)(0)("LastName"))
                       Assert.Equal("Chen", f.OpenCase2.CaseData.Select("QuoteID = " & id2.ToString)(0)("LastName"))
                       OnDialog("FrmOpenCase", Sub(d) f.OpenCase2.OK_Click(id2, 1, 0))
                       f.mnuOpen.PerformClick()
                       Assert.Equal("Bob", f.txtClFName.Text)
                       Assert.Equal(275000.0, f.txtCurrSav.Value)

                       OnDialog("FrmOpenCase", Sub(d)
                                                   f.OpenCase2.Delete_Click(id)
                                                   f.OpenCase2.Exit_Click()
                                               End Sub)
                       f.mnuOpen.PerformClick()
                       Assert.Empty(f.OpenCase2.CaseData.Select("QuoteID = " & id.ToString))
                   End Sub)
    End Sub

    <Fact>
    Public Sub SavedToAFileOpensAgain()
        Dim sav As String = Path.Combine(Path.GetTempPath(), "gmwb" & Guid.NewGuid().ToString("N") & ".sav")
        Run({"1"}, Sub(f)
                       mainModule.ConfigSetting.SetConfigValue("SaveToDB", "OFF")
                       f.txtClFName.Value = "Cleo"
                       f.txtCurrSav.Value = 65432
                       OnFileDialog(f.saveFileDialog1, sav)
                       f.mnuSave.PerformClick()
                       Assert.True(File.Exists(sav))

                       f.txtClFName.Value = "Other"
                       f.txtCurrSav.Value = 5
                       OnFileDialog(f.openFileDialog1, sav)
                       f.mnuOpen.PerformClick()
                       Assert.Equal("Cleo", f.txtClFName.Text)
                       Assert.Equal(65432.0, f.txtCurrSav.Value)
                   End Sub)
    End Sub

    <Fact>
    Public Sub ASavedDefaultOpensInANewSession()
        Run({"1"}, Sub(f)
                       f.txtCurrSav.Value = 77777
                       f.mnuDefaultSave1.PerformClick()
                   End Sub)
        Run({"1"}, Sub(f)
                       Assert.Equal(100000.0, f.txtCurrSav.Value)
                       f.mnuDefaultOpen1.PerformClick()
                       Assert.Equal(77777.0, f.txtCurrSav.Value)
                   End Sub, freshDatabases:=False)
    End Sub

    <Fact>
    Public Sub StartsFromTheSessionFileInvIllustratorHandsOver()
        Run({"1"}, Sub(f)
                       f.txtClFName.Value = "Sam"
                       f.txtCurrSav.Value = 55555
                       Invoke(f, "SerializeShuffleData", Path.Combine(Path.GetTempPath(), "sessionInv.tmp"))
                   End Sub)
        Run({"sessionInv.tmp", "1"}, Sub(f)
                                         Assert.Equal("Sam", f.txtClFName.Text)
                                         Assert.Equal(55555.0, f.txtCurrSav.Value)
                                     End Sub)
    End Sub

    <Fact>
    Public Sub ChangeLanguageRedrawsCaptionsAndMenus()
        Run({"1"}, Sub(f)
                       f.mnuLangauge.PerformClick()
                       Assert.Equal("Prénom", f.lblClFName.Text)
                       Assert.Equal("&Fichier", f.mnuFile.Text)
                       Assert.StartsWith("Illustrateur de placements", f.Text)
                       Assert.Equal("C_Ontario", f.cboClProv.SelectedChoiceID)
                   End Sub)
    End Sub

    <Fact>
    Public Sub ExitAsksToSaveOnlyAChangedCaseAndCancelKeepsTheWindow()
        Dim exitAsks As Func(Of frmInvIll, Boolean) = Function(f)
                                                          Dim asked As Boolean = False
                                                          OnDialog("frmYesNo", Sub(d)
                                                                                   asked = True
                                                                                   CType(d, frmYesNo).btnCancel.PerformClick()
                                                                               End Sub)
                                                          f.mnuExit.PerformClick()
                                                          Return asked
                                                      End Function
        Run({"1"}, Sub(f)
                       f.txtClFName.Focus()
                       f.txtClFName.Text = "Changed"
                       Assert.True(exitAsks(f))
                       Assert.False(f.IsDisposed)
                       Assert.True(f.Visible)
                   End Sub)
        ' a case nobody edited closes without the question, and its chart images go with the window
        Dim chart As String = Path.Combine(Path.GetTempPath(), "s1fv.bmp")
        Run({"1"}, Sub(f)
                       f.btnF9.PerformClick()
                       f.rdoShowChart.Checked = True
                       Assert.True(File.Exists(chart))
                       Assert.False(exitAsks(f))
                       Assert.False(f.Visible)
                   End Sub)
        Assert.False(File.Exists(chart))
    End Sub

    <Fact>
    Public Sub LumpSumDepositsAndPayoutsAreEnteredInTheirDialogs()
        Run({"1"}, Sub(f)
                       OnDialog("frmAdHocDeposit", Sub(d)
                                                       f.ACEAdHocPremium.dt.Rows(2)("Value1") = 5000.0
                                                       Find(Of Button)(d, "btnOK").PerformClick()
                                                   End Sub)
                       f.btnLumpSumDpst.PerformClick()
                       Assert.Equal(5000.0, CDbl(f.ACEAdHocPremium.dt.Rows(2)("Value1")))
                       Assert.NotNull(f.btnLumpSumDpst.Image)

                       ' the payout table runs over the payout years, from the income start age
                       Dim firstPayoutYear As Integer = -1
                       OnDialog("frmAdHocDeposit", Sub(d)
                                                       firstPayoutYear = CInt(f.ACEAdHocPayout.dt.Rows(0)("Year"))
                                                       f.ACEAdHocPayout.dt.Rows(1)("Value1") = 2500.0
                                                       Find(Of Button)(d, "btnOK").PerformClick()
                                                   End Sub)
                       f.btnLumpSumPayout.PerformClick()
                       Assert.True(firstPayoutYear > 1)
                       Assert.Equal(2500.0, CDbl(f.ACEAdHocPayout.dt.Rows(1)("Value1")))
                       Assert.NotNull(f.btnLumpSumPayout.Image)
                   End Sub)
    End Sub

    <Fact>
    Public Sub AFieldShowsItsPromptAndItsQuestionMarkButtonItsHelp()
        Run({"1"}, Sub(f)
                       f.txtCurrSav.Focus()
                       ' the prompt and the field's limits
                       Assert.StartsWith("Enter the amount of the initial deposit.  Limits ($ 0.00 - $ 5,000,000.00", f.sbar.Text)

                       f.btnIPDHelp.PerformClick()
                       Application.DoEvents()
                       Dim tip As MiteTix.Controls.F1HelpWindow = Nothing
                       For Each o As Form In Application.OpenForms
                           If TypeOf o Is MiteTix.Controls.F1HelpWindow Then tip = CType(o, MiteTix.Controls.F1HelpWindow)
                       Next
                       Assert.NotNull(tip)
                       Assert.Equal("The initial plan deposit is the amount invested at the start of the contract.", tip.F1HelpMessage)
                       ' back in the main window, the help closes
                       f.Activate()
                       f.txtCurrSav.Focus()
                       Application.DoEvents()
                       Assert.True(tip.IsDisposed)
                   End Sub)
    End Sub

    <Fact>
    Public Sub CutCopyAndPasteMoveValuesBetweenFields()
        Run({"1"}, Sub(f)
                       f.txtClFName.Focus()
                       f.txtClFName.Text = "Ada"
                       f.txtClFName.SelectAll()
                       f.mnuCut.PerformClick()
                       Assert.Equal("", f.txtClFName.Text)
                       f.txtClLName.Focus()
                       f.mnuPaste.PerformClick()
                       Assert.Equal("Ada", f.txtClLName.Value)

                       ' a copied amount goes into a number field without its $ and commas
                       f.txtClLName.Text = "$1,234.50"
                       f.txtClLName.SelectAll()
                       f.mnuCopy.PerformClick()
                       f.txtCurrSav.Focus()
                       f.mnuPaste.PerformClick()
                       Assert.Equal(1234.5, f.txtCurrSav.Value)
                   End Sub)
    End Sub

    ' Started as a user starts it, with the config saying ConvertAgentInfo TRUE: the agent of Envision.ini goes into
    ' the existing agent.dat, and the setting is written back FALSE.
    <Fact>
    Public Sub ConvertsTheAgentOfEnvisionAtStartWhenTheConfigSaysSo()
        Dim root As String = Path.Combine(Path.GetTempPath(), "gmwbconv" & Guid.NewGuid().ToString("N"))
        Dim regDir As String = Path.Combine(root, "reg", "LocalMachine", "software", "empire financial group")
        Directory.CreateDirectory(regDir)
        File.WriteAllText(Path.Combine(regDir, "values.xml"), "<values><value name=""InstallPath"" type=""string"">" & root & "</value></values>")
        File.WriteAllText(Path.Combine(root, "Envision.ini"), "[Producer]" & vbLf & "AgentsName=Jane Doe" & vbLf & "Prov=16" & vbLf)
        Dim perm As String = Path.Combine(root, "GMWB", "GMWB")
        Directory.CreateDirectory(perm)
        For Each db As String In New String() {"agentclient.csm", "maple.csm", "DefaultMaple.csm"}
            File.Copy(Path.Combine(Bin, db), Path.Combine(perm, db))
        Next
        Dim agentDat As String = Path.Combine(root, "GMWB", "Agent", "agent.dat")
        Directory.CreateDirectory(Path.GetDirectoryName(agentDat))
        File.WriteAllText(agentDat, "")

        Dim config As New MiteTix.Utilities.Config()
        config.PermFolder = Bin
        config.GetConfigSetting()
        config.SetConfigValue("ConvertAgentInfo", "TRUE")
        config.SetConfigSetting()
        Dim written As String
        Try
            Dim info As New ProcessStartInfo("mono", """" & Path.Combine(Bin, "GMWB.exe") & """ 1")
            info.UseShellExecute = False
            info.EnvironmentVariables("MONO_REGISTRY_PATH") = Path.Combine(root, "reg")
            info.EnvironmentVariables("MONO_IOMAP") = "all"
            info.EnvironmentVariables("XDG_CONFIG_HOME") = root
            Using p As Process = Process.Start(info)
                Dim waited As Integer = 0
                Do While New FileInfo(agentDat).Length = 0 And waited < 120
                    Threading.Thread.Sleep(500)
                    waited += 1
                Loop
                Threading.Thread.Sleep(2000)
                p.Kill()
            End Using
            Dim qs As New MiteTix.Utilities.QuoteSave()
            qs.LoadFile(agentDat, MiteTix.SerializeFileType.Soap)
            Assert.Equal("Jane Doe", qs.ListArray("AgentFName"))
            Assert.Equal("C_Ontario", qs.ListArray("AgentProvince"))
        Finally
            Dim after As New MiteTix.Utilities.Config()
            after.PermFolder = Bin
            after.GetConfigSetting()
            written = after.GetConfigValue("ConvertAgentInfo")
            after.SetConfigValue("ConvertAgentInfo", "FALSE")
            after.SetConfigSetting()
        End Try
        Assert.Equal("FALSE", written)
    End Sub

    <Fact>
    Public Sub AgentInformationFromTheDatabaseOrItsFileShowsInTheTitle()
        Run({"1"}, Sub(f)
                       Dim shown As Boolean = False
                       OnDialog("AgentInfoDBForm2", Sub(d) shown = True)
                       f.mnuAgentInfo.PerformClick()
                       Assert.True(shown)
                       Assert.EndsWith("Claire Tremblay", f.Text)

                       ' without the database, the agent is edited in its file form and kept in agent.dat
                       mainModule.ConfigSetting.SetConfigValue("SaveToDB", "OFF")
                       OnDialog("AgentInfoForm", Sub(d)
                                                     Find(Of MiteTix.Controls.TextBoxString)(d, "AgentFName").Value = "Marie"
                                                     Find(Of MiteTix.Controls.TextBoxString)(d, "AgentLName").Value = "Roy"
                                                     Find(Of Button)(d, "btnOK").PerformClick()
                                                 End Sub)
                       f.mnuAgentInfo.PerformClick()
                       Assert.EndsWith("Marie Roy", f.Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub AgentPreferencesAreSavedAndReadBackForTheReport()
        Run({"1"}, Sub(f)
                       ' the preference GoToPDF reads where GeneragePDFDirectly is O
                       Dim pref As Func(Of String) = Function() CStr(CType(Field(f, "agentPrefUDT"), MiteTix.Utilities.UDTSortedList).ControlList("chkGoToPDF"))
                       Assert.Equal("False", pref())
                       OnDialog("frmAgentPref", Sub(d)
                                                    Find(Of MiteTix.Controls.CheckBox)(d, "chkGoToPDF").Checked = True
                                                    Find(Of Button)(d, "btnOK").PerformClick()
                                                End Sub)
                       f.mnuAgentPref.PerformClick()
                       Assert.Equal("True", pref())
                       ' shown again on reopening
                       Dim shown As Boolean = False
                       OnDialog("frmAgentPref", Sub(d)
                                                    shown = Find(Of MiteTix.Controls.CheckBox)(d, "chkGoToPDF").Checked
                                                    Find(Of Button)(d, "btnCancel").PerformClick()
                                                End Sub)
                       f.mnuAgentPref.PerformClick()
                       Assert.True(shown)
                   End Sub)
    End Sub


    <Fact>
    Public Sub AboutShowsTheVersionAndTheBuild()
        Run({"1"}, Sub(f)
                       Dim line1 As String = Nothing, line2 As String = Nothing
                       OnDialog("frmAbout", Sub(d)
                                                line1 = Find(Of Control)(d, "line1").Text
                                                line2 = Find(Of Control)(d, "line2").Text
                                            End Sub)
                       f.mnuHelpAbout.PerformClick()
                       Assert.Contains(" " & CStr(Field(f, "version")) & " ", line1)
                       Assert.Matches(" \d{4}$", line2)
                   End Sub)
    End Sub

    <Fact>
    Public Sub ChartsAreDrawnAndADoubleClickZoomsOne()
        Run({"1"}, Sub(f)
                       f.btnF9.PerformClick()
                       f.rdoShowChart.Checked = True
                       Assert.NotNull(f.pctChartFV.Image)
                       Assert.NotNull(f.pctChartDW.Image)
                       Dim zoomed As Image = Nothing
                       OnDialog("frmZoomChart", Sub(d) zoomed = Find(Of PictureBox)(d, "PictureBox1").Image)
                       Invoke(f, "pctChartFV_DoubleClick", f.pctChartFV, EventArgs.Empty)
                       Assert.NotNull(zoomed)
                   End Sub)
    End Sub

    <Fact>
    Public Sub ATabChangeShowsThatScenariosTable()
        Run({"1"}, Sub(f)
                       f.btnF9.PerformClick()
                       f.rdoShowTbl.Checked = True
                       f.TabControl1.SelectedIndex = 1
                       Assert.Same(f.tpPrimaryTabPage, f.dgvGMWB.Parent)
                       Assert.True(GridRows(f).Count > 10)
                   End Sub)
    End Sub

    <Fact>
    Public Sub TheToolbarIllustrationButtonCalculates()
        Run({"1"}, Sub(f)
                       Invoke(f, "tbMainTB_ButtonClick", f.tbMainTB, New ToolBarButtonClickEventArgs(f.tbCalculate))
                       Assert.True(f.CalcFlag)
                   End Sub)
    End Sub

    <Fact>
    Public Sub DepositEndAgeSetsTheDepositEndYear()
        Run({"1"}, Sub(f)
                       f.txtSubDepEndAge.Value = 70
                       Invoke(f, "txtSubDepEndAge_Validated", f.txtSubDepEndAge, EventArgs.Empty)
                       Assert.Equal(70 - (f.dpIPDDpstStartDate.Value.Year - f.txtClAge.Value.Year) + 1, CInt(f.txtSubDepEndYear.Value))
                   End Sub)
    End Sub

    <Fact>
    Public Sub HistoryShowsTheSequenceOfReturns()
        Run({"1"}, Sub(f)
                       Dim shown As Boolean = False
                       f.cboSqnsOfReturns.SelectedIndex = 1
                       Assert.True(f.btnHistory.Enabled)
                       OnDialog("frmSOR", Sub(d) shown = True)
                       f.btnHistory.PerformClick()
                       Assert.True(shown)
                   End Sub)
    End Sub

    <Fact>
    Public Sub InvIllustratorIsLaunchedWithTheSession()
        Dim session As String = Path.Combine(Path.GetTempPath(), "sessionCP.tmp")
        If File.Exists(session) Then File.Delete(session)
        ' InvIllustrator's own databases where its installer leaves them, so the started program stays up
        Dim invPerm As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Inv_Illustrator", "Inv_Illustrator")
        Directory.CreateDirectory(invPerm)
        For Each db As String In New String() {"agentclient.csm", "maple.csm", "DefaultMaple.csm"}
            File.Copy(Path.Combine(Bin, db), Path.Combine(invPerm, db), True)
        Next
        Dim before As New HashSet(Of Integer)(Array.ConvertAll(Process.GetProcesses(), Function(p) p.Id))
        Dim question As String = Nothing
        Run({"1"}, Sub(f)
                       f.txtClFName.Focus()
                       f.txtClFName.Text = "Zoe"
                       OnDialog("frmYesNoSwitch", Sub(d)
                                                      question = CType(d, frmYesNoSwitch).Label1.Text
                                                      AnswerNo(d)
                                                  End Sub)
                       Invoke(f, "tbMainTB_ButtonClick", f.tbMainTB, New ToolBarButtonClickEventArgs(f.tbInvIll))
                   End Sub)
        ' the program the button started, with the session file and the language: ended here by its id
        Dim started As String = Nothing
        For Each p As Process In Process.GetProcesses()
            Dim cmd As String = "/proc/" & p.Id & "/cmdline"
            If Not before.Contains(p.Id) AndAlso File.Exists(cmd) AndAlso File.ReadAllText(cmd).Contains("InvIllustrator.exe") Then
                started = File.ReadAllText(cmd).Replace(ChrW(0), " ")
                p.Kill()
            End If
        Next
        Assert.Equal("The current case has changed. Do you want to save it before switching programs?", question)
        Assert.NotNull(started)
        Assert.Contains("sessionCP.tmp 1", started)
        Dim qs As New MiteTix.Utilities.QuoteSave()
        qs.LoadFile(session, MiteTix.SerializeFileType.Binary)
        Assert.Equal("Zoe", CType(qs.ListArray("frmInvIll"), SortedList)("txtClFName"))
    End Sub

    <Fact>
    Public Sub AnSwpCaseWithLwaExportedToAFileImportsUnchanged()
        Dim sav As String = Path.Combine(Path.GetTempPath(), "gmwb" & Guid.NewGuid().ToString("N") & ".sav")
        Run({"1"}, Sub(f)
                       f.cboAccPrd.SelectedChoiceID = "C_Non-RRSP"
                       f.cboPOPrd.SelectedChoiceID = "C_SWP"
                       f.cboInitInc.SelectedChoiceID = "C_WM_LifeTimeAmt"
                       OnFileDialog(f.saveFileDialog1, sav)
                       f.mnuExport.PerformClick()

                       f.cboAccPrd.SelectedChoiceID = "C_RRSP"
                       ' a lost withdrawal method brings the list of missing fields: closed, and the test fails below
                       OnDialog("frmSoftLanding", Sub(d) d.Close())
                       OnFileDialog(f.openFileDialog1, sav)
                       f.mnuImport.PerformClick()
                       Assert.Equal("C_Non-RRSP", f.cboAccPrd.SelectedChoiceID)
                       Assert.Equal("C_SWP", f.cboPOPrd.SelectedChoiceID)
                       Assert.Equal("C_WM_LifeTimeAmt", f.cboInitInc.SelectedChoiceID)
                   End Sub)
    End Sub

End Class
