Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Data.OleDb
Imports MiteTix
Imports MiteTix.Controls
Imports MiteTix.Utilities

''' <summary>
''' The members frmInvIll calls that no file defines. Each follows its callers here, its name and
''' its twin in InvIllustrator's frmInvIll.
''' </summary>
Partial Public Class frmInvIll
    Inherits System.Windows.Forms.Form

#Region "Start up"

    Private Sub GetVersionAndBuildNo()
        Dim v As System.Version = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
        version = v.Major.ToString & "." & v.Minor.ToString
        versionCP = version
        BuildNo = v.Build.ToString
    End Sub

    ''' <summary>
    ''' Shows the company logo named in the configuration (Logofile, or Logofilefr in French).
    ''' </summary>
    Private Sub CosmeticConfig()
        If Language = LanguageTypes.English Then
            ShowMyLogo(ConfigSetting.GetConfigValue("Logofile"), Logo)
        Else
            ShowMyLogo(ConfigSetting.GetConfigValue("Logofilefr"), Logo)
        End If
    End Sub

    ''' <summary>
    ''' In database mode a first start has no agent yet: the agent form is shown so one is entered.
    ''' </summary>
    Private Sub GatherAgentInfo()
        If ConfigSetting.GetConfigValue("SaveToDB").ToUpper = "ON" Then
            Dim q As New AgentClientQuote
            q.connectionString = agentConnectionString
            If q.GetNumberOfAgents() = 0 AndAlso Not isRegression Then
                Dim myInfoDB As New MiteTix.AgentInfoDB.AgentInfoDBForm2(Language, agentConnectionString, True, 7)
                myInfoDB.ShowDialog(Me)
                myInfoDB.Dispose()
            End If
            q = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Redraws every caption, list, prompt and help text in the current language. The extenders
    ''' keep the tables they loaded at start, so only their language changes here.
    ''' </summary>
    Private Sub InitGuiLanguage()
        Dim isRule As Boolean = myBizRule.isRuleOn
        myBizRule.isRuleOn = False
        TitleEx1.Language = Language
        TitleEx1.RefreshCaptions()
        TitleEx1.RefreshItemsDueToLangugaeChange()

        MessageEx1.Language = Language
        MessageEx1.RefreshMessages(Nothing, Nothing)

        F1HelpMessageEx1.Language = Language
        F1HelpMessageEx1.RefreshF1HelpMessages()
        myBizRule.isRuleOn = isRule

        CosmeticConfig()
        InitGuiLanguageforNonIIControls()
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
            Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-CA", False)
            OpenCase2.Language = OpenCase.LanguageTypes.English
            tbNew.Text = "New"
            tbOpen.Text = "Open"
            tbSave.Text = "Save"
            tbAgent.Text = "Advisor"
            tbReport.Text = "Reports"
            tbCalculate.Text = "Illustration"
            tbLanguage.Text = "Language"
            tbInvIll.Text = "Inv. Ill."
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
            mnuCalculation.Text = "Calculation"
            mnuOptions.Text = "Options"
            mnuAgentInfo.Text = "Agent Information"
            mnuAgentPref.Text = "Agent Preferences"
            mnuLangauge.Text = "Change Language"
            mnuHelp.Text = "&Help"
            mnuHelpAbout.Text = "About Harborview Investment Illustrator"
            mnuUserGuide.Text = "User's Guide"
            mnuDefaults.Text = "Defaults"
            mnuDefaultSave1.Text = "Save as Default 1"
            mnuDefaultSave2.Text = "Save as Default 2"
            mnuDefaultSave3.Text = "Save as Default 3"
            mnuFactory1.Text = "Restore Default Illustration 1"
            mnuFactory2.Text = "Restore Default Illustration 2"
            mnuFactory3.Text = "Restore Default Illustration 3"
            tpRequestedTabPage.Text = "Scenario1"
            tpPrimaryTabPage.Text = "Scenario2"
            tpAlternateTabPage.Text = "Alternate"
        Else
            Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("fr-CA", False)
            OpenCase2.Language = OpenCase.LanguageTypes.French
            tbNew.Text = "Nouveau"
            tbOpen.Text = "Ouvrir"
            tbSave.Text = "Enregistrer"
            tbAgent.Text = "Conseiller"
            tbReport.Text = "Relevés"
            tbCalculate.Text = "Illustration"
            tbLanguage.Text = "Langue"
            tbInvIll.Text = "Ill. plac."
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
            mnuCalculation.Text = "Calcul"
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
            tpRequestedTabPage.Text = "Scénario 1"
            tpPrimaryTabPage.Text = "Scénario 2"
            tpAlternateTabPage.Text = "Autre"
        End If
        SetDataGridColumStyles()
    End Sub

