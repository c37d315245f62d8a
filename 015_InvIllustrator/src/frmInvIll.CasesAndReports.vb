Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Data.OleDb
Imports MiteTix.Controls
Imports MiteTix.Utilities

''' <summary>
''' The fields and members that frmInvIll uses but that only GMWB's twin of this form declares, or
''' that no file defines. Each follows its callers in this program and its GMWB twin.
''' </summary>
Partial Public Class frmInvIll
    Inherits System.Windows.Forms.Form

    Private Agent_Folder As String
    ''' <summary>
    ''' Path of the agent-preferences file that GetAgentPrefUDT loads, in binary format, when the
    ''' configuration does not save to the database.
    ''' </summary>
    Dim agentPrefFile As String
    ''' <summary>
    ''' Cleared by VeryNewCase and ClearDataGridandPictures, and passed to TabControlRule when the
    ''' language changes.
    ''' </summary>
    Friend CalcFlag As Boolean = False
    ''' <summary>
    ''' CalcResult1 to CalcResult3 are the three result grids that CallReport hands to the report
    ''' caller and WriteCSRComp writes out. Nothing in this file fills them.
    ''' </summary>
    Dim CalcResult1(,) As Double
    Dim CalcResult2(,) As Double
    Dim CalcResult3(,) As Double
    Dim CalcResult2D1(,) As Double
    Public Company As String
    Dim furtureColumns() As Int32
    Dim todayColumns() As Int32
    ''' <summary>
    ''' Passed unchanged to both report paths in CallReport, the PDF path and the interactive one.
    ''' </summary>
    Friend iiReport_Engine As String
    Friend isCalcable As Boolean = False
    ''' <summary>
    ''' Raised whenever results or captions change: on a language switch, when the grid and pictures
    ''' are cleared, and when session data is loaded.
    ''' </summary>
    Friend isCalcResultUpdatedForChart As Boolean = True
    Friend isLoadingSessionData As Boolean = False
    Friend isProjValue As Boolean = False
    Friend isRecalcable As Boolean = False
    ''' <summary>
    ''' In a regression run no dialog is shown and the agent form is skipped. GoToPDF always chooses
    ''' PDF, and the written PDF is not opened in a viewer.
    ''' </summary>
    Friend isRegression As Boolean = False
    Friend isSpecialProvision As Boolean = False
    Private LegAge As Integer
    Public mycommandline As String
    ''' <summary>
    ''' Evaluated when the form instance is created, so a form left open past midnight keeps the
    ''' earlier day. VeryNewCase makes this the illustration date.
    ''' </summary>
    Friend mytoday As Date = Today
    Private OSBitVersion As Integer
    ''' <summary>
    ''' The final home of each report PDF. GeneratePdfFileNumber scans this folder to find a free
    ''' file name.
    ''' </summary>
    Private PDF_Folder As String
    ''' <summary>
    ''' The starting folder of the open and save dialogs, and the folder LoadDefault reads
    ''' SystemDefault.sav from.
    ''' </summary>
    Private Quotesave_Folder As String
    Private RB_Folder As String
    Private RBName As String
    Private Reports_Folder As String
    Friend ShowIncomeStartDate As Boolean = False
    Private version As String
    Private BuildNo As String
    Private mycurval As String
    Public myval As String

    ''' <summary>
    ''' The two groups of names share the values 1 to 5. For example, CurrentMinimum and
    ''' Requested_Future are both 1, and NeedsWantsMinimum and Requested_Today are both 4. A stored
    ''' number therefore cannot show which group's name was meant.
    ''' </summary>
    Public Enum SenarioType As Integer
        CurrentMinimum = 1
        CurrentMaximum = 2
        AccountBalance = 3
        NeedsWantsMinimum = 4
        NeedsWantsMaximum = 5
        ' The tab names used by BizRules: requested, primary and alternate are the minimum,
        ' maximum and account-balance slices, in future or today's dollars.
        Requested_Future = 1
        Primary_Future = 2
        Alternate_Future = 3
        Requested_Today = 4
        Primary_Today = 5
        Alternate_Today = 6
    End Enum

