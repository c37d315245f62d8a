' Applies the input rules of the investment illustration form. It bounds numeric age and amount
' fields, decides which panels, fields and combo lists are enabled for the chosen calculation,
' sets up the purchase, deposit and income date pickers, and shows result charts or tables in the
' result tabs. Every method reads and writes the frmInvIll instance given to the constructor,
' while the Company and LegAge fields switch between two sets of ages, lists and defaults.
' GetSolveType condenses the 'calculate what' and 'what is known' combos into a two-digit code
' that ComboRule, LimitRule and the panel methods all branch on. The isRuleOn flag gates most
' entry points and is cleared around programmatic control changes so that any guarded rule reached
' during those changes returns without acting.
Imports System.IO

''' <summary>
''' One instance is bound to one form: every method dereferences f without a check, so the
''' constructor must have received a live form before any rule runs.
''' </summary>
Public Class BizRules
    ''' <summary>
    ''' The form whose controls are read and written by all rule methods.
    ''' </summary>
    Private f As frmInvIll
    Private previousAccPrd As String

    ''' <summary>
    ''' Starts False, so every method guarded by it does nothing until the caller turns it on;
    ''' methods that change controls themselves save it, clear it and restore the saved value.
    ''' </summary>
    Public isRuleOn As Boolean = False
    ''' <summary>
    ''' Folder that holds the chart images and the *.iig copies made by ShowMyImage and removed by
    ''' DeleteIIG; it must be set before either runs, because Directory.GetFiles throws on a null
    ''' path.
    ''' </summary>
    Friend TempFolder As String
    Private isChart As Boolean = False
    Private isFuture As Boolean = False
    ''' <summary>
    ''' Compared with upper-case literals; one value selects its own age tables, list keys and
    ''' defaults throughout, while any other value takes the general path. This class reads it but
    ''' never assigns it.
    ''' </summary>
    Friend Company As String
    ''' <summary>
    ''' Age bound used instead of 99 for locked and registered products in LimitRule, as the age
    ''' threshold for the accumulation lists, and as the default income age in
    ''' GetMaxLengthOfDeposit. This class never assigns it.
    ''' </summary>
    Friend LegAge As Integer

    ''' <summary>
    ''' Province classes for the payout lists: PayOutPanel maps C_Newfoundland to LRIF_Province,
    ''' C_Sakatchewan to PRIF_Province and every other province to NonLRIF_Province.
    ''' </summary>
    Enum LRIFProvinceType
        LRIF_Province
        NonLRIF_Province
        PRIF_Province
    End Enum

    Public Sub New(ByVal myForm As frmInvIll)
        f = myForm
    End Sub

    ''' <summary>
    ''' LimitRule runs twice because ComboRule enables, disables and refills the fields that
    ''' LimitRule's helpers read (GetCalcAtAge returns 100 for a disabled goal age,
    ''' GetDepositEndAtAge 0 for a disabled end age), so the second pass bounds the ages from the
    ''' state ComboRule leaves. The button markers come last because they test btnCustDep and
    ''' btnCustPayout, whose Enabled state ComboRule sets.
    ''' </summary>
    Public Sub GeneralRule()
        LimitRule()
        ComboRule()
        LimitRule()
        OtherRule()
        MTRRule()
        CheckACEAdHocPremium()
        CheckACEAdHocPayout()
    End Sub

    ''' <summary>
    ''' Shows or hides the spouse date-of-birth checkbox and spouse age together; PayOutPanel passes
    ''' True for LIF, LRIF, RRIF and PRIF payouts and False otherwise.
    ''' </summary>
    Public Sub SpousalDOBRule(ByVal b As Boolean)
        If Not isRuleOn Then Exit Sub

        f.chkSpDOB.Visible = b
        f.chkSpDOB.Enabled = f.chkSpDOB.Visible
        f.txtSpAge.Visible = b
        f.txtSpAge.Enabled = b
        ' A hidden checkbox must not stay ticked, so it is cleared with the rules switched off to
        ' keep handlers from re-entering the rules, and the saved flag is put back afterwards
        ' instead of forcing True.
        If Not b Then
            Dim o As Boolean = isRuleOn
            isRuleOn = False
            f.chkSpDOB.Checked = b
            isRuleOn = o
        End If
    End Sub

    ''' <summary>
    ''' The spouse age field follows the checkbox, so unticking hides an age typed earlier; the
    ''' deposit label text is then refreshed for the current product.
    ''' </summary>
    Public Sub OtherRule()
        If Not isRuleOn Then Exit Sub

        If f.chkSpDOB.Checked Then
            f.txtSpAge.Visible = True
        Else
            f.txtSpAge.Visible = False
        End If
        Me.GroupRRSPUpdate()
    End Sub

    ''' <summary>
    ''' Not gated by isRuleOn, so the label is relabelled even while rules are suspended; the text
    ''' depends on the Group RRSP product and on the global Language, and any language other than
    ''' English gets the French wording.
    ''' </summary>
    Public Sub GroupRRSPUpdate()
        If f.cboAccPrd.SelectedChoiceID = "C_GroupRRSP" Then
            If Language = MiteTix.Controls.LanguageTypes.English Then
                f.Label25.Text = "Employee Contribution"
            Else
                f.Label25.Text = "Cot. de l'employé"
            End If

        Else
            If Language = MiteTix.Controls.LanguageTypes.English Then
                f.Label25.Text = "Subsequent Deposits"
            Else
                f.Label25.Text = "Dépôts subséquents"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets ranges that depend on no other field, unlike LimitRule. Integer.Parse throws if the
    ''' IndexLimit setting is not whole-number text, and the setting is read separately for each of
    ''' the two indexing-rate fields.
    ''' </summary>
    Public Sub FixedLimitRule()
        SetMinMax(f.txtClAge2, 0, 99)
        SetMinMax(f.txtClMTR, 0, 100)
        SetMinMax(f.txtInflationRate, 0, 10)
        SetMinMax(f.txtSavGoal, 0, 10000000)
        SetMinMax(f.txtCurrSav, 0, 5000000)
        SetMinMax(f.txtEmplrMaxPercent, 0, 100)
        SetMinMax(f.txtEmplrMax, 0, 1000000)
        SetMinMax(f.txtSubDepAmt, 0, 1000000)
        SetMinMax(f.txtSubDepIndRt, 0, Integer.Parse(ConfigSetting.GetConfigValue("IndexLimit").ToString))
        SetMinMax(f.txtAccReqRt, 0, 10)
        SetMinMax(f.txtIncAmt, 0, 1000000)
        SetMinMax(f.txtIncIndRt, 0, Integer.Parse(ConfigSetting.GetConfigValue("IndexLimit").ToString))
        SetMinMax(f.txtPOReqRt, 0, 10)
        SetMinMax(f.txtEndFdVal, 0, 1000000)
    End Sub

    ''' <summary>
    ''' Recomputes the allowed range of the four age fields (goal age, deposit end age, income age,
    ''' end-of-fund age) from the client's age, the dates and the other ages. Each upper bound is a
    ''' cap (99, 100 or LegAge) lowered by the later ages through MinWithoutZero, and each lower
    ''' bound is taken from the earlier ages and then capped by the upper bound so min never exceeds
    ''' max. The solve-type blocks after the product branches run last and so override the
    ''' income-age range set above them.
    ''' </summary>
    Public Sub LimitRule()
        If Not isRuleOn Then Exit Sub

        Dim f2 As Double
        Dim f1 As Double
        Dim solveType As Integer = Me.GetSolveType()

        ' Unlocked case: no usable accumulation product or a non-registered or TFSA one, and at
        ' the same time no usable payout product or SWP. Or and And here do not short-circuit, so
        ' all the combo reads run every time.
        If (Not f.cboAccPrd.Enabled Or f.cboAccPrd.SelectedChoiceID = "" Or f.cboAccPrd.SelectedChoiceID = "C_Non-RRSP" Or f.cboAccPrd.SelectedChoiceID = "C_TFSA") And (Not f.cboPOPrd.Enabled Or f.cboPOPrd.SelectedChoiceID = "" Or f.cboPOPrd.SelectedChoiceID = "C_SWP") Then
            f1 = 99
            ' A TFSA goal age may go to 100 instead of 99.
            If f.cboAccPrd.SelectedChoiceID = "C_TFSA" Then f1 = f1 + 1
            ' For a client aged 40 the goal age range becomes 41 to 99; at age 99 the lower bound
            ' is Min(100, 99) = 99, which keeps min equal to max rather than above it.
            SetMinMax(f.txtSavGoalAge, Math.Min(f.txtClAge.Age + 1, f1), f1)

            ' The client's age in the deposit start year plus one: birth year B and deposit start
            ' year B + 41 give 42, and the next line raises it to at least the current age plus
            ' one.
            f2 = f.dpDepositStartDate.Value.Year - f.txtClAge.Value.Year + 1 'max InvIll
            f2 = Math.Max(f2, f.txtClAge.Age + 1)
            ' The deposit end age may not pass the goal age or the end-of-fund age; a disabled or
            ' blank goal field reads as 100, so with no goal and an end age of 85 the cap is
            ' MinWithoutZero(99, 100) = 99, then Min(99, 85) = 85.
            f1 = MinWithoutZero(99, Me.GetCalcAtAge)
            f1 = MinWithoutZero(f1, Me.GetPayoutAtAge)
            SetMinMax(f.txtSubDepEndAge, Math.Min(f2, f1), f1)

            ' Income cannot start before today's age or before deposits end; a disabled or blank
            ' deposit end age reads as 0 and so drops out of the Max.
            f2 = Math.Max(f.txtClAge.Age, Me.GetDepositEndAtAge)
            f1 = MinWithoutZero(99, Me.GetPayoutAtAge)
            f.txtIncAtAge.MinValue = 0
            SetMinMax(f.txtIncAtAge, Math.Min(f2, f1), f1)

            ' End of fund must come at least a year after both the deposit end and the income
            ' start: with income at 65 and deposits ending at 60 the lower bound is 66.
            f2 = Math.Max(f.txtClAge.Age + 1, Me.GetDepositEndAtAge)
            f2 = Math.Max(f2, f.txtIncAtAge.Value + 1)
            If f.cboAccPrd.SelectedChoiceID = "C_TFSA" Then
                f1 = MinWithoutZero(100, Me.GetCalcAtAge)
            Else
                f1 = MinWithoutZero(99, Me.GetCalcAtAge)
            End If
            ' Capping the lower bound by the upper one keeps the range valid when the later ages
            ' are already low, e.g. min 66 against a goal age of 64 yields the range 64 to 64.
            f2 = Math.Min(f2, f1)
            SetMinMax(f.txtEndFdAtAge, f2, f1)
        Else 'LocKed account type
            ' b marks accumulation products that are registered or locked in.
            Dim b As Boolean = False
            Select Case f.cboAccPrd.SelectedChoiceID
                Case "C_RRSP", "C_GroupRRSP", "C_RPP_LIRA", "C_LIRA"
                    b = True
                Case "C_LRIF", "C_LRSP"
                    b = True
            End Select

            Dim b1 As Boolean = False
            ' b1 marks payout products of the RRIF, LRIF, LIF and PRIF kind.
            Select Case f.cboPOPrd.SelectedChoiceID
                Case "C_RRIF", "C_LRIF", "C_LIF", "C_PRIF"
                    b1 = True
            End Select

            ' With either kind of product the 99 cap of the unlocked case is replaced by LegAge;
            ' both Company branches below assign the same value.
            If b Or b1 Then
                If Company = "COOP" Then
                    f1 = LegAge
                Else
                    f1 = LegAge
                End If

                SetMinMax(f.txtSavGoalAge, Math.Min(f.txtClAge.Age + 1, f1), f1) 'max goal age  (99 in IB)

                f2 = f.dpDepositStartDate.Value.Year - f.txtClAge.Value.Year + 1 'max InvIll
                f2 = Math.Max(f2, f.txtClAge.Age + 1)

                If Company = "COOP" Then
                    f1 = MinWithoutZero(LegAge, Me.GetCalcAtAge) 'max ace
                Else
                    f1 = MinWithoutZero(LegAge, Me.GetCalcAtAge) 'max ace
                End If
                f1 = MinWithoutZero(f1, Me.GetPayoutAtAge)
                SetMinMax(f.txtSubDepEndAge, Math.Min(f2, f1), f1)

                ' A client already older than LegAge has the income age pinned to the current age,
                ' minimum equal to maximum.
                If f.txtClAge.Age > LegAge Then
                    SetMinMax(f.txtIncAtAge, f.txtClAge.Age, f.txtClAge.Age)
                ElseIf Company = "COOP" Then
                    ' Starts from 55, lowers it to the client's age and to the province payout
                    ' minimum, then raises it to the deposit end and back up to the payout
                    ' minimum. Age 40, payout minimum 20, no deposit end: 55, 40, 20, 20, 20 gives
                    ' a lower bound of 20. Age 60, minimum 55, deposits to 62: 55, 55, 55, 62, 62.
                    f2 = 55
                    f2 = Math.Min(f2, f.txtClAge.Age)
                    f2 = Math.Min(f2, Me.GetPayoutMinAge)
                    f2 = Math.Max(f2, Me.GetDepositEndAtAge)
                    f2 = Math.Max(f2, Me.GetPayoutMinAge)
                    f1 = MinWithoutZero(LegAge, Me.GetPayoutAtAge)
                    SetMinMax(f.txtIncAtAge, Math.Min(f2, f1), f1)
                ElseIf Company = "EMPIRE" Then
                    f2 = 55
                    f2 = Math.Min(f2, f.txtClAge.Age)
                    f2 = Math.Min(f2, Me.GetPayoutMinAge)
                    f2 = Math.Max(f2, Me.GetDepositEndAtAge)
                    f2 = Math.Max(f2, Me.GetPayoutMinAge)
                    f1 = MinWithoutZero(LegAge, Me.GetPayoutAtAge)
                    SetMinMax(f.txtIncAtAge, Math.Min(f2, f1), f1)
                Else
                    ' Here the lower bound is the largest of 55, the current age and the deposit
                    ' end, so a client of 50 with no deposit end gets 55; the upper bound reuses
                    ' f1 as left by the deposit-end range above.
                    f2 = 55
                    f2 = Math.Max(f2, f.txtClAge.Age)
                    f2 = Math.Max(f2, Me.GetDepositEndAtAge)
                    SetMinMax(f.txtIncAtAge, Math.Min(f2, f1), f1)
                End If
            Else
                ' Products that are neither locked nor of the RRIF kind get the same ranges as the
                ' unlocked case, with the 99 cap and without the TFSA allowance.
                f1 = 99
                SetMinMax(f.txtSavGoalAge, Math.Min(f.txtClAge.Age + 1, f1), f1)

                f2 = f.dpDepositStartDate.Value.Year - f.txtClAge.Value.Year + 1 'max InvIll
                f2 = Math.Max(f2, f.txtClAge.Age + 1)
                f1 = MinWithoutZero(99, Me.GetCalcAtAge)
                f1 = MinWithoutZero(f1, Me.GetPayoutAtAge)
                SetMinMax(f.txtSubDepEndAge, Math.Min(f2, f1), f1)

                f2 = Math.Max(f.txtClAge.Age, Me.GetDepositEndAtAge)
                f1 = MinWithoutZero(99, Me.GetPayoutAtAge)
                SetMinMax(f.txtIncAtAge, Math.Min(f2, f1), f1)
            End If

            ' RRSP, Group RRSP or a RRIF payout cap the end-of-fund age at 99; every other case
            ' here allows 100.
            Dim b3 As Boolean = False
            Select Case f.cboAccPrd.SelectedChoiceID
                Case "C_RRSP", "C_GroupRRSP"
                    b3 = True
            End Select

            If f.cboPOPrd.SelectedChoiceID = "C_RRIF" Then
                b3 = True
            End If
            If b3 Then
                ' Unlike the unlocked case, the lower bound starts from the current age, not age
                ' plus one, before being raised past the income age.
                f2 = Math.Max(f.txtClAge.Age, Me.GetDepositEndAtAge)
                f2 = Math.Max(f2, f.txtIncAtAge.Value + 1)
                f1 = MinWithoutZero(99, Me.GetCalcAtAge)
                SetMinMax(f.txtEndFdAtAge, Math.Min(f2, f1), f1)
            Else
                f2 = Math.Max(f.txtClAge.Age, Me.GetDepositEndAtAge)
                f2 = Math.Max(f2, f.txtIncAtAge.Value + 1)
                f1 = MinWithoutZero(100, Me.GetCalcAtAge)
                SetMinMax(f.txtEndFdAtAge, Math.Min(f2, f1), f1)
            End If

        End If

        ' Code 40 comes from an immediate-income calculation, so income starts now and the income
        ' age is fixed to the current age whatever the branches above set.
        If solveType = 40 Then 'combo change income product
            f2 = f.txtClAge.Age
            f1 = f2
            SetMinMax(f.txtIncAtAge, Math.Min(f2, f1), f1)
        End If
        ' Code 31 is a deposit-end-age calculation with a target income. For the special Company
        ' value this bound applies only to federal clients and uses LegAge as the cap; for the
        ' others it applies in every province with a cap of 99.
        If Company = "COOP" Then
            If f.cboClProv.SelectedChoiceID = "C_Federal" Then
                If solveType = 31 Then 'combo change income product
                    f2 = Math.Max(f.txtClAge.Age + 1, Me.GetDepositEndAtAge)
                    f1 = MinWithoutZero(LegAge, Me.GetPayoutAtAge)
                    SetMinMax(f.txtIncAtAge, Math.Min(f2, f1), f1)
                End If
            End If
        Else
            If solveType = 31 Then 'combo change income product
                f2 = Math.Max(f.txtClAge.Age + 1, Me.GetDepositEndAtAge)
                f1 = MinWithoutZero(99, Me.GetPayoutAtAge)
                SetMinMax(f.txtIncAtAge, Math.Min(f2, f1), f1)
            End If
        End If

        'for msg #0050 must be at least 
        If solveType = 31 And f.cboClProv.SelectedChoiceID = "C_Federal" And f.cboPOPrd.SelectedChoiceID <> "C_SWP" Then
            ' Applied after the code-31 block above, so this range replaces it for federal non-SWP
            ' cases. Other Company values give federal a payout minimum of 21, so a client of 18
            ' with no deposit end gets Max(19, 0) = 19, which is then raised to 21.
            f2 = Math.Max(f.txtClAge.Age + 1, Me.GetDepositEndAtAge)
            ' Raises the lower bound to the province's payout minimum. The test above compares the
            ' province choice ID, so it matches in every interface language.
            If f2 <= Me.GetPayoutMinAge() Then
                f2 = Me.GetPayoutMinAge()
            End If
            f1 = MinWithoutZero(99, Me.GetPayoutAtAge)
            SetMinMax(f.txtIncAtAge, Math.Min(f2, f1), f1)
        End If

        ' Code 50 is a future-income calculation. The special Company value fills blank ages with
        ' defaults; the other values bound the income age between the later of age plus one and
        ' deposit end, and LegAge + 1 capped by the end-of-fund age.
        If solveType = 50 Then 'combo change income type
            If Company = "COOP" Then
                If f.txtIncAtAge.Text = "" Then
                    f.txtIncAtAge.Value = 65
                End If
                If f.txtSubDepEndAge.Value = 0 Then
                    f.txtSubDepEndAge.Value = 65
                End If
                If f.txtEndFdAtAge.Text = "" Then
                    f.txtEndFdAtAge.Value = 99
                End If
            Else
                If f.cboPOPrd.SelectedChoiceID <> "C_SWP" Then
                    f2 = Math.Max(f.txtClAge.Age + 1, Me.GetDepositEndAtAge)
                    f1 = MinWithoutZero(LegAge + 1, Me.GetPayoutAtAge)
                    SetMinMax(f.txtIncAtAge, Math.Min(f2, f1), f1)
                End If
            End If
        End If

        ' A blank income age gets 65 when solving for the deposit end age under the special
        ' Company value.
        If solveType = 31 Then 'change income product
            If Company = "COOP" Then
                If f.txtIncAtAge.Text = "" Then
                    f.txtIncAtAge.Value = 65
                End If
            End If
        End If

        ' A goal age of 0 gets 65 when solving deposits for a savings goal under the special
        ' Company value.
        If solveType = 32 Then 'change savgoalat
            If Company = "COOP" Then
                If f.txtSavGoalAge.Value = 0 Then
                    f.txtSavGoalAge.Value = 65
                End If
            End If
        End If

        ' Code 10 is a future-value calculation; zero deposit end and goal ages default to 65
        ' under the special Company value.
        If solveType = 10 Then 'change savgoal
            If Company = "COOP" Then
                If f.txtSubDepEndAge.Value = 0 Then
                    f.txtSubDepEndAge.Value = 65
                End If
                If f.txtSavGoalAge.Value = 0 Then
                    f.txtSavGoalAge.Value = 65
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets both the deposit and income start date pickers from the illustration date: earliest
    ''' allowed is GetEmpireMinDate of it, latest is the 28th of the last month of the following
    ''' year, and both default to the 28th of the next month.
    ''' </summary>
    Public Sub OnIllustrateChange()
        Dim newDate As DateTime

        ' A month later, then forced to day 28, which exists in every month: an illustration date
        ' on the 15th of one month gives the 28th of the next.
        newDate = DateAdd(DateInterval.Month, 1, f.IllustrationDate)
        newDate = CType(Year(newDate).ToString() + "/" + Month(newDate).ToString() + "/28", Date)
        f.dpDepositStartDate.MaxLastDayOfMonth = 28
        f.dpDepositStartDate.MinDate = Me.GetEmpireMinDate(f.IllustrationDate)
        f.dpDepositStartDate.MaxDate = CType(CStr(Year(f.IllustrationDate) + 1) + "/12/28", Date)
        ' DefaultValue and Value are both set, so the picker shows the new default at once and
        ' also has it as its reset value.
        f.dpDepositStartDate.DefaultValue = newDate
        f.dpDepositStartDate.Value = newDate

        Dim aCompany As String = ConfigSetting.GetConfigValue("CompanyID").ToUpper
        Dim aLegAge As Integer = Integer.Parse(ConfigSetting.GetConfigValue("LegAge"))

        ' The income start picker gets exactly the same bounds and default as the deposit start
        ' picker.
        f.dpIncomeStartDate.MaxLastDayOfMonth = 28
        f.dpIncomeStartDate.MinDate = Me.GetEmpireMinDate(f.IllustrationDate)
        f.dpIncomeStartDate.MaxDate = CType(CStr(Year(f.IllustrationDate) + 1) + "/12/28", Date)
        f.dpIncomeStartDate.DefaultValue = newDate
        f.dpIncomeStartDate.Value = newDate
    End Sub

    ''' <summary>
    ''' Like OnIllustrateChange, but anchored on a purchase date that is itself reset from today:
    ''' the purchase picker allows today up to 365 days later, and the deposit and income pickers
    ''' are then derived from the purchase date.
    ''' </summary>
    Public Sub OnIllustrateChangeCOOP()
        Dim newDate As DateTime

        f.dpPurchaseDate.MaxLastDayOfMonth = 28
        ' After the 28th the purchase date is moved back to the 28th of the current month, since
        ' pickers here never go past day 28; on the 30th the earliest and default purchase date
        ' become the 28th, two days before today.
        If Date.Today.Date.Day > 28 Then
            newDate = CType(Year(Date.Today).ToString() + "/" + Month(Date.Today).ToString() + "/28", Date)
            f.dpPurchaseDate.MinDate = newDate
            f.dpPurchaseDate.MaxDate = DateAdd(DateInterval.Day, 365, newDate.Date)
            f.dpPurchaseDate.Value = newDate
        Else
            f.dpPurchaseDate.MaxDate = DateAdd(DateInterval.Day, 365, Date.Today.Date)
            f.dpPurchaseDate.Value = Date.Today 'msgid 25
            f.dpPurchaseDate.MinDate = Date.Today.Date
        End If

        ' Deposit and income default to the 28th of the month after the purchase date; their
        ' earliest date is the purchase date itself when its day is 28 or less, otherwise the 1st
        ' of the next month.
        newDate = DateAdd(DateInterval.Month, 1, f.dpPurchaseDate.Value)
        newDate = CType(Year(newDate).ToString() + "/" + Month(newDate).ToString() + "/28", Date)
        f.dpDepositStartDate.MaxLastDayOfMonth = 28
        f.dpDepositStartDate.MinDate = Me.GetEmpireMinDate(f.dpPurchaseDate.Value)
        f.dpDepositStartDate.MaxDate = CType(CStr(Year(f.dpPurchaseDate.Value) + 1) + "/12/28", Date)
        f.dpDepositStartDate.DefaultValue = newDate
        f.dpDepositStartDate.Value = newDate

        Dim aCompany As String = ConfigSetting.GetConfigValue("CompanyID").ToUpper
        Dim aLegAge As Integer = Integer.Parse(ConfigSetting.GetConfigValue("LegAge"))

        f.dpIncomeStartDate.MaxLastDayOfMonth = 28
        f.dpIncomeStartDate.MinDate = Me.GetEmpireMinDate(f.dpPurchaseDate.Value)
        f.dpIncomeStartDate.MaxDate = CType(CStr(Year(f.dpPurchaseDate.Value) + 1) + "/12/28", Date)
        f.dpIncomeStartDate.DefaultValue = newDate
        f.dpIncomeStartDate.Value = newDate
    End Sub

    ''' <summary>
    ''' Recomputes only the deposit and income start pickers from the purchase date now in the
    ''' picker, leaving the purchase picker's own bounds untouched.
    ''' </summary>
    Public Sub OnpurchasedateChangeCOOP()
        Dim newDate As DateTime

        newDate = DateAdd(DateInterval.Month, 1, f.dpPurchaseDate.Value)
        newDate = CType(Year(newDate).ToString() + "/" + Month(newDate).ToString() + "/28", Date)
        f.dpDepositStartDate.MaxLastDayOfMonth = 28
        f.dpDepositStartDate.MinDate = Me.GetEmpireMinDate(f.dpPurchaseDate.Value)
        f.dpDepositStartDate.MaxDate = CType(CStr(Year(f.dpPurchaseDate.Value) + 1) + "/12/28", Date)
        f.dpDepositStartDate.DefaultValue = newDate
        f.dpDepositStartDate.Value = newDate

        Dim aCompany As String = ConfigSetting.GetConfigValue("CompanyID").ToUpper
        Dim aLegAge As Integer = Integer.Parse(ConfigSetting.GetConfigValue("LegAge"))

        f.dpIncomeStartDate.MaxLastDayOfMonth = 28
        f.dpIncomeStartDate.MinDate = Me.GetEmpireMinDate(f.dpPurchaseDate.Value)
        f.dpIncomeStartDate.MaxDate = CType(CStr(Year(f.dpPurchaseDate.Value) + 1) + "/12/28", Date)
        f.dpIncomeStartDate.DefaultValue = newDate
        f.dpIncomeStartDate.Value = newDate
    End Sub

    ''' <summary>
    ''' Date.MinValue as the stored purchase date means none was saved, so the purchase, deposit and
    ''' income pickers are set up fresh from today. A stored date before today keeps today-based
    ''' bounds but restores the stored value. A stored date of today or later leaves every picker as
    ''' it is.
    ''' </summary>
    Public Sub OnPurchasedateRetrieveCOOP(ByVal purchasedate As DateTime)
        Dim newDate As DateTime

        If purchasedate = Date.MinValue Then
            If Date.Today.Date.Day > 28 Then
                newDate = CType(Year(Date.Today).ToString() + "/" + Month(Date.Today).ToString() + "/28", Date)
                f.dpPurchaseDate.MinDate = newDate
                f.dpPurchaseDate.MaxDate = DateAdd(DateInterval.Day, 365, newDate.Date)
                f.dpPurchaseDate.Value = newDate
            Else
                f.dpPurchaseDate.MaxDate = DateAdd(DateInterval.Day, 365, Date.Today.Date)
                f.dpPurchaseDate.Value = Date.Today 'msgid 25
                f.dpPurchaseDate.MinDate = Date.Today.Date
            End If

            newDate = DateAdd(DateInterval.Month, 1, f.dpPurchaseDate.Value)
            newDate = CType(Year(newDate).ToString() + "/" + Month(newDate).ToString() + "/28", Date)
            f.dpDepositStartDate.MaxLastDayOfMonth = 28
            f.dpDepositStartDate.MinDate = Me.GetEmpireMinDate(f.dpPurchaseDate.Value)
            f.dpDepositStartDate.MaxDate = CType(CStr(Year(f.dpPurchaseDate.Value) + 1) + "/12/28", Date)
            f.dpDepositStartDate.DefaultValue = newDate
            f.dpDepositStartDate.Value = newDate

            Dim aCompany As String = ConfigSetting.GetConfigValue("CompanyID").ToUpper
            Dim aLegAge As String = Integer.Parse(ConfigSetting.GetConfigValue("LegAge"))

            f.dpIncomeStartDate.MaxLastDayOfMonth = 28
            f.dpIncomeStartDate.MinDate = Me.GetEmpireMinDate(f.dpPurchaseDate.Value)
            f.dpIncomeStartDate.MaxDate = CType(CStr(Year(f.dpPurchaseDate.Value) + 1) + "/12/28", Date)
            f.dpIncomeStartDate.DefaultValue = newDate
            f.dpIncomeStartDate.Value = newDate
        Else
            ' The purchase picker's bounds still start from today, and the stored past date is
            ' then assigned as its Value; the deposit and income pickers are derived from that
            ' restored value.
            If purchasedate < Date.Today.Date Then
                If Date.Today.Date.Day > 28 Then
                    newDate = CType(Year(Date.Today).ToString() + "/" + Month(Date.Today).ToString() + "/28", Date)
                    f.dpPurchaseDate.MinDate = newDate
                    f.dpPurchaseDate.MaxDate = DateAdd(DateInterval.Day, 365, newDate.Date)
                    f.dpPurchaseDate.Value = purchasedate
                Else
                    f.dpPurchaseDate.MinDate = Date.Today.Date
                    f.dpPurchaseDate.MaxDate = DateAdd(DateInterval.Day, 365, Date.Today.Date)
                    f.dpPurchaseDate.Value = purchasedate
                End If

                newDate = DateAdd(DateInterval.Month, 1, f.dpPurchaseDate.Value)
                newDate = CType(Year(newDate).ToString() + "/" + Month(newDate).ToString() + "/28", Date)
                f.dpDepositStartDate.MaxLastDayOfMonth = 28
                f.dpDepositStartDate.MinDate = Me.GetEmpireMinDate(f.dpPurchaseDate.Value)
                f.dpDepositStartDate.MaxDate = CType(CStr(Year(f.dpPurchaseDate.Value) + 1) + "/12/28", Date)
                f.dpDepositStartDate.DefaultValue = newDate
                f.dpDepositStartDate.Value = newDate

                Dim aCompany As String = ConfigSetting.GetConfigValue("CompanyID").ToUpper
                Dim aLegAge As Integer = Integer.Parse(ConfigSetting.GetConfigValue("LegAge"))

                f.dpIncomeStartDate.MaxLastDayOfMonth = 28
                f.dpIncomeStartDate.MinDate = Me.GetEmpireMinDate(f.dpPurchaseDate.Value)
                f.dpIncomeStartDate.MaxDate = CType(CStr(Year(f.dpPurchaseDate.Value) + 1) + "/12/28", Date)
                f.dpIncomeStartDate.DefaultValue = newDate
                f.dpIncomeStartDate.Value = newDate
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clamps a day past the 28th back to the 28th of the same month, e.g. the 30th gives the 28th;
    ''' days up to 28 pass through unchanged.
    ''' </summary>
    Public Function GetNewCoopMinDate(ByVal dd As DateTime) As DateTime
        Dim newdate As DateTime = dd
        If newdate.Day > 28 Then
            newdate = Convert.ToDateTime(newdate.Year.ToString() & "/" & newdate.Month.ToString() & "/28")
        End If
        Return newdate
    End Function

    ''' <summary>
    ''' A day past the 28th moves forward to the 1st of the next month, e.g. the 29th or 31st of one
    ''' month gives the 1st of the next. AddMonths first keeps the year rolling over, so the 30th of
    ''' the last month of a year yields the 1st of the first month of the next year.
    ''' </summary>
    Public Function GetEmpireMinDate(ByVal dd As DateTime) As DateTime
        Dim newdate As DateTime = dd
        If newdate.Day > 28 Then
            newdate = newdate.AddMonths(1)
            newdate = Convert.ToDateTime(newdate.Year.ToString() & "/" & newdate.Month.ToString() & "/01")
        End If
        Return newdate
    End Function

    ''' <summary>
    ''' Zero means "no limit", so it is ignored: (99, 70) gives 70, (99, 0) gives 99, (0, 70) gives
    ''' 70, and only two zeros give 0.
    ''' </summary>
    Public Function MinWithoutZero(ByVal a As Double, ByVal b As Double) As Double
        If a = 0 And b = 0 Then Return 0

        If a = 0 Then Return b
        If b = 0 Then Return a
        Return Math.Min(a, b)
    End Function

    ''' <summary>
    ''' A disabled or blank goal age reads as 100, high enough not to lower any cap it is combined
    ''' with in LimitRule.
    ''' </summary>
    Public Function GetCalcAtAge() As Double
        If Not f.txtSavGoalAge.Enabled Then
            Return 100
        ElseIf f.txtSavGoalAge.Text = "" Then
            Return 100
        Else
            Return f.txtSavGoalAge.Value
        End If
    End Function

    ''' <summary>
    ''' A disabled or blank deposit end age reads as 0, which Math.Max ignores and MinWithoutZero
    ''' treats as no limit.
    ''' </summary>
    Public Function GetDepositEndAtAge() As Double
        If Not f.txtSubDepEndAge.Enabled Then
            Return 0
        ElseIf f.txtSubDepEndAge.Text = "" Then
            Return 0
        Else
            Return f.txtSubDepEndAge.Value
        End If
    End Function

    ''' <summary>
    ''' Same convention as GetDepositEndAtAge: disabled or blank gives 0.
    ''' </summary>
    Public Function GetIncomeAtAge() As Double
        If Not f.txtIncAtAge.Enabled Then
            Return 0
        ElseIf f.txtIncAtAge.Text = "" Then
            Return 0
        Else
            Return f.txtIncAtAge.Value
        End If
    End Function

    ''' <summary>
    ''' A disabled or blank end-of-fund age reads as 100, i.e. no cap on the ages before it.
    ''' </summary>
    Public Function GetPayoutAtAge() As Double 'at age 2
        If Not f.txtEndFdAtAge.Enabled Then
            Return 100
        ElseIf f.txtEndFdAtAge.Text = "" Then
            Return 100
        Else
            Return f.txtEndFdAtAge.Value
        End If
    End Function

    'can be used for both ageto and amt
    Public Sub SetMinMax(ByVal a As MiteTix.Controls.TextBoxNumber, ByVal min As Double, ByVal max As Double)
        ' Both limit flags are turned on at every call, and both new bounds are stored before
        ' ValidateMinMax2 runs, so the validation never sees a new minimum paired with an old
        ' maximum.
        a.HasMax = True
        a.HasMin = True
        a.MinValue = min
        a.MaxValue = max
        a.ValidateMinMax2()
    End Sub

    ''' <summary>
    ''' Reloads the four combos with rules suspended so that list changes trigger no rule, then
    ''' restores the previous flag value.
    ''' </summary>
    Public Sub FeedUpCombox()
        Dim temp As Boolean = isRuleOn
        isRuleOn = False
        f.TitleEx1.RefreshItems(f.cboInitInc, "cboInitInc")
        f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd")
        f.TitleEx1.RefreshItems(f.cboAccPrd, "cboAccPrd")
        f.TitleEx1.RefreshItems(f.cboCalcKnow, "cboCalcKnow")
        isRuleOn = temp
    End Sub

    ''' <summary>
    ''' Same reload as FeedUpCombox, with the same suspend-and-restore of isRuleOn.
    ''' </summary>
    Public Sub FeedUpComboBoxes()
        Dim temp As Boolean = isRuleOn
        isRuleOn = False
        f.TitleEx1.RefreshItems(f.cboInitInc, "cboInitInc")
        f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd")
        f.TitleEx1.RefreshItems(f.cboAccPrd, "cboAccPrd")
        f.TitleEx1.RefreshItems(f.cboCalcKnow, "cboCalcKnow")
        isRuleOn = temp
    End Sub

    ''' <summary>
    ''' Order matters: controls outside panels are re-enabled first, AccumPayGuiRule then enables or
    ''' disables the two product panels, and CalulateTheFrame, AccumulationPanel and PayOutPanel
    ''' test those panel flags. TFSARule runs last so its calc-what and accumulation lists win over
    ''' those set earlier.
    ''' </summary>
    Public Sub ComboRule()
        If Not isRuleOn Then Exit Sub

        EnableAllControlsExceptPanel(f)
        Dim solveType As Integer = Me.GetSolveType()
        Me.AccumPayGuiRule(solveType)

        Me.CalulateTheFrame(solveType)
        Me.AccumulationPanel(solveType)
        Me.PayOutPanel(solveType)

        TFSARule()

    End Sub

    ''' <summary>
    ''' Not gated by isRuleOn and skipped for the special Company value. With the accumulation panel
    ''' on, a TFSA swaps in the TFSA calc-what list, hides the marginal-tax-rate input and shows the
    ''' TFSA help button; any other product reverses all four.
    ''' </summary>
    Public Sub TFSARule()

        Dim aProvince As String
        Dim aAccPrd As String

        If f.pnlAccProduct.Enabled Then

            If Company = "COOP" Then
                Exit Sub
            End If

            aAccPrd = f.cboAccPrd.SelectedChoiceID

            If aAccPrd = "C_TFSA" Then
                f.TitleEx1.RefreshItems(f.cboCalcWhat, "cboCalcWhat_TFSA")
                f.btnMTR.Visible = False
                f.txtClMTR.Visible = False
                f.Label23.Visible = False
                f.btnTFSAHelp.Visible = True
            Else
                f.TitleEx1.RefreshItems(f.cboCalcWhat, "cboCalcWhat")
                f.btnMTR.Visible = True
                f.txtClMTR.Visible = True
                f.Label23.Visible = True
                f.btnTFSAHelp.Visible = False
            End If

            ' For clients at LegAge + 1 or older the accumulation list is reloaded using the
            ' cboCalcWhat selection as it stands after the refresh above: C_Federal gets the LRSP
            ' list, every other province the N list.
            If f.txtClAge.Age >= (LegAge + 1) Then
                aProvince = f.cboClProv.SelectedChoiceID
                If aProvince = "C_Federal" Then
                    Me.ApplyTFSARules(f.cboCalcWhat.SelectedChoiceID, "cboAccPrd_LRSP")
                Else
                    Me.ApplyTFSARules(f.cboCalcWhat.SelectedChoiceID, "cboAccPrd_N")
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Codes come from GetSolveType. 10, 40 and 50 need no "known" choice, so that combo is
    ''' disabled and emptied; 21, 22, 31 and 32 reload it with the _DR list. Codes 20, 30 and 0
    ''' leave it unchanged.
    ''' </summary>
    Public Sub AccumPayGuiRule(ByVal solveType As Integer)

        Select Case solveType
            Case 10
                f.cboCalcKnow.DisableAndEmpty()
            Case 21, 22
                f.TitleEx1.RefreshItems(f.cboCalcKnow, "cboCalcKnow_DR")
            Case 31, 32
                f.TitleEx1.RefreshItems(f.cboCalcKnow, "cboCalcKnow_DR")
            Case 40
                f.cboCalcKnow.DisableAndEmpty()
            Case 50
                f.cboCalcKnow.DisableAndEmpty()
        End Select

        Select Case solveType
            Case 10, 21, 22, 31, 32, 40, 50
                ' 10, 22 and 32 use only the accumulation panel, 40 only the payout panel, and 21,
                ' 31 and 50 both; any other code, such as 0, 20 or 30, disables both.
                If solveType = 10 Or solveType = 22 Or solveType = 32 Then
                    f.pnlAccProduct.Enabled = True
                    f.pnlPayout.Enabled = False
                Else
                    If solveType = 40 Then
                        f.pnlAccProduct.Enabled = False
                        f.pnlPayout.Enabled = True
                    Else
                        f.pnlAccProduct.Enabled = True
                        f.pnlPayout.Enabled = True
                    End If
                End If
            Case Else
                f.pnlAccProduct.Enabled = False
                f.pnlPayout.Enabled = False
        End Select
        ' Runs after the panel flags are set so the headers and child controls match them.
        ResetPanels()
    End Sub

    ''' <summary>
    ''' An enabled panel gets a dark header and all its children re-enabled; a disabled one only
    ''' gets a grey header, its children keeping their own flags. Later methods must therefore
    ''' disable individual fields after this call.
    ''' </summary>
    Public Sub ResetPanels()


        If f.pnlAccProduct.Enabled Then
            f.lblAccumulationProduct.BackColor = Color.DarkBlue
            EnableAllControls(f.pnlAccProduct)
        Else
            f.lblAccumulationProduct.BackColor = Color.LightGray
        End If

        If f.pnlPayout.Enabled Then
            f.lblPayoutProduct.BackColor = Color.DarkBlue
            EnableAllControls(f.pnlPayout)
        Else
            f.lblPayoutProduct.BackColor = Color.LightGray
        End If
    End Sub

    'call this after GetSolveType() is called
    Public Sub CalulateTheFrame(ByVal solveType As Integer)

        ' Code 10 solves for the savings value, so the field is disabled showing the solved-value
        ' marker; 22 and 32 take the goal as input, and every other code empties it.
        Select Case solveType
            Case 10
                f.txtSavGoal.DisableWithSymbol()
            Case 22, 32
                f.txtSavGoal.Enable()
            Case Else
                f.txtSavGoal.DisableAndEmpty()
        End Select
        Select Case solveType
            Case 10, 22, 32
                f.txtSavGoalAge.Enable()
            Case Else
                f.txtSavGoalAge.DisableAndEmpty()
        End Select
        ' The goal age is an input only for the codes that use a goal. Under 40 the
        ' projected-value button shows only when the purchase date differs from f.mytoday and
        ' f.isProjValue is set; under 31 and 32 it is left as it was while the custom deposit
        ' button is disabled.
        Select Case solveType
            Case 31, 32
                f.btnCustDep.Enabled = False
            Case 40
                If f.dpPurchaseDate.Value <> f.mytoday And f.isProjValue Then
                    f.btnProjValue.Visible = True
                Else
                    f.btnProjValue.Visible = False
                End If
            Case Else
                f.btnProjValue.Visible = False
        End Select
    End Sub

    ''' <summary>
    ''' Only acts while the accumulation panel is enabled. The accumulation list key depends on
    ''' province and on whether the client has reached LegAge (special Company value) or LegAge + 1
    ''' (others); the other Company values go through ApplyTFSARules so TFSA-capable calculations
    ''' get the _TFSA list. A province outside the listed cases leaves the list unchanged.
    ''' </summary>
    Public Sub AccumulationPanel(ByVal solveType As Integer)

        If f.pnlAccProduct.Enabled Then
            If Company = "COOP" Then
                If f.txtClAge.Age >= LegAge Then
                    Select Case f.cboClProv.SelectedChoiceID
                        Case "C_Federal"
                            f.TitleEx1.RefreshItems(f.cboAccPrd, "cboAccPrd_LRSP")
                        Case Else
                            f.TitleEx1.RefreshItems(f.cboAccPrd, "cboAccPrd_N")
                    End Select
                Else
                    Select Case f.cboClProv.SelectedChoiceID
                        Case "C_Nunavut", "C_Yukon", "C_NWT"
                            f.TitleEx1.RefreshItems(f.cboAccPrd, "cboAccPrd_LP")
                        Case "C_Alberta", "C_Manitoba", "C_NewBrunswick", "C_Newfoundland", "C_NovaScotia", "C_Ontario", "C_Quebec", "C_Sakatchewan"
                            f.TitleEx1.RefreshItems(f.cboAccPrd, "cboAccPrd_LR")
                        Case "C_BritishColumbia"
                            f.TitleEx1.RefreshItems(f.cboAccPrd, "cboAccPrd_LP")
                        Case "C_PEI"
                            f.TitleEx1.RefreshItems(f.cboAccPrd, "cboAccPrd_PEI")
                        Case "C_Federal"
                            f.TitleEx1.RefreshItems(f.cboAccPrd, "cboAccPrd_LP")
                    End Select
                End If
            Else
                If f.txtClAge.Age >= LegAge + 1 Then
                    Select Case f.cboClProv.SelectedChoiceID
                        Case "C_Federal"
                            Me.ApplyTFSARules(f.cboCalcWhat.SelectedChoiceID, "cboAccPrd_LRSP")
                        Case Else
                            Me.ApplyTFSARules(f.cboCalcWhat.SelectedChoiceID, "cboAccPrd_N")
                    End Select
                Else
                    Select Case f.cboClProv.SelectedChoiceID
                        Case "C_Nunavut", "C_Yukon", "C_NWT"
                            Me.ApplyTFSARules(f.cboCalcWhat.SelectedChoiceID, "cboAccPrd_LP")
                        Case "C_Alberta", "C_Manitoba", "C_NewBrunswick", "C_Newfoundland", "C_NovaScotia", "C_Ontario", "C_Quebec", "C_Sakatchewan"
                            Me.ApplyTFSARules(f.cboCalcWhat.SelectedChoiceID, "cboAccPrd_LR")
                        Case "C_BritishColumbia"
                            Me.ApplyTFSARules(f.cboCalcWhat.SelectedChoiceID, "cboAccPrd_LP")
                        Case "C_PEI"
                            Me.ApplyTFSARules(f.cboCalcWhat.SelectedChoiceID, "cboAccPrd_PEI")
                        Case "C_Federal"
                            Me.ApplyTFSARules(f.cboCalcWhat.SelectedChoiceID, "cboAccPrd_LRSP")
                    End Select
                End If
            End If

            ' Employer contribution fields apply only to Group RRSP, with a dollar or percent mode
            ' chosen by the radio buttons.
            If f.cboAccPrd.SelectedChoiceID = "C_GroupRRSP" Then
                f.Label13.Enabled = True
                f.txtEmplrMax.Enable()
                f.Panel2.Enabled = True
                f.txtEmplrMaxPercent.Enable()
                ' With neither mode chosen, dollars is ticked with rules suspended so the change
                ' triggers no rule, then the percent field is hidden.
                If Not f.rdoDollars.Checked And Not f.rdoPercent.Checked Then
                    Dim o As Boolean = isRuleOn
                    isRuleOn = False
                    f.rdoDollars.Checked = True
                    isRuleOn = o
                    f.txtEmplrMaxPercent.Visible = False
                    f.txtEmplrMaxPercent.Enabled = False
                    f.txtEmplrMax.Enable()
                ElseIf f.rdoDollars.Checked Then
                    f.txtEmplrMaxPercent.Visible = False
                    f.txtEmplrMaxPercent.Enabled = False
                    f.txtEmplrMax.Enable()
                ElseIf f.rdoPercent.Checked Then
                    f.txtEmplrMaxPercent.Visible = True
                    f.txtEmplrMaxPercent.Enabled = True
                    f.txtEmplrMax.Enabled = False
                    ' Percent mode derives the dollar amount from the deposit amount: 5 percent of
                    ' 2000 gives 100. Math.Round uses banker's rounding, so 2.5 becomes 2.
                    f.txtEmplrMax.Value = Math.Round(f.txtEmplrMaxPercent.Value * f.txtSubDepAmt.Value / 100)
                End If
            Else
                f.Label13.Enabled = False
                f.txtEmplrMax.DisableAndEmpty()
                f.Panel2.Enabled = False
                f.txtEmplrMaxPercent.DisableAndEmpty()

                ' For the special Company value the Group RRSP entry is also removed from the
                ' combo by its display text, so the English and French item texts must match
                ' exactly.
                If Company = "COOP" Then
                    If Language = MiteTix.Controls.LanguageTypes.English Then
                        f.cboAccPrd.Items.Remove("Group RRSP")
                    ElseIf Language = MiteTix.Controls.LanguageTypes.French Then
                        f.cboAccPrd.Items.Remove("REER collectif")
                    End If
                End If
            End If
            ' 21 and 22 solve for the deposit amount and 31 and 32 for the deposit end age, so
            ' those fields show the solved-value marker; custom deposits are disabled in all four
            ' codes.
            Select Case solveType
                Case 21, 22
                    f.txtSubDepAmt.DisableWithSymbol()
                Case Else
                    f.txtSubDepAmt.Enable()
            End Select
            Select Case solveType
                Case 31, 32
                    f.txtSubDepEndAge.DisableWithSymbol()
                Case Else
                    f.txtSubDepEndAge.Enable()
            End Select
            Select Case solveType
                Case 21, 22
                    f.btnCustDep.Enabled = False
                Case 31, 32
                    f.btnCustDep.Enabled = False
                Case Else
                    f.btnCustDep.Enabled = True
            End Select
        End If


    End Sub

    ''' <summary>
    ''' FVofSavings and FutureIncome calculations use the TFSA variant of the given list key, e.g.
    ''' cboAccPrd_LR becomes cboAccPrd_LR_TFSA; any other calculation uses the key unchanged.
    ''' </summary>
    Public Sub ApplyTFSARules(ByVal sCalcWhat As String, ByVal sAccProd As String)
        Select Case sCalcWhat
            Case "C_FVofSavings", "C_FutureIncome"
                f.TitleEx1.RefreshItems(f.cboAccPrd, sAccProd & "_TFSA")
            Case Else
                f.TitleEx1.RefreshItems(f.cboAccPrd, sAccProd)
        End Select
    End Sub

    ''' <summary>
    ''' Only acts while the payout panel is enabled. It picks the payout product list from the
    ''' accumulation product, the province class and the client's age; then it sets the income-start
    ''' field, the initial-income list and the income fields for the solve code, the end-of-fund
    ''' fields for the chosen payout product, and finally the income-age value used by the
    ''' calculation and the special provision button.
    ''' </summary>
    Public Sub PayOutPanel(ByVal solveType As Integer)

        Dim _myLRIFProvinceType As LRIFProvinceType
        Dim aMyProvince As String
        Dim aMyAccPrd As String
        Dim aLegAge As Integer
        Dim aProvince As String
        Dim aAccPrd As String
        Dim aPayoutPrd As String

        If f.pnlPayout.Enabled Then
            ' Despite its name, aLegAge holds the province payout minimum age from
            ' GetPayoutMinAge, not the LegAge field.
            aLegAge = GetPayoutMinAge()
            aAccPrd = f.cboClProv.SelectedChoiceID
            If aAccPrd = "C_Newfoundland" Then
                _myLRIFProvinceType = LRIFProvinceType.LRIF_Province
            ElseIf aAccPrd = "C_Sakatchewan" Then
                _myLRIFProvinceType = LRIFProvinceType.PRIF_Province
            Else
                _myLRIFProvinceType = LRIFProvinceType.NonLRIF_Province
            End If

            aAccPrd = f.cboAccPrd.SelectedChoiceID
            Select Case aAccPrd
                ' Registered savings get the RRIF-type list. The only case differing from _R is
                ' the special Company value, federal, code 31, a client under the payout minimum
                ' and an income age typed as "0", which gets the non-registered list.
                Case "C_RRSP", "C_GroupRRSP"
                    If Company = "COOP" Then
                        aProvince = f.cboClProv.SelectedChoiceID
                        If aProvince = "C_Federal" Then
                            If solveType = 31 Then 'combo change income product
                                If f.txtClAge.Age < aLegAge And f.txtIncAtAge.Text = "0" Then
                                    f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_N")
                                ElseIf f.txtClAge.Age < aLegAge And CDbl(f.txtIncAtAge.Text) >= aLegAge Then
                                    f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_R")
                                Else
                                    f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_R")
                                End If
                            Else
                                f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_R")
                            End If
                        Else
                            f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_R")
                        End If
                    Else
                        f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_R")
                    End If
                Case "C_Non-RRSP", "C_TFSA"
                    f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_N")
                ' Locked products get a province-specific locked list, PEI disabling the payout
                ' product entirely. The end-of-fund value is then emptied and its age fixed at 80
                ' and disabled, though the LIF and LRIF branches below may set the age again.
                Case "C_RPP_LIRA", "C_LIRA", "C_LRIF", "C_LRSP"
                    Select Case _myLRIFProvinceType
                        Case LRIFProvinceType.LRIF_Province
                            'LRIF
                            If f.cboClProv.SelectedChoiceID = "C_Manitoba" Then
                                f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_MB")
                            Else
                                f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_LLR")
                            End If
                        Case LRIFProvinceType.PRIF_Province
                            'PRIF
                            f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_L_SK")
                        Case Else
                            'Non LRIF
                            If f.cboClProv.SelectedChoiceID = "C_PEI" Then
                                f.cboPOPrd.DisableAndEmpty()
                            Else
                                If Company = "COOP" Then
                                    aMyProvince = f.cboClProv.SelectedChoiceID
                                    If aMyProvince = "C_Federal" Then
                                        If solveType = 31 Then 'combo change income product

                                            If f.txtClAge.Age < aLegAge And f.txtIncAtAge.Text = "0" Then
                                                f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_N")
                                            ElseIf f.txtClAge.Age < aLegAge And CDbl(f.txtIncAtAge.Text) >= aLegAge Then
                                                f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_L")
                                            Else
                                                f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_L")
                                            End If
                                        Else
                                            f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_L")
                                        End If
                                    Else
                                        f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_L")
                                    End If
                                Else
                                    f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_L")
                                End If
                            End If
                    End Select
                    f.txtEndFdVal.DisableAndEmpty()
                    f.txtEndFdAtAge.Value = 80
                    f.txtEndFdAtAge.Enabled = False
                ' No accumulation product chosen. With the accumulation combo disabled, as under
                ' code 40, a client below the payout minimum gets the non-registered list,
                ' otherwise a list by province class, with a separate choice from age 80 in the
                ' LRIF class.
                Case ""
                    If Not f.cboAccPrd.Enabled Then
                        If f.txtClAge.Age < aLegAge Then
                            f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_N")
                        ElseIf f.txtClAge.Age >= aLegAge Then
                            Select Case _myLRIFProvinceType
                                Case LRIFProvinceType.LRIF_Province
                                    'LRIF
                                    If f.txtClAge.Age >= 80 Then
                                        aMyAccPrd = f.cboClProv.SelectedChoiceID
                                        Select Case aMyAccPrd
                                            Case "C_Manitoba", "C_NewBrunswick", "C_BritishColumbia", "C_Quebec", "C_NovaScotia"
                                                f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd")
                                            Case "C_Newfoundland"
                                                f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_80")
                                            Case "C_Ontario"
                                                f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_80_ON")
                                            Case Else
                                                f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_NRLR")
                                        End Select
                                    Else
                                        f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd")
                                    End If
                                Case LRIFProvinceType.PRIF_Province
                                    'PRIF
                                    f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_NRL_SK")
                                Case Else
                                    'NON LRIF
                                    If f.cboClProv.SelectedChoiceID = "C_PEI" Then
                                        f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_NRL_PEI")
                                    Else
                                        If Company = "COOP" Then
                                            If f.cboClProv.SelectedChoiceID = "C_Federal" Then
                                                If Not f.cboAccPrd.Enabled Then
                                                    f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_FII")
                                                Else
                                                    f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_L")
                                                End If
                                            Else
                                                f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_NRL")
                                            End If
                                        Else
                                            f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_NRL")
                                        End If
                                    End If
                            End Select
                        End If
                    Else
                        ' Accumulation combo enabled but blank: the same province-class choice as
                        ' above without the under-minimum test, except for federal clients under
                        ' the special Company value.
                        Select Case _myLRIFProvinceType
                            Case LRIFProvinceType.LRIF_Province
                                'LRIF
                                If f.txtClAge.Age >= 80 Then
                                    aAccPrd = f.cboClProv.SelectedChoiceID
                                    Select Case aAccPrd
                                        Case "C_Manitoba", "C_NewBrunswick", "C_BritishColumbia", "C_Quebec", "C_NovaScotia"
                                            f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd")
                                        Case Else
                                            f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_NRLR")
                                    End Select
                                Else
                                    f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd")
                                End If
                            Case LRIFProvinceType.PRIF_Province
                                'PRIF
                                f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_NRL_SK")
                            Case Else
                                'NON LRIF
                                If f.cboClProv.SelectedChoiceID = "C_PEI" Then
                                    f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_NRL_PEI")
                                Else
                                    If f.cboClProv.SelectedChoiceID = "C_Federal" Then
                                        If Company = "COOP" Then
                                            If f.txtClAge.Age < aLegAge Then
                                                f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_N")
                                            Else
                                                f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_NRL")
                                            End If
                                        Else
                                            f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_L")
                                        End If
                                    Else
                                        f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_NRL")
                                    End If
                                End If
                        End Select
                    End If
            End Select

            ' The income age is enabled for every code; under 40 it is disabled again because
            ' income starts now and the start date picker may be shown instead.
            f.txtIncAtAge.Enable()
            Select Case solveType
                Case 40 'change income product
                    f.txtIncAtAge.Disable()

                    f.cboInitInc.Enabled = True
                    f.txtIncAmt.Enable()
                    aPayoutPrd = f.cboPOPrd.SelectedChoiceID
                    ' The initial-income list follows the payout product; a product outside these
                    ' cases, including a blank one, keeps the list already loaded.
                    Select Case aPayoutPrd
                        Case "C_RRIF", "C_PRIF"
                            f.TitleEx1.RefreshItems(f.cboInitInc, "cboInitInc_CN")
                        Case "C_LRIF", "C_LIF"
                            f.TitleEx1.RefreshItems(f.cboInitInc, "cboInitInc")
                        Case "C_SWP"
                            f.TitleEx1.RefreshItems(f.cboInitInc, "cboInitInc_C")
                    End Select
                Case 50
                    f.cboInitInc.Enabled = True
                    f.txtIncAmt.Enable()
                    aPayoutPrd = f.cboPOPrd.SelectedChoiceID
                    Select Case aPayoutPrd
                        Case "C_RRIF", "C_PRIF"
                            f.TitleEx1.RefreshItems(f.cboInitInc, "cboInitInc_CN")
                        Case "C_LRIF", "C_LIF"
                            f.TitleEx1.RefreshItems(f.cboInitInc, "cboInitInc")
                        Case "C_SWP"
                            f.TitleEx1.RefreshItems(f.cboInitInc, "cboInitInc_C")
                    End Select
                Case Else
                    f.cboInitInc.Enabled = True
                    f.txtIncAmt.Enable()
                    f.TitleEx1.RefreshItems(f.cboInitInc, "cboInitInc_S")
            End Select

            ' The initial-income choice sets the income fields: MAP and Maximum leave the amount
            ' to be derived, Specify takes amount and indexing as input, and Calculate shows the
            ' amount as solved.
            aPayoutPrd = f.cboInitInc.SelectedChoiceID
            If aPayoutPrd = "C_MAP" Then
                f.txtIncIndRt.DisableAndEmpty()
                f.txtIncAmt.DisableAndEmpty()
                f.txtEndFdVal.Disable()
            ElseIf aPayoutPrd = "C_Maximum" Then
                f.txtIncAmt.DisableAndEmpty()
                f.txtIncIndRt.DisableWithSymbol()
                f.btnCustPayout.Enabled = False
                f.txtEndFdVal.Disable()
            ElseIf aPayoutPrd = "C_Specify" Then
                f.txtIncAmt.Enable()
                f.txtIncIndRt.Enable()
                f.txtEndFdVal.Disable()
                f.btnCustPayout.Enabled = True
            ElseIf aPayoutPrd = "C_Calculate" Then
                f.txtIncAmt.DisableWithSymbol()
            End If

            ' End-of-fund value and age follow the payout product and province; each LIF or LRIF
            ' case fixes the age (80, 99 or 100 depending on province and Company) and turns on
            ' the spouse fields.
            Select Case f.cboPOPrd.SelectedChoiceID
                Case "C_LIF"

                    Select Case f.cboClProv.SelectedChoiceID
                        Case "C_Manitoba", "C_Quebec", "C_NovaScotia"
                            f.txtEndFdVal.Enable()
                            f.txtEndFdAtAge.Value = 100
                            f.txtEndFdAtAge.Disable()
                            Me.SpousalDOBRule(True)
                        Case "C_BritishColumbia", "C_NewBrunswick", "C_NWT", "C_Nunavut", "C_Yukon", "C_Federal", "C_Alberta", "C_Ontario"
                            f.txtEndFdVal.Enable()
                            If Company = "COOP" Then
                                f.txtEndFdAtAge.Value = 99
                                f.txtEndFdAtAge.Enable()
                            Else
                                If Company = "EMPIRE" Then
                                    f.txtEndFdAtAge.Value = 100
                                    f.txtEndFdAtAge.Enable()
                                Else
                                    f.txtEndFdAtAge.Value = 100
                                    f.txtEndFdAtAge.Disable()
                                End If
                            End If

                            Me.SpousalDOBRule(True)
                        Case Else
                            f.txtEndFdVal.Enable()
                            f.txtEndFdAtAge.Value = 80
                            f.txtEndFdAtAge.Disable()
                            Me.SpousalDOBRule(True)
                    End Select
                Case "C_LRIF"
                    Select Case f.cboClProv.SelectedChoiceID
                        Case "C_Ontario", "C_Newfoundland", "C_Manitoba", "C_Alberta"
                            f.txtEndFdVal.DisableAndEmpty()
                            If Company = "COOP" Then
                                f.txtEndFdAtAge.Value = 99
                            Else
                                If Company = "EMPIRE" Then
                                    f.txtEndFdAtAge.Value = 100
                                Else
                                    f.txtEndFdAtAge.Value = 100
                                End If
                            End If
                            f.txtEndFdAtAge.Disable()
                            Me.SpousalDOBRule(True)
                        Case Else
                            f.txtEndFdVal.DisableAndEmpty()
                            f.txtEndFdAtAge.Value = 80
                            f.txtEndFdAtAge.Disable()
                            Me.SpousalDOBRule(True)
                    End Select
                Case "C_RRIF", "C_PRIF"
                    ' RRIF and PRIF keep a typed end age, defaulting to 99 only when blank or 0;
                    ' the special Company value always forces 99 and enables the field.
                    If f.txtEndFdAtAge.Text = "" Or f.txtEndFdAtAge.Value = 0 Then
                        f.txtEndFdAtAge.Value = 99
                    End If
                    If Company = "COOP" Then
                        f.txtEndFdAtAge.Value = 99
                        f.txtEndFdAtAge.Enable()
                    End If
                    Me.SpousalDOBRule(True)
                Case "C_SWP"
                    If f.txtEndFdAtAge.Text = "" Or f.txtEndFdAtAge.Value = 0 Then
                        f.txtEndFdAtAge.Value = 99
                    End If
                    If Company = "COOP" Then
                        f.txtEndFdAtAge.Value = 99
                    End If
                    ' SWP payouts hide the spouse fields and untick the checkbox.
                    Me.SpousalDOBRule(False)
                Case Else
                    Me.SpousalDOBRule(False)

            End Select
        End If

        ' Under code 40 the income start is entered as a date, so the age label and box are hidden
        ' in favour of the picker; every other code shows the age box.
        If f.ShowIncomeStartDate Then
            'decide whether show text box or date picker depends on whether combox change income product is activated
            Select Case solveType
                Case 40
                    f.Label14.Visible = False
                    f.txtIncAtAge.Visible = False
                    f.lblIncomeStartDate.Visible = True
                    f.dpIncomeStartDate.Visible = True
                    f.dpIncomeStartDate.Enabled = True
                    If Company = "COOP" Then
                        ' For the special Company value the income start may not precede the
                        ' purchase date; an earlier picker value is raised to it and made the
                        ' picker's minimum.
                        If f.dpPurchaseDate.Value > f.dpIncomeStartDate.Value Then
                            f.dpIncomeStartDate.MinDate = f.dpPurchaseDate.Value
                            f.dpIncomeStartDate.DefaultValue = f.dpPurchaseDate.Value
                            f.dpIncomeStartDate.Value = f.dpPurchaseDate.Value
                        End If
                    End If
                Case Else
                    f.Label14.Visible = True
                    f.txtIncAtAge.Visible = True
                    f.lblIncomeStartDate.Visible = False
                    f.dpIncomeStartDate.Visible = False
                    f.dpIncomeStartDate.Enabled = False
            End Select
        End If
        ' When income start is given as a date, the age passed to the calculation is 0, so the age
        ' box's value is ignored.
        If f.dpIncomeStartDate.Visible Then
            f.txtIncAtAgeForCalc.Value = 0
        Else
            f.txtIncAtAgeForCalc.Value = f.txtIncAtAge.Value
        End If

        ' The special provision button shows only for a LIF payout in these four provinces while
        ' the payout panel is on and the form has f.isSpecialProvision set.
        If f.pnlPayout.Enabled And f.isSpecialProvision And f.cboPOPrd.SelectedChoiceID = "C_LIF" Then
            Select Case f.cboClProv.SelectedChoiceID
                Case "C_Ontario", "C_Alberta", "C_Manitoba", "C_NewBrunswick"
                    f.btnSpecialProv.Visible = True
                Case Else
                    f.btnSpecialProv.Visible = False
            End Select
        Else
            f.btnSpecialProv.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Payout minimum age by province, with 55 for any province not listed. It holds the same
    ''' tables as GetPayoutMinAge except that, for the special Company value, British Columbia,
    ''' Newfoundland, Nova Scotia and Saskatchewan always give 55 instead of depending on the
    ''' calculation.
    ''' </summary>
    Public Function GetPayoutNewMinAge_COOP() As Integer

        Dim aProvince As String
        Dim xMinAge As Integer = 55

        If Company = "COOP" Then
            aProvince = f.cboClProv.SelectedChoiceID
            Select Case aProvince
                Case "C_Alberta"
                    xMinAge = 50
                Case "C_BritishColumbia"
                    xMinAge = 55
                Case "C_Federal"
                    xMinAge = 20
                Case "C_Manitoba"
                    xMinAge = 20
                Case "C_NewBrunswick"
                    xMinAge = 20
                Case "C_Newfoundland"
                    xMinAge = 55
                Case "C_NovaScotia"
                    xMinAge = 55
                Case "C_Nunavut"
                    xMinAge = 20
                Case "C_NWT"
                    xMinAge = 20
                Case "C_Ontario"
                    xMinAge = 20
                Case "C_PEI"
                    xMinAge = 20
                Case "C_Quebec"
                    xMinAge = 20
                Case "C_Sakatchewan"
                    xMinAge = 55
                Case "C_Yukon"
                    xMinAge = 20
            End Select
            Return xMinAge
        Else
            aProvince = f.cboClProv.SelectedChoiceID
            Select Case aProvince
                Case "C_Alberta"
                    xMinAge = 50
                Case "C_BritishColumbia"
                    xMinAge = 55
                Case "C_Federal"
                    xMinAge = 21
                Case "C_Manitoba"
                    xMinAge = 21
                Case "C_NewBrunswick"
                    xMinAge = 21
                Case "C_Newfoundland"
                    xMinAge = 55
                Case "C_NovaScotia"
                    xMinAge = 55
                Case "C_Nunavut"
                    xMinAge = 21
                Case "C_NWT"
                    xMinAge = 21
                Case "C_Ontario"
                    xMinAge = 55
                Case "C_PEI"
                    xMinAge = 55
                Case "C_Quebec"
                    xMinAge = 21
                Case "C_Sakatchewan"
                    xMinAge = 55
                Case "C_Yukon"
                    xMinAge = 21
            End Select
            Return xMinAge
        End If


    End Function
    ''' <summary>
    ''' Payout minimum age by province, 55 for any province not listed. For the special Company
    ''' value four provinces drop to 20 when the calculation is income-based: e.g. Newfoundland with
    ''' ImmediateIncome gives 20, but with DepositsRequired and SavingsGoal gives 55.
    ''' </summary>
    Public Function GetPayoutMinAge() As Integer

        Dim aProvince As String
        Dim xMinAge As Integer = 55
        If Company = "COOP" Then
            aProvince = f.cboClProv.SelectedChoiceID
            Select Case aProvince
                Case "C_Alberta"
                    xMinAge = 50
                Case "C_BritishColumbia"
                    If (f.cboCalcWhat.SelectedChoiceID = "C_ImmediateIncome" Or f.cboCalcWhat.SelectedChoiceID = "C_FutureIncome") Or
                     (f.cboCalcWhat.SelectedChoiceID = "C_DepositsRequired" And f.cboCalcKnow.SelectedChoiceID = "C_TargetIncome") Or
                     (f.cboCalcWhat.SelectedChoiceID = "C_DepositEndAge" And f.cboCalcKnow.SelectedChoiceID = "C_TargetIncome") Then
                        xMinAge = 20
                    Else
                        xMinAge = 55
                    End If
                Case "C_Federal"
                    xMinAge = 20
                Case "C_Manitoba"
                    xMinAge = 20
                Case "C_NewBrunswick"
                    xMinAge = 20
                Case "C_Newfoundland"
                    If (f.cboCalcWhat.SelectedChoiceID = "C_ImmediateIncome" Or f.cboCalcWhat.SelectedChoiceID = "C_FutureIncome") Or
                     (f.cboCalcWhat.SelectedChoiceID = "C_DepositsRequired" And f.cboCalcKnow.SelectedChoiceID = "C_TargetIncome") Or
                     (f.cboCalcWhat.SelectedChoiceID = "C_DepositEndAge" And f.cboCalcKnow.SelectedChoiceID = "C_TargetIncome") Then
                        xMinAge = 20
                    Else
                        xMinAge = 55
                    End If
                Case "C_NovaScotia"
                    If (f.cboCalcWhat.SelectedChoiceID = "C_ImmediateIncome" Or f.cboCalcWhat.SelectedChoiceID = "C_FutureIncome") Or
                     (f.cboCalcWhat.SelectedChoiceID = "C_DepositsRequired" And f.cboCalcKnow.SelectedChoiceID = "C_TargetIncome") Or
                     (f.cboCalcWhat.SelectedChoiceID = "C_DepositEndAge" And f.cboCalcKnow.SelectedChoiceID = "C_TargetIncome") Then
                        xMinAge = 20
                    Else
                        xMinAge = 55
                    End If
                Case "C_Nunavut"
                    xMinAge = 20
                Case "C_NWT"
                    xMinAge = 20
                Case "C_Ontario"
                    xMinAge = 20
                Case "C_PEI"
                    xMinAge = 20
                Case "C_Quebec"
                    xMinAge = 20
                Case "C_Sakatchewan"
                    If (f.cboCalcWhat.SelectedChoiceID = "C_ImmediateIncome" Or f.cboCalcWhat.SelectedChoiceID = "C_FutureIncome") Or
                     (f.cboCalcWhat.SelectedChoiceID = "C_DepositsRequired" And f.cboCalcKnow.SelectedChoiceID = "C_TargetIncome") Or
                     (f.cboCalcWhat.SelectedChoiceID = "C_DepositEndAge" And f.cboCalcKnow.SelectedChoiceID = "C_TargetIncome") Then
                        xMinAge = 20
                    Else
                        xMinAge = 55
                    End If
                Case "C_Yukon"
                    xMinAge = 20
            End Select
            Return xMinAge
        Else
            aProvince = f.cboClProv.SelectedChoiceID
            Select Case aProvince
                Case "C_Alberta"
                    xMinAge = 50
                Case "C_BritishColumbia"
                    xMinAge = 55
                Case "C_Federal"
                    xMinAge = 21
                Case "C_Manitoba"
                    xMinAge = 21
                Case "C_NewBrunswick"
                    xMinAge = 21
                Case "C_Newfoundland"
                    xMinAge = 55
                Case "C_NovaScotia"
                    xMinAge = 55
                Case "C_Nunavut"
                    xMinAge = 21
                Case "C_NWT"
                    xMinAge = 21
                Case "C_Ontario"
                    xMinAge = 55
                Case "C_PEI"
                    xMinAge = 55
                Case "C_Quebec"
                    xMinAge = 21
                Case "C_Sakatchewan"
                    xMinAge = 55
                Case "C_Yukon"
                    xMinAge = 21
            End Select
            Return xMinAge
        End If
    End Function

    ''' <summary>
    ''' The tens digit comes from 'calculate what' (1 to 5, 0 for none) and the units from 'what is
    ''' known' (1 target income, 2 savings goal, 0 otherwise), joined as text and parsed:
    ''' DepositEndAge with TargetIncome gives "3" &amp; "1" = 31, and nothing chosen gives "00" = 0.
    ''' </summary>
    Public Function GetSolveType() As Integer
        Dim s3 As String
        Dim s1 As String
        Dim s2 As String
        Dim _SolveType As Integer

        'For msg 0005
        If f.cboCalcWhat.SelectedChoiceID = "C_FVofSavings" Then
            s2 = "1"
        ElseIf f.cboCalcWhat.SelectedChoiceID = "C_DepositsRequired" Then
            s2 = "2"
        ElseIf f.cboCalcWhat.SelectedChoiceID = "C_DepositEndAge" Then
            s2 = "3"
        ElseIf f.cboCalcWhat.SelectedChoiceID = "C_ImmediateIncome" Then
            s2 = "4"
        ElseIf f.cboCalcWhat.SelectedChoiceID = "C_FutureIncome" Then
            s2 = "5"
        Else
            s2 = "0"
        End If

        'msg 0005 All zeroes under 2 and 3 is one option called "Not Applicable" 
        Select Case s2
            ' Future value, immediate income and future income ignore the "known" combo, so they
            ' always produce 10, 40 and 50.
            Case "1", "4", "5"
                s1 = "0"
            Case Else
                Select Case f.cboCalcKnow.SelectedChoiceID
                    Case "C_TargetIncome"
                        s1 = "1"
                    Case "C_SavingsGoal"
                        s1 = "2"
                    Case Else
                        s1 = "0"
                End Select
        End Select

        s3 = s2 & s1
        _SolveType = Convert.ToInt32(s3)
        Return _SolveType

    End Function

    ''' <summary>
    ''' Deletes every *.iig copy in TempFolder. A failure on one file is logged and the loop moves
    ''' on; with no files UBound is -1 and the loop does not run. A missing folder makes
    ''' Directory.GetFiles throw outside the Try.
    ''' </summary>
    Public Sub DeleteIIG()
        Dim files() As String
        Dim intCnt As Integer
        files = Directory.GetFiles(TempFolder, "*.iig")
        For intCnt = LBound(files) To UBound(files)
            Try
                If (File.Exists(files(intCnt))) Then
                    File.Delete(files(intCnt))
                End If
            Catch ex As Exception
                Debug.WriteLine("DeleteIIG")
            End Try
        Next intCnt
    End Sub

    ''' <summary>
    ''' Shows one chart: regenerates the chart image when needed, copies it under a random .iig
    ''' name, and loads a 32-bit copy of that into the picture box. The previous copy named in the
    ''' box's Tag is deleted at the end, and the box's Tag records the new copy's path.
    ''' </summary>
    Private Sub ShowMyImage(ByVal chartName As String, ByVal pictureBox1 As PictureBox)

        Dim picName As String
        Dim _Shown As Boolean
        Dim AFileName As String
        Dim AOldFileName As String
        Dim BitMap1 As Bitmap
        Dim i As Integer
        Dim newDest As String

        If Language = MiteTix.Controls.LanguageTypes.French Then
            chartName = chartName.Replace(".jpg", "_F.jpg")
        End If

        ' Two Replace passes collapse doubled separators: a TempFolder ending in a backslash gives
        ' "...\\rfdw.jpg", which becomes "...\rfdw.jpg"; a run of four becomes two, then one.
        picName = TempFolder & "\" & chartName
        picName = Replace(picName, "\\", "\")
        picName = Replace(picName, "\\", "\")

        ' Removes every earlier .iig copy before a new one is made.
        DeleteIIG()

        _Shown = False
        ' Regenerate when the chart file is missing, or when it exists and
        ' f.isCalcResultUpdatedForChart is set (old chart files are deleted first); an existing
        ' file with no newer result is reused.
        If System.IO.File.Exists(picName) Then
            If f.isCalcResultUpdatedForChart Then
                _Shown = True
                f.DeleteChartFiles()
            Else
                _Shown = False
            End If
        Else
            _Shown = True
        End If

        If _Shown Then
            f.GetChart0(chartName)
            ' Clearing the flag after the first regeneration means the second ShowMyImage call for
            ' the same tab reuses the chart file if it exists instead of regenerating again.
            f.isCalcResultUpdatedForChart = False
        End If

        ' Generates a new seed and passes it to the Randomize function
        ' so that subsequent calls will pick different seeds.
        Randomize(GetNewSeed())

        ' Rnd() lies in [0, 1), so i ranges from 1 to 100000 and the copy is named e.g.
        ' iig4217.iig.
        i = Int(100000 * Rnd() + 1)
        AFileName = "iig" & CStr(i) & ".iig"

        ' file path should not be shortened (by win api), otherwise
        ' it will cause crash when more d drives are in comp

        newDest = TempFolder & "\" & AFileName
        newDest = Replace(newDest, "\\", "\")
        newDest = Replace(newDest, "\\", "\")

        ' The old image is detached from the box before being disposed, so the box never paints a
        ' disposed image.
        Dim oldImage As Image = pictureBox1.Image
        pictureBox1.Image = Nothing
        If oldImage IsNot Nothing Then oldImage.Dispose()

        AOldFileName = CType(pictureBox1.Tag, String)
        ' If the chart is still missing after a possible regeneration, the box is cleared and the
        ' Tag emptied, so the next call has no copy to delete.
        If System.IO.File.Exists(picName) Then

            File.Copy(picName, newDest)

            ' Drawn into a 32-bit copy: Mono's PictureBox paints no 24-bit (JPEG) image.
            ' The file-backed Bitmap holds newDest open until disposed, so only the copy is kept.
            Using fileImage As New Bitmap(newDest.Replace("\", "/"))
                BitMap1 = New Bitmap(fileImage)
            End Using
            pictureBox1.Image = BitMap1
            pictureBox1.Tag = newDest
        Else
            pictureBox1.Image = Nothing
            pictureBox1.Tag = ""
        End If

        f.DeleteFile(AOldFileName)

    End Sub

    ''' <summary>
    ''' Builds the seed from the time of day as digits: 9:05:07.123 gives "9" &amp; "05" &amp; "07"
    ''' &amp; "123" = 90507123. Milliseconds can have three digits despite the "00" format.
    ''' </summary>
    Public Function GetNewSeed() As Long
        Dim aDateTime As DateTime
        aDateTime = Now
        Dim aString As String
        aString = aDateTime.Hour.ToString & Format(aDateTime.Minute, "00") & Format(aDateTime.Second, "00") _
        & Format(aDateTime.Millisecond, "00")
        Return Convert.ToInt64(aString)
    End Function

    ''' <summary>
    ''' Picks defaults before drawing: with neither display radio ticked "future" is chosen, and
    ''' with neither view radio ticked "table"; each is set with rules suspended so the tick
    ''' triggers no rule.
    ''' </summary>
    Public Sub TabControlRule(ByVal CalcFlag As Boolean)

        Dim _mycontrolbegin As Boolean

        If Not isRuleOn Then Exit Sub
        If Not CalcFlag Then Exit Sub
        _mycontrolbegin = isRuleOn
        If Not f.rdoDispFuture.Checked And Not f.rdoDispToday.Checked Then
            isRuleOn = False
            f.rdoDispFuture.Checked = True
            isRuleOn = _mycontrolbegin
        End If

        If Not f.rdoShowChart.Checked And Not f.rdoShowTbl.Checked Then
            isRuleOn = False
            f.rdoShowTbl.Checked = True
            isRuleOn = _mycontrolbegin
        End If


        Me.TabControlRule_1(CalcFlag)
    End Sub

    ''' <summary>
    ''' Moves the shared chart boxes or the single grid into the selected result tab (0 requested, 1
    ''' primary, 2 alternate). All three tab pages are cleared first, because a control can sit in
    ''' only one parent and clearing also removes whichever view the other tabs held.
    ''' </summary>
    Public Sub TabControlRule_1(ByVal CalcFlag As Boolean)
        If Not isRuleOn Then Exit Sub

        If Not CalcFlag Then Exit Sub

        If f.rdoShowChart.Checked Then
            f.SuspendLayout()
            f.pctChartDW.Visible = True
            ' The two chart boxes are stacked at fixed positions, the future-value chart above the
            ' deposits and withdrawals chart.
            f.pctChartDW.Location = New Point(4, 236)
            f.pctChartFV.Visible = True
            f.pctChartFV.Location = New System.Drawing.Point(4, 4)
            f.ResumeLayout(True)
            If f.rdoDispFuture.Checked Then

                Select Case f.TabControl1.SelectedIndex
                    Case 0 'requested, future
                        f.RequestedTabPage.Controls.Clear()
                        f.AlternateTabPage.Controls.Clear()
                        f.PrimaryTabPage.Controls.Clear()
                        f.RequestedTabPage.Controls.Add(f.pctChartDW)
                        f.RequestedTabPage.Controls.Add(f.pctChartFV)

                        ' Chart file names encode tab (r, p, a), period (f future, t today) and
                        ' chart (fv or dw); in French ShowMyImage looks for the _F variant, e.g.
                        ' rfdw_F.jpg.
                        ShowMyImage("rfdw.jpg", f.pctChartDW)
                        ShowMyImage("rffv.jpg", f.pctChartFV)

                    Case 1 'primary, future
                        f.RequestedTabPage.Controls.Clear()
                        f.AlternateTabPage.Controls.Clear()
                        f.PrimaryTabPage.Controls.Clear()
                        f.PrimaryTabPage.Controls.Add(f.pctChartFV)
                        f.PrimaryTabPage.Controls.Add(f.pctChartDW)

                        ShowMyImage("pffv.jpg", f.pctChartFV)
                        ShowMyImage("pfdw.jpg", f.pctChartDW)

                    Case 2 'alternate, future
                        f.RequestedTabPage.Controls.Clear()
                        f.AlternateTabPage.Controls.Clear()
                        f.PrimaryTabPage.Controls.Clear()
                        f.AlternateTabPage.Controls.Add(f.pctChartFV)
                        f.AlternateTabPage.Controls.Add(f.pctChartDW)

                        ShowMyImage("affv.jpg", f.pctChartFV)
                        ShowMyImage("afdw.jpg", f.pctChartDW)
                End Select
            Else 'today
                Select Case f.TabControl1.SelectedIndex
                    Case 0 'requested, Today
                        f.RequestedTabPage.Controls.Clear()
                        f.AlternateTabPage.Controls.Clear()
                        f.PrimaryTabPage.Controls.Clear()
                        f.RequestedTabPage.Controls.Add(f.pctChartFV)
                        f.RequestedTabPage.Controls.Add(f.pctChartDW)

                        ShowMyImage("rtfv.jpg", f.pctChartFV)
                        ShowMyImage("rtdw.jpg", f.pctChartDW)
                    Case 1 'primary, Today
                        f.RequestedTabPage.Controls.Clear()
                        f.AlternateTabPage.Controls.Clear()
                        f.PrimaryTabPage.Controls.Clear()
                        f.PrimaryTabPage.Controls.Add(f.pctChartFV)
                        f.PrimaryTabPage.Controls.Add(f.pctChartDW)

                        ShowMyImage("ptfv.jpg", f.pctChartFV)
                        ShowMyImage("ptdw.jpg", f.pctChartDW)
                    Case 2 'alternate, Today
                        f.RequestedTabPage.Controls.Clear()
                        f.AlternateTabPage.Controls.Clear()
                        f.PrimaryTabPage.Controls.Clear()
                        f.AlternateTabPage.Controls.Add(f.pctChartFV)
                        f.AlternateTabPage.Controls.Add(f.pctChartDW)

                        ShowMyImage("atfv.jpg", f.pctChartFV)
                        ShowMyImage("atdw.jpg", f.pctChartDW)
                End Select
            End If
            f.pctChartFV.Refresh()
            f.pctChartDW.Refresh()
            ' The age footnote belongs to the table view only.
            f.lblAgeFootNote.Visible = False
        Else

            'must consider display today and future
            If f.rdoShowTbl.Checked Then

                If f.rdoDispFuture.Checked Then
                    Select Case f.TabControl1.SelectedIndex
                        Case 0 'requested, future
                            f.RequestedTabPage.Controls.Clear()
                            f.AlternateTabPage.Controls.Clear()
                            f.PrimaryTabPage.Controls.Clear()
                            ' The grid's data source is set to the scenario matching the tab and
                            ' the future-or-today choice.
                            f.RequestedTabPage.Controls.Add(f.Datagrid1)
                            f.Datagrid1.DataSource = f.GetDataGridDataSource(frmInvIll.SenarioType.Requested_Future)

                        Case 1 'primary, future
                            f.RequestedTabPage.Controls.Clear()
                            f.AlternateTabPage.Controls.Clear()
                            f.PrimaryTabPage.Controls.Clear()
                            f.PrimaryTabPage.Controls.Add(f.Datagrid1)
                            f.Datagrid1.DataSource = f.GetDataGridDataSource(frmInvIll.SenarioType.Primary_Future)

                        Case 2 'alternate, future
                            f.RequestedTabPage.Controls.Clear()
                            f.AlternateTabPage.Controls.Clear()
                            f.PrimaryTabPage.Controls.Clear()
                            f.AlternateTabPage.Controls.Add(f.Datagrid1)
                            f.Datagrid1.DataSource = f.GetDataGridDataSource(frmInvIll.SenarioType.Alternate_Future)

                    End Select
                Else
                    Select Case f.TabControl1.SelectedIndex
                        Case 0 'requested, Today
                            f.RequestedTabPage.Controls.Clear()
                            f.AlternateTabPage.Controls.Clear()
                            f.PrimaryTabPage.Controls.Clear()
                            f.RequestedTabPage.Controls.Add(f.Datagrid1)
                            f.Datagrid1.DataSource = f.GetDataGridDataSource(frmInvIll.SenarioType.Requested_Today)

                        Case 1 'primary, Today
                            f.RequestedTabPage.Controls.Clear()
                            f.AlternateTabPage.Controls.Clear()
                            f.PrimaryTabPage.Controls.Clear()
                            f.PrimaryTabPage.Controls.Add(f.Datagrid1)
                            f.Datagrid1.DataSource = f.GetDataGridDataSource(frmInvIll.SenarioType.Primary_Today)

                        Case 2 'alternate, Today
                            f.RequestedTabPage.Controls.Clear()
                            f.AlternateTabPage.Controls.Clear()
                            f.PrimaryTabPage.Controls.Clear()
                            f.AlternateTabPage.Controls.Add(f.Datagrid1)
                            f.Datagrid1.DataSource = f.GetDataGridDataSource(frmInvIll.SenarioType.Alternate_Today)
                    End Select
                End If

                f.Datagrid1.ResumeLayout()
                f.Datagrid1.Refresh()
                f.lblAgeFootNote.Visible = True
                f.Refresh()
            End If 'if grid is on (not chart is on)

        End If ' end if grid is on (not chart is on) "

    End Sub


    ''' <summary>
    ''' Removes the picture box only when the tab page holds it.
    ''' </summary>
    Public Sub RemovePictureControl(ByVal myTabPage As System.Windows.Forms.TabPage, ByVal myPicture As System.Windows.Forms.PictureBox)
        If myTabPage.Controls.Contains(myPicture) Then myTabPage.Controls.Remove(myPicture)
    End Sub

    ''' <summary>
    ''' Re-applies the 0 to 100 range of the marginal tax rate on each GeneralRule pass, as
    ''' FixedLimitRule does once.
    ''' </summary>
    Public Sub MTRRule()
        If Not isRuleOn Then Exit Sub
        f.txtClMTR.MinValue = 0
        f.txtClMTR.MaxValue = 100
        f.txtClMTR.ValidateMinMax2()
    End Sub

    ''' <summary>
    ''' Years from the client's current age to the income age. With the income age disabled the end
    ''' age is LegAge for registered or locked products and 90 for non-registered or TFSA; age 40
    ''' with income at 65 gives 25. Any other product leaves the end at 0, giving a negative result.
    ''' </summary>
    Public Function GetMaxLengthOfDeposit() As Integer

        Dim i1, i2 As Integer

        i2 = 0
        i1 = 0
        If f.txtIncAtAge.Enabled Then
            i1 = f.txtIncAtAge.Value
        Else
            Select Case f.cboAccPrd.SelectedChoiceID
                Case "C_RRSP", "C_GroupRRSP", "C_RPP_LIRA", "C_LIRA", "C_LRIF", "C_LRSP"
                    i1 = LegAge
                Case "C_Non-RRSP", "C_TFSA"
                    i1 = 90
            End Select
        End If

        i2 = i1 - f.txtClAge.Age
        Return i2
    End Function

    ''' <summary>
    ''' Number of payout years counted to the end-of-fund age inclusive: a disabled LIF field uses
    ''' 80 and returns 81. With a disabled field and a product not listed the result is 1.
    ''' </summary>
    Public Function GetMaxLengthOfPayout() As Integer

        Dim i1, i2 As Integer

        i2 = 0
        i1 = 0
        If f.txtEndFdAtAge.Enabled Then
            i1 = f.txtEndFdAtAge.Value
        Else
            Select Case f.cboPOPrd.SelectedChoiceID
                Case "C_LIF"
                    i1 = 80
                Case "C_LRIF", "C_RRIF"
                    i1 = 100
                Case "C_SWP"
                    If Company = "COOP" Then
                        i1 = 99
                    Else
                        i1 = 100
                    End If
            End Select
        End If

        i2 = i1 + 1
        Return i2
    End Function

    ''' <summary>
    ''' Calendar-year range for custom deposits. The start is the year after the purchase date
    ''' (COOP) or the deposit start date. The end is birth year + deposit-end age, plus 1 outside
    ''' COOP, plus 1 more when the birthday month is later than the illustration month. Birth year
    ''' B, end age 65, an October birthday and a March illustration give B + 67.
    ''' </summary>
    Public Sub GetStartEndValuesOfDeposit(ByRef hSV As Integer, ByRef startValue As Integer, ByRef endValue As Integer)
        ' All three ByRef arguments are outputs: hSV is the base year, and startValue and endValue
        ' bound the years of the custom deposit table, as CheckPremiumArrayRange uses them.
        If Company = "COOP" Then
            hSV = Year(f.dpPurchaseDate.Value)
            startValue = Year(f.dpPurchaseDate.Value) + 1
        Else
            ' Counted from the deposit start year, year 1 of the calculation.
            hSV = Year(f.dpDepositStartDate.Value)
            startValue = hSV + 1
        End If

        If Company = "COOP" Then
            endValue = CInt(f.txtSubDepEndAge.Value + Year(f.txtClAge.Value))
        Else
            endValue = CInt(f.txtSubDepEndAge.Value + Year(f.txtClAge.Value) + 1)
        End If

        If Month(f.txtClAge.Value) > Month(f.IllustrationDate) Then
            endValue = endValue + 1
        End If

        'msg0014 for avoiding end year > start year
        startValue = Math.Min(startValue, endValue)
        ' After the line above has reduced startValue, this Max leaves endValue unchanged: start S
        ' + 1 and end S become the one-year range S to S.
        endValue = Math.Max(startValue, endValue)
    End Sub

    ''' <summary>
    ''' Payout year range. With the date picker shown, the start is the purchase year (COOP) or the
    ''' year after the deposit start. Otherwise it is birth year + income age, plus 1 outside COOP,
    ''' and never before the year after the deposit start (COOP: next year). COOP skips the
    ''' birthday-month shift while the date picker is shown.
    ''' </summary>
    Public Sub GetStartEndValuesOfPayout(ByRef hSV As Integer, ByRef startValue As Integer, ByRef endValue As Integer)

        If Company = "COOP" Then
            hSV = Year(f.dpPurchaseDate.Value)
        Else
            ' Counted from the deposit start year, year 1 of the calculation.
            hSV = Year(f.dpDepositStartDate.Value)
        End If

        ' Other Company values, age box shown, birth year B, income age 65 and deposit start year
        ' B + 40: start is B + 66, kept since it exceeds B + 41; end age 99 gives B + 99; a
        ' birthday after the illustration month moves both to B + 67 and B + 100.
        If f.dpIncomeStartDate.Visible Then
            If Company = "COOP" Then
                startValue = Year(f.dpPurchaseDate.Value)
            Else
                startValue = hSV + 1
            End If
        Else
            If Company = "COOP" Then
                startValue = CInt(Year(f.txtClAge.Value) + f.txtIncAtAge.Value)
                ' Under the special Company value income starts no earlier than the year after the
                ' illustration year.
                startValue = Math.Max(Year(f.IllustrationDate) + 1, startValue)
            Else
                startValue = CInt(Year(f.txtClAge.Value) + f.txtIncAtAge.Value + 1)
                startValue = Math.Max(hSV + 1, startValue)
            End If

        End If
        endValue = CInt(Year(f.txtClAge.Value) + f.txtEndFdAtAge.Value)

        If Company = "COOP" Then
            If Month(f.txtClAge.Value) > Month(f.IllustrationDate) Then
                If Not f.dpIncomeStartDate.Visible Then
                    endValue = endValue + 1
                    startValue = startValue + 1
                End If
            End If
        Else
            If Month(f.txtClAge.Value) > Month(f.IllustrationDate) Then
                endValue = endValue + 1
                startValue = startValue + 1
            End If
        End If

        'msg0014 for avoiding end year > start year
        startValue = Math.Min(startValue, endValue)
        ' The clamp keeps start no later than end, so a start computed past the end collapses to a
        ' one-year range at the end year.
        endValue = Math.Max(startValue, endValue)

    End Sub

    ''' <summary>
    ''' Only direct children of the container are checked, and only the first text box showing "???"
    ''' is cleared and recoloured before the loop stops.
    ''' </summary>
    Private Sub ResetQuestionMark(ByVal myContainer As Control)
        Dim c As Control

        For Each c In myContainer.Controls
            If TypeOf (c) Is TextBox Then
                If c.Text = "???" Then
                    c.Text = ""
                    c.ForeColor = SystemColors.ControlText
                    Exit For
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Any Panel is skipped with its whole subtree, so the product panels keep the state set by
    ''' AccumPayGuiRule and ResetPanels; every other control and its descendants are enabled.
    ''' </summary>
    Public Sub EnableAllControlsExceptPanel(ByVal myContainer As Control)
        Dim c As Control

        For Each c In myContainer.Controls
            If Not TypeOf (c) Is Panel Then
                If c.Controls.Count > 0 Then
                    c.Enabled = True
                    EnableAllControlsExceptPanel(c)
                Else
                    c.Enabled = True
                End If
            End If

        Next
    End Sub
    ''' <summary>
    ''' Enables every control in the tree, recursing into any control that has children.
    ''' </summary>
    Public Sub EnableAllControls(ByVal myContainer As Control)
        Dim c As Control

        For Each c In myContainer.Controls
            If c.Controls.Count > 0 Then
                c.Enabled = True
                EnableAllControls(c)
            Else
                c.Enabled = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' The whole tree is enabled first; then each leaf is reset by its type, while a control that
    ''' has children is only recursed into, never reset itself.
    ''' </summary>
    Public Sub InitAll(ByVal aControl As Control)
        Dim c As Control
        EnableAllControls(aControl)
        For Each c In aControl.Controls
            If c.Controls.Count > 0 Then
                InitAll(c)
            Else
                InitOne(c)
            End If
        Next

    End Sub
    ''' <summary>
    ''' Date pickers and number boxes get Init, while check boxes, radio buttons, text boxes and
    ''' combos get Empty; array containers have their table's rows cleared. Other control types are
    ''' left alone.
    ''' </summary>
    Private Sub InitOne(ByVal aControl As Control)
        If TypeOf aControl Is MiteTix.Controls.CheckBox Then
            Dim myctrl As MiteTix.Controls.CheckBox
            myctrl = CType(aControl, MiteTix.Controls.CheckBox)
            myctrl.Empty()
        ElseIf TypeOf aControl Is MiteTix.Controls.DatePicker Then
            Dim myctrl As MiteTix.Controls.DatePicker
            myctrl = CType(aControl, MiteTix.Controls.DatePicker)
            myctrl.Init()
        ElseIf TypeOf aControl Is MiteTix.Controls.RadioButton Then
            Dim myctrl As MiteTix.Controls.RadioButton
            myctrl = CType(aControl, MiteTix.Controls.RadioButton)
            myctrl.Empty()
        ElseIf TypeOf aControl Is MiteTix.Controls.TextBoxNumber Then
            Dim myctrl As MiteTix.Controls.TextBoxNumber
            myctrl = CType(aControl, MiteTix.Controls.TextBoxNumber)
            myctrl.Init()
        ElseIf TypeOf aControl Is MiteTix.Controls.TextBoxString Then
            Dim myctrl As MiteTix.Controls.TextBoxString
            myctrl = CType(aControl, MiteTix.Controls.TextBoxString)
            myctrl.Empty()
        ElseIf TypeOf aControl Is MiteTix.Controls.ComboBox Then
            Dim myctrl As MiteTix.Controls.ComboBox
            myctrl = CType(aControl, MiteTix.Controls.ComboBox)
            myctrl.Empty()
        ElseIf TypeOf aControl Is MiteTix.Controls.ArrayContainerEx Then
            Dim myctrl As MiteTix.Controls.ArrayContainerEx
            myctrl = CType(aControl, MiteTix.Controls.ArrayContainerEx)
            myctrl.dt.Clear()
        End If

    End Sub
    ''' <summary>
    ''' Walks the tree like InitAll but does not enable anything first.
    ''' </summary>
    Public Sub EmptyAll(ByVal aControl As Control)
        Dim c As Control
        For Each c In aControl.Controls
            If c.Controls.Count > 0 Then
                EmptyAll(c)
            Else
                EmptyOne(c)
            End If
        Next

    End Sub
    ''' <summary>
    ''' Unlike InitOne, date pickers are left untouched and number boxes get Empty rather than Init.
    ''' </summary>
    Private Sub EmptyOne(ByVal aControl As Control)
        If TypeOf aControl Is MiteTix.Controls.CheckBox Then
            Dim myctrl As MiteTix.Controls.CheckBox
            myctrl = CType(aControl, MiteTix.Controls.CheckBox)
            myctrl.Empty()
        ElseIf TypeOf aControl Is MiteTix.Controls.RadioButton Then
            Dim myctrl As MiteTix.Controls.RadioButton
            myctrl = CType(aControl, MiteTix.Controls.RadioButton)
            myctrl.Empty()
        ElseIf TypeOf aControl Is MiteTix.Controls.TextBoxNumber Then
            Dim myctrl As MiteTix.Controls.TextBoxNumber
            myctrl = CType(aControl, MiteTix.Controls.TextBoxNumber)
            myctrl.Empty()
        ElseIf TypeOf aControl Is MiteTix.Controls.TextBoxString Then
            Dim myctrl As MiteTix.Controls.TextBoxString
            myctrl = CType(aControl, MiteTix.Controls.TextBoxString)
            myctrl.Empty()
        ElseIf TypeOf aControl Is MiteTix.Controls.ComboBox Then
            Dim myctrl As MiteTix.Controls.ComboBox
            myctrl = CType(aControl, MiteTix.Controls.ComboBox)
            myctrl.Empty()
        ElseIf TypeOf aControl Is MiteTix.Controls.ArrayContainerEx Then
            Dim myctrl As MiteTix.Controls.ArrayContainerEx
            myctrl = CType(aControl, MiteTix.Controls.ArrayContainerEx)
            myctrl.dt.Clear()

        End If

    End Sub
    ''' <summary>
    ''' True as soon as any row has a non-zero value in the given column; a table that is Nothing or
    ''' has no rows gives False, and cells that are Nothing are skipped.
    ''' </summary>
    Public Function CheckDT(ByVal dt As DataTable, ByVal column As Integer) As Boolean
        CheckDT = False
        If dt Is Nothing Then
            CheckDT = False
        ElseIf dt.Rows.Count > 0 Then
            Dim i As Integer
            For i = 0 To dt.Rows.Count - 1
                If dt.Rows.Item(i).Item(column) Is Nothing Then
                ElseIf dt.Rows.Item(i).Item(column) <> 0 Then
                    CheckDT = True
                    Exit For
                End If
            Next

        End If

    End Function
    ''' <summary>
    ''' Marks the custom deposit button with the first image of ImageList2 while it is enabled and
    ''' the custom deposit table holds a non-zero amount in column 1; otherwise the image is
    ''' removed.
    ''' </summary>
    Public Sub CheckACEAdHocPremium()
        Dim ok As Boolean
        If Not isRuleOn Then Exit Sub
        If Not f.btnCustDep.Enabled Then
            f.btnCustDep.Image = Nothing
        Else
            ok = CheckDT(f.ACEAdHocPremium.dt, 1)
            If ok Then
                f.btnCustDep.Image = f.ImageList2.Images(0)
            Else
                f.btnCustDep.Image = Nothing
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same marker logic for the custom payout button and its table.
    ''' </summary>
    Public Sub CheckACEAdHocPayout()
        Dim ok As Boolean
        If Not isRuleOn Then Exit Sub
        If Not f.btnCustPayout.Enabled Then
            f.btnCustPayout.Image = Nothing
        Else
            ok = CheckDT(f.ACEAdHocPayout.dt, 1)
            If ok Then
                f.btnCustPayout.Image = f.ImageList2.Images(0)
            Else
                f.btnCustPayout.Image = Nothing
            End If
        End If
    End Sub
    ''' <summary>
    ''' Zeroes column 1 of every custom payout row whose column 0 year is before the payout start
    ''' year; rows are kept, and years after the end are not touched. With start B + 66 a row for B
    ''' + 60 gets 0.
    ''' </summary>
    Public Sub CheckPayoutArrayRange()
        Dim sv, sa, ea As Integer
        Me.GetStartEndValuesOfPayout(sv, sa, ea)
        Dim myDataView As DataView
        Dim i As Integer
        myDataView = New DataView(f.ACEAdHocPayout.dt)
        myDataView.Sort = f.ACEAdHocPayout.dt.Columns(0).ColumnName & " ASC"
        myDataView.RowFilter() = f.ACEAdHocPayout.dt.Columns(0).ColumnName & " < " & sa.ToString
        For i = 0 To myDataView.Count - 1
            myDataView(i)(1) = 0
        Next

    End Sub
    ''' <summary>
    ''' Zeroes column 1 of every custom deposit row whose year in column 0 falls outside the deposit
    ''' start and end years; the filtered DataView writes through to the underlying table rows,
    ''' which stay in place.
    ''' </summary>
    Public Sub CheckPremiumArrayRange()
        Dim sv, sa, ea As Integer
        Me.GetStartEndValuesOfDeposit(sv, sa, ea)
        Dim myDataView As DataView
        Dim i As Integer
        myDataView = New DataView(f.ACEAdHocPremium.dt)
        myDataView.Sort = f.ACEAdHocPremium.dt.Columns(0).ColumnName & " ASC"
        myDataView.RowFilter() = f.ACEAdHocPremium.dt.Columns(0).ColumnName & " < " & sa.ToString & " or " & f.ACEAdHocPremium.dt.Columns(0).ColumnName & " > " & ea.ToString
        For i = 0 To myDataView.Count - 1
            myDataView(i)(1) = 0
        Next

    End Sub

End Class