#End Region

#Region "Cases"

    ''' <summary>
    ''' Empties the form: no results, today's illustration date, no quote, empty dialog lists.
    ''' </summary>
    Private Sub VeryNewCase()
        Dim isRule As Boolean = myBizRule.isRuleOn
        myBizRule.isRuleOn = False
        CalcResult = Nothing
        CalcFlag = False
        IllustrationDate = mytoday
        QuoteID = 0
        QuoteFileName = ""
        QuoteName = ""
        projvalueudt = New UDTSortedList
        specialprov = New UDTSortedList
        btnSpecialProv.Image = Nothing
        myBizRule.FeedUpComboBoxes()
        myBizRule.InitAll(Me)
        ClearDataGridandPictures()
        isNewedOne = True
        myBizRule.isRuleOn = isRule
    End Sub

    ''' <summary>
    ''' Asks to save a changed case first, then starts again from the default case.
    ''' </summary>
    Private Sub NewCase()
        myUDT.FillControlList(Me)
        CheckChanges()
        If isChanged Then
            Dim myFrm As New frmYesNoforNew(Language, connectionString, TempFolder, MFSName)
            If myFrm.ShowDialog(Me) = DialogResult.Yes Then
                If ConfigSetting.GetConfigValue("SaveToDB").ToUpper = "ON" Then
                    SaveAsQuoteToDB()
                Else
                    SaveAsQuote()
                End If
            End If
            myFrm.Dispose()
        End If
        VeryNewCase()
        LoadDefault()
        txtClFName.Focus()
    End Sub

    ''' <summary>
    ''' Loads the default case, Data\SystemDefaultCase\SystemClassDefault.sav copied to the quote
    ''' folder at start, then turns the rules on and applies them.
    ''' </summary>
    Private Sub LoadDefault()
        myBizRule.isRuleOn = False
        OpenQuoteFile(Quotesave_Folder & "\SystemClassDefault.sav")
        QuoteFileName = ""
        myBizRule.isRuleOn = True
        myBizRule.GeneralRule()
        ResetChangeFlags()
    End Sub

    ''' <summary>
    ''' Loads the case InvIllustrator handed over in TempFolder\sessionInv.tmp: the mirror of
    ''' SerializeShuffleData.
    ''' </summary>
    Private Sub LoadShuffleData()
        Dim shuffleLoad As New QuoteSave
        myBizRule.isRuleOn = False
        Try
            shuffleLoad.LoadFile(TempFolder & "\sessionInv.tmp", SerializeFileType.Binary)
            MapInvIllControls(CType(shuffleLoad.ListArray(Me.Name), SortedList))
            FillFromListArray(shuffleLoad.ListArray)
        Catch ex As Exception
            Debug.WriteLine("LoadShuffleData")
        End Try
        myBizRule.isRuleOn = True
        myBizRule.GeneralRule()
        ResetChangeFlags()
        isNewedOne = False
    End Sub

    ''' <summary>
    ''' The reverse of MapGMWBControls: InvIllustrator's future or immediate income gives the mode, and its
    ''' deposit-end and income ages the deposits-end choice, its deposit amount the subsequent deposits. Its
    ''' requested rate is a fixed rate: a case without a sequence of returns and portfolio gets those of the
    ''' default case (fixed rate, 100% fixed).
    ''' </summary>
    Private Sub MapInvIllControls(ByVal list As SortedList)
        list(rdoAccumPayout.Name) = (CStr(list(cboCalcWhat.Name)) = "C_FutureIncome").ToString
        list(rdoPayoutOnly.Name) = (CStr(list(cboCalcWhat.Name)) = "C_ImmediateIncome").ToString
        list(cboDpstEndAt.Name) = "C_Age"
        If list(chkSbsqtDpsts.Name) Is Nothing Then list(chkSbsqtDpsts.Name) = (Val(list(txtSubDepAmt.Name)) > 0).ToString
        If list(cboSqnsOfReturns.Name) Is Nothing Then list(cboSqnsOfReturns.Name) = "C_SOR_FixedRate"
        If list(cboPortfolioAlloc.Name) Is Nothing Then list(cboPortfolioAlloc.Name) = "C_PA_100%Fixed"
    End Sub

    ''' <summary>
    ''' Puts a loaded list array on the form: this form's list, then the dialog lists the file has.
    ''' </summary>
    Private Sub FillFromListArray(ByVal myList As SortedList)
        CalcResult = Nothing
        If myList(Me.Name) Is Nothing Then
            myUDT.ControlList = myList
        Else
            myUDT.ControlList = CType(myList(Me.Name), SortedList)
        End If
        projvalueudt = New UDTSortedList
        specialprov = New UDTSortedList
        If myList("frmProjSal") IsNot Nothing Then projSalUDT.ControlList = CType(myList("frmProjSal"), SortedList)
        If myList("frmProjValue") IsNot Nothing Then projvalueudt.ControlList = CType(myList("frmProjValue"), SortedList)
        If myList("fromSpecialProv") IsNot Nothing Then specialprov.ControlList = CType(myList("fromSpecialProv"), SortedList)

        myBizRule.FeedUpComboBoxes()
        myBizRule.InitAll(Me)
        isRetrievingCase = True
        myUDT.FillControls(Me)
        FillFromRuleLists()
        isRetrievingCase = False
        GetSessionData()
        isNewedOne = False
    End Sub

    ''' <summary>
    ''' After a load with the rules off: the rules give the lists of the loaded products once, and the
    ''' values that only those lists hold (a payout product such as SWP, LWA) are filled again.
    ''' </summary>
    Private Sub FillFromRuleLists()
        myBizRule.isRuleOn = True
        myBizRule.GeneralRule()
        myBizRule.isRuleOn = False
        myUDT.FillControls(Me)
        myBizRule.RefreshWithdrawalMethod()
        myUDT.FillControl(cboInitInc)
    End Sub

    Private Function OpenQuoteFile(ByVal fileName As String) As Boolean
        Dim qs As New QuoteSave
        Try
            qs.LoadFile(fileName, SerializeFileType.Soap)
        Catch ex As Exception
            Debug.WriteLine("OpenQuoteFile")
            Return False
        End Try
        ControlListTmp.Clear()
        ClearDataGridandPictures()
        FillFromListArray(qs.ListArray)
        QuoteFileName = fileName
        Return True
    End Function

    ''' <summary>
    ''' Lets the user pick a .sav file and loads it; False when nothing was loaded.
    ''' </summary>
    Private Function OpenQuote() As Boolean
        openFileDialog1.InitialDirectory = Quotesave_Folder
        If openFileDialog1.ShowDialog(Me) = DialogResult.OK Then
            Return OpenQuoteFile(openFileDialog1.FileName)
        End If
        Return False
    End Function

    ''' <summary>
    ''' Shows the open-case dialog on the cases of maple.csm; its OK handler loads the case and its
    ''' Delete handler deletes one.
    ''' </summary>
    Private Sub OpenQuoteFromDB()
        Dim aq As New AgentClientQuote
        aq.connectionString = mapleConnectionString
        OpenCase2.CaseData = aq.GetDataTable("qAgentClientQuote")
        OpenCase2.CurrentAgentID = CInt(GetAgentID())
        aq = Nothing
        OpenCase2.ShowDialog()
    End Sub

    Private Sub OpenDefaultFromDb(ByVal id As Integer)
        ControlListTmp.Clear()
        ClearDataGridandPictures()
        DeserializeDefaultDatafromDB(DefaultConnectionString, id)
        GetSessionData()
    End Sub

    Private Sub SaveAsQuote()
        saveFileDialog1.InitialDirectory = Quotesave_Folder
        If QuoteFileName <> "" Then saveFileDialog1.FileName = Path.GetFileName(QuoteFileName)
        If saveFileDialog1.ShowDialog(Me) = DialogResult.OK Then
            Dim myQuote As New QuoteSave
            FillListArray()
            myQuote.ListArray = ListArray
            myQuote.SaveToFile(saveFileDialog1.FileName, SerializeFileType.Soap)
            QuoteFileName = saveFileDialog1.FileName
            ResetChangeFlags()
            isNewedOne = False
        End If
    End Sub

    Private Sub SaveAsQuoteToDB()
        Dim mySaveToDB As New frmSaveQuoteDB(Language, connectionString, TempFolder, MFSName)
        If mySaveToDB.ShowDialog(Me) = DialogResult.OK Then
            If mySaveToDB.Description.Trim.Length > 0 Then
                QuoteName = mySaveToDB.Description.Trim
                SaveUserDataToDB()
            End If
        End If
        mySaveToDB.Dispose()
    End Sub

    ''' <summary>
    ''' Marks every entry field as unchanged, so a later change is seen against the case as it now
    ''' stands.
    ''' </summary>
    Private Sub ResetChangeFlags()
        ResetChangeFlags(Me)
        isChanged = False
    End Sub

    ''' <summary>
    ''' Sets isChanged when any entry field changed since the last ResetChangeFlags.
    ''' </summary>
    Private Sub CheckChanges()
        isChanged = CheckChanges(Me)
    End Sub

    Private Function CheckChanges(ByVal parent As Control) As Boolean
        Dim c As Control
        For Each c In parent.Controls
            If TypeOf c Is TextBoxNumber Then
                If CType(c, TextBoxNumber).IsChanged Then Return True
            ElseIf TypeOf c Is TextBoxString Then
                If CType(c, TextBoxString).IsChanged Then Return True
            ElseIf TypeOf c Is MiteTix.Controls.ComboBox Then
                If CType(c, MiteTix.Controls.ComboBox).IsChanged Then Return True
            ElseIf TypeOf c Is MiteTix.Controls.CheckBox Then
                If CType(c, MiteTix.Controls.CheckBox).IsChanged Then Return True
            ElseIf TypeOf c Is MiteTix.Controls.RadioButton Then
                If CType(c, MiteTix.Controls.RadioButton).IsChanged Then Return True
            ElseIf TypeOf c Is DatePicker Then
                If CType(c, DatePicker).IsChanged Then Return True
            ElseIf TypeOf c Is DatePicker2 Then
                If CType(c, DatePicker2).IsChanged Then Return True
            ElseIf c.Controls.Count > 0 Then
                If CheckChanges(c) Then Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' After a case is loaded: the lump-sum tables are not in a saved case (their containers are
    ''' hidden), so loading leaves them empty; they get back their Year/Value1 table, which the next
    ''' calculation sizes to the case's years. The charts are drawn again.
    ''' </summary>
    Private Sub GetSessionData()
        If ACEAdHocPremium.dt Is Nothing Then ACEAdHocPremium.dt = NewLumpSumTable()
        If ACEAdHocPayout.dt Is Nothing Then ACEAdHocPayout.dt = NewLumpSumTable()
        UpdateDisabledControls()
        isCalcResultUpdatedForChart = True
    End Sub

    Private Function NewLumpSumTable() As DataTable
        Dim dt As New DataTable("LumpSumXXX")
        dt.Columns.Add("Year", GetType(Integer))
        dt.Columns.Add("Value1", GetType(Double))
        Return dt
    End Function

    ''' <summary>
    ''' Before the case is handed to InvIllustrator: the form's values go into its control list.
    ''' </summary>
    Private Sub SaveSessionData()
        myUDT.FillControlList(Me)
        ControlList = myUDT.ControlList
    End Sub

    ''' <summary>
    ''' The first date not before minDate that the picker accepts: within its range and on a day
    ''' its month allows.
    ''' </summary>
    Private Function GetStartDate(ByVal dp As DatePicker2, ByVal minDate As Date) As Date
        Dim d As Date = minDate
        If d.Day > dp.MaxLastDayOfMonth Then
            d = New Date(d.Year, d.Month, 1).AddMonths(1)
        End If
        If d < dp.MinDate Then d = dp.MinDate
        Return d
    End Function

    Private Function GetStartDate(ByVal dp As DatePicker2, ByVal minPicker As DatePicker2) As Date
        Return GetStartDate(dp, minPicker.Value)
    End Function

    Private Sub ClearDataGridandPictures()
        CalcResult = Nothing
        CalcFlag = False
        GridDataTableGMWB.Clear()
        pctChartDW.Image = Nothing
        pctChartFV.Image = Nothing
        isCalcResultUpdatedForChart = True
    End Sub

#End Region

#Region "Calculation, grid and charts"

    'm_CheckMandate2() as in InvIllustrator
    Private Function CheckMandate() As Boolean
        Dim bCompare As Boolean = True
        ' And (not AndAlso): every control is checked and marked, so the soft-landing list shows
        ' all of them.
        bCompare = bCompare And CheckMandate2(cboLWAType)
        bCompare = bCompare And CheckMandate2(cboClProv)
        bCompare = bCompare And CheckMandate2(cboPortfolioAlloc)
        bCompare = bCompare And CheckMandate2(cboSqnsOfReturns)
        bCompare = bCompare And CheckMandate2(cboAccPrd)
        bCompare = bCompare And CheckMandate2(cboSubDepFreq)
        bCompare = bCompare And CheckMandate2(cboDpstEndAt)
        bCompare = bCompare And CheckMandate2(cboPOPrd)
        bCompare = bCompare And CheckMandate2(cboInitInc)
        bCompare = bCompare And CheckMandate2(cboPOFreq)
        bCompare = bCompare And CheckMandate2(txtClAge)
        bCompare = bCompare And CheckMandate2(txtSpAge)
        bCompare = bCompare And CheckMandate2(txtWthTaxPct)
        bCompare = bCompare And CheckMandate2(txtCurrSav)
        bCompare = bCompare And CheckMandate2(txtAccReqRt)
        bCompare = bCompare And CheckMandate2(txtSubDepAmt)
        bCompare = bCompare And CheckMandate2(txtSubDepIndRt)
        bCompare = bCompare And CheckMandate2(txtSubDepEndAge)
        bCompare = bCompare And CheckMandate2(txtSubDepEndYear)
        bCompare = bCompare And CheckMandate2(txtIncAmt)
        bCompare = bCompare And CheckMandate2(txtIncIndRt)
        bCompare = bCompare And CheckMandate2(txtIncAtAge)
        bCompare = bCompare And CheckMandate2(txtIncAtYear)
        bCompare = bCompare And CheckMandate2(dpIPDDpstStartDate)
        bCompare = bCompare And CheckMandate2(dpDepositStartDate)
        bCompare = bCompare And CheckMandate2(dpIncomeStartDate)
        bCompare = CheckMandateCombo(bCompare)
        Return bCompare
    End Function

    Private Function CheckMandate2(ByVal aControl As System.Windows.Forms.Control) As Boolean
        Dim bResult As Boolean = True
        ' Disabled or hidden controls pass and lose an earlier error mark.
        If aControl.Enabled And aControl.Visible Then
            If TypeOf aControl Is MiteTix.Controls.DatePicker Then
                Dim picker As MiteTix.Controls.DatePicker = CType(aControl, MiteTix.Controls.DatePicker)
                If picker.DateFieldText = "" Then
                    bResult = False
                    AddSoftlandingError(picker)
                Else
                    RemoveSoftladingError(picker)
                End If
            ElseIf TypeOf aControl Is MiteTix.Controls.DatePicker2 Then
                Dim picker As MiteTix.Controls.DatePicker2 = CType(aControl, MiteTix.Controls.DatePicker2)
                If picker.Value = CDate("1900/1/1") Or picker.Value > picker.MaxDate Or picker.Value < picker.MinDate Then
                    bResult = False
                    AddSoftlandingError(picker)
                Else
                    RemoveSoftladingError(picker)
                End If
            ElseIf TypeOf aControl Is MiteTix.Controls.TextBoxNumber Then
                Dim numberBox As MiteTix.Controls.TextBoxNumber = CType(aControl, MiteTix.Controls.TextBoxNumber)
                If numberBox.HasError Or numberBox.Text = "" Then
                    bResult = False
                    AddSoftlandingError(numberBox)
                Else
                    RemoveSoftladingError(numberBox)
                End If
            ElseIf TypeOf aControl Is MiteTix.Controls.ComboBox Then
                Dim choiceCombo As MiteTix.Controls.ComboBox = CType(aControl, MiteTix.Controls.ComboBox)
                If choiceCombo.SelectedChoiceID = "" Then
                    bResult = False
                    AddSoftlandingError(choiceCombo)
                Else
                    RemoveSoftladingError(choiceCombo)
                End If
            End If
        Else
            RemoveSoftladingError(aControl)
        End If
        Return bResult
    End Function

    ''' <summary>
    ''' At least one amount (initial deposit, subsequent deposit or income) must be above zero; the
    ''' error is tied to the first live amount field.
    ''' </summary>
    Private Function CheckMandateCombo(ByVal bCompare As Boolean) As Boolean
        If Not bCompare Then Return False
        If txtCurrSav.Value + txtSubDepAmt.Value + txtIncAmt.Value > 0 Then
            SoftLandingErrors.Remove("AmountRule1")
            Return True
        End If
        Dim aControl As Control = GetFirstLiveControl()
        If aControl IsNot Nothing AndAlso Not SoftLandingErrors.Contains("AmountRule1") Then
            SoftLandingErrors.Add("AmountRule1", aControl)
        End If
        Return False
    End Function

    Private Function GetFirstLiveControl() As Control
        Dim c As Control
        For Each c In New Control() {txtCurrSav, txtSubDepAmt, txtIncAmt}
            If c.Enabled And c.Visible Then Return c
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The payout twin of runfordeposit: the payout table is set to the payout years.
    ''' </summary>
    Private Sub runforaddhog()
        CollectGarbage()
        Dim frm As New frmAdHocPayout(Language, connectionString, TempFolder, MFSName, IllustrationDate)
        Dim ImaginaryStartYear As Integer
        Dim VisibleStartYear As Integer
        Dim EndYear As Integer
        myBizRule.GetStartEndValuesOfPayout(ImaginaryStartYear, VisibleStartYear, EndYear)

        Call ACEAdHocPayout.ResetArray(ImaginaryStartYear, VisibleStartYear, EndYear)
        ACEAdHocPayout.dt.TableName = "LumpSumXXX"
        frm.dt = ACEAdHocPayout.dt
        frm.VisibleStartYear = VisibleStartYear
        frm.ShowLumpSumPayoutMonth = False
        frm.LumpSumPayoutMonth = 0
        Call frm.makedv()

        ACEAdHocPayout.dt = frm.dt
        Call myBizRule.CheckACEAdHocPayout()
        frm.Dispose()
        frm = Nothing
        CollectGarbage()
    End Sub

    ''' <summary>
    ''' Shows the year/amount table of a lump-sum container for editing; OK keeps the edits, Cancel
    ''' drops them.
    ''' </summary>
    Private Sub ShowLumpSumDialog(ByVal ace As ArrayContainerEx, ByVal VisibleStartYear As Integer, ByVal monthBox As TextBoxNumber)
        Dim frm As New frmAdHocDeposit(Language, connectionString, TempFolder, MFSName, IllustrationDate)
        ace.dt.TableName = "LumpSumXXX"
        frm.dt = ace.dt
        frm.VisibleStartYear = VisibleStartYear
        frm.ShowLumpSumDepositMonth = ConfigSetting.GetConfigValue("ShowLumpSumDepositMonth").ToUpper = "TRUE"
        If frm.ShowLumpSumDepositMonth And IsNumeric(monthBox.Text.Trim) Then
            frm.LumpSumDepositMonth = Convert.ToInt32(monthBox.Text)
        Else
            frm.LumpSumDepositMonth = 0
        End If
        frm.ShowDialog(Me)
        ace.dt = frm.dt
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' The grid columns and the CalcResult columns they show, in future and in today's dollars.
    ''' </summary>
    Friend Sub SetDataGrid()
        Dim furtureColumns() As Integer = {1, 3, 4, 5, 6, 2}
        Dim todayColumns() As Integer = {1, 3, 9, 10, 11, 2}
        Me.furtureColumns = furtureColumns
        Me.todayColumns = todayColumns

        GridDataTableGMWB.Clear()
        MakeColumn(GridDataTableGMWB, "Duration")
        MakeColumn(GridDataTableGMWB, "Age")
        MakeColumn(GridDataTableGMWB, "Deposits")
        MakeColumn(GridDataTableGMWB, "Withdrawals")
        MakeColumn(GridDataTableGMWB, "Fund Value")
        MakeColumn(GridDataTableGMWB, "Years")
    End Sub

    ''' <summary>
    ''' As SetDataGrid, with the minimum and maximum columns for internal use.
    ''' </summary>
    Friend Sub SetDataGrid_internal()
        Dim furtureColumns() As Integer = {1, 3, 4, 5, 6, 2, 14, 15}
        Dim todayColumns() As Integer = {1, 3, 9, 10, 11, 2, 22, 23}
        Me.furtureColumns = furtureColumns
        Me.todayColumns = todayColumns

        MakeColumn(GridDataTableGMWB, "Duration")
        MakeColumn(GridDataTableGMWB, "Age")
        MakeColumn(GridDataTableGMWB, "Deposits")
        MakeColumn(GridDataTableGMWB, "Withdrawals")
        MakeColumn(GridDataTableGMWB, "Fund Value")
        MakeColumn(GridDataTableGMWB, "Years")
        MakeColumn(GridDataTableGMWB, "Min")
        MakeColumn(GridDataTableGMWB, "Max")
    End Sub

    Sub MakeColumn(ByRef myDT As DataTable, ByVal columnName As String)
        Dim dc As New DataColumn()
        dc.DataType = Type.GetType("System.Double")
        dc.ColumnName = columnName
        dc.ReadOnly = True
        dc.Unique = False
        myDT.Columns.Add(dc)
    End Sub

    ''' <summary>
    ''' Fills the grid table from the scenario's slice of CalcResult: Requested is slice 0,
    ''' Primary 1 and Alternate 2, in future or today's dollars. Row 0 is skipped.
    ''' </summary>
    Friend Function GetDataGridDataSourceGMWB(ByVal senario As SenarioType) As DataView
        Dim i, j As Integer
        Dim cat As Integer
        Dim columns() As Integer
        Select Case senario
            Case SenarioType.Requested_Future, SenarioType.Requested_Today
                cat = 0
            Case SenarioType.Primary_Future, SenarioType.Primary_Today
                cat = 1
            Case Else
                cat = 2
        End Select
        Select Case senario
            Case SenarioType.Requested_Future, SenarioType.Primary_Future, SenarioType.Alternate_Future
                columns = furtureColumns
            Case Else
                columns = todayColumns
        End Select

        If CalcResult IsNot Nothing Then
            GridDataTableGMWB.Clear()
            For i = 1 To CalcResult.GetUpperBound(1)
                Dim dr As DataRow = GridDataTableGMWB.NewRow()
                For j = 0 To columns.Length - 1
                    dr(j) = CalcResult(cat, i, columns(j))
                Next
                GridDataTableGMWB.Rows.Add(dr)
            Next
        End If

        Dim dv As New DataView(GridDataTableGMWB)
        dv.AllowEdit = False
        dv.AllowDelete = False
        dv.AllowNew = False
        Return dv
    End Function

    ''' <summary>
    ''' Headers in the current language, whole numbers, right aligned.
    ''' </summary>
    Friend Sub SetDataGridColumStyles()
        Dim headersE() As String = {"Duration", "Age*", "Deposits", "Withdrawals", "Fund Value", "Years", "Min", "Max"}
        Dim headersF() As String = {"Durée", "Âge*", "Dépôts", "Retraits", "Valeur du fonds", "Années", "Min", "Max"}
        Dim i As Integer
        For i = 0 To dgvGMWB.Columns.Count - 1
            If i < headersE.Length Then
                If Language = LanguageTypes.English Then
                    dgvGMWB.Columns(i).HeaderText = headersE(i)
                Else
                    dgvGMWB.Columns(i).HeaderText = headersF(i)
                End If
            End If
            ' money with thousands; duration, age and year (columns 0, 1, 5) plain
            dgvGMWB.Columns(i).DefaultCellStyle.Format = If(i < 2 Or i = 5, "##0", "#,##0")
            dgvGMWB.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvGMWB.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
    End Sub

    Friend Sub DeleteChartFiles()
        Dim s As String
        For Each s In New String() {"s1fv", "s1wa", "s2fv", "s2wa", "rtfv", "rtdw", "ptfv", "ptdw", "atfv", "atdw"}
            DeleteFile(TempFolder & "\" & s & ".bmp")
            DeleteFile(TempFolder & "\" & s & "_F.bmp")
        Next
    End Sub

#End Region

#Region "Handlers"

    ''' <summary>
    ''' Asks to save a changed case before the window closes; Cancel keeps it open.
    ''' </summary>
    Private Sub frmInvIll_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        CheckChanges()
        If isChanged Then
            Dim myFrm As New frmYesNo(Language, connectionString, TempFolder, MFSName)
            Select Case myFrm.ShowDialog(Me)
                Case DialogResult.Yes
                    If ConfigSetting.GetConfigValue("SaveToDB").ToUpper = "ON" Then
                        SaveAsQuoteToDB()
                    Else
                        SaveAsQuote()
                    End If
                Case DialogResult.Cancel
                    e.Cancel = True
            End Select
            myFrm.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Closing validates only the field being left, as on Windows: Mono's close validates every
    ''' field, and the rules behind them would change a case nobody edited. The field is left for the
    ''' calculate button, which no rule reads (Mono's Validate() does nothing; entering a field again would
    ''' validate it once more and clear its change).
    ''' </summary>
    Public Overrides Function ValidateChildren() As Boolean
        btnF9.Focus()
        Return True
    End Function

    ''' <summary>
    ''' A tab change shows that scenario's table or charts; while rules are off it recalculates.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        If Not myBizRule.isRuleOn Then
            CalculationII()
        End If
        myBizRule.TabControlRule(CalcFlag)
    End Sub

    Private Sub btnF9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnF9.Click
        Me.Cursor = Cursors.WaitCursor
        Dim errorCode As Integer = CalculationII()
        Me.Cursor = Cursors.Arrow
        If errorCode = 0 Then
            CallSoftLanding()
        ElseIf errorCode = -3 Then
            GridDataTableGMWB.Clear()
            ShowRule3Error()
        ElseIf errorCode = -5 Or errorCode = -6 Then
            ShowRule5Error()
        ElseIf errorCode = -8 Then
            ShowRule8Error()
        End If
    End Sub

    Private Sub btnLumpSumDpst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLumpSumDpst.Click
        Dim ImaginaryStartYear, VisibleStartYear, NumberOfYear As Integer
        runfordeposit()
        myBizRule.GetStartEndValuesOfDepositGMWB(ImaginaryStartYear, VisibleStartYear, NumberOfYear)
        ShowLumpSumDialog(ACEAdHocPremium, VisibleStartYear, txtLumpSumDepositMonth)
        myBizRule.CheckACEAdHocPremium()
    End Sub

    Private Sub btnLumpSumPayout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLumpSumPayout.Click
        Dim ImaginaryStartYear, VisibleStartYear, EndYear As Integer
        runforaddhog()
        myBizRule.GetStartEndValuesOfPayout(ImaginaryStartYear, VisibleStartYear, EndYear)
        Dim frm As New frmAdHocPayout(Language, connectionString, TempFolder, MFSName, IllustrationDate)
        frm.dt = ACEAdHocPayout.dt
        frm.VisibleStartYear = VisibleStartYear
        frm.ShowLumpSumPayoutMonth = ConfigSetting.GetConfigValue("ShowLumpSumDepositMonth").ToUpper = "TRUE"
        If frm.ShowLumpSumPayoutMonth And IsNumeric(txtLumpSumPayoutMonth.Text.Trim) Then frm.LumpSumPayoutMonth = Convert.ToInt32(txtLumpSumPayoutMonth.Text)
        frm.ShowDialog(Me)
        frm.Dispose()
        myBizRule.CheckACEAdHocPayout()
    End Sub

    Private Sub FrequencyOrPortfolio_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cboPOFreq.SelectedIndexChanged, cboPortfolioAlloc.SelectedIndexChanged
        myBizRule.GeneralRule()
    End Sub

    Private Sub ShowOrDisplay_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles rdoDispToday.CheckedChanged, rdoShowTbl.CheckedChanged
        myBizRule.TabControlRule(CalcFlag)
    End Sub

    Private Sub txtSubDepEndAge_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSubDepEndAge.Validated
        ' The mirror of txtSubDepEndYear_Validated: year 1 is the deposit-start year.
        txtSubDepEndYear.Value = txtSubDepEndAge.Value - (dpIPDDpstStartDate.Value.Year - txtClAge.Value.Year) + 1
        myBizRule.LimitRule()
        myBizRule.CheckPremiumArrayRange()
        myBizRule.CheckACEAdHocPremium()
    End Sub

    ''' <summary>
    ''' Every toolbar button does what its menu item does.
    ''' </summary>
    Private Sub tbMainTB_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbMainTB.ButtonClick
        If e.Button Is tbNew Then
            mnuNew_Click(sender, e)
        ElseIf e.Button Is tbOpen Then
            SwitchFocus()
            mnuOpen_Click(sender, e)
        ElseIf e.Button Is tbSave Then
            SwitchFocus()
            mnuFileSave_Click(sender, e)
        ElseIf e.Button Is tbAgent Then
            SwitchFocus()
            mnuAgentInfo_Click(sender, e)
        ElseIf e.Button Is tbReport Then
            mnuProcess_Click(sender, e)
        ElseIf e.Button Is tbCalculate Then
            MenuItem1_Click(sender, e)
        ElseIf e.Button Is tbLanguage Then
            mnuLangauge_Click(sender, e)
        ElseIf e.Button Is tbInvIll Then
            SwitchFocus()
            LaunchInvIllustrator()
        ElseIf e.Button Is tbXML Then
            SwitchFocus()
            ProcessXML()
        ElseIf e.Button Is tbExit Then
            mnuExit_Click(sender, e)
        End If
    End Sub

#End Region

End Class
