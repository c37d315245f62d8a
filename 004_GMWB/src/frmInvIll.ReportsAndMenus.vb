' Builds the illustration report, either as a PDF that is saved under a numbered or user-chosen
' name and then opened, or directly through the report engine, and holds the form's menu handlers.
' The open, save and agent menus take the database path when the SaveToDB setting is ON and the
' file path otherwise. Opening a quote turns business rules off while it loads, then reruns them,
' reports date errors and recalculates. CreatControlListClone snapshots control values and ad hoc
' tables into ControlListTmp and the temporary tables, and CheckReCalcablity compares the live
' controls against that snapshot, so the snapshot must be taken first. Small helpers check that
' names needed for a report are filled in and build the agent's display name.
Option Strict Off
Option Explicit On 

Imports System.io
Imports System.Data.OleDb
Imports Microsoft.VisualBasic
Imports MiteTix.Config
Imports MiteTix.Utilities
Imports MiteTix.Controls

Imports MiteTix.CalcBridge
Imports MiteTix.ReportBridge
Imports MiteTix.ChartBridge
Imports QuoteSave

Partial Public Class frmInvIll
	Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "


#End Region

#Region "Report"
#End Region

	''' <summary>
	''' PDF_Folder and the thread culture are both changed for the length of the run, and both are
	''' restored at ReportDone. Cancelling the save dialog also passes through ReportDone, so it
	''' restores them too.
	''' </summary>
	Private Sub CallReport()
		'to handle multiple languages
		Dim culInfo As System.Globalization.CultureInfo
		culInfo = System.Threading.Thread.CurrentThread.CurrentCulture
		' Formatting is fixed to en-CA during report creation so that numbers and dates come out
		' the same whatever culture the user runs under.
		System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-CA", False)

		Dim objRepCaller As New MiteTix.Reports.ReportCaller

		Dim Temp_Folder As String = PDF_Folder

		' Ends any running report engine process first. The process name comes from the engine
		' string, for example "Mitetix.ReportEngine.5" becomes "iiReport5".
		KillAProcess(iiReport_Engine.Replace("Mitetix.ReportEngine.", "iiReport"))

		' In XML import mode the PDF goes to the XML output folder. GeneratePdfFileNumber reads
		' PDF_Folder, so it then counts files in that folder.
		If isImporingXML Then PDF_Folder = XMLOutputPDF_Folder

		If GoToPDF() Then
			Dim pdfFileNumber As Integer = GeneratePdfFileNumber()
			' This default name is "First Last" plus the first free number, such as "First
			' Last3.pdf". In XML mode it is replaced by the name chosen in the dialog.
			Dim fName As String = PDF_Folder & "\" & Trim(txtClFName.Text) & " " & Trim(txtClLName.Text) & pdfFileNumber.ToString & ".pdf"
			Dim sfName As String = ""

			If isImporingXML Then
				Do
					If XMLFileName <> "" Then
						' The replacement ignores case and affects every occurrence, so "Case.XML"
						' becomes "Case.pdf".
						sfName = Strings.Replace(XMLFileName, ".xml", ".pdf", 1, -1, CompareMethod.Text)
						' The folder is stripped and the output folder put in front so that
						' GenerateSerialFileName checks for clashes there. The folder is then
						' stripped again because the dialog takes the folder from
						' InitialDirectory.
						sfName = sfName.Substring(sfName.LastIndexOf("\") + 1)
						sfName = XMLOutputPDF_Folder & "\" & sfName
						sfName = GenerateSerialFileName(sfName, ".pdf")
						sfName = sfName.Substring(sfName.LastIndexOf("\") + 1)
					End If

					Dim Savefd As New SaveFileDialog
					Savefd.InitialDirectory = XMLOutputPDF_Folder
					Savefd.FileName = sfName
					Savefd.Filter = "PDF files (*.pdf)|*.pdf"
					Savefd.FilterIndex = 1
					Savefd.RestoreDirectory = False
					' Overwriting is not offered. An existing file shows Rule 14 and the loop
					' shows the dialog again until a new name is chosen or the user cancels.
					Savefd.OverwritePrompt = False
					If Savefd.ShowDialog() = DialogResult.OK Then
						If System.IO.File.Exists(Savefd.FileName) Then
							ShowRule14Error()
						Else
							fName = Savefd.FileName
							Exit Do
						End If
					Else
						' Cancelling skips the report entirely but still runs the cleanup at
						' ReportDone.
						GoTo ReportDone
					End If
				Loop
			End If
			Try
				objRepCaller.CreatePDF(m_wndRep, ReportList, CalcResult1, CalcResult2, CalcResult3, Reports_Folder, RBName, RB_Folder, TempFolder, language.ToString, version, iiReport_Engine, pdfFileNumber)
				' CreatePDF writes TempFolder\N.pdf, where N is pdfFileNumber. That file is copied
				' to the final name and then deleted. Exceptions from creating or copying the file
				' end in the outer Catch, which shows Rule 12.
				If System.IO.File.Exists(TempFolder + "\" + pdfFileNumber.ToString + ".pdf") Then
					System.IO.File.Copy(TempFolder & "\" & pdfFileNumber.ToString & ".pdf", fName)
					System.IO.File.Delete(TempFolder & "\" & pdfFileNumber.ToString & ".pdf")

					'this is where we show the PDF file
					'an acrobat dialog will appear
					If System.IO.File.Exists(fName) Then
						' Failure to start a process on the finished PDF shows Rule 11. The PDF
						' itself stays in place.
						Dim myProcess As Process = Nothing
						Try
							myProcess = New Process
							myProcess.StartInfo.FileName = fName
							myProcess.Start()
						Catch ex As Exception
							ShowRule11Error()
						End Try
					Else
						ShowRule12Error()
					End If
				Else
					ShowRule12Error()
				End If
			Catch ex As Exception
				ShowRule12Error()
			End Try
		Else
			' Without PDF output the report engine is called directly with the unchanged
			' PDF_Folder and no file number.
			objRepCaller.DoRep(m_wndRep, ReportList, CalcResult1, CalcResult2, CalcResult3, Reports_Folder, RBName, RB_Folder, PDF_Folder, language.ToString, version, iiReport_Engine)
		End If

ReportDone:
		' The report object is kept for charting even when the dialog was cancelled, and the flag
		' tells the chart side that a new report exists.
		objReportInstance = objRepCaller.objRep
		isNewReportForChart = True

		objRepCaller = Nothing
		'reinstate the thread back
		System.Threading.Thread.CurrentThread.CurrentCulture = culInfo

		PDF_Folder = Temp_Folder

	End Sub

	''' <summary>
	''' Counts up from 1 until "First Last&lt;n&gt;.pdf" does not exist in PDF_Folder. If numbers 1
	''' and 2 are taken, it returns 3.
	''' </summary>
	Function GeneratePdfFileNumber() As Integer
		Dim i As Integer = 1
		Dim baseFileName As String = Trim(txtClFName.Text) & " " & Trim(txtClLName.Text)
		Dim testName As String = PDF_Folder & "\" & baseFileName & i.ToString & ".pdf"
		While System.IO.File.Exists(testName)
			i += 1
			testName = PDF_Folder & "\" & baseFileName & i.ToString & ".pdf"
		End While
		Return i
	End Function

	''' <summary>
	''' The filename must contain ext, because a missing ext gives IndexOf -1 and Substring throws.
	''' If "out\case.pdf" exists it tries "out\case_2.pdf", then "out\case_3.pdf", and so on. The
	''' first try has no suffix.
	''' </summary>
	Function GenerateSerialFileName(ByVal filename As String, ByVal ext As String) As String
		Dim i As Integer = 1
		Dim fn As String = filename.Substring(0, filename.IndexOf(ext))
		Dim s As String = fn
		Do While System.IO.File.Exists(s & ext)
			i += 1
			s = fn & "_" & i.ToString
		Loop
		Return s & ext
	End Function

	''' <summary>
	''' Adds every entry of list to ReportList and stores Nothing values as "". SortedList.Add
	''' throws on a key that ReportList already holds, so the keys must be new.
	''' </summary>
	Private Sub MergeList(ByVal list As System.Collections.SortedList)
		Dim i As Integer
		For i = 0 To list.Count - 1
			If list.Item(list.GetKey(i)) Is Nothing Then
				ReportList.Add(list.GetKey(i), "")
			Else
				ReportList.Add(list.GetKey(i), list.Item(list.GetKey(i)))
			End If
		Next

	End Sub

	''' <summary>
	''' A Nothing list leaves OutList unchanged. Otherwise this works like MergeList, storing
	''' Nothing values as "" and throwing on duplicate keys.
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

#Region "Start Validate Handlers"

	Private Sub txtSavGoalAge_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
		myBizRule.LimitRule()
	End Sub

	Private Sub txtEndFdAtAge_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEndFdAtAge.Validated
		myBizRule.LimitRule()
	End Sub

#End Region

	Private Sub btnProjsalary_Click(ByVal sender As Object, ByVal e As System.EventArgs)

	End Sub

#Region "frmInvIll Menu Handler"
	Private Sub mnuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpAbout.Click
		' A form shown with ShowDialog is not disposed when it closes, so it is disposed
		' explicitly after it returns.
		Dim myAbout As New frmAbout(Language, connectionString, TempFolder, MFSName, version, versionCP, BuildNo)
		myAbout.ShowDialog(Me)
		myAbout.Dispose()

	End Sub

	''' <summary>
	''' The file is looked up relative to the application's startup folder. A missing file clears
	''' the picture instead of raising an error.
	''' </summary>
	Private Sub ShowMyLogo(ByVal fileToDisplay As String, ByVal pictureBox1 As System.Windows.Forms.PictureBox)


		If System.IO.File.Exists(System.Windows.Forms.Application.StartupPath & "\" & fileToDisplay) Then
			Dim Pic As Bitmap = New Bitmap(System.Windows.Forms.Application.StartupPath & "\" & fileToDisplay)
			pictureBox1.Image = Pic
		Else
			pictureBox1.Image = Nothing
		End If

	End Sub
#End Region

	Private Sub DataGrid1_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs)

	End Sub

	Private Sub DataGrid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
	End Sub

#Region "Database Hooks"

	Private Sub mnuNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNew.Click
		NewCase()
	End Sub

	''' <summary>
	''' Rules are switched off while the quote loads so that setting control values does not fire
	''' them. Only a quote that opened successfully gets limits, rules and recalculation. Date
	''' errors are reported as Rule 17 when both checks fail, Rule 15 for start dates alone and Rule
	''' 16 for last-day-of-month alone.
	''' </summary>
	Private Sub DoFileOpenProcess()
		myBizRule.isRuleOn = False
		Dim bIsQuoteOpen As Boolean = OpenQuote()
		myBizRule.isRuleOn = True
		If bIsQuoteOpen Then
			' set limits even due to 'open invalid quotefile'.
			myBizRule.FixedLimitRule()
			ValidateStartDates()
			myBizRule.GeneralRule()
			If Not isStartDatesValid And Not isLastDayOfMonthValid Then
				ShowRule17Error()
			ElseIf Not isStartDatesValid Then
				ShowRule15Error()
			ElseIf Not isLastDayOfMonthValid Then
				ShowRule16Error()
			End If
			CalculationI()
		End If
	End Sub

	''' <summary>
	''' Unlike the file and database paths, this ignores OpenQuote's result and does no start-date
	''' validation.
	''' </summary>
	Private Sub DoDefaultOpenProcess()
		myBizRule.isRuleOn = False
		OpenQuote()
		myBizRule.isRuleOn = True
		myBizRule.GeneralRule()
		CalculationI()
	End Sub

	''' <summary>
	''' Same sequence as DoFileOpenProcess, except that it continues whatever the load did and does
	''' not apply FixedLimitRule.
	''' </summary>
	Private Sub DoDBOpenProcess()
		myBizRule.isRuleOn = False
		OpenQuoteFromDB()
		myBizRule.isRuleOn = True
		ValidateStartDates()
		myBizRule.GeneralRule()
		If Not isStartDatesValid And Not isLastDayOfMonthValid Then
			ShowRule17Error()
		ElseIf Not isStartDatesValid Then
			ShowRule15Error()
		ElseIf Not isLastDayOfMonthValid Then
			ShowRule16Error()
		End If
		CalculationI()
	End Sub

	Private Sub mnuOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOpen.Click
		' The setting is compared case-insensitively, so "on" or "On" also select the database.
		' Any other value selects files.
		If (ConfigSetting.GetConfigValue("SaveToDB").ToUpper() = "ON") Then
			DoDBOpenProcess()
		Else
			DoFileOpenProcess()
		End If
	End Sub

	Private Sub mnuFileSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSave.Click
		If (ConfigSetting.GetConfigValue("SaveToDB").ToUpper() = "ON") Then
			SaveAsQuoteToDB()
		Else
			SaveAsQuote()
		End If
	End Sub

#End Region

	Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
		Me.Close()
	End Sub

	Private Sub mnuAgentInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAgentInfo.Click
		If (ConfigSetting.GetConfigValue("SaveToDB").ToUpper() = "ON") Then
			Dim objAgentInfoDBForm As New MiteTix.AgentInfoDB.AgentInfoDBForm2(Language, agentConnectionString, False, 7)
			objAgentInfoDBForm.ShowDialog(Me)
			objAgentInfoDBForm.Dispose()
			objAgentInfoDBForm = Nothing
		Else
			Dim aiForm As New MiteTix.AgentInfo.AgentInfoForm(Language, connectionString, TempFolder, Agent_Folder, MFSName, ConfigSetting)
			aiForm.ShowDialog(Me)
			aiForm.Dispose()
			aiForm = Nothing
		End If
		' The agent data is reloaded after the dialog closes so that edits made there reach the
		' form and its title.
		GetAgentUDT()

		Me.Text = GetTitle()
	End Sub

	Private Sub mnuAgentPref_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAgentPref.Click
		If (ConfigSetting.GetConfigValue("SaveToDB").ToUpper() = "ON") Then
			' The database version identifies the agent by GetAgentID converted to Int32.
			Dim frm As New MiteTix.AgentInfoDB.frmAgentPref(Language, agentConnectionString, Convert.ToInt32(GetAgentID()))
			frm.ShowDialog(Me)
			frm.Dispose()
			frm = Nothing
		Else
			Dim frm As New MiteTix.AgentInfo.frmAgentPref(Language, connectionString, TempFolder, PermFolder, MFSName, ConfigSetting)
			frm.ShowDialog(Me)
			frm.Dispose()
			frm = Nothing
		End If
		'refresh agent udt global when we return from the agent info form
		GetAgentPrefUDT()
	End Sub

	Private Sub mnuLangauge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLangauge.Click
		SwitchFocus()
		SwitchLanguage()
		InitGuiLanguage()
	End Sub

	Private Sub mnuProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProcess.Click
		SwitchFocus()
		CallCalcReport()
	End Sub

	Private Sub btnMTR_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim myMarginalTax As New frmMTR(mainModule.Language, connectionString, TempFolder, MFSName)
		myMarginalTax.ShowDialog(Me)
		' Only a rate of zero or more is copied to the field, so a negative MTR leaves txtClMTR
		' unchanged.
		If myMarginalTax.MTR >= 0 Then
			txtClMTR.Value = myMarginalTax.MTR
		End If
		myMarginalTax.Dispose()
	End Sub

	''' <summary>
	''' Replaces ControlListTmp with a copy of ControlList, then copies the ad hoc tables.
	''' CheckReCalcablity compares against this snapshot later.
	''' </summary>
	Private Sub CreatControlListClone()
		ControlListTmp.Clear()
		Dim i As Integer
		For i = 0 To ControlList.Count - 1
			ControlListTmp.Add(ControlList.GetKey(i), ControlList.Item(ControlList.GetKey(i)))
			Debug.WriteLine(ControlList.GetKey(i).ToString & " :: " & ControlList.Item(ControlList.GetKey(i)).ToString)
		Next
		CreaetControlListCloneForAdhocs()

	End Sub

	Private Sub CreaetControlListCloneForAdhocs()
		' Rows are copied into separate tables so that later edits to the live ad hoc tables do
		' not alter the snapshot.
		CopyAdhocRowData(AdhocPremiumDTTmp, ACEAdHocPremium.dt)
		CopyAdhocRowData(AdhocPayoutDTTmp, ACEAdHocPayout.dt)

	End Sub

	''' <summary>
	''' Adds the single Double column "Value1", the only column CopyAdhocRowData and
	''' CheckReCalcablity3 read. A temporary table needs it before rows are copied in.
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

	Private Sub CopyAdhocRowData(ByVal myDataTable As DataTable, ByVal sourceTable As DataTable)
		' Clearing first keeps repeated snapshots from adding rows on top of the old ones.
		myDataTable.Clear()
		Dim i As Integer
		Dim myDataRow As DataRow
		For i = 0 To sourceTable.Rows.Count - 1
			myDataRow = myDataTable.NewRow
			myDataRow("Value1") = sourceTable.Rows(i)("Value1")
			myDataTable.Rows.Add(myDataRow)
		Next
	End Sub

	''' <summary>
	''' Returns True when any listed input differs from the snapshot. Once a check returns True, the
	''' later calls return True without comparing. For example, if cboLWAType is unchanged and
	''' cboPortfolioAlloc differs, no control after cboPortfolioAlloc is examined.
	''' </summary>
	Private Function CheckReCalcablity() As Boolean
		Dim bComp As Boolean = False
		bComp = CheckReCalcablity2(cboLWAType, bComp)
		bComp = CheckReCalcablity2(cboPortfolioAlloc, bComp)
		bComp = CheckReCalcablity2(cboSqnsOfReturns, bComp)
		bComp = CheckReCalcablity2(cboClProv, bComp)
		bComp = CheckReCalcablity2(txtClAge, bComp)
		bComp = CheckReCalcablity2(txtSpAge, bComp)
		bComp = CheckReCalcablity2(txtWthTaxPct, bComp)
		bComp = CheckReCalcablity2(txtCurrSav, bComp)
		bComp = CheckReCalcablity2(txtAccReqRt, bComp)
		bComp = CheckReCalcablity2(cboAccPrd, bComp)
		bComp = CheckReCalcablity2(txtSubDepAmt, bComp)
		bComp = CheckReCalcablity2(cboSubDepFreq, bComp)
		bComp = CheckReCalcablity2(txtSubDepIndRt, bComp)
		bComp = CheckReCalcablity2(cboDpstEndAt, bComp)
		bComp = CheckReCalcablity2(txtSubDepEndAge, bComp)
		bComp = CheckReCalcablity2(txtSubDepEndYear, bComp)
		bComp = CheckReCalcablity2(chkSbsqtDpsts, bComp)

		bComp = CheckReCalcablity2(cboPOPrd, bComp)
		bComp = CheckReCalcablity2(cboInitInc, bComp)

		bComp = CheckReCalcablity2(cboPOFreq, bComp)
		bComp = CheckReCalcablity2(txtIncAmt, bComp)
		bComp = CheckReCalcablity2(txtIncIndRt, bComp)
		bComp = CheckReCalcablity2(txtIncAtAge, bComp)
		bComp = CheckReCalcablity2(txtIncAtYear, bComp)
		bComp = CheckReCalcablity2(chkSpDOB, bComp)
		bComp = CheckReCalcablity2(dpIPDDpstStartDate, bComp)
		bComp = CheckReCalcablity2(dpDepositStartDate, bComp)
		bComp = CheckReCalcablity2(dpIncomeStartDate, bComp)
		bComp = CheckReCalcablity3(AdhocPremiumDTTmp, ACEAdHocPremium.dt, bComp)
		bComp = CheckReCalcablity3(AdhocPayoutDTTmp, ACEAdHocPayout.dt, bComp)

		bComp = CheckReCalcablity2(txtLumpSumDepositMonth, bComp)
		bComp = CheckReCalcablity2(txtLumpSumPayoutMonth, bComp)
		Return bComp
	End Function

	''' <summary>
	''' A True carried in from earlier checks is passed through, and the control is only compared
	''' while the result is still False.
	''' </summary>
	Private Function CheckReCalcablity2(ByVal aControl As System.Windows.Forms.Control, ByVal bCompare As Boolean) As Boolean
		CheckReCalcablity2 = True
		If bCompare Then
			CheckReCalcablity2 = True
		Else
			CheckReCalcablity2 = CheckReCalcablity2(aControl)
		End If
	End Function

	''' <summary>
	''' A control counts as unchanged (False) unless it is enabled and visible, or is a currency
	''' TextBoxNumber, which is compared regardless of state.
	''' </summary>
	Private Function CheckReCalcablity2(ByVal aControl As System.Windows.Forms.Control) As Boolean
		CheckReCalcablity2 = True
		Dim bCompare As Boolean = False
		Dim uc As System.Globalization.CultureInfo
		uc = System.Threading.Thread.CurrentThread.CurrentCulture
		System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-CA", False)

		If aControl.Enabled And aControl.Visible Then bCompare = True

		If TypeOf aControl Is TextBoxNumber Then
			If CType(aControl, TextBoxNumber).ControlType = ControlType.Currency Then
				bCompare = True

			End If
		End If

		If bCompare Then
			If TypeOf aControl Is DatePicker Then
				With CType(aControl, DatePicker)
					' A DatePicker is unchanged only when its Age matches the entry under its name
					' and its Value matches the entry under the name plus "_Date". Both entries
					' must exist in the snapshot.
					If .Age = ControlListTmp.Item(aControl.Name) Then
						If .Value = ControlListTmp.Item(aControl.Name & "_Date") Then
							CheckReCalcablity2 = False
						Else
							CheckReCalcablity2 = True
						End If
					Else
						CheckReCalcablity2 = True
					End If
				End With
			ElseIf TypeOf aControl Is DatePicker2 Then
				With CType(aControl, DatePicker2)
					If .Value = ControlListTmp.Item(aControl.Name) Then
						If .Value = ControlListTmp.Item(aControl.Name) Then
							CheckReCalcablity2 = False
						Else
							CheckReCalcablity2 = True
						End If

					Else
						CheckReCalcablity2 = True
					End If
				End With
			ElseIf TypeOf aControl Is DateCombos Then
				With CType(aControl, DateCombos)
					If .Value = ControlListTmp.Item(aControl.Name) Then
						CheckReCalcablity2 = False
					Else
						CheckReCalcablity2 = True
					End If
				End With
			ElseIf TypeOf aControl Is TextBoxNumber Then
				With CType(aControl, TextBoxNumber)
					If .Value = Convert.ToDouble(ControlListTmp.Item(aControl.Name)) Then
						CheckReCalcablity2 = False
					Else
						CheckReCalcablity2 = True
					End If
				End With
			ElseIf TypeOf aControl Is ComboBox Then
				With CType(aControl, ComboBox)
					If .SelectedChoiceID = ControlListTmp.Item(aControl.Name) Then
						CheckReCalcablity2 = False
					Else
						CheckReCalcablity2 = True
					End If
				End With
			ElseIf TypeOf aControl Is CheckBox Then
				With CType(aControl, CheckBox)
					' A missing snapshot entry counts as a change. Otherwise both sides are
					' compared as strings.
					If ControlListTmp.Item(aControl.Name) Is Nothing Then
						CheckReCalcablity2 = True
					ElseIf .Value.ToString = ControlListTmp.Item(aControl.Name).ToString Then
						CheckReCalcablity2 = False
					Else
						CheckReCalcablity2 = True
					End If
				End With
			ElseIf TypeOf aControl Is ArrayContainerEx Then
				With CType(aControl, ArrayContainerEx)
					' The table object's identity is compared, not its rows. Ad hoc row contents
					' are compared by CheckReCalcablity3.
					If .dt Is ControlListTmp.Item(aControl.Name) Then
						CheckReCalcablity2 = False
					Else
						CheckReCalcablity2 = True
					End If
				End With
			End If
		Else
			CheckReCalcablity2 = False
		End If
		System.Threading.Thread.CurrentThread.CurrentCulture = uc
	End Function

	Private Function CheckReCalcablity3(ByVal dtTmp As DataTable, ByVal dt As DataTable, ByVal bCompare As Boolean) As Boolean
		CheckReCalcablity3 = True
		If bCompare Then
			CheckReCalcablity3 = True
		Else
			CheckReCalcablity3 = CheckReCalcablity3(dtTmp, dt)
		End If
	End Function

	''' <summary>
	''' Like the other carried checks, a True bCompare returns True immediately. Otherwise the
	''' "txtUnlockAmount" entries of the two lists are compared, and a difference returns True.
	''' </summary>
	Private Function CheckReCalcability4(ByVal Myreader As System.Collections.SortedList, ByVal Mycheck As System.Collections.SortedList, ByVal bCompare As Boolean) As Boolean
		CheckReCalcability4 = bCompare
		If CheckReCalcability4 = True Then
			Return True
		End If
		If Myreader.Item("txtUnlockAmount") = Mycheck.Item("txtUnlockAmount") Then
			Return False
		Else
			Return True
		End If
	End Function

	Private Function CheckReCalcability5(ByVal myreader As System.Collections.SortedList, ByVal mycheck As System.Collections.SortedList, ByVal bcompare As Boolean) As Boolean
		CheckReCalcability5 = bcompare
		If CheckReCalcability5 = True Then
			Return True
		End If
		If myreader.Item("rbReceive") = mycheck.Item("rbReceive") Then
			Return False
		Else
			Return True
		End If
	End Function

	Private Function CheckReCalcability6(ByVal myreader As System.Collections.SortedList, ByVal mycheck As System.Collections.SortedList, ByVal bcompare As Boolean) As Boolean

		CheckReCalcability6 = bcompare
		If CheckReCalcability6 = True Then
			Return True
		End If
		If myreader.Item("rbTransfer") = mycheck.Item("rbTransfer") Then
			Return False
		Else
			Return True
		End If
	End Function

	''' <summary>
	''' Different row counts mean a change without looking at values. Otherwise rows are compared in
	''' order on "Value1", returning at the first difference. Two empty tables give False.
	''' </summary>
	Private Function CheckReCalcablity3(ByVal dtTmp As DataTable, ByVal dt As DataTable) As Boolean
		CheckReCalcablity3 = False
		Dim i As Integer

		If dtTmp.Rows.Count <> dt.Rows.Count Then
			CheckReCalcablity3 = True
		Else
			For i = 0 To dtTmp.Rows.Count - 1
				If dtTmp.Rows(i).Item("Value1") <> dt.Rows(i).Item("Value1") Then
					CheckReCalcablity3 = True
					Exit Function
				End If
			Next
		End If
	End Function


	''' <summary>
	''' Both client names must be non-empty. Text of only spaces is not trimmed and so counts as
	''' filled.
	''' </summary>
	Private Function CheckReportabilityClientNames() As Boolean
		Dim bIsReportable As Boolean = False
		If txtClFName.Text = "" Or txtClLName.Text = "" Then
			bIsReportable = False
		Else
			bIsReportable = True
		End If
		Return bIsReportable
	End Function

	''' <summary>
	''' Spouse names are required only when chkSpDOB is checked. Otherwise the result is True.
	''' </summary>
	Private Function CheckReportabilitySpouseNames() As Boolean
		Dim bIsReportable As Boolean = True
		If CType(chkSpDOB, CheckBox).Checked Then
			If txtSpsFName.Text = "" Or txtSpsLName.Text = "" Then
				bIsReportable = False
			End If
		End If
		Return bIsReportable
	End Function

	''' <summary>
	''' Joins the first and last name with a space, skipping either one that is missing. Trim
	''' removes the trailing space, so a last name alone comes back with no padding, and two missing
	''' names give "".
	''' </summary>
	Private Function GetAgentFLName() As String
		'Retrieves the Agent Company data for the current agent
		Dim lists() As String
		Dim colCount As Integer
		GetAgentFLName = ""
		ReDim lists(1)
		lists(0) = "AgentFName"
		lists(1) = "AgentLName"
		For colCount = 0 To lists.Length - 1
			If agentUDT.ControlList.Item(lists(colCount)) IsNot Nothing Then
				GetAgentFLName = GetAgentFLName & agentUDT.ControlList.Item(lists(colCount)).ToString & " "
			End If
		Next
		GetAgentFLName = GetAgentFLName.Trim
	End Function

End Class