#Region "Start up"

    Private Sub GetVersionAndBuildNo()
        Dim v As System.Version = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
        version = v.Major.ToString & "." & v.Minor.ToString
        BuildNo = v.Build.ToString
    End Sub

    ''' <summary>
    ''' Shows the company logo named in the configuration (Logofile, or Logofilefr in French).
    ''' </summary>
    Private Sub CosmeticConfig()
        Dim logoFile As String
        If Language = LanguageTypes.English Then
            logoFile = ConfigSetting.GetConfigValue("Logofile")
        Else
            logoFile = ConfigSetting.GetConfigValue("Logofilefr")
        End If
        ' The logo path is taken relative to the program's start folder. An empty setting and a
        ' missing file both leave the logo blank rather than failing.
        If logoFile <> "" AndAlso File.Exists(Path.Combine(Application.StartupPath, logoFile)) Then
            Logo.Image = New Bitmap(Path.Combine(Application.StartupPath, logoFile))
        Else
            Logo.Image = Nothing
        End If
    End Sub

    ''' <summary>
    ''' In database mode a first start has no agent yet: the agent form is shown until one is saved.
    ''' </summary>
    Private Sub GatherAgentInfo()
        ' The setting is compared after ToUpper, so "on", "On" and "ON" all select database mode.
        If ConfigSetting.GetConfigValue("SaveToDB").ToUpper = "ON" Then
            Dim q As New AgentClientQuote
            q.connectionString = agentConnectionString
            ' The agent form is modal, so a regression run skips it to avoid waiting on a user
            ' even when no agent exists.
            If q.GetNumberOfAgents() = 0 AndAlso Not isRegression Then
                Dim myInfoDB As New MiteTix.AgentInfoDB.AgentInfoDBForm2(Language, agentConnectionString, True, 15)
                myInfoDB.ShowDialog(Me)
                myInfoDB.Dispose()
            End If
            q = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Shows the form in the other language: the extenders keep both languages of what they loaded
    ''' at start, so only the column they show changes.
    ''' </summary>
    Private Sub InitGuiLanguage()
        ' Rules are switched off while the extenders refresh, so changed captions and items do not
        ' fire rule handlers. Afterwards the saved state is restored rather than forced on.
        Dim isRule As Boolean = myBizRule.isRuleOn
        myBizRule.isRuleOn = False
        InitGuiLanguageforNonIIControls()
        TitleEx1.Language = Language
        TitleEx1.RefreshCaptions()
        TitleEx1.RefreshItemsDueToLangugaeChange()
        MessageEx1.Language = Language
        MessageEx1.RefreshMessages(Nothing, Nothing)
        F1HelpMessageEx1.Language = Language
        F1HelpMessageEx1.RefreshF1HelpMessages()
        myBizRule.isRuleOn = isRule

        ' The logo, general rules, title and tab rules are redone only after the rule switch is
        ' back to its saved state, since they depend on the new language.
        CosmeticConfig()
        myBizRule.GeneralRule()
        Me.Text = GetTitle()
        isCalcResultUpdatedForChart = True
        myBizRule.TabControlRule(CalcFlag)
    End Sub

    ''' <summary>
    ''' The menus, toolbar, tabs and grid headers are plain Windows controls that the caption
    ''' extender does not reach.
    ''' </summary>
    Private Sub InitGuiLanguageforNonIIControls()
        If Language = LanguageTypes.English Then
            ' The culture of the whole UI thread follows the language, so numbers and dates on the
            ' form format accordingly. CallReport sets en-CA for the report and then restores this
            ' culture.
            Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-CA", False)
            OpenCase2.Language = OpenCase.LanguageTypes.English
            tbNew.Text = "New"
            tbOpen.Text = "Open"
            tbSave.Text = "Save"
            tbAgent.Text = "Agent Info"
            tbCalculate.Text = "Process"
            tbLanguage.Text = "en français"
            tbExit.Text = "Exit"
            mnuFile.Text = "&File"
            mnuNew.Text = "&New"
            mnuOpen.Text = "&Open ..."
            mnuSave.Text = "&Save ..."
            mnuImport.Text = "&Import"
            mnuExport.Text = "&Export"
            mnuExit.Text = "E&xit"
            mnuEdit.Text = "&Edit"
            mnuCut.Text = "C&ut"
            mnuCopy.Text = "&Copy"
            mnuPaste.Text = "&Paste"
            mnuView.Text = "&View"
            mnuProcess.Text = "Reports"
            MenuItem1.Text = "Calculation"
            mnuOptions.Text = "Options"
            mnuAgentInfo.Text = "Agent Information"
            mnuAgentPref.Text = "Agent Preferences"
            mnuLangauge.Text = "Change Language"
            mnuHelp.Text = "&Help"
            mnuHelpAbout.Text = "About Investment Illustrator"
            mnuUserGuide.Text = "User's Guide"
            mnuDefaults.Text = "Defaults"
            mnuDefaultSave1.Text = "Save as Default 1"
            mnuDefaultSave2.Text = "Save as Default 2"
            mnuDefaultSave3.Text = "Save as Default 3"
            mnuFactory1.Text = "Restore Default Illustration 1"
            mnuFactory2.Text = "Restore Default Illustration 2"
            mnuFactory3.Text = "Restore Default Illustration 3"
            RequestedTabPage.Text = "Requested"
            PrimaryTabPage.Text = "Primary"
            AlternateTabPage.Text = "Alternate"
            DataGridTextBoxColumn1.HeaderText = "Duration"
            DataGridTextBoxColumn2.HeaderText = "Age*"
            DataGridTextBoxColumn3.HeaderText = "Deposits"
            DataGridTextBoxColumn4.HeaderText = "Withdrawals"
            DataGridTextBoxColumn5.HeaderText = "Fund Value"
            DataGridTextBoxColumn6.HeaderText = "Years"
        Else
            Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("fr-CA", False)
            OpenCase2.Language = OpenCase.LanguageTypes.French
            tbNew.Text = "Nouveau"
            tbOpen.Text = "Ouvrir"
            tbSave.Text = "Enregistrer"
            tbAgent.Text = "Conseiller"
            tbCalculate.Text = "Traiter"
            tbLanguage.Text = "in English"
            tbExit.Text = "Quitter"
            mnuFile.Text = "&Fichier"
            mnuNew.Text = "&Nouveau"
            mnuOpen.Text = "&Ouvrir ..."
            mnuSave.Text = "&Enregistrer ..."
            mnuImport.Text = "&Importer"
            mnuExport.Text = "E&xporter"
            mnuExit.Text = "&Quitter"
            mnuEdit.Text = "&Édition"
            mnuCut.Text = "Co&uper"
            mnuCopy.Text = "&Copier"
            mnuPaste.Text = "Co&ller"
            mnuView.Text = "&Affichage"
            mnuProcess.Text = "Relevés"
            MenuItem1.Text = "Calcul"
            mnuOptions.Text = "Options"
            mnuAgentInfo.Text = "Renseignements sur le conseiller"
            mnuAgentPref.Text = "Préférences du conseiller"
            mnuLangauge.Text = "Changer de langue"
            mnuHelp.Text = "&Aide"
            mnuHelpAbout.Text = "À propos de l'Illustrateur de placements"
            mnuUserGuide.Text = "Guide de l'utilisateur"
            mnuDefaults.Text = "Valeurs par défaut"
            mnuDefaultSave1.Text = "Enregistrer comme défaut 1"
            mnuDefaultSave2.Text = "Enregistrer comme défaut 2"
            mnuDefaultSave3.Text = "Enregistrer comme défaut 3"
            mnuFactory1.Text = "Rétablir l'illustration par défaut 1"
            mnuFactory2.Text = "Rétablir l'illustration par défaut 2"
            mnuFactory3.Text = "Rétablir l'illustration par défaut 3"
            RequestedTabPage.Text = "Demandé"
            PrimaryTabPage.Text = "Principal"
            AlternateTabPage.Text = "Autre"
            DataGridTextBoxColumn1.HeaderText = "Durée"
            DataGridTextBoxColumn2.HeaderText = "Âge*"
            DataGridTextBoxColumn3.HeaderText = "Dépôts"
            DataGridTextBoxColumn4.HeaderText = "Retraits"
            DataGridTextBoxColumn5.HeaderText = "Valeur du fonds"
            DataGridTextBoxColumn6.HeaderText = "Années"
        End If
    End Sub

