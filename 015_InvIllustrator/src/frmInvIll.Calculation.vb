' Validates the illustration form's mandatory inputs, runs the investment calculation through the
' calculation bridge, and turns its three-dimensional result into a read-only grid view, a chart
' file and a report. CheckMandate gates every calculation: CalculationI and CalculationII call it
' first, and only when it passes does CalculationAlways gather the control values, call the
' bridge, and set CalcResult, CalcResult1 and the flags that the tabs, chart and report read.
' Callers branch on integer codes: 0 for failed mandatory checks, -1 for complete, -2 for no
' recalculation needed, -3 for incomplete and -5 for an account-balance rule. SetDataGrid or
' SetDataGrid_internal must run before GetDataGridDataSource, because they set the column index
' arrays and the table columns it fills.
#Region "Option & Imports"
Option Strict Off
Option Explicit On

Imports System
Imports MiteTix.Xml
Imports System.Globalization
Imports System.Threading
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Runtime.Serialization.Formatters.Binary
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports iiXceed.Compression

Imports System.Windows.Forms
Imports System.Drawing
#End Region

Partial Public Class frmInvIll
    Inherits System.Windows.Forms.Form

#Region "-------------------- CheckMandate ----------------------"

    'm_CheckMandate2() updated on 18/11/03
    Private Function CheckMandate() As Boolean
        ' Uses And rather than AndAlso, so every control is checked even after one fails. Each
        ' call adds or removes that control's soft-landing error, so all missing fields are marked
        ' in one pass.
        Dim bCompare As Boolean = True
        bCompare = bCompare And CheckMandate2(cboAccPrd)
        bCompare = bCompare And CheckMandate2(cboCalcKnow)
        bCompare = bCompare And CheckMandate2(cboCalcWhat)
        bCompare = bCompare And CheckMandate2(cboClProv)
        bCompare = bCompare And CheckMandate2(cboInitInc)
        bCompare = bCompare And CheckMandate2(cboPOFreq)
        bCompare = bCompare And CheckMandate2(cboPOPrd)
        bCompare = bCompare And CheckMandate2(cboSubDepFreq)
        bCompare = bCompare And CheckMandate2(txtAccReqRt)
        bCompare = bCompare And CheckMandate2(txtClAge)
        bCompare = bCompare And CheckMandate2(txtSpAge)
        bCompare = bCompare And CheckMandate2(txtClMTR)
        bCompare = bCompare And CheckMandate2(txtCurrSav)
        bCompare = bCompare And CheckMandate2(txtEmplrMax)
        bCompare = bCompare And CheckMandate2(txtEmplrMaxPercent)
        bCompare = bCompare And CheckMandate2(txtEndFdAtAge)
        bCompare = bCompare And CheckMandate2(txtEndFdVal)
        bCompare = bCompare And CheckMandate2(txtIncAmt)
        bCompare = bCompare And CheckMandate2(txtIncAtAge)
        bCompare = bCompare And CheckMandate2(txtIncIndRt)
        bCompare = bCompare And CheckMandate2(txtPOReqRt)
        bCompare = bCompare And CheckMandate2(txtSavGoal)
        bCompare = bCompare And CheckMandate2(txtSavGoalAge)
        bCompare = bCompare And CheckMandate2(txtSubDepAmt)
        bCompare = bCompare And CheckMandate2(txtSubDepEndAge)
        bCompare = bCompare And CheckMandate2(txtSubDepIndRt)
        bCompare = bCompare And CheckMandate2(txtSubDepEndAge)
        bCompare = bCompare And CheckMandate2(txtSubDepIndRt)
        bCompare = bCompare And CheckMandate2(txtSubDepIndRt)
        bCompare = bCompare And CheckMandate2(dpDepositStartDate)
        bCompare = bCompare And CheckMandate2(dpIncomeStartDate)
        bCompare = bCompare And CheckMandate2(dpPurchaseDate)
        ' The cross-field amount rule runs only when every single-field check passed. Otherwise
        ' the result stays False and the amount rule's error state is left as it was.
        bCompare = CheckMandateCombo(bCompare)

        Return bCompare
    End Function

    ''' <summary>
    ''' Returns whatever the single-argument overload returns for the control.
    ''' </summary>
    Private Function CheckMandate2(ByVal aControl As System.Windows.Forms.Control, ByVal bCompare As Boolean) As Boolean
        Dim bResult As Boolean = False
        bResult = CheckMandate2(aControl)
        Return bResult
    End Function
    'm_CheckMandate2() updated on 18/11/03
    Private Function CheckMandate2(ByVal aControl As System.Windows.Forms.Control) As Boolean
        Dim bResult As Boolean = True

        ' A disabled control always passes and has any earlier error cleared, so switching a field
        ' off removes its highlight.
        If aControl.Enabled = True Then
            ' DatePicker and DateCombos controls fall through with the initial True, as does any
            ' control type not listed here.
            If TypeOf aControl Is MiteTix.Controls.DatePicker Then
            ElseIf TypeOf aControl Is MiteTix.Controls.DatePicker2 Then
                Dim picker As MiteTix.Controls.DatePicker2 = CType(aControl, MiteTix.Controls.DatePicker2)
                ' A value of 1900/1/1 fails the check, as does a value outside MinDate to MaxDate.
                If picker.Value = CDate("1900/1/1") Then
                    bResult = False
                    AddSoftlandingError(picker)
                ElseIf picker.Value > picker.MaxDate Or picker.Value < picker.MinDate Then
                    bResult = False
                    AddSoftlandingError(picker)
                Else
                    bResult = True
                    RemoveSoftladingError(picker)
                End If
            ElseIf TypeOf aControl Is MiteTix.Controls.DateCombos Then
            ElseIf TypeOf aControl Is MiteTix.Controls.TextBoxNumber Then
                Dim numberBox As MiteTix.Controls.TextBoxNumber = CType(aControl, MiteTix.Controls.TextBoxNumber)
                ' A number box fails when it reports an error or when its text is blank.
                If numberBox.HasError Then
                    bResult = False
                    AddSoftlandingError(numberBox)
                ElseIf numberBox.Text = "" Then
                    bResult = False
                    AddSoftlandingError(numberBox)
                Else
                    bResult = True
                    RemoveSoftladingError(numberBox)
                End If
            ElseIf TypeOf aControl Is MiteTix.Controls.ComboBox Then
                Dim choiceCombo As MiteTix.Controls.ComboBox = CType(aControl, MiteTix.Controls.ComboBox)
                ' A combo with no selected choice ID fails.
                If choiceCombo.SelectedChoiceID = "" Then
                    bResult = False
                    AddSoftlandingError(choiceCombo)
                Else
                    bResult = True
                    RemoveSoftladingError(choiceCombo)
                End If
            End If
        Else
            bResult = True
            RemoveSoftladingError(aControl)
        End If

        Return bResult
    End Function
    'm_CheckMandateCombo() updated 25/11/03
    Private Function CheckMandateCombo(ByVal bCompare As Boolean) As Boolean
        Dim bResult As Boolean = False
        If Not bCompare Then
            bResult = False
        Else : bResult = CheckMandateCombo()
        End If
        Return bResult
    End Function
    'm_CheckMandateCombo() updated 25/11/03
    Private Function CheckMandateCombo() As Boolean
        Dim total As Double = 0
        Dim bResult As Boolean = True

        ' Sums the five amount fields. For example, a goal, current savings, deposit, income and
        ' end fund value that are all 0 give a total of 0, which fails the rule, as does any
        ' negative total.
        total = txtSavGoal.Value + txtCurrSav.Value + txtSubDepAmt.Value + txtIncAmt.Value + txtEndFdVal.Value

        If total > 0 Then
            Try
                ' Any exception from this removal is only written to debug output, so the check
                ' passes whether or not the rule error was present.
                SoftLandingErrors.Remove("AmountRule1")
            Catch ex As Exception
                Debug.WriteLine("CheckMandateCombo1")
            End Try
        Else
            ' The rule's error is keyed "AmountRule1" and attached to the first live control. When
            ' there is none, no error is recorded, but the check still fails.
            Dim aControl As Control = GetFirstLiveControl()
            If aControl IsNot Nothing Then
                Try
                    SoftLandingErrors.Add("AmountRule1", aControl)
                Catch ex As Exception
                    Debug.WriteLine("CheckMandateCombo2")
                End Try
            End If
            bResult = False
        End If
        Return bResult
    End Function

#End Region

    '------------------------------------------------------
    '---Mondify the code of frmInvIll
    '------------------------------------------------------

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' When the business rules are not already active, switching tabs runs a calculation first,
        ' so TabControlRule receives an up-to-date CalcFlag.
        If Not myBizRule.isRuleOn Then
            CalculationII()
        End If
        myBizRule.TabControlRule(CalcFlag)
    End Sub
    '------------------------------------------------------
    '---Set the datasource of the DataGrid
    '---This code is used to avoid the instant updating of DataGrid 
    '------------------------------------------------------
    Friend Sub SetDataGrid()
        ' Each array maps grid column j to a column in CalcResult's third dimension. Future-value
        ' scenarios read furtureColumns and today's-value scenarios read todayColumns; for
        ' example, Deposits (j = 2) reads column 4 or column 9. Both arrays must follow the order
        ' of the MakeColumn calls below.
        Dim furtureColumns() As Integer = {1, 3, 4, 5, 6, 2}
        Dim todayColumns() As Integer = {1, 3, 9, 10, 11, 2}

        Me.furtureColumns = furtureColumns
        Me.todayColumns = todayColumns

        ' Clear removes rows only. MakeColumn then adds columns, and a DataTable rejects a second
        ' column with the same name, so this setup can run only once per table.
        GridDataTable.Clear()
        MakeColumn(GridDataTable, "Duration")
        MakeColumn(GridDataTable, "Age")
        MakeColumn(GridDataTable, "Deposits")
        MakeColumn(GridDataTable, "Withdrawals")
        MakeColumn(GridDataTable, "Fund Value")
        MakeColumn(GridDataTable, "Years")

        ' The mapping name must match the DataTable column name for the grid to bind the column.
        ' Header text, format and width only change the display.
        ChangeColumnStyle(DataGridTextBoxColumn1, "Duration", "Duration", HorizontalAlignment.Right, "##0", 52)
        ChangeColumnStyle(DataGridTextBoxColumn2, "Age", "Age" & "*", HorizontalAlignment.Right, "##0", 35)
        ChangeColumnStyle(DataGridTextBoxColumn3, "Deposits", "Deposits", HorizontalAlignment.Right, "#,##0", 83)
        ChangeColumnStyle(DataGridTextBoxColumn4, "Withdrawals", "Withdrawals", HorizontalAlignment.Right, "#,##0", 83)
        ChangeColumnStyle(DataGridTextBoxColumn5, "Fund Value", "Fund Value", HorizontalAlignment.Right, "#,##0", 84)
        ChangeColumnStyle(DataGridTextBoxColumn6, "Years", "Years" & vbLf, HorizontalAlignment.Right, "##0", 50)


        ' The styles are cleared and re-added so the table style holds exactly these columns, in
        ' this order.
        DataGridTableStyle1.GridColumnStyles.Clear()
        DataGridTableStyle1.GridColumnStyles.AddRange(New DataGridColumnStyle() {DataGridTextBoxColumn1, DataGridTextBoxColumn2, DataGridTextBoxColumn3, DataGridTextBoxColumn4, DataGridTextBoxColumn5, DataGridTextBoxColumn6})
    End Sub

    Friend Sub SetDataGrid_internal()
        ' Uses the same mapping as SetDataGrid plus Min and Max, which are read from columns 14
        ' and 15 for future values or from columns 22 and 23 for today's values.
        Dim furtureColumns() As Integer = {1, 3, 4, 5, 6, 2, 14, 15}
        Dim todayColumns() As Integer = {1, 3, 9, 10, 11, 2, 22, 23}

        Me.furtureColumns = furtureColumns
        Me.todayColumns = todayColumns

        ' Unlike SetDataGrid, this does not clear the rows first.
        MakeColumn(GridDataTable, "Duration")
        MakeColumn(GridDataTable, "Age")
        MakeColumn(GridDataTable, "Deposits")
        MakeColumn(GridDataTable, "Withdrawals")
        MakeColumn(GridDataTable, "Fund Value")
        MakeColumn(GridDataTable, "Years")
        MakeColumn(GridDataTable, "Min")
        MakeColumn(GridDataTable, "Max")

        ChangeColumnStyle(DataGridTextBoxColumn1, "Duration", "Duration", HorizontalAlignment.Right, "##0", 52)
        ChangeColumnStyle(DataGridTextBoxColumn2, "Age", "Age" & "*", HorizontalAlignment.Right, "##0", 35)
        ChangeColumnStyle(DataGridTextBoxColumn3, "Deposits", "Deposits", HorizontalAlignment.Right, "#,##0", 70)
        ChangeColumnStyle(DataGridTextBoxColumn4, "Withdrawals", "Withdrawals", HorizontalAlignment.Right, "#,##0", 72)
        ChangeColumnStyle(DataGridTextBoxColumn5, "Fund Value", "Fund Value", HorizontalAlignment.Right, "#,##0", 93)
        ChangeColumnStyle(DataGridTextBoxColumn6, "Years", "Years", HorizontalAlignment.Right, "##0", 50)
        ChangeColumnStyle(DataGridTextBoxColumn7, "Min", "Min", HorizontalAlignment.Right, "#,##0", 50)
        ChangeColumnStyle(DataGridTextBoxColumn8, "Max", "Max", HorizontalAlignment.Right, "#,##0", 50)


        DataGridTableStyle1.GridColumnStyles.Clear()
        DataGridTableStyle1.GridColumnStyles.AddRange(New DataGridColumnStyle() {DataGridTextBoxColumn1, DataGridTextBoxColumn2, DataGridTextBoxColumn3, DataGridTextBoxColumn4, DataGridTextBoxColumn5, DataGridTextBoxColumn6, DataGridTextBoxColumn7, DataGridTextBoxColumn8})
    End Sub


    Friend Function GetDataGridDataSource(ByVal senario As SenarioType) As DataView
        Dim i, j As Integer

        '------------------------------------------------------
        '---Check for the source of the Data
        '------------------------------------------------------
        Dim cat As Integer
        ' Selects the first index of CalcResult: minimum scenarios read slice 0, maximum scenarios
        ' read slice 1, and anything else, including AccountBalance, reads slice 2.
        Select Case senario
            Case SenarioType.CurrentMinimum
                cat = 0
            Case SenarioType.NeedsWantsMinimum
                cat = 0
            Case SenarioType.CurrentMaximum
                cat = 1
            Case SenarioType.NeedsWantsMaximum
                cat = 1
            Case Else
                cat = 2
        End Select


        '------------------------------------------------------
        '---Check for the data
        '------------------------------------------------------
        If CalcResult Is Nothing = False Then
            GridDataTable.Clear()
            ' Row 0 of the second dimension is skipped and grid rows come from 1 to the upper
            ' bound, so a result with upper bound 40 gives 40 rows.
            For i = 1 To CalcResult.GetUpperBound(1)
                Dim dr As DataRow = GridDataTable.NewRow()
                ' The column count comes from furtureColumns, so todayColumns must be at least as
                ' long.
                For j = 0 To furtureColumns.Length - 1
                    ' Current and account-balance scenarios show future values, while the
                    ' needs/wants scenarios show today's values. For example, NeedsWantsMaximum
                    ' reads slice 1 through todayColumns.
                    Select Case senario
                        Case SenarioType.CurrentMinimum, _
                             SenarioType.CurrentMaximum, _
                             SenarioType.AccountBalance

                            dr(j) = CalcResult(cat, i, furtureColumns(j))
                        Case Else
                            dr(j) = CalcResult(cat, i, todayColumns(j))
                    End Select
                Next
                GridDataTable.Rows.Add(dr)
            Next
        End If

        '------------------------------------------------------
        '---Return the data
        '------------------------------------------------------
        Dim dv As New DataView(GridDataTable)
        ' The returned view blocks editing, deleting and adding rows through the grid.
        dv.AllowEdit = False
        dv.AllowDelete = False
        dv.AllowNew = False
        Return dv
    End Function


    ''' <summary>
    ''' Works like the other overload but fills the table passed in. Inside this method, the
    ''' parameter hides the form's GridDataTable field.
    ''' </summary>
    Friend Function GetDataGridDataSource(ByVal senario As SenarioType, ByRef GridDataTable As DataTable) As DataView
        Dim i, j As Integer

        '------------------------------------------------------
        '---Check for the source of the Data
        '------------------------------------------------------
        Dim cat As Integer
        Select Case senario
            Case SenarioType.CurrentMinimum
                cat = 0
            Case SenarioType.NeedsWantsMinimum
                cat = 0
            Case SenarioType.CurrentMaximum
                cat = 1
            Case SenarioType.NeedsWantsMaximum
                cat = 1
            Case Else
                cat = 2
        End Select


        '------------------------------------------------------
        '---Check for the data
        '------------------------------------------------------
        If CalcResult Is Nothing = False Then
            ' The caller's table must already have at least furtureColumns.Length columns, because
            ' values are set by position.
            GridDataTable.Clear()
            For i = 1 To CalcResult.GetUpperBound(1)
                Dim dr As DataRow = GridDataTable.NewRow()
                For j = 0 To furtureColumns.Length - 1
                    Select Case senario
                        Case SenarioType.CurrentMinimum, _
                             SenarioType.CurrentMaximum, _
                             SenarioType.AccountBalance

                            dr(j) = CalcResult(cat, i, furtureColumns(j))
                        Case Else
                            dr(j) = CalcResult(cat, i, todayColumns(j))
                    End Select
                Next
                GridDataTable.Rows.Add(dr)
            Next
        End If

        '------------------------------------------------------
        '---Return the data
        '------------------------------------------------------
        Dim dv As New DataView(GridDataTable)
        dv.AllowEdit = False
        dv.AllowDelete = False
        dv.AllowNew = False
        Return dv
    End Function

    '------------------------------------------------------
    '---Modify the table for dataGrid
    '------------------------------------------------------
    Sub MakeColumn(ByRef myDT As DataTable, ByVal columnName As String)
        Dim dc As New DataColumn()
        ' Every grid column holds Double values, so the whole-number Duration, Age and Years
        ' columns are also Double.
        dc.DataType = Type.GetType("System.Double")
        dc.ColumnName = columnName
        dc.ReadOnly = True
        dc.Unique = False
        myDT.Columns.Add(dc)
    End Sub

    '------------------------------------------------------
    '---Modify the style for dataGrid
    '---this function is used to avoid instance refresh for DataGrid
    '------------------------------------------------------
    Sub ChangeColumnStyle(ByVal cs As System.Windows.Forms.DataGridTextBoxColumn, ByVal MappingName As String, ByVal HeaderText As String, ByVal Alignment As System.Windows.Forms.HorizontalAlignment, ByVal Format As String, ByVal Width As Integer)
        cs.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        cs.Format = Format
        cs.HeaderText = HeaderText
        cs.MappingName = MappingName
        cs.Width = Width
    End Sub

    Private Sub btnF9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnF9.Click
        ' Shows a wait cursor during the calculation and restores it before any message appears.
        Me.Cursor = Cursors.WaitCursor
        Dim errorCode As Integer = CalculationII()
        Me.Cursor = Cursors.Arrow
        ' A code of 0 means mandatory fields are missing, so the soft-landing list is shown. Codes
        ' -1 and -2 need nothing further here.
        If errorCode = 0 Then
            CallSoftLanding()
        ElseIf errorCode = -3 Then
            ' An incomplete result also empties the grid rows, so old figures are not shown
            ' alongside the error.
            Me.GridDataTable.Clear()
            ShowRule3Error()
        ElseIf errorCode = -5 Then
            ShowRule5Error()
        ElseIf errorCode = -6 Then
            ShowRule5Error()
        ElseIf errorCode = -8 Then
            ShowRule8Error()

        End If
    End Sub
    '--------------------------------------------------------------------
    '---According to those codes which running at the loading of the form
    '--------------------------------------------------------------------
    Private Function CalculationAlways() As Integer
        Dim calcbridge As MiteTix.Calcs.CalcBridge
        '---assign errorCode for calc
        Dim errorCode As Integer = 0
        Dim resultArray As Double(,)

        ' Custom payout and ad hoc deposit data are refreshed only when their buttons are enabled,
        ' and before the control values are gathered for the calculation.
        If btnCustPayout.Enabled = True Then
            runforaddhog()
        End If

        If btnCustDep.Enabled = True Then
            runfordeposit()
        End If

        '---Fill the ControlList with the current value
        myUDT.FillControlList(Me)

        Try
            ' Special-provision entries are merged into the control list. Any failure is only
            ' logged, and the calculation continues without the merge.
            MergeList1and1(specialprov.ControlList, myUDT.ControlList)
        Catch ex As Exception
            Debug.WriteLine(ex.Message.ToString)
        End Try

        ControlList = myUDT.ControlList

        '---Initialize the calculation bridge which communicate the UDT with calculation
        calcbridge = New MiteTix.Calcs.CalcBridge
        calcbridge.UDT = myUDT
        calcbridge.companyname = Company
        calcbridge.versionNumber = version

        Dim oldCalture As System.Globalization.CultureInfo = Thread.CurrentThread.CurrentCulture
        ' The calculation runs under en-CA culture, so number and date formatting inside it does
        ' not depend on the user's regional settings. The previous culture is restored right
        ' after.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-CA", False)
        ' CalcResult receives the three-scenario array used by the grid and chart. The three
        ' secondary arrays are read from the bridge before the bridge is released.
        CalcResult = calcbridge.DoCalc1(1, Application.StartupPath, resultArray, IllustrationDate)
        CalcResult1 = calcbridge.CalcResult1
        CalcResult2 = calcbridge.CalcResult2
        CalcResult3 = calcbridge.CalcResult3

        calcbridge = Nothing
        CollectGarbage()
        Thread.CurrentThread.CurrentCulture = oldCalture

        '---add the error checking
        If CalcResult1.GetUpperBound(0) >= 28 And CalcResult1.GetUpperBound(1) >= 18 Then
            If CalcResult1(28, 18) = -1 Then
                errorCode = -3
            Else
                '---ReCalcable is true, the codes inside just represents as what the system
                '---should do after the calculating.
                oldCalture = Thread.CurrentThread.CurrentCulture
                Thread.CurrentThread.CurrentCulture = New CultureInfo("en-CA", False)
                ' The control-list snapshot is also taken under en-CA, so later comparisons of
                ' values are not affected by culture formatting.
                CreatControlListClone()
                Thread.CurrentThread.CurrentCulture = oldCalture
                CalcFlag = True
                ' These flags tell the chart and report code that a new result is available.
                isCalcResultUpdatedForChart = True
                isNewReportForChart = True
                'create a controlListClaon in a string format to compare some value is changed.

                errorCode = -1 ' Complete
                ' For one particular Company value, a 14 at CalcResult1(37, 18) changes a
                ' completed calculation to -5. The results and flags set above remain.
                If Company = "COOP" AndAlso CalcResult1(37, 18) = 14 Then
                    errorCode = -5    ' "invalid Account balance to calc initial income"
                End If
                myBizRule.TabControlRule(CalcFlag)

            End If
        Else
            errorCode = -3 'Incomplete
        End If
        CollectGarbage()
        Return errorCode

    End Function

    Private Sub runfordeposit()
        CollectGarbage()
        Dim StartYear As Integer
        Dim VisibleStartYear As Integer
        Dim EndYear As Integer
        ' The deposit form is created only to rebuild the ad hoc deposit table and is never shown
        ' here.
        Dim frmAdHocDeposit As New frmAdHocDeposit(mainModule.Language, connectionString, TempFolder, MFSName, IllustrationDate)
        Dim MaxLength As Integer = myBizRule.GetMaxLengthOfDeposit()

        ' The business rules supply the start, end and visible start years, which size the ad hoc
        ' premium array before its table is handed to the form.
        myBizRule.GetStartEndValuesOfDeposit(StartYear, EndYear, VisibleStartYear)
        ACEAdHocPremium.ResetArray(StartYear, EndYear, VisibleStartYear)
        ACEAdHocPremium.dt.TableName = "LumpSumXXX"


        frmAdHocDeposit.dt = ACEAdHocPremium.dt
        frmAdHocDeposit.VisibleStartYear = EndYear
        ' The config value is compared case-insensitively. When the setting is on, blank or
        ' non-numeric month text gives month 0.
        If mainModule.ConfigSetting.GetConfigValue("ShowLumpSumDepositMonth").ToUpper = "TRUE" Then
            frmAdHocDeposit.ShowLumpSumDepositMonth = True
            If Me.txtLumpSumDepositMonth.Text.Trim = "" Then
                frmAdHocDeposit.LumpSumDepositMonth = 0
            Else
                If IsNumeric(Me.txtLumpSumDepositMonth.Text.Trim) Then
                    frmAdHocDeposit.LumpSumDepositMonth = Convert.ToInt32(Me.txtLumpSumDepositMonth.Text)
                Else
                    frmAdHocDeposit.LumpSumDepositMonth = 0
                End If
            End If
        Else
            frmAdHocDeposit.ShowLumpSumDepositMonth = False
            frmAdHocDeposit.LumpSumDepositMonth = 0
        End If
        ' makedv rebuilds the table. The table is then taken back and checked by the business
        ' rules before the form is disposed.
        frmAdHocDeposit.makedv()
        ACEAdHocPremium.dt = frmAdHocDeposit.dt
        myBizRule.CheckACEAdHocPremium()
        frmAdHocDeposit.Dispose()
        frmAdHocDeposit = Nothing
        CollectGarbage()
    End Sub


    Private Function CalculationI() As Integer
        Dim errorCode As Integer = 0
        ' Always recalculates when the mandatory checks pass, unlike CalculationII. In regression
        ' mode, every message is suppressed.
        UpdateIncomeStartAge()
        isCalcable = CheckMandate()
        If isCalcable Then
            errorCode = CalculationAlways()
        Else
            errorCode = 0
            CalcFlag = False
        End If

        ' A code of 0 here covers failed mandatory checks, so the soft-landing list is shown. Code
        ' -6 uses the same rule 5 message as -5.
        If errorCode = 0 Then
            If isRegression Then
            Else
                CallSoftLanding()
            End If
        ElseIf errorCode = -5 Then
            If isRegression Then
            Else
                ShowRule5Error()
            End If
        ElseIf errorCode = -6 Then
            If isRegression Then
            Else
                ShowRule5Error()
            End If
        ElseIf errorCode = -8 Then
            If isRegression Then
            Else
                ShowRule8Error()
            End If
        End If
        CollectGarbage()
        Return errorCode
    End Function

    Private Function CalculationII() As Integer
        Dim errorCode As Integer = 0
        UpdateIncomeStartAge()
        isCalcable = CheckMandate()

        If isCalcable Then
            ' A calculation runs only when there is no result yet or when CheckReCalcablity
            ' reports one is needed. Otherwise the existing result is kept, and -2 lets the caller
            ' move on.
            If CalcResult Is Nothing Then
                errorCode = CalculationAlways()
                ' iscalc records whether this call produced a fresh result. CallCalcReport1 reads
                ' it before showing the rule 5 message.
                iscalc = True
            Else
                '---what does re-calablicty use.
                isRecalcable = CheckReCalcablity()
                If isRecalcable Then
                    errorCode = CalculationAlways()
                    iscalc = True
                Else
                    errorCode = -2 ' To the next page without calculation
                    CalcFlag = True
                    iscalc = False
                End If
            End If
        Else : errorCode = 0
            ' Failed mandatory checks clear CalcFlag, which TabControlRule receives on tab
            ' changes.
            CalcFlag = False
            iscalc = False
        End If

        CollectGarbage()
        Return errorCode
    End Function

    Private Sub frmInvIll_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    End Sub

    Private Sub sbar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles sbar.TextChanged
        ' Copies the status bar text into its first panel and repaints at once, so the message
        ' shows during long work.
        sbar.Panels(0).Text = sbar.Text
        Refresh()
    End Sub


    '--------------------------------------------------------------------
    '---based on m_CallCalcReport();
    '--------------------------------------------------------------------
    Friend Sub GetChart0(ByVal fileName As String)
        ' Without a calculation result, no chart is drawn.
        If CalcResult Is Nothing Then Exit Sub
        Dim arrSeries As Double(,,)
        Dim ixc1 As MiteTix.Utilities.CMyXCeed = New MiteTix.Utilities.CMyXCeed
        MiteTix.Utilities.CMyXCeed.XCeedInit()
        ' The chart template and four data files are decompressed from the startup folder into
        ' TempFolder, where the chart bridge reads them. All five files are deleted after the
        ' chart is written.
        MiteTix.Utilities.CMyXCeed.DoDecompress(Application.StartupPath & "\maplegraph.dat", TempFolder & "\maplegraph.tmp")

        'just decompress only
        MiteTix.Utilities.CMyXCeed.DoDecompress(Application.StartupPath & "\dw.dat", TempFolder & "\dw.csc")
        MiteTix.Utilities.CMyXCeed.DoDecompress(Application.StartupPath & "\fv.dat", TempFolder & "\fv.csc")
        MiteTix.Utilities.CMyXCeed.DoDecompress(Application.StartupPath & "\dw_f.dat", TempFolder & "\dw_f.csc")
        MiteTix.Utilities.CMyXCeed.DoDecompress(Application.StartupPath & "\fv_f.dat", TempFolder & "\fv_f.csc")

        ixc1 = Nothing
        ' As a side effect, this also sets CalcResult2D1, which GetChart2_2 passes to the chart
        ' bridge.
        arrSeries = GetChartArray()
        GetChart2_1(arrSeries, CalcResult2D1, fileName)

        File.Delete(TempFolder & "\dw.csc")
        File.Delete(TempFolder & "\fv.csc")
        File.Delete(TempFolder & "\dw_f.csc")
        File.Delete(TempFolder & "\fv_f.csc")
        File.Delete(TempFolder & "\maplegraph.tmp")

    End Sub

    '--------------------------------------------------------------------'
    '--------------------------------------------------------------------'
    Public Function GetChartArray() As Double(,,)

        Dim i, j, k As Integer
        Dim li As Integer = 0
        ' CalcResult2D1 takes slice 0 (the minimum scenario) of CalcResult as a 2-D array, while
        ' arrSeries is a full copy of all three slices.
        ReDim CalcResult2D1(CalcResult.GetLength(1) - 1, CalcResult.GetLength(2) - 1)
        Dim arrSeries(0 To 2, CalcResult.GetLength(1) - 1, CalcResult.GetLength(2) - 1) As Double
        For k = 0 To 2
            For i = 0 To CalcResult.GetLength(1) - 1
                For j = 0 To CalcResult.GetLength(2) - 1
                    CalcResult2D1(i, j) = CalcResult(li, i, j)
                    arrSeries(k, i, j) = CalcResult(k, i, j)
                Next
            Next
        Next

        For k = 0 To 2
            For i = 0 To CalcResult.GetLength(1) - 1
                ' Columns 5 and 10 are the withdrawal columns in the future and today mappings.
                ' Negating them puts withdrawals below zero; for example, 1,200 becomes -1,200.
                arrSeries(k, i, 5) = -arrSeries(k, i, 5)
                arrSeries(k, i, 10) = -arrSeries(k, i, 10)
            Next
        Next

        Return arrSeries

    End Function

    '-----------------------------------------------
    '---get Chart from the array
    '---Also, consider about the value of CalcResult(CurrentMinimum)
    '-----------------------------------------------
    Private Sub GetChart2_1(ByRef seriesArray As Double(,,), ByVal resultArray2D As Double(,), ByVal fileName As String)
        Dim startYear As Integer = 0
        ' EndYear is the number of result rows. Column 1 of the flag array marks which rows the
        ' chart uses, and the array holds rows 0 to 111.
        Dim EndYear As Integer = seriesArray.GetLength(1)
        Dim pos As Integer


        Dim int2DChartRowSelection(111, 2) As Integer
        For i As Integer = 1 To EndYear - 1
            ' Any integer Mod 1 is 0, so every row from 1 to EndYear - 1 gets flag 1. Row 1 is
            ' also set explicitly below.
            pos = i Mod 1
            If 0 = pos Then
                int2DChartRowSelection(i, 1) = 1
            Else
                int2DChartRowSelection(i, 1) = 0
            End If
        Next
        int2DChartRowSelection(1, 1) = 1
        GetChart2_2(int2DChartRowSelection, fileName)
    End Sub

    Private Sub GetChart2_2(ByVal int2DChartRowSelection As Integer(,), ByVal fileName As String)
        '---get Chart 
        Dim status As Integer
        ' The bridge gets the temp folder, the decompressed template, the minimum-scenario 2-D
        ' slice and the value 3. It then receives the full 3-D result and the row flags before
        ' drawing.
        Dim chartbridge As MiteTix.Charts.ChartBridgeII = New MiteTix.Charts.ChartBridgeII(TempFolder & "\", TempFolder & "\maplegraph.tmp", CalcResult2D1, 3)
        chartbridge.Set3DArray(CalcResult)
        chartbridge.SetRowSelections(int2DChartRowSelection)
        ' The status is only written to debug output, and no failure is reported to the user.
        status = chartbridge.GenerateGraph3(fileName, TempFolder & "\maplegraph.tmp")
        Debug.WriteLine("From GenerateGraph3 :: " & status.ToString)
        chartbridge = Nothing
    End Sub
    '--------------------------------------------------------------------'
    '--------------------------------------------------------------------

    Private Sub CallCalcReport1()
        Dim status As Integer
        CollectGarbage()
        Dim prgs As New frmProgress(mainModule.Language)
        ' The progress window sits 300 by 200 pixels from the form's corner. Its three check boxes
        ' mark the calculation, image and report stages as each one starts.
        prgs.Location = New Point(Me.Location.X + 300, Me.Location.Y + 200)
        prgs.Show()
        '-- call calc and get return status.
        '-- 1. check calc's result again.
        '-- 2. if not go, msg -> go back to edit page.
        prgs.CheckBox1.Checked = True
        prgs.Refresh()
        ' CalculationII recalculates only when needed, so a report can reuse the last result (-2).
        status = CalculationII()       ' you must call it in the routine.
        ' Codes -1, -2 and -5 all go on to build the report. With -5, the rule 5 message appears
        ' first when this call produced a fresh result.
        If status = -1 Or status = -2 Or status = -5 Then
            If status = -5 And iscalc Then ShowRule5Error()
            prgs.CheckBox2.Checked = True
            prgs.Refresh()
            CreateReportImages()
            CopyReportImages()
            CollectGarbage()
            prgs.CheckBox3.Checked = True
            prgs.Refresh()
            CallReport()
            prgs.Dispose()
        ElseIf status = -3 Then            'Incomplete Illustration, must input at least one amount value.
            ' For an incomplete illustration, the progress window closes before the rule 3 message
            ' is shown. Any other code closes it silently.
            prgs.Dispose()
            ShowRule3Error()
        Else
            'do nothing
            prgs.Dispose()
        End If
        CollectGarbage()
    End Sub

End Class
