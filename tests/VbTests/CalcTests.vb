Imports MiteTix.Controls
Imports MiteTix.Utilities
Imports Xunit

' 011 CalcBridge.DoCalc1 on the calculation engine stand-in, with a control list filled from a form as 004 fills it.
Public Class CalcTests

    ' Savings of 100,000 at a fixed 5 % for a client born in 1970, the plan starting in 2025; a lump-sum
    ' withdrawal of the given amount in year 2 (row 1 of the payout table; row 0 is the start row the calc skips).
    Private Shared Function FormList(ByVal withdrawal As Double) As UDTSortedList
        Dim f As New Form()
        ' Inside a panel, as on the form: the list takes a date picker (a UserControl) whole only below the top level.
        Dim pnl As New Panel()
        f.Controls.Add(pnl)
        pnl.Controls.Add(New TextBoxNumber With {.Name = "txtCurrSav", .MaxValue = 10000000, .Value = 100000})
        pnl.Controls.Add(New TextBoxNumber With {.Name = "txtAccReqRt", .Value = 5})
        pnl.Controls.Add(New DatePicker With {.Name = "txtClAge", .Value = New Date(1970, 6, 15)})
        pnl.Controls.Add(New DatePicker2 With {.Name = "dpIPDDpstStartDate", .Value = New Date(2025, 1, 15)})
        Dim premium As New ArrayContainerEx With {.Name = "ACEAdHocPremium"}
        Dim payout As New ArrayContainerEx With {.Name = "ACEAdHocPayout"}
        For Each ace As ArrayContainerEx In New ArrayContainerEx() {premium, payout}
            ace.dt.Columns.Add("Year", GetType(Integer))
            ace.dt.Columns.Add("Value1", GetType(Double))
            ace.dt.Rows.Add(2025, 0)
            ace.dt.Rows.Add(2026, If(ace Is payout, withdrawal, 0))
            pnl.Controls.Add(ace)
        Next
        f.Show()
        Dim udt As New UDTSortedList()
        udt.FillControlList(f)
        f.Close()
        ' The combo's SelectedChoiceID, as the form's cboSqnsOfReturns puts it in the list.
        udt.ControlList("cboSqnsOfReturns") = "C_SOR_FixedRate"
        Return udt
    End Function

    Private Shared Function Calc(ByVal withdrawal As Double) As MiteTix.Calcs.CalcBridge
        Dim cb As New MiteTix.Calcs.CalcBridge()
        cb.UDT = FormList(withdrawal)
        cb.companyname = ""
        cb.versionNumber = "1"
        Dim general(,) As Double = Nothing
        cb.DoCalc1(1, AppDomain.CurrentDomain.BaseDirectory, general, New Date(2025, 1, 15))
        Return cb
    End Function

    <Fact>
    Public Sub DoCalc1ProjectsDepositsAndWithdrawalsForThreeScenarios()
        Dim kept As MiteTix.Calcs.CalcBridge = Calc(0)
        Dim drawn As MiteTix.Calcs.CalcBridge = Calc(20000)

        ' The status cell the forms check: anything but -1 is a good result.
        Assert.Equal(1.0, kept.CalcResult1(28, 18))
        ' Expected scenario (column 6 = fund value at year end): 100,000 grows by 5 % a year.
        Assert.Equal(105000, kept.CalcResult3(1, 6), 6)
        Assert.True(kept.CalcResult3(2, 6) > kept.CalcResult3(1, 6))
        ' The withdrawal of year 2 lowers the balance from then on.
        Assert.Equal(20000.0, drawn.CalcResult3(2, 5))
        Assert.True(drawn.CalcResult3(2, 6) < kept.CalcResult3(2, 6))
        ' Best, expected and worst scenarios differ.
        Assert.True(kept.CalcResult1(5, 6) > kept.CalcResult3(5, 6))
        Assert.True(kept.CalcResult3(5, 6) > kept.CalcResult2(5, 6))
    End Sub

End Class