#End Region

#Region "Cases"

    ''' <summary>
    ''' Empties the form and sets the illustration date and the dates that follow from it.
    ''' </summary>
    Private Sub VeryNewCase()
        ' Rules stay off while every field is reset, then return to their previous state. NewCase
        ' relies on LoadDefault to turn them on.
        Dim isRule As Boolean = myBizRule.isRuleOn
        myBizRule.isRuleOn = False
        CalcResult = Nothing
        CalcFlag = False
        IllustrationDate = mytoday
        QuoteID = 0
        QuoteFileName = ""
        QuoteName = ""
        ' Fresh lists replace the sub-dialog data, so no projected value or special provision
        ' survives from the previous case. The special-provision marker image goes with them.
        projvalueudt = New UDTSortedList
        specialprov = New UDTSortedList
        btnSpecialProv.Image = Nothing
        myBizRule.InitAll(Me)
        myBizRule.FeedUpComboBoxes()
        ClearDataGridandPictures()
        ' FillFromListArray and SaveAsQuote clear this flag again once a case has come from, or
        ' gone to, a file.
        isNewedOne = True
        myBizRule.isRuleOn = isRule
    End Sub

    ''' <summary>
    ''' Starts a new case from the default case.
    ''' </summary>
    Private Sub NewCase()
        VeryNewCase()
        LoadDefault()
    End Sub

    ''' <summary>
    ''' Loads the default case, Data\SystemDefaultCase\SystemDefault.sav copied to the quote folder
    ''' at start, then applies the rules.
    ''' </summary>
    Private Sub LoadDefault()
        myBizRule.isRuleOn = False
        ' OpenQuoteFile's result is ignored. If the default cannot be read, the form keeps what
        ' VeryNewCase left, and the rules still run on it.
        OpenQuoteFile(Quotesave_Folder & "\SystemDefault.sav")
        ' OpenQuoteFile recorded the default's path as the current file. Clearing it keeps the
        ' save dialog from offering SystemDefault.sav as the name.
        QuoteFileName = ""
        myBizRule.isRuleOn = True
        myBizRule.GeneralRule()
        ' Flags are reset after GeneralRule, so values the rules adjust do not count as user
        ' edits.
        ResetChangeFlags()
    End Sub

    ''' <summary>
    ''' Loads the case GMWB handed over in TempFolder\sessionCP.tmp.
    ''' </summary>
    Private Sub LoadShuffleData()
        Dim qs As New QuoteSave
        myBizRule.isRuleOn = False
        Try
            ' The hand-over file is binary, unlike the Soap quote files. Any failure in loading or
            ' filling is only logged, and the rules are then applied to whatever the form holds.
            qs.LoadFile(TempFolder & "\sessionCP.tmp", MiteTix.SerializeFileType.Binary)
            FillFromListArray(qs.ListArray)
        Catch ex As Exception
            Debug.WriteLine("LoadShuffleData")
        End Try
        myBizRule.isRuleOn = True
        myBizRule.GeneralRule()
        ResetChangeFlags()
    End Sub

    ''' <summary>
    ''' Puts a loaded list array on the form: this form's list, then the three sub-dialog lists
    ''' when the file has them.
    ''' </summary>
    Private Sub FillFromListArray(ByVal myList As SortedList)
        CalcResult = Nothing
        ' A list with no entry under the form's name is taken as this form's own flat list.
        ' Otherwise the nested entry is used, which is the layout LaunchGMWB writes.
        If myList(Me.Name) Is Nothing Then
            myUDT.ControlList = myList
        Else
            myUDT.ControlList = myList(Me.Name)
        End If
        ' projSalUDT is replaced only when the file carries it, so without one it keeps the
        ' previous case's list. The two lists below are rebuilt every time.
        If myList("frmProjSal") IsNot Nothing Then projSalUDT.ControlList = myList("frmProjSal")
        projvalueudt = New UDTSortedList
        specialprov = New UDTSortedList
        If myList("frmProjValue") IsNot Nothing Then projvalueudt.ControlList = myList("frmProjValue")
        If myList("fromSpecialProv") IsNot Nothing Then specialprov.ControlList = myList("fromSpecialProv")
        ' A missing or zero unlock amount shows no marker. Any other amount shows the first image
        ' of ImageList2 on the special-provision button; ResetLockProv removes it again.
        If specialprov("txtUnlockAmount") Is Nothing OrElse specialprov("txtUnlockAmount") = 0 Then
            btnSpecialProv.Image = Nothing
        Else
            btnSpecialProv.Image = ImageList2.Images.Item(0)
        End If

        ' The year tables are captured before InitAll and FillControls run, so they can be put
        ' back if filling leaves them Nothing.
        Dim premiumDT As DataTable = ACEAdHocPremium.dt
        Dim payoutDT As DataTable = ACEAdHocPayout.dt
        myBizRule.FeedUpComboBoxes()
        myBizRule.InitAll(Me)
        myUDT.FillControls(Me)
        ' A case saved without lump sums keeps the empty year tables.
        If ACEAdHocPremium.dt Is Nothing Then ACEAdHocPremium.dt = premiumDT
        If ACEAdHocPayout.dt Is Nothing Then ACEAdHocPayout.dt = payoutDT
        ' Called after the controls are filled, so it receives the purchase date of the case just
        ' loaded.
        myBizRule.OnPurchasedateRetrieveCOOP(myUDT.Item("dpPurchaseDate"))
        isNewedOne = False
    End Sub

    ''' <summary>
    ''' The Soap load is the only guarded step. On failure it returns False before the form, the
    ''' snapshot list or the grid is touched. A failure while filling reaches the caller.
    ''' </summary>
    Private Function OpenQuoteFile(ByVal fileName As String) As Boolean
        Dim qs As New QuoteSave
        Try
            qs.LoadFile(fileName, MiteTix.SerializeFileType.Soap)
        Catch ex As Exception
            Debug.WriteLine("OpenQuoteFile")
            Return False
        End Try
        ' Drops the snapshot of the last calculated inputs taken by CreatControlListClone, since
        ' it belongs to the previous case.
        ControlListTmp.Clear()
        ClearDataGridandPictures()
        FillFromListArray(qs.ListArray)
        QuoteFileName = fileName
        Return True
    End Function

    ''' <summary>
    ''' The case is put on the form as for a user, so the form (minimized in a regression run) is
    ''' made visible first: only visible entries go into the control list the calculation reads.
    ''' </summary>
    Private Sub OpenQuoteForRegression(ByVal fileName As String)
        Visible = True
        OpenQuoteFile(fileName)
    End Sub

    ''' <summary>
    ''' Rules are off while the quote loads, then applied once; the calculation follows.
    ''' </summary>
    Private Sub DoFileOpenProcess()
        ' The calculation runs only when a file was chosen and loaded. Cancelling, or a failed
        ' load, leaves the case on the form as it was.
        openFileDialog1.InitialDirectory = Quotesave_Folder
        If openFileDialog1.ShowDialog(Me) = DialogResult.OK Then
            myBizRule.isRuleOn = False
            Dim bIsQuoteOpen As Boolean = OpenQuoteFile(openFileDialog1.FileName)
            myBizRule.isRuleOn = True
            If bIsQuoteOpen Then
                ' FixedLimitRule runs before GeneralRule. The change flags are reset after both,
                ' so rule adjustments are not treated as edits before CalculationI runs.
                myBizRule.FixedLimitRule()
                myBizRule.GeneralRule()
                ResetChangeFlags()
                CalculationI()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the open-case dialog on the cases of maple.csm; its OK handler loads the case.
    ''' </summary>
    Private Sub DoDBOpenProcess()
        Dim q As New AgentClientQuote
        q.connectionString = mapleConnectionString
        OpenCase2.CaseData = q.GetDataTable("qAgentClientQuote")
        ' CurrentAgentID is the integer form of the string GetAgentID returns.
        OpenCase2.CurrentAgentID = CInt(GetAgentID())
        q = Nothing
        myBizRule.isRuleOn = False
        ' QuoteID is zeroed first, so a positive value after the dialog shows that its OK handler
        ' loaded a case. Cancelling leaves it 0 and skips the rules and the calculation.
        QuoteID = 0
        OpenCase2.ShowDialog()
        myBizRule.isRuleOn = True
        If QuoteID > 0 Then
            myBizRule.GeneralRule()
            CalculationI()
        End If
    End Sub

    Private Sub SaveAsQuote()
        saveFileDialog1.InitialDirectory = Quotesave_Folder
        ' The dialog always opens in the quote folder, and is prefilled with the current file's
        ' name when there is one.
        If QuoteFileName <> "" Then saveFileDialog1.FileName = Path.GetFileName(QuoteFileName)
        If saveFileDialog1.ShowDialog(Me) = DialogResult.OK Then
            Dim myQuote As New QuoteSave
            ' FillListArray builds ListArray. It is saved in Soap format, the format OpenQuoteFile
            ' reads back. On cancel nothing is written and the change flags stay set.
            FillListArray()
            myQuote.ListArray = ListArray
            myQuote.SaveToFile(saveFileDialog1.FileName, MiteTix.SerializeFileType.Soap)
            QuoteFileName = saveFileDialog1.FileName
            ResetChangeFlags()
            isNewedOne = False
        End If
    End Sub

    Private Sub SaveAsQuoteToDB()
        Dim myFrmSaveQuoteDB As New frmSaveQuoteDB(Language, connectionString, TempFolder, MFSName)
        If myFrmSaveQuoteDB.ShowDialog(Me) = DialogResult.OK Then
            ' OK with a blank or all-space description saves nothing. The trimmed description
            ' becomes QuoteName before SaveUserDataToDB runs.
            If myFrmSaveQuoteDB.Description.Trim().Length > 0 Then
                QuoteName = myFrmSaveQuoteDB.Description.Trim()
                SaveUserDataToDB()
            End If
        End If
        myFrmSaveQuoteDB.Dispose()
    End Sub

    ''' <summary>
    ''' Loads default number id from the defaults database onto cleared results. It then marks
    ''' charts stale and fills a missing inflation rate. The rule switch is not changed here.
    ''' </summary>
    Private Sub OpenDefaultFromDb(ByVal id As Integer)
        ControlListTmp.Clear()
        ClearDataGridandPictures()
        DeserializeDefaultDatafromDB(DefaultConnectionString, id)
        GetSessionData()
        GetInfaltionRate()
    End Sub

    ''' <summary>
    ''' Marks every entry field as unchanged, so a later change is seen against the case as it now
    ''' stands.
    ''' </summary>
    Private Sub ResetChangeFlags()
        ' Delegates to the overload that takes a control, starting from the form itself.
        ResetChangeFlags(Me)
    End Sub

    ''' <summary>
    ''' After a case is loaded the charts and report images of the previous one are stale.
    ''' </summary>
    Private Sub GetSessionData()
        isCalcResultUpdatedForChart = True
        isNewReportForChart = True
    End Sub

    ''' <summary>
    ''' A case saved without an inflation rate gets the default rate.
    ''' </summary>
    Private Sub GetInfaltionRate()
        ' Only a case with no inflation entry at all gets the default. A stored value is left as
        ' it is.
        If myUDT.Item("txtInflationRate") Is Nothing Then
            txtInflationRate.Value = defaultInflationRate
        End If
    End Sub

    Private Sub ClearDataGridandPictures()
        CalcResult = Nothing
        CalcFlag = False
        ' DataTable.Clear removes the rows but keeps the columns, so the grid bound to
        ' GridDataTable stays set up.
        GridDataTable.Clear()
        pctChartDW.Image = Nothing
        pctChartFV.Image = Nothing
        isCalcResultUpdatedForChart = True
    End Sub

#End Region

#Region "Calculation and report"

    ''' <summary>
    ''' The first enabled amount field, to which the "enter at least one amount" error is tied.
    ''' </summary>
    Private Function GetFirstLiveControl() As Control
        ' The array order is the priority. For example, with txtSavGoal disabled and txtCurrSav
        ' enabled and visible, txtCurrSav is returned. When all five are hidden or disabled the
        ' result is Nothing.
        Dim c As Control
        For Each c In New Control() {txtSavGoal, txtCurrSav, txtSubDepAmt, txtIncAmt, txtEndFdVal}
            If c.Enabled And c.Visible Then Return c
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The payout twin of runfordeposit: resets the payout table to the payout years.
    ''' </summary>
    Private Sub runforaddhog()
        Dim StartYear As Integer
        Dim VisibleStartYear As Integer
        Dim EndYear As Integer
        ' The three values come back ByRef from the rules object and size the payout year table.
        myBizRule.GetStartEndValuesOfPayout(StartYear, EndYear, VisibleStartYear)
        ACEAdHocPayout.ResetArray(StartYear, EndYear, VisibleStartYear)
        ACEAdHocPayout.dt.TableName = "LumpSumXXX"
        ' The payout form is built only so makedv can run on the table. It is not shown, and the
        ' table is read back before the form is disposed.
        Dim frm As New frmAdHocPayout(Language, connectionString, TempFolder, MFSName, IllustrationDate)
        frm.dt = ACEAdHocPayout.dt
        frm.makedv()
        ACEAdHocPayout.dt = frm.dt
        frm.Dispose()
        myBizRule.CheckACEAdHocPayout()
    End Sub

    ''' <summary>
    ''' Gives a table its single Double column, Value1, the one column CopyAdhocRowData reads and
    ''' writes. Calling it twice on one table throws, because column names must be unique.
    ''' </summary>
    Private Sub CreateAdhocTable(ByVal myDataTable As DataTable)
        Dim myDataColumn As DataColumn

        myDataColumn = New DataColumn
        myDataColumn.DataType = System.Type.GetType("System.Double")
        myDataColumn.ColumnName = "Value1"
        myDataColumn.ReadOnly = False
        myDataColumn.Unique = False

        myDataTable.Columns.Add(myDataColumn)
    End Sub

    ''' <summary>
    ''' Only Value1 is copied, row by row in the source's order, so the target ends with the same
    ''' row count. A Nothing source leaves the target empty rather than failing.
    ''' </summary>
    Private Sub CopyAdhocRowData(ByVal myDataTable As DataTable, ByVal sourceTable As DataTable)
        myDataTable.Clear()
        If sourceTable Is Nothing Then Exit Sub
        Dim i As Integer
        Dim myDataRow As DataRow
        For i = 0 To sourceTable.Rows.Count - 1
            myDataRow = myDataTable.NewRow
            myDataRow("Value1") = sourceTable.Rows(i)("Value1")
            myDataTable.Rows.Add(myDataRow)
        Next
    End Sub

    ''' <summary>
    ''' Takes the snapshot that CheckReCalcablity compares against: every key and value of
    ''' ControlList, plus both lump-sum tables. Keys are unique in a SortedList, so each Add
    ''' succeeds on the cleared list.
    ''' </summary>
    Private Sub CreatControlListClone()
        ControlListTmp.Clear()
        Dim i As Integer
        For i = 0 To ControlList.Count - 1
            ControlListTmp.Add(ControlList.GetKey(i), ControlList.Item(ControlList.GetKey(i)))
        Next
        CopyAdhocRowData(AdhocPremiumDTTmp, ACEAdHocPremium.dt)
        CopyAdhocRowData(AdhocPayoutDTTmp, ACEAdHocPayout.dt)
    End Sub

    ''' <summary>
    ''' Once CheckReCalcablity2 returns True for one control, the remaining controls are skipped.
    ''' That result then passes through the comparisons of both lump-sum tables against their
    ''' snapshots.
    ''' </summary>
    Private Function CheckReCalcablity() As Boolean
        Dim bComp As Boolean = False
        Dim c As Control
        For Each c In New Control() {cboClProv, txtClAge, txtSpAge, chkSpDOB, txtClMTR, txtInflationRate, cboCalcWhat, cboCalcKnow, _
                txtSavGoal, txtSavGoalAge, txtCurrSav, txtAccReqRt, cboAccPrd, txtSubDepAmt, cboSubDepFreq, txtSubDepIndRt, _
                txtSubDepEndAge, txtEmplrMax, txtEmplrMaxPercent, cboPOPrd, cboInitInc, cboPOFreq, txtIncAmt, txtIncIndRt, _
                txtIncAtAge, txtPOReqRt, txtEndFdVal, txtEndFdAtAge, dpDepositStartDate, dpIncomeStartDate, dpPurchaseDate}
            If Not bComp Then bComp = CheckReCalcablity2(c)
        Next
        bComp = CheckReCalcablity3(AdhocPremiumDTTmp, ACEAdHocPremium.dt, bComp)
        bComp = CheckReCalcablity3(AdhocPayoutDTTmp, ACEAdHocPayout.dt, bComp)
        Return bComp
    End Function

    ''' <summary>
    ''' Copies every entry into OutList, turning Nothing values into "". SortedList.Add throws on a
    ''' key OutList already holds, so the two lists must not share keys.
    ''' </summary>
    Private Sub MergeList1and1(ByVal list As System.Collections.SortedList, ByRef OutList As System.Collections.SortedList)
        Dim i As Integer

        If list Is Nothing Then Exit Sub
        For i = 0 To list.Count - 1
            If list.Item(list.GetKey(i)) Is Nothing Then
                OutList.Add(list.GetKey(i), "")
            Else
                OutList.Add(list.GetKey(i), list.Item(list.GetKey(i)))
            End If
        Next
    End Sub

    ''' <summary>
    ''' The first list merged wins: a key already in ReportList is skipped. In CallCalcReport the
    ''' form's list goes in before the agent's, so a key present in both keeps the form's value.
    ''' Nothing values become "".
    ''' </summary>
    Private Sub MergeList(ByVal list As System.Collections.SortedList)
        Dim i As Integer
        If list Is Nothing Then Exit Sub
        For i = 0 To list.Count - 1
            If Not ReportList.ContainsKey(list.GetKey(i)) Then
                If list.Item(list.GetKey(i)) Is Nothing Then
                    ReportList.Add(list.GetKey(i), "")
                Else
                    ReportList.Add(list.GetKey(i), list.Item(list.GetKey(i)))
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Checks in order: the entries, the client's names, the agent's names; the first failure shows
    ''' its dialog and stops.
    ''' </summary>
    Private Sub CallCalcReport()
        ' When the entries fail the mandatory check, CallSoftLanding runs instead of any error
        ' dialog.
        If CheckMandate() Then
            If CheckReportabilityClientNames() Then
                ' The income start age is updated before the control list is filled, so the report
                ' receives the new age. ReportList is rebuilt from scratch on every call.
                UpdateIncomeStartAge()
                myUDT.FillControlList(Me)
                ControlList = myUDT.ControlList
                GetAgentUDT()
                ReportList.Clear()
                MergeList(myUDT.ControlList)
                MergeList(agentUDT.ControlList)
                If CheckReportabilityAgentInfo() Then
                    CallCalcReport1()
                Else
                    ShowRule2Error()
                End If
            Else
                ShowRule1Error()
            End If
        Else
            CallSoftLanding()
        End If
    End Sub

    ''' <summary>
    ''' The file-mode key chkGoToPDF must read "TRUE", and the database key GoToPDF must read "YES",
    ''' both compared case-insensitively. A database null converts to an empty string and selects
    ''' the interactive report. With neither key, PDF is chosen.
    ''' </summary>
    Private Function GoToPDF() As Boolean
        If isRegression Then Return True
        If agentPrefUDT.ControlList("chkGoToPDF") IsNot Nothing Then
            Return agentPrefUDT.ControlList("chkGoToPDF").ToString.ToUpper = "TRUE"
        End If
        If agentPrefUDT.ControlList("GoToPDF") IsNot Nothing Then
            Return agentPrefUDT.ControlList("GoToPDF").ToString.ToUpper = "YES"
        End If
        Return True
    End Function

    ''' <summary>
    ''' Returns the smallest number from 1 up with no matching file. For example, if "Ann Lee1.pdf"
    ''' and "Ann Lee2.pdf" exist, it returns 3. The trimmed names are joined by one space and the
    ''' number follows with no separator, matching the name CallReport builds.
    ''' </summary>
    Private Function GeneratePdfFileNumber() As Integer
        Dim i As Integer = 1
        Dim baseFileName As String = Trim(txtClFName.Text) & " " & Trim(txtClLName.Text)
        While System.IO.File.Exists(PDF_Folder & "\" & baseFileName & i.ToString & ".pdf")
            i += 1
        End While
        Return i
    End Function

    ''' <summary>
    ''' Writes the report as a PDF named after the client in PDF_Folder and opens it, or starts the
    ''' interactive report engine when the agent prefers that.
    ''' </summary>
    Private Sub CallReport()
        Dim culInfo As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        ' The report is always produced in en-CA formatting whatever the form's language. The
        ' previous culture is put back at the end.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-CA", False)
        Dim objRepCaller As New MiteTix.Reports.ReportCaller

        If GoToPDF() Then
            Dim pdfFileNumber As Integer = GeneratePdfFileNumber()
            Dim fName As String = PDF_Folder & "\" & Trim(txtClFName.Text) & " " & Trim(txtClLName.Text) & pdfFileNumber.ToString & ".pdf"
            Try
                objRepCaller.CreatePDF(m_wndRep, ReportList, CalcResult1, CalcResult2, CalcResult3, Reports_Folder, RBName, RB_Folder, TempFolder, Language.ToString, version, iiReport_Engine, pdfFileNumber)
                ' The report engine's output is looked for as TempFolder\<number>.pdf, then copied
                ' under the client's name and removed. If it is absent, nothing is copied and
                ' LastReportFile keeps its old value.
                If System.IO.File.Exists(TempFolder & "\" & pdfFileNumber.ToString & ".pdf") Then
                    System.IO.File.Copy(TempFolder & "\" & pdfFileNumber.ToString & ".pdf", fName)
                    System.IO.File.Delete(TempFolder & "\" & pdfFileNumber.ToString & ".pdf")
                    LastReportFile = fName
                    If Not isRegression Then
                        Try
                            ' A failure to open a viewer is caught on its own, so LastReportFile
                            ' is already set for the file just written.
                            OpenSomething(fName)
                        Catch ex As Exception
                            Debug.WriteLine("CallReport: no PDF viewer")
                        End Try
                    End If
                End If
            Catch ex As Exception
                Debug.WriteLine("CallReport")
            End Try
        Else
            ' The interactive engine is given PDF_Folder, whereas the PDF path gets TempFolder and
            ' a file number.
            objRepCaller.DoRep(m_wndRep, ReportList, CalcResult1, CalcResult2, CalcResult3, Reports_Folder, RBName, RB_Folder, PDF_Folder, Language.ToString, version, iiReport_Engine)
        End If

        ' The engine's report object is kept from whichever path ran.
        objReportInstance = objRepCaller.objRep
        isNewReportForChart = True
        objRepCaller = Nothing
        System.Threading.Thread.CurrentThread.CurrentCulture = culInfo
    End Sub

    ''' <summary>
    ''' The last PDF this form wrote.
    ''' </summary>
    Friend LastReportFile As String = ""

    ''' <summary>
    ''' The regression output of one case, OutputFolder\&lt;id&gt;.CSRComp: the three result grids
    ''' of the calculation, one row per line, tab-separated, in en-CA number format.
    ''' </summary>
    Private Sub WriteCSRComp(ByVal sOutputFolder As String, ByVal iquoteid As Integer)
        Dim ci As New System.Globalization.CultureInfo("en-CA", False)
        ' An existing file for the same id is overwritten.
        Dim sw As New StreamWriter(sOutputFolder & "\" & iquoteid.ToString & ".CSRComp", False)
        Dim grid(,) As Double
        Dim n As Integer = 0
        Dim grids As New List(Of Double(,))
        grids.Add(CalcResult1)
        grids.Add(CalcResult2)
        grids.Add(CalcResult3)
        For Each grid In grids
            n += 1
            ' The header is written for all three scenarios, so a grid that is Nothing leaves a
            ' header with no rows beneath it.
            sw.WriteLine("[Scenario " & n.ToString & "]")
            If grid IsNot Nothing Then
                Dim i, j As Integer
                For i = 0 To grid.GetUpperBound(0)
                    ' Sized by the upper bound of the second dimension, so there is one string per
                    ' column.
                    Dim parts(grid.GetUpperBound(1)) As String
                    For j = 0 To grid.GetUpperBound(1)
                        ' en-CA uses a decimal point and general format has no grouping, so 1234.5
                        ' is written as 1234.5 on any machine.
                        parts(j) = grid(i, j).ToString(ci)
                    Next
                    sw.WriteLine(String.Join(vbTab, parts))
                Next
            End If
        Next
        sw.Close()
    End Sub

    ''' <summary>
    ''' Builds 3 × 2 × 2 = 12 stems, each deleted with and without "_F", so 24 files in all, such as
    ''' rffv.jpg and atdw_F.jpg.
    ''' </summary>
    Friend Sub DeleteChartFiles()
        Dim s As String
        For Each s In New String() {"r", "p", "a"}
            Dim t As String
            For Each t In New String() {"f", "t"}
                Dim c As String
                For Each c In New String() {"fv", "dw"}
                    DeleteFile(TempFolder & "\" & s & t & c & ".jpg")
                    DeleteFile(TempFolder & "\" & s & t & c & "_F.jpg")
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' The key chooses the message and the title follows the language. Regression runs return at
    ''' once, so a batch never waits on a dialog.
    ''' </summary>
    Private Sub ShowRuleError(ByVal key As String, ByVal titleE As String, ByVal titleF As String)
        If isRegression Then Exit Sub
        Dim frm As New frmOK(Language, connectionString, TempFolder, MFSName, key)
        If Language = LanguageTypes.English Then
            frm.Text = titleE
        Else
            frm.Text = titleF
        End If
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub

    Sub ShowRule1Error()
        ShowRuleError("LabelRule1", "First Name and Surname", "Prénom et nom")
    End Sub

    Sub ShowRule2Error()
        ShowRuleError("LabelRule2", "Agent Information", "Renseignements sur le conseiller")
    End Sub

    Sub ShowRule3Error()
        ShowRuleError("LabelRule3", "Calculation Error", "Erreur dans le calcul")
    End Sub

    ''' <summary>
    ''' Rules 5 and 8 share one title but show different messages.
    ''' </summary>
    Sub ShowRule5Error()
        ShowRuleError("LabelRule5", "Amount Calculation Error", "Erreur dans le calcul du montant")
    End Sub

    Sub ShowRule8Error()
        ShowRuleError("LabelRule8", "Amount Calculation Error", "Erreur dans le calcul du montant")
    End Sub

    Private Sub ShowMessage(ByVal titleKey As String, ByVal msgKey As String)
        If isRegression Then Exit Sub
        ' Shows the message for msgKey with no title set.
        Dim frm As New frmOK(Language, connectionString, TempFolder, MFSName, msgKey)
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub

#End Region

#Region "Agent"

    Private Sub GetAgentPrefUDT()
        If mainModule.ConfigSetting.GetConfigValue("SaveToDB").ToUpper = "ON" Then
            Dim connection2 As OleDbConnection = New OleDbConnection(agentConnectionString)
            Dim agentID As String = GetAgentID()
            Dim command As OleDbCommand
            Dim reader As OleDbDataReader

            connection2.Open()
            ' OleDb binds parameters by position to the ? marker, so the parameter's name does not
            ' matter.
            command = New OleDbCommand("Select * from AgentPreferences where agentID=?", connection2)
            command.Parameters.AddWithValue("@agentID", CInt(agentID))
            reader = command.ExecuteReader()
            ' Only GoToPDF is taken from the row, and the list is cleared only when a row exists.
            ' An agent with no preferences row keeps the previous list.
            If reader.HasRows Then
                reader.Read()
                agentPrefUDT.ControlList.Clear()
                agentPrefUDT.ControlList.Add("GoToPDF", reader.Item("GoToPDF"))
            End If
            connection2.Close()
        Else
            Dim myQS1 As New QuoteSave
            Try
                ' A failed load is ignored, and the list becomes whatever the fresh QuoteSave
                ' holds.
                myQS1.LoadFile(agentPrefFile, MiteTix.SerializeFileType.Binary)
            Catch ex As Exception
            End Try
            agentPrefUDT.ControlList = myQS1.ListArray
        End If
    End Sub

    Private Sub ResetLockProv()
        ' With no unlock amount there is nothing to remove and the button is left as it is.
        If specialprov("txtUnlockAmount") Is Nothing Then
            Exit Sub
        Else
            ' RemoveItem takes a control, so a throwaway control named txtUnlockAmount is built
            ' only to identify the entry.
            Dim txtUnlockAmount As New TextBoxNumber
            txtUnlockAmount.Name = "txtUnlockAmount"
            specialprov.RemoveItem(txtUnlockAmount)
            btnSpecialProv.Image = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Hands the case to GMWB in TempFolder\sessionInv.tmp and starts it with that file and the
    ''' language.
    ''' </summary>
    Private Sub LaunchGMWB()
        Dim gmwbPath As String = Path.Combine(Application.StartupPath, "GMWB.exe")
        ' Without GMWB.exe beside this program, rule 7's dialog is shown and no hand-over file is
        ' written.
        If Not File.Exists(gmwbPath) Then
            ShowRuleError("LabelRule7", "Launching Class Plus", "Lancement de Catégorie Plus")
            Exit Sub
        End If
        Dim shuffleSave As New QuoteSave
        ' Only this form's list goes out, nested under the form's name, the layout
        ' FillFromListArray recognises. The format is binary, as LoadShuffleData reads.
        myUDT.FillControlList(Me)
        ControlList = myUDT.ControlList
        ListArray.Clear()
        ListArray.Add(Me.Name, ControlList)
        shuffleSave.ListArray = ListArray
        shuffleSave.SaveToFile(TempFolder & "\sessionInv.tmp", MiteTix.SerializeFileType.Binary)
        Dim myProcess As New Process
        myProcess.StartInfo.FileName = gmwbPath
        ' The second argument is 1 for English and 2 for French. Only the bare file name is
        ' passed.
        If Language = LanguageTypes.English Then
            myProcess.StartInfo.Arguments = "sessionInv.tmp 1"
        Else
            myProcess.StartInfo.Arguments = "sessionInv.tmp 2"
        End If
        Try
            myProcess.Start()
            ' The flags are reset and the form closes only when the process started, so the
            ' handed-over case counts as unchanged. A failed start shows rule 9's dialog and
            ' leaves the form open.
            ResetChangeFlags()
            Me.Close()
        Catch ex As Exception
            ShowRuleError("LabelRule9", "Launching Class Plus", "Lancement de Catégorie Plus")
        End Try
    End Sub

#End Region

End Class
