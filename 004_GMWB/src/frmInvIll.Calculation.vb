' Runs the illustration calculation for frmInvIll and drives what follows from it: input checks,
' error dialogs, chart images and assembly of report data. CalculationI and CalculationII check
' the inputs and call CalculationAlways. CalculationAlways snapshots the form's controls into
' myUDT, runs Calcs.CalcBridge under a fixed en-CA culture and stores the result arrays in form
' fields. Its integer status (-1 calculated, -2 previous result kept, -3 failed, 0 not calculable)
' decides what callers do next. CallCalcReport validates names and builds ReportList, then
' CallCalcReport1_ProgressBar recalculates and produces report images and the report. GetChart and
' GetChart0 unpack chart resources into TempFolder, reshape CalcResult through GetChartArray,
' render through Charts.ChartBridgeII and then delete the temporary files.
Imports System.IO
Imports MiteTix
Imports MiteTix.Controls

Partial Public Class frmInvIll
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Performs the calculation itself and returns -1 when a usable result was stored, or -3 when
    ''' the result array is too small or flagged as failed. On success it sets CalcFlag and the
    ''' chart-refresh flags that other code reads.
    ''' </summary>
    Private Function CalculationAlways() As Integer
        Dim CalcStatus As Integer = 0

        ' The lump-sum payout and deposit steps run before FillControlList, so any table changes
        ' they make are already in place when the controls are snapshotted into myUDT.
        If btnLumpSumPayout.Enabled Then Call runforaddhog()
        If btnLumpSumDpst.Enabled Then Call runfordeposit()

        ' ControlList is taken from the same snapshot that the bridge receives, so the form-level
        ' list and the calculation input stay in step.
        myUDT.FillControlList(Me)
        ControlList = myUDT.ControlList

        Dim MyCalcBridge As New Calcs.CalcBridge
        MyCalcBridge.UDT = myUDT
        MyCalcBridge.companyname = Company
        MyCalcBridge.versionNumber = version

        With System.Threading.Thread.CurrentThread
            ' The caller's culture is saved here and restored once the results have been copied
            ' out, so only the calculation runs under en-CA.
            Dim myCurrentCI As Globalization.CultureInfo = .CurrentCulture

            'Set to fix "ToUpper" bug

            .CurrentCulture = New Globalization.CultureInfo("en-CA", False)


            ' All four result arrays are copied into form fields before the bridge reference is
            ' dropped; later chart and report code reads only these fields.
            CalcResult = MyCalcBridge.DoCalc1(1, Application.StartupPath, Nothing, IllustrationDate)
            CalcResult1 = MyCalcBridge.CalcResult1
            CalcResult2 = MyCalcBridge.CalcResult2
            CalcResult3 = MyCalcBridge.CalcResult3
            MyCalcBridge = Nothing
            CollectGarbage()

            .CurrentCulture = myCurrentCI

        End With

        ' The result must reach index 28 in its first dimension and index 18 in its second, for
        ' example at least 29 by 19, before cell (28,18) can be read. Anything smaller counts as a
        ' failed calculation.
        If CalcResult1.GetUpperBound(0) >= 28 And CalcResult1.GetUpperBound(1) >= 18 Then
            ' A value of -1 in cell (28,18) is treated as a calculation failure and gives status
            ' -3 without marking the form as calculated.
            If CalcResult1(28, 18) = -1 Then

                CalcStatus = -3
            Else
                'Set to fix "ToUpper" bug
                With System.Threading.Thread.CurrentThread
                    Dim myCurrentCI As Globalization.CultureInfo = .CurrentCulture
                    .CurrentCulture = New Globalization.CultureInfo("en-CA", False)

                    ' The control list is cloned under the same en-CA culture as the calculation.
                    ' CheckReCalcablity can then compare later input against it on a consistent
                    ' basis.
                    Call CreatControlListClone()

                    .CurrentCulture = myCurrentCI
                End With

                CalcFlag = True
                ' Both chart flags are raised so the next chart request rebuilds from the new
                ' CalcResult instead of reusing an earlier image.
                Me.isCalcResultUpdatedForChart = True
                Me.isNewReportForChart = True
                CalcStatus = -1
                ' Tab availability is updated only after CalcFlag is True, so tabs that depend on
                ' results open only on success.
                Call myBizRule.TabControlRule(CalcFlag)
            End If
        Else
            CalcStatus = -3
        End If

        CollectGarbage()
        Return CalcStatus
    End Function

    ''' <summary>
    ''' Rebuilds the ad hoc deposit table from the business rule's year range and lets
    ''' frmAdHocDeposit rework it through makedv. It then copies the table back to ACEAdHocPremium
    ''' and runs the business-rule check on it. The dialog is disposed here and is not shown by this
    ''' method.
    ''' </summary>
    Private Sub runfordeposit()
        CollectGarbage()
        Dim NumberOfYear As Integer

        Dim frm As New frmAdHocDeposit(Language, connectionString, TempFolder, MFSName, IllustrationDate)
        Dim ImaginaryStartYear As Integer
        Dim MaxLengthOfDeposit As Integer = myBizRule.GetMaxLengthOfDeposit
        Dim VisibleStartYear As Integer
        ' The three year values are filled by reference here and then used both to size the
        ' premium array and to tell the dialog where the visible years start.
        myBizRule.GetStartEndValuesOfDepositGMWB(ImaginaryStartYear, VisibleStartYear, NumberOfYear)

        ' ResetArray rebuilds ACEAdHocPremium.dt for the new range. The table is renamed
        ' afterwards so the dialog always receives a table named LumpSumXXX.
        Call ACEAdHocPremium.ResetArray(ImaginaryStartYear, VisibleStartYear, NumberOfYear)

        ACEAdHocPremium.dt.TableName = "LumpSumXXX"

        frm.dt = ACEAdHocPremium.dt

        frm.VisibleStartYear = VisibleStartYear

        ' The setting is compared after ToUpper, so "true" and "True" both enable the month field.
        If ConfigSetting.GetConfigValue("ShowLumpSumDepositMonth").ToUpper = "TRUE" Then
            frm.ShowLumpSumDepositMonth = True
            ' The month defaults to 0 when the box is blank or not numeric. For example, "7" gives
            ' 7, while "" or "Jan" gives 0.
            If txtLumpSumDepositMonth.Text.Trim = "" Then
                frm.LumpSumDepositMonth = 0
            Else
                If IsNumeric(txtLumpSumDepositMonth.Text.Trim) Then
                    frm.LumpSumDepositMonth = Convert.ToInt32(txtLumpSumDepositMonth.Text)
                Else
                    frm.LumpSumDepositMonth = 0
                End If
            End If
        Else
            frm.ShowLumpSumDepositMonth = False
            frm.LumpSumDepositMonth = 0
        End If

        ' makedv must run after dt, VisibleStartYear and the month settings are assigned, because
        ' it works on the values already set on the dialog.
        Call frm.makedv()

        ' The dialog's table is written back before CheckACEAdHocPremium runs, so the check sees
        ' the reworked rows.
        ACEAdHocPremium.dt = frm.dt
        Call myBizRule.CheckACEAdHocPremium()
        frm.Dispose()
        frm = Nothing
        CollectGarbage()
    End Sub



    ''' <summary>
    ''' Calculates unconditionally whenever the mandatory inputs pass, then reacts to the status. 0
    ''' triggers the soft-landing path, -5 and -6 both show the rule 5 dialog, and -8 shows the rule
    ''' 8 dialog.
    ''' </summary>
    Private Function CalculationI() As Integer
        Dim CalcStatus As Integer = 0

        ' The income start age is refreshed first, because CheckMandate and the control snapshot
        ' both read the current form state.
        Call UpdateIncomeStartAge()

        isCalcable = CheckMandate()
        If isCalcable Then
            CalcStatus = CalculationAlways()
        Else
            ' Status 0 also clears CalcFlag, so results from an earlier run are not treated as
            ' current.
            CalcStatus = 0
            CalcFlag = False
        End If

        If CalcStatus = 0 Then 'CalcStatus = 0 means soft landing - no calc done
            Call CallSoftLanding()
        ElseIf CalcStatus = -5 Then
            Call ShowRule5Error()

        ElseIf CalcStatus = -6 Then
            Call ShowRule5Error()

        ElseIf CalcStatus = -8 Then
            Call ShowRule8Error()
        End If
        CollectGarbage()
        Return CalcStatus
    End Function

    ''' <summary>
    ''' Like CalculationI, but it skips the calculation when a previous result exists and
    ''' CheckReCalcablity reports no relevant change. iscalc records whether a new calculation
    ''' actually ran.
    ''' </summary>
    Private Function CalculationII() As Integer
        Dim CalcStatus As Integer = 0

        Call UpdateIncomeStartAge()

        isCalcable = CheckMandate()
        If isCalcable Then
            ' With no earlier result there is nothing to compare against, so the calculation
            ' always runs.
            If CalcResult Is Nothing Then
                CalcStatus = CalculationAlways()
                iscalc = True
            Else    'CalcResult IsNot Nothing Then
                isRecalcable = CheckReCalcablity()
                If isRecalcable Then
                    CalcStatus = CalculationAlways()
                    iscalc = True
                Else
                    ' Status -2 keeps the stored results and CalcFlag stays True. Callers such as
                    ' the report paths accept -2 as equivalent to a fresh result.
                    CalcStatus = -2  'means this is recalcable, no calc is done
                    CalcFlag = True
                    iscalc = False
                End If
            End If
        Else
            CalcStatus = 0
            CalcFlag = False
            iscalc = False
        End If
        CollectGarbage()
        Return CalcStatus
    End Function

    Private Sub sbar_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
                         sbar.TextChanged
        ' This is to force sbar with sbar.Panels(0) to paint correctly
        ' Otherwize the status bar not display information after report
        ' has finished printing
        sbar.Panels(0).Text = sbar.Text
        Refresh()
    End Sub


    ''' <summary>
    ''' Produces the chart into the supplied MemoryStream. It does nothing if no calculation has
    ''' stored CalcResult yet.
    ''' </summary>
    Friend Sub GetChart(ByVal fileName As String, ByVal memStream As System.IO.MemoryStream)
        If CalcResult Is Nothing Then Exit Sub
        Dim mychart(,,) As Double

        Dim myXCeed As New Utilities.CMyXCeed
        Call Utilities.CMyXCeed.XCeedInit()
        ' The five resource files are unpacked into TempFolder before charting, because
        ' ChartBridgeII is given TempFolder and maplegraph.tmp to read from. They are deleted once
        ' the chart is generated.
        Call Utilities.CMyXCeed.DoDecompress(Application.StartupPath & "\maplegraph.dat", TempFolder & "\maplegraph.tmp")
        Call Utilities.CMyXCeed.DoDecompress(Application.StartupPath & "\fv.dat", TempFolder & "\fv.csc")
        Call Utilities.CMyXCeed.DoDecompress(Application.StartupPath & "\fv_f.dat", TempFolder & "\fv_f.csc")
        Call Utilities.CMyXCeed.DoDecompress(Application.StartupPath & "\wa.dat", TempFolder & "\wa.csc")
        Call Utilities.CMyXCeed.DoDecompress(Application.StartupPath & "\wa_f.dat", TempFolder & "\wa_f.csc")
        myXCeed = Nothing

        ' GetChartArray also refills CalcResult2D1, so it must run before CalcResult2D1 is passed
        ' on below.
        mychart = GetChartArray()

        GetChartFromMemStream1(mychart, CalcResult2D1, fileName, memStream)
        File.Delete(TempFolder & "\maplegraph.tmp")
        File.Delete(TempFolder & "\fv.csc")
        File.Delete(TempFolder & "\fv_f.csc")
        File.Delete(TempFolder & "\wa.csc")
        File.Delete(TempFolder & "\wa_f.csc")
    End Sub

    ''' <summary>
    ''' Same preparation and cleanup as GetChart, but the chart is written to fileName through
    ''' GenerateGraph3 instead of into a stream.
    ''' </summary>
    Friend Sub GetChart0(ByVal fileName As String)
        If CalcResult Is Nothing Then Exit Sub
        Dim mychart(,,) As Double

        Dim myXCeed As New Utilities.CMyXCeed
        Call Utilities.CMyXCeed.XCeedInit()
        Call Utilities.CMyXCeed.DoDecompress(Application.StartupPath & "\maplegraph.dat", TempFolder & "\maplegraph.tmp")
        Call Utilities.CMyXCeed.DoDecompress(Application.StartupPath & "\fv.dat", TempFolder & "\fv.csc")
        Call Utilities.CMyXCeed.DoDecompress(Application.StartupPath & "\fv_f.dat", TempFolder & "\fv_f.csc")
        Call Utilities.CMyXCeed.DoDecompress(Application.StartupPath & "\wa.dat", TempFolder & "\wa.csc")
        Call Utilities.CMyXCeed.DoDecompress(Application.StartupPath & "\wa_f.dat", TempFolder & "\wa_f.csc")
        myXCeed = Nothing

        mychart = GetChartArray()

        GetChart2_1(mychart, CalcResult2D1, fileName)
        File.Delete(TempFolder & "\maplegraph.tmp")
        File.Delete(TempFolder & "\fv.csc")
        File.Delete(TempFolder & "\fv_f.csc")
        File.Delete(TempFolder & "\wa.csc")
        File.Delete(TempFolder & "\wa_f.csc")
    End Sub

    ''' <summary>
    ''' Builds a copy of the first three slices of CalcResult, with column 6 negated in each. As a
    ''' side effect it resizes CalcResult2D1 and fills it with slice 0. CalcResult needs at least 3
    ''' slices and at least 7 columns, or indexing fails.
    ''' </summary>
    Function GetChartArray() As Double(,,)
        Dim row As Integer
        Dim col As Integer
        Dim graph As Integer
        Dim dim1st As Integer = 0
        ' ReDim without Preserve drops the previous contents, so CalcResult2D1 always matches the
        ' current CalcResult shape.
        ReDim CalcResult2D1(CalcResult.GetLength(1) - 1, CalcResult.GetLength(2) - 1)
        Dim ChartArray(2, CalcResult.GetLength(1) - 1, CalcResult.GetLength(2) - 1) As Double
        For graph = 0 To 2 'other three dim graphs
            For row = 0 To CalcResult.GetLength(1) - 1 'month
                For col = 0 To CalcResult.GetLength(2) - 1 'type
                    ' Slice 0 is written once per graph pass; each pass writes the same values
                    ' from CalcResult(0, row, col).
                    CalcResult2D1(row, col) = CalcResult(dim1st, row, col)
                    ChartArray(graph, row, col) = CalcResult(graph, row, col)
                Next
            Next
        Next

        For graph = 0 To 2 'other three dim graphs
            For row = 0 To CalcResult.GetLength(1) - 1 'month
                ' Sign flip on column 6 only. For example, 1500 at (2, 10, 6) becomes -1500, while
                ' other columns are copied unchanged.
                ChartArray(graph, row, 6) = -ChartArray(graph, row, 6)
            Next
        Next

        Return ChartArray
    End Function

    ''' <summary>
    ''' Builds the row-selection table for the file chart and hands it to GetChart2_2. Only
    ''' chartResult's row count is used here.
    ''' </summary>
    Private Sub GetChart2_1(ByRef chartResult(,,) As Double, ByVal chartResult2D1(,) As Double, ByVal fileName As String)
        Dim dim1st As Integer = 0
        Dim MonthCount As Integer = chartResult.GetLength(1)
        Dim i As Integer
        Dim channge As Integer
        ' The selection table holds rows 0 to 111, so the second dimension of CalcResult can be at
        ' most 112 long for the loop below to stay in range.
        Dim Int2DChartRowSelection(111, 2) As Integer
        For i = 1 To MonthCount - 1
            ' i Mod 1 is 0 for every integer, so each row from 1 to MonthCount - 1 gets selection
            ' flag 1 in column 1. For example, with 25 months, rows 1 to 24 are flagged.
            channge = i Mod 1
            If 0 = channge Then
                Int2DChartRowSelection(i, 1) = 1
            Else
                Int2DChartRowSelection(i, 1) = 0
            End If
        Next
        ' Row 1 is flagged explicitly, so it is selected even when MonthCount is 1 and the loop
        ' does not run.
        Int2DChartRowSelection(1, 1) = 1
        GetChart2_2(Int2DChartRowSelection, fileName)
    End Sub

    Private Sub GetChart2_2(ByVal int2DChartRowSelection(,) As Integer, ByVal fileName As String)
        ' The bridge reads CalcResult2D1 as filled by GetChartArray and the unpacked
        ' maplegraph.tmp, so both must exist before this call.
        Dim myChartBridge As New Charts.ChartBridgeII(TempFolder & "\", TempFolder & "\maplegraph.tmp", CalcResult2D1, 2)
        myChartBridge.Set3DArray(CalcResult)
        Dim j As Integer
        myChartBridge.SetRowSelections(int2DChartRowSelection)

        ' GenerateGraph3 returns an integer code that is only written to the debug output; no
        ' decision here depends on it.
        j = myChartBridge.GenerateGraph3(fileName, TempFolder & "\maplegraph.tmp")

        Debug.WriteLine("From GenerateGraph3 :: " & j.ToString)

        myChartBridge = Nothing
    End Sub


    ''' <summary>
    ''' Same row selection as GetChart2_1, but it forwards the MemoryStream so the chart is rendered
    ''' into it.
    ''' </summary>
    Private Sub GetChartFromMemStream1(ByRef chartResult(,,) As Double, ByVal chartResult2D1(,) As Double, ByVal fileName As String, ByVal memStream As System.IO.MemoryStream)
        Dim dim1st As Integer = 0
        Dim MonthCount As Integer = chartResult.GetLength(1)
        Dim i As Integer
        Dim channge As Integer
        Dim Int2DChartRowSelection(111, 2) As Integer
        For i = 1 To MonthCount - 1
            channge = i Mod 1
            If 0 = channge Then
                Int2DChartRowSelection(i, 1) = 1
            Else
                Int2DChartRowSelection(i, 1) = 0
            End If
        Next
        Int2DChartRowSelection(1, 1) = 1
        GetChartFromMemStream2(Int2DChartRowSelection, fileName, memStream)
    End Sub


    ''' <summary>
    ''' Mirror of GetChart2_2 that renders with GenerateGraphToMemStream into memStream. The
    ''' returned code is not used.
    ''' </summary>
    Private Sub GetChartFromMemStream2(ByVal int2DChartRowSelection(,) As Integer, ByVal fileName As String, ByVal memStream As System.IO.MemoryStream)
        Dim myChartBridge As New Charts.ChartBridgeII(TempFolder & "\", TempFolder & "\maplegraph.tmp", CalcResult2D1, 2)
        myChartBridge.Set3DArray(CalcResult)
        Dim j As Integer
        myChartBridge.SetRowSelections(int2DChartRowSelection)

        j = myChartBridge.GenerateGraphToMemStream(fileName, TempFolder & "\maplegraph.tmp", memStream)
        myChartBridge = Nothing
    End Sub

    ''' <summary>
    ''' Runs the calculation behind a check-box progress form, then builds report images and the
    ''' report. It continues for statuses -1, -2 and -5. -3 shows the calculation error, and any
    ''' other status just closes the progress form.
    ''' </summary>
    Private Sub CallCalcReport1()

        CollectGarbage()
        Dim frmP As New frmProgress(Language)
        ' The progress form is placed 300 by 200 pixels from this form's top-left corner.
        frmP.Location = New System.Drawing.Point(Me.Location.X + 300, Me.Location.Y + 200)

        frmP.Show()
        frmP.CheckBox1.Checked = True
        frmP.Refresh()

        Dim i As Integer
        ' CalculationII may reuse the previous result (status -2) when nothing relevant changed
        ' since the last run.
        i = CalculationII() 'second calc -- so we can compare between previous calc and current one

        If i = -1 Or i = -2 Or i = -5 Then ' Assure that calculation will be done before creating reports


            ' The rule 5 dialog is shown only when a fresh calculation ran, not when a reused
            ' result returned -5, and report generation still continues afterwards.
            If i = -5 And iscalc = True Then
                Call ShowRule5Error() 'amount calc error
            End If

            frmP.CheckBox2.Checked = True
            frmP.Refresh()
            'create report images
            Call CreateReportImages()
            ' Images are created before they are copied, and both happen before CallReport.
            Call CopyReportImages()
            CollectGarbage()
            frmP.CheckBox3.Checked = True
            frmP.Refresh()
            'call report
            Call CallReport()
            frmP.Dispose()
        ElseIf i = -3 Then
            frmP.Dispose()
            Call ShowRule3Error() 'calc error
        Else
            frmP.Dispose()
        End If

        CollectGarbage()
    End Sub

    ''' <summary>
    ''' Progress-bar variant used by CallCalcReport. It shows stages at 33, 66 and 95 percent and
    ''' generates reports only for statuses -1 and -2. A -3 status closes the progress form and
    ''' shows the calculation error.
    ''' </summary>
    Private Sub CallCalcReport1_ProgressBar()
        'create report images

        CollectGarbage()

        fProgress2 = New frmProgress2()
        fProgress2.Location = New System.Drawing.Point(Me.Location.X + 300, Me.Location.Y + 200)


        fProgress2.Show()
        ' Timer1 runs at a 20 millisecond interval while the progress form is open.
        Timer1.Enabled = True
        Timer1.Interval = 20
        fProgress2.ProgressBar1.Value = 0

        If Language = LanguageTypes.English Then
            fProgress2.Text = "Harbourview Assurance Investment Illustrator"
        Else
            fProgress2.Text = "Harbourview Assurance Illustrateur de placements "
        End If

        If Language = LanguageTypes.English Then
            fProgress2.Label1.Text = "Run Calculations"
        Else
            fProgress2.Label1.Text = "Calculs en cours"
        End If

        fProgress2.Focus()
        fProgress2.ProgressBar1.Value = 33
        fProgress2.Refresh()

        ' DoEvents lets the progress form repaint before the long calculation blocks the UI
        ' thread.
        System.Windows.Forms.Application.DoEvents()


        Dim i As Integer

        i = CalculationII() 'second calc -- so we can compare between previous calc and current one

        ' Only -1 and -2 reach report generation here, so the -5 and -8 branches inside this block
        ' are not entered for those statuses.
        If i = -1 Or i = -2 Then ' Assure that calculation will be done before creating reports
            If i = -5 Then
                If iscalc = True Then
                    Call ShowRule5Error() 'amount calc error
                End If
            End If

            If i = -8 Then
                If iscalc = True Then
                    Call ShowRule8Error() 'ACE Lump Sum Error Calc Error
                End If
            End If

            If Language = LanguageTypes.English Then
                fProgress2.Label1.Text = "Compile Reports"
            Else
                fProgress2.Label1.Text = "Compiler les relevés"
            End If


            fProgress2.Focus()
            fProgress2.ProgressBar1.Value = 66
            fProgress2.Refresh()

            ' Each long step is followed by DoEvents so the progress label and bar updates become
            ' visible between steps.
            Call CreateReportImages()

            System.Windows.Forms.Application.DoEvents()


            Call CopyReportImages()

            System.Windows.Forms.Application.DoEvents()

            CollectGarbage()
            If Language = LanguageTypes.English Then
                fProgress2.Label1.Text = "Generate Reports"
            Else
                fProgress2.Label1.Text = "Créer les relevés"
            End If
            fProgress2.Focus()
            fProgress2.ProgressBar1.Value = 95
            fProgress2.Refresh()

            System.Windows.Forms.Application.DoEvents()
            'call report
            Call CallReport()
            fProgress2.Close()

        ElseIf i = -3 Then
            fProgress2.Close()
            Call ShowRule3Error() 'calc error
        End If
        CollectGarbage()

    End Sub

    ''' <summary>
    ''' Validation gate for report creation. Checks run in order: mandatory inputs, client names,
    ''' spouse names, then agent information. Each failure shows its own dialog, and a failed
    ''' mandate check goes to the soft-landing path instead.
    ''' </summary>
    Private Sub CallCalcReport()

        If CheckMandate() Then 'Assure that calculation will be done before creating reports
            If CheckReportabilityClientNames() Then
                If CheckReportabilitySpouseNames() = True Then
                    ' ReportList is built only after the name checks pass and before the agent
                    ' check, so report data exists whenever the progress path starts.
                    Call CreateReportList()
                    If CheckReportabilityAgentInfo() Then
                        CallCalcReport1_ProgressBar()
                    Else
                        Call ShowRule2Error() 'advisor info inc
                    End If
                Else
                    Call ShowRule10Error() 'spouse info inc
                End If
            Else
                Call ShowRule1Error() 'client info inc
            End If
        Else
            Call CallSoftLanding()
        End If
    End Sub

    ''' <summary>
    ''' Each ShowRuleNError method follows one pattern: it opens frmOK with the resource key
    ''' "LabelRuleN", sets the title by language, shows it modally over this form and disposes it
    ''' afterwards.
    ''' </summary>
    Sub ShowRule1Error()
        Dim frm As frmOK
        frm = New frmOK(Language, connectionString, TempFolder, MFSName, "LabelRule1")
        If Language = LanguageTypes.English Then
            frm.Text = "First Name and Surname"
        Else
            frm.Text = "Prénom et nom"
        End If
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub

    Sub ShowRule2Error()
        Dim frm As frmOK
        frm = New frmOK(Language, connectionString, TempFolder, MFSName, "LabelRule2")
        If Language = LanguageTypes.English Then
            frm.Text = "Advisor Information is Incomplete"
        Else
            frm.Text = "Information sur le conseiller imcomplète"
        End If
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub

    Sub ShowRule3Error()
        Dim frm As frmOK
        frm = New frmOK(Language, connectionString, TempFolder, MFSName, "LabelRule3")
        If Language = LanguageTypes.English Then
            frm.Text = "Calculation Error"
        Else
            frm.Text = "Erreur dans le calcul"
        End If
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub

    Sub ShowRule4Error()
        Dim frm As frmOK
        frm = New frmOK(Language, connectionString, TempFolder, MFSName, "LabelRule4")
        If Language = LanguageTypes.English Then
            frm.Text = "Error in saving quote"
        Else
            frm.Text = "Erreur dans l'enregistrement de l'illustration"
        End If
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Shared by statuses -5 and -6 in CalculationI and by -5 in CallCalcReport1.
    ''' </summary>
    Sub ShowRule5Error()
        Dim frm As frmOK
        frm = New frmOK(Language, connectionString, TempFolder, MFSName, "LabelRule5")
        If Language = LanguageTypes.English Then
            frm.Text = "Amount Calculation Error"
        Else
            frm.Text = "Erreur dans le calcul du montant"
        End If
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Rule 6, 7 and 9 dialogs share the same launch title; only the label key differs.
    ''' </summary>
    Sub ShowRule6Error()
        Dim frm As frmOK
        frm = New frmOK(Language, connectionString, TempFolder, MFSName, "LabelRule6")
        If Language = LanguageTypes.English Then
            frm.Text = "Launching Harbourview Assurance Investment Illustrator"
        Else
            frm.Text = "Lancement de l’Illustrateur de placements de Harbourview Assurance"
        End If
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub

    Sub ShowRule7Error()
        Dim frm As frmOK
        frm = New frmOK(Language, connectionString, TempFolder, MFSName, "LabelRule7")
        If Language = LanguageTypes.English Then
            frm.Text = "Launching Harbourview Assurance Investment Illustrator"
        Else
            frm.Text = "Lancement de l’Illustrateur de placements de Harbourview Assurance"
        End If
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Shown by CalculationI for status -8.
    ''' </summary>
    Sub ShowRule8Error()
        Dim frm As frmOK
        frm = New frmOK(Language, connectionString, TempFolder, MFSName, "LabelRule8")
        If Language = LanguageTypes.English Then
            frm.Text = "Amount Calculation Error"
        Else
            frm.Text = "Erreur dans le calcul du montant"
        End If
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub

    Sub ShowRule9Error()
        Dim frm As frmOK
        frm = New frmOK(Language, connectionString, TempFolder, MFSName, "LabelRule9")
        If Language = LanguageTypes.English Then
            frm.Text = "Launching Harbourview Assurance Investment Illustrator"
        Else
            frm.Text = "Lancement de l’Illustrateur de placements de Harbourview Assurance"
        End If
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub

    Sub ShowRule10Error()
        Dim frm As frmOK
        frm = New frmOK(Language, connectionString, TempFolder, MFSName, "LabelRule10")
        If Language = LanguageTypes.English Then
            frm.Text = "Spouse's First Name and Surname"
        Else
            frm.Text = "Prénom et nom de famille du conjoint"
        End If
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub

    Sub ShowRule11Error()
        Dim frm As frmOK
        frm = New frmOK(Language, connectionString, TempFolder, MFSName, "LabelRule11")
        If Language = LanguageTypes.English Then
            frm.Text = "Harbourview Assurance Investment Illustrator"
        Else
            frm.Text = "Harbourview Assurance - Illustrateur de placements"
        End If
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub

    Sub ShowRule12Error()
        Dim frm As frmOK
        frm = New frmOK(Language, connectionString, TempFolder, MFSName, "LabelRule12")
        If Language = LanguageTypes.English Then
            frm.Text = "Error in creating PDF file"
        Else
            frm.Text = "Erreur dans la création du dossier PDF"
        End If
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub

    Sub ShowRule13Error()
        Dim frm As frmOK
        frm = New frmOK(Language, connectionString, TempFolder, MFSName, "LabelRule13")
        If Language = LanguageTypes.English Then
            frm.Text = "Report Selector"
        Else
            frm.Text = "Sélectionneur de rapports"
        End If
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub

    Sub ShowRule14Error()
        Dim frm As frmOK
        frm = New frmOK(Language, connectionString, TempFolder, MFSName, "LabelRule14")
        If Language = LanguageTypes.English Then
            frm.Text = "Harbourview Assurance Investment Illustrator"
        Else
            frm.Text = "Harbourview Assurance - Illustrateur de placements"
        End If
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub

    Sub ShowRule15Error()
        Dim frm As frmOK
        frm = New frmOK(Language, connectionString, TempFolder, MFSName, "LabelRule15")
        If Language = LanguageTypes.English Then
            frm.Text = "Harbourview Assurance Investment Illustrator"
        Else
            frm.Text = "Harbourview Assurance - Illustrateur de placements"
        End If
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub

    Sub ShowRule16Error()
        Dim frm As frmOK
        frm = New frmOK(Language, connectionString, TempFolder, MFSName, "LabelRule16")
        If Language = LanguageTypes.English Then
            frm.Text = "Harbourview Assurance Investment Illustrator"
        Else
            frm.Text = "Harbourview Assurance - Illustrateur de placements"
        End If
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub

    Sub ShowRule17Error()
        Dim frm As frmOK
        frm = New frmOK(Language, connectionString, TempFolder, MFSName, "LabelRule17")
        If Language = LanguageTypes.English Then
            frm.Text = "Harbourview Assurance Investment Illustrator"
        Else
            frm.Text = "Harbourview Assurance - Illustrateur de placements"
        End If
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub

    Sub ShowRule18Error()
        Dim frm As frmOK
        frm = New frmOK(Language, connectionString, TempFolder, MFSName, "LabelRule18")
        If Language = LanguageTypes.English Then
            frm.Text = "Harbourview Assurance Investment Illustrator"
        Else
            frm.Text = "Harbourview Assurance - Illustrateur de placements"
        End If
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Rebuilds ReportList from the current form controls plus agent details. Agent details come
    ''' from the database when SaveToDB is ON, and otherwise from AgentDatFile.
    ''' </summary>
    Private Sub CreateReportList()

        Call UpdateIncomeStartAge()
        ' The control snapshot is refreshed so the report uses the current form values even when
        ' no new calculation ran.
        myUDT.FillControlList(Me)
        ControlList = myUDT.ControlList

        ' Compared after ToUpper, so "on" also selects the database path.
        If ConfigSetting.GetConfigValue("SaveToDB").ToUpper = "ON" Then
            Dim myConn As OleDb.OleDbConnection = _
                New OleDb.OleDbConnection(agentConnectionString)
            Dim agentID As String = GetAgentID()
            ' The agent ID is passed as a positional OleDb parameter; OleDb binds "?" placeholders
            ' by order, not by the parameter name.
            Dim selectString As String = "Select * from agent where agentID=?"
            myConn.Open()
            Dim myCmd As OleDb.OleDbCommand = New OleDb.OleDbCommand(selectString, myConn)
            myCmd.Parameters.AddWithValue("@agentID", agentID)
            Dim myReader As OleDb.OleDbDataReader = myCmd.ExecuteReader
            ' Only the first matching row is used. With no match, agentUDT.ControlList keeps
            ' whatever it held before.
            If myReader.HasRows Then
                myReader.Read()
                ' Clearing first prevents Add from failing on keys already present from an earlier
                ' report. The keys map database columns to report names, for example AgentMI to
                ' AgentInitial.
                agentUDT.ControlList.Clear()
                agentUDT.ControlList.Add("AgentCode", myReader("AgentCode"))
                agentUDT.ControlList.Add("AgentFName", myReader("AgentFName"))
                agentUDT.ControlList.Add("AgentLName", myReader("AgentLName"))
                agentUDT.ControlList.Add("AgentInitial", myReader("AgentMI"))
                agentUDT.ControlList.Add("AgentQualification", myReader("Qualification"))
                agentUDT.ControlList.Add("AgentTitle", myReader("Title"))
                agentUDT.ControlList.Add("AgentBusPhNo", myReader("BusinessPhone"))
                agentUDT.ControlList.Add("AgentBusPhNoExt", myReader("Extension"))
                agentUDT.ControlList.Add("AgentEmail", myReader("Email"))
                agentUDT.ControlList.Add("AgentFaxNo", myReader("Fax"))
                agentUDT.ControlList.Add("AgentCellNo", myReader("CellNo"))
                agentUDT.ControlList.Add("AgentHomeNo", myReader("HomeNo"))
                agentUDT.ControlList.Add("Agency", myReader("AgencyName"))

                agentUDT.ControlList.Add("AgentAddress1", myReader("Address1"))
                agentUDT.ControlList.Add("AgentAddress2", myReader("Address2"))
                agentUDT.ControlList.Add("AgentAddress3", myReader("Address3"))
                agentUDT.ControlList.Add("AgentCity", myReader("City"))
                agentUDT.ControlList.Add("AgentProvince", myReader("Province"))
                agentUDT.ControlList.Add("AgentPostalCode", myReader("PostalCode"))
            End If
            myConn.Close()

        Else
            Dim AgentQuoteSave As Utilities.QuoteSave
            AgentQuoteSave = New Utilities.QuoteSave
            Try
                ' A failed load is swallowed, so agentUDT.ControlList takes whatever ListArray
                ' holds after the failed load.
                AgentQuoteSave.LoadFile(AgentDatFile, SerializeFileType.Soap)
            Catch ex As Exception
            End Try
            agentUDT.ControlList = AgentQuoteSave.ListArray
        End If

        ' Client values are merged before agent values into a freshly cleared list.
        ReportList.Clear()
        MergeList(myUDT.ControlList)
        MergeList(agentUDT.ControlList)

    End Sub

End Class
