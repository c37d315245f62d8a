Option Strict Off
Option Explicit On

Imports MiteTix.Controls
Imports MiteTix.Utilities

''' <summary>
''' Handlers of the form's menus, buttons and fields, after their GMWB twins.
''' </summary>
Partial Public Class frmInvIll
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' GMWB's portfolio allocation "C_ImmediateIncome" is this program's cboCalcWhat choice of the
    ''' same ID (GMWB maps one to the other when it hands a case over); the shared special
    ''' provision dialog reads it under GMWB's name.
    ''' </summary>
    Friend ReadOnly Property cboPortfolioAlloc() As MiteTix.Controls.ComboBox
        Get
            Return cboCalcWhat
        End Get
    End Property

#Region "Form"

    ''' <summary>
    ''' The session file GMWB handed over is used up once this form closes.
    ''' </summary>
    Private Sub frmInvIll_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        DeleteFile(TempFolder & "\sessionCP.tmp")
    End Sub

    ''' <summary>
    ''' The status-bar prompt belongs to the field that had the focus.
    ''' </summary>
    Private Sub frmInvIll_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        sbar.Text = ""
    End Sub

#End Region

#Region "Menus"

    ''' <summary>
    ''' Focus goes to txtClFName before NewCase runs, so the cursor waits in that field once the
    ''' case is reset.
    ''' </summary>
    Private Sub mnuNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNew.Click
        txtClFName.Focus()
        NewCase()
    End Sub

    Private Sub mnuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpen.Click
        ' SwitchFocus comes before the action here, as it does in the Save, agent info, language
        ' and process handlers.
        SwitchFocus()
        ' The setting is upper-cased first, so "on" or "On" also picks the database route; any
        ' other value picks the file route.
        If ConfigSetting.GetConfigValue("SaveToDB").ToUpper = "ON" Then
            DoDBOpenProcess()
        Else
            DoFileOpenProcess()
        End If
    End Sub

    Private Sub mnuSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSave.Click
        SwitchFocus()
        ' This is the same "SaveToDB" test as Open, so saving and opening always use the same
        ' store for one setting.
        If ConfigSetting.GetConfigValue("SaveToDB").ToUpper = "ON" Then
            SaveAsQuoteToDB()
        Else
            SaveAsQuote()
        End If
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    Private Sub mnuAgentInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAgentInfo.Click
        SwitchFocus()
        If ConfigSetting.GetConfigValue("SaveToDB").ToUpper = "ON" Then
            ' Each branch shows its dialog modally and disposes it straight after, so nothing is
            ' read back from the form itself.
            Dim myInfoDB As New MiteTix.AgentInfoDB.AgentInfoDBForm2(Language, agentConnectionString, False, 15)
            myInfoDB.ShowDialog(Me)
            myInfoDB.Dispose()
            myInfoDB = Nothing
        Else
            Dim myInfo As New MiteTix.AgentInfo.AgentInfoForm(Language, connectionString, TempFolder, Agent_Folder, MFSName, ConfigSetting)
            myInfo.ShowDialog(Me)
            myInfo.Dispose()
            myInfo = Nothing
        End If
        ' The agent data is reloaded after either dialog closes, whichever button closed it, and
        ' the title is rebuilt from it.
        GetAgentUDT()
        Me.Text = GetTitle()
    End Sub

    Private Sub mnuAgentPref_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAgentPref.Click
        If ConfigSetting.GetConfigValue("SaveToDB").ToUpper = "ON" Then
            ' In database mode the preference form is keyed by GetAgentID through Convert.ToInt32,
            ' which throws if that value is not an integer string.
            Dim frm As New MiteTix.AgentInfoDB.frmAgentPref(Language, mapleConnectionString, Convert.ToInt32(GetAgentID()))
            frm.ShowDialog(Me)
            frm.Dispose()
        Else
            Dim frm As New MiteTix.AgentInfo.frmAgentPref(Language, connectionString, TempFolder, PermFolder, MFSName, ConfigSetting)
            frm.ShowDialog(Me)
            frm.Dispose()
        End If
        ' Preferences are reloaded after either dialog; unlike the agent info handler, the title
        ' is left as it was.
        GetAgentPrefUDT()
    End Sub

    Private Sub mnuLangauge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLangauge.Click
        SwitchFocus()
        ' The language is switched before InitGuiLanguage so the captions are redrawn in the new
        ' language.
        SwitchLanguage()
        InitGuiLanguage()
    End Sub

    Private Sub mnuProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProcess.Click
        SwitchFocus()
        CallCalcReport()
    End Sub

    Private Sub mnuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpAbout.Click
        ' The About box is shown modally and disposed when it returns.
        Dim myAbout As New frmAbout(Language, connectionString, TempFolder, MFSName, version, BuildNo)
        myAbout.ShowDialog(Me)
        myAbout.Dispose()
    End Sub

