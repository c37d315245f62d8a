Imports System.IO
Imports System.Reflection
Imports Inv_Illustrator
Imports Xunit

<CollectionDefinition("InvIllustrator", DisableParallelization:=True)>
Public Class InvIllCollection
End Class

' InvIllustrator (015): its main form frmInvIll opened as the program opens it (from bin/ with a language argument,
' the databases in the per-user folder) and driven through its own handlers; the regression run as the program is
' started from the command line.
<Collection("InvIllustrator")>
Public Class InvIllTests
    Private Shared ReadOnly Bin As String = AppDomain.CurrentDomain.BaseDirectory
    Private ReadOnly Tmp As String = Path.Combine(Path.GetTempPath(), "inv" & Guid.NewGuid().ToString("N"))

    ' What the installer leaves in the per-user folders: the three databases, System.dat (English) and the default case.
    Private Sub Install()
        Dim perm As String = Path.GetDirectoryName(My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData)
        Directory.CreateDirectory(perm)
        For Each db As String In New String() {"agentclient.csm", "maple.csm", "DefaultMaple.csm"}
            File.Copy(Path.Combine(Bin, db), Path.Combine(perm, db), True)
        Next
        File.WriteAllText(Path.Combine(perm, "System.dat"), "[Investment illustrator]" & vbLf & "LANGUAGE=English" & vbLf)
        ' The program's company and product names, as Application gives them to the form: the program has no such
        ' attributes, so under the test host they are its namespace.
        Dim cases As String = Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, GetType(frmInvIll).Namespace, GetType(frmInvIll).Namespace, "Cases")
        Directory.CreateDirectory(cases)
        File.Copy(Path.Combine(Bin, "Data", "SystemDefaultCase", "SystemDefault.sav"), Path.Combine(cases, "SystemDefault.sav"), True)
    End Sub

    ' Opens the form as mainModule.Main does when it is given an argument (minimized, then Load maximizes it) and runs
    ' the test on it once it is up; the form is closed afterwards.
    Private Sub WithForm(ByVal test As Action(Of frmInvIll), Optional ByVal language As String = "English")
        Install()
        Dim oldArgs() As String = Environment.GetCommandLineArgs()
        Dim args() As String = {Path.Combine(Bin, "InvIllustrator.exe"), If(language = "French", "2", "1")}
        mono_runtime_set_main_args(args.Length, args)
        mainModule.ConfigSetting = New MiteTix.Utilities.Config()
        Dim f As New frmInvIll()
        Dim failure As Exception = Nothing
        Dim tm As New Timer()
        tm.Interval = 100
        AddHandler tm.Tick, Sub()
                                tm.Stop()
                                Try
                                    test(f)
                                Catch ex As Exception
                                    failure = ex
                                Finally
                                    f.Close()
                                End Try
                            End Sub
        tm.Start()
        Dim guard As Timer = CloseWindowsAfterAMinute(Sub(ex) If failure Is Nothing Then failure = ex)
        f.WindowState = FormWindowState.Minimized
        Try
            f.ShowDialog()
            f.Dispose()
        Finally
            guard.Stop()
            FreeClosedWindows()
            mono_runtime_set_main_args(oldArgs.Length, oldArgs)
        End Try
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ' Calls one of the form's own (private) handlers as its control would.
    Private Shared Sub Raise(ByVal f As frmInvIll, ByVal handler As String, Optional ByVal e As EventArgs = Nothing)
        Dim m As MethodInfo = GetType(frmInvIll).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance)
        Try
            m.Invoke(f, If(m.GetParameters().Length = 0, Nothing, New Object() {f, If(e, EventArgs.Empty)}))
        Catch ex As TargetInvocationException
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
        End Try
    End Sub

    ' The form's own fields and handlers that the tests reach by name.
    Private Shared Function Field(ByVal f As frmInvIll, ByVal name As String) As Object
        Return GetType(frmInvIll).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
    End Function

    Private Shared Function UserFolder(ByVal name As String) As String
        Return Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, GetType(frmInvIll).Namespace, GetType(frmInvIll).Namespace, name)
    End Function

    ' Answers the quote-name dialog of a save with this description.
    Private Shared Sub OnSaveName(ByVal description As String)
        OnDialog("frmSaveQuoteDB", Sub(d)
                                       Find(Of TextBox)(d, "TextBoxString1").Text = description
                                       Find(Of Button)(d, "btnOK").PerformClick()
                                   End Sub)
    End Sub

    ' Types a file name into the open/save file dialog and presses its Save or Open button.
    Private Shared Sub OnFileDialog(ByVal fileName As String)
        Dim tm As New Timer()
        tm.Interval = 200
        AddHandler tm.Tick, Sub()
                                For Each d As Form In Application.OpenForms
                                    If d.GetType.Name = "DialogForm" AndAlso d.Visible Then
                                        tm.Stop()
                                        For Each c As Control In d.Controls
                                            If TypeOf c Is ComboBox AndAlso Not c.Text.Contains("(*.") Then c.Text = fileName
                                        Next
                                        For Each c As Control In d.Controls
                                            If TypeOf c Is Button AndAlso (c.Text = "Save" OrElse c.Text = "Open") Then CType(c, Button).PerformClick()
                                        Next
                                        Return
                                    End If
                                Next
                            End Sub
        tm.Start()
    End Sub

    <Fact>
    Public Sub StartsWithCaptionsFilledCombosAndTheDefaultCase()
        WithForm(Sub(f)
                     Assert.StartsWith("Investment Illustrator", f.Text)
                     Assert.Equal("Last Name", f.Label2.Text)
                     Assert.True(f.cboClProv.Items.Count >= 13)
                     Assert.Equal("C_Ontario", f.cboClProv.SelectedChoiceID)
                     Assert.Equal(10000.0, f.txtCurrSav.Value)
                 End Sub)
    End Sub

    <Fact>
    Public Sub StartsInFrenchWithArgument2()
        WithForm(Sub(f)
                     Assert.StartsWith("Illustrateur de placements", f.Text)
                     Assert.Equal("Nom", f.Label2.Text)
                     Assert.Equal("Nouveau", f.tbNew.Text)
                 End Sub, "French")
    End Sub

    <Fact>
    Public Sub ChoosingAnIncomeToCalculateOpensThePayoutFields()
        WithForm(Sub(f)
                     Assert.False(f.pnlPayout.Enabled)
                     f.cboCalcWhat.SelectedChoiceID = "C_ImmediateIncome"
                     Assert.True(f.pnlPayout.Enabled)
                     Assert.False(f.pnlAccProduct.Enabled)
                     Assert.True(f.cboPOPrd.Items.Count > 0)
                 End Sub)
    End Sub

    <Fact>
    Public Sub F9WithAnEntryMissingListsItInTheSoftLanding()
        WithForm(Sub(f)
                     f.cboClProv.SelectedChoiceID = ""
                     Dim listed As New List(Of String)
                     OnDialog("frmSoftLanding", Sub(d)
                                                    For Each it As ListViewItem In Find(Of ListView)(d, "ListView1").Items
                                                        listed.Add(it.SubItems(4).Text)
                                                    Next
                                                End Sub)
                     f.btnF9.PerformClick()
                     Assert.Contains("cboClProv", listed)
                     Assert.False(f.CalcFlag)
                 End Sub)
    End Sub

    <Fact>
    Public Sub F9CalculatesAndFillsTheGridOfEachScenario()
        WithForm(Sub(f)
                     f.btnF9.PerformClick()
                     Assert.True(f.CalcFlag)
                     Dim future As DataView = CType(f.Datagrid1.DataSource, DataView)
                     Assert.True(future.Count > 10)
                     ' Year 1: 10,000 at 5 % with 500 deposited each month.
                     Dim fund1 As Double = CDbl(future(0)("Fund Value"))
                     Assert.True(fund1 > 16700 AndAlso fund1 < 17000, fund1.ToString)

                     ' The primary tab shows another scenario of the same calculation.
                     f.TabControl1.SelectedIndex = 1
                     Assert.True(f.PrimaryTabPage.Controls.Contains(f.Datagrid1))
                     Assert.NotEqual(fund1, CDbl(CType(f.Datagrid1.DataSource, DataView)(0)("Fund Value")))

                     ' Today's dollars: the calculation bridge runs with no inflation, so the amounts stay.
                     f.rdoDispToday.Checked = True
                     Assert.Equal(future.Count, CType(f.Datagrid1.DataSource, DataView).Count)
                 End Sub)
    End Sub

    <Fact>
    Public Sub ProcessWritesTheReportOfTheCase()
        WithForm(Sub(f)
                     Dim pdf As String = Path.Combine(UserFolder("PDF"), "Report.pdf")
                     File.Delete(pdf)
                     f.txtClFName.Value = "Anne"
                     f.txtClLName.Value = "Roy"
                     File.Delete(Path.Combine(Path.GetTempPath(), "rffv.jpg"))
                     ' After the calculation the form shows its "amount" notice (rule 5), which is closed.
                     OnDialog("frmOK", Sub(d) Find(Of Button)(d, "btnOK").PerformClick())
                     Raise(f, "mnuProcess_Click")
                     Assert.True(File.Exists(pdf))
                     Dim text As String = File.ReadAllText(pdf)
                     Assert.Contains("Client: Anne Roy", text)
                     Assert.Contains("16,960", text)
                     ' The chart images of the report.
                     Assert.True(File.Exists(Path.Combine(Path.GetTempPath(), "rffv.jpg")))
                 End Sub)
    End Sub

    <Fact>
    Public Sub SavesACaseToTheDatabaseAndOpensItAgain()
        WithForm(Sub(f)
                     f.txtCurrSav.Value = 12345
                     OnSaveName("Saved case")
                     Raise(f, "mnuSave_Click")
                     Dim id As Integer = f.QuoteID
                     Assert.True(id > 0)
                     Raise(f, "mnuNew_Click")
                     Assert.Equal(10000.0, f.txtCurrSav.Value)
                     ' a second new client's case after it
                     f.txtClFName.Value = "Bob"
                     f.txtClLName.Value = "Baker"
                     f.txtCurrSav.Value = 80000
                     OnSaveName("Baker case")
                     Raise(f, "mnuSave_Click")
                     Dim id2 As Integer = f.QuoteID
                     Assert.True(id2 > id)
                     ' What the open-case dialog reports when the case is picked: quote, agent, client.
                     GetType(frmInvIll).GetMethod("OpenCase2_OnOKCase", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, New Object() {f, id, 1, 0})
                     Assert.Equal(12345.0, f.txtCurrSav.Value)
                     GetType(frmInvIll).GetMethod("OpenCase2_OnOKCase", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, New Object() {f, id2, 1, 0})
                     Assert.Equal("Baker", f.txtClLName.Text)
                     Assert.Equal(80000.0, f.txtCurrSav.Value)
                 End Sub)
    End Sub

    <Fact>
    Public Sub ExportsACaseFileAndImportsIt()
        WithForm(Sub(f)
                     Directory.CreateDirectory(Tmp)
                     Dim sav As String = Path.Combine(Tmp, "case.sav")
                     f.txtCurrSav.Value = 23456
                     OnFileDialog(sav)
                     Raise(f, "mnuExport_Click")
                     Assert.Contains("txtCurrSav", File.ReadAllText(sav))
                     Raise(f, "mnuNew_Click")
                     OnFileDialog(sav)
                     Raise(f, "mnuImport_Click")
                     Assert.Equal(23456.0, f.txtCurrSav.Value)
                     Assert.True(f.CalcFlag)
                 End Sub)
    End Sub

    <Fact>
    Public Sub SavesDefaultOneAndOpensIt()
        WithForm(Sub(f)
                     Raise(f, "mnuDefaults_Select")
                     Assert.False(f.mnuDefaultOpen1.Enabled)
                     f.txtCurrSav.Value = 34567
                     Raise(f, "mnuDefaultSave1_Click")
                     Raise(f, "mnuDefaults_Select")
                     Assert.True(f.mnuDefaultOpen1.Enabled)
                     Raise(f, "mnuNew_Click")
                     Raise(f, "mnuDefaultOpen1_Click")
                     Assert.Equal(34567.0, f.txtCurrSav.Value)
                     Assert.True(f.CalcFlag)
                 End Sub)
    End Sub

    <Fact>
    Public Sub AgentInformationEditedShowsInTheTitle()
        WithForm(Sub(f)
                     ' A new agent entered in the agent dialog becomes the agent of the form.
                     OnDialog("AgentInfoDBForm2", Sub(d)
                                                      Find(Of Button)(d, "btnNew").PerformClick()
                                                      Find(Of MiteTix.Controls.TextBoxString)(d, "AgentCode").Value = "020345"
                                                      Find(Of MiteTix.Controls.TextBoxString)(d, "AgentFName").Value = "Marie"
                                                      Find(Of MiteTix.Controls.TextBoxString)(d, "AgentLName").Value = "Roy"
                                                      ' The office telephone is required too (the form opens the dialog with mandatory fields 15).
                                                      Find(Of MiteTix.Controls.TextboxMasked)(d, "AgentBusPhNo").Value = "(613)555-0100"
                                                      Find(Of Button)(d, "btnOK").PerformClick()
                                                  End Sub)
                     Raise(f, "mnuAgentInfo_Click")
                     Assert.EndsWith(" - Marie Roy", f.Text)
                 End Sub)
    End Sub

    <Fact>
    Public Sub ChangesLanguageAndShowsAbout()
        WithForm(Sub(f)
                     Raise(f, "mnuLangauge_Click")
                     Assert.StartsWith("Illustrateur de placements", f.Text)
                     Assert.Equal("Nom", f.Label2.Text)
                     Assert.Equal("10000,00$", Text.RegularExpressions.Regex.Replace(f.txtCurrSav.Text, "[\s\u00A0\u202F]", ""))
                     Dim about As String = Nothing
                     OnDialog("frmAbout", Sub(d) about = d.Text)
                     Raise(f, "mnuHelpAbout_Click")
                     Assert.Equal("À propos", about)
                 End Sub)
    End Sub

    <Fact>
    Public Sub CustomDepositsAndPayoutsGoToTheYearTables()
        WithForm(Sub(f)
                     OnDialog("frmAdHocDeposit", Sub(d)
                                                     CType(d, frmAdHocDeposit).dv(0)(1) = 5000
                                                     Find(Of Button)(d, "btnOK").PerformClick()
                                                 End Sub)
                     Raise(f, "btnCustDep_Click")
                     Assert.Equal(5000.0, CDbl(f.ACEAdHocPremium.dt.Rows(1)(1)))

                     f.cboCalcWhat.SelectedChoiceID = "C_ImmediateIncome"
                     f.txtEndFdAtAge.Value = 90
                     Raise(f, "txtEndFdAtAge_Validated")
                     OnDialog("frmAdHocPayout", Sub(d)
                                                    CType(d, frmAdHocPayout).dv(0)(1) = 2000
                                                    Find(Of Button)(d, "btnOK").PerformClick()
                                                End Sub)
                     Raise(f, "btnCustPayout_Click")
                     Assert.Equal(2000.0, CDbl(f.ACEAdHocPayout.dt.Rows(1)(1)))
                 End Sub)
    End Sub

    <Fact>
    Public Sub TaxRateProjectedValueAndSalaryDialogsFillTheCase()
        WithForm(Sub(f)
                     OnDialog("frmMTR", Sub(d) Find(Of Button)(d, "btnOK").PerformClick())
                     Raise(f, "btnMTR_Click")
                     ' The first row of the rate list (Alberta).
                     Assert.Equal(39.0, f.txtClMTR.Value)

                     OnDialog("frmProjValue", Sub(d)
                                                  Dim pv As frmProjValue = CType(d, frmProjValue)
                                                  pv.dpPurchasedDate.Value = f.IllustrationDate.AddYears(-2)
                                                  pv.txtPOReqRt.Value = 5
                                                  pv.btnOK.PerformClick()
                                              End Sub)
                     Raise(f, "btnProjValue_Click")
                     ' 10,000 bought two years ago at 5 %.
                     Assert.InRange(f.txtCurrSav.Value, 11020.0, 11030.0)
                     Assert.Equal(5.0, f.txtPOReqRt.Value)

                     OnDialog("frmProjSal", Sub(d)
                                                Dim ps As frmProjSal = CType(d, frmProjSal)
                                                ps.txtClSalary.Value = 50000
                                                ps.txtClSalaryIncRt.Value = 3
                                                ps.txtClRetAge.Value = 65
                                                ps.ProjectedSalary()
                                            End Sub)
                     Raise(f, "btnProjsalary_Click")
                     Assert.Equal("90306", CStr(CType(Field(f, "projSalUDT"), MiteTix.Utilities.UDTSortedList).ControlList("txtClProjSal")))
                 End Sub)
    End Sub

    <Fact>
    Public Sub SpecialProvisionOfALifInAlberta()
        WithForm(Sub(f)
                     f.cboCalcWhat.SelectedChoiceID = "C_ImmediateIncome"
                     f.cboClProv.SelectedChoiceID = "C_Alberta"
                     f.cboAccPrd.SelectedChoiceID = "C_RPP_LIRA"
                     f.cboPOPrd.SelectedChoiceID = "C_LIF"
                     Assert.True(f.btnSpecialProv.Visible)
                     Dim amount As Double = -1
                     OnDialog("frmSpecialProv", Sub(d)
                                                    amount = Find(Of MiteTix.Controls.TextBoxNumber)(d, "txtUnlockAmount").Value
                                                    Find(Of Button)(d, "btnSPOk").PerformClick()
                                                End Sub)
                     Raise(f, "btnSpecialProv_Click")
                     ' Half of the current savings may be unlocked in Alberta when the income starts now.
                     Assert.Equal(5000.0, amount)
                     Assert.Equal("5000", CStr(CType(Field(f, "specialprov"), MiteTix.Utilities.UDTSortedList)("txtUnlockAmount")))
                 End Sub)
    End Sub

    <Fact>
    Public Sub IncomeStartDateBeforeTheDepositsAsksWhichToKeep()
        WithForm(Sub(f)
                     f.cboCalcWhat.SelectedChoiceID = "C_ImmediateIncome"
                     f.dpIncomeStartDate.Value = f.dpIncomeStartDate.MinDate
                     Assert.True(f.dpIncomeStartDate.Value < f.dpDepositStartDate.Value)
                     OnDialog("frmIncomeStartDate", Sub(d)
                                                        CType(d, frmIncomeStartDate).rdoChoice2.Checked = True
                                                        Find(Of Button)(d, "btnOK").PerformClick()
                                                    End Sub)
                     Raise(f, "dpIncomeStartDate_ValidationSucceeded")
                     Assert.Equal(f.dpDepositStartDate.Value, f.dpIncomeStartDate.Value)
                 End Sub)
    End Sub

    <Fact>
    Public Sub StartsFromTheSessionOfGmwbAndHandsItsCaseBack()
        WithForm(Sub(f)
                     Dim qs As New MiteTix.Utilities.QuoteSave()
                     Dim l As New SortedList()
                     l.Add("txtCurrSav", "54321")
                     l.Add("cboClProv", "C_Quebec")
                     qs.ListArray.Add("frmInvIll", l)
                     qs.SaveToFile(Path.Combine(Path.GetTempPath(), "sessionCP.tmp"), MiteTix.SerializeFileType.Binary)
                     Raise(f, "LoadShuffleData")
                     Assert.Equal(54321.0, f.txtCurrSav.Value)
                     Assert.Equal("C_Quebec", f.cboClProv.SelectedChoiceID)

                     Dim started As New List(Of Integer)(Children())
                     Raise(f, "tbMainTB_ButtonClick", New ToolBarButtonClickEventArgs(f.tbGMWB))
                     For Each pid As Integer In Children()
                         If Not started.Contains(pid) Then Process.GetProcessById(pid).Kill()
                     Next
                     Dim back As New MiteTix.Utilities.QuoteSave()
                     back.LoadFile(Path.Combine(Path.GetTempPath(), "sessionInv.tmp"), MiteTix.SerializeFileType.Binary)
                     Assert.Equal("54321", CStr(CType(back.ListArray("frmInvIll"), SortedList)("txtCurrSav")))
                     Assert.False(f.Visible)
                 End Sub)
    End Sub

    ' The processes this test host started (Linux: the parent id is the 4th field of /proc/<pid>/stat).
    Private Shared Function Children() As List(Of Integer)
        Dim me_ As Integer = Process.GetCurrentProcess().Id
        Dim found As New List(Of Integer)
        For Each d As String In Directory.GetDirectories("/proc")
            Dim pid As Integer
            If Integer.TryParse(Path.GetFileName(d), pid) Then
                Try
                    Dim stat As String = File.ReadAllText(Path.Combine(d, "stat"))
                    If CInt(stat.Substring(stat.LastIndexOf(")"c) + 2).Split(" "c)(1)) = me_ Then found.Add(pid)
                Catch ex As IOException
                End Try
            End If
        Next
        Return found
    End Function

    <Fact>
    Public Sub ExitClosesTheFormAndDropsTheSessionFile()
        WithForm(Sub(f)
                     File.WriteAllText(Path.Combine(Path.GetTempPath(), "sessionCP.tmp"), "")
                     Raise(f, "mnuExit_Click")
                     Assert.False(f.Visible)
                     Assert.False(File.Exists(Path.Combine(Path.GetTempPath(), "sessionCP.tmp")))
                 End Sub)
    End Sub

    ' The regression run as the regression manager starts it: "DoTestRun>" with its parameters in the Param file
    ' beside the program; each included case of the list gives <output>\<case id>.CSRComp.
    <Fact>
    Public Sub RegressionRunWritesTheResultsOfEachIncludedCase()
        Dim home As String = Path.Combine(Tmp, "home")
        Dim perm As String = Path.Combine(home, ".config", "Inv_Illustrator", "Inv_Illustrator")
        Directory.CreateDirectory(perm)
        For Each db As String In New String() {"agentclient.csm", "maple.csm", "DefaultMaple.csm"}
            File.Copy(Path.Combine(Bin, db), Path.Combine(perm, db))
        Next
        Dim out As String = Path.Combine(Tmp, "out")
        Directory.CreateDirectory(out)
        File.Copy(Path.Combine(Bin, "Data", "SystemDefaultCase", "SystemDefault.sav"), Path.Combine(Tmp, "a.sav"))
        File.WriteAllText(Path.Combine(Tmp, "list.xml"), "<CaseList><Quote><ID>12</ID><Name>a.sav</Name><Included>1</Included></Quote>" &
                          "<Quote><ID>13</ID><Name>a.sav</Name><Included>0</Included></Quote></CaseList>")
        Dim param As String = Path.Combine(Bin, "Param")
        File.WriteAllText(param, "DoTestRun>cases|" & out.Replace("/", "\") & "|" & Path.Combine(Tmp, "list.xml").Replace("/", "\") & "|")
        Try
            Dim info As New ProcessStartInfo("mono", """" & Path.Combine(Bin, "InvIllustrator.exe") & """ DoTestRun>")
            info.UseShellExecute = False
            info.EnvironmentVariables("HOME") = home
            info.EnvironmentVariables("TMPDIR") = Tmp
            Using p As Process = Process.Start(info)
                Assert.True(p.WaitForExit(120000))
            End Using
        Finally
            File.Delete(param)
        End Try
        Assert.False(File.Exists(Path.Combine(out, "13.CSRComp")))
        Dim lines() As String = File.ReadAllLines(Path.Combine(out, "12.CSRComp"))
        Assert.Equal("[Scenario 1]", lines(0))
        ' Row 1 of the first scenario: duration 1, the year, age 46, deposits 16,000 (10,000 + 12 x 500).
        Assert.Equal("16000", lines(2).Split(ControlChars.Tab)(4))
        ' The charts of the report were drawn.
        Assert.True(File.Exists(Path.Combine(Tmp, "rffv.jpg")))
    End Sub

End Class
