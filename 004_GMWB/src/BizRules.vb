' Applies the rules of a deposit-and-withdrawal illustration form: it enables, hides and fills the
' form's controls, sets limits on its numeric and date inputs, and shows result charts and tables.
' Every method works on the form handed to the constructor, reading current selections such as
' province, products, ages, dates and solve type, and writing control states back. GeneralRule is
' the usual entry point: limits, combo rules, limits again, then the ad hoc buttons. The shared
' isRuleOn flag gates most rules and is cleared briefly around programmatic control changes, while
' IsJointTieredLWA switches product lists, spouse limits and age calculations between single and
' joint life. Company picks the date base: one value, called the purchase-date company below,
' works from dpPurchaseDate, and the others from IllustrationDate or the initial deposit start
' date.
Imports mitetix.Controls
Imports System.IO

Public Class BizRules
    ''' <summary>
    ''' The form whose controls every rule reads and writes. It is set once in the constructor and
    ''' never replaced, so all state other than the fields below lives on the form.
    ''' </summary>
    Private f As frmInvIll
    Private previousAccPrd As String
    Public isRuleOn As Boolean = False '  BizRule() should have not effect until after translation stage. In translate(), isRuleOn is set to true.
    Friend TempFolder As String '  fully qualified path of temp folder
    Private isChart As Boolean = False
    Private isFuture As Boolean = False
    Friend Company As String 'company constants such as "COOP" or "EMPIRE"
    ''' <summary>
    ''' LimitRule caps deposit end and income start ages with it, AccumulationPanelRule compares the
    ''' client's age to LegAge + 1, and GetMaxLengthOfDeposit uses it as the deposit end age for
    ''' registered products.
    ''' </summary>
    Friend LegAge As Integer 'the last age that RRSP, LIRA or DPSP can be contributed.
    ''' <summary>
    ''' Chart file names that TabControlRule_1 last asked ShowMyImage for. In future mode the
    ''' alternate tab shows no image, so these keep their previous values there.
    ''' </summary>
    Friend sFVchartName As String
    Friend sDWChartName As String

    ''' <summary>
    ''' Joint-life switch. When True, the spousal rules return at once, spouse birth dates must be
    ''' at least as old as the client, GetCalcAtAge and GetDepositEndYear use the younger life's
    ''' years to 80, and the joint-only product lists are loaded.
    ''' </summary>
    Public IsJointTieredLWA As Boolean = False
    ''' <summary>
    ''' Only keeps the form. Nothing is computed here, so each rule must be called after the form's
    ''' controls exist.
    ''' </summary>
    Public Sub New(ByVal myForm As frmInvIll)
        f = myForm
    End Sub
    ''' <summary>
    ''' ComboRule enables controls and reloads lists that LimitRule reads, such as whether cboAccPrd
    ''' and txtSubDepEndAge are enabled. LimitRule therefore runs again afterwards so the ranges
    ''' match the state ComboRule leaves.
    ''' </summary>
    Public Sub GeneralRule()
        'Place general rule here
        LimitRule()
        ComboRule()
        LimitRule()
        CheckACEAdHocPremium()
        CheckACEAdHocPayout()
        ' ComboRule and PayOutPanelRule reload cboPOPrd with single-life lists and may hide the
        ' spouse group. Running JointTieredLWARule last puts the joint lists, the checked and
        ' locked spouse box and the older-spouse date range back.
        If IsJointTieredLWA Then JointTieredLWARule()
    End Sub
    ''' <summary>
    ''' Shows or hides the spouse-birth-date checkbox and clears it when hidden. It does nothing in
    ''' joint mode or before rules are turned on.
    ''' </summary>
    Public Sub SpousalDOBRule(ByVal b As Boolean)

        If IsJointTieredLWA Then Exit Sub 'if jointTeiredLWA, b is always required to be True. In this case, we have nothing to do.

        If Not isRuleOn Then Exit Sub

        f.chkSpDOB.Visible = b
        f.chkSpDOB.Enabled = f.chkSpDOB.Visible
        ' isRuleOn is cleared around the uncheck, so any rule guarded by isRuleOn that runs during
        ' the change returns at once. The previous value is then restored rather than forced to
        ' True.
        If Not b Then
            Dim temp As Boolean
            temp = isRuleOn
            isRuleOn = False
            f.chkSpDOB.Checked = b
            isRuleOn = temp
        End If
    End Sub
    ''' <summary>
    ''' Same as SpousalDOBRule, but it also shows or hides the whole spouse group and enables or
    ''' disables the spouse birth date and name boxes.
    ''' </summary>
    Public Sub SpousalInfoRule(ByVal b As Boolean)
        If IsJointTieredLWA Then Exit Sub 'if jointTeiredLWA, b is always required to be True. In this case, we have nothing to do.
        If Not isRuleOn Then Exit Sub
        f.chkSpDOB.Visible = b
        f.chkSpDOB.Enabled = f.chkSpDOB.Visible
        f.grpSpousalInfo.Visible = b
        f.grpSpousalInfo.Enabled = b
        f.txtSpAge.Enabled = b
        f.txtSpsFName.Enabled = b
        f.txtSpsLName.Enabled = b
        If Not b Then
            Dim temp As Boolean
            temp = isRuleOn
            isRuleOn = False
            f.chkSpDOB.Checked = b
            isRuleOn = temp
        End If
    End Sub
    ''' <summary>
    ''' Sets fixed bounds that don't depend on other inputs: percentages 0 to 100, a required return
    ''' rate from -10 to 11, and amount caps. The two index-rate maxima come from the IndexLimit
    ''' setting, and Integer.Parse throws if that setting isn't a whole number.
    ''' </summary>
    Public Sub FixedLimitRule()
        SetMinMax(f.txtClMTR, 0, 100)
        SetMinMax(f.txtCurrSav, 0, 5000000)
        SetMinMax(f.txtWthTaxPct, 0, 100)
        SetMinMax(f.txtSubDepAmt, 0, 1000000)
        SetMinMax(f.txtSubDepIndRt, 0, Integer.Parse(ConfigSetting.GetConfigValue("IndexLimit").ToString))
        SetMinMax(f.txtAccReqRt, -10, 11)
        SetMinMax(f.txtIncAmt, 0, 1000000)
        SetMinMax(f.txtIncIndRt, 0, Integer.Parse(ConfigSetting.GetConfigValue("IndexLimit").ToString))
    End Sub
    ''' <summary>
    ''' Derives the allowed ranges of the deposit end, income start and fund end fields from birth
    ''' date, deposit start date, products and joint mode. Ages are year differences, so age at
    ''' deposit start is deposit start year minus birth year. Each SetMinMax also revalidates the
    ''' field's current value against the new range.
    ''' </summary>
    Public Sub LimitRule()
        If Not isRuleOn Then Exit Sub
        Dim accuPayoutType As Integer = GetAccuPayoutType()
        Dim yMax As Double
        Dim xMin As Double
        Dim isAccPrdDependsOnLegAge As Boolean

        ' Later deposits and the first payment may not start before the initial plan deposit start
        ' date.
        SetMinMax(f.dpDepositStartDate, f.dpIPDDpstStartDate.Value, f.dpDepositStartDate.MaxDate)
        f.dpIncomeStartDate.MinDate = f.dpIPDDpstStartDate.Value 'the date of "the first payment" has no max or min

        ' Joint mode allows a spouse born from the first day of the year 80 years before the
        ' illustration year up to the client's birth date, so the spouse is never younger. Single
        ' mode allows the client's birth date up to the illustration date, so the spouse is never
        ' older.
        If IsJointTieredLWA Then
            SetMinMax(f.txtSpAge, New Date(f.IllustrationDate.Year - 80, 1, 1), f.txtClAge.Value)
        Else
            SetMinMax(f.txtSpAge, f.txtClAge.Value, f.IllustrationDate)
        End If

        ' No legislative age limit applies when neither product box holds a registered product. A
        ' box counts as neutral when it is disabled, blank, non-registered (accumulation) or SWP
        ' (payout).
        If ((Not f.cboAccPrd.Enabled Or f.cboAccPrd.SelectedChoiceID = "" Or f.cboAccPrd.SelectedChoiceID = "C_Non-RRSP") And _
            (Not f.cboPOPrd.Enabled Or f.cboPOPrd.SelectedChoiceID = "" Or f.cboPOPrd.SelectedChoiceID = "C_SWP")) Then  'no dependency applied.
            yMax = 99 'this does not represent real world maximum. Its purpose is to prevent user entering 1900, etc which causes invalid year in GMWB 
            ' Age in the year after deposits start. For a client born 55 years before the deposit
            ' start year, xMin is 56.
            xMin = f.dpIPDDpstStartDate.Value.Year - f.txtClAge.Value.Year + 1
            ' In single mode GetCalcAtAge gives 100, so yMax becomes 80. In joint mode it may give
            ' an earlier age, such as 74. GetPayoutAtAge is 100, so the next line leaves yMax
            ' unchanged.
            yMax = MinWithoutZero(80, GetCalcAtAge()) 'deposit limited by which comes first  80 yrs, calculation age or payout age
            yMax = MinWithoutZero(yMax, GetPayoutAtAge())
            ' The minimum is clamped to the maximum so the range is never inverted. A client whose
            ' deposits start at 82 gets xMin 83 and yMax 80, so the field is fixed at 80.
            SetMinMax(f.txtSubDepEndAge, Math.Min(xMin, yMax), yMax)
            ' The same bounds as policy years. With deposits starting at age 55, age 80 becomes
            ' year 80 - 55 + 1 = 26.
            SetMinMax(f.txtSubDepEndYear, Math.Min(GetYearFromAge(xMin), GetYearFromAge(yMax)), GetYearFromAge(yMax))

            'Rule for FundStartAtAge:====================================================================
            xMin = Math.Max(f.dpIPDDpstStartDate.Value.Year - f.txtClAge.Value.Year, GetDepositEndAtAge())  'the min number of yrs from beginning deposit date to holding of the funds.
            yMax = MinWithoutZero(99, GetPayoutAtAge())
            f.txtIncAtAge.MinValue = 0
            SetMinMax(f.txtIncAtAge, Math.Min(xMin, yMax), yMax)

            ' Rule For FundStartAtYear =================================================================================
            xMin = Math.Max(GetYearFromAge(f.dpIPDDpstStartDate.Value.Year - f.txtClAge.Value.Year), GetDepositEndAtYear())
            ' GetYearFromAge(99) is below GetYearFromAge(100), so the cap is the policy year in
            ' which the client reaches 99.
            yMax = MinWithoutZero(GetYearFromAge(99), GetYearFromAge(GetPayoutAtAge()))
            f.txtIncAtYear.MinValue = 0
            SetMinMax(f.txtIncAtYear, Math.Min(xMin, yMax), yMax)

            '' Rule for the fund end age========================================================================
            xMin = Math.Max(f.dpIPDDpstStartDate.Value.Year - f.txtClAge.Value.Year + 1, GetDepositEndAtAge()) ' 1+
            xMin = Math.Max(xMin, f.txtIncAtAge.Value + 1) 'deposit end date > fund start age

            yMax = GetCalcAtAge()

            SetMinMax(f.txtEndFdAtAge, xMin, yMax)

        Else
            ' At least one registered product is chosen. RRSP or LIRA accumulation, or RRIF or LIF
            ' payout, ties deposits and income start to LegAge.
            isAccPrdDependsOnLegAge = False
            Select Case f.cboAccPrd.SelectedChoiceID
                Case "C_RRSP", "C_LIRA"
                    isAccPrdDependsOnLegAge = True
            End Select
            Select Case f.cboPOPrd.SelectedChoiceID
                Case "C_RRIF", "C_LIF"
                    isAccPrdDependsOnLegAge = True
            End Select
            If isAccPrdDependsOnLegAge Then
                yMax = LegAge
                ' Unlike the neutral branch, there is no +1 here, so deposits may end in the year
                ' they start. The cap is the earliest non-zero of LegAge, the calculation age and
                ' 100.
                xMin = f.dpIPDDpstStartDate.Value.Year - f.txtClAge.Value.Year
                yMax = MinWithoutZero(LegAge, GetCalcAtAge()) 'deposit limited by which comes first  LegAge, calculation age or payout age
                yMax = MinWithoutZero(yMax, GetPayoutAtAge())

                SetMinMax(f.txtSubDepEndAge, Math.Min(xMin, yMax), yMax)
                SetMinMax(f.txtSubDepEndYear, Math.Min(Me.GetYearFromAge(xMin), Me.GetYearFromAge(yMax)), Me.GetYearFromAge(yMax))

                'FundStartAtAge
                If f.txtClAge.Age > LegAge Then
                    SetMinMax(f.txtIncAtAge, f.dpIPDDpstStartDate.Value.Year - f.txtClAge.Value.Year, f.dpIPDDpstStartDate.Value.Year - f.txtClAge.Value.Year)
                    SetMinMax(f.txtIncAtYear, Me.GetYearFromAge(f.dpIPDDpstStartDate.Value.Year - f.txtClAge.Value.Year), Me.GetYearFromAge(f.dpIPDDpstStartDate.Value.Year - f.txtClAge.Value.Year))
                Else
                    'FundStartAtAge is also limited by some calculation processes
                    xMin = 55
                    ' The minimum is floored by the deposit end age and the province payout
                    ' minimum. In Ontario (55), with deposits starting at 50 and no deposit end:
                    ' 55, then 50, 50, 50, 55. In a province with minimum 21, starting at 60 with
                    ' deposits to 65: 55, 55, 21, 65, 65.
                    xMin = Math.Min(xMin, f.dpIPDDpstStartDate.Value.Year - f.txtClAge.Value.Year)
                    xMin = Math.Min(xMin, GetPayoutMinAge())
                    xMin = Math.Max(xMin, GetDepositEndAtAge())
                    xMin = Math.Max(xMin, GetPayoutMinAge())

                    ' The cap is one year past LegAge, since GetPayoutAtAge is 100. If LegAge were
                    ' 71, income could start at 72 at the latest.
                    yMax = MinWithoutZero(LegAge + 1, GetPayoutAtAge())
                    SetMinMax(f.txtIncAtAge, Math.Min(xMin, yMax), yMax)

                    'FundStartAtYear:
                    xMin = GetYearFromAge(55)
                    ' The same floor in policy years. Age 55 and the age at deposit start are
                    ' turned into years before the deposit end year and payout minimum age are
                    ' applied.
                    xMin = Math.Min(xMin, GetYearFromAge(f.dpIPDDpstStartDate.Value.Year - f.txtClAge.Value.Year))
                    'FundStartAtYear is also limited by some calculation processes
                    xMin = Math.Max(xMin, GetDepositEndAtYear())
                    xMin = Math.Max(xMin, Me.GetYearFromAge(Me.GetPayoutMinAge()))

                    ' yMax still holds the age cap from above and is converted to a policy year
                    ' here.
                    yMax = GetYearFromAge(yMax)
                    SetMinMax(f.txtIncAtYear, Math.Min(xMin, yMax), yMax)
                End If
            Else 'Acc Product has no special constrains

                'SubsequentDeposite EndAt Age / Year
                yMax = 99 'this does not represent real world maximum. Its purpose is to prevent user entering 1900, etc which causes invalid year in GMWB             
                ' This branch measures from dpDepositStartDate, the later-deposit start picker,
                ' rather than the initial plan deposit date used in the other branches.
                xMin = f.dpDepositStartDate.Value.Year - f.txtClAge.Value.Year + 1
                yMax = MinWithoutZero(yMax, GetCalcAtAge())
                yMax = MinWithoutZero(yMax, GetPayoutAtAge())
                SetMinMax(f.txtSubDepEndAge, Math.Min(xMin, yMax), yMax)
                SetMinMax(f.txtSubDepEndYear, Math.Min(Me.GetYearFromAge(xMin), Me.GetYearFromAge(yMax)), Me.GetYearFromAge(yMax))

                'FundStartAtAge / FundStartAtYear
                xMin = Math.Max(f.dpDepositStartDate.Value.Year - f.txtClAge.Value.Year, GetDepositEndAtAge())
                ' Income can start anywhere up to 99, but not before deposits start or end. The
                ' min is clamped so a late deposit end age can't exceed 99.
                yMax = MinWithoutZero(99, GetPayoutAtAge())
                SetMinMax(f.txtIncAtAge, Math.Min(xMin, yMax), yMax)
                SetMinMax(f.txtIncAtYear, Math.Min(Me.GetYearFromAge(xMin), Me.GetYearFromAge(yMax)), Me.GetYearFromAge(yMax))

            End If


        End If
    End Sub

    ''' <summary>
    ''' Returns the form to single life: default product lists, an unchecked and editable
    ''' spouse-birth-date box, a hidden spouse group, and a spouse date range that allows no one
    ''' older than the client.
    ''' </summary>
    Public Sub SingleTieredLWARule()
        IsJointTieredLWA = False
        f.TitleEx1.RefreshItems(f.cboAccPrd, "cboAccPrd")
        f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd")

        f.chkSpDOB.Enabled = True
        f.chkSpDOB.Checked = False
        f.chkSpDOB.Text = IIf(Language = LanguageTypes.English, "Min based on spouse's D.O.B.", "Min basé sur DDN du conj.")

        f.grpSpousalInfo.Visible = False
        f.grpSpousalInfo.Text = IIf(Language = LanguageTypes.English, "Spousal Information", "Information sur le conjoint")
        f.txtSpAge.PromptMessage = IIf(Language = LanguageTypes.English, "Enter the Date of Birth (D.O.B.) in the format dd/mm/yyyy or use the Calendar to select a date.", "Entrez la date de naissance (DDN) selon le format jj/mm/aaaa. Appuyez sur F1 pour les détails.")

        ' Replaces the joint range set by JointTieredLWARule. The spouse birth date must now fall
        ' between the client's birth date and the illustration date.
        SetMinMax(f.txtSpAge, f.txtClAge.Value, f.IllustrationDate)

        ' SWP has no spouse-based minimum, so the withdrawal method list is narrowed and the
        ' spouse controls are hidden. IsJointTieredLWA was cleared above, so SpousalInfoRule no
        ' longer returns early.
        If f.cboPOPrd.SelectedChoiceID = "C_SWP" Then
            f.TitleEx1.RefreshItems(f.cboInitInc, "cboInitInc_LS")
            SpousalInfoRule(False)
        End If
    End Sub
    ''' <summary>
    ''' Switches to joint life: joint-only product lists, a locked and checked birth-date box, and a
    ''' visible, editable spouse group relabelled as the oldest client.
    ''' </summary>
    Public Sub JointTieredLWARule()
        IsJointTieredLWA = True
        f.TitleEx1.RefreshItems(f.cboAccPrd, "cboAccPrd_JTLWA")

        f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_JTLWA")
        f.chkSpDOB.Checked = True
        f.chkSpDOB.Text = IIf(Language = LanguageTypes.English, "LWA based on youngest D.O.B.", "MRV selon la D.D.N. du client le plus jeune")
        f.chkSpDOB.Enabled = False
        f.chkSpDOB.Visible = True
        f.grpSpousalInfo.Visible = True
        f.grpSpousalInfo.Enabled = True
        f.txtSpAge.Enabled = True
        f.txtSpsFName.Enabled = True
        f.txtSpsLName.Enabled = True
        ' The second life must be born from the first day of the year 80 years before the
        ' illustration year up to the client's birth date, so it is at least as old as the client.
        SetMinMax(f.txtSpAge, New Date(f.IllustrationDate.Year - 80, 1, 1), f.txtClAge.Value)
        f.grpSpousalInfo.Text = IIf(Language = LanguageTypes.English, "Oldest Client (Joint Life)", "Client le plus âgé (assuré secondaire)")
        f.txtSpAge.PromptMessage = IIf(Language = LanguageTypes.English, "Oldest Annuitant must be older than client", "Le client le plus âgé doit être plus âgé que le client")
        ' The payout product list has just been reloaded, so the withdrawal method list is
        ' reloaded to match its selection. The SpousalInfoRule calls inside return at once because
        ' joint mode is now on.
        RefreshWithdrawalMethod()
    End Sub

    ''' <summary>
    ''' Copies the client's birth date into the spouse picker and shows the resulting age in
    ''' txtSpAge2, which ComboRule keeps disabled.
    ''' </summary>
    Public Sub SetSecondLifeAge()
        f.txtSpAge.Value = f.txtClAge.Value
        f.txtSpAge2.Value = f.txtSpAge.Age
    End Sub
    ''' <summary>
    ''' RRIF/PRIF and LIF/LRIF get their withdrawal method lists with the spouse controls shown, and
    ''' SWP gets its own list with them hidden. Any other payout product leaves both unchanged.
    ''' </summary>
    Public Sub RefreshWithdrawalMethod()
        Select Case f.cboPOPrd.SelectedChoiceID
            Case "C_RRIF", "C_PRIF"
                f.TitleEx1.RefreshItems(f.cboInitInc, "cboInitInc_LNS")
                SpousalInfoRule(True)
            Case "C_LIF", "C_LRIF" 'income at
                f.TitleEx1.RefreshItems(f.cboInitInc, "cboInitInc_LNXS")
                SpousalInfoRule(True)
            Case "C_SWP"
                f.TitleEx1.RefreshItems(f.cboInitInc, "cboInitInc_LS")
                SpousalInfoRule(False)
        End Select

    End Sub
    ''' <summary>
    ''' Resets birth-date ranges and the three deposit and income date pickers after the
    ''' illustration date changes. Each date picker gets its minimum from the one before it, so the
    ''' steps must run in this order.
    ''' </summary>
    Public Sub OnIllustrateChange()
        Dim newTime As String
        ' minPur starts one month after the illustration date and is moved to the 28th of that
        ' month on the next line. An illustration date on the 15th gives the 28th of the following
        ' month.
        Dim minPur As Date = DateAdd(DateInterval.Month, 1, f.IllustrationDate), yyyy As String = (Year(minPur)).ToString, mmmm As String = (Month(minPur)).ToString

        minPur = (yyyy & "/" & mmmm & "/28")
        'Clients
        Dim minClientBirthDate As Date = New Date(f.IllustrationDate.Year - 80, 1, 1)
        ' Client and spouse may be at most about 80 years old, counted from the first day of the
        ' year 80 years before the illustration year, and may not be born after the illustration
        ' date.
        f.txtClAge.MinDate = minClientBirthDate
        f.txtClAge.MaxDate = f.IllustrationDate
        'Spouse
        f.txtSpAge.MinDate = minClientBirthDate
        f.txtSpAge.MaxDate = f.IllustrationDate

        'Game rules:  Deposit Start Date can be == Purchase Date 
        'Feature Enhancement v3.25: Deposit start date can be next month

        f.dpIPDDpstStartDate.MaxLastDayOfMonth = 28
        ' The earliest start is the illustration date, or the 1st of the next month when the
        ' illustration falls on day 29 to 31. The latest is the 28th of the last month of the
        ' following year.
        f.dpIPDDpstStartDate.MinDate = GetEmpireMinDate(f.IllustrationDate)
        f.dpIPDDpstStartDate.MaxDate = (Year(f.IllustrationDate) + 1).ToString & "/12/28"
        f.dpIPDDpstStartDate.DefaultValue = minPur
        ' Value must be set before the next two pickers copy it as their minimum and value.
        f.dpIPDDpstStartDate.Value = minPur


        f.dpDepositStartDate.MaxLastDayOfMonth = 28
        f.dpDepositStartDate.MinDate = f.dpIPDDpstStartDate.Value
        f.dpDepositStartDate.MaxDate = (Year(f.IllustrationDate) + 1).ToString & "/12/28"
        f.dpDepositStartDate.DefaultValue = minPur
        f.dpDepositStartDate.Value = f.dpIPDDpstStartDate.Value

        newTime = ConfigSetting.GetConfigValue("CompanyID")
        newTime = newTime.ToUpper() 'Case insensitive
        ' Integer.Parse throws if the LegAge setting isn't a whole number, and the income start
        ' picker below is then left as it was.
        Dim myLegAge As Integer = Integer.Parse(ConfigSetting.GetConfigValue("LegAge"))

        f.dpIncomeStartDate.MaxLastDayOfMonth = 28
        f.dpIncomeStartDate.MinDate = f.dpIPDDpstStartDate.Value
        f.dpIncomeStartDate.MaxDate = (Year(f.IllustrationDate) + 1).ToString & "/12/28"
        f.dpIncomeStartDate.DefaultValue = minPur
        f.dpIncomeStartDate.Value = f.dpIPDDpstStartDate.Value

    End Sub
    ''' <summary>
    ''' Sets up the purchase date window and the later-deposit start date when the purchase-date
    ''' company's illustration changes. The income start picker is not touched here.
    ''' </summary>
    Public Sub OnIllustrateChangeCOOP()
        ''Need: Purchase Date Rule
        'Feature Enhancement v3.25: Deposit start date can be next month
        f.dpPurchaseDate.MaxLastDayOfMonth = 28

        ' Days after the 28th aren't allowed, so on day 29 to 31 the window opens on the 28th of
        ' the current month, a few days before today. It then runs 365 days from that date.
        If Date.Today.Date.Day > 28 Then
            Dim yyyyToday As String = (Year(Date.Today)).ToString, mmmm As String = (Month(Date.Today)).ToString
            Dim minPur As Date = (yyyyToday & "/" & mmmm & "/28")
            f.dpPurchaseDate.MinDate = minPur
            f.dpPurchaseDate.MaxDate = DateAdd(DateInterval.Day, 365, minPur.Date)
            f.dpPurchaseDate.Value = minPur
        Else
            f.dpPurchaseDate.MaxDate = DateAdd(DateInterval.Day, 365, Date.Today.Date)
            f.dpPurchaseDate.Value = Date.Today
            f.dpPurchaseDate.MinDate = Date.Today.Date
        End If
        ' The default deposit start is the 28th of the month after the purchase date.
        Dim minPurpose As Date = DateAdd(DateInterval.Month, 1, f.dpPurchaseDate.Value), yyyy As Integer = (Year(minPurpose))
        minPurpose = yyyy.ToString & "/" & (Month(minPurpose)).ToString & "/28"


        'Game rules:  Deposit Start Date can be == Purchase Date

        'Deposit
        f.dpDepositStartDate.MaxLastDayOfMonth = 28
        ' Both branches above give a purchase date whose day is at most 28, so the helper returns
        ' the purchase date itself as the earliest deposit start.
        f.dpDepositStartDate.MinDate = GetEmpireMinDate(f.dpPurchaseDate.Value)
        f.dpDepositStartDate.MaxDate = (Year(f.dpPurchaseDate.Value) + 1).ToString & "/12/28"
        f.dpDepositStartDate.DefaultValue = minPurpose
        f.dpDepositStartDate.Value = minPurpose

        Dim newTime As String = ConfigSetting.GetConfigValue("CompanyID")
        newTime = newTime.ToUpper() 'Case insensitive
        Dim myLegAge As Integer = Integer.Parse(ConfigSetting.GetConfigValue("LegAge"))

    End Sub
    ''' <summary>
    ''' Recomputes the later-deposit and income start windows and defaults from the current purchase
    ''' date. The purchase picker itself is left alone.
    ''' </summary>
    Public Sub OnpurchasedateChangeCOOP()
        ''Need: Purchase Date Rule
        'Feature Enhancement v3.25: Deposit start date can be next month
        Dim minPurpose As Date = DateAdd(DateInterval.Month, 1, f.dpPurchaseDate.Value), yyyy As String = (Year(minPurpose)).ToString, mmmm As String = (Month(minPurpose)).ToString

        ' The default is the 28th of the month after the purchase date, and both deposit and
        ' income pickers take it as their value.
        minPurpose = (yyyy & "/" & mmmm & "/28")

        'Game rules:  Deposit Start Date can be == Purchase Date

        'Deposit
        f.dpDepositStartDate.MaxLastDayOfMonth = 28
        f.dpDepositStartDate.MinDate = GetEmpireMinDate(f.dpPurchaseDate.Value)
        f.dpDepositStartDate.MaxDate = (Year(f.dpPurchaseDate.Value) + 1).ToString & "/12/28"
        f.dpDepositStartDate.DefaultValue = minPurpose
        f.dpDepositStartDate.Value = minPurpose

        Dim newTime As String = ConfigSetting.GetConfigValue("CompanyID")
        newTime = newTime.ToUpper() 'Case insensitive 
        Dim myLegAge As Integer = Integer.Parse(ConfigSetting.GetConfigValue("LegAge"))

        'Income
        f.dpIncomeStartDate.MaxLastDayOfMonth = 28
        f.dpIncomeStartDate.MinDate = GetEmpireMinDate(f.dpPurchaseDate.Value)
        f.dpIncomeStartDate.MaxDate = (Year(f.dpPurchaseDate.Value) + 1).ToString & "/12/28"
        f.dpIncomeStartDate.DefaultValue = minPurpose
        f.dpIncomeStartDate.Value = minPurpose


    End Sub
    ''' <summary>
    ''' Restores the purchase date when saved data is loaded. An empty date gets the same defaults
    ''' as a new illustration. A date before today is put back into a window that still starts at
    ''' today, or at the 28th. A date of today or later changes nothing.
    ''' </summary>
    Public Sub OnPurchasedateRetrieveCOOP(ByVal purchasedate As Date)
        Dim minPurpose As Date, yyyy As String, mmmm As String
        Dim newTime As String
        Dim myLegAge As Integer


        ' An unset Date compares equal to Nothing, which is its default value.
        If purchasedate = Nothing Then
            If Date.Today.Date.Day > 28 Then
                yyyy = (Year(Date.Today)).ToString
                mmmm = (Month(Date.Today)).ToString
                minPurpose = (yyyy & "/" & mmmm & "/28")
                f.dpPurchaseDate.MinDate = minPurpose
                f.dpPurchaseDate.MaxDate = DateAdd(DateInterval.Day, 365, minPurpose.Date)
                f.dpPurchaseDate.Value = minPurpose
            Else
                f.dpPurchaseDate.MaxDate = DateAdd(DateInterval.Day, 365, Date.Today.Date)
                f.dpPurchaseDate.Value = Date.Today
                f.dpPurchaseDate.MinDate = Date.Today.Date
            End If
            minPurpose = DateAdd(DateInterval.Month, 1, f.dpPurchaseDate.Value)
            yyyy = (Year(minPurpose))
            mmmm = (Month(minPurpose)).ToString
            minPurpose = (yyyy & "/" & mmmm & "/28")


            'Game rules:  Deposit Start Date can be == Purchase Date

            'Deposit
            f.dpDepositStartDate.MaxLastDayOfMonth = 28
            f.dpDepositStartDate.MinDate = GetEmpireMinDate(f.dpPurchaseDate.Value)
            f.dpDepositStartDate.MaxDate = (Year(f.dpPurchaseDate.Value) + 1).ToString & "/12/28"
            f.dpDepositStartDate.DefaultValue = minPurpose
            f.dpDepositStartDate.Value = minPurpose


            newTime = ConfigSetting.GetConfigValue("CompanyID")
            newTime = newTime.ToUpper() 'Case insensitive
            myLegAge = Integer.Parse(ConfigSetting.GetConfigValue("LegAge"))

            'Income
            f.dpIncomeStartDate.MaxLastDayOfMonth = 28
            f.dpIncomeStartDate.MinDate = GetEmpireMinDate(f.dpPurchaseDate.Value)
            f.dpIncomeStartDate.MaxDate = (Year(f.dpPurchaseDate.Value) + 1).ToString & "/12/28"
            f.dpIncomeStartDate.DefaultValue = minPurpose
            f.dpIncomeStartDate.Value = minPurpose
        ElseIf purchasedate < Date.Today.Date Then
            If Date.Today.Date.Day > 28 Then
                yyyy = (Year(Date.Today)).ToString
                mmmm = (Month(Date.Today)).ToString
                minPurpose = (yyyy & "/" & mmmm & "/28")
                f.dpPurchaseDate.MinDate = minPurpose
                f.dpPurchaseDate.MaxDate = DateAdd(DateInterval.Day, 365, minPurpose.Date)
                f.dpPurchaseDate.Value = purchasedate
            Else
                f.dpPurchaseDate.MinDate = Date.Today.Date
                f.dpPurchaseDate.MaxDate = DateAdd(DateInterval.Day, 365, Date.Today.Date)
                f.dpPurchaseDate.Value = purchasedate
            End If
            minPurpose = DateAdd(DateInterval.Month, 1, f.dpPurchaseDate.Value)
            yyyy = (Year(minPurpose))
            mmmm = (Month(minPurpose)).ToString
            minPurpose = (yyyy & "/" & mmmm & "/28")


            'Game rules:  Deposit Start Date can be == Purchase Date

            'Deposit
            f.dpDepositStartDate.MaxLastDayOfMonth = 28
            f.dpDepositStartDate.MinDate = GetEmpireMinDate(f.dpPurchaseDate.Value)
            f.dpDepositStartDate.MaxDate = (Year(f.dpPurchaseDate.Value) + 1).ToString & "/12/28"
            f.dpDepositStartDate.DefaultValue = minPurpose
            f.dpDepositStartDate.Value = minPurpose


            newTime = ConfigSetting.GetConfigValue("CompanyID")
            newTime = newTime.ToUpper() 'Case insensitive
            myLegAge = Integer.Parse(ConfigSetting.GetConfigValue("LegAge"))

            'Income
            f.dpIncomeStartDate.MaxLastDayOfMonth = 28

            f.dpIncomeStartDate.MinDate = GetEmpireMinDate(f.dpPurchaseDate.Value)

            f.dpIncomeStartDate.MaxDate = (Year(f.dpPurchaseDate.Value) + 1).ToString & "/12/28"
            f.dpIncomeStartDate.DefaultValue = minPurpose
            f.dpIncomeStartDate.Value = minPurpose

        End If
    End Sub
    ''' <summary>
    ''' Clamps a day after the 28th to the 28th of the same month. Day 30 becomes the 28th, and days
    ''' 1 to 28 pass through unchanged.
    ''' </summary>
    Public Function GetNewCoopMinDate(ByVal dd As DateTime) As DateTime
        Dim temp As DateTime = dd
        Dim yyyy As String, mmmm As String
        If temp.Day > 28 Then
            yyyy = (Year(temp)).ToString
            mmmm = (Month(temp)).ToString
            temp = Convert.ToDateTime(yyyy & "/" & mmmm & "/28")
        End If
        Return temp
    End Function
    ''' <summary>
    ''' Moves a day after the 28th to the 1st of the next month. Day 29, 30 or 31 becomes the 1st,
    ''' and AddMonths carries the year forward in the last month. Days 1 to 28 pass through
    ''' unchanged.
    ''' </summary>
    Public Function GetEmpireMinDate(ByVal dd As DateTime) As DateTime
        Dim temp As DateTime = dd
        Dim yyyy As String, mmmm As String
        If temp.Day > 28 Then
            temp = temp.AddMonths(1)
            yyyy = (Year(temp)).ToString
            mmmm = (Month(temp)).ToString
            temp = Convert.ToDateTime(yyyy & "/" & mmmm & "/01")
        End If
        Return temp
    End Function
    ''' <summary>
    ''' Treats 0 as "no limit" so callers can pass 0 for an unset bound. (80, 0) gives 80, (0, 0)
    ''' gives 0, and (80, 75) gives 75.
    ''' </summary>
    Public Function MinWithoutZero(ByVal a As Double, ByVal b As Double) As Double
        If a = 0 And b = 0 Then Return 0
        If a = 0 Then Return b
        If b = 0 Then Return a
        Return Math.Min(a, b)

    End Function
    ''' <summary>
    ''' In joint mode this is the age the client is when the first of the two lives reaches 80.
    ''' Client 70 and spouse 76 give 10 and 4, so 74. A spouse exactly 80 gives 0, which is ignored,
    ''' so 70 + 10 = 80. Single mode always gives 100.
    ''' </summary>
    Public Function GetCalcAtAge() As Double
        Dim calcAge As Double
        If Me.IsJointTieredLWA Then
            Dim x1 As Integer = 80 - f.txtClAge.Age
            Dim x2 As Integer = 80 - f.txtSpAge.Age
            calcAge = f.txtClAge.Age + MinWithoutZero(x1, x2)
        Else
            calcAge = 100
        End If
        Return calcAge
    End Function
    ''' <summary>
    ''' Returns 0 when the field is disabled or blank. 0 is neutral for the Math.Max and
    ''' MinWithoutZero calls that consume it in LimitRule.
    ''' </summary>
    Public Function GetDepositEndAtAge() As Double
        If Not f.txtSubDepEndAge.Enabled Then Return 0
        If f.txtSubDepEndAge.Text = "" Then Return 0
        Return f.txtSubDepEndAge.Value
    End Function
    Public Function GetDepositEndAtYear() As Double
        If Not f.txtSubDepEndYear.Enabled Then Return 0
        If f.txtSubDepEndYear.Text = "" Then Return 0
        Return f.txtSubDepEndYear.Value
    End Function
    Public Function GetIncomeAtAge() As Double
        If Not f.txtIncAtAge.Enabled Then Return 0
        If f.txtIncAtAge.Text = "" Then Return 0
        Return f.txtIncAtAge.Value
    End Function

    ''' <summary>
    ''' A fixed 100, so MinWithoutZero(x, GetPayoutAtAge()) caps values at 100 and never drops a
    ''' bound.
    ''' </summary>
    Public Function GetPayoutAtAge() As Double
        Return 100
    End Function

    ''' <summary>
    ''' Turns both bounds on and then revalidates, so a value already outside the new range is
    ''' handled at once by the control.
    ''' </summary>
    Public Sub SetMinMax(ByVal a As TextBoxNumber, ByVal min As Double, ByVal max As Double)
        a.HasMax = True
        a.HasMin = True
        a.MinValue = min
        a.MaxValue = max
        a.ValidateMinMax2()
    End Sub
    ''' <summary>
    ''' Age-based bounds for a date picker. Callers with Integer arguments reach this overload, and
    ''' callers with Date arguments reach the next one.
    ''' </summary>
    Public Sub SetMinMax(ByVal dt As DatePicker, ByVal minAge As Integer, ByVal maxAge As Integer)
        dt.MinAge = minAge
        dt.MaxAge = maxAge
        dt.ValidateMinMaxAge()
    End Sub
    Public Sub SetMinMax(ByVal dt As DatePicker, ByVal minDate As Date, ByVal maxDate As Date)
        dt.MinDate = minDate
        dt.MaxDate = maxDate
        dt.ValidateMinMaxValue()
    End Sub
    Public Sub SetMinMax(ByVal dt As DatePicker2, ByVal minDate As Date, ByVal maxDate As Date)
        dt.MinDate = minDate
        dt.MaxDate = maxDate
        dt.ValidateMinMaxValue()
    End Sub

    ''' <summary>
    ''' Reloads every combo list from its base key with rules suspended, so selection changes made
    ''' by the reloads don't set off rule logic. The joint flag decides which accumulation product
    ''' list is loaded.
    ''' </summary>
    Public Sub FeedUpComboBoxes()
        Dim mytemp As Boolean
        mytemp = isRuleOn
        isRuleOn = False

        f.TitleEx1.RefreshItems(f.cboLWAType, "cboLWAType")
        f.TitleEx1.RefreshItems(f.cboClProv, "cboClProv")
        f.TitleEx1.RefreshItems(f.cboPortfolioAlloc, "cboPortfolioAlloc")

        f.TitleEx1.RefreshItems(f.cboSqnsOfReturns, "cboSqnsOfReturns")
        If Me.IsJointTieredLWA Then
            f.TitleEx1.RefreshItems(f.cboAccPrd, "cboAccPrd_JTLWA")
        Else
            f.TitleEx1.RefreshItems(f.cboAccPrd, "cboAccPrd")
        End If
        f.TitleEx1.RefreshItems(f.cboSubDepFreq, "cboSubDepFreq")
        f.TitleEx1.RefreshItems(f.cboDpstEndAt, "cboDpstEndAt")
        f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd")
        f.TitleEx1.RefreshItems(f.cboInitInc, "cboInitInc")
        f.TitleEx1.RefreshItems(f.cboPOFreq, "cboPOFreq")

        isRuleOn = mytemp

    End Sub
    ''' <summary>
    ''' Rebuilds control states from scratch. Everything outside panels is enabled, then each step
    ''' narrows it. AccuPayoutGuiRule re-enables everything inside the enabled panels, so the
    ''' accumulation and payout rules must run after it to disable their own fields again.
    ''' </summary>
    Public Sub ComboRule()
        If Not isRuleOn Then Exit Sub
        'intial value:
        EnableAllControlsExceptPanel(f)
        'Turn all thing on.

        Dim accuPayoutType As Integer = GetAccuPayoutType()
        ' The age mirrors next to the birth-date pickers are display only and are disabled again
        ' after the mass enable.
        f.txtClAge2.Disable()
        f.txtSpAge2.Disable()

        ' Sets panel states and income-start field visibility for the chosen mode.
        ' AccuPayoutGuiRule then sets the panels again from the accuPayoutType computed above.
        InitialPlanDepositRule()
        PlanDetailsPanelRule()
        AccuPayoutGuiRule(accuPayoutType)
        AccumulationPanelRule()
        PayOutPanelRule(accuPayoutType)
    End Sub
    ''' <summary>
    ''' Maps the mode to which of the two panels is enabled, then re-enables every control inside
    ''' the enabled panels.
    ''' </summary>
    Public Sub AccuPayoutGuiRule(ByVal accuPayoutType As Integer)
        Select Case accuPayoutType
            Case accuGuiEnumType.None
                f.pnlAccProduct.Enabled = False
                f.pnlPayout.Enabled = False
            Case accuGuiEnumType.Accumulation
                f.pnlAccProduct.Enabled = True
                f.pnlPayout.Enabled = False
            Case accuGuiEnumType.Payout
                f.pnlAccProduct.Enabled = False
                f.pnlPayout.Enabled = True
            Case accuGuiEnumType.AccumulationPayout
                f.pnlAccProduct.Enabled = True
                f.pnlPayout.Enabled = True
        End Select

        ResetPanels()
    End Sub
    ''' <summary>
    ''' Panel states by solve type: 10, 22 and 32 enable accumulation only, 40 payout only, 21, 31
    ''' and 50 both, and any other value neither.
    ''' </summary>
    Public Sub AccumPayGuiRule(ByVal solveType As Integer)
        Select Case solveType
            Case 10, 21, 22, 31, 32, 40, 50
                'enable pnlAccProduct and disable pnlPayout for the following options 
                Select Case solveType
                    Case 10, 22, 32
                        f.pnlAccProduct.Enabled = True
                        f.pnlPayout.Enabled = False
                    Case 40
                        f.pnlAccProduct.Enabled = False
                        f.pnlPayout.Enabled = True
                    Case Else
                        f.pnlAccProduct.Enabled = True
                        f.pnlPayout.Enabled = True
                End Select

            Case Else
                f.pnlAccProduct.Enabled = False
                f.pnlPayout.Enabled = False
        End Select

        ResetPanels()
    End Sub
    ''' <summary>
    ''' Recursively enables every child of each enabled panel, undoing earlier per-field disables.
    ''' Field rules must run after this.
    ''' </summary>
    Public Sub ResetPanels()
        If f.pnlAccProduct.Enabled Then EnableAllControls(f.pnlAccProduct)
        If f.pnlPayout.Enabled Then EnableAllControls(f.pnlPayout)
    End Sub
    ''' <summary>
    ''' Solve types 31 and 32 disable the lump-sum deposit button. Type 40 may show the projected
    ''' value button, and every other type hides it.
    ''' </summary>
    Public Sub CalulateTheFrame(ByVal solveType As Integer)
        Select Case solveType
            Case 31, 32
                f.btnLumpSumDpst.Enabled = False
            Case 40
                ' Not applies to the date comparison, so the button shows only when the purchase
                ' date differs from the form's today value and projected values are on.
                If Not f.dpPurchaseDate.Value = f.mytoday And f.isProjValue Then
                    f.btnProjValue.Visible = True
                Else
                    f.btnProjValue.Visible = False
                End If
            Case Else
                f.btnProjValue.Visible = False
        End Select
    End Sub
    Public Sub AccumulationPanel(ByVal solveType As Integer)

    End Sub
    ''' <summary>
    ''' Fills the required return rate from the returns data file and locks it.
    ''' </summary>
    Public Sub SetFixedAvgRate()
        Dim Temparray(110) As Double
        Dim tDuration As Integer

        ''''' get data from  MyDocuments\SOR.CSD file

        tDuration = 0
        ' Combo indexes 0 and 1 both give duration 0, and higher indexes shift down by one, so
        ' index 3 reads duration 2.
        If f.cboSqnsOfReturns.SelectedIndex > 0 Then
            tDuration = f.cboSqnsOfReturns.SelectedIndex - 1
        End If

        ' Element 1 of the array that ReadCSDFile fills becomes the required rate, and the box is
        ' disabled so the user can't override it.
        frmSOR.ReadCSDFile(tDuration, f.cboPortfolioAlloc.SelectedIndex, "SOR.CSD", Temparray, 100)
        f.txtAccReqRt.Value = Temparray(1)
        f.txtAccReqRt.Disable()

    End Sub


    ''' <summary>
    ''' Payout-only mode swaps the income start age and year fields for the income start date
    ''' picker. Accumulation-and-payout mode hides the picker and applies the accumulation panel
    ''' rules.
    ''' </summary>
    Public Sub InitialPlanDepositRule()
        ' Find out which one of the modes of GMWB the user has chosen.
        Select Case GetAccuPayoutType()
            Case accuGuiEnumType.None
                f.pnlAccProduct.Enabled = False
                f.pnlPayout.Enabled = False
                ' With no mode chosen, both panels are off and the solve choice is cleared.
                f.cboCalcWhat.SelectedIndex = -1
            Case accuGuiEnumType.Accumulation

            Case accuGuiEnumType.Payout

                f.lblIncmStartAge.Visible = False
                f.txtIncAtAge.Visible = False
                f.txtIncAtAge.Disable()


                f.lblIncmStartYear.Visible = False
                f.txtIncAtYear.Visible = False
                f.txtIncAtYear.Disable()


                f.lblIncomeStartDate.Visible = True
                f.dpIncomeStartDate.Visible = True
                f.dpIncomeStartDate.Enabled = True
                ' The shared help button takes the help text of whichever income start control is
                ' visible.
                f.btnIncmStartAgeHelp.F1HelpMessage = f.dpIncomeStartDate.F1HelpMessage
                f.pnlAccProduct.Enabled = False
                f.pnlPayout.Enabled = True
            Case accuGuiEnumType.AccumulationPayout
                f.lblIncomeStartDate.Visible = False
                f.dpIncomeStartDate.Visible = False
                f.dpIncomeStartDate.Enabled = False
                f.pnlAccProduct.Enabled = True
                ' AccumulationPanelRule returns at once unless its panel is enabled, so the panel
                ' is enabled first.
                AccumulationPanelRule()
                f.pnlPayout.Enabled = True
        End Select
    End Sub
    ''' <summary>
    ''' Loads the returns sequence list that fits the portfolio, then uses the chosen sequence to
    ''' show or hide the history controls, fix or free the rate, load the description list and set
    ''' iSORYear.
    ''' </summary>
    Public Sub PlanDetailsPanelRule()
        Dim mySelectedPortfolio As String = f.cboPortfolioAlloc.SelectedChoiceID
        Select Case mySelectedPortfolio
            Case "C_PA_100%Fixed"
                f.TitleEx1.RefreshItems(f.cboSqnsOfReturns, "cboSqnsOfReturns_100%_Fixed")
            Case "C_PA_80%Fixed"
                f.TitleEx1.RefreshItems(f.cboSqnsOfReturns, "cboSqnsOfReturns_80%_Fixed")
            Case "C_PA_60%Fixed"
                f.TitleEx1.RefreshItems(f.cboSqnsOfReturns, "cboSqnsOfReturns_60%_Fixed")
            Case "C_PA_50%Fixed"
                f.TitleEx1.RefreshItems(f.cboSqnsOfReturns, "cboSqnsOfReturns_50%_Fixed")
            Case "C_PA_40%Fixed"
                f.TitleEx1.RefreshItems(f.cboSqnsOfReturns, "cboSqnsOfReturns_40%_Fixed")
            Case "C_PA_20%Fixed"
                f.TitleEx1.RefreshItems(f.cboSqnsOfReturns, "cboSqnsOfReturns_20%_Fixed")
            Case Else
                f.TitleEx1.RefreshItems(f.cboSqnsOfReturns, "cboSqnsOfReturns")
        End Select

        ' Blank and fixed-rate sequences let the user type the rate and leave iSORYear as it was.
        ' Every other sequence locks the rate from the data file.
        Dim mySelectedSorIndex As String = f.cboSqnsOfReturns.SelectedChoiceID
        Select Case mySelectedSorIndex
            Case ""
                HideHistoryButton()
                f.txtAccReqRt.Enable()
            Case "C_SOR_FixedRate"
                HideHistoryButton()
                f.txtAccReqRt.Enable()
            Case "C_SOR_Historical"
                ShowHistoryButton()
                SetFixedAvgRate()
                Select Case f.cboPortfolioAlloc.SelectedChoiceID
                    Case "C_PA_60%Fixed"
                        f.TitleEx1.RefreshItems(f.cboSORDesc, "cboSORDesc_60%_Historical")
                        ' iSORYear is 20 only for these pairs: Historical with 60, 40 or 20
                        ' percent fixed, CdnBalanced with 50, and GblBalanced with 40. All other
                        ' pairs get 30.
                        f.iSORYear = 20
                    Case "C_PA_40%Fixed"
                        f.TitleEx1.RefreshItems(f.cboSORDesc, "cboSORDesc_40%_Historical")
                        f.iSORYear = 20
                    Case "C_PA_20%Fixed"
                        f.TitleEx1.RefreshItems(f.cboSORDesc, "cboSORDesc_20%_Historical")
                        f.iSORYear = 20
                    Case Else
                        f.TitleEx1.RefreshItems(f.cboSORDesc, "cboSORDesc")
                        f.iSORYear = 30
                End Select
            Case "C_SOR_CdnBalanced"
                ShowHistoryButton()
                SetFixedAvgRate()
                Select Case f.cboPortfolioAlloc.SelectedChoiceID
                    Case "C_PA_50%Fixed"
                        f.TitleEx1.RefreshItems(f.cboSORDesc, "cboSORDesc_50%_CdnBalanced")
                        f.iSORYear = 20
                    Case Else
                        f.TitleEx1.RefreshItems(f.cboSORDesc, "cboSORDesc")
                        f.iSORYear = 30
                End Select
            Case "C_SOR_GblBalanced"
                ShowHistoryButton()
                SetFixedAvgRate()
                Select Case f.cboPortfolioAlloc.SelectedChoiceID
                    Case "C_PA_40%Fixed"
                        f.TitleEx1.RefreshItems(f.cboSORDesc, "cboSORDesc_40%_GblBalanced")
                        f.iSORYear = 20
                    Case Else
                        f.TitleEx1.RefreshItems(f.cboSORDesc, "cboSORDesc")
                        f.iSORYear = 30
                End Select
            Case Else 'other cases
                ShowHistoryButton()
                SetFixedAvgRate()
                f.TitleEx1.RefreshItems(f.cboSORDesc, "cboSORDesc")
                f.iSORYear = 30
        End Select

        If f.cboSORDesc.Items.Count >= 0 Then
            ' Picks the first description. If its text is NONE in any case, it is replaced with
            ' the sequence and portfolio texts joined by a phrase in the current language.
            f.cboSORDesc.SelectedChoiceID = 0
            If f.cboSORDesc.Text.ToUpper = "NONE" Then
                If Language = LanguageTypes.French Then
                    f.cboSORDesc.Text = f.cboSqnsOfReturns.Text & " taux de rendement hypothétique " & f.cboPortfolioAlloc.Text
                Else
                    f.cboSORDesc.Text = f.cboSqnsOfReturns.Text & " hypothetical rate of return " & f.cboPortfolioAlloc.Text
                End If

            End If

        End If
    End Sub
    ''' <summary>
    ''' Runs only when the accumulation panel is enabled. In single mode it reloads the product list
    ''' from the client's age and province. It then shows the deposit end and income start fields in
    ''' age or year form, and clears later-deposit inputs when they are turned off.
    ''' </summary>
    Public Sub AccumulationPanelRule()
        If Not f.pnlAccProduct.Enabled Then Exit Sub
        'Rule for cboAccProduct
        If Not Me.IsJointTieredLWA Then
            'rule depends on client's age and Province
            If f.txtClAge.Age >= LegAge + 1 Then
                'According to business rule the value of this combo depends only on province value
                Select Case f.cboClProv.SelectedChoiceID
                    Case "C_Federal"
                        'Federal LRSP
                        f.TitleEx1.RefreshItems(f.cboAccPrd, "cboAccPrd_LRSP")
                    Case Else
                        f.TitleEx1.RefreshItems(f.cboAccPrd, "cboAccPrd_N")
                End Select
            Else
                ' A client at or past LegAge + 1 gets a list keyed only on Federal versus other.
                ' Younger clients get a list by province. Province IDs not listed here, including
                ' blank, keep the current list.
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
                        ' For a Federal plan the purchase-date company uses the LP list, while
                        ' other companies use the LRSP list.
                        If Company = "COOP" Then
                            f.TitleEx1.RefreshItems(f.cboAccPrd, "cboAccPrd_LP")
                        Else
                            f.TitleEx1.RefreshItems(f.cboAccPrd, "cboAccPrd_LRSP")
                        End If
                End Select
            End If
        End If

        ' Year mode shows the year forms of deposit end and income start. Age mode and any other
        ' value, including blank, show the age forms.
        Dim depositAtXX As String = f.cboDpstEndAt.SelectedChoiceID
        'depositAtAgeOrYear
        If depositAtXX = "C_Age" Then
            f.txtSubDepEndAge.Visible = True
            f.txtSubDepEndAge.Enable()
            f.txtSubDepEndYear.Visible = False
            f.txtSubDepEndYear.Disable()

            f.txtIncAtAge.Visible = True
            f.txtIncAtAge.Enable()
            f.lblIncmStartAge.Visible = True
            f.txtIncAtYear.Visible = False
            f.txtIncAtYear.Disable()
            f.lblIncmStartYear.Visible = False

            f.btnIncmStartAgeHelp.F1HelpMessage = f.txtIncAtAge.F1HelpMessage


        ElseIf depositAtXX = "C_Year" Then
            f.txtSubDepEndAge.Visible = False
            f.txtSubDepEndAge.Disable()
            f.txtSubDepEndYear.Visible = True
            f.txtSubDepEndYear.Enable()

            f.txtIncAtAge.Visible = False
            f.txtIncAtAge.Disable()
            f.lblIncmStartAge.Visible = False
            f.txtIncAtYear.Visible = True
            f.txtIncAtYear.Enable()
            f.lblIncmStartYear.Visible = True

            f.btnIncmStartAgeHelp.F1HelpMessage = f.txtIncAtYear.F1HelpMessage
        Else
            ' Same as age mode, so an unset choice still leaves one pair of fields usable.
            f.txtSubDepEndAge.Visible = True
            f.txtSubDepEndAge.Enable()
            f.txtSubDepEndYear.Visible = False

            f.txtSubDepEndYear.Disable()

            f.txtIncAtAge.Visible = True
            f.txtIncAtAge.Enable()
            f.lblIncmStartAge.Visible = True
            f.txtIncAtYear.Visible = False
            f.txtIncAtYear.Disable()
            f.lblIncmStartYear.Visible = False

            f.btnIncmStartAgeHelp.F1HelpMessage = f.txtIncAtAge.F1HelpMessage
        End If

        ' Turning later deposits off empties their amount, index rate and frequency, so stale
        ' values don't reach the calculation.
        If f.chkSbsqtDpsts.Checked Then
            f.pnlSbsqtDpsts.Enabled = True
        Else
            f.pnlSbsqtDpsts.Enabled = False
            f.txtSubDepAmt.Empty()
            f.txtSubDepIndRt.Empty()
            f.cboSubDepFreq.Empty()
        End If
    End Sub
    ''' <summary>
    ''' Reloads the payout product list from mode, accumulation product, province, age and company.
    ''' When the payout panel is on, it then sets the fund end age, spouse controls, withdrawal
    ''' method list and income amount fields from the selected payout product and method.
    ''' </summary>
    Public Sub PayOutPanelRule(ByVal accuPayoutType As Integer)
        ''Rule for cboWithdrwal: only add it to Province and Third Party rules ,collapse number of options available in the option

        Dim LRIFProv As LRIFProvinceType
        ' Only Newfoundland, Saskatchewan and PEI get their own group here. PayOutPanel groups
        ' provinces differently.
        Select Case f.cboClProv.SelectedChoiceID
            Case "C_Newfoundland"
                LRIFProv = LRIFProvinceType.LRIF_Province
            Case "C_Sakatchewan"
                LRIFProv = LRIFProvinceType.PRIF_Province
            Case "C_PEI"
                LRIFProv = LRIFProvinceType.PEI_Province
            Case Else
                LRIFProv = LRIFProvinceType.NonLRIF_Province
        End Select


        Dim accuType As Integer = GetAccuPayoutType()
        Dim payoutMinAge As Integer = GetPayoutMinAge()
        'Minimum age of LIF depends on province, whereas this for RRIF depends on leglal age puls withdrwal amount 
        Select Case accuType
            ' In accumulation-and-payout mode the payout list follows the accumulation product,
            ' and the income start date picker is off because income starts by age or year.
            Case accuGuiEnumType.AccumulationPayout
                Select Case f.cboAccPrd.SelectedChoiceID
                    Case "C_RRSP"
                        f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_R")
                    Case "C_Non-RRSP"
                        f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_N")
                    Case "C_LIRA", "C_LRIF", "C_LRSP"
                        Select Case LRIFProv
                            Case LRIFProvinceType.LRIF_Province
                                If f.cboClProv.SelectedChoiceID = "C_Manitoba" Then
                                    f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_MB")
                                Else
                                    f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_LLR")
                                End If
                                ' If the reload leaves nothing selected, the first item is chosen
                                ' so the later product-based rules have a value.
                                If f.cboPOPrd.SelectedIndex = -1 Then f.cboPOPrd.SelectedIndex = 0

                            Case LRIFProvinceType.PRIF_Province
                                f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_L_SK")
                            Case LRIFProvinceType.PEI_Province
                                f.cboPOPrd.DisableAndEmpty()
                            Case Else
                                f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_L")

                        End Select

                    Case "" 'for case blank
                        Select Case LRIFProv
                            Case LRIFProvinceType.NonLRIF_Province
                                If f.cboClProv.SelectedChoiceID = "C_Manitoba" Then
                                    f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_MB_EMPTY")
                                End If
                        End Select
                End Select
                f.dpIncomeStartDate.Enabled = False

            Case accuGuiEnumType.Payout
                ' When the accumulation product box is disabled, a client under the province
                ' payout minimum age gets the non-registered list. Otherwise the list follows
                ' province group, age 80 and company.
                If Not f.cboAccPrd.Enabled Then
                    If f.txtClAge.Age < payoutMinAge Then
                        f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_N")
                    ElseIf (f.txtClAge.Age >= payoutMinAge) Then
                        Select Case LRIFProv
                            Case LRIFProvinceType.LRIF_Province
                                If f.txtClAge.Age >= 80 Then
                                    Select Case f.cboClProv.SelectedChoiceID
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
                                f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_NRL_SK")
                            Case LRIFProvinceType.PEI_Province
                                f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_NRL_PEI")
                            Case Else
                                If f.cboClProv.SelectedChoiceID = "C_Manitoba" Then
                                    f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_MB_EMPTY")
                                Else
                                    If Company = "COOP" Then
                                        If f.cboClProv.SelectedChoiceID = "C_Federal" Then
                                            If Not f.cboAccPrd.Enabled Then
                                                f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_FII")
                                            Else f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_L")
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
                    If LRIFProv = LRIFProvinceType.LRIF_Province Then
                        If f.txtClAge.Age >= 80 Then
                            Select Case f.cboClProv.SelectedChoiceID
                                Case "C_Manitoba", "C_NewBrunswick", "C_BritishColumbia", "C_Quebec", "C_NovaScotia"
                                    f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd")
                                Case Else
                                    f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_NRLR")
                            End Select
                        Else
                            f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd")
                        End If
                    ElseIf LRIFProv = LRIFProvinceType.PRIF_Province Then
                        f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_NRL_SK")
                    ElseIf f.cboClProv.SelectedChoiceID = "C_PEI" Then
                        f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_NRL_PEI")
                    ElseIf f.cboClProv.SelectedChoiceID = "C_Federal" Then
                        If Company = "COOP" Then
                            If f.txtClAge.Age < payoutMinAge Then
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
                ' Payout-only income starts on a date, so the age and year fields are disabled and
                ' the date picker is enabled.
                f.txtIncAtAge.Enabled = False
                f.txtIncAtYear.Enabled = False
                f.dpIncomeStartDate.Enabled = True
            ' With no mode chosen, the spouse controls are hidden.
            Case Else
                SpousalInfoRule(False)
        End Select


        ''Rule on cboWithdrawAt: only add it to Province and Third Party rules

        If f.pnlPayout.Enabled Then
            ' txtIncAtAgeForCalc is 0 when income starts on a date, and the income start age
            ' otherwise.
            If f.dpIncomeStartDate.Visible Then
                f.txtIncAtAgeForCalc.Value = 0
                'income start date is used for withdraw at age
            Else
                f.txtIncAtAgeForCalc.Value = f.txtIncAtAge.Value
                'income start age is used for withdraw at age
            End If

            ' Fund end age is 100 for most products. For some province and product pairs the
            ' purchase-date company uses 99 instead, and provinces outside the listed ones get 80
            ' for LIF and LRIF. Registered income products allow the spouse-birth-date option,
            ' while SWP and others hide it.
            Select Case f.cboPOPrd.SelectedChoiceID
                Case "C_LIF"
                    Select Case f.cboClProv.SelectedChoiceID
                        Case "C_Manitoba", "C_Quebec", "C_NovaScotia"
                            f.txtEndFdAtAge.Value = 100
                            SpousalDOBRule(True)
                        Case "C_BritishColumbia", "C_NewBrunswick", "C_NWT", "C_Nunavut", "C_Yukon", "C_Federal", "C_Alberta", "C_Ontario"
                            If Company = "COOP" Then
                                f.txtEndFdAtAge.Value = 99
                            ElseIf Company = "EMPIRE" Then
                                f.txtEndFdAtAge.Value = 100
                            Else
                                f.txtEndFdAtAge.Value = 100
                            End If
                            SpousalDOBRule(True)
                        Case Else
                            f.txtEndFdAtAge.Value = 80
                            SpousalDOBRule(True)
                    End Select
                Case "C_LRIF"
                    Select Case f.cboClProv.SelectedChoiceID
                        Case "C_Alberta", "C_Manitoba", "C_Newfoundland", "C_Ontario"
                            If Company = "COOP" Then
                                f.txtEndFdAtAge.Value = 99
                            ElseIf Company = "EMPIRE" Then
                                f.txtEndFdAtAge.Value = 100
                            Else
                                f.txtEndFdAtAge.Value = 100
                            End If
                            SpousalDOBRule(True)
                        Case Else
                            f.txtEndFdAtAge.Value = 80
                            SpousalDOBRule(True)
                    End Select
                Case "C_RRIF", "C_PRIF"

                    f.txtEndFdAtAge.Value = 100
                    If Company = "COOP" Then
                        f.txtEndFdAtAge.Value = 99
                    End If
                    SpousalDOBRule(True)
                Case "C_SWP"
                    f.txtEndFdAtAge.Value = 100
                    If Company = "COOP" Then
                        f.txtEndFdAtAge.Value = 99
                    End If
                    SpousalDOBRule(False)
                Case Else
                    SpousalDOBRule(False)
            End Select

            ' The same mapping as RefreshWithdrawalMethod, repeated here so the method list
            ' follows the product chosen above.
            Select Case f.cboPOPrd.SelectedChoiceID
                Case "C_RRIF", "C_PRIF"
                    f.TitleEx1.RefreshItems(f.cboInitInc, "cboInitInc_LNS")
                    SpousalInfoRule(True)
                Case "C_LIF", "C_LRIF" 'income at
                    f.TitleEx1.RefreshItems(f.cboInitInc, "cboInitInc_LNXS")
                    SpousalInfoRule(True)
                Case "C_SWP"
                    f.TitleEx1.RefreshItems(f.cboInitInc, "cboInitInc_LS")
                    SpousalInfoRule(False)
            End Select

            ' Maximum, MAP and lifetime amount choices zero and lock the amount and index rate,
            ' because the calculation sets them. Only Specify lets the user enter both. The
            ' lump-sum payout button is off only for Maximum.
            Select Case f.cboInitInc.SelectedChoiceID
                Case "C_MAP"
                    f.txtIncIndRt.Value = 0
                    f.txtIncIndRt.DisableAndEmpty()
                    f.txtIncAmt.Value = 0
                    f.txtIncAmt.DisableAndEmpty()
                    f.btnLumpSumPayout.Enabled = True
                Case "C_Maximum"
                    f.txtIncIndRt.Value = 0
                    f.txtIncIndRt.DisableAndEmpty()
                    f.txtIncAmt.Value = 0
                    f.txtIncAmt.DisableAndEmpty()
                    f.btnLumpSumPayout.Enabled = False
                Case "C_Specify"
                    f.txtIncAmt.Enable()
                    f.txtIncIndRt.Enable()
                    f.btnLumpSumPayout.Enabled = True
                Case "C_WM_LifeTimeAmt"
                    f.txtIncIndRt.Value = 0
                    f.txtIncIndRt.DisableAndEmpty()
                    f.txtIncAmt.Value = 0
                    f.txtIncAmt.DisableAndEmpty()
                    f.btnLumpSumPayout.Enabled = True
            End Select

            ' The spouse group follows the checkbox, which SpousalDOBRule may have just cleared.
            If f.chkSpDOB.Checked = True Then
                f.grpSpousalInfo.Visible = True
                f.txtSpAge.Enabled = True
            Else
                f.grpSpousalInfo.Visible = False
                f.txtSpAge.Enabled = False
            End If

        End If
    End Sub
    ''' <summary>
    ''' Solve-type version of the payout rules. It reloads the payout product list, fills the payout
    ''' frequency list by solve type, sets amount fields from that choice, sets the spouse option,
    ''' shows the income start date or age, and shows the special provisions button.
    ''' </summary>
    Public Sub PayOutPanel(ByVal solveType As Integer)
        ''Rule for cboWithdrwal: only add it to Province and Third Party rules ,collapse number of options available in the option
        If f.pnlPayout.Enabled Then
            Dim payoutMinAge As Integer = GetPayoutMinAge()
            Dim LRIFProv As LRIFProvinceType
            ' Newfoundland, Manitoba and Ontario share the LRIF group here, and Saskatchewan has
            ' its own group.
            Select Case f.cboClProv.SelectedChoiceID
                Case "C_Newfoundland", "C_Manitoba", "C_Ontario"
                    LRIFProv = LRIFProvinceType.LRIF_Province
                Case "C_Sakatchewan"
                    LRIFProv = LRIFProvinceType.PRIF_Province
                Case Else
                    LRIFProv = LRIFProvinceType.NonLRIF_Province
            End Select
            Select Case f.cboAccPrd.SelectedChoiceID
                Case "C_RRSP", "C_GroupRRSP"
                    ' Every path through this nesting loads the registered list except one:
                    ' purchase-date company, Federal, solve type 31, a client under the payout
                    ' minimum age, and an income start age whose text is "0". That path gets the
                    ' non-registered list.
                    If (Company = "COOP") Then
                        If f.cboClProv.SelectedChoiceID = "C_Federal" Then
                            If solveType = 31 Then
                                If f.txtClAge.Age < payoutMinAge And f.txtIncAtAge.Text = "0" Then
                                    f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_N")
                                ElseIf f.txtClAge.Age < payoutMinAge AndAlso f.txtIncAtAge.Text <> "" AndAlso (f.txtIncAtAge.Text) >= payoutMinAge Then
                                    f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_R")
                                Else f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_R")
                                End If
                            Else f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_R")
                            End If
                        Else f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_R")
                        End If
                    Else f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_R")
                    End If
                Case "C_Non-RRSP"
                    f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_N")
                Case "C_RPP_LIRA", "C_LIRA", "C_LRIF", "C_LRSP"
                    Select Case LRIFProv
                        Case LRIFProvinceType.LRIF_Province
                            If f.cboClProv.SelectedChoiceID = "C_Manitoba" Then  'MB
                                f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_MB")
                            Else
                                f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_LLR")
                            End If
                        Case LRIFProvinceType.PRIF_Province
                            f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_L_SK")
                        Case Else

                            If f.cboClProv.SelectedChoiceID = "C_PEI" Then
                                f.cboPOPrd.DisableAndEmpty()
                            Else

                                If Company = "COOP" Then
                                    If f.cboClProv.SelectedChoiceID = "C_Federal" Then
                                        If solveType = 31 Then
                                            If f.txtClAge.Age < payoutMinAge And f.txtIncAtAge.Text = "0" Then
                                                f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_N")
                                            ElseIf f.txtClAge.Age < payoutMinAge AndAlso f.txtIncAtAge.Text <> "" AndAlso f.txtIncAtAge.Text >= payoutMinAge Then
                                                f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_L")
                                            Else f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_L")
                                            End If
                                        Else f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_L")
                                        End If
                                    Else
                                        f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_L")

                                    End If
                                Else
                                    f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_L")

                                End If

                            End If
                    End Select
                Case "" ' no product, therefore, withdraw use the initial deposit only
                    If Not f.cboAccPrd.Enabled Then
                        If f.txtClAge.Age < payoutMinAge Then
                            f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_N")
                        ElseIf f.txtClAge.Age >= payoutMinAge Then
                            If LRIFProv = LRIFProvinceType.LRIF_Province Then
                                If f.txtClAge.Age >= 80 Then
                                    Select Case f.cboClProv.SelectedChoiceID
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
                            ElseIf LRIFProv = LRIFProvinceType.PRIF_Province Then
                                f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_NRL_SK")
                            ElseIf f.cboClProv.SelectedChoiceID = "C_PEI" Then
                                f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_NRL_PEI")
                            ElseIf Company = "COOP" Then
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
                    Else
                        If LRIFProv = LRIFProvinceType.LRIF_Province Then
                            If f.txtClAge.Age >= 80 Then
                                Select Case f.cboClProv.SelectedChoiceID
                                    Case "C_Manitoba", "C_NewBrunswick", "C_BritishColumbia", "C_Quebec", "C_NovaScotia"
                                        f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd")
                                    Case Else
                                        f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_NRLR")
                                End Select
                            Else
                                f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd")
                            End If
                        ElseIf LRIFProv = LRIFProvinceType.PRIF_Province Then
                            f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_NRL_SK")
                        ElseIf f.cboClProv.SelectedChoiceID = "C_PEI" Then
                            f.TitleEx1.RefreshItems(f.cboPOPrd, "cboPOPrd_NRL_PEI")
                        ElseIf f.cboClProv.SelectedChoiceID = "C_Federal" Then
                            If Company = "COOP" Then
                                If f.txtClAge.Age < payoutMinAge Then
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
            ' Re-enabled on every run so that only solve type 40 leaves it disabled.
            f.txtIncAtAge.Enable()
            ' Solve types 40 and 50 fill the payout frequency box with a list chosen by payout
            ' product. Products outside these cases keep the current list. Every other solve type
            ' gets the fixed list.
            Select Case solveType
                Case 40
                    f.txtIncAtAge.Disable()
                    f.cboPOFreq.Enabled = True
                    f.txtIncAmt.Enable()
                    Select Case f.cboPOPrd.SelectedChoiceID
                        Case "C_RRIF", "C_PRIF"
                            f.TitleEx1.RefreshItems(f.cboPOFreq, "cboInitInc_CN")
                        Case "C_LRIF", "C_LIF"
                            f.TitleEx1.RefreshItems(f.cboPOFreq, "cboInitInc")
                        Case "C_SWP"
                            f.TitleEx1.RefreshItems(f.cboPOFreq, "cboInitInc_C")
                    End Select
                Case 50
                    f.cboPOFreq.Enabled = True
                    f.txtIncAmt.Enable()
                    Select Case f.cboPOPrd.SelectedChoiceID
                        Case "C_RRIF", "C_PRIF"
                            f.TitleEx1.RefreshItems(f.cboPOFreq, "cboInitInc_CN")
                        Case "C_LRIF", "C_LIF"
                            f.TitleEx1.RefreshItems(f.cboPOFreq, "cboInitInc")
                        Case "C_SWP"
                            f.TitleEx1.RefreshItems(f.cboPOFreq, "cboInitInc_C")
                    End Select
                Case Else
                    f.cboPOFreq.Enabled = True
                    f.txtIncAmt.Enable()
                    f.TitleEx1.RefreshItems(f.cboPOFreq, "cboInitInc_S")
            End Select

            ' Reads method choice IDs from the frequency box. Maximum locks the amount and shows a
            ' symbol in the index rate and disables lump-sum deposits. Specify unlocks both and
            ' enables lump-sum deposits. Calculate locks only the amount.
            Select Case f.cboPOFreq.SelectedChoiceID
                Case "C_MAP"
                    f.txtIncIndRt.DisableAndEmpty()
                    f.txtIncAmt.DisableAndEmpty()
                Case "C_Maximum"
                    f.txtIncAmt.DisableAndEmpty()
                    f.txtIncIndRt.DisableWithSymbol()
                    f.btnLumpSumDpst.Enabled = False
                Case "C_Specify"
                    f.txtIncAmt.Enable()
                    f.txtIncIndRt.Enable()
                    f.btnLumpSumDpst.Enabled = True
                Case "C_Calculate"
                    f.txtIncAmt.DisableWithSymbol()
            End Select

            ' Every LIF, LRIF, RRIF and PRIF case passes True whatever the province. SWP and any
            ' other product pass False.
            Select Case f.cboPOPrd.SelectedChoiceID
                Case "C_LIF"
                    Select Case f.cboClProv.SelectedChoiceID
                        Case "C_Manitoba", "C_Quebec", "C_NovaScotia"
                            SpousalDOBRule(True)
                        Case "C_BritishColumbia", "C_NewBrunswick", "C_NWT", "C_Nunavut", "C_Yukon", "C_Federal", "C_Alberta", "C_Ontario"
                            SpousalDOBRule(True)
                        Case Else
                            SpousalDOBRule(True)
                    End Select
                Case "C_LRIF"
                    Select Case f.cboClProv.SelectedChoiceID
                        Case "C_Alberta", "C_Manitoba", "C_Newfoundland", "C_Ontario"
                            SpousalDOBRule(True)
                        Case "C_Alberta"
                            SpousalDOBRule(True)
                        Case Else
                            SpousalDOBRule(True)
                    End Select
                Case "C_RRIF", "C_PRIF"
                    SpousalDOBRule(True)
                Case "C_SWP"
                    SpousalDOBRule(False)
                Case Else
                    SpousalDOBRule(False)
            End Select
        End If

        ' When the form allows an income start date, solve type 40 uses the date picker and every
        ' other solve type uses the income start age.
        If f.ShowIncomeStartDate Then
            Select Case solveType
                Case 40
                    f.lblIncmStartAge.Visible = False
                    f.txtIncAtAge.Visible = False
                    f.lblIncomeStartDate.Visible = True
                    f.dpIncomeStartDate.Visible = True
                    f.dpIncomeStartDate.Enabled = True
                    ' For the purchase-date company, income can't start before the purchase date.
                    ' An earlier income start is raised to it, and the picker's minimum and
                    ' default move with it.
                    If Company = "COOP" Then
                        If f.dpPurchaseDate.Value > f.dpIncomeStartDate.Value Then
                            f.dpIncomeStartDate.MinDate = f.dpPurchaseDate.Value
                            f.dpIncomeStartDate.DefaultValue = f.dpPurchaseDate.Value
                            f.dpIncomeStartDate.Value = f.dpPurchaseDate.Value
                        End If
                    End If
                Case Else
                    f.lblIncmStartAge.Visible = True
                    f.txtIncAtAge.Visible = True
                    f.lblIncomeStartDate.Visible = False
                    f.dpIncomeStartDate.Visible = False
                    f.dpIncomeStartDate.Enabled = False
            End Select
        End If

        ' The special provisions button appears only for a LIF in Ontario, Alberta, Manitoba or
        ' New Brunswick, with the payout panel enabled and the form's special provision flag set.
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
    ''' For the purchase-date company, every province with minimum 21 in GetPayoutMinAge drops to
    ''' 20, and Ontario and PEI drop from 55 to 20. Other companies get exactly the GetPayoutMinAge
    ''' table. Unlisted province IDs, including blank, give 55.
    ''' </summary>
    Public Function GetPayoutNewMinAge_COOP() As Integer
        Dim MinAge As Integer = 55
        If Me.Company = "COOP" Then
            Select Case f.cboClProv.SelectedChoiceID
                Case "C_Alberta"
                    MinAge = 50
                Case "C_BritishColumbia"
                    MinAge = 55
                Case "C_Federal"
                    MinAge = 20
                Case "C_Manitoba"
                    MinAge = 20
                Case "C_NewBrunswick"
                    MinAge = 20
                Case "C_Newfoundland"
                    MinAge = 55
                Case "C_NovaScotia"
                    MinAge = 55
                Case "C_Nunavut"
                    MinAge = 20
                Case "C_NWT"
                    MinAge = 20
                Case "C_Ontario"
                    MinAge = 20
                Case "C_PEI"
                    MinAge = 20
                Case "C_Quebec"
                    MinAge = 20
                Case "C_Sakatchewan"
                    MinAge = 55
                Case "C_Yukon"
                    MinAge = 20
            End Select
            Return MinAge
        Else
            Select Case f.cboClProv.SelectedChoiceID
                Case "C_Alberta"
                    MinAge = 50
                Case "C_BritishColumbia"
                    MinAge = 55
                Case "C_Federal"
                    MinAge = 21
                Case "C_Manitoba"
                    MinAge = 21
                Case "C_NewBrunswick"
                    MinAge = 21
                Case "C_Newfoundland"
                    MinAge = 55
                Case "C_NovaScotia"
                    MinAge = 55
                Case "C_Nunavut"
                    MinAge = 21
                Case "C_NWT"
                    MinAge = 21
                Case "C_Ontario"
                    MinAge = 55
                Case "C_PEI"
                    MinAge = 55
                Case "C_Quebec"
                    MinAge = 21
                Case "C_Sakatchewan"
                    MinAge = 55
                Case "C_Yukon"
                    MinAge = 21
            End Select
            Return MinAge
        End If

    End Function
    ''' <summary>
    ''' Minimum payout age by province: 50 for Alberta, 21 for Federal, Manitoba, New Brunswick,
    ''' Nunavut, NWT, Quebec and Yukon, and 55 for the rest. Unlisted IDs, including blank, give 55.
    ''' </summary>
    Public Function GetPayoutMinAge() As Integer
        Dim MinAge As Integer = 55
        Select Case f.cboClProv.SelectedChoiceID
            Case "C_Alberta"
                MinAge = 50
            Case "C_BritishColumbia"
                MinAge = 55
            Case "C_Federal"
                MinAge = 21
            Case "C_Manitoba"
                MinAge = 21
            Case "C_NewBrunswick"
                MinAge = 21
            Case "C_Newfoundland"
                MinAge = 55
            Case "C_NovaScotia"
                MinAge = 55
            Case "C_Nunavut"
                MinAge = 21
            Case "C_NWT"
                MinAge = 21
            Case "C_Ontario"
                MinAge = 55
            Case "C_PEI"
                MinAge = 55
            Case "C_Quebec"
                MinAge = 21
            Case "C_Sakatchewan"
                MinAge = 55
            Case "C_Yukon"
                MinAge = 21
        End Select
        Return MinAge
    End Function
    ''' <summary>
    ''' Returns the same ages as GetPayoutMinAge for every province. The values are ages, not years.
    ''' </summary>
    Public Function GetPayoutMinYear() As Integer
        Dim MinAge As Integer = 55
        Select Case f.cboClProv.SelectedChoiceID
            Case "C_Alberta"
                MinAge = 50
            Case "C_BritishColumbia"
                MinAge = 55
            Case "C_Federal"
                MinAge = 21
            Case "C_Manitoba"
                MinAge = 21
            Case "C_NewBrunswick"
                MinAge = 21
            Case "C_Newfoundland"
                MinAge = 55
            Case "C_NovaScotia"
                MinAge = 55
            Case "C_Nunavut"
                MinAge = 21
            Case "C_NWT"
                MinAge = 21
            Case "C_Ontario"
                MinAge = 55
            Case "C_PEI"
                MinAge = 55
            Case "C_Quebec"
                MinAge = 21
            Case "C_Sakatchewan"
                MinAge = 55
            Case "C_Yukon"
                MinAge = 21
        End Select
        Return MinAge
    End Function
    ''' <summary>
    ''' The payout-only radio takes priority. With neither radio checked the mode is None, and no
    ''' other mode value comes from here.
    ''' </summary>
    Public Function GetAccuPayoutType() As Integer
        If f.rdoPayoutOnly.Checked Then
            Return accuGuiEnumType.Payout
        ElseIf f.rdoAccumPayout.Checked Then
            Return accuGuiEnumType.AccumulationPayout
        Else
            Return accuGuiEnumType.None
        End If
    End Function

    Public Function GetSolveType() As Integer

    End Function

    ''' <summary>
    ''' Clears the temporary chart copies so a new random name can't clash with an old file.
    ''' Directory.GetFiles throws if TempFolder is missing or unset.
    ''' </summary>
    Public Sub DeleteIIG()
        'Here we delete all *.iig files in the tempFolder

        Dim allIIGs As String() = Directory.GetFiles(TempFolder, "*.iig")
        ' Each deletion is tried on its own, so a locked file is skipped with a debug note and the
        ' loop goes on. File.Exists covers files removed after the listing.
        For Each myFile As String In allIIGs
            Try
                If System.IO.File.Exists(myFile) Then System.IO.File.Delete(myFile)
            Catch ex As Exception
                Debug.WriteLine("DeleteIIG")
                'failed to delete.
            End Try

        Next

    End Sub
    ''' <summary>
    ''' Always regenerates the chart, copies it to a randomly named iig file, and shows that copy.
    ''' Unlike ShowMyImage, it doesn't check whether results changed.
    ''' </summary>
    Public Sub ShowLargeImage(ByVal chartName As String, ByVal PictureBox1 As PictureBox)
        Dim iigFile, picTag As String
        Dim tempPic As Bitmap
        Dim rnd1 As Integer
        Dim newTempFile, srcFile As String
        ' French charts use the same name with _F before the extension.
        If Language = LanguageTypes.French Then
            chartName = chartName.Replace(".bmp", "_F.bmp")
        End If
        ' Each pass turns every double backslash into one. Two passes reduce runs of up to four,
        ' so a TempFolder ending in a backslash still gives a single separator.
        newTempFile = TempFolder & "\" & chartName
        newTempFile = Replace(newTempFile, "\\", "\")
        newTempFile = Replace(newTempFile, "\\", "\")

        ' Old iig files are removed first. Otherwise File.Copy to a new name that matches a
        ' leftover file would throw.
        DeleteIIG()
        If System.IO.File.Exists(newTempFile) Then f.DeleteFile(newTempFile)

        f.GetChart0(chartName)

        ' Seeds from the clock, then picks a number from 1 to 100000 because Rnd returns values in
        ' [0, 1).
        Randomize(GetNewSeed())
        rnd1 = Int(100000 * Rnd() + 1)
        iigFile = "iig" & rnd1.ToString & ".iig"
        srcFile = TempFolder & "\" & iigFile
        srcFile = Replace(srcFile, "\\", "\")
        srcFile = Replace(srcFile, "\\", "\")

        ' The old bitmap is disposed before its file is deleted. picTag keeps the old copy's path
        ' for deletion at the end.
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        PictureBox1.Image = Nothing
        picTag = PictureBox1.Tag

        If System.IO.File.Exists(newTempFile) Then
            System.IO.File.Copy(newTempFile, srcFile)
            ' The bitmap is built from an in-memory copy of the file's bytes, so no file handle
            ' stays open. The picture keeps showing after a later DeleteIIG removes this iig file.
            tempPic = New Bitmap(New IO.MemoryStream(IO.File.ReadAllBytes(srcFile)))
            PictureBox1.Image = tempPic
            PictureBox1.Tag = srcFile
        Else
            PictureBox1.Image = Nothing
            PictureBox1.Tag = ""
        End If

        ' Removes the copy the picture showed before this call. If the chart file was missing, the
        ' picture stays empty and its tag is an empty string.
        f.DeleteFile(picTag)

    End Sub

    ''' <summary>
    ''' Loads a chart straight from the stream that GetChart fills, without temporary files. The
    ''' stream is created just before the call.
    ''' </summary>
    Public Sub ShowImageFromMemStream(ByVal chartName As String, ByVal pictureBox1 As PictureBox)
        Dim chartbytes As MemoryStream
        Dim tempPic As Bitmap
        If Language = LanguageTypes.French Then
            chartName = chartName.Replace(".bmp", "_F.bmp")
        End If
        chartbytes = New MemoryStream
        f.GetChart(chartName, chartbytes)

        If chartbytes Is Nothing Then
            pictureBox1.Image = Nothing
        Else
            tempPic = New Bitmap(chartbytes)
            pictureBox1.Image = tempPic
        End If
    End Sub
    ''' <summary>
    ''' Like ShowLargeImage, but it regenerates the chart only when its file is missing or the
    ''' results changed since the last chart was made.
    ''' </summary>
    Public Sub ShowMyImage(ByVal chartName As String, ByVal pictureBox1 As PictureBox)
        Dim iigFile, picTag As String
        Dim tempPic As Bitmap
        Dim rnd1 As Integer
        Dim newTempFile, srcFile As String

        If Language = LanguageTypes.French Then
            chartName = chartName.Replace(".bmp", "_F.bmp")
        End If


        newTempFile = TempFolder & "\" & chartName
        newTempFile = Replace(newTempFile, "\\", "\")
        newTempFile = Replace(newTempFile, "\\", "\")

        'delete all iig files first
        DeleteIIG()

        Dim isGetChart0Needed As Boolean
        isGetChart0Needed = False
        ' Changed results delete all chart files and force regeneration. The flag is cleared once
        ' GetChart0 has run, so a second call for the other chart regenerates only if its own file
        ' is now missing.
        If System.IO.File.Exists(newTempFile) Then
            If f.isCalcResultUpdatedForChart Then
                ' the results changed, so the chart files are deleted and GetChart0() is called again.
                isGetChart0Needed = True
                f.DeleteChartFiles()  'pictureBox1 is supposed to refresh itself since its source file is not exist any more
            Else
                isGetChart0Needed = False
            End If
        Else
            isGetChart0Needed = True
        End If
        If isGetChart0Needed Then
            f.GetChart0(chartName)
            f.isCalcResultUpdatedForChart = False
        End If

        ' Picks a fresh random iig name in the same way as ShowLargeImage.
        Randomize(GetNewSeed())
        rnd1 = Int(100000 * Rnd() + 1)
        iigFile = "iig" & rnd1.ToString & ".iig"
        srcFile = TempFolder & "\" & iigFile
        srcFile = Replace(srcFile, "\\", "\")
        srcFile = Replace(srcFile, "\\", "\")

        If pictureBox1.Image IsNot Nothing Then pictureBox1.Image.Dispose()
        pictureBox1.Image = Nothing
        picTag = pictureBox1.Tag

        If System.IO.File.Exists(newTempFile) Then
            System.IO.File.Copy(newTempFile, srcFile)
            tempPic = New Bitmap(New IO.MemoryStream(IO.File.ReadAllBytes(srcFile)))
            pictureBox1.Image = tempPic
            pictureBox1.Tag = srcFile
        Else
            pictureBox1.Image = Nothing
            pictureBox1.Tag = ""
        End If

        f.DeleteFile(picTag)
    End Sub

    Public Function GetNewSeed() As Long
        'start of getting the seed 
        ' consists of HHMMSSmmm 
        ' used to obtain a random iigfile

        Dim MyDate As Date = Now()
        ' The hour is not padded, and milliseconds are padded to at least two digits. A time of
        ' 9:05:07.123 gives "90507123", which is 90507123.
        Dim Seed As String = MyDate.Hour.ToString & Format(MyDate.Minute, "00") & Format(MyDate.Second, "00") & Format(MyDate.Millisecond, "00")
        Return Convert.ToInt64(Seed)
    End Function
    ''' <summary>
    ''' Before drawing results, makes sure one display period and one display form are chosen,
    ''' defaulting to future values and table. Rules are suspended while the radios change.
    ''' </summary>
    Public Sub TabControlRule(ByVal CalcFlag As Boolean)
        If Not isRuleOn Then Exit Sub
        If Not CalcFlag Then Exit Sub
        Dim temp1 As Boolean
        temp1 = isRuleOn
        If Not Me.f.rdoDispFuture.Checked And Not Me.f.rdoDispToday.Checked Then
            isRuleOn = False
            f.rdoDispFuture.Checked = True
            isRuleOn = temp1
        End If
        If Not Me.f.rdoShowChart.Checked And Not Me.f.rdoShowTbl.Checked Then
            isRuleOn = False
            f.rdoShowTbl.Checked = True
            isRuleOn = temp1
        End If
        '----------------------------------------------------------------------------------
        TabControlRule_1(CalcFlag)


    End Sub
    ''' <summary>
    ''' Moves the two chart pictures or the grid onto the selected tab page, then loads the chart
    ''' files or grid data for that tab. Tab 0 is requested, tab 1 primary and tab 2 alternate.
    ''' Future or today decides which file names and scenario are used.
    ''' </summary>
    Public Sub TabControlRule_1(ByVal CalcFlag As Boolean)
        If Not isRuleOn Then Exit Sub
        If Not CalcFlag Then Exit Sub
        If f.rdoShowChart.Checked Then
            f.lblZmChartHelp.Visible = True
            f.SuspendLayout()

            ' The future-value chart sits at the top of the page and the withdrawal chart below
            ' it.
            f.pctChartDW.Visible = True
            f.pctChartDW.Location = New Point(4, 236)
            f.pctChartFV.Visible = True
            f.pctChartFV.Location = New Point(4, 4)

            f.ResumeLayout(True) 'Draws the actual chart
            ' All three pages are cleared before the controls are added to the selected page,
            ' because a control can belong to only one parent at a time.
            If f.rdoDispFuture.Checked Then
                Select Case f.TabControl1.SelectedIndex
                    Case 0
                        f.tpRequestedTabPage.Controls.Clear()
                        f.tpAlternateTabPage.Controls.Clear()
                        f.tpPrimaryTabPage.Controls.Clear()
                        f.tpRequestedTabPage.Controls.Add(f.pctChartFV)
                        f.tpRequestedTabPage.Controls.Add(f.pctChartDW)
                        sFVchartName = "s1fv.bmp"
                        sDWChartName = "s1wa.bmp"
                        ShowMyImage(sFVchartName, f.pctChartFV)
                        ShowMyImage(sDWChartName, f.pctChartDW)
                    Case 1
                        f.tpRequestedTabPage.Controls.Clear()
                        f.tpAlternateTabPage.Controls.Clear()
                        f.tpPrimaryTabPage.Controls.Clear()
                        f.tpPrimaryTabPage.Controls.Add(f.pctChartFV)
                        f.tpPrimaryTabPage.Controls.Add(f.pctChartDW)
                        sFVchartName = "s2fv.bmp"
                        sDWChartName = "s2wa.bmp"
                        ShowMyImage(sFVchartName, f.pctChartFV)
                        ShowMyImage(sDWChartName, f.pctChartDW)

                    ' In future mode the alternate tab gets the two pictures but no image is
                    ' loaded, so they keep whatever they showed before.
                    Case 2
                        f.tpRequestedTabPage.Controls.Clear()
                        f.tpAlternateTabPage.Controls.Clear()
                        f.tpPrimaryTabPage.Controls.Clear()
                        f.tpAlternateTabPage.Controls.Add(f.pctChartFV)
                        f.tpAlternateTabPage.Controls.Add(f.pctChartDW)
                End Select
            Else
                Select Case f.TabControl1.SelectedIndex
                    Case 0
                        f.tpRequestedTabPage.Controls.Clear()
                        f.tpAlternateTabPage.Controls.Clear()
                        f.tpPrimaryTabPage.Controls.Clear()
                        f.tpRequestedTabPage.Controls.Add(f.pctChartFV)
                        f.tpRequestedTabPage.Controls.Add(f.pctChartDW)
                        sFVchartName = "rtfv.bmp"
                        sDWChartName = "rtdw.bmp"
                        ShowMyImage(sFVchartName, f.pctChartFV)
                        ShowMyImage(sDWChartName, f.pctChartDW)
                    Case 1
                        f.tpRequestedTabPage.Controls.Clear()
                        f.tpAlternateTabPage.Controls.Clear()
                        f.tpPrimaryTabPage.Controls.Clear()
                        f.tpPrimaryTabPage.Controls.Add(f.pctChartFV)
                        f.tpPrimaryTabPage.Controls.Add(f.pctChartDW)
                        sFVchartName = "ptfv.bmp"
                        sDWChartName = "ptdw.bmp"
                        ShowMyImage(sFVchartName, f.pctChartFV)
                        ShowMyImage(sDWChartName, f.pctChartDW)

                    Case 2
                        f.tpRequestedTabPage.Controls.Clear()
                        f.tpAlternateTabPage.Controls.Clear()
                        f.tpPrimaryTabPage.Controls.Clear()
                        f.tpAlternateTabPage.Controls.Add(f.pctChartFV)
                        f.tpAlternateTabPage.Controls.Add(f.pctChartDW)
                        sFVchartName = "atfv.bmp"
                        sDWChartName = "atdw.bmp"
                        ShowMyImage(sFVchartName, f.pctChartFV)
                        ShowMyImage(sDWChartName, f.pctChartDW)
                End Select
            End If
            f.pctChartFV.Refresh()
            f.pctChartDW.Refresh()
            f.lblAgeFootNote.Visible = False


        ElseIf f.rdoShowTbl.Checked Then
            ''display data in grid
            f.lblZmChartHelp.Visible = False
            ' Table mode binds the shared grid to the scenario matching the selected tab and
            ' period, then applies the column styles.
            If f.rdoDispFuture.Checked Then
                Select Case f.TabControl1.SelectedIndex
                    Case 0
                        f.tpRequestedTabPage.Controls.Clear()
                        f.tpAlternateTabPage.Controls.Clear()
                        f.tpPrimaryTabPage.Controls.Clear()
                        f.tpRequestedTabPage.Controls.Add(f.dgvGMWB)
                        f.dgvGMWB.DataSource = f.GetDataGridDataSourceGMWB(frmInvIll.SenarioType.Requested_Future)
                        f.SetDataGridColumStyles()
                    Case 1
                        f.tpRequestedTabPage.Controls.Clear()
                        f.tpAlternateTabPage.Controls.Clear()
                        f.tpPrimaryTabPage.Controls.Clear()
                        f.tpPrimaryTabPage.Controls.Add(f.dgvGMWB)
                        f.dgvGMWB.DataSource = f.GetDataGridDataSourceGMWB(frmInvIll.SenarioType.Primary_Future)
                        f.SetDataGridColumStyles()
                    Case 2
                        f.tpRequestedTabPage.Controls.Clear()
                        f.tpAlternateTabPage.Controls.Clear()
                        f.tpPrimaryTabPage.Controls.Clear()
                        f.tpAlternateTabPage.Controls.Add(f.dgvGMWB)
                        f.dgvGMWB.DataSource = f.GetDataGridDataSourceGMWB(frmInvIll.SenarioType.Alternate_Future)
                        f.SetDataGridColumStyles()
                End Select
            Else
                Select Case f.TabControl1.SelectedIndex
                    Case 0
                        f.tpRequestedTabPage.Controls.Clear()
                        f.tpAlternateTabPage.Controls.Clear()
                        f.tpPrimaryTabPage.Controls.Clear()
                        f.tpRequestedTabPage.Controls.Add(f.dgvGMWB)
                        f.dgvGMWB.DataSource = f.GetDataGridDataSourceGMWB(frmInvIll.SenarioType.Requested_Today)
                    Case 1
                        f.tpRequestedTabPage.Controls.Clear()
                        f.tpAlternateTabPage.Controls.Clear()
                        f.tpPrimaryTabPage.Controls.Clear()
                        f.tpPrimaryTabPage.Controls.Add(f.dgvGMWB)
                        f.dgvGMWB.DataSource = f.GetDataGridDataSourceGMWB(frmInvIll.SenarioType.Primary_Today)
                    Case 2
                        f.tpRequestedTabPage.Controls.Clear()
                        f.tpAlternateTabPage.Controls.Clear()
                        f.tpPrimaryTabPage.Controls.Clear()
                        f.tpAlternateTabPage.Controls.Add(f.dgvGMWB)
                        f.dgvGMWB.DataSource = f.GetDataGridDataSourceGMWB(frmInvIll.SenarioType.Alternate_Today)
                End Select
                f.SetDataGridColumStyles()
            End If
            f.dgvGMWB.ResumeLayout() 'Layout Resumed so that the chart and grid can be displayed
            f.dgvGMWB.Refresh()   'Resfreshed to force the computer to redrawn the grid and chart

            f.lblAgeFootNote.Visible = True
            f.Refresh()
        End If
    End Sub


    ''' <summary>
    ''' Removes the picture from the page only if the page holds it.
    ''' </summary>
    Public Sub RemovePictureControl(ByVal myTabPage As TabPage, ByVal myPicture As PictureBox)
        If myTabPage.Controls.Contains(myPicture) Then
            myTabPage.Controls.Remove(myPicture)
        End If

    End Sub

    ''' <summary>
    ''' Like SetMinMax for the rate box, but HasMin and HasMax are left as they are.
    ''' </summary>
    Public Sub MTRRule()
        If Not isRuleOn Then Exit Sub
        f.txtClMTR.MinValue = 0
        f.txtClMTR.MaxValue = 100
        f.txtClMTR.ValidateMinMax2()
    End Sub
    ''' <summary>
    ''' The deposit span is the income start age minus the client's current age. If the income age
    ''' is off, the span runs to LegAge for registered products and to 90 for Non-RRSP. Any other
    ''' product leaves the end age at 0. A client of 50 with income at 65 gives 15.
    ''' </summary>
    Public Function GetMaxLengthOfDeposit() As Integer
        '' The length of deposit is a function of Account product
        Dim maxLenhtOfDeposit As Integer = 0
        Dim maxDepositAge As Integer = 0
        If f.txtIncAtAge.Enabled Then
            maxDepositAge = f.txtIncAtAge.Value
        Else 'use the AccuPaymentProd to determine the payout age
            Select Case f.cboAccPrd.SelectedChoiceID
                Case "C_RRSP", "C_GroupRRSP", "C_RPP_LIRA", "C_LIRA", "C_LRIF", "C_LRSP"
                    maxDepositAge = Me.LegAge
                Case "C_Non-RRSP"
                    maxDepositAge = 90
            End Select
        End If

        maxLenhtOfDeposit = maxDepositAge - f.txtClAge.Age
        Return maxLenhtOfDeposit
    End Function

    ''' <summary>
    ''' Years from the client's current age to 80. A client of 62 gives 18.
    ''' </summary>
    Public Function GetMaxLengthOfDepositGMWB() As Integer
        'Ensure the deposit end yr not exceed 80 yrs, 80-80+1==1.

        Dim maxLenhtOfDeposit As Integer = 0
        Dim maxDepositAge As Integer = 0
        maxDepositAge = 80 
        maxLenhtOfDeposit = maxDepositAge - f.txtClAge.Age
        Return maxLenhtOfDeposit
    End Function

    ''' <summary>
    ''' Returns the maximum payout age plus one: 81 for LIF, 101 for LRIF and RRIF, and 100 or 101
    ''' for SWP depending on company. Products not listed leave 0, so the result is 1.
    ''' </summary>
    Public Function GetMaxLengthOfPayout() As Integer  'max_LengthOfPayut 
        'Ensure the payout yr not exceed Max Payout Age+1 
        Dim maxLenhtOfPayout As Integer = 0
        Dim maxPayoutAge As Integer = 0
        Select Case f.cboPOPrd.SelectedChoiceID
            Case "C_LIF"
                maxPayoutAge = 80 
            Case "C_LRIF", "C_RRIF"
                maxPayoutAge = 100 
            Case "C_SWP" ' no dependency applied.
                If Company = "COOP" Then
                    maxPayoutAge = 99 
                Else
                    maxPayoutAge = 100
                End If
        End Select

        maxLenhtOfPayout = maxPayoutAge + 1
        Return maxLenhtOfPayout
    End Function
    ''' <summary> For CSD writing, the start value and the end value of SI, II and the SD arrays are  determined </summary>

    Public Sub GetStartEndValuesOfDeposit(ByRef hSV As Integer, ByRef startValue As Integer, ByRef endValue As Integer)
        ' The base year is the purchase year for the purchase-date company and the illustration
        ' year otherwise. The start year is the year after the base year.
        If Company = "COOP" Then
            hSV = Year(f.dpPurchaseDate.Value)
            startValue = Year(f.dpPurchaseDate.Value) + 1
        Else
            hSV = Year(f.IllustrationDate)
            startValue = Year(f.IllustrationDate) + 1
        End If

        If Company = "COOP" Then
            ' The end year is the calendar year of the deposit end age, plus one for other
            ' companies. A client born in year B with deposits ending at 70 gives B + 70 or B +
            ' 71.
            endValue = f.txtSubDepEndAge.Value + Year(f.txtClAge.Value)
        Else
            endValue = f.txtSubDepEndAge.Value + Year(f.txtClAge.Value) + 1
        End If


        ' A birth month later than the illustration month means the birthday hasn't passed yet, so
        ' the end year moves one year later.
        If Month(f.txtClAge.Value) > Month(f.IllustrationDate) Then
            endValue = endValue + 1
        End If
        ' The start year is capped at the end year. The end year itself never changes, because the
        ' larger of min(start, end) and end is end.
        startValue = Math.Min(startValue, endValue)
        endValue = Math.Max(startValue, endValue)
        Return
    End Sub

    ''' <summary>
    ''' Year range for the deposit table. The purchase-date company ends at the deposit end age.
    ''' Other companies end the year the younger life in joint mode reaches 80, or the year the
    ''' client turns 80 in single mode. For a mode other than payout or accumulation-and-payout, the
    ''' non-purchase-date branches leave all three values as passed in.
    ''' </summary>
    Public Sub GetStartEndValuesOfDepositGMWB(ByRef hSV As Integer, ByRef startValue As Integer, ByRef endValue As Integer)
        Dim accuPayoutType As Integer = GetAccuPayoutType()


        If Company = "COOP" Then
            hSV = Year(f.dpPurchaseDate.Value)
            startValue = Year(f.dpPurchaseDate.Value) + 1
            endValue = f.txtSubDepEndAge.Value + Year(f.txtClAge.Value)
        Else
            If IsJointTieredLWA Then

                Select Case accuPayoutType
                    Case accuGuiEnumType.Payout
                        'payout only project.
                        hSV = Year(f.dpIPDDpstStartDate.Value)
                        startValue = Year(f.dpIPDDpstStartDate.Value) + 1
                        endValue = GetDepositEndYear()
                    Case accuGuiEnumType.AccumulationPayout
                        'accumulation project.
                        hSV = Year(f.dpIPDDpstStartDate.Value)
                        startValue = Year(f.dpIPDDpstStartDate.Value) + 1
                        endValue = GetDepositEndYear()
                End Select

            Else

                Select Case accuPayoutType
                    Case accuGuiEnumType.Payout
                        'payout only project.
                        hSV = Year(f.dpIPDDpstStartDate.Value)
                        startValue = Year(f.dpIPDDpstStartDate.Value) + 1
                        endValue = 80 + Year(f.txtClAge.Value)
                    Case accuGuiEnumType.AccumulationPayout
                        'accumulation project.
                        hSV = Year(f.dpIPDDpstStartDate.Value)
                        startValue = Year(f.dpIPDDpstStartDate.Value) + 1
                        endValue = 80 + Year(f.txtClAge.Value)
                End Select
            End If

        End If

        startValue = Math.Min(startValue, endValue)
        endValue = Math.Max(startValue, endValue)
        Return
    End Sub
    ''' <summary>
    ''' The illustration year plus the years until the first of the two lives reaches 80. Client 60
    ''' and spouse 65 give the illustration year plus 15.
    ''' </summary>
    Private Function GetDepositEndYear() As Integer
        Dim x1 As Integer = 80 - f.txtClAge.Age
        Dim x2 As Integer = 80 - f.txtSpAge.Age
        Return Year(f.IllustrationDate) + MinWithoutZero(x1, x2)
    End Function
    ''' <summary>
    ''' Year range for the payout table, from the income start to the year the client turns 100. A
    ''' birth month later than the illustration month shifts both ends one year later.
    ''' </summary>
    Public Sub GetStartEndValuesOfPayout(ByRef hSV As Integer, ByRef startValue As Integer, ByRef endValue As Integer)
        If Company = "COOP" Then
            hSV = Year(f.dpPurchaseDate.Value)
        Else
            ' Counted from the policy issue year, year 1 of the calculation, as the deposit table is.
            hSV = Year(f.dpIPDDpstStartDate.Value)
        End If


        ' With the income start date shown, payout starts with the purchase year, or the year
        ' after the policy issue year. Otherwise it starts with the income start age.
        If f.dpIncomeStartDate.Visible Then
            If Company = "COOP" Then
                startValue = Year(f.dpPurchaseDate.Value)
            Else
                startValue = hSV + 1
            End If
        Else

            If Company = "COOP" Then
                ' Income starts in the calendar year of the income start age (one year later for
                ' other companies), but never before the year after the base year. A client born
                ' in year B with income at 65 starts in B + 66 for other companies.
                startValue = Year(f.txtClAge.Value) + f.txtIncAtAge.Value
                startValue = Math.Max(Year(f.IllustrationDate) + 1, startValue)
            Else
                startValue = Year(f.txtClAge.Value) + f.txtIncAtAge.Value + 1
                startValue = Math.Max(hSV + 1, startValue)
            End If
        End If


        ' Payouts run to the year the client turns 100.
        endValue = Year(f.txtClAge.Value) + 100

        ' The purchase-date company applies the birthday shift only when income starts by age.
        ' Other companies always apply it.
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

        startValue = Math.Min(startValue, endValue)
        endValue = Math.Max(startValue, endValue)
    End Sub

    ''' <summary>
    ''' Reset the first text box which has "???" Text Value
    ''' </summary>
    ''' <param name="myContainer">Pass me as Me variable</param>
    ''' <remarks></remarks>
    Private Sub ResetQuestionMark(ByVal myContainer As Control)
        Dim myControl As Control
        For Each myControl In myContainer.Controls

            If TypeOf myControl Is TextBox Then
                If myControl.Text = "???" Then
                    myControl.Text = ""
                    myControl.ForeColor = SystemColors.ControlText
                    ' Only the first direct child text box showing "???" is reset. Nested
                    ' containers aren't searched.
                    Exit For
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Recursively enables every control except panels and everything inside them, so panel states
    ''' stay for the mode rules to decide.
    ''' </summary>
    Public Sub EnableAllControlsExceptPanel(ByVal myContainer As Control)
        Dim myControl As Control
        For Each myControl In myContainer.Controls
            If Not TypeOf myControl Is Panel Then
                If myControl.Controls.Count > 0 Then
                    myControl.Enabled = True
                    EnableAllControlsExceptPanel(myControl)
                Else
                    myControl.Enabled = True
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Recursively enables every descendant, containers included.
    ''' </summary>
    Public Sub EnableAllControls(ByVal myContainer As Control)
        Dim myControl As Control
        For Each myControl In myContainer.Controls

            If myControl.Controls.Count > 0 Then
                myControl.Enabled = True
                EnableAllControls(myControl)
            Else
                myControl.Enabled = True
            End If
        Next
    End Sub
    ''' <summary>
    ''' Enables the whole tree, then resets each leaf control to its start state. Controls with
    ''' children are only recursed into, never reset themselves.
    ''' </summary>
    Public Sub InitAll(ByVal aControl As Control)
        'Turn ALL Things on!
        EnableAllControls(aControl)
        Dim c As Control
        For Each c In aControl.Controls
            If c.Controls.Count > 0 Then
                InitAll(c)
            Else
                InitOne(c)
            End If
        Next


    End Sub
    ''' <summary>
    ''' Date pickers and number boxes are reset with Init, so they can return to a default.
    ''' Checkboxes, radios, text boxes and combos are emptied, and table containers have their table
    ''' cleared. Other control types are left alone.
    ''' </summary>
    Private Sub InitOne(ByVal aControl As Control)
        If TypeOf aControl Is mitetix.Controls.CheckBox Then
            Dim c As mitetix.Controls.CheckBox = CType(aControl, mitetix.Controls.CheckBox)
            c.Empty()
        ElseIf TypeOf aControl Is mitetix.Controls.DatePicker Then
            Dim c As mitetix.Controls.DatePicker = CType(aControl, mitetix.Controls.DatePicker)
            c.Init()
        ElseIf TypeOf aControl Is mitetix.Controls.RadioButton Then

            Dim c As mitetix.Controls.RadioButton = CType(aControl, mitetix.Controls.RadioButton)
            c.Empty()
        ElseIf TypeOf aControl Is mitetix.Controls.TextBoxNumber Then
            Dim c As mitetix.Controls.TextBoxNumber = CType(aControl, mitetix.Controls.TextBoxNumber)
            c.Init()
        ElseIf TypeOf aControl Is mitetix.Controls.TextBoxString Then
            Dim c As mitetix.Controls.TextBoxString = CType(aControl, mitetix.Controls.TextBoxString)
            c.Empty()
        ElseIf TypeOf aControl Is mitetix.Controls.ComboBox Then
            Dim c As mitetix.Controls.ComboBox = CType(aControl, mitetix.Controls.ComboBox)
            c.Empty()
        ElseIf TypeOf aControl Is mitetix.Controls.ArrayContainerEx Then
            Dim c As mitetix.Controls.ArrayContainerEx = CType(aControl, mitetix.Controls.ArrayContainerEx)
            c.dt.Clear()
        End If
    End Sub
    ''' <summary>
    ''' Like InitAll but without enabling, and it empties rather than initialises.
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
    ''' Date pickers are not in this list, so EmptyAll leaves their values as they are.
    ''' </summary>
    Private Sub EmptyOne(ByVal aControl As Control)
        If TypeOf aControl Is mitetix.Controls.CheckBox Then
            Dim c As mitetix.Controls.CheckBox = CType(aControl, mitetix.Controls.CheckBox)
            c.Empty()
        ElseIf TypeOf aControl Is mitetix.Controls.RadioButton Then
            Dim c As mitetix.Controls.RadioButton = CType(aControl, mitetix.Controls.RadioButton)
            c.Empty()
        ElseIf TypeOf aControl Is mitetix.Controls.TextBoxNumber Then
            Dim c As mitetix.Controls.TextBoxNumber = CType(aControl, mitetix.Controls.TextBoxNumber)
            c.Empty()
        ElseIf TypeOf aControl Is mitetix.Controls.TextBoxString Then
            Dim c As mitetix.Controls.TextBoxString = CType(aControl, mitetix.Controls.TextBoxString)
            c.Empty()
        ElseIf TypeOf aControl Is mitetix.Controls.ComboBox Then
            Dim c As mitetix.Controls.ComboBox = CType(aControl, mitetix.Controls.ComboBox)
            c.Empty()
        ElseIf TypeOf aControl Is mitetix.Controls.ArrayContainerEx Then
            Dim c As mitetix.Controls.ArrayContainerEx = CType(aControl, mitetix.Controls.ArrayContainerEx)
            c.dt.Clear()

        End If
    End Sub
    ''' <summary>
    ''' True when at least one row holds a non-zero value in the given column. A missing table or a
    ''' table with no rows gives False.
    ''' </summary>
    Public Function CheckDT(ByVal dt As DataTable, ByVal column As Integer) As Boolean
        Dim isDTGood As Boolean = False
        If dt Is Nothing Then
            isDTGood = False
        ElseIf dt.Rows.Count > 0 Then
            For i As Integer = 0 To dt.Rows.Count - 1
                If dt.Rows(i).Item(column) Is Nothing Then
                Else
                    If dt.Rows(i).Item(column) <> 0 Then
                        isDTGood = True
                        Exit For
                    End If
                End If
            Next
        End If
        Return isDTGood
    End Function
    ''' <summary>
    ''' The lump-sum deposit button shows the first icon of ImageList2 when any ad hoc premium
    ''' amount is non-zero. A disabled button never shows it.
    ''' </summary>
    Public Sub CheckACEAdHocPremium()

        If Not isRuleOn Then Exit Sub
        If Not f.btnLumpSumDpst.Enabled Then
            f.btnLumpSumDpst.Image = Nothing
            Exit Sub
        End If
        Dim flag As Boolean = CheckDT(f.ACEAdHocPremium.dt, 1)
        If flag Then
            f.btnLumpSumDpst.Image = f.ImageList2.Images(0)
        Else
            f.btnLumpSumDpst.Image = Nothing
        End If
    End Sub
    ''' <summary>
    ''' The same marker logic for the lump-sum payout button and the ad hoc payout table.
    ''' </summary>
    Public Sub CheckACEAdHocPayout()
        If Not isRuleOn Then Exit Sub
        If Not f.btnLumpSumPayout.Enabled Then
            f.btnLumpSumPayout.Image = Nothing
            Exit Sub
        End If
        Dim flag As Boolean = CheckDT(f.ACEAdHocPayout.dt, 1)
        If flag Then
            f.btnLumpSumPayout.Image = f.ImageList2.Images(0)
        Else
            f.btnLumpSumPayout.Image = Nothing

        End If
    End Sub
    ''' <summary>
    ''' Zeroes ad hoc payout amounts in years before payouts start.
    ''' </summary>
    Public Sub CheckPayoutArrayRange()
        Dim startValue, endValue, hSV As Integer
        ' The start year lands in the local endValue because of the argument order, so the filter
        ' below compares against the payout start year.
        Me.GetStartEndValuesOfPayout(hSV, endValue, startValue)

        Dim dv As New DataView(f.ACEAdHocPayout.dt)
        dv.Sort = f.ACEAdHocPayout.dt.Columns(0).ColumnName + " ASC"
        ' Column 0 holds the year. Changing column 1 through the view doesn't affect the column 0
        ' filter, so the view keeps the same rows during the loop.
        dv.RowFilter = f.ACEAdHocPayout.dt.Columns(0).ColumnName & " < " & endValue.ToString
        For j As Integer = 0 To dv.Count - 1
            dv.Item(j).Item(1) = 0
            
        Next

    End Sub

    ''' <summary>
    ''' Zeroes ad hoc premiums outside the deposit years.
    ''' </summary>
    Public Sub CheckPremiumArrayRange()
        Dim startValue, endValue, hSV As Integer
        ' Here the local endValue receives the deposit start year and the local startValue
        ' receives the deposit end year.
        Me.GetStartEndValuesOfDeposit(hSV, endValue, startValue)

        Dim dv As New DataView(f.ACEAdHocPremium.dt)
        dv.Sort = f.ACEAdHocPremium.dt.Columns(0).ColumnName + " ASC"
        ' Rows before the start year or after the end year are zeroed. With a range from S + 1 to
        ' E, years S + 1 through E keep their amounts.
        dv.RowFilter = f.ACEAdHocPremium.dt.Columns(0).ColumnName & " < " & endValue.ToString & " or " & f.ACEAdHocPremium.dt.Columns(0).ColumnName & " > " & startValue.ToString
        For j As Integer = 0 To dv.Count - 1
            dv.Item(j).Item(1) = 0
        Next
    End Sub

    ''' <summary>
    ''' Turns an age into a policy year counted from the initial deposit year, which is year 1. For
    ''' a client 60 in that year, age 65 gives year 6.
    ''' </summary>
    Public Function GetYearFromAge(ByVal age As Integer) As Integer
        Return age - (f.dpIPDDpstStartDate.Value.Year - f.txtClAge.Value.Year) + 1

    End Function
    ''' <summary>
    ''' The inverse of GetYearFromAge. For the same client, year 6 gives age 65.
    ''' </summary>
    Public Function GetAgeFromYear(ByVal year As Integer) As Integer
        Return (f.dpIPDDpstStartDate.Value.Year - f.txtClAge.Value.Year + year - 1)

    End Function
    ''' <summary>
    ''' Hides the history button, returns label and returns help, and disables the button so it
    ''' can't be reached.
    ''' </summary>
    Private Sub HideHistoryButton()
        f.btnHistory.Enabled = False
        f.btnHistory.Visible = False
        f.lblReturns.Visible = False 'Special Dollar
        f.btnReturnsHelp.Visible = False
    End Sub
    Private Sub ShowHistoryButton()
        f.btnHistory.Enabled = True
        f.btnHistory.Visible = True
        f.lblReturns.Visible = True 'Special Dollar
        f.btnReturnsHelp.Visible = True
    End Sub
    ''' <summary>
    ''' Province groups that the payout rules use to choose product lists. PayOutPanelRule and
    ''' PayOutPanel map provinces into these groups differently.
    ''' </summary>
    Public Enum LRIFProvinceType
        LRIF_Province
        NonLRIF_Province
        PRIF_Province
        PEI_Province
    End Enum
End Class 'end of the class