#End Region

#Region "Buttons"

    ''' <summary>
    ''' The lump-sum deposit table for the deposit years, edited in its dialog.
    ''' </summary>
    Private Sub btnCustDep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCustDep.Click
        Dim StartYear As Integer
        Dim VisibleStartYear As Integer
        Dim EndYear As Integer
        Dim frm As New frmAdHocDeposit(Language, connectionString, TempFolder, MFSName, IllustrationDate)

        ' The three years come from the business rules and go straight into ResetArray, so the
        ' deposit table is sized for the current deposit period before the dialog sees it.
        myBizRule.GetStartEndValuesOfDeposit(StartYear, EndYear, VisibleStartYear)
        ACEAdHocPremium.ResetArray(StartYear, EndYear, VisibleStartYear)
        ' The deposit and payout tables get the same name before they are handed to their dialogs.
        ACEAdHocPremium.dt.TableName = "LumpSumXXX"
        ' The same table goes in and comes back out. It is taken back whatever way the dialog
        ' closed, because DialogResult is not checked.
        frm.dt = ACEAdHocPremium.dt
        frm.VisibleStartYear = EndYear
        ' This is true only when the setting reads "TRUE" in any letter case; any other value
        ' hides the month.
        frm.ShowLumpSumDepositMonth = ConfigSetting.GetConfigValue("ShowLumpSumDepositMonth").ToUpper = "TRUE"
        ' A month is passed only when the text is numeric, otherwise the dialog keeps its own.
        ' CInt rounds to even, so "2.5" gives 2 and "3.5" gives 4.
        If IsNumeric(txtLumpSumDepositMonth.Text.Trim) Then frm.LumpSumDepositMonth = CInt(txtLumpSumDepositMonth.Text.Trim)
        frm.ShowDialog(Me)
        ACEAdHocPremium.dt = frm.dt
        ' The returned table is checked against the rules before the dialog is disposed.
        myBizRule.CheckACEAdHocPremium()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' The lump-sum payout table for the payout years, edited in its dialog.
    ''' </summary>
    Private Sub btnCustPayout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCustPayout.Click
        Dim StartYear As Integer
        Dim VisibleStartYear As Integer
        Dim EndYear As Integer
        Dim frm As New frmAdHocPayout(Language, connectionString, TempFolder, MFSName, IllustrationDate)

        ' This mirrors the deposit handler, but uses the payout years, the payout table and
        ' txtLumpSumPayoutMonth.
        myBizRule.GetStartEndValuesOfPayout(StartYear, EndYear, VisibleStartYear)
        ACEAdHocPayout.ResetArray(StartYear, EndYear, VisibleStartYear)
        ACEAdHocPayout.dt.TableName = "LumpSumXXX"
        frm.dt = ACEAdHocPayout.dt
        frm.VisibleStartYear = EndYear
        frm.ShowLumpSumPayoutMonth = ConfigSetting.GetConfigValue("ShowLumpSumDepositMonth").ToUpper = "TRUE"
        If IsNumeric(txtLumpSumPayoutMonth.Text.Trim) Then frm.LumpSumPayoutMonth = CInt(txtLumpSumPayoutMonth.Text.Trim)
        frm.ShowDialog(Me)
        ACEAdHocPayout.dt = frm.dt
        ' The edited payout table is checked just as deposits are in btnCustDep_Click.
        myBizRule.CheckACEAdHocPayout()
        frm.Dispose()
    End Sub

    Private Sub btnMTR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMTR.Click
        Dim myMarginalTax As New frmMTR(mainModule.Language, connectionString, TempFolder, MFSName)
        myMarginalTax.ShowDialog(Me)
        ' A negative MTR (Cancel) leaves the field unchanged.
        If myMarginalTax.MTR >= 0 Then
            txtClMTR.Value = myMarginalTax.MTR
        End If
        myMarginalTax.Dispose()
    End Sub

    Private Sub btnProjsalary_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnProjsalary.Click
        ' The dialog starts from the age in years and months and the current projSalUDT. Its
        ' projSalUDT is copied back however the dialog closed.
        Dim frm As New frmProjSal(Language, connectionString, TempFolder, MFSName, txtClAge.Age, txtClAge.AgeMonth, projSalUDT)
        frm.ShowDialog(Me)
        projSalUDT = frm.projSalUDT
        frm.Dispose()
    End Sub

    Private Sub btnSpecialProv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpecialProv.Click
        Dim specialfrm As frmSpecialProv
        ' If an entry named "cboClProv" already exists it is removed before AddItem2, so the
        ' collection carries the control as it stands now rather than a second entry.
        If specialprov("cboClProv") Is Nothing Then
            specialprov.AddItem2(cboClProv)
        Else
            specialprov.RemoveItem(cboClProv)
            specialprov.AddItem2(cboClProv)
        End If
        ' txtCurrSav is refreshed the same way, so the dialog sees the current savings amount.
        If specialprov("txtCurrSav") Is Nothing Then
            specialprov.AddItem2(txtCurrSav)
        Else
            specialprov.RemoveItem(txtCurrSav)
            specialprov.AddItem2(txtCurrSav)
        End If

        ' The form itself is passed so the dialog can read cboPortfolioAlloc from it.
        specialfrm = New frmSpecialProv(Language, connectionString, TempFolder, MFSName, IllustrationDate, specialprov, Me)
        specialfrm.Language = Language
        specialfrm.ShowDialog(Me)

        ' The button shows the image only while an unlock amount other than zero is stored.
        If specialfrm.specialprov("txtUnlockAmount") Is Nothing OrElse specialfrm.specialprov("txtUnlockAmount") = 0 Then
            btnSpecialProv.Image = Nothing
        Else
            btnSpecialProv.Image = ImageList2.Images(0)
        End If
        ' The dialog's collection replaces the form's only after the image has been chosen from
        ' it.
        specialprov = specialfrm.specialprov
    End Sub

