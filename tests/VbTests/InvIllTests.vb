Imports System.IO
Imports System.Reflection
Imports Inv_Illustrator
Imports Xunit

''' <summary>
''' Tests in this collection never run alongside each other: they share the per-user folders, the
''' process's command line and fixed temp file names such as sessionCP.tmp and rffv.jpg.
''' </summary>
<CollectionDefinition("InvIllustrator", DisableParallelization:=True)>
Public Class InvIllCollection
End Class

' InvIllustrator (015): its main form frmInvIll opened as the program opens it (from bin/ with a language argument,
' the databases in the per-user folder) and driven through its own handlers; the regression run as the program is
' started from the command line.
<Collection("InvIllustrator")>
Public Class InvIllTests
    ''' <summary>
    ''' The test output folder, where the program, its databases and its Data folder are read from.
    ''' </summary>
    Private Shared ReadOnly Bin As String = AppDomain.CurrentDomain.BaseDirectory
    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so each test gets its own folder
    ''' name.
    ''' </summary>
    Private ReadOnly Tmp As String = Path.Combine(Path.GetTempPath(), "inv" & Guid.NewGuid().ToString("N"))

    ' What the installer leaves in the per-user folders: the three databases, System.dat (English) and the default case.
    Private Sub Install()
        ' My's CurrentUserApplicationData ends in a version folder under the company and product
        ' folders; its parent is the folder shared by all versions, where the databases are
        ' expected.
        Dim perm As String = Path.GetDirectoryName(My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData)
        Directory.CreateDirectory(perm)
        For Each db As String In New String() {"agentclient.csm", "maple.csm", "DefaultMaple.csm"}
            ' Overwrite is on so a later test starts again from the shipped databases, whatever an
            ' earlier test saved into them.
            File.Copy(Path.Combine(Bin, db), Path.Combine(perm, db), True)
        Next
        ' The form reads its language from this file's section, so each test starts from English
        ' here and the command-line argument decides the rest.
        File.WriteAllText(Path.Combine(perm, "System.dat"), "[Investment illustrator]" & vbLf & "LANGUAGE=English" & vbLf)
        ' The program's company and product names, as Application gives them to the form: the program has no such
        ' attributes, so under the test host they are its namespace.
        Dim cases As String = Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, GetType(frmInvIll).Namespace, GetType(frmInvIll).Namespace, "Cases")
        ' CreateDirectory does nothing if the folder exists, so repeated installs are fine.
        Directory.CreateDirectory(cases)
        File.Copy(Path.Combine(Bin, "Data", "SystemDefaultCase", "SystemDefault.sav"), Path.Combine(cases, "SystemDefault.sav"), True)
    End Sub

    ' Opens the form as mainModule.Main does when it is given an argument (minimized, then Load maximizes it) and runs
    ' the test on it once it is up; the form is closed afterwards.
    Private Sub WithForm(ByVal test As Action(Of frmInvIll), Optional ByVal language As String = "English", Optional ByVal session As Boolean = False)
        ' Installing before building the form matters: the constructor and Load read the
        ' databases, System.dat and the default case.
        Install()
        ' Kept so the Finally block can restore the host's own command line for later tests.
        Dim oldArgs() As String = Environment.GetCommandLineArgs()
        ' The first element stands for the program's path; the language code is "2" for French and
        ' "1" for anything else.
        Dim args() As String = {Path.Combine(Bin, "InvIllustrator.exe"), If(language = "French", "2", "1")}
        ' A session run puts the session file's name between the program path and the language
        ' code, giving three arguments.
        If session Then args = {args(0), "sessionCP.tmp", args(1)}
        ' Hands the form this command line, as if the program had been started with it.
        mono_runtime_set_main_args(args.Length, args)
        ' Config is set before the form is created, as the form depends on mainModule's settings.
        mainModule.ConfigSetting = New MiteTix.Utilities.Config()
        Dim f As New frmInvIll()
        Dim failure As Exception = Nothing
        ' A Windows Forms timer ticks on the UI thread inside ShowDialog's message loop, so the
        ' test runs on the form's own thread while the dialog is modal.
        Dim tm As New Timer()
        tm.Interval = 100
        AddHandler tm.Tick, Sub()
                                ' Stopping first makes the test run once, even if it pumps
                                ' messages long enough for another tick.
                                tm.Stop()
                                Try
                                    test(f)
                                Catch ex As Exception
                                    ' An exception cannot escape the message loop cleanly, so it
                                    ' is kept and rethrown after ShowDialog returns.
                                    failure = ex
                                Finally
                                    ' Closing ends ShowDialog whether the test passed or failed,
                                    ' so the test host is never left waiting.
                                    f.Close()
                                End Try
                            End Sub
        ' once the window is up: a tick in Load's DoEvents would run the test on a form still loading
        AddHandler f.Shown, Sub() tm.Start()
        ' The guard's exception is recorded only when the test itself has not already failed, so
        ' the first cause is the one reported.
        Dim guard As Timer = CloseWindowsAfterAMinute(Sub(ex) If failure Is Nothing Then failure = ex)
        f.WindowState = FormWindowState.Minimized
        Try
            ' Blocks until the tick's Finally closes the form.
            f.ShowDialog()
            f.Dispose()
        Finally
            ' Runs even when ShowDialog throws, so the guard cannot close windows of a later test.
            guard.Stop()
            FreeClosedWindows()
            ' Restores the saved command line so the next WithForm or other test does not see this
            ' one's language or session arguments.
            mono_runtime_set_main_args(oldArgs.Length, oldArgs)
        End Try
        ' ExceptionDispatchInfo rethrows with the original stack trace, so xUnit shows where in
        ' the test the failure happened.
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ' The form's own fields that the tests reach by name.
    Private Shared Function Field(ByVal f As frmInvIll, ByVal name As String) As Object
        ' Reads a private instance field by name; a misspelled name makes GetField return Nothing
        ' and the call fail with NullReferenceException.
        Return GetType(frmInvIll).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
    End Function

    ' Types a date into the picker's box and leaves it.
    Private Shared Sub TypeDate(ByVal dp As MiteTix.Controls.DatePicker2, ByVal d As Date)
        ' The picker is driven through its inner text box, as a user would type, rather than by
        ' setting its Value.
        Dim box As Control = Find(Of Control)(dp, "txtDate")
        ' The escaped slashes stay literal whatever the current culture's date separator, giving
        ' day/month/year digits.
        box.Text = d.ToString("dd\/MM\/yyyy")
        ' Leaving the box is what makes the picker parse and apply the typed date.
        ControlsTests.Leave(box)
    End Sub

    ''' <summary>
    ''' The same Documents\namespace\namespace folder that Install puts the Cases folder in; the
    ''' tests use it for PDF output.
    ''' </summary>
    Private Shared Function UserFolder(ByVal name As String) As String
        Return Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, GetType(frmInvIll).Namespace, GetType(frmInvIll).Namespace, name)
    End Function

    ' Answers the quote-name dialog of a save with this description.
    Private Shared Sub OnSaveName(ByVal description As String)
        ' The answer is registered before mnuSave is clicked, since the save shows this dialog
        ' modally and does not return until it is answered.
        OnDialog("frmSaveQuoteDB", Sub(d)
                                       Find(Of TextBox)(d, "TextBoxString1").Text = description
                                       Find(Of Button)(d, "btnOK").PerformClick()
                                   End Sub)
    End Sub

    ' Types a file name into the open/save file dialog and presses its Save or Open button.
    Private Shared Sub OnFileDialog(ByVal fileName As String)
        ' A polling timer, because the file dialog is modal and only exists after the menu click
        ' that shows it; it must therefore be started before that click.
        Dim tm As New Timer()
        tm.Interval = 200
        AddHandler tm.Tick, Sub()
                                For Each d As Form In Application.OpenForms
                                    ' Matches the file dialog's window by its type name and waits
                                    ' until it is visible, so its controls are in place.
                                    If d.GetType.Name = "DialogForm" AndAlso d.Visible Then
                                        ' Stopped before answering so a later file dialog is not
                                        ' answered with this name too.
                                        tm.Stop()
                                        For Each c As Control In d.Controls
                                            ' Filter combos show patterns like "(*.sav)"; any
                                            ' other combo box is taken to be the file-name box.
                                            If TypeOf c Is ComboBox AndAlso Not c.Text.Contains("(*.") Then c.Text = fileName
                                        Next
                                        For Each c As Control In d.Controls
                                            ' The same handler serves both Export (Save) and
                                            ' Import (Open).
                                            If TypeOf c Is Button AndAlso (c.Text = "Save" OrElse c.Text = "Open") Then CType(c, Button).PerformClick()
                                        Next
                                        ' Return leaves the tick handler after the first dialog is
                                        ' answered, skipping the rest of OpenForms.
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
                     ' The default case's province, shown through the combo's choice ID rather
                     ' than its display text, so the check holds in either language.
                     Assert.Equal("C_Ontario", f.cboClProv.SelectedChoiceID)
                     ' 10,000 comes from SystemDefault.sav, the default case that Install copied.
                     Assert.Equal(10000.0, f.txtCurrSav.Value)
                 End Sub)
    End Sub

    <Fact>
    Public Sub ChoosingAnIncomeToCalculateOpensThePayoutFields()
        WithForm(Sub(f)
                     ' The payout panel starts disabled and is enabled only by choosing an income
                     ' to calculate.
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
                     ' An empty choice ID leaves the province unselected, so the check before
                     ' calculating finds a missing entry.
                     f.cboClProv.SelectedChoiceID = ""
                     Dim listed As New List(Of String)
                     OnDialog("frmSoftLanding", Sub(d)
                                                    For Each it As ListViewItem In Find(Of ListView)(d, "ListView1").Items
                                                        ' The test expects column 4 of the soft-landing list
                                                        ' to hold the name of each missing control.
                                                        listed.Add(it.SubItems(4).Text)
                                                    Next
                                                End Sub)
                     f.btnF9.PerformClick()
                     Assert.Contains("cboClProv", listed)
                     ' CalcFlag stays False because the calculation did not run with an entry
                     ' missing.
                     Assert.False(f.CalcFlag)
                 End Sub)
    End Sub

    <Fact>
    Public Sub F9CalculatesAndFillsTheGridOfEachScenario()
        WithForm(Sub(f)
                     f.btnF9.PerformClick()
                     Assert.True(f.CalcFlag)
                     ' The grid is bound to a DataView of the selected scenario's year rows.
                     Dim future As DataView = CType(f.Datagrid1.DataSource, DataView)
                     Assert.True(future.Count > 10)
                     ' Year 1: 10,000 at 5 % with 500 deposited each month.
                     Dim fund1 As Double = CDbl(future(0)("Fund Value"))
                     ' The first row is year 1 of the default case; the range allows for how the
                     ' monthly deposits are compounded.
                     Assert.True(fund1 > 16700 AndAlso fund1 < 17000, fund1.ToString)

                     ' The primary tab shows another scenario of the same calculation.
                     f.TabControl1.SelectedIndex = 1
                     Assert.True(f.PrimaryTabPage.Controls.Contains(f.Datagrid1))
                     Dim primary As DataView = CType(f.Datagrid1.DataSource, DataView)
                     ' A different first-year value shows the grid really switched scenario.
                     Assert.NotEqual(fund1, CDbl(primary(0)("Fund Value")))
                     ' Row 9 is year 10, the year the today's-dollars check uses below.
                     Dim primary10 As Double = CDbl(primary(9)("Fund Value"))

                     ' Today's dollars: the same years, less the case's 2 % inflation a year.
                     f.rdoDispToday.Checked = True
                     Dim today As DataView = CType(f.Datagrid1.DataSource, DataView)
                     Assert.Equal(future.Count, today.Count)
                     ' Year 10 in today's dollars is the future value divided by 1.02^10 (about
                     ' 1.219), compared to six decimal places.
                     Assert.Equal(primary10 / 1.02 ^ 10, CDbl(today(9)("Fund Value")), 6)
                 End Sub)
    End Sub

    <Fact>
    Public Sub TheGridShowsFormattedMoneyPlainAgesAndFrenchHeadersInBothViews()
        WithForm(Sub(f)
                     f.btnF9.PerformClick()
                     ' Both views are checked, since each one sets up the grid again.
                     For Each view As RadioButton In {f.rdoDispFuture, f.rdoDispToday}
                         view.Checked = True
                         ' The column styles the grid draws with (Mono's DataGrid.CurrentTableStyle) and their text of row 1.
                         Dim style As DataGridTableStyle = CType(GetType(DataGrid).GetProperty("CurrentTableStyle", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f.Datagrid1), DataGridTableStyle)
                         ' text(c) gives the display text of row 0, column c, produced by the
                         ' column style's own formatting of the cell value.
                         Dim text As Func(Of Integer, String) = Function(c) CStr(GetType(DataGridTextBoxColumn).GetMethod("GetFormattedValue", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object)}, Nothing).Invoke(style.GridColumnStyles(c), {f.Datagrid1(0, c)}))
                         ' Column 4 is Fund Value; its header follows the French language
                         ' argument.
                         Assert.Equal("Valeur du fonds", style.GridColumnStyles(4).HeaderText)
                         ' Money in French uses a space as group separator (a no-break space,
                         ' changed to a plain one here) and no decimals, so a value such as 16 960
                         ' matches.
                         Assert.Matches("^\d{1,3}( \d{3})+$", text(4).Replace(ChrW(160), " "))
                         ' Column 1 holds ages, which are shown exactly as stored, with no money
                         ' formatting.
                         Assert.Equal(CStr(f.Datagrid1(0, 1)), text(1))
                     Next
                 End Sub, "French")
    End Sub

    <Fact>
    Public Sub ShowChartPaintsBothChartsOnTheScreen()
        WithForm(Sub(f)
                     f.btnF9.PerformClick()
                     f.rdoShowChart.Checked = True
                     ' Lets the chart boxes paint before the screen is captured.
                     Application.DoEvents()
                     For Each p As PictureBox In {f.pctChartFV, f.pctChartDW}
                         ' The screen under the picture box shows the chart's pixels.
                         Dim shot As New Bitmap(p.Width, p.Height)
                         Using g As Graphics = Graphics.FromImage(shot)
                             ' Copies what is actually on screen under the picture box, so the
                             ' test checks the drawn pixels and not just the Image property.
                             g.CopyFromScreen(p.PointToScreen(Point.Empty), Point.Empty, p.Size)
                         End Using
                         Dim chart As Bitmap = CType(p.Image, Bitmap)
                         Dim same As Integer = 0, all As Integer = 0
                         ' Sampling every 10th pixel each way keeps the comparison fast; over 90 %
                         ' of samples must match to allow for edges or overlapping windows.
                         For x As Integer = 0 To p.Width - 1 Step 10
                             For y As Integer = 0 To p.Height - 1 Step 10
                                 all += 1
                                 If shot.GetPixel(x, y).ToArgb() = chart.GetPixel(x, y).ToArgb() Then same += 1
                             Next
                         Next
                         Assert.True(same > all * 0.9, p.Name & ": " & same & " of " & all)
                     Next
                 End Sub)
    End Sub

    <Fact>
    Public Sub ProcessWritesTheReportOfTheCase()
        WithForm(Sub(f)
                     Dim pdf As String = Path.Combine(UserFolder("PDF"), "Report.pdf")
                     ' Deleting old outputs first means that File.Exists afterwards proves this
                     ' run wrote them.
                     File.Delete(pdf)
                     f.txtClFName.Value = "Anne"
                     f.txtClLName.Value = "Roy"
                     File.Delete(Path.Combine(Path.GetTempPath(), "rffv.jpg"))
                     ' A good case: no error notice (rule 5's "amount" one) comes before the report.
                     Dim notice As String = Nothing
                     ' OnDialog returns its watching timer, which is stopped right after the click
                     ' so it cannot answer a later frmOK from another step.
                     Dim watch As Timer = OnDialog("frmOK", Sub(d) notice = d.Text)
                     f.mnuProcess.PerformClick()
                     watch.Stop()
                     ' A notice would mean the case was rejected before the report.
                     Assert.Null(notice)
                     Assert.True(File.Exists(pdf))
                     ' The assertions read the report as plain text, so the searched strings must
                     ' appear literally in the PDF file.
                     Dim text As String = File.ReadAllText(pdf)
                     Assert.Contains("Client: Anne Roy", text)
                     ' An English session's report: English dates (the default case's date of birth).
                     Assert.Contains("Jun. 15, 1981", text)
                     ' The report's first-year fund value, written with English grouping.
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
                     f.mnuSave.PerformClick()
                     ' QuoteID is set by the save from the database record.
                     Dim id As Integer = f.QuoteID
                     Assert.True(id > 0)
                     ' New resets the form to the default case, which shows the save did not just
                     ' leave the values on screen.
                     f.mnuNew.PerformClick()
                     Assert.Equal(10000.0, f.txtCurrSav.Value)
                     ' a second new client's case after it
                     f.txtClFName.Value = "Bob"
                     f.txtClLName.Value = "Baker"
                     f.txtCurrSav.Value = 80000
                     OnSaveName("Baker case")
                     f.mnuSave.PerformClick()
                     Dim id2 As Integer = f.QuoteID
                     ' The second save makes a new record with a higher ID rather than overwriting
                     ' the first one.
                     Assert.True(id2 > id)
                     ' Each open is answered before the click, picking the case by the ID the save
                     ' returned.
                     OnDialog("FrmOpenCase", Sub(d) PickCase(d, id, "cmdOK"))
                     f.mnuOpen.PerformClick()
                     Assert.Equal(12345.0, f.txtCurrSav.Value)
                     OnDialog("FrmOpenCase", Sub(d) PickCase(d, id2, "cmdOK"))
                     f.mnuOpen.PerformClick()
                     ' Opening the second case brings back both its client name and its amount,
                     ' not just the amount changed by the first.
                     Assert.Equal("Baker", f.txtClLName.Text)
                     Assert.Equal(80000.0, f.txtCurrSav.Value)
                 End Sub)
    End Sub

    <Fact>
    Public Sub ExportsACaseFileAndImportsIt()
        WithForm(Sub(f)
                     ' The per-test folder keeps the exported file away from other tests' files.
                     Directory.CreateDirectory(Tmp)
                     Dim sav As String = Path.Combine(Tmp, "case.sav")
                     f.txtCurrSav.Value = 23456
                     OnFileDialog(sav)
                     f.mnuExport.PerformClick()
                     ' The exported file is checked only for the control name, as a sign that the
                     ' form's values were written into it.
                     Assert.Contains("txtCurrSav", File.ReadAllText(sav))
                     ' Reset first, so the imported value can only come from the file.
                     f.mnuNew.PerformClick()
                     OnFileDialog(sav)
                     f.mnuImport.PerformClick()
                     Assert.Equal(23456.0, f.txtCurrSav.Value)
                     ' Importing a case also recalculates it.
                     Assert.True(f.CalcFlag)
                 End Sub)
    End Sub

    <Fact>
    Public Sub SavesDefaultOneAndOpensIt()
        WithForm(Sub(f)
                     ' PerformSelect raises the menu's Select event, whose handler updates which
                     ' default slots can be opened.
                     f.mnuDefaults.PerformSelect()
                     ' Slot 1 cannot be opened while nothing has been saved into it since Install.
                     Assert.False(f.mnuDefaultOpen1.Enabled)
                     f.txtCurrSav.Value = 34567
                     f.mnuDefaultSave1.PerformClick()
                     f.mnuDefaults.PerformSelect()
                     ' Selecting the menu again picks up the slot just saved.
                     Assert.True(f.mnuDefaultOpen1.Enabled)
                     f.mnuNew.PerformClick()
                     f.mnuDefaultOpen1.PerformClick()
                     Assert.Equal(34567.0, f.txtCurrSav.Value)
                     ' Opening a saved default also recalculates.
                     Assert.True(f.CalcFlag)
                 End Sub)
    End Sub

    <Fact>
    Public Sub AgentInformationEditedShowsInTheTitle()
        WithForm(Sub(f)
                     ' A new agent entered in the agent dialog becomes the agent of the form.
                     OnDialog("AgentInfoDBForm2", Sub(d)
                                                      Find(Of Button)(d, "btnNew").PerformClick()
                                                      ' The dialog's fields are filled through the
                                                      ' controls' Value, the same way the form itself
                                                      ' reads them.
                                                      Find(Of MiteTix.Controls.TextBoxString)(d, "AgentCode").Value = "020345"
                                                      Find(Of MiteTix.Controls.TextBoxString)(d, "AgentFName").Value = "Marie"
                                                      Find(Of MiteTix.Controls.TextBoxString)(d, "AgentLName").Value = "Roy"
                                                      ' The office telephone is required too (the form opens the dialog with mandatory fields 15).
                                                      Find(Of MiteTix.Controls.TextboxMasked)(d, "AgentBusPhNo").Value = "(613)555-0100"
                                                      Find(Of Button)(d, "btnOK").PerformClick()
                                                  End Sub)
                     f.mnuAgentInfo.PerformClick()
                     ' The form puts the chosen agent's name at the end of its title.
                     Assert.EndsWith(" - Marie Roy", f.Text)
                 End Sub)
    End Sub

    <Fact>
    Public Sub ChangesLanguageAndShowsAbout()
        ' started in French with argument 2, changed to English
        WithForm(Sub(f)
                     ' "Nom" confirms the form opened in French from argument 2 before the
                     ' language is switched.
                     Assert.Equal("Nom", f.Label2.Text)
                     f.mnuLangauge.PerformClick()
                     Assert.StartsWith("Investment Illustrator", f.Text)
                     Assert.Equal("Last Name", f.Label2.Text)
                     Assert.Equal("New", f.tbNew.Text)
                     ' Spaces are removed so the check does not depend on how the amount box pads
                     ' its text.
                     Assert.Equal("$10,000.00", f.txtCurrSav.Text.Replace(" ", ""))
                     Dim about As String = Nothing
                     OnDialog("frmAbout", Sub(d) about = d.Text)
                     f.mnuHelpAbout.PerformClick()
                     ' The About dialog's caption is in English too, so it follows the language
                     ' chosen by the menu.
                     Assert.Equal("About", about)
                 End Sub, "French")
    End Sub

    <Fact>
    Public Sub CustomDepositsAndPayoutsGoToTheYearTables()
        WithForm(Sub(f)
                     OnDialog("frmAdHocDeposit", Sub(d)
                                                     ' Sets the amount (column 1) in the first row of the
                                                     ' dialog's year table before OK.
                                                     CType(d, frmAdHocDeposit).dv(0)(1) = 5000
                                                     Find(Of Button)(d, "btnOK").PerformClick()
                                                 End Sub)
                     f.btnCustDep.PerformClick()
                     ' The test expects the dialog's first row to become row 1 of the form's
                     ' deposit table.
                     Assert.Equal(5000.0, CDbl(f.ACEAdHocPremium.dt.Rows(1)(1)))

                     f.cboCalcWhat.SelectedChoiceID = "C_ImmediateIncome"
                     f.txtEndFdAtAge.Value = 90
                     ' Leaving the box applies the end age before the payout dialog builds its
                     ' years.
                     ControlsTests.Leave(f.txtEndFdAtAge)
                     OnDialog("frmAdHocPayout", Sub(d)
                                                    CType(d, frmAdHocPayout).dv(0)(1) = 2000
                                                    Find(Of Button)(d, "btnOK").PerformClick()
                                                End Sub)
                     f.btnCustPayout.PerformClick()
                     ' As with deposits, the first dialog row ends up as row 1 of the payout
                     ' table.
                     Assert.Equal(2000.0, CDbl(f.ACEAdHocPayout.dt.Rows(1)(1)))
                 End Sub)
    End Sub

    <Fact>
    Public Sub CalculatesTheDepositsTheirEndAgeOrTheIncomeThatMeetTheTarget()
        WithForm(Sub(f)
                     ' last() reads the final row of whatever the grid shows at the time, so the
                     ' tab selected matters.
                     Dim last As Func(Of DataRowView) = Function() CType(f.Datagrid1.DataSource, DataView).Cast(Of DataRowView)().Last()
                     f.cboCalcWhat.SelectedChoiceID = "C_DepositsRequired"
                     f.cboCalcKnow.SelectedChoiceID = "C_SavingsGoal"
                     f.cboAccPrd.SelectedChoiceID = "C_RRSP"
                     f.cboSubDepFreq.SelectedChoiceID = "C_Monthly"
                     f.txtSavGoal.Value = 500000
                     f.txtSubDepEndAge.Value = 65
                     f.btnF9.PerformClick()
                     Assert.Equal(65.0, CDbl(last()("Age")))
                     ' The solved deposit brings the fund to the 500,000 goal at 65, within a
                     ' dollar.
                     Assert.InRange(CDbl(last()("Fund Value")), 499999.0, 500001.0)
                     ' the deposit solved in the requested scenario is the deposit of the other two
                     Dim deposit As Double = CDbl(CType(f.Datagrid1.DataSource, DataView)(1)("Deposits"))
                     For Each tab As Integer In {1, 2}
                         f.TabControl1.SelectedIndex = tab
                         Assert.Equal(deposit, CDbl(CType(f.Datagrid1.DataSource, DataView)(1)("Deposits")))
                     Next
                     ' Back to the requested scenario, so the next last() calls read its rows.
                     f.TabControl1.SelectedIndex = 0

                     ' 3,000 a month reach the goal with deposits that end before 65
                     f.cboCalcWhat.SelectedChoiceID = "C_DepositEndAge"
                     f.txtSubDepAmt.Value = 3000
                     f.btnF9.PerformClick()
                     ' With 3,000 a month the deposits stop before 65, so the age-65 row shows
                     ' none.
                     Assert.Equal(0.0, CDbl(last()("Deposits")))
                     Assert.True(CDbl(last()("Fund Value")) >= 500000)

                     ' the income the fund pays from 65 until it is spent at 90
                     f.cboCalcWhat.SelectedChoiceID = "C_FutureIncome"
                     f.cboPOPrd.SelectedChoiceID = "C_RRIF"
                     f.cboInitInc.SelectedChoiceID = "C_Calculate"
                     f.cboPOFreq.SelectedChoiceID = "C_Monthly"
                     f.txtIncAtAge.Value = 65
                     ' Leaving the box applies the income start age before the calculation.
                     ControlsTests.Leave(f.txtIncAtAge)
                     f.txtEndFdAtAge.Value = 90
                     f.txtSubDepEndAge.Value = 64
                     f.btnF9.PerformClick()
                     ' at90 finds the age-90 row, which is not the last row once income is paid.
                     Dim at90 As Func(Of DataRowView) = Function() CType(f.Datagrid1.DataSource, DataView).Cast(Of DataRowView)().First(Function(r) CDbl(r("Age")) = 90)
                     Dim income As Double = CDbl(at90()("Withdrawals"))
                     Assert.True(income > 0)
                     ' The solved income spends the fund down to zero at 90, within a dollar.
                     Assert.InRange(CDbl(at90()("Fund Value")), -1.0, 1.0)

                     ' an ending fund value of 100,000 at 90 leaves less to pay out
                     f.txtEndFdVal.Value = 100000
                     ControlsTests.Leave(f.txtEndFdVal)
                     f.btnF9.PerformClick()
                     ' Keeping 100,000 at 90 leaves less to pay out, so the solved income must be
                     ' lower than before.
                     Assert.True(CDbl(at90()("Withdrawals")) < income)
                     Assert.InRange(CDbl(at90()("Fund Value")), 99999.0, 100001.0)
                 End Sub)
    End Sub

    <Fact>
    Public Sub CustomAmountsShowInTheRowsOfTheirYears()
        WithForm(Sub(f)
                     ' Enters the amount for the third year of the button's dialog; returns that year.
                     Dim enter As Func(Of Button, Double, Integer) =
                         Function(button, amount)
                             Dim year As Integer
                             ' The dialog is chosen by which button is passed, and its answer is
                             ' registered before the click that shows it.
                             OnDialog(If(button Is f.btnCustDep, "frmAdHocDeposit", "frmAdHocPayout"),
                                      Sub(d)
                                          Dim dv As DataView = If(TypeOf d Is frmAdHocDeposit, CType(d, frmAdHocDeposit).dv, CType(d, frmAdHocPayout).dv)
                                          ' Column 0 of the dialog's third row is its year; column
                                          ' 1 is the amount for it.
                                          year = CInt(dv(2)(0))
                                          dv(2)(1) = amount
                                          Find(Of Button)(d, "btnOK").PerformClick()
                                      End Sub)
                             ' Clicking blocks until the registered answer presses OK, so year is
                             ' set when it is returned.
                             button.PerformClick()
                             Return year
                         End Function
                     ' After F9: the column's amount in the year less the next year's.
                     Dim extra As Func(Of Integer, String, Double) =
                         Function(year, column)
                             ' Each call recalculates first, so it reads the rows of the current
                             ' inputs.
                             f.btnF9.PerformClick()
                             Dim rows As DataTable = CType(f.Datagrid1.DataSource, DataView).Table
                             ' The regular amount is the same in both years, so the difference
                             ' leaves only the custom amount; for example 11,000 with a 5,000
                             ' extra less a regular 6,000 gives 5,000.
                             Return CDbl(rows.Select("Years = " & year)(0)(column)) - CDbl(rows.Select("Years = " & (year + 1))(0)(column))
                         End Function

                     ' deposits start next year, the first year of the calculation
                     f.dpDepositStartDate.Value = New Date(f.IllustrationDate.Year + 1, 6, 28)
                     Assert.Equal(5000.0, extra(enter(f.btnCustDep, 5000), "Deposits"))

                     ' a payout entered then stays in its year when the deposits start a year earlier
                     f.cboCalcWhat.SelectedChoiceID = "C_FutureIncome"
                     f.cboPOPrd.SelectedChoiceID = "C_RRIF"
                     f.cboInitInc.SelectedChoiceID = "C_Specify"
                     f.cboPOFreq.SelectedChoiceID = "C_Annually"
                     f.txtIncAmt.Value = 4000
                     ' A fixed annual income with no indexing keeps the regular withdrawal equal
                     ' each year, as the difference in extra requires.
                     f.txtIncIndRt.Value = 0
                     f.txtIncAtAge.Value = 65
                     ControlsTests.Leave(f.txtIncAtAge)
                     ' The payout is entered before the deposit date moves, to check it keeps its
                     ' year afterwards.
                     Dim payoutYear As Integer = enter(f.btnCustPayout, 2000)
                     ' Typed through the picker so its own handling of the change runs.
                     TypeDate(f.dpDepositStartDate, f.IllustrationDate)
                     Assert.Equal(2000.0, extra(payoutYear, "Withdrawals"))
                 End Sub)
    End Sub

    <Fact>
    Public Sub TaxRateProjectedValueAndSalaryDialogsFillTheCase()
        WithForm(Sub(f)
                     ' Accepting the dialog without choosing keeps its first row.
                     OnDialog("frmMTR", Sub(d) Find(Of Button)(d, "btnOK").PerformClick())
                     f.btnMTR.PerformClick()
                     ' The first row of the rate list (Alberta).
                     Assert.Equal(39.0, f.txtClMTR.Value)

                     OnDialog("frmProjSal", Sub(d)
                                                Dim ps As frmProjSal = CType(d, frmProjSal)
                                                ps.txtClSalary.Value = 50000
                                                ps.txtClSalaryIncRt.Value = 3
                                                ps.txtClRetAge.Value = 65
                                                ' The projection is run inside the dialog before it
                                                ' closes, so its result reaches the form.
                                                ps.ProjectedSalary()
                                            End Sub)
                     f.btnProjsalary.PerformClick()
                     ' The projected salary is kept in the form's private list under the text
                     ' box's name, as a string.
                     Assert.Equal("90306", CStr(CType(Field(f, "projSalUDT"), MiteTix.Utilities.UDTSortedList).ControlList("txtClProjSal")))

                     ' an income with a purchase date other than today shows the projected value button
                     f.cboCalcWhat.SelectedChoiceID = "C_ImmediateIncome"
                     ' A purchase date one month ahead makes the form show the projected value
                     ' button.
                     TypeDate(f.dpPurchaseDate, f.IllustrationDate.AddMonths(1))
                     OnDialog("frmProjValue", Sub(d)
                                                  Dim pv As frmProjValue = CType(d, frmProjValue)
                                                  pv.dpPurchasedDate.Value = f.IllustrationDate.AddYears(-2)
                                                  pv.txtPOReqRt.Value = 5
                                                  pv.btnOK.PerformClick()
                                              End Sub)
                     f.btnProjValue.PerformClick()
                     ' 10,000 bought two years ago at 5 %.
                     Assert.InRange(f.txtCurrSav.Value, 11020.0, 11030.0)
                     ' The rate entered in the dialog is copied into the form's required-rate box.
                     Assert.Equal(5.0, f.txtPOReqRt.Value)
                 End Sub)
    End Sub

    <Fact>
    Public Sub SpecialProvisionOfALifInAlberta()
        WithForm(Sub(f)
                     f.cboCalcWhat.SelectedChoiceID = "C_ImmediateIncome"
                     f.cboClProv.SelectedChoiceID = "C_Alberta"
                     f.cboAccPrd.SelectedChoiceID = "C_RPP_LIRA"
                     f.cboPOPrd.SelectedChoiceID = "C_LIF"
                     ' The button appears only for this mix of income, province and products.
                     Assert.True(f.btnSpecialProv.Visible)
                     ' -1 is a marker that stays if the dialog never opens.
                     Dim amount As Double = -1
                     OnDialog("frmSpecialProv", Sub(d)
                                                    amount = Find(Of MiteTix.Controls.TextBoxNumber)(d, "txtUnlockAmount").Value
                                                    Find(Of Button)(d, "btnSPOk").PerformClick()
                                                End Sub)
                     f.btnSpecialProv.PerformClick()
                     ' Half of the current savings may be unlocked in Alberta when the income starts now.
                     Assert.Equal(5000.0, amount)
                     ' The unlocked amount is also kept in the form's special-provision list as a
                     ' string.
                     Assert.Equal("5000", CStr(CType(Field(f, "specialprov"), MiteTix.Utilities.UDTSortedList)("txtUnlockAmount")))
                 End Sub)
    End Sub

    <Fact>
    Public Sub IncomeStartDateBeforeTheDepositsAsksWhichToKeep()
        WithForm(Sub(f)
                     f.cboCalcWhat.SelectedChoiceID = "C_ImmediateIncome"
                     OnDialog("frmIncomeStartDate", Sub(d)
                                                        ' The second choice asks to keep the deposit start
                                                        ' date.
                                                        CType(d, frmIncomeStartDate).rdoChoice2.Checked = True
                                                        Find(Of Button)(d, "btnOK").PerformClick()
                                                    End Sub)
                     ' the earliest income start date, before the deposit start date
                     TypeDate(f.dpIncomeStartDate, f.dpIncomeStartDate.MinDate)
                     Assert.Equal(f.dpDepositStartDate.Value, f.dpIncomeStartDate.Value)
                 End Sub)
    End Sub

    <Fact>
    Public Sub StartsFromTheSessionOfGmwbAndHandsItsCaseBack()
        ' Builds the session file the form reads at start-up: the form's control values keyed by
        ' control name under "frmInvIll", saved in binary form.
        Dim qs As New MiteTix.Utilities.QuoteSave()
        Dim l As New SortedList()
        l.Add("txtCurrSav", "54321")
        l.Add("cboClProv", "C_Quebec")
        qs.ListArray.Add("frmInvIll", l)
        qs.SaveToFile(Path.Combine(Path.GetTempPath(), "sessionCP.tmp"), MiteTix.SerializeFileType.Binary)
        ' session:=True passes "sessionCP.tmp" as the first argument, so the form loads this case
        ' instead of the default.
        WithForm(Sub(f)
                     Assert.Equal(54321.0, f.txtCurrSav.Value)
                     Assert.Equal("C_Quebec", f.cboClProv.SelectedChoiceID)

                     ' Processes started by the host before the press are noted, so only the one
                     ' the button starts is killed.
                     Dim started As New List(Of Integer)(Children())
                     ' The button hands the case over and starts another program.
                     Press(f.tbGMWB)
                     For Each pid As Integer In Children()
                         ' The started program is killed so it does not keep running after the
                         ' test.
                         If Not started.Contains(pid) Then Process.GetProcessById(pid).Kill()
                     Next
                     Dim back As New MiteTix.Utilities.QuoteSave()
                     ' The form writes its case back to sessionInv.tmp before handing over.
                     back.LoadFile(Path.Combine(Path.GetTempPath(), "sessionInv.tmp"), MiteTix.SerializeFileType.Binary)
                     Assert.Equal("54321", CStr(CType(back.ListArray("frmInvIll"), SortedList)("txtCurrSav")))
                     ' The form hides once it has handed its case over.
                     Assert.False(f.Visible)
                 End Sub, session:=True)
    End Sub

    ' The processes this test host started (Linux: the parent id is the 4th field of /proc/<pid>/stat).
    Private Shared Function Children() As List(Of Integer)
        ' The trailing underscore is needed because Me is a keyword in Visual Basic.
        Dim me_ As Integer = Process.GetCurrentProcess().Id
        Dim found As New List(Of Integer)
        For Each d As String In Directory.GetDirectories("/proc")
            Dim pid As Integer
            If Integer.TryParse(Path.GetFileName(d), pid) Then
                Try
                    Dim stat As String = File.ReadAllText(Path.Combine(d, "stat"))
                    ' The process name in parentheses can hold spaces or ")", so parsing starts
                    ' after the last ")"; in "1234 (a b) S 77 …" the text after ") " is "S 77 …"
                    ' and field 1 is the parent id, 77.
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
                     ' An empty file is enough; creating it makes its deletion by Exit observable.
                     File.WriteAllText(Path.Combine(Path.GetTempPath(), "sessionCP.tmp"), "")
                     f.mnuExit.PerformClick()
                     Assert.False(f.Visible)
                     ' Exit removes the session file so a later start is not taken as a session.
                     Assert.False(File.Exists(Path.Combine(Path.GetTempPath(), "sessionCP.tmp")))
                 End Sub)
    End Sub

    ' The regression run as the regression manager starts it: "DoTestRun>" with its parameters in the Param file
    ' beside the program; each included case of the list gives <output>\<case id>.CSRComp.
    <Fact>
    Public Sub RegressionRunWritesTheResultsOfEachIncludedCase()
        Dim home As String = Path.Combine(Tmp, "home")
        ' With HOME set below, the program's per-user folder is .config/<product>/<product> under
        ' it, so its databases are put there.
        Dim perm As String = Path.Combine(home, ".config", "Inv_Illustrator", "Inv_Illustrator")
        Directory.CreateDirectory(perm)
        For Each db As String In New String() {"agentclient.csm", "maple.csm", "DefaultMaple.csm"}
            ' No overwrite here: the folder was just created for this test.
            File.Copy(Path.Combine(Bin, db), Path.Combine(perm, db))
        Next
        Dim out As String = Path.Combine(Tmp, "out")
        Directory.CreateDirectory(out)
        ' Both list entries name this same case file; only their IDs and Included flags differ.
        File.Copy(Path.Combine(Bin, "Data", "SystemDefaultCase", "SystemDefault.sav"), Path.Combine(Tmp, "a.sav"))
        ' The list names case 12 as included and 13 as excluded, so the run's output shows which
        ' cases were run.
        File.WriteAllText(Path.Combine(Tmp, "list.xml"), "<CaseList><Quote><ID>12</ID><Name>a.sav</Name><Included>1</Included></Quote>" &
                          "<Quote><ID>13</ID><Name>a.sav</Name><Included>0</Included></Quote></CaseList>")
        Dim param As String = Path.Combine(Bin, "Param")
        ' The Param line holds "DoTestRun>", then "cases", the output folder and the case list,
        ' each ending in "|"; the paths are given with backslashes.
        File.WriteAllText(param, "DoTestRun>cases|" & out.Replace("/", "\") & "|" & Path.Combine(Tmp, "list.xml").Replace("/", "\") & "|")
        Try
            ' The program is run in its own Mono process with the argument that makes it read
            ' Param.
            Dim info As New ProcessStartInfo("mono", """" & Path.Combine(Bin, "InvIllustrator.exe") & """ DoTestRun>")
            info.UseShellExecute = False
            ' A separate HOME keeps the run away from the per-user folders the form tests use.
            info.EnvironmentVariables("HOME") = home
            ' Mono's temp path comes from TMPDIR, so the program's temporary files, such as the
            ' chart images, land in Tmp.
            info.EnvironmentVariables("TMPDIR") = Tmp
            Using p As Process = Process.Start(info)
                ' The run must finish within two minutes; Using disposes the process handle either
                ' way.
                Assert.True(p.WaitForExit(120000))
            End Using
        Finally
            ' Param is deleted even on failure, so a later start of the program in bin is not
            ' taken as a regression run.
            File.Delete(param)
        End Try
        ' Case 13 has Included 0, so no result file is written for it.
        Assert.False(File.Exists(Path.Combine(out, "13.CSRComp")))
        ' The result file is named after the case ID, 12.
        Dim lines() As String = File.ReadAllLines(Path.Combine(out, "12.CSRComp"))
        ' The file begins with the first scenario's header.
        Assert.Equal("[Scenario 1]", lines(0))
        ' Row 1 of the first scenario: duration 1, the year, age 46, deposits 16,000 (10,000 + 12 x 500).
        Assert.Equal("16000", lines(2).Split(ControlChars.Tab)(4))
        ' The charts of the report were drawn.
        Assert.True(File.Exists(Path.Combine(Tmp, "rffv.jpg")))
    End Sub

End Class
