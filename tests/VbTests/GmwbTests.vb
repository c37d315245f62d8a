Imports System.IO
Imports System.Reflection
Imports Xunit
Imports GMWB

' Windows of one test take the focus from those of another: the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The GMWB collection runs one test at a time, in step with the assembly-wide setting above.
''' </summary>
<CollectionDefinition("GMWB", DisableParallelization:=True)>
Public Class GmwbCollection
End Class

' GMWB (004): its main form started as the program starts it (from bin/ with a language argument, its App.config,
' the databases in the per-user folder) and driven through its own handlers.
<Collection("GMWB")>
Public Class GmwbTests
    ''' <summary>
    ''' The test output folder, which holds GMWB.exe, its config file, the three databases and the
    ''' Data folder.
    ''' </summary>
    Private Shared ReadOnly Bin As String = AppDomain.CurrentDomain.BaseDirectory

    ''' <summary>
    ''' Reads the appSettings entries straight from a config file's XML, because
    ''' ConfigurationManager serves only the test host's own config. A key given twice keeps its
    ''' last value.
    ''' </summary>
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
        ' The host's arguments are kept so the Finally block can put them back for later tests.
        Dim oldArgs() As String = Environment.GetCommandLineArgs()
        ' The first argument is the path of the exe, as on a real command line, followed by the
        ' test's own arguments.
        Dim all As New List(Of String)({Path.Combine(Bin, "GMWB.exe")})
        all.AddRange(args)
        mono_runtime_set_main_args(all.Count, all.ToArray())
        ' GMWB.exe.config's appSettings in the test host's configuration (Mono keeps it in ClientConfigurationSystem.cfg)
        Dim loaded As Integer = Configuration.ConfigurationManager.AppSettings.Count
        Dim sys As Object = GetType(Configuration.ConfigurationManager).GetField("configSystem", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        ' Through reflection this is the live AppSettings collection of the test host's
        ' configuration, so the edits below change what the form's code reads from
        ' ConfigurationManager in this process.
        Dim settings As Configuration.KeyValueConfigurationCollection = CType(sys.GetType().GetField("cfg", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(sys), Configuration.Configuration).AppSettings.Settings
        Dim own As Specialized.NameValueCollection = AppSettingsOf(Path.Combine(Bin, "GMWB.exe.config"))
        Dim saved As New Dictionary(Of String, String)
        ' a key of the test host's config that GMWB.exe.config lacks is missing for the run as well
        Dim hostOnly As New Dictionary(Of String, String)
        ' AllKeys is an array, so keys can be removed inside the loop. Each removed key and its
        ' value go into hostOnly to be put back afterwards.
        For Each k As String In settings.AllKeys
            If own(k) IsNot Nothing Then Continue For
            hostOnly(k) = settings(k).Value
            settings.Remove(k)
        Next
        ' saved holds Nothing for a key the host did not have, so it is removed later, and the
        ' host's old value otherwise. For example, host A=x and exe A=y: saved(A) is x, the run
        ' sees y, and x comes back in Finally.
        For Each k As String In own.AllKeys
            If settings(k) Is Nothing Then
                saved(k) = Nothing
                settings.Add(k, own(k))
            Else
                saved(k) = settings(k).Value
                settings(k).Value = own(k)
            End If
        Next
        ' The databases go into the parent folder of UserAppDataPath, the per-user folder the
        ' program reads them from; CreateDirectory does nothing if it exists.
        Dim perm As String = Path.GetDirectoryName(Application.UserAppDataPath)
        Directory.CreateDirectory(perm)
        For Each db As String In New String() {"agentclient.csm", "maple.csm", "DefaultMaple.csm"}
            ' A fresh copy overwrites each database by default. With freshDatabases False an
            ' existing copy is kept, so what one Run saved is still there in the next.
            If freshDatabases Or Not File.Exists(Path.Combine(perm, db)) Then File.Copy(Path.Combine(Bin, db), Path.Combine(perm, db), True)
        Next
        ' A new Config object for each run, so a body that changes a setting, such as SaveToDB,
        ' leaves it in an object the next run no longer uses.
        mainModule.ConfigSetting = New MiteTix.Utilities.Config()

        Dim f As New frmInvIll()
        ' mainModule.Main starts the window minimized when a language argument is given
        f.WindowState = FormWindowState.Minimized
        ' failure keeps the first error from the body, from an unhandled exception in the message
        ' loop or from the guard. It is thrown only after ShowDialog has returned, since an
        ' exception inside the form's message loop would not reach xUnit.
        Dim failure As Exception = Nothing
        Dim noSave As Timer = Nothing
        ' Only the first exception is kept, so an error raised later while closing does not hide
        ' the one that caused it.
        Dim onError As Threading.ThreadExceptionEventHandler = Sub(s, e)
                                                                   If failure Is Nothing Then failure = e.Exception
                                                               End Sub
        AddHandler Application.ThreadException, onError
        ' The body runs on this timer's first tick; the tick stops the timer at once, so the body
        ' runs exactly once.
        Dim tm As New Timer()
        tm.Interval = 100
        AddHandler tm.Tick, Sub()
                                tm.Stop()
                                ' Whatever the body does, Finally clears the change flags and
                                ' closes the form, so ShowDialog always returns and the test goes
                                ' on.
                                Try
                                    body(f)
                                Catch ex As Exception
                                    failure = ex
                                Finally
                                    ' Clearing the change flags before Close keeps the ask-to-save
                                    ' question from appearing; noSave still answers No for a field
                                    ' whose change is noticed on the way out.
                                    Call Invoke(f, "ResetChangeFlags")
                                    ' a field the body left changed brings the ask-to-save question: answered No
                                    noSave = OnDialog("frmYesNo", AddressOf AnswerNo)
                                    f.Close()
                                End Try
                            End Sub
        ' once the window is up: a tick in Load's DoEvents would run the test on a form still loading
        AddHandler f.Shown, Sub() tm.Start()
        ' The guard ends the run if windows stay open too long; its error is recorded only when
        ' nothing else failed first.
        Dim guard As Timer = CloseWindowsAfterAMinute(Sub(ex) If failure Is Nothing Then failure = ex)
        Try
            ' ShowDialog runs the form's message loop; the timer, the body and every dialog it
            ' opens all run inside it until the form closes.
            f.ShowDialog()
        Finally
            guard.Stop()
            ' Timers left by OnFileDialog for a dialog that never opened are stopped and cleared,
            ' so none fires during a later test.
            For Each p As Timer In Pending
                p.Stop()
            Next
            Pending.Clear()
            f.Dispose()
            FreeClosedWindows()
            RemoveHandler Application.ThreadException, onError
            ' The arguments come back first, then each of the exe's keys is reset to the host's
            ' value or removed, then the host-only keys are added back, leaving the host's
            ' settings as they were.
            mono_runtime_set_main_args(oldArgs.Length, oldArgs)
            For Each k As String In own.AllKeys
                If saved(k) Is Nothing Then settings.Remove(k) Else settings(k).Value = saved(k)
            Next
            For Each k As String In hostOnly.Keys
                settings.Add(k, hostOnly(k))
            Next
        End Try
        ' Capture and Throw rethrow the recorded exception with its original stack trace, so the
        ' failing assertion shows where it was raised.
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ' Calls one of the form's own private members.
    Private Shared Function Invoke(ByVal f As frmInvIll, ByVal name As String, ByVal ParamArray a() As Object) As Object
        ' GetMethod matches the overload by the types of the given values; with no extra arguments
        ' the parameterless method is chosen.
        Return GetType(frmInvIll).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, Type.GetTypeArray(a), Nothing).Invoke(f, a)
    End Function

    ' No to the ask-to-save question (frmYesNo or frmYesNoSwitch).
    Private Shared Sub AnswerNo(ByVal d As Form)
        ' The dialog's own type is checked first, since each cast reaches the btnNo field of that
        ' type only.
        If TypeOf d Is frmYesNoSwitch Then
            CType(d, frmYesNoSwitch).btnNo.PerformClick()
        Else
            CType(d, frmYesNo).btnNo.PerformClick()
        End If
    End Sub

    ' One of the form's private fields.
    Private Shared Function Field(ByVal f As frmInvIll, ByVal name As String) As Object
        ' Reads a private instance field of the form by name.
        Return GetType(frmInvIll).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
    End Function

    ' Types a path into the open or save file dialog once it is shown and presses its Open/Save button.
    Private Shared Sub OnFileDialog(ByVal dlg As FileDialog, ByVal fileName As String)
        ' The dialog's window exists only once ShowDialog runs, so a timer checks for it every 100
        ' ms. It is added to Pending so Run can stop it if the dialog never opens.
        Dim tm As New Timer()
        Pending.Add(tm)
        tm.Interval = 100
        AddHandler tm.Tick, Sub()
                                Dim fl As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
                                ' form, fileNameComboBox and openSaveButton are private fields of
                                ' the FileDialog class in the Mono runtime's Windows Forms.
                                Dim frm As Form = CType(GetType(FileDialog).GetField("form", fl).GetValue(dlg), Form)
                                ' Until the dialog's window exists and is visible, the tick
                                ' returns and the timer keeps polling.
                                If frm Is Nothing OrElse Not frm.Visible Then Return
                                tm.Stop()
                                ' The path is typed into the name box and the Open or Save button
                                ' is pressed, as a user would do it; this ends the dialog's
                                ' ShowDialog.
                                CType(GetType(FileDialog).GetField("fileNameComboBox", fl).GetValue(dlg), ComboBox).Text = fileName
                                CType(GetType(FileDialog).GetField("openSaveButton", fl).GetValue(dlg), Button).PerformClick()
                            End Sub
        tm.Start()
    End Sub

    Private Shared Function GridRows(ByVal f As frmInvIll) As DataView
        ' The grid is bound to a DataView; its rows are the rows of the shown table.
        Return CType(f.dgvGMWB.DataSource, DataView)
    End Function

    <Fact>
    Public Sub StartsInEnglishWithCaptionsFilledCombosAndTheDefaultCase()
        ' Argument 1 starts the program in English, 2 in French.
        Run({"1"}, Sub(f)
                       Assert.StartsWith("Investment Illustrator", f.Text)
                       Assert.Equal("First Name", f.lblClFName.Text)
                       ' At least 13 provinces are expected, not an exact count.
                       Assert.True(f.cboClProv.Items.Count >= 13)
                       Assert.Equal("C_Ontario", f.cboClProv.SelectedChoiceID)
                       Assert.Equal(100000.0, f.txtCurrSav.Value)
                   End Sub)
    End Sub


    <Fact>
    Public Sub F9CalculatesTheTableAndADepositChangesIt()
        Run({"1"}, Sub(f)
                       ' PerformClick runs the calculation before returning; CalcFlag is True only
                       ' when it succeeded.
                       f.btnF9.PerformClick()
                       Assert.True(f.CalcFlag)
                       ' The table view is chosen so the grid holds the calculated rows.
                       f.rdoShowTbl.Checked = True
                       Dim rows As DataView = GridRows(f)
                       Assert.True(rows.Count > 10)
                       Dim fund As Double = CDbl(rows(0)("Fund Value"))
                       Assert.True(fund > 0)

                       ' A larger deposit must give a larger fund value in the first row than the
                       ' value kept from the first calculation.
                       f.txtCurrSav.Value = 200000
                       f.btnF9.PerformClick()
                       Assert.True(CDbl(GridRows(f)(0)("Fund Value")) > fund)
                       ' In today's dollars the fund value in row 9 must still not be zero.
                       f.rdoDispToday.Checked = True
                       Assert.NotEqual(CDbl(GridRows(f)(9)("Fund Value")), 0.0)
                   End Sub)
    End Sub

    <Fact>
    Public Sub F9WithAMissingFieldShowsTheSoftLandingListAndGoesToIt()
        Run({"1"}, Sub(f)
                       ' Index -1 leaves the province empty, a required field.
                       f.cboClProv.SelectedIndex = -1
                       Dim listed As New List(Of String)
                       ' OnDialog is set before the click opens the list; in this list subitem 4
                       ' holds each missing field's control name.
                       OnDialog("frmSoftLanding", Sub(d)
                                                      For Each it As ListViewItem In Find(Of ListView)(d, "ListView1").Items
                                                          listed.Add(it.SubItems(4).Text)
                                                      Next
                                                  End Sub)
                       f.btnF9.PerformClick()
                       ' The calculation does not run while a field is missing, so CalcFlag stays
                       ' False.
                       Assert.False(f.CalcFlag)
                       Assert.Contains("cboClProv", listed)
                   End Sub)
    End Sub


    <Fact>
    Public Sub F10WritesThePdfNamedAfterTheClient()
        Run({"1"}, Sub(f)
                       f.txtClFName.Value = "Ann"
                       f.txtClLName.Value = "Lee"
                       ' The PDF folder is a private field of the form; its backslashes are turned
                       ' into forward slashes for the file system here, and the file is named
                       ' after the client's first and last name plus 1.
                       Dim pdf As String = Field(f, "PDF_Folder").ToString().Replace("\", "/") & "/Ann Lee1.pdf"
                       ' An old file is deleted first, so the check below can only pass on a file
                       ' written by this run.
                       If File.Exists(pdf) Then File.Delete(pdf)
                       ' The message shown after the PDF is written is closed.
                       OnDialog("frmOK", Sub(d) d.Close())
                       f.mnuProcess.PerformClick()
                       Assert.True(File.Exists(pdf), pdf)
                       ' A PDF file starts with %PDF; the text read also holds the date of birth
                       ' in its English form.
                       Assert.StartsWith("%PDF", File.ReadAllText(pdf))
                       ' English dates in an English session (the default case's date of birth)
                       Assert.Contains("Jul. 1, 1966", File.ReadAllText(pdf))
                   End Sub)
    End Sub


    <Fact>
    Public Sub NewAsksToSaveTheChangedCaseAndStartsFromTheDefault()
        Run({"1"}, Sub(f)
                       ' The deposit is set through Value; the first name is typed into Text and
                       ' is taken only when the focus moves on.
                       f.txtCurrSav.Value = 2500
                       ' a typed name, taken when the focus moves on
                       f.txtClFName.Focus()
                       f.txtClFName.Text = "Ida"
                       f.txtCurrSav.Focus()
                       Dim question As String = Nothing
                       ' The question's text is recorded and No is pressed, so the changed case is
                       ' dropped without saving and New starts from the default.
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
                       ' The income choice is set before the first save and checked again after
                       ' that case is reopened.
                       f.cboInitInc.SelectedChoiceID = "C_WM_LifeTimeAmt"
                       Dim id As Integer = save("Ben", "Roy", 123456)
                       Assert.True(id > 0)
                       ' New between the two saves makes the second a separate case, with a larger
                       ' QuoteID.
                       f.mnuNew.PerformClick()
                       Dim id2 As Integer = save("Bob", "Chen", 275000)
                       Assert.True(id2 > id)

                       ' The fields are changed before opening, so the asserts below can pass only
                       ' if the open brings back the saved values.
                       f.txtClFName.Value = "Other"
                       f.txtCurrSav.Value = 5
                       ' The case is picked by its QuoteID in the open dialog and the named button
                       ' is pressed.
                       OnDialog("FrmOpenCase", Sub(d) PickCase(d, id, "cmdOK"))
                       f.mnuOpen.PerformClick()
                       Assert.Equal("Ben", f.txtClFName.Text)
                       Assert.Equal(123456.0, f.txtCurrSav.Value)
                       Assert.Equal("C_WM_LifeTimeAmt", f.cboInitInc.SelectedChoiceID)
                       ' both are listed, each with its client
                       Assert.Equal("Roy", f.OpenCase2.CaseData.Select("QuoteID = " & id.ToString)(0)("LastName"))
                       Assert.Equal("Chen", f.OpenCase2.CaseData.Select("QuoteID = " & id2.ToString)(0)("LastName"))
                       OnDialog("FrmOpenCase", Sub(d) PickCase(d, id2, "cmdOK"))
                       f.mnuOpen.PerformClick()
                       Assert.Equal("Bob", f.txtClFName.Text)
                       Assert.Equal(275000.0, f.txtCurrSav.Value)

                       ' The first case is deleted and the dialog left by Exit; its QuoteID is
                       ' then gone from CaseData.
                       OnDialog("FrmOpenCase", Sub(d)
                                                   PickCase(d, id, "cmdDelete")
                                                   Find(Of Button)(d, "cmdExit").PerformClick()
                                               End Sub)
                       f.mnuOpen.PerformClick()
                       Assert.Empty(f.OpenCase2.CaseData.Select("QuoteID = " & id.ToString))
                   End Sub)
    End Sub

    <Fact>
    Public Sub SavedToAFileOpensAgain()
        ' A unique file in the temp folder, so runs do not share a saved file.
        Dim sav As String = Path.Combine(Path.GetTempPath(), "gmwb" & Guid.NewGuid().ToString("N") & ".sav")
        Run({"1"}, Sub(f)
                       ' With SaveToDB OFF, Save and Open work with files through the save and
                       ' open file dialogs.
                       mainModule.ConfigSetting.SetConfigValue("SaveToDB", "OFF")
                       f.txtClFName.Value = "Cleo"
                       f.txtCurrSav.Value = 65432
                       ' The file dialog is handled before the click that opens it, because the
                       ' click returns only once the dialog is closed.
                       OnFileDialog(f.saveFileDialog1, sav)
                       f.mnuSave.PerformClick()
                       Assert.True(File.Exists(sav))

                       ' The fields are changed so the open must restore the saved name and
                       ' amount.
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
                       ' The default is saved into the per-user databases.
                       f.mnuDefaultSave1.PerformClick()
                   End Sub)
        ' freshDatabases False keeps those databases: the new session starts at the usual 100,000
        ' and shows 77,777 only after the saved default is opened.
        Run({"1"}, Sub(f)
                       Assert.Equal(100000.0, f.txtCurrSav.Value)
                       f.mnuDefaultOpen1.PerformClick()
                       Assert.Equal(77777.0, f.txtCurrSav.Value)
                   End Sub, freshDatabases:=False)
    End Sub

    <Fact>
    Public Sub StartsFromTheSessionFileInvIllustratorHandsOver()
        ' A fixed file name in the temp folder: the second run gets it by name as its first
        ' argument.
        Dim session As String = Path.Combine(Path.GetTempPath(), "sessionInv.tmp")
        Run({"1"}, Sub(f)
                       f.txtClFName.Value = "Sam"
                       f.txtCurrSav.Value = 55555
                       f.txtIncAtAge.Value = 66
                       ' SerializeShuffleData writes the form's values to the session file in the
                       ' binary format QuoteSave reads below.
                       Invoke(f, "SerializeShuffleData", session)
                   End Sub)
        ' as InvIllustrator writes it: its cboCalcWhat, none of GMWB's own mode, deposits-end, portfolio and sequence
        Dim qs As New MiteTix.Utilities.QuoteSave()
        qs.LoadFile(session, MiteTix.SerializeFileType.Binary)
        For Each k As String In {"rdoAccumPayout", "rdoPayoutOnly", "cboDpstEndAt", "chkSbsqtDpsts", "cboPortfolioAlloc", "cboSqnsOfReturns"}
            ' The form's values sit in a SortedList under its own name; removing these keys leaves
            ' the second run to fill them itself.
            CType(qs.ListArray("frmInvIll"), SortedList).Remove(k)
        Next
        qs.SaveToFile(session, MiteTix.SerializeFileType.Binary)
        ' Arguments are the session file name and then the language; the form loads the values
        ' from the file at start.
        Run({"sessionInv.tmp", "1"}, Sub(f)
                                         Assert.Equal("Sam", f.txtClFName.Text)
                                         Assert.Equal(55555.0, f.txtCurrSav.Value)
                                         Assert.True(f.rdoAccumPayout.Checked)
                                         Assert.Equal(66.0, f.txtIncAtAge.Value)
                                         Assert.Equal("C_Monthly", f.cboPOFreq.SelectedChoiceID)
                                         Dim listed As Boolean = False
                                         ' listed stays False unless the list of missing fields is
                                         ' shown, so F9 must find every field filled.
                                         OnDialog("frmSoftLanding", Sub(d) listed = True)
                                         f.btnF9.PerformClick()
                                         Assert.False(listed)
                                         Assert.True(f.CalcFlag)
                                     End Sub)
    End Sub

    <Fact>
    Public Sub ChangeLanguageRedrawsCaptionsAndMenus()
        ' started in French with argument 2, changed to English
        Run({"2"}, Sub(f)
                       Assert.Equal("Prénom", f.lblClFName.Text)
                       ' The language menu switches from French to English; captions, menus and
                       ' title are redrawn and the selected province stays.
                       f.mnuLangauge.PerformClick()
                       Assert.Equal("First Name", f.lblClFName.Text)
                       Assert.Equal("&File", f.mnuFile.Text)
                       Assert.StartsWith("Investment Illustrator", f.Text)
                       Assert.Equal("C_Ontario", f.cboClProv.SelectedChoiceID)
                   End Sub)
    End Sub

    <Fact>
    Public Sub ExitAsksToSaveOnlyAChangedCaseAndCancelKeepsTheWindow()
        ' Sets Cancel as the answer to the ask-to-save question, clicks Exit and reports whether
        ' the question was asked.
        Dim exitAsks As Func(Of frmInvIll, Boolean) = Function(f)
                                                          Dim asked As Boolean = False
                                                          OnDialog("frmYesNo", Sub(d)
                                                                                   asked = True
                                                                                   CType(d, frmYesNo).btnCancel.PerformClick()
                                                                               End Sub)
                                                          f.mnuExit.PerformClick()
                                                          Return asked
                                                      End Function
        ' the first name changed, still in its box or left with Tab
        For Each tabAway As Boolean In {False, True}
            Run({"1"}, Sub(f)
                           f.txtClFName.Focus()
                           f.txtClFName.Text = "Changed"
                           If tabAway Then f.SelectNextControl(f.txtClFName, True, True, True, True)
                           Assert.True(exitAsks(f))
                           ' Cancel keeps the form open and visible; Run then closes it with the
                           ' change flags cleared.
                           Assert.False(f.IsDisposed)
                           Assert.True(f.Visible)
                       End Sub)
        Next
        ' a case nobody edited closes without the question, and its chart images go with the window
        Dim chart As String = Path.Combine(Path.GetTempPath(), "s1fv.bmp")
        Run({"1"}, Sub(f)
                       f.btnF9.PerformClick()
                       f.rdoShowChart.Checked = True
                       Assert.True(File.Exists(chart))
                       Assert.False(exitAsks(f))
                       ' With no change the window closes at once, without the question.
                       Assert.False(f.Visible)
                   End Sub)
        Assert.False(File.Exists(chart))
    End Sub

    <Fact>
    Public Sub LumpSumDepositsAndPayoutsAreEnteredInTheirDialogs()
        Run({"1"}, Sub(f)
                       ' the policy is issued next year, the first year of the calculation
                       f.dpIPDDpstStartDate.Value = New Date(f.IllustrationDate.Year + 1, 6, 28)
                       f.dpDepositStartDate.Value = f.dpIPDDpstStartDate.Value
                       ' enters an amount for the third year a dialog offers and calculates; gives what the amount added
                       ' to the column in the row of its year, and in the row of the year before
                       Dim enter As Func(Of String, String, Double()) =
                           Function(dialog, column)
                               f.btnF9.PerformClick()
                               ' Copy makes a separate table, so the second calculation does not
                               ' change the baseline.
                               Dim before As DataTable = GridRows(f).Table.Copy()
                               Dim year As Integer
                               OnDialog(dialog, Sub(d)
                                                    If dialog = "frmAdHocPayout" Then Assert.Equal("Lump Sum Payouts", d.Text)
                                                    ' dv is a private field of the dialog; column 0 is
                                                    ' the year and column 1 the amount.
                                                    Dim dv As DataView = CType(d.GetType().GetField("dv", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(d), DataView)
                                                    year = CInt(dv(2)(0))
                                                    dv(2)(1) = 5000
                                                    Find(Of Button)(d, "btnOK").PerformClick()
                                                End Sub)
                               If dialog = "frmAdHocDeposit" Then f.btnLumpSumDpst.PerformClick() Else f.btnLumpSumPayout.PerformClick()
                               f.btnF9.PerformClick()
                               ' Each row is found by its Years value. An amount of 5000 in year y
                               ' gives {5000, 0}: it shows in its own year and not in the year
                               ' before.
                               Return {year, year - 1}.Select(Function(y) Math.Round(CDbl(GridRows(f).Table.Select("Years = " & y)(0)(column)) - CDbl(before.Select("Years = " & y)(0)(column)), 2)).ToArray()
                           End Function
                       Assert.Equal({5000.0, 0.0}, enter("frmAdHocDeposit", "Deposits"))
                       ' Payouts work the same way, adding to the Withdrawals column.
                       Assert.Equal({5000.0, 0.0}, enter("frmAdHocPayout", "Withdrawals"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub ACancelledXmlImportKeepsTheLumpSumsAndTheRules()
        Run({"1"}, Sub(f)
                       f.dpIPDDpstStartDate.Value = New Date(f.IllustrationDate.Year + 1, 6, 28)
                       f.dpDepositStartDate.Value = f.dpIPDDpstStartDate.Value
                       OnDialog("frmAdHocDeposit", Sub(d)
                                                       ' 5000 is entered in the third year of the deposit
                                                       ' dialog before the import.
                                                       CType(d.GetType().GetField("dv", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(d), DataView)(2)(1) = 5000
                                                       Find(Of Button)(d, "btnOK").PerformClick()
                                                   End Sub)
                       f.btnLumpSumDpst.PerformClick()
                       ' the file dialog of the XML import (Mono's has no name) closed, as Cancel does
                       OnDialog("", Sub(d) d.Close())
                       ' ProcessXML is private and is called through reflection.
                       Invoke(f, "ProcessXML")
                       ' After the cancel the one 5000 deposit is still there and the rules stay
                       ' on.
                       Assert.Single(f.ACEAdHocPremium.dt.Select("Value1 = 5000"))
                       Assert.True(f.myBizRule.isRuleOn)
                   End Sub)
    End Sub

    <Fact>
    Public Sub AFieldShowsItsPromptAndItsQuestionMarkButtonItsHelp()
        Run({"1"}, Sub(f)
                       ' The focus on the field puts its prompt and its limits in the status bar.
                       f.txtCurrSav.Focus()
                       ' the prompt and the field's limits
                       Assert.StartsWith("Enter the amount of the initial deposit.  Limits ($ 0.00 - $ 5,000,000.00", f.sbar.Text)

                       ' The help button opens an F1HelpWindow; DoEvents lets it show before it is
                       ' looked for among the open forms.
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
                       ' Cut empties the field; Paste puts the text into the focused last name
                       ' field.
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
        ' A fresh folder holds the registry, the ini file and the per-user data of the started
        ' program, which the environment variables below point it to.
        Dim root As String = Path.Combine(Path.GetTempPath(), "gmwbconv" & Guid.NewGuid().ToString("N"))
        Dim regDir As String = Path.Combine(root, "reg", "LocalMachine", "software", "empire financial group")
        Directory.CreateDirectory(regDir)
        ' The registry value InstallPath points to root, where the ini file is written next.
        File.WriteAllText(Path.Combine(regDir, "values.xml"), "<values><value name=""InstallPath"" type=""string"">" & root & "</value></values>")
        File.WriteAllText(Path.Combine(root, "Envision.ini"), "[Producer]" & vbLf & "AgentsName=Jane Doe" & vbLf & "Prov=16" & vbLf)
        Dim perm As String = Path.Combine(root, "GMWB", "GMWB")
        Directory.CreateDirectory(perm)
        For Each db As String In New String() {"agentclient.csm", "maple.csm", "DefaultMaple.csm"}
            File.Copy(Path.Combine(Bin, db), Path.Combine(perm, db))
        Next
        Dim agentDat As String = Path.Combine(root, "GMWB", "Agent", "agent.dat")
        Directory.CreateDirectory(Path.GetDirectoryName(agentDat))
        ' agent.dat starts empty; its growing length shows that the conversion wrote it.
        File.WriteAllText(agentDat, "")

        ' The setting is written to the config file in Bin, which the started process reads.
        Dim config As New MiteTix.Utilities.Config()
        config.PermFolder = Bin
        config.GetConfigSetting()
        config.SetConfigValue("ConvertAgentInfo", "TRUE")
        config.SetConfigSetting()
        Dim written As String
        Try
            ' A separate process starts the program as a user does; UseShellExecute must be False
            ' for EnvironmentVariables to apply.
            Dim info As New ProcessStartInfo("mono", """" & Path.Combine(Bin, "GMWB.exe") & """ 1")
            info.UseShellExecute = False
            info.EnvironmentVariables("MONO_REGISTRY_PATH") = Path.Combine(root, "reg")
            ' MONO_IOMAP set to all lets Windows-style paths match files regardless of case and
            ' slash.
            info.EnvironmentVariables("MONO_IOMAP") = "all"
            info.EnvironmentVariables("XDG_CONFIG_HOME") = root
            Using p As Process = Process.Start(info)
                Dim waited As Integer = 0
                ' Waits up to 120 times 500 ms for agent.dat to be written, then 2 s more so the
                ' setting can be written back before the process is killed.
                Do While New FileInfo(agentDat).Length = 0 And waited < 120
                    Threading.Thread.Sleep(500)
                    waited += 1
                Loop
                Threading.Thread.Sleep(2000)
                p.Kill()
            End Using
            Dim qs As New MiteTix.Utilities.QuoteSave()
            ' agent.dat is read in the SOAP format; the province is asserted as the choice
            ' C_Ontario.
            qs.LoadFile(agentDat, MiteTix.SerializeFileType.Soap)
            Assert.Equal("Jane Doe", qs.ListArray("AgentFName"))
            Assert.Equal("C_Ontario", qs.ListArray("AgentProvince"))
        Finally
            ' Finally reads what the program wrote into the setting, then sets it FALSE again so
            ' later starts do not convert.
            Dim after As New MiteTix.Utilities.Config()
            after.PermFolder = Bin
            after.GetConfigSetting()
            written = after.GetConfigValue("ConvertAgentInfo")
            after.SetConfigValue("ConvertAgentInfo", "FALSE")
            after.SetConfigSetting()
        End Try
        ' Checked after Finally, so the setting is put back to FALSE even when this assert fails.
        Assert.Equal("FALSE", written)
    End Sub

    <Fact>
    Public Sub AgentInformationFromTheDatabaseOrItsFileShowsInTheTitle()
        Run({"1"}, Sub(f)
                       Dim shown As Boolean = False
                       ' With saving to the database the database form opens, and the agent's name
                       ' ends the title.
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
                       ' Reopened, the dialog shows the saved check; Cancel leaves it unchanged.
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
                       ' the program's own version and build
                       Dim v As Version = GetType(frmInvIll).Assembly.GetName().Version
                       Assert.Equal("Version " & v.Major & "." & v.Minor & " - calculation engine " & v.Major & "." & v.Minor, line1)
                       Assert.Equal("Build " & v.Build.ToString("0000"), line2)
                   End Sub)
    End Sub

    ' Pixels of a chart's series (coloured, unlike its background, grid and text) in the upper half, left of the legend.
    Private Shared Function SeriesPixelsAboveTheMiddle(ByVal img As Image) As Integer
        ' Copying into a Bitmap allows GetPixel. Pixels whose strongest and weakest channels
        ' differ by more than 60 are counted: (200, 40, 40) differs by 160 and counts, grey (128,
        ' 128, 128) by 0 and does not.
        Dim b As New Bitmap(img)
        Dim n As Integer = 0
        ' Rows 0 to half the height and columns 0 to three quarters of the width, both ends
        ' included.
        For y As Integer = 0 To b.Height \ 2
            For x As Integer = 0 To b.Width * 3 \ 4
                Dim c As Color = b.GetPixel(x, y)
                If Math.Max(c.R, Math.Max(c.G, c.B)) - Math.Min(c.R, Math.Min(c.G, c.B)) > 60 Then n += 1
            Next
        Next
        Return n
    End Function

    <Fact>
    Public Sub ChartsAreDrawnAndADoubleClickZoomsOne()
        Run({"1"}, Sub(f)
                       f.btnF9.PerformClick()
                       f.rdoShowChart.Checked = True
                       ' the fund value line and the withdrawal bars rise into the upper half of their charts
                       Assert.True(SeriesPixelsAboveTheMiddle(f.pctChartFV.Image) > 50)
                       Assert.True(SeriesPixelsAboveTheMiddle(f.pctChartDW.Image) > 50)
                       ' a double-click shows the fund value chart larger in the zoom window
                       Dim width As Integer = 0, pixels As Integer = 0
                       OnDialog("frmZoomChart", Sub(d)
                                                    width = Find(Of PictureBox)(d, "PictureBox1").Image.Width
                                                    pixels = SeriesPixelsAboveTheMiddle(Find(Of PictureBox)(d, "PictureBox1").Image)
                                                End Sub)
                       ' OnDoubleClick is protected, so it is called through reflection to raise
                       ' the picture box's DoubleClick as a double-click would.
                       GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.pctChartFV, New Object() {EventArgs.Empty})
                       ' The zoomed chart is wider than the small one and its series still show in
                       ' the upper half.
                       Assert.True(width > f.pctChartFV.Image.Width)
                       Assert.True(pixels > 50)
                   End Sub)
    End Sub

    <Fact>
    Public Sub TheTableShowsFormattedMoneyPlainYearsAndFrenchHeadersInBothViews()
        ' Started in French; both the future and today's views are checked.
        Run({"2"}, Sub(f)
                       f.btnF9.PerformClick()
                       f.rdoShowTbl.Checked = True
                       For Each view As RadioButton In {f.rdoDispFuture, f.rdoDispToday}
                           view.Checked = True
                           Dim row As DataGridViewRow = f.dgvGMWB.Rows(0)
                           Assert.Equal("Valeur du fonds", f.dgvGMWB.Columns(4).HeaderText)
                           ' Money has space-separated thousands groups, such as 106 000;
                           ' non-breaking spaces are first turned into plain ones.
                           Assert.Matches("^\d{1,3}( \d{3})+$", CStr(row.Cells(4).FormattedValue).Replace(ChrW(160), " "))
                           ' Years show as their plain value, with no formatting.
                           Assert.Equal(CStr(row.Cells(5).Value), CStr(row.Cells(5).FormattedValue))
                       Next
                   End Sub)
    End Sub

    <Fact>
    Public Sub TheToolbarIllustrationButtonCalculates()
        Run({"1"}, Sub(f)
                       ' The toolbar button calculates like F9.
                       Press(f.tbCalculate)
                       f.rdoShowTbl.Checked = True
                       ' the default 100,000 after a year at the requested scenario's 6 %
                       Assert.Equal(106000.0, CDbl(GridRows(f)(0)("Fund Value")))
                       ' a tab change shows that scenario's table: the primary one's 4 %
                       f.TabControl1.SelectedIndex = 1
                       ' Tab 1 moves the grid onto the primary tab page and shows that scenario's
                       ' table.
                       Assert.Same(f.tpPrimaryTabPage, f.dgvGMWB.Parent)
                       Assert.Equal(104000.0, CDbl(GridRows(f)(0)("Fund Value")))
                   End Sub)
    End Sub

    <Fact>
    Public Sub DepositEndAgeSetsTheDepositEndYear()
        Run({"1"}, Sub(f)
                       f.txtSubDepEndAge.Focus()
                       f.txtSubDepEndAge.Text = "70"
                       f.txtClFName.Focus()
                       ' The end year counts from the deposit start: if the start year minus the
                       ' birth year is 59, age 70 gives 70 - 59 + 1 = 12.
                       Assert.Equal(70 - (f.dpIPDDpstStartDate.Value.Year - f.txtClAge.Value.Year) + 1, CInt(f.txtSubDepEndYear.Value))
                   End Sub)
    End Sub

    <Fact>
    Public Sub AGroupRrspTakesDepositsUntilTheEndAgeTyped()
        Run({"1"}, Sub(f)
                       ' from a non-registered plan withdrawn by SWP to a group RRSP
                       f.cboAccPrd.SelectedChoiceID = "C_Non-RRSP"
                       f.cboAccPrd.SelectedChoiceID = "C_GroupRRSP"
                       Assert.Equal("C_SWP", f.cboPOPrd.SelectedChoiceID)
                       f.txtSubDepEndAge.Focus()
                       f.txtSubDepEndAge.Text = "70"
                       f.txtClFName.Focus()
                       ' within the field's limits: not shown in the error colour
                       Assert.False(f.txtSubDepEndAge.HasError)
                       Assert.Equal(70 - (f.dpDepositStartDate.Value.Year - f.txtClAge.Value.Year) + 1, CInt(f.txtSubDepEndYear.Value))
                   End Sub)
    End Sub

    <Fact>
    Public Sub HistoryShowsTheSequenceOfReturns()
        ' the 60/40 portfolio's historical rates: the line "3 3 rate1 rate2 ..." of SOR.CSD; 100 or more is a loss
        Dim line As String = Array.Find(File.ReadAllLines(Path.Combine(Bin, "Data", "SOR.CSD")), Function(l) l.StartsWith("3 3 "))
        ' Skip(2) drops the two leading fields; the rates are parsed with the invariant culture,
        ' so a dot is the decimal sign.
        Dim rates() As Double = line.Split(" "c).Skip(2).Select(Function(r) Double.Parse(r, Globalization.CultureInfo.InvariantCulture)).ToArray()
        Run({"1"}, Sub(f)
                       Dim year1 As Object = Nothing, average As String = Nothing
                       f.cboPortfolioAlloc.SelectedChoiceID = "C_PA_60%Fixed"
                       f.cboSqnsOfReturns.SelectedChoiceID = "C_SOR_Historical"
                       Assert.True(f.btnHistory.Enabled)
                       OnDialog("frmSOR", Sub(d)
                                              ' Cell 1 of the first row holds the first year's
                                              ' rate.
                                              year1 = CType(d, frmSOR).dgvSOR.Rows(0).Cells(1).Value
                                              average = CType(d, frmSOR).lblSORAvgRate.Text
                                          End Sub)
                       f.btnHistory.PerformClick()
                       Assert.Equal(rates(0), CDbl(year1))
                       ' A rate of 100 or more is a loss: 112.5 counts as -12.5. The average of
                       ' the mapped rates, with two decimals, must match the label.
                       Assert.Equal(rates.Select(Function(r) If(r >= 100, 100 - r, r)).Average().ToString("0.00"), average)
                   End Sub)
    End Sub

    <Fact>
    Public Sub InvIllustratorIsLaunchedWithTheSession()
        Dim session As String = Path.Combine(Path.GetTempPath(), "sessionCP.tmp")
        ' A stale session file is deleted, so the one read below is this run's.
        If File.Exists(session) Then File.Delete(session)
        ' InvIllustrator's own databases where its installer leaves them, so the started program stays up
        Dim invPerm As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Inv_Illustrator", "Inv_Illustrator")
        Directory.CreateDirectory(invPerm)
        For Each db As String In New String() {"agentclient.csm", "maple.csm", "DefaultMaple.csm"}
            File.Copy(Path.Combine(Bin, db), Path.Combine(invPerm, db), True)
        Next
        ' Ids of the processes already running, so only a new process is examined below.
        Dim before As New HashSet(Of Integer)(Array.ConvertAll(Process.GetProcesses(), Function(p) p.Id))
        Dim question As String = Nothing
        Run({"1"}, Sub(f)
                       f.txtClFName.Focus()
                       f.txtClFName.Text = "Zoe"
                       ' The question is recorded and No is pressed, so the program is switched
                       ' without saving.
                       OnDialog("frmYesNoSwitch", Sub(d)
                                                      question = CType(d, frmYesNoSwitch).Label1.Text
                                                      AnswerNo(d)
                                                  End Sub)
                       Press(f.tbInvIll)
                   End Sub)
        ' the program the button started, with the session file and the language: ended here by its id
        Dim started As String = Nothing
        For Each p As Process In Process.GetProcesses()
            ' On Linux /proc/<id>/cmdline holds the arguments separated by NUL characters; they
            ' become spaces so the session name and language can be matched.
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
        ' The session file holds the typed first name in the form's list.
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
                       ' The SWP case with LWA is exported to the file.
                       f.mnuExport.PerformClick()

                       ' A changed plan type must be replaced by the exported one on import.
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