#End Region

#Region "Fields"

    ''' <summary>
    ''' An income start date typed before the deposit start date: the user keeps one of the two and
    ''' the other follows it.
    ''' </summary>
    Private Sub CheckIncomeStartDate()
        ' Both pickers must be visible before the dates are compared. For example, an income date
        ' in March with a deposit date in June raises the dialog.
        If dpIncomeStartDate.Visible And dpDepositStartDate.Visible And dpIncomeStartDate.Value < dpDepositStartDate.Value Then
            Dim frm As New frmIncomeStartDate(Language, connectionString, TempFolder, MFSName)
            frm.ShowDialog(Me)
            ' If Choice1 is set, the deposit date moves back to the income date; otherwise the
            ' income date moves forward to the deposit date.
            If frm.Choice1 Then
                dpDepositStartDate.Value = dpIncomeStartDate.Value
            Else
                dpIncomeStartDate.Value = dpDepositStartDate.Value
            End If
            frm.Dispose()
            ' The income start age and the limits are refreshed only after both dates agree.
            UpdateIncomeStartAge()
            myBizRule.LimitRule()
        End If
    End Sub

    Private Sub cboCalcKnow_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCalcKnow.SelectedIndexChanged
        ' All three combo boxes feed the same GeneralRule pass.
        myBizRule.GeneralRule()
    End Sub

    Private Sub cboCalcWhat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCalcWhat.SelectedIndexChanged
        myBizRule.GeneralRule()
    End Sub

    Private Sub cboInitInc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboInitInc.SelectedIndexChanged
        myBizRule.GeneralRule()
    End Sub

    Private Sub dpPurchaseDate_DateValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dpPurchaseDate.DateValueChanged
        ' GeneralRule runs before the COOP purchase date step, so that step sees the general rules
        ' already applied.
        myBizRule.GeneralRule()
        myBizRule.OnpurchasedateChangeCOOP()
    End Sub

    Private Sub dpPurchaseDate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dpPurchaseDate.Load

    End Sub

    Private Sub dpPurchaseDate_ValidationSucceeded(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dpPurchaseDate.ValidationSucceeded
        ' Limits are applied only once the date has passed validation.
        myBizRule.LimitRule()
    End Sub

    Private Sub rdoDispFuture_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoDispFuture.CheckedChanged
        ' CheckedChanged fires for the button that turns off as well as the one that turns on. The
        ' Checked test makes TabControlRule run once per switch.
        If rdoDispFuture.Checked Then myBizRule.TabControlRule(CalcFlag)
    End Sub

    Private Sub rdoDispToday_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoDispToday.CheckedChanged
        If rdoDispToday.Checked Then myBizRule.TabControlRule(CalcFlag)
    End Sub

    Private Sub rdoShowChart_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoShowChart.CheckedChanged
        If rdoShowChart.Checked Then myBizRule.TabControlRule(CalcFlag)
    End Sub

    Private Sub rdoShowTbl_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoShowTbl.CheckedChanged
        If rdoShowTbl.Checked Then myBizRule.TabControlRule(CalcFlag)
    End Sub

    Private Sub rdoDollars_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoDollars.CheckedChanged
        ' This handler has no Checked test, so GeneralRule runs for both rdoDollars and rdoPercent
        ' each time the choice flips.
        myBizRule.GeneralRule()
    End Sub

    Private Sub rdoPercent_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoPercent.CheckedChanged
        myBizRule.GeneralRule()
    End Sub

    ''' <summary>
    ''' mycurval follows every edit, while myval keeps the value captured on Enter; LostFocus compares
    ''' the two.
    ''' </summary>
    Private Sub txtCurrSav_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCurrSav.TextChanged
        ' This is a plain text copy, so "1000" changed to "1000.00" counts as a change at
        ' LostFocus.
        mycurval = txtCurrSav.Text
    End Sub

    ''' <summary>
    ''' For COOP, a changed current savings clears the unlock provision that was worked out from
    ''' the old amount.
    ''' </summary>
    Private Sub txtCurrSav_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCurrSav.LostFocus
        ' The company check is an exact string match, and the reset happens only while the rules
        ' are switched on.
        If Company = "COOP" Then
            If myBizRule.isRuleOn = True And mycurval <> myval Then
                ResetLockProv()
            End If
        End If
    End Sub

    Private Sub txtCurrSav_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCurrSav.Enter
        ' The text on entry is the baseline that LostFocus compares against.
        myval = txtCurrSav.Text
    End Sub

    ''' <summary>
    ''' In percent mode the employer maximum follows from the percent of the deposit; a typed dollar
    ''' amount needs the limits again.
    ''' </summary>
    Private Sub txtEmplrMax_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEmplrMax.TextChanged
        ' This runs on every keystroke, and also whenever txtSubDepAmt_TextChanged writes a new
        ' amount here in percent mode.
        myBizRule.LimitRule()
    End Sub

    Private Sub txtEmplrMaxPercent_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmplrMaxPercent.Validated
        myBizRule.GeneralRule()
    End Sub

    Private Sub txtEndFdAtAge_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEndFdAtAge.Validated
        myBizRule.LimitRule()
    End Sub

    Private Sub txtIncAtAge_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIncAtAge.Validated
        myBizRule.LimitRule()
        ' The age is copied into txtIncAtAgeForCalc only while dpIncomeStartDate is hidden;
        ' otherwise 0 is stored.
        If dpIncomeStartDate.Visible = True Then
            txtIncAtAgeForCalc.Value = 0
        Else
            txtIncAtAgeForCalc.Value = txtIncAtAge.Value
        End If
        ' The payout range is checked after the limits, and then the ad hoc payouts inside it.
        myBizRule.CheckPayoutArrayRange()
        myBizRule.CheckACEAdHocPayout()
    End Sub

    Private Sub txtSavGoalAge_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSavGoalAge.Validated
        myBizRule.LimitRule()
    End Sub

    Private Sub txtSubDepAmt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSubDepAmt.TextChanged
        If myBizRule.isRuleOn And rdoPercent.Checked Then
            ' Math.Round rounds to even. For example, 5 percent of 12,345 gives 617.25, which
            ' becomes 617, and 10 percent of 25 gives 2.5, which becomes 2.
            txtEmplrMax.Value = Math.Round(txtEmplrMaxPercent.Value * txtSubDepAmt.Value / 100)
        End If
    End Sub

    Private Sub txtSubDepAmt_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSubDepAmt.Validated
        myBizRule.GeneralRule()
    End Sub

    Private Sub txtSubDepEndAge_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSubDepEndAge.Validated
        myBizRule.LimitRule()
        ' As with txtIncAtAge for payouts, the premium range is checked after the limits, and then
        ' the ad hoc premiums inside it.
        myBizRule.CheckPremiumArrayRange()
        myBizRule.CheckACEAdHocPremium()
    End Sub

#End Region

End Class
