' Stand-in for the COM calculation engine "Mitetix.CalculationEngine.38" (outside code that can't be had).
' Callers create it late-bound with CreateObject: 011 CalcBridge.DoCalc1 and 004 frmSOR.ReadCSDFile. Under Mono,
' CreateObject finds this class by its ProgId in an assembly of the program's folder. Only the members the callers
' use are here.
'
' INPUTS (SetArrays(array, slot); arrays start at index 1, index 0 unused, as CalcBridge fills them):
'   slot 1  arrGeneral(48), CalcBridge's GENERAL enum: 2 inflation rate %, 5 fixed rate of return % (the
'           WithdrawalType slot, sent for the fixed-rate sequence), 6 target value (a savings goal, a target
'           income, or the ending fund value of a solved income), 7 target age (the last year projected; the age
'           of a savings goal), 8 deposit start date, 10 income start date, 13 policy issue date, 14 date of birth
'           (dates as YYYYMMDD numbers), 16 withholding tax rate %, 18 deposit product (2 = non-registered),
'           19 deposit frequency, 20 deposit amount, 21 deposit index %, 23 deposit end age, 25 payout frequency,
'           26 payout amount (-1 minimum, -2 maximum, -5 lifetime withdrawal amount), 27 payout index %,
'           29 payout start age, 30 payout end age, 32 solve scenario, 33/34/35 solve type of scenario 1/2/3
'           (11 project the inputs; 12 level deposit, 14 deposit end age, 13 level income: see SOLVING),
'           36 today's date,
'           39 portfolio allocation (1 = 100% fixed .. 6 = 20% fixed),
'           40 sequence of returns (1 = fixed rate), 47 LWA type (1 = single tier)
'   slot 3  modal premium by year        slot 4  added premium by year (year 1 = current savings)
'   slot 5  marginal tax rate % by year  slot 7  lump-sum withdrawals by year
'   slots 8, 9, 10, 12, 14 (fund, client, product, custom, names) are kept; the projection needs nothing from them.
'
' PROJECTION: year 1 starts in the year of the policy issue date (else the deposit start date, else today) and the
' projection runs to the target age. Each year: deposits (modal + added + regular deposit x frequency, indexed) go
' in at the start, then withdrawals (lump sum + regular payout, indexed; or the computed minimum, maximum or
' lifetime amount) come out, capped at the balance (a lifetime amount is paid in full: the guarantee pays what the
' fund can't), then the rest earns the year's rate (after marginal tax for a non-registered account). The
' guaranteed withdrawal base grows with deposits, resets up to the fund value at year end and drops by any
' withdrawal above the lifetime amount (5% of the base; two-tier: 4% before age 65).
' Rate of year y: the fixed rate (slot 1 row 5), or for a sequence other than fixed rate the y-th rate of the line
' "class = allocation, sequence = code - 1" of Data\SOR.CSD in the working path (repeated after its last year).
' Scenario 1 (best) = rate + spread, 2 (worst) = rate - spread, 3 (expected) = rate; spread = 1 + 3 x equity
' share of the allocation (percentage points; 1 with no allocation).
'
' SOLVING: for solve type 12, 14 or 13 the solve scenario (row 32; 1 = best) searches its own projection for the
' deposit amount (row 20), the deposit end age (row 23) or the payout amount (row 26) that meets the target, and
' all three scenarios are projected with the value found: the least deposit or earliest end age, or the most
' income, with which the fund value of the last year, less any withdrawal the fund could not pay, reaches the
' target. The target is the target value (row 6) at the target age for a case without payouts (a savings goal); a
' case with a payout amount takes the target value as that amount (a target income) and must pay it in full. A
' solved income must pay in full too, and leave the target value (the ending fund value; 0 spends the fund) at the
' payout end age (row 30) instead of the last year.
'
' OUTPUT (Get3DOutput(arr, scenario 1..3, 0) hands back Double(110, 23); row = projection year 1..N, row 0 and rows
' after N are zero; today's dollars are future dollars discounted by the inflation rate):
'   col 1  duration (year 1..N)          col 2  calendar year             col 3  age
'   col 4  deposits                      col 5  withdrawals (gross)       col 6  fund value at year end
'   col 7  investment growth             col 8  rate of return used %
'   col 9  deposits, today's $           col 10 withdrawals, today's $    col 11 fund value, today's $
'   col 12 cumulative deposits           col 13 cumulative withdrawals
'   col 14 lowest fund value of the three scenarios     col 15 highest fund value of the three scenarios
'   col 16 guaranteed withdrawal base    col 17 lifetime withdrawal amount of the year
'   col 18 status cells only: (28, 18) = 1 calculated, -1 failed (no deposit at all, or no year to project);
'          (37, 18) = 14 when a payout to be computed (-1, -2, -5) finds no balance when payouts start
'   col 19 withholding tax on withdrawals                col 20 withdrawals after withholding tax
'   col 21 fund value at year end, as col 6: 004's GetChartArray (frmInvIll.Calculation.vb) flips col 6's sign in its
'          chart copy, so 004's fund value charts take col 21 (015 flips cols 5 and 10 only)
'   col 22 lowest fund value, today's $  col 23 highest fund value, today's $
'
' SAReadRate(age, table, class, duration, file, password, ByRef rates, length): Data\SOR.CSD is text, one line per
' "class sequence rate1 rate2 ..." ('#' starts a comment); class = allocation index + 1, sequence = age + 1 (the
' callers' 0-based indexes). rates(1) = average of the line's rates, rates(2..length)
' = the line's rates in order, repeated; a stored rate of 100 or more means a loss of (rate - 100) %, as frmSOR shows.
Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices

