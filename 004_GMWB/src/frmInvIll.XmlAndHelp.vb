' Handles part of the illustration form's input: it converts the income start and deposit end
' between age and year, opens help pop-ups and a zoomed chart, and reacts to spouse-age and
' payout-option changes. It also imports a saved case from an XML file and can end processes by
' executable name. The import runs ProcessXML, then OpenXML, LoadXMLFile, DeserializeXMLData and
' MassageUDT, with the business rules switched off for the whole load. After the load it corrects
' the start dates and the age/year fields, then shows the matching rule error. The import steps
' share state through myUDT.ControlList, myBizRule.isRuleOn and the isStartDatesValid and
' isLastDayOfMonthValid flags.
Imports MiteTix.Controls
Imports System.Globalization
Imports MiteTix
Imports MiteTix.Utilities
Imports System.Diagnostics
Imports System.IO
Imports MiteTix.Controls.UserAddIn

Partial Public Class frmInvIll
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Syncs the paired age and year fields after an import, based on whether deposits end at an
    ''' age or a year. The offset is the deposit start year minus the client's birth year. With an
    ''' offset of 60, age 65 becomes year 65 - 60 + 1 = 6, and year 6 maps back to 6 + 60 - 1 = 65.
    ''' </summary>
    Private Sub UpdateXMLIncAtAgeForCalc()
        If cboDpstEndAt.SelectedChoiceID = "C_Age" Then
            txtIncAtYear.Value = txtIncAtAge.Value - (dpIPDDpstStartDate.Value.Year - txtClAge.Value.Year) + 1
            txtSubDepEndYear.Value = txtSubDepEndAge.Value - (dpIPDDpstStartDate.Value.Year - txtClAge.Value.Year) + 1
            myBizRule.LimitRule()
            ' When the income start date picker is visible, the age-based calculation input is
            ' zeroed. Otherwise it carries the income start age.
            If dpIncomeStartDate.Visible = True Then
                txtIncAtAgeForCalc.Value = 0
            Else
                txtIncAtAgeForCalc.Value = txtIncAtAge.Value
            End If
        End If

        If cboDpstEndAt.SelectedChoiceID = "C_Year" Then
            txtIncAtAge.Value = txtIncAtYear.Value + (dpIPDDpstStartDate.Value.Year - txtClAge.Value.Year) - 1
            txtSubDepEndAge.Value = txtSubDepEndYear.Value + (dpIPDDpstStartDate.Value.Year - txtClAge.Value.Year) - 1
            myBizRule.LimitRule()
            If dpIncomeStartDate.Visible = True Then
                txtIncAtAgeForCalc.Value = 0
            Else
                ' Uses the same year-to-age formula as above, so this stores the derived age
                ' rather than the year.
                txtIncAtAgeForCalc.Value = (dpIPDDpstStartDate.Value.Year - txtClAge.Value.Year) + txtIncAtYear.Value - 1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs when the user leaves the income start year box. It derives the age from the year, then
    ''' re-checks the payout array range and the ad hoc payouts against the new start.
    ''' </summary>
    Private Sub txtIncmStartYear_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIncAtYear.Validated
        txtIncAtAge.Value = txtIncAtYear.Value + (dpIPDDpstStartDate.Value.Year - txtClAge.Value.Year) - 1
        myBizRule.LimitRule()
        If dpIncomeStartDate.Visible = True Then
            txtIncAtAgeForCalc.Value = 0
        Else
            txtIncAtAgeForCalc.Value = (dpIPDDpstStartDate.Value.Year - txtClAge.Value.Year) + txtIncAtYear.Value - 1
        End If
        myBizRule.CheckPayoutArrayRange()
        myBizRule.CheckACEAdHocPayout()
    End Sub
    ''' <summary>
    ''' Inverse of the year handler: it derives the year from the typed age and then runs the same
    ''' limit and payout checks.
    ''' </summary>
    Private Sub txtIncmStartAge_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIncAtAge.Validated
        txtIncAtYear.Value = txtIncAtAge.Value - (dpIPDDpstStartDate.Value.Year - txtClAge.Value.Year) + 1
        myBizRule.LimitRule()
        If dpIncomeStartDate.Visible = True Then
            txtIncAtAgeForCalc.Value = 0
        Else
            txtIncAtAgeForCalc.Value = txtIncAtAge.Value
        End If
        myBizRule.CheckPayoutArrayRange()
        myBizRule.CheckACEAdHocPayout()
    End Sub
    Private Sub dpClDOB_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtClAge.Validating
    End Sub
    Private Sub btnIPDHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIPDHelp.Click
        ShowTooltipFor(CType(sender, Control))
    End Sub
    Private Sub btnSqnsOfReturnsHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSqnsOfReturnsHelp.Click
        ShowTooltipFor(CType(sender, Control))
    End Sub
    ''' <summary>
    ''' Shows a MiteTix Button's F1 help text in a pop-up placed 25 pixels right of the button's
    ''' top-left corner in screen coordinates. The sender must be a MiteTix Button or the cast
    ''' throws. An empty help message shows nothing.
    ''' </summary>
    Private Sub ShowTooltipFor(ByVal base As Control)
        Dim C As Controls.Button
        C = CType(base, Controls.Button)

        If C.F1HelpMessage.Length > 0 Then
            Dim T As New MiteTix.Controls.F1HelpWindow
            T.F1HelpMessage = C.F1HelpMessage
            T.Location = C.PointToScreen(New Point(25, 0))
            T.Show()
            T.Focus()
        End If
    End Sub

    Private Sub ShowTooltip(ByVal strMessage As String, ByVal pos As Point)
        If strMessage.Length > 0 Then
            Dim T As New MiteTix.Controls.F1HelpWindow
            T.F1HelpMessage = strMessage
            T.Location = New Point(pos)
            T.Show()
            T.Focus()
        End If
    End Sub

    Private Sub btnDpstStartDateHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDpstStartDateHelp.Click
        ShowTooltipFor(CType(sender, Control))
    End Sub
    Private Sub btnSpecialProv_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpecialProv.Click
        ShowTooltipFor(CType(sender, Control))
    End Sub

    Private Sub btnPortfolioAllocHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPortfolioAllocHelp.Click
        ShowTooltipFor(CType(sender, Control))
    End Sub
    Private Sub btnReturnsHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReturnsHelp.Click
        ShowTooltipFor(CType(sender, Control))
    End Sub
    Private Sub txtClAge_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClAge.Validated
        myBizRule.GeneralRule()
    End Sub
    ''' <summary>
    ''' Keeps the spouse age box in step with the spouse date field: a failed date clears both its
    ''' value and text.
    ''' </summary>
    Private Sub txtSpAge_ValidationFailed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSpAge.ValidationFailed
        txtSpAge2.Value = 0
        txtSpAge2.Text = ""
    End Sub
    Private Sub txtSpAge_ValidationSucceeded(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSpAge.ValidationSucceeded
        ' Copies the age computed from the spouse's date of birth into the age box. Limits are
        ' recalculated only when the joint tiered option is active.
        txtSpAge2.Value = CType(txtSpAge.Age, Double)
        If myBizRule.IsJointTieredLWA Then myBizRule.LimitRule()
    End Sub
    Private Sub txtSpAge2_ValidationSucceeded(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSpAge2.ValidationSucceeded
        ' The reverse direction: a typed spouse age rebuilds the date of birth. If the date field
        ' is empty, it is first seeded with the illustration date. The date is rebuilt only when
        ' the ages differ, so an age that already matches leaves the date alone.
        If txtSpAge.DateFieldText = "" Then txtSpAge.Value = IllustrationDate
        If txtSpAge.Age <> txtSpAge2.Value Then txtSpAge.GetDOBfromAge(CType(txtSpAge2.Value, Integer))
    End Sub
    Private Sub btnIncmStartAgeHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIncmStartAgeHelp.Click
        ShowTooltipFor(CType(sender, Control))
    End Sub
    Private Sub pctChartDW_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctChartDW.DoubleClick
        ' Opens a modal zoom window on the deposit/withdrawal chart. The image is drawn from
        ' memory under the chart name prefixed with "Zm", and the window is disposed once it
        ' closes.
        Dim fZoomChart As New frmZoomChart(Language, connectionString, TempFolder, MFSName, TempFolder & "\" & "Zm" & myBizRule.sDWChartName)
        myBizRule.ShowImageFromMemStream("Zm" & myBizRule.sDWChartName, fZoomChart.PictureBox1)
        fZoomChart.ShowDialog()
        fZoomChart.Dispose()
    End Sub

    Private Sub btnClDOBHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClDOBHelp.Click
        ShowTooltipFor(CType(sender, Control))
    End Sub

    Private Sub dpIPDDpstStartDate_ValidationSucceeded(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dpIPDDpstStartDate.ValidationSucceeded
        myBizRule.LimitRule()
    End Sub

    Private Sub dpIncomeStartDate_DateValueChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dpIncomeStartDate.DateValueChanged
        UpdateIncomeStartAge()
        myBizRule.LimitRule()
    End Sub

    Private Sub txtSubDepEndYear_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSubDepEndYear.Validated
        ' Uses the same year-to-age formula as the income start year. It then re-checks the
        ' premium array range and the ad hoc premiums against the new end.
        txtSubDepEndAge.Value = txtSubDepEndYear.Value + (dpIPDDpstStartDate.Value.Year - txtClAge.Value.Year) - 1
        myBizRule.LimitRule()
        myBizRule.CheckPremiumArrayRange()
        myBizRule.CheckACEAdHocPremium()
    End Sub

    Private Sub btnIPDDepositStartDateHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIPDDepositStartDateHelp.Click
        ShowTooltipFor(CType(sender, Control))
    End Sub
    ''' <summary>
    ''' Passes 1 to the report selector for English and 256 for any other language. If no report
    ''' selector object exists, it shows the rule 13 error instead of viewing.
    ''' </summary>
    Private Sub LaunchReportSelector(ByVal language As LanguageTypes)
        Dim Lang As Short
        If language = LanguageTypes.English Then
            Lang = 1
        Else
            Lang = 256
        End If

        If objRepSelector Is Nothing Then

            ShowRule13Error()
        Else
            'Call the View method of the Report Selector
            With objRepSelector
                .View(198692, TempFolder & "\" & RBName, "maple", _
                        Reports_Folder, "", "", Lang)
            End With
        End If
    End Sub
    Private Sub txtIncAtAge_ValidationSucceeded(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtIncAtAge.ValidationSucceeded
    End Sub
    Private Sub txtSubDepEndAge_ValueChanged() Handles txtSubDepEndAge.ValueChanged
    End Sub
    Private Sub LoadStartupForm()
        'Show Startup form.
        fStartup = New frmStartup(Language, connectionString, TempFolder, MFSName, version, versionCP, BuildNo)
        fStartup.Show()
        ' Lets the startup form paint before the caller continues with its work.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Entry point for importing a case. The business rules run only after OpenXML reports a
    ''' successful load, and the date corrections run before the age/year sync and the general rule.
    ''' </summary>
    Private Sub ProcessXML()
        If OpenXML() Then
            isImporingXML = True
            myBizRule.FixedLimitRule()
            ValidateStartDates()
            UpdateXMLIncAtAgeForCalc()
            myBizRule.GeneralRule()

            ' Picks one message: rule 17 when both the start-date and last-day checks failed, rule
            ' 15 for start dates only, and rule 16 for the last day of month only.
            If Not isStartDatesValid And Not isLastDayOfMonthValid Then
                ShowRule17Error()
            Else
                If Not isStartDatesValid Then
                    ShowRule15Error()
                Else
                    If Not isLastDayOfMonthValid Then ShowRule16Error()
                End If
            End If

            ' Clears the change flags so values set by the import are not treated as unsaved user
            ' edits.
            ResetChangeFlags()
        End If
    End Sub
    Private Function OpenXML() As Boolean
        ' Rules are off while the file loads and back on once the load succeeds or is abandoned.
        myBizRule.isRuleOn = False

        'Save the UDT if necessary.
        myUDT.FillControlList(Me)
        ' Rebuilds the temporary ad hoc premium and payout tables with the same columns and row
        ' count as the live ones, with every Value1 set to zero.
        ResetXMLAdhocData(AdHocPremiumDT, ACEAdHocPremium)
        ResetXMLAdhocData(AdHocPayOutDT, ACEAdHocPayout)
        CheckChanges()

        ' With no pending changes the file loads directly. Otherwise the user chooses: Cancel
        ' aborts, Yes saves the current quote first, and No discards it. Both Yes and No then go
        ' on to the load.
        If Not isChanged Then
            If Not LoadXMLFile() Then
                myBizRule.isRuleOn = True
                Return False
            End If
        Else
            Dim fYesNo As New frmYesNo(Language, connectionString, TempFolder, MFSName)

            Dim drResult As DialogResult = fYesNo.ShowDialog(Me)
            fYesNo.Dispose()

            If drResult = DialogResult.Cancel Then
                myBizRule.isRuleOn = True
                Return False
            ElseIf drResult = DialogResult.Yes Then
                SaveAsQuote()
            ElseIf drResult = DialogResult.No Then
                'do nothing
            End If

            If Not LoadXMLFile() Then
                myBizRule.isRuleOn = True
                Return False
            End If
        End If

        ' Only reached after a successful load: it shows the illustration date and returns to the
        ' first tab.
        dpIllustrationDate.Value = IllustrationDate

        TabControl1.SelectedIndex = 0
        myBizRule.isRuleOn = True

        Return True
    End Function
    ''' <summary>
    ''' Returns False and leaves the screen as the deserializer left it when no file was loaded.
    ''' After a successful load it resets the report language and clears the grids, pictures and the
    ''' three result tab pages so no earlier results remain.
    ''' </summary>
    Public Function LoadXMLFile() As Boolean
        'Pick a file to read.
        If Not DeserializeXMLData() Then Return False

        SetReportLanguage("Same")
        ClearDataGridandPictures()
        tpRequestedTabPage.Controls.Clear()
        tpPrimaryTabPage.Controls.Clear()
        tpAlternateTabPage.Controls.Clear()

        Return True
    End Function
    Private Function DeserializeXMLData() As Boolean
        Dim bRet As Boolean = True

        'Pick a file to read.
        Dim OpenFileDialog1 As New OpenFileDialog
        OpenFileDialog1.InitialDirectory = InputXML_Folder
        OpenFileDialog1.Filter = "XML files (*.xml)|*.xml"
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.RestoreDirectory = False

        ' The form is emptied and the previous result dropped as soon as a file is picked, before
        ' the file's existence is checked. Only the first selected file is used.
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            myBizRule.EmptyAll(Me)
            CalcResult = Nothing

            XMLFileName = OpenFileDialog1.FileNames(0)

            Dim qsave As New QuoteSave
            If File.Exists(XMLFileName) Then
                qsave.LoadXMLFile(XMLFileName)

                Dim langXML As LanguageTypes
                ' Only the text FRENCH, in any case, selects French. Any other value leaves
                ' langXML at the enum's default. A mismatch with the current language switches the
                ' whole interface before the values are applied.
                If qsave.XMLLanguage.ToUpper = "FRENCH" Then langXML = LanguageTypes.French

                If langXML <> Language Then
                    SwitchLanguage()
                    InitGuiLanguage()
                End If

                ' Each file holds one sorted list of control values keyed by the form's name, plus
                ' a separate "Advisor" list. The advisor list is written back out to Agent.dat in
                ' SOAP format.
                myUDT.ControlList = CType(qsave.ListArray(Me.Name), SortedList)

                MassageUDT()

                agentUDT.ControlList = CType(qsave.ListArray("Advisor"), SortedList)
                qsave.ListArray = agentUDT.ControlList
                qsave.SaveToFile(Agent_Folder & "\" & "Agent.dat", SerializeFileType.Soap)

                Dim sProcessedFileName As String
                ' Renames the imported file with a "P_" prefix and moves it to the processed
                ' folder: "case1.xml" becomes "P_case1.xml".
                sProcessedFileName = "P_" & XMLFileName.Substring(XMLFileName.LastIndexOf("\") + 1)
                MoveXML(XMLFileName, ProcessedXML_Folder & "\" & sProcessedFileName)

                ' Refills the combo boxes and reinitialises the rules before the stored values are
                ' pushed into the controls. isRetrievingCase is raised only around the fill steps,
                ' so handlers that check it can tell loaded values from user input.
                myBizRule.FeedUpComboBoxes()
                myBizRule.InitAll(Me)
                isRetrievingCase = True
                myUDT.FillControls(Me)
                FillFromRuleLists()
                isRetrievingCase = False
                isNewedOne = False
                UpdateDisabledControls()
                ResetChangeFlags()

                Return True
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Corrects the imported dates in place and records what was wrong in two flags that ProcessXML
    ''' reads.
    ''' </summary>
    Private Sub ValidateStartDates()

        'Check Open and Maturity Date validity
        isStartDatesValid = True
        isLastDayOfMonthValid = True
        ' Clamps each date's day to the picker's maximum for that month, keeping the year and
        ' month. For example, day 31 with a maximum of 28 becomes day 28.
        If dpIPDDpstStartDate.Value.Day > dpIPDDpstStartDate.MaxLastDayOfMonth Then
            isLastDayOfMonthValid = False
            dpIPDDpstStartDate.Value = New Date(dpIPDDpstStartDate.Value.Year, dpIPDDpstStartDate.Value.Month, dpIPDDpstStartDate.MaxLastDayOfMonth)
        End If
        If dpDepositStartDate.Value.Day > dpDepositStartDate.MaxLastDayOfMonth Then
            isLastDayOfMonthValid = False
            dpDepositStartDate.Value = New Date(dpDepositStartDate.Value.Year, dpDepositStartDate.Value.Month, dpDepositStartDate.MaxLastDayOfMonth)
        End If
        If dpIncomeStartDate.Value.Day > dpIncomeStartDate.MaxLastDayOfMonth Then
            isLastDayOfMonthValid = False
            dpIncomeStartDate.Value = New Date(dpIncomeStartDate.Value.Year, dpIncomeStartDate.Value.Month, dpIncomeStartDate.MaxLastDayOfMonth)
        End If

        myBizRule.LimitRule()

        ' The deposit start date may not be in the past. GetStartDate supplies the replacement,
        ' and limits are recalculated after each stage of correction.
        If dpIPDDpstStartDate.Value < Today Then
            isStartDatesValid = False
            dpIPDDpstStartDate.Value = GetStartDate(dpIPDDpstStartDate, Today)
        End If

        myBizRule.LimitRule()

        ' In accumulation mode the deposit start date may not precede the deposit start date
        ' checked above. In payout mode the same rule applies to the income start date.
        If rdoAccumPayout.Checked Then
            If dpDepositStartDate.Value < dpIPDDpstStartDate.Value Then
                isStartDatesValid = False
                dpDepositStartDate.Value = GetStartDate(dpDepositStartDate, dpIPDDpstStartDate)
            End If

        Else
            If dpIncomeStartDate.Value < dpIPDDpstStartDate.Value Then
                isStartDatesValid = False
                dpIncomeStartDate.Value = GetStartDate(dpIncomeStartDate, dpIPDDpstStartDate)
            End If
        End If
    End Sub
    Private Sub UpdateDisabledControls()
        ' Mirrors the ages computed from the date pickers into the age boxes. The spouse age is
        ' copied only when the spouse date-of-birth option is checked.
        txtClAge2.Value = CType(txtClAge.Age, Double)
        If chkSpDOB.Checked Then txtSpAge2.Value = CType(txtSpAge.Age, Double)
    End Sub
    Private Sub SetReportLanguage(ByVal language As String)
        Dim rpc As New MiteTix.Reports.ReportCaller
        rpc.SetRepLanguage(TempFolder, RBName, language)
    End Sub
    ''' <summary>
    ''' Does nothing if the source file is gone. If the target name is taken, GenerateSerialFileName
    ''' supplies another ".xml" name rather than overwriting the existing file.
    ''' </summary>
    Private Sub MoveXML(ByVal sourceFileName As String, ByVal targetFileName As String)
        If File.Exists(sourceFileName) Then
            If Not File.Exists(targetFileName) Then
                File.Move(sourceFileName, targetFileName)
            Else
                targetFileName = GenerateSerialFileName(targetFileName, ".xml")
                File.Move(sourceFileName, targetFileName)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reshapes the loaded control list before it is applied to the form. Later steps compare these
    ''' entries against the exact text "True", so boolean text in any case is first normalised to
    ''' "True" or "False".
    ''' </summary>
    Private Sub MassageUDT()
        For I As Integer = 0 To myUDT.ControlList.Count - 1
            If myUDT.ControlList.GetByIndex(I).ToString.ToUpper.Trim = "TRUE" Then myUDT.ControlList.SetByIndex(I, "True")
            If myUDT.ControlList.GetByIndex(I).ToString.ToUpper.Trim = "FALSE" Then myUDT.ControlList.SetByIndex(I, "False")
        Next
        ' The ad hoc premium and payout entries are replaced by the form's current tables instead
        ' of the file's values.
        myUDT.ControlList("ACEAdHocPremium") = ACEAdHocPremium.dt
        myUDT.ControlList("ACEAdHocPayout") = ACEAdHocPayout.dt

        Dim objDP As New DatePicker
        ' The client's date of birth is stored as text and parsed with the en-CA culture. The
        ' parsed date is then expanded into the age, age month, date, day, month and year entries
        ' the date control expects.
        Dim ci As New CultureInfo("en-CA")
        objDP.Value = Convert.ToDateTime(myUDT.ControlList("txtClAge").ToString, ci)
        myUDT.ControlList("txtClAge") = objDP.Age
        myUDT.ControlList("txtClAge_AgeMonth") = objDP.AgeMonth
        myUDT.ControlList("txtClAge_Date") = objDP.Value()
        myUDT.ControlList("txtClAge_Day") = objDP.Day
        myUDT.ControlList("txtClAge_Month") = objDP.Month
        myUDT.ControlList("txtClAge_Year") = objDP.Year

        ' Drops the entries for fields that the chosen options leave inactive. Removing an absent
        ' key from a SortedList does nothing, so these steps run cleanly even when the key is
        ' missing.
        If myUDT.ControlList("cboSqnsOfReturns").ToString.Trim.ToUpper <> "C_SOR_FixedRate".ToUpper Then myUDT.ControlList.Remove("txtAccReqRt")
        If myUDT.ControlList("cboInitInc").ToString.Trim.ToUpper <> "C_Specify".ToUpper Then myUDT.ControlList.Remove("txtIncAmt")
        ' Accumulation mode drops the income start date and the subsequent-deposit fields when
        ' subsequent deposits are off. It keeps only the age pair or the year pair, whichever
        ' matches cboDpstEndAt. Payout mode drops every accumulation field.
        If myUDT.ControlList("rdoAccumPayout").ToString.Trim = "True" Then
            myUDT.ControlList.Remove("dpIncomeStartDate")
            If Not Convert.ToBoolean(myUDT.ControlList("chkSbsqtDpsts")) Then
                myUDT.ControlList.Remove("txtSubDepIndRt")
                myUDT.ControlList.Remove("txtSubDepAmt")
                myUDT.ControlList.Remove("cboSubDepFreq")
            End If
            If myUDT.ControlList("cboDpstEndAt").ToString.ToUpper = "C_Age".ToUpper Then
                myUDT.ControlList.Remove("txtIncAtYear")
                myUDT.ControlList.Remove("txtSubDepEndYear")
            Else
                myUDT.ControlList.Remove("txtIncAtAge")
                myUDT.ControlList.Remove("txtSubDepEndAge")
            End If
        Else
            myUDT.ControlList.Remove("chkSbsqtDpsts")
            myUDT.ControlList.Remove("txtSubDepIndRt")
            myUDT.ControlList.Remove("txtSubDepAmt")
            myUDT.ControlList.Remove("cboSubDepFreq")
            myUDT.ControlList.Remove("cboAccPrd")
            myUDT.ControlList.Remove("cboDpstEndAt")
            myUDT.ControlList.Remove("dpDepositStartDate")
            myUDT.ControlList.Remove("txtIncAtYear")
            myUDT.ControlList.Remove("txtSubDepEndYear")
            myUDT.ControlList.Remove("txtIncAtAge")
            myUDT.ControlList.Remove("txtSubDepEndAge")
        End If

        Dim bOn As Boolean
        Dim bPOPrd As Boolean
        bOn = myUDT.ControlList("cboLWAType").ToString.Trim.ToUpper = "C_LWA_Single_Tier".ToUpper
        bPOPrd = myUDT.ControlList("cboPOPrd").ToString.Trim.ToUpper = "C_SWP".ToUpper

        ' A single-tier withdrawal amount with the SWP payout period removes all spouse entries.
        ' Otherwise the spouse date of birth gets the same expansion as the client's when its
        ' checkbox is true, and the spouse age and names are removed when it is not.
        If bOn And bPOPrd Then
            myUDT.ControlList.Remove("chkSpDOB")
            myUDT.ControlList.Remove("txtSpAge")
            myUDT.ControlList.Remove("txtSpsFName")
            myUDT.ControlList.Remove("txtSpsLName")
        Else
            If myUDT.ControlList("chkSpDOB") IsNot Nothing AndAlso myUDT.ControlList("chkSpDOB").ToString.Trim = "True" Then
                Dim objDP_Sp As New DatePicker
                objDP_Sp.Value = Convert.ToDateTime(myUDT.ControlList("txtSpAge").ToString, ci)
                myUDT.ControlList("txtSpAge") = objDP_Sp.Age
                myUDT.ControlList("txtSpAge_AgeMonth") = objDP_Sp.AgeMonth
                myUDT.ControlList("txtSpAge_Date") = objDP_Sp.Value()
                myUDT.ControlList("txtSpAge_Day") = objDP_Sp.Day
                myUDT.ControlList("txtSpAge_Month") = objDP_Sp.Month
                myUDT.ControlList("txtSpAge_Year") = objDP_Sp.Year
            Else
                myUDT.ControlList.Remove("txtSpAge")
                myUDT.ControlList.Remove("txtSpsFName")
                myUDT.ControlList.Remove("txtSpsLName")
            End If

        End If
    End Sub
    ''' <summary>
    ''' Clone copies only the table's columns, so the rows are added fresh. There is one per source
    ''' row, with Value1 set to zero and the other columns left at their defaults.
    ''' </summary>
    Private Sub ResetXMLAdhocData(ByVal tempArrayContainer As ArrayContainerEx, ByVal orgArrayContainer As ArrayContainerEx)
        tempArrayContainer.dt = orgArrayContainer.dt.Clone()
        For r As Integer = 0 To orgArrayContainer.dt.Rows.Count - 1
            Dim adr As DataRow = tempArrayContainer.dt.NewRow
            adr("Value1") = 0
            tempArrayContainer.dt.Rows.Add(adr)
        Next
    End Sub
    Private Function GetXMLLanguage() As LanguageTypes
    End Function
    Private Sub cboLWAType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboLWAType.SelectedIndexChanged
        ' Index -1 means nothing is selected and is ignored. Index 0 applies the single-tier rule,
        ' and any other index applies the joint-tier rule.
        If cboLWAType.SelectedIndex = -1 Then Exit Sub

        If cboLWAType.SelectedIndex = 0 Then 'Single tier
            myBizRule.SingleTieredLWARule()
        Else 'Joint tier
            ' A joint tier with the Federal province shows a message in the current language and
            ' clears the province. The joint-tier rule still runs afterwards.
            If cboClProv.SelectedChoiceID = "C_Federal" Then
                Dim fOK As New frmOK(Language, connectionString, TempFolder, MFSName, "AgentRule1")
                If Language = LanguageTypes.English Then
                    fOK.Text = "Information"
                    fOK.Label1.Text = "Province cannot be Federal with Joint Tier Option."
                Else
                    fOK.Text = "Informations"
                    fOK.Label1.Text = "L'option de la province ne peut pas être « fédéral » pour l'option de MRV conjoint selon l'âge."
                End If
                fOK.ShowDialog(Me)
                fOK.Dispose()
                cboClProv.SelectedIndex = -1
            End If
            myBizRule.JointTieredLWARule()
        End If
        ' Runs for both tier choices so the second life's age reflects the new option.
        myBizRule.SetSecondLifeAge()
    End Sub
    Private Sub btnLWAHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLWAHelp.Click
        ShowTooltipFor(CType(sender, Control))
    End Sub
    'Check if an exe is running and kill it
    Public Sub KillAProcess(ByVal exeName As String)

        ' Repeats full passes over the running processes, sleeping 10 ms between them, until no
        ' process with this executable name remains. An exception during a pass is swallowed, and
        ' the loop simply tries again.
        While (IsProcessActive(exeName))
            Try
                Dim processes() As Process = Process.GetProcesses
                For Each proc As Process In processes
                    Dim bSuccess As Boolean = True
                    Dim exeFullPath As String = String.Empty
                    Try
                        ' Reading MainModule can throw for processes this program may not inspect.
                        ' Those processes are skipped rather than stopping the pass.
                        exeFullPath = proc.MainModule.FileName
                    Catch ex As Exception
                        ' Access denied for some proccess
                        bSuccess = False
                    End Try

                    If bSuccess Then
                        ' Convert file path 
                        If (exeFullPath.StartsWith("\??\")) Then
                            ' Strips the "\??\" native path prefix so the remaining path can be
                            ' handled by Path.
                            exeFullPath = exeFullPath.Substring(4)
                        End If
                        ' Matches on the file name without its extension, ignoring case, so "App"
                        ' matches "C:\x\APP.EXE".
                        Dim fp As String = Path.GetFileNameWithoutExtension(Path.GetFullPath(exeFullPath).ToLower)
                        If (fp.Equals(exeName.ToLower)) Then
                            proc.Kill()
                        End If
                    End If
                Next

            Catch ex As Exception
            End Try
            Threading.Thread.Sleep(10)
        End While
    End Sub

    'Check if an exe is running
    Private Function IsProcessActive(ByVal exeName As String) As Boolean
        ' Uses the same name matching as KillAProcess and returns True at the first match. A
        ' failure while listing processes is reported as False.
        Try
            Dim processes() As Process = Process.GetProcesses
            For Each proc As Process In processes
                Dim bSuccess As Boolean = True
                Dim exeFullPath As String = String.Empty
                Try
                    exeFullPath = proc.MainModule.FileName
                Catch ex As Exception
                    ' Access denied for some proccess
                    bSuccess = False
                End Try

                If bSuccess Then
                    ' Convert file path 
                    If (exeFullPath.StartsWith("\??\")) Then
                        exeFullPath = exeFullPath.Substring(4)
                    End If
                    Dim fp As String = Path.GetFileNameWithoutExtension(Path.GetFullPath(exeFullPath).ToLower)
                    If (fp.Equals(exeName.ToLower)) Then
                        Return True
                    End If
                End If
            Next
        Catch ex As Exception
            Return False
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Six scenarios, each Requested, Primary or Alternate: values 1 to 3 are the Future forms and
    ''' 4 to 6 the Today forms, in the same order.
    ''' </summary>
    Public Enum SenarioType As Integer
        Requested_Future = 1
        Primary_Future = 2
        Alternate_Future = 3
        Requested_Today = 4
        Primary_Today = 5
        Alternate_Today = 6
    End Enum

    Public Structure structFlag
        Public ResetUnlockProv As Boolean
    End Structure
    End Class