<ComVisible(True), ProgId("Mitetix.CalculationEngine.38"), ClassInterface(ClassInterfaceType.AutoDispatch)>
Public Class CalculationEngine

    Public Const MAX_YEAR As Integer = 110
    Public Const MAX_COL As Integer = 23

    Private ReadOnly arrays As New Hashtable
    Private output(2)(,) As Double
    Private unpaid As Double ' withdrawals the last projection could not pay

    Public Property SetWorkingPath As String = ""
    Public Property CSPFileName As String = ""
    Public Property Password As String = ""
    Public Property EnginePassword As String = ""
    Public Property ZeroBasedArraysUsed As Boolean
    Public Property RowColSwitch As Boolean

    Public Sub SetArrays(ByVal arr As Object, ByVal slot As Integer)
        arrays(slot) = arr
    End Sub

    Public Function DoCalc() As Integer
        Dim g() As Double = TryCast(arrays(1), Double())
        If g Is Nothing Then Return 0

        Dim startDate As Double = g(13)
        If startDate <= 0 Then startDate = g(8)
        If startDate <= 0 Then startDate = g(36)
        Dim startYear As Integer = CInt(Math.Floor(startDate / 10000))
        Dim age0 As Integer = startYear - CInt(Math.Floor(g(14) / 10000))
        Dim n As Integer = Math.Max(0, Math.Min(MAX_YEAR, CInt(g(7)) - age0 + 1))

        Dim base() As Double = YearRates(g, n)
        Dim spread As Double = 1 + 3 * EquityShare(CInt(g(39)))
        Dim totalDeposit As Double = 0
        Dim noBalance As Boolean = False
        Dim shifts() As Double = {spread, -spread, 0}
        Dim solveIn As Integer = CInt(g(32)) - 1
        Dim gs() As Double = Solved(g, CInt(g(33 + solveIn)), n, startYear, age0, base, shifts(solveIn))
        For s As Integer = 0 To 2
            output(s) = New Double(MAX_YEAR, MAX_COL) {}
            totalDeposit = Project(gs, output(s), n, startYear, age0, base, shifts(s), noBalance)
        Next

        For y As Integer = 1 To n
            Dim disc As Double = Math.Pow(1 + g(2) / 100, y)
            Dim lo As Double = Math.Min(output(0)(y, 6), Math.Min(output(1)(y, 6), output(2)(y, 6)))
            Dim hi As Double = Math.Max(output(0)(y, 6), Math.Max(output(1)(y, 6), output(2)(y, 6)))
            For s As Integer = 0 To 2
                output(s)(y, 14) = lo : output(s)(y, 15) = hi
                output(s)(y, 22) = lo / disc : output(s)(y, 23) = hi / disc
            Next
        Next
        For s As Integer = 0 To 2
            output(s)(28, 18) = If(n > 0 AndAlso totalDeposit > 0, 1, -1)
            If noBalance Then output(s)(37, 18) = 14
        Next
        Return 1
    End Function

    ' The inputs with the unknown of solve type 12, 14 or 13 found (see SOLVING); g itself for any other type.
    Private Function Solved(ByVal g() As Double, ByVal solveType As Integer, ByVal n As Integer, ByVal startYear As Integer,
                            ByVal age0 As Integer, ByVal rates() As Double, ByVal shift As Double) As Double()
        Dim unknown As Integer = If(solveType = 12, 20, If(solveType = 14, 23, If(solveType = 13, 26, 0)))
        If unknown = 0 OrElse n = 0 Then Return g
        Dim t() As Double = CType(g.Clone(), Double())
        Dim target As Double = g(6)
        Dim last As Integer = n
        If unknown = 26 Then
            If g(30) > 0 Then last = Math.Min(n, CInt(g(30)) - age0 + 1)
        ElseIf g(26) > 0 Then
            t(26) = g(6) : target = 0
        End If
        If unknown = 23 Then
            For age As Integer = age0 To CInt(g(7))
                t(23) = age
                If Reached(t, last, n, startYear, age0, rates, shift) >= target Then Exit For
            Next
            Return t
        End If
        ' More deposit raises the goal, more income lowers it: bracket the amount, then halve the bracket.
        Dim sign As Integer = If(unknown = 26, -1, 1)
        Dim lo As Double = 0, hi As Double = 1000
        t(unknown) = hi
        For i As Integer = 1 To 60
            If sign * (Reached(t, last, n, startYear, age0, rates, shift) - target) >= 0 Then Exit For
            lo = hi : hi *= 2 : t(unknown) = hi
        Next
        For i As Integer = 1 To 100
            t(unknown) = (lo + hi) / 2
            If sign * (Reached(t, last, n, startYear, age0, rates, shift) - target) >= 0 Then hi = t(unknown) Else lo = t(unknown)
        Next
        t(unknown) = If(unknown = 26, lo, hi)
        Return t
    End Function

    ' The fund value of year last less the withdrawals the fund could not pay.
    Private Function Reached(ByVal t() As Double, ByVal last As Integer, ByVal n As Integer, ByVal startYear As Integer, ByVal age0 As Integer,
                             ByVal rates() As Double, ByVal shift As Double) As Double
        Dim o(MAX_YEAR, MAX_COL) As Double
        Project(t, o, n, startYear, age0, rates, shift, False)
        Return o(last, 6) - unpaid
    End Function

    ' One scenario; returns the total deposited.
    Private Function Project(ByVal g() As Double, ByVal o(,) As Double, ByVal n As Integer, ByVal startYear As Integer, ByVal age0 As Integer,
                             ByVal rates() As Double, ByVal shift As Double, ByRef noBalance As Boolean) As Double
        Dim depStartYear As Integer = If(g(8) > 0, CInt(Math.Floor(g(8) / 10000)), startYear)
        Dim incomeYear As Integer = CInt(Math.Floor(g(10) / 10000))
        Dim balance, gwb, cumD, cumW As Double
        Dim firstPayYear As Integer = 0
        unpaid = 0
        For y As Integer = 1 To n
            Dim age As Integer = age0 + y - 1
            Dim calYear As Integer = startYear + y - 1
            Dim d As Double = Slot(3, y) + Slot(4, y)
            If g(20) > 0 AndAlso calYear >= depStartYear AndAlso (g(23) <= 0 OrElse age <= g(23)) Then
                d += g(20) * Math.Max(1, g(19)) * Math.Pow(1 + g(21) / 100, calYear - depStartYear)
            End If
            Dim available As Double = balance + d
            gwb += d
            Dim lwa As Double = gwb * If(g(47) = 1 OrElse age >= 65, 0.05, 0.04)

            Dim w As Double = Slot(7, y)
            Dim paying As Boolean = If(g(29) > 0, age >= g(29), incomeYear > 0 AndAlso calYear >= incomeYear) _
                                    AndAlso (g(30) <= 0 OrElse age <= g(30))
            If paying Then
                If firstPayYear = 0 Then
                    firstPayYear = y
                    If g(26) < 0 AndAlso available <= 0 Then noBalance = True
                End If
                Select Case g(26)
                    Case -1 : w += available / Math.Max(1, 90 - age)
                    Case -2 : w += available / Math.Max(1, g(7) - age + 1)
                    Case -5 : w += lwa
                    Case Else : w += Math.Max(0, g(26)) * Math.Max(1, g(25)) * Math.Pow(1 + g(27) / 100, y - firstPayYear)
                End Select
            End If
            Dim asked As Double = w
            If g(26) <> -5 OrElse Not paying Then w = Math.Min(w, available)
            unpaid += asked - w
            If w > lwa Then gwb = Math.Max(0, gwb - (w - lwa))

            Dim rest As Double = Math.Max(0, available - w)
            Dim rate As Double = rates(y) + shift
            Dim growth As Double = rest * rate / 100
            If g(18) = 2 AndAlso growth > 0 Then growth *= 1 - Slot(5, y) / 100
            balance = rest + growth
            gwb = Math.Max(gwb, balance)
            cumD += d : cumW += w

            Dim disc As Double = Math.Pow(1 + g(2) / 100, y)
            o(y, 1) = y : o(y, 2) = calYear : o(y, 3) = age
            o(y, 4) = d : o(y, 5) = w : o(y, 6) = balance : o(y, 7) = growth : o(y, 8) = rate
            o(y, 9) = d / disc : o(y, 10) = w / disc : o(y, 11) = balance / disc
            o(y, 12) = cumD : o(y, 13) = cumW : o(y, 16) = gwb : o(y, 17) = lwa
            o(y, 19) = w * g(16) / 100 : o(y, 20) = w - o(y, 19) : o(y, 21) = balance
        Next
        Return cumD
    End Function

    Private Function Slot(ByVal slotNo As Integer, ByVal y As Integer) As Double
        Dim a() As Double = TryCast(arrays(slotNo), Double())
        If a Is Nothing OrElse y > a.GetUpperBound(0) Then Return 0
        Return a(y)
    End Function

    Private Function YearRates(ByVal g() As Double, ByVal n As Integer) As Double()
        Dim r(MAX_YEAR) As Double
        Dim line() As Double = Nothing
        If g(40) > 1 Then line = ReadCsdLine(SetWorkingPath & "Data\SOR.CSD", CInt(g(39)), CInt(g(40)) - 1)
        For y As Integer = 1 To MAX_YEAR
            r(y) = If(line Is Nothing, g(5), Decode(line((y - 1) Mod line.Length)))
        Next
        Return r
    End Function

    Private Shared Function EquityShare(ByVal allocation As Integer) As Double
        Select Case allocation
            Case 2 : Return 0.2
            Case 3 : Return 0.4
            Case 4 : Return 0.5
            Case 5 : Return 0.6
            Case 6 : Return 0.8
            Case Else : Return 0
        End Select
    End Function

    Private Shared Function Decode(ByVal v As Double) As Double
        Return If(v >= 100, 100 - v, v)
    End Function

    ' The rates of the line "rateClass sequence r1 r2 ...", or Nothing.
    Private Shared Function ReadCsdLine(ByVal fileName As String, ByVal rateClass As Integer, ByVal sequence As Integer) As Double()
        If Not File.Exists(fileName) Then Return Nothing
        For Each text As String In File.ReadAllLines(fileName)
            Dim p() As String = text.Split(New Char() {" "c, ControlChars.Tab, ","c}, StringSplitOptions.RemoveEmptyEntries)
            If p.Length < 3 OrElse p(0).StartsWith("#") Then Continue For
            If CInt(p(0)) <> rateClass OrElse CInt(p(1)) <> sequence Then Continue For
            Dim v(p.Length - 3) As Double
            For i As Integer = 2 To p.Length - 1
                v(i - 2) = Double.Parse(p(i), CultureInfo.InvariantCulture)
            Next
            Return v
        Next
        Return Nothing
    End Function

    Public Function Get3DOutput(ByRef arr As Double(,), ByVal scenario As Integer, ByVal flag As Integer) As Integer
        If scenario < 1 OrElse scenario > 3 OrElse output(scenario - 1) Is Nothing Then Return 0
        arr = CType(output(scenario - 1).Clone(), Double(,))
        Return 1
    End Function

    Public Function SAReadRate(ByVal age As Integer, ByVal table As Integer, ByVal rateClass As Integer, ByVal duration As Integer,
                               ByVal fileName As String, ByVal filePassword As String, ByRef rates As Double(), ByVal length As Integer) As Integer
        Dim line() As Double = ReadCsdLine(fileName, rateClass + 1, age + 1)
        If line Is Nothing Then Return 0
        Dim sum As Double = 0
        For Each v As Double In line
            sum += Decode(v)
        Next
        Dim last As Integer = Math.Min(length, rates.GetUpperBound(0))
        rates(1) = Math.Round(sum / line.Length, 2)
        For i As Integer = 2 To last
            rates(i) = line((i - 2) Mod line.Length)
        Next
        Return last
    End Function

    Public Sub ClearErrors()
    End Sub

    Public Sub ClearAll()
        arrays.Clear()
    End Sub

    Public Sub CloseAll()
        output = New Double(2)(,) {}
    End Sub

End Class
