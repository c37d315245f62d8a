' Translates the values held in UDT.ControlList into the numeric input arrays of a late-bound
' calculation engine, runs the engine, and reshapes its three result tables for the caller.
' DoCalc1 drives the whole run. It reads the solve type, has the Fill methods populate fixed-size
' arrays whose row positions come from the GENERAL, CLIENT, FUND and PRODUCT enums, hands each
' array to the engine under a numbered slot, then copies the engine output into CalcResult1 to
' CalcResult3 and into a returned three-dimensional array. The lookup helpers turn form choice
' codes into the engine's integer codes and turn dates into YYYYMMDD numbers. Callers set UDT,
' companyname and versionNumber before DoCalc1, and the ad hoc fills must run before FillGeneral
' because FillGeneral copies the totals they build.
Option Explicit On
Imports MiteTix.Utilities

Imports System.Globalization
''' <summary>
''' Holds the form values, the run settings and the latest results, so one instance keeps state from
''' one DoCalc1 call to the next.
''' </summary>
Public Class CalcBridge

#Region "enums & constants"

    ''' <summary>
    ''' Each member's value is its index in arrGeneral, which is read 1-based by the engine. Members
    ''' run from 1 to 48 in order, so Placeholder48 lands on 48, the upper bound of arrGeneral(48).
    ''' Inserting or removing a member shifts every later slot the engine reads.
    ''' </summary>
    Private Enum GENERAL
        VersionNumber = 1
        InflationRate
        Frequency
        PPP
        WithdrawalType
        TargetValue
        TargetAge
        DepositStartDate
        BenefitPeriod
        IncomeStartDate
        LumpsumDepositMonth
        LumpsumWithdrawalMonth
        PolicyIssueDate
        DOB
        SpouseDOB
        WithholdingTaxRate      'P1
        Province                'P1
        DepProduct              'P2
        DepFreq
        DepositAmount
        DepositIndex
        DepositReqIntRate
        DepEndAge
        PayoutProduct           '//PA
        PayFreq                 '//PA
        PayAmount
        PayIndex
        PayReqIntRate
        PayStartAge
        PayEndAge
        NumberOfScenarios       '//put 1
        SolveScenario           'S1Cell
        SolveTypeScenario1
        SolveTypeScenario2
        SolveTypeScenario3
        ''' <summary>
        ''' FillGeneral writes today's date as a YYYYMMDD number into this slot, index 36.
        ''' </summary>
        NumberOfGeneralStrings
        ''' <summary>
        ''' Indexes 37 and 38 are not written by FillGeneral, so they reach the engine as the
        ''' array's default 0.
        ''' </summary>
        UnlockingAmount
        UnlockingTaxFlag
        PortfolioAllocation
        SequenceOfReturns
        SumOfAdHocDeposit
        SumOfAdHocPayout
        DepEndYear
        PayStartYear
        AccumPayoutType
        TempFix
        LWAType
        Placeholder48
    End Enum

     ''' <summary>
     ''' Row indexes of arrClient, 1 to 9, with NumberOfClientStrings at 10 matching arrClient(10,
     ''' 1). FillClient writes column 1 only and leaves DateOfBirth at 0.
     ''' </summary>
     Private Enum CLIENT
        ClientIdNumber = 1     'D(,1)
        age                    'D(,2)
        sex                    'D(,3)
        SmokingClass           'D(,4)
        FlatPer1000            'D(,5)
        FlatPer1000Duration    'D(,6)
        MultipleRating         'D(,7)
        MultipleRatingDuration 'D(,8)
        DateOfBirth            'D(,9)
        NumberOfClientStrings  'Last one
    End Enum

    ''' <summary>
    ''' Row indexes of arr2Fund, whose second index is the fund, 1 or 2. Values count up from 1,
    ''' which puts intScen1Yr1 at 31 and gives each of four scenarios a 110-row block of yearly
    ''' rates (31-140, 141-250, 251-360, 361-470), one row per year up to MAX_YEAR.
    ''' </summary>
    Private Enum FUND

        '*****************************FUND				VALUES**
        InterestRatePosition = 1 'D(,1)					; // 0 if no guaranteed interest
        FundNumber               ' D(,2)		; // was InterestRateLength
        InterestRateDuration     ' D(,3)

        '//Allocations
        ModalPremiumAllocation     ' D(,4)
        AdditionalPremiumAllocation ' D(,5)

        ParticipateInTransfer       'D(,6)

        PercentForRefund            'D(,7)


        InterestIncomeGain   'D(,8)
        DividendIncomeGain      'D(,9)
        RealizedCapitalGain     'D(,10)
        UnrealizedCapitalGain   'D(,11)
        MinimumRealizedGain     'D(,12)

        '*****************************END FUND			VALUES**

        FundValue  'D(,13)
        AccumulatingFundLastAnniversary 'D(,14)
        AccumulatingFund2ndLastAnniversary 'D(,15)
        AccumulatingFund3rdLastAnniversary 'D(,16)

        reserved4
        reserved5
        reserved6
        reserved7
        reserved8
        reserved9
        reserved10
        reserved11
        reserved12
        reserved13

        reserved14 'not needed for vb/om model
        reserved15
        reserved16
        reserved17

        '//interest rates for
        intScen1Yr1 'D(,31)
        intScen1Yr2
        intScen1Yr3
        intScen1Yr4
        intScen1Yr5
        intScen1Yr6
        intScen1Yr7
        intScen1Yr8
        intScen1Yr9
        intScen1Yr10
        intScen1Yr11
        intScen1Yr12
        intScen1Yr13
        intScen1Yr14
        intScen1Yr15
        intScen1Yr16
        intScen1Yr17
        intScen1Yr18
        intScen1Yr19
        intScen1Yr20
        intScen1Yr21
        intScen1Yr22
        intScen1Yr23
        intScen1Yr24
        intScen1Yr25
        intScen1Yr26
        intScen1Yr27
        intScen1Yr28
        intScen1Yr29
        intScen1Yr30
        intScen1Yr31
        intScen1Yr32
        intScen1Yr33
        intScen1Yr34
        intScen1Yr35
        intScen1Yr36
        intScen1Yr37
        intScen1Yr38
        intScen1Yr39
        intScen1Yr40
        intScen1Yr41
        intScen1Yr42
        intScen1Yr43
        intScen1Yr44
        intScen1Yr45
        intScen1Yr46
        intScen1Yr47
        intScen1Yr48
        intScen1Yr49
        intScen1Yr50
        intScen1Yr51
        intScen1Yr52
        intScen1Yr53
        intScen1Yr54
        intScen1Yr55
        intScen1Yr56
        intScen1Yr57
        intScen1Yr58
        intScen1Yr59
        intScen1Yr60
        intScen1Yr61
        intScen1Yr62
        intScen1Yr63
        intScen1Yr64
        intScen1Yr65
        intScen1Yr66
        intScen1Yr67
        intScen1Yr68
        intScen1Yr69
        intScen1Yr70
        intScen1Yr71
        intScen1Yr72
        intScen1Yr73
        intScen1Yr74
        intScen1Yr75
        intScen1Yr76
        intScen1Yr77
        intScen1Yr78
        intScen1Yr79
        intScen1Yr80
        intScen1Yr81
        intScen1Yr82
        intScen1Yr83
        intScen1Yr84
        intScen1Yr85
        intScen1Yr86
        intScen1Yr87
        intScen1Yr88
        intScen1Yr89
        intScen1Yr90
        intScen1Yr91
        intScen1Yr92
        intScen1Yr93
        intScen1Yr94
        intScen1Yr95
        intScen1Yr96
        intScen1Yr97
        intScen1Yr98
        intScen1Yr99
        intScen1Yr100
        intScen1Yr101
        intScen1Yr102
        intScen1Yr103
        intScen1Yr104
        intScen1Yr105
        intScen1Yr106
        intScen1Yr107
        intScen1Yr108
        intScen1Yr109
        intScen1Yr110 'D(,140)

        intScen2Yr1 'D(,141)
        intScen2Yr2
        intScen2Yr3
        intScen2Yr4
        intScen2Yr5
        intScen2Yr6
        intScen2Yr7
        intScen2Yr8
        intScen2Yr9
        intScen2Yr10
        intScen2Yr11
        intScen2Yr12
        intScen2Yr13
        intScen2Yr14
        intScen2Yr15
        intScen2Yr16
        intScen2Yr17
        intScen2Yr18
        intScen2Yr19
        intScen2Yr20
        intScen2Yr21
        intScen2Yr22
        intScen2Yr23
        intScen2Yr24
        intScen2Yr25
        intScen2Yr26
        intScen2Yr27
        intScen2Yr28
        intScen2Yr29
        intScen2Yr30
        intScen2Yr31
        intScen2Yr32
        intScen2Yr33
        intScen2Yr34
        intScen2Yr35
        intScen2Yr36
        intScen2Yr37
        intScen2Yr38
        intScen2Yr39
        intScen2Yr40
        intScen2Yr41
        intScen2Yr42
        intScen2Yr43
        intScen2Yr44
        intScen2Yr45
        intScen2Yr46
        intScen2Yr47
        intScen2Yr48
        intScen2Yr49
        intScen2Yr50
        intScen2Yr51
        intScen2Yr52
        intScen2Yr53
        intScen2Yr54
        intScen2Yr55
        intScen2Yr56
        intScen2Yr57
        intScen2Yr58
        intScen2Yr59
        intScen2Yr60
        intScen2Yr61
        intScen2Yr62
        intScen2Yr63
        intScen2Yr64
        intScen2Yr65
        intScen2Yr66
        intScen2Yr67
        intScen2Yr68
        intScen2Yr69
        intScen2Yr70
        intScen2Yr71
        intScen2Yr72
        intScen2Yr73
        intScen2Yr74
        intScen2Yr75
        intScen2Yr76
        intScen2Yr77
        intScen2Yr78
        intScen2Yr79
        intScen2Yr80
        intScen2Yr81
        intScen2Yr82
        intScen2Yr83
        intScen2Yr84
        intScen2Yr85
        intScen2Yr86
        intScen2Yr87
        intScen2Yr88
        intScen2Yr89
        intScen2Yr90
        intScen2Yr91
        intScen2Yr92
        intScen2Yr93
        intScen2Yr94
        intScen2Yr95
        intScen2Yr96
        intScen2Yr97
        intScen2Yr98
        intScen2Yr99
        intScen2Yr100
        intScen2Yr101
        intScen2Yr102
        intScen2Yr103
        intScen2Yr104
        intScen2Yr105
        intScen2Yr106
        intScen2Yr107
        intScen2Yr108
        intScen2Yr109
        intScen2Yr110 'D(,250)

        intScen3Yr1 'D(,251)
        intScen3Yr2
        intScen3Yr3
        intScen3Yr4
        intScen3Yr5
        intScen3Yr6
        intScen3Yr7
        intScen3Yr8
        intScen3Yr9
        intScen3Yr10
        intScen3Yr11
        intScen3Yr12
        intScen3Yr13
        intScen3Yr14
        intScen3Yr15
        intScen3Yr16
        intScen3Yr17
        intScen3Yr18
        intScen3Yr19
        intScen3Yr20
        intScen3Yr21
        intScen3Yr22
        intScen3Yr23
        intScen3Yr24
        intScen3Yr25
        intScen3Yr26
        intScen3Yr27
        intScen3Yr28
        intScen3Yr29
        intScen3Yr30
        intScen3Yr31
        intScen3Yr32
        intScen3Yr33
        intScen3Yr34
        intScen3Yr35
        intScen3Yr36
        intScen3Yr37
        intScen3Yr38
        intScen3Yr39
        intScen3Yr40
        intScen3Yr41
        intScen3Yr42
        intScen3Yr43
        intScen3Yr44
        intScen3Yr45
        intScen3Yr46
        intScen3Yr47
        intScen3Yr48
        intScen3Yr49
        intScen3Yr50
        intScen3Yr51
        intScen3Yr52
        intScen3Yr53
        intScen3Yr54
        intScen3Yr55
        intScen3Yr56
        intScen3Yr57
        intScen3Yr58
        intScen3Yr59
        intScen3Yr60
        intScen3Yr61
        intScen3Yr62
        intScen3Yr63
        intScen3Yr64
        intScen3Yr65
        intScen3Yr66
        intScen3Yr67
        intScen3Yr68
        intScen3Yr69
        intScen3Yr70
        intScen3Yr71
        intScen3Yr72
        intScen3Yr73
        intScen3Yr74
        intScen3Yr75
        intScen3Yr76
        intScen3Yr77
        intScen3Yr78
        intScen3Yr79
        intScen3Yr80
        intScen3Yr81
        intScen3Yr82
        intScen3Yr83
        intScen3Yr84
        intScen3Yr85
        intScen3Yr86
        intScen3Yr87
        intScen3Yr88
        intScen3Yr89
        intScen3Yr90
        intScen3Yr91
        intScen3Yr92
        intScen3Yr93
        intScen3Yr94
        intScen3Yr95
        intScen3Yr96
        intScen3Yr97
        intScen3Yr98
        intScen3Yr99
        intScen3Yr100
        intScen3Yr101
        intScen3Yr102
        intScen3Yr103
        intScen3Yr104
        intScen3Yr105
        intScen3Yr106
        intScen3Yr107
        intScen3Yr108
        intScen3Yr109
        intScen3Yr110 'D(,360)

        intScen4Yr1 'D(,361)
        intScen4Yr2
        intScen4Yr3
        intScen4Yr4
        intScen4Yr5
        intScen4Yr6
        intScen4Yr7
        intScen4Yr8
        intScen4Yr9
        intScen4Yr10
        intScen4Yr11
        intScen4Yr12
        intScen4Yr13
        intScen4Yr14
        intScen4Yr15
        intScen4Yr16
        intScen4Yr17
        intScen4Yr18
        intScen4Yr19
        intScen4Yr20
        intScen4Yr21
        intScen4Yr22
        intScen4Yr23
        intScen4Yr24
        intScen4Yr25
        intScen4Yr26
        intScen4Yr27
        intScen4Yr28
        intScen4Yr29
        intScen4Yr30
        intScen4Yr31
        intScen4Yr32
        intScen4Yr33
        intScen4Yr34
        intScen4Yr35
        intScen4Yr36
        intScen4Yr37
        intScen4Yr38
        intScen4Yr39
        intScen4Yr40
        intScen4Yr41
        intScen4Yr42
        intScen4Yr43
        intScen4Yr44
        intScen4Yr45
        intScen4Yr46
        intScen4Yr47
        intScen4Yr48
        intScen4Yr49
        intScen4Yr50
        intScen4Yr51
        intScen4Yr52
        intScen4Yr53
        intScen4Yr54
        intScen4Yr55
        intScen4Yr56
        intScen4Yr57
        intScen4Yr58
        intScen4Yr59
        intScen4Yr60
        intScen4Yr61
        intScen4Yr62
        intScen4Yr63
        intScen4Yr64
        intScen4Yr65
        intScen4Yr66
        intScen4Yr67
        intScen4Yr68
        intScen4Yr69
        intScen4Yr70
        intScen4Yr71
        intScen4Yr72
        intScen4Yr73
        intScen4Yr74
        intScen4Yr75
        intScen4Yr76
        intScen4Yr77
        intScen4Yr78
        intScen4Yr79
        intScen4Yr80
        intScen4Yr81
        intScen4Yr82
        intScen4Yr83
        intScen4Yr84
        intScen4Yr85
        intScen4Yr86
        intScen4Yr87
        intScen4Yr88
        intScen4Yr89
        intScen4Yr90
        intScen4Yr91
        intScen4Yr92
        intScen4Yr93
        intScen4Yr94
        intScen4Yr95
        intScen4Yr96
        intScen4Yr97
        intScen4Yr98
        intScen4Yr99
        intScen4Yr100
        intScen4Yr101
        intScen4Yr102
        intScen4Yr103
        intScen4Yr104
        intScen4Yr105
        intScen4Yr106
        intScen4Yr107
        intScen4Yr108
        intScen4Yr109
        intScen4Yr110 'D(,470)

        ''' <summary>
        ''' Pinned to 470, the same value as intScen4Yr110, so it names the last fund row and
        ''' matches the bound of arr2Fund(470, 2).
        ''' </summary>
        NumberOfFundStrings = 470
    End Enum

    ''' <summary>
    ''' Row indexes of arrProducts, where only column 1 is filled. Members count up from 1: product
    ''' settings run to 30, NumberofLives is 31, five 15-row blocks for Life1 to Life5 fill 32-106,
    ''' and the DBYear rows start with DBYear1 at 107.
    ''' </summary>
    Private Enum PRODUCT
        ProductNumber = 1
        dbrownumber
        SinglePremiumAmount
        CurrentDB
        duration
        PolicyFee
        Frequency
        YRTtoLevelYear
        DBTypeNumber
        CalendarYear
        MonthsSinceIssue
        VolumeBanding
        RateScaleRow
        JointOption
        reserved2
        DefermentPeriod
        GuaranteedPeriod
        IncomeIndexRate
        reserved6
        reserved7
        COIRate
        AdminFeeFactor
        ClientFractionalMonth
        SpouseFractionalMonth
        InitialInterest
        InitialInterestDuration
        FloorInterest
        GradingPeriodEndYear
        reserved16
        reserved17
        NumberofLives
        Life1ID
        Life1Age
        Life1Sex
        Life1Smoke
        Life1FlatPer1000
        Life1FlatPer1000Duration
        Life1MultipleRating
        Life1MultipleRatingDuration
        Life1DateOfBirth
        ReductionOnClient
        Life1Reserved2
        Life1Reserved3
        Life1Reserved4
        Life1Reserved5
        Life1Reserved6
        Life2ID
        Life2Age
        Life2Sex
        Life2Smoke
        Life2FlatPer1000
        Life2FlatPer1000Duration
        Life2MultipleRating
        Life2MultipleRatingDuration
        Life2DateOfBirth
        ReductionOnSpouse
        Life2Reserved2
        Life2Reserved3
        Life2Reserved4
        Life2Reserved5
        Life2Reserved6
        Life3ID
        Life3Age
        Life3Sex
        Life3Smoke
        Life3FlatPer1000
        Life3FlatPer1000Duration
        Life3MultipleRating
        Life3MultipleRatingDuration
        Life3DateOfBirth
        Life3Reserved1
        Life3Reserved2
        Life3Reserved3
        Life3Reserved4
        Life3Reserved5
        Life3Reserved6
        Life4ID
        Life4Age
        Life4Sex
        Life4Smoke
        Life4FlatPer1000
        Life4FlatPer1000Duration
        Life4MultipleRating
        Life4MultipleRatingDuration
        Life4DateOfBirth
        Life4Reserved1
        Life4Reserved2
        Life4Reserved3
        Life4Reserved4
        Life4Reserved5
        Life4Reserved6
        Life5ID
        Life5Age
        Life5Sex
        Life5Smoke
        Life5FlatPer1000
        Life5FlatPer1000Duration
        Life5MultipleRating
        Life5MultipleRatingDuration
        Life5DateOfBirth
        Life5Reserved1
        Life5Reserved2
        Life5Reserved3
        Life5Reserved4
        Life5Reserved5
        Life5Reserved6
        DBYear1
        DBYear2
        DBYear3
        DBYear4
        DBYear5
        DBYear6
        DBYear7
        DBYear8
        DBYear9
        DBYear10
        DBYear11
        DBYear12
        DBYear13
        DBYear14
        DBYear15
        DBYear16
        DBYear17
        DBYear18
        DBYear19
        DBYear20
        DBYear21
        DBYear22
        DBYear23
        DBYear24
        DBYear25
        DBYear26
        DBYear27
        DBYear28
        DBYear29
        DBYear30
        DBYear31
        DBYear32
        DBYear33
        DBYear34
        DBYear35
        DBYear36
        DBYear37
        DBYear38
        DBYear39
        DBYear40
        DBYear41
        DBYear42
        DBYear43
        DBYear44
        DBYear45
        DBYear46
        DBYear47
        DBYear48
        DBYear49
        DBYear50
        DBYear51
        DBYear52
        DBYear53
        DBYear54
        DBYear55
        DBYear56
        DBYear57
        DBYear58
        DBYear59
        DBYear60
        DBYear61
        DBYear62
        DBYear63
        DBYear64
        DBYear65
        DBYear66
        DBYear67
        DBYear68
        DBYear69
        DBYear70
        DBYear71
        DBYear72
        DBYear73
        DBYear74
        DBYear75
        DBYear76
        DBYear77
        DBYear78
        DBYear79
        DBYear80
        DBYear81
        DBYear82
        DBYear83
        DBYear84
        DBYear85
        DBYear86
        DBYear87
        DBYear88
        ''' <summary>
        ''' DBYear89 and DBYear90 are pinned to 194 and 196, so DBYear110 ends on 216, the value of
        ''' NumberOfProductStrings and the upper row bound of arrProducts(216, 1). Index 195 has no
        ''' member.
        ''' </summary>
        DBYear89 = 194
        DBYear90 = 196
        DBYear91
        DBYear92
        DBYear93
        DBYear94
        DBYear95
        DBYear96
        DBYear97
        DBYear98
        DBYear99
        DBYear100
        DBYear101
        DBYear102
        DBYear103
        DBYear104
        DBYear105
        DBYear106
        DBYear107
        DBYear108
        DBYear109
        DBYear110
        NumberOfProductStrings = 216
    End Enum

    ''' <summary>
    ''' LOAN_AMOUNT (11) goes to the SolveTypeScenario slots where GetSolveType returns 0; GetSolveType
    ''' can also return 14, which has no member here.
    ''' </summary>
    Private Enum SolveType
        LOAN_AMOUNT = 11
        LOAN_PERIOD = 12
        SPECIFY = 13
    End Enum

    ''' <summary>
    ''' Upper bound of every per-year array. Arrays are declared 0 to 110 and the Fill methods use
    ''' indexes 1 to 110, because the engine is told arrays are not zero-based.
    ''' </summary>
    Public Const MAX_YEAR As Integer = 110
#End Region

    ''' <summary>
    ''' Keyed store of form values that every Fill method reads through ControlList. Keys are
    ''' control names such as txtCurrSav, and the two ad hoc keys hold DataTables.
    ''' </summary>
    Public UDT As New UDTSortedList
    ''' <summary>
    ''' Replaced by the engine output at the end of each DoCalc1. Each has MAX_YEAR+1 rows by 11
    ''' columns.
    ''' </summary>
    Public CalcResult1(MAX_YEAR, 10) As Double 'best scenario
    Public CalcResult2(MAX_YEAR, 10) As Double 'worst scenario
    Public CalcResult3(MAX_YEAR, 10) As Double 'expected scenario
    ''' <summary>
    ''' Evaluated when the instance is created, so a long-lived instance keeps the day it was built
    ''' unless the field is reassigned.
    ''' </summary>
    Public IllustrationDate As Date = Today
    ''' <summary>
    ''' Compared against one fixed company code. A match switches the policy issue date to the
    ''' purchase date and switches the ad hoc payout layout to year-keyed rows.
    ''' </summary>
    Public companyname As String
    ''' <summary>
    ''' Converted with CType to Double in FillGeneral, so it must hold numeric text.
    ''' </summary>
    Public versionNumber As String
    ''' <summary>
    ''' Running totals filled by FillAdditionalPremiumArray and FillAnnualWithdrawlArray and copied
    ''' into arrGeneral by FillGeneral. Within this class they are only ever added to.
    ''' </summary>
    Private SumAdHocDeposit As Double = 0
    Private SumAdHocPayout As Double = 0

#Region "public methods"

    ''' <summary>
    ''' Runs one engine calculation and returns its three result tables as one array indexed by
    ''' (scenario 0 to 2, year, column). arrGeneralOut is resized to four rows holding the general,
    ''' withdrawal, additional premium and tax rate inputs that were sent, so the caller can see
    ''' what the engine received. strCSJPath is the folder holding the engine's data file, and
    ''' DebugFlag is passed on to FillGeneral.
    ''' </summary>
    Public Function DoCalc1(ByVal DebugFlag As Integer, ByVal strCSJPath As String, ByRef arrGeneralOut(,) As Double, ByVal illustrationDate As Date) As Double(,,)
        Dim _MAX_calc As Integer
        ' The solve type is read before any array is filled. A value of 0 means no calculation
        ' choice matched, and FillGeneral replaces it.
        Dim r As Integer = GetSolveType() : Dim X As Object

        ' Sizes match the enum upper values: 48 general slots, 216 product rows, 10 client rows,
        ' and 470 fund rows by two funds. The per-year arrays run 0 to MAX_YEAR.
        Dim arrGeneral(48) As Double
        Dim arrProducts(216, 1) As Double
        Dim arrClient(10, 1) As Double
        Dim arr2Fund(470, 2) As Double
        Dim arrModalPremium(MAX_YEAR) As Double
        Dim arrAnnualWithdrawl(MAX_YEAR) As Double
        Dim arrAdditionalPremium(MAX_YEAR) As Double
        Dim arrOwnersmarginaltaxrate(MAX_YEAR) As Double
        Dim arrNames(MAX_YEAR) As String

        Try
            ' The engine is a late-bound COM object, so every member used on X below is resolved
            ' at run time with no compile-time check.
            X = CreateObject("Mitetix.CalculationEngine.38", "")
        Catch ex As Exception
        End Try
        ' Passed to the engine as slot 12 after FillCustom zeroes years 1 to 110 in three columns.
        Dim arr2ccjFund(MAX_YEAR, 3) As Double

        strCSJPath = Trim(strCSJPath)

        ' Guarantees a trailing backslash so the working path can be joined with CSPFileName. A
        ' path that already ends in one is left as it is.
        If Right(strCSJPath, 1) <> "\" Then strCSJPath &= "\"

        X.SetWorkingPath = strCSJPath

        ' All engine configuration is set before any array is handed over.
        X.CSPFileName = "ClassPlus.csj"
        X.Password = "<csp-password>"
        ' Arrays are handed over 1-based, which is why every Fill method starts at index 1 and
        ' leaves index 0 alone.
        X.ZeroBasedArraysUsed = False
        X.RowColSwitch = True
        X.EnginePassword = "<engine-password>"
        '--------------------------------
        FillAdditionalPremiumArray(arrAdditionalPremium)
        ' Both ad hoc fills run before FillGeneral because they build SumAdHocDeposit and
        ' SumAdHocPayout, which FillGeneral copies into slots 41 and 42. Reversing the order would
        ' send whatever totals were there before.
        FillAnnualWithdrawlArray(arrAnnualWithdrawl)
        FillGeneral(r, arrGeneral, DebugFlag)
        FillProduct(arrProducts)
        FillFundArray(arr2Fund)
        FillModalPremiumArray(arrModalPremium)
        FillOwnersmarginaltaxrate(arrOwnersmarginaltaxrate)
        FillCustom(arr2ccjFund)
        FillNamesArray(arrNames)
        FillClient(arrClient)

        ' The second argument is the slot number the engine files each array under. Slots 2, 6, 11
        ' and 13 are not used in this call.
        X.SetArrays(arrGeneral, 1) 'use in computing
        X.SetArrays(arrModalPremium, 3) 'use for start date...ie when does calc start?
        X.SetArrays(arrAdditionalPremium, 4)
        X.SetArrays(arrOwnersmarginaltaxrate, 5)
        X.SetArrays(arrAnnualWithdrawl, 7)
        X.SetArrays(arr2Fund, 8)
        X.SetArrays(arrClient, 9)
        X.SetArrays(arrProducts, 10)
        X.SetArrays(arr2ccjFund, 12)
        X.SetArrays(arrNames, 14)
        _MAX_calc = 1

        '----------------------------------------------------
        Dim arr2DOut1(MAX_YEAR, 10) As Double
        Dim arr2DOut2(MAX_YEAR, 10) As Double
        Dim arr2DOut3(MAX_YEAR, 10) As Double
        ' DoCalc's return value acts as the status, and only a positive value triggers retrieval.
        ' Otherwise the three output arrays stay all zero and still flow on into CalcResult1 to 3
        ' and the returned array.
        _MAX_calc = X.DoCalc
        '----------------------------------------------------
        If _MAX_calc > 0 Then
            ' The second argument picks scenario 1, 2 or 3 and fills the matching array.
            _MAX_calc = X.Get3DOutput(arr2DOut1, 1, 0)
            _MAX_calc = X.Get3DOutput(arr2DOut2, 2, 0)
            _MAX_calc = X.Get3DOutput(arr2DOut3, 3, 0)
        End If

        '----------------------------------------------------
        X.ClearErrors()
        ' ClearAll and CloseAll run while X is still referenced. After X is set to Nothing, no
        ' further engine call can be made.
        X.ClearAll()
        X.CloseAll()
        X = Nothing

        ' Forcing a collection and waiting for finalizers lets the released COM wrapper be
        ' finalized now rather than at some later collection.
        System.GC.Collect()
        System.GC.WaitForPendingFinalizers()
        ' The public result fields are pointed at the fresh output arrays rather than given
        ' copies, so they share storage with arr2DOut1 to 3.
        CalcResult1 = Nothing
        CalcResult2 = Nothing
        CalcResult3 = Nothing

        CalcResult1 = arr2DOut1
        CalcResult2 = arr2DOut2
        CalcResult3 = arr2DOut3

        ' The year dimension is cut to the longest result. GetIMax gives the last year before
        ' column 1 first drops to 0, and the largest of the three wins. For example, cut points of
        ' 40, 38 and 0 give year indexes 0 to 40.
        Dim i1 As Integer = Math.Max(0, GetIMax(arr2DOut1))
        i1 = Math.Max(i1, GetIMax(arr2DOut2))
        i1 = Math.Max(i1, GetIMax(arr2DOut3))
        ' The column bound comes out as 10, since all three outputs are declared with 10 as their
        ' second bound.
        Dim j1 As Integer = Math.Max(0, arr2DOut1.GetUpperBound(1))
        j1 = Math.Max(j1, arr2DOut2.GetUpperBound(1))
        j1 = Math.Max(j1, arr2DOut3.GetUpperBound(1))
        ' Layout is (scenario, year, column), where scenario 0 holds the engine's scenario 1.
        Dim arr3D(2, i1, j1) As Double
        Convert2D3D(arr2DOut1, arr3D, 0)
        Convert2D3D(arr2DOut2, arr3D, 1)
        Convert2D3D(arr2DOut3, arr3D, 2)
        ' The general output rows are as long as the longest input: the maximum of 48 and three
        ' bounds of MAX_YEAR gives 110.
        i1 = Math.Max(0, arrGeneral.GetUpperBound(0))
        i1 = Math.Max(i1, arrAnnualWithdrawl.GetUpperBound(0))
        i1 = Math.Max(i1, arrAdditionalPremium.GetUpperBound(0))
        i1 = Math.Max(i1, arrOwnersmarginaltaxrate.GetUpperBound(0))
        ' ReDim discards whatever the caller passed in. Row 0 is general, row 1 withdrawals, row 2
        ' additional premiums and row 3 the yearly tax rate.
        ReDim arrGeneralOut(3, i1)
        Convert1D2D(arrGeneral, arrGeneralOut, 0)
        Convert1D2D(arrAnnualWithdrawl, arrGeneralOut, 1)
        Convert1D2D(arrAdditionalPremium, arrGeneralOut, 2)
        Convert1D2D(arrOwnersmarginaltaxrate, arrGeneralOut, 3)
        Return arr3D
    End Function

#End Region

#Region "private methods"


    ''' <summary>
    ''' Finds the last populated year. Scanning from row 2, the first row whose column 1 is 0 makes
    ''' the result that row minus 1, so a first zero at row 41 gives 40. Row 1 is never tested, and
    ''' a zero already at row 2 gives 1. If no zero is found up to the last row, the result stays 0
    ''' and that table adds nothing to the year bound in DoCalc1.
    ''' </summary>
    Private Function GetIMax(ByVal arr2 As Double(,)) As Integer
        Dim iMax As Integer = 0
        For i As Integer = 2 To arr2.GetUpperBound(0)
            If arr2(i, 1) = 0 Then
                iMax = i - 1 : Exit For
            End If
        Next
        Return iMax
    End Function

    ''' <summary>
    ''' Copies dd into plane index of ddd, bounded by ddd's year and column sizes. Rows of dd beyond
    ''' the trimmed year bound are dropped, so dd must be at least as large as ddd in both
    ''' dimensions.
    ''' </summary>
    Private Sub Convert2D3D(ByRef dd(,) As Double, ByRef ddd(,,) As Double, ByVal index As Integer)

        For i_year As Integer = 0 To ddd.GetUpperBound(1)
            For i_scen As Integer = 0 To ddd.GetUpperBound(2)
                ddd(index, i_year, i_scen) = dd(i_year, i_scen)
            Next
        Next

    End Sub

    ''' <summary>
    ''' Copies d into row index of dd. dd's second bound must be at least d's, which DoCalc1 ensures
    ''' by sizing to the largest input; shorter inputs leave the tail of their row at 0.
    ''' </summary>
    Private Sub Convert1D2D(ByRef d() As Double, ByRef dd(,) As Double, ByVal index As Integer)

        For i As Integer = 0 To d.GetUpperBound(0)
            dd(index, i) = d(i)
        Next

    End Sub


    ''' <summary>
    ''' Maps the cboCalcWhat choice to the engine's solve code. Future value of savings gives 11,
    ''' deposits required 12 and deposit end age 14. Both income choices give 13 when cboInitInc
    ''' asks to calculate the initial income, and 11 otherwise. Any other value, including none,
    ''' leaves the default 0.
    ''' </summary>
    Private Function GetSolveType() As Integer

        Dim rtn As Integer
        Dim calcwhat As String = CType(GetUDTValue("cboCalcWhat"), String)

        If calcwhat = "C_FVofSavings" Then
            rtn = SolveType.LOAN_AMOUNT
        ElseIf calcwhat = "C_DepositsRequired" Then
            rtn = SolveType.LOAN_PERIOD
        ElseIf calcwhat = "C_DepositEndAge" Then
            rtn = 14
        ElseIf calcwhat = "C_ImmediateIncome" Then
            'check for Calculate initial income
            Dim s As String = CType(GetUDTValue("cboInitInc"), String)
            If s = "C_Calculate" Then
                rtn = SolveType.SPECIFY
            Else
                rtn = SolveType.LOAN_AMOUNT
            End If
        ElseIf calcwhat = "C_FutureIncome" Then
            'check for Calculate initial income
            Dim s As String = CType(GetUDTValue("cboInitInc"), String)
            If s = "C_Calculate" Then
                rtn = SolveType.SPECIFY
            Else
                rtn = SolveType.LOAN_AMOUNT
            End If
        End If

        Return rtn
    End Function

    ''' <summary>
    ''' Fills arrGeneral slot by slot from form values, in an order where later rules override
    ''' earlier defaults. The target age starts at 100, is lowered for one province and payout
    ''' product, and is then replaced by the user's savings goal age when one is known. Dates go to
    ''' the engine as YYYYMMDD numbers, and choice codes go through the lookup helpers.
    ''' </summary>
    Private Sub FillGeneral(ByVal iSolveType As Integer, ByRef arrGeneral() As Double, ByVal DebugFlag As Integer)

        '------------------------------------
        Dim PolicyIssue As Date = Me.IllustrationDate
        Dim DOB As Date
        Dim SpouseDOB As Date

        Dim recalc_flag As Boolean = False

        arrGeneral(GENERAL.VersionNumber) = CType(Me.versionNumber, Double) '//Version Number (used in S1pen).
        ' A form without txtInflationRate (004) reads 0.
        arrGeneral(GENERAL.InflationRate) = Me.GetUDTValue_Double("txtInflationRate")
        ' Frequency and PPP are fixed at 12 and 0 whatever the form holds.
        arrGeneral(GENERAL.Frequency) = 12
        arrGeneral(GENERAL.PPP) = 0
        ' The WithdrawalType slot carries the txtAccReqRt rate only for the fixed-rate sequence, or
        ' where the form has no sequence list (015); every other sequence sends 0.
        If CType(GetUDTValue("cboSqnsOfReturns"), String) = "C_SOR_FixedRate" OrElse Not UDT.ControlList.ContainsKey("cboSqnsOfReturns") Then
            arrGeneral(GENERAL.WithdrawalType) = Me.GetUDTValue_Double("txtAccReqRt")
        Else
            arrGeneral(GENERAL.WithdrawalType) = 0
        End If

        arrGeneral(GENERAL.TargetValue) = 0 '//Target Value default to nil when something else selected for cboSolveWhat (Target Age sd a value).
        arrGeneral(GENERAL.TargetAge) = 100

        'Check if Newfoundland
        If Me.GetUDTValue("cboClProv") = "C_Newfoundland" And _
            GetUDTValue("cboPOPrd") = "C_LIF" Then
            ' Newfoundland with a LIF payout lowers the default target age to 80. A savings goal
            ' chosen below still overrides it.
            arrGeneral(GENERAL.TargetAge) = 80
        End If
        ' The value the user knows: a savings goal at its age, or a target income.
        If GetUDTValue("cboCalcKnow") = "C_SavingsGoal" Then
            arrGeneral(GENERAL.TargetValue) = GetUDTValue_Double("txtSavGoal")
            arrGeneral(GENERAL.TargetAge) = GetUDTValue_Double("txtSavGoalAge")
        ElseIf GetUDTValue("cboCalcKnow") = "C_TargetIncome" Then
            arrGeneral(GENERAL.TargetValue) = GetUDTValue_Double("txtIncAmt")
        ElseIf iSolveType = SolveType.SPECIFY Then
            ' With the SPECIFY solve, the target comes from the end fund value, but only when
            ' neither known-value choice applies.
            arrGeneral(GENERAL.TargetValue) = GetUDTValue_Double("txtEndFdVal")
        End If

        ' GetUDTValue returns Object, so the GetYYYYMMDD overload is picked at run time from the
        ' stored value's type. A Date is formatted directly, while text goes through IsDate and
        ' yields 0 when it cannot be parsed.
        arrGeneral(GENERAL.DepositStartDate) = Me.GetYYYYMMDD(GetUDTValue("dpDepositStartDate"))
        ' Month text that is blank or not numeric becomes 0 through ConvertToDouble.
        arrGeneral(GENERAL.LumpsumDepositMonth) = Me.ConvertToDouble(CType(GetUDTValue("txtLumpSumDepositMonth"), String))

        arrGeneral(GENERAL.IncomeStartDate) = Me.GetYYYYMMDD(GetUDTValue("dpIncomeStartDate"))

        arrGeneral(GENERAL.LumpsumWithdrawalMonth) = Me.ConvertToDouble(CType(GetUDTValue("txtLumpSumPayoutMonth"), String))

        ' Holds 31 December of a year and serves as the as-of date for BenefitPeriod. That slot is
        ' TargetAge minus the client's age on this date plus 1, floored at 0, so a target of 100
        ' and an age of 60 give 41.
        Dim yearForPolicyIssue As Date
        ' Check Company Name for calculation of policy issue date
        If companyname = "COOP" Then
            ' For the matching company, the year is the one before the purchase year.
            Dim yearPurchase As Integer = Year(CType(GetUDTValue_Date("dpPurchaseDate"), Date)) - 1
            yearForPolicyIssue = Me.ConvertToDate(CDate(yearPurchase.ToString & "/12/31"))
        Else
            ' Otherwise the year comes from the deposit start date.
            Dim tempDate As Date = GetUDTValue_Date("dpIPDDpstStartDate")
            Dim yearInt As Integer = tempDate.Year
            Dim yearString As String = yearInt.ToString

            yearForPolicyIssue = Me.ConvertToDate(CDate(yearString & "/12/31"))
        End If

        ' The current culture is switched to en-CA only while the two birth dates are read, so any
        ' text-to-date conversion inside GetUDTValue_Date follows that culture. The caller's
        ' culture is restored right after.
        Dim ci As CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        System.Threading.Thread.CurrentThread.CurrentCulture() = System.Globalization.CultureInfo.CreateSpecificCulture("en-CA")
        DOB = GetUDTValue_Date("txtClAge_Date")
        SpouseDOB = GetUDTValue_Date("txtSpAge_Date")
        System.Threading.Thread.CurrentThread.CurrentCulture() = ci

        '-----
        arrGeneral(GENERAL.BenefitPeriod) = Math.Max(0, (arrGeneral(GENERAL.TargetAge) - GetAge(DOB, yearForPolicyIssue) + 1))

        ' The policy issue date follows the same company split: the purchase date for the matching
        ' company, otherwise the deposit start date.
        If companyname = "COOP" Then
            arrGeneral(GENERAL.PolicyIssueDate) = GetYYYYMMDD(CType(GetUDTValue_Date("dpPurchaseDate"), Date))
        Else
            arrGeneral(GENERAL.PolicyIssueDate) = Me.GetYYYYMMDD(GetUDTValue("dpIPDDpstStartDate"))
        End If

        arrGeneral(GENERAL.DOB) = Me.GetYYYYMMDD(DOB)

        ' When the spouse box reads False, the client's own birth date is sent as the spouse's, so
        ' slot 15 holds a date on either path.
        If GetUDTValue("chkSpDOB").ToString.ToUpper = "FALSE" Then
            arrGeneral(GENERAL.SpouseDOB) = Me.GetYYYYMMDD(DOB)
        Else
            arrGeneral(GENERAL.SpouseDOB) = Me.GetYYYYMMDD(SpouseDOB)
        End If
        arrGeneral(GENERAL.WithholdingTaxRate) = CType(GetUDTValue_Double("txtWthTaxPct"), Double)
        '//fund and deposit...same thing

        arrGeneral(GENERAL.Province) = Me.GetProvinceCode(CType(GetUDTValue("cboClProv"), String))

        ' The lookup helpers return 0 for an unrecognised code; GetProvinceCode returns 14
        ' instead.
        arrGeneral(GENERAL.DepProduct) = GetDepProduct(CType(GetUDTValue("cboAccPrd"), String))

        arrGeneral(GENERAL.DepFreq) = GetFrequency(CType(GetUDTValue("cboSubDepFreq"), String))

        arrGeneral(GENERAL.DepositAmount) = CType(GetUDTValue_Double("txtSubDepAmt"), Double)
        arrGeneral(GENERAL.DepositIndex) = CType(GetUDTValue_Double("txtSubDepIndRt"), Double)
        arrGeneral(GENERAL.DepositReqIntRate) = 0 '//not sure!

        ' When the deposit end is given as a year count, the end age is the client's age in the
        ' deposit start year plus the count minus 1, so age 45 and 20 years give 64, and
        ' DepEndYear and PayStartYear carry the counts. When an end age is given instead,
        ' DepEndYear is set to -1 and PayStartYear to 0.
        If GetUDTValue("cboDpstEndAt").ToString = "C_Year" Then
            arrGeneral(GENERAL.DepEndAge) = GetAge(DOB, CType(GetUDTValue_Date("dpIPDDpstStartDate"), Date)) + CType(GetUDTValue_Double("txtSubDepEndYear"), Double) - 1
            arrGeneral(GENERAL.DepEndYear) = CType(GetUDTValue_Double("txtSubDepEndYear"), Double)
            arrGeneral(GENERAL.PayStartYear) = CType(GetUDTValue_Double("txtIncAtYear"), Double)
        Else
            arrGeneral(GENERAL.DepEndAge) = GetUDTValue_Double("txtSubDepEndAge")
            arrGeneral(GENERAL.DepEndYear) = -1
            arrGeneral(GENERAL.PayStartYear) = 0
        End If

        arrGeneral(GENERAL.PayoutProduct) = GetPayoutProduct(CType(GetUDTValue("cboPOPrd"), String))
        arrGeneral(GENERAL.PayFreq) = GetFrequency(CType(GetUDTValue("cboPOFreq"), String))

        ' The income amount starts as the typed amount and is replaced by a negative code for the
        ' special initial-income choices; C_MAP sends -1.
        arrGeneral(GENERAL.PayAmount) = Me.GetUDTValue_Double("txtIncAmt")
        Dim s As String = CType(Me.GetUDTValue("cboInitInc"), String)
        '-5=No payments are made as Target Value is reached
        '-2 = max available

        If s = "C_WM_LifeTimeAmt" Then
            arrGeneral(GENERAL.PayAmount) = -5
        ElseIf s = "C_Maximum" Then
            arrGeneral(GENERAL.PayAmount) = -2
        ElseIf s = "C_MAP" Then
            arrGeneral(GENERAL.PayAmount) = -1
        End If

        arrGeneral(GENERAL.PayIndex) = CType(GetUDTValue_Double("txtIncIndRt"), Double)
        arrGeneral(GENERAL.PayReqIntRate) = 0 'not sure
        arrGeneral(GENERAL.PayStartAge) = CType(GetUDTValue_Double("txtIncAtAgeForCalc"), Double)
        arrGeneral(GENERAL.PayEndAge) = CType(GetUDTValue_Double("txtEndFdAtAge"), Double)

        arrGeneral(GENERAL.NumberOfScenarios) = 2 '/*//put 2 only for best and worst case scenarios
        arrGeneral(GENERAL.SolveScenario) = 1   '/*this is the scenario used to solve the loan amount or payment amount*/

        ' 11 is the value of SolveType.LOAN_AMOUNT, kept where GetSolveType finds no choice (004).
        If iSolveType = 0 Then iSolveType = SolveType.LOAN_AMOUNT
        ' All three scenarios use the same solve code.
        arrGeneral(GENERAL.SolveTypeScenario1) = iSolveType '/*this is the type of calculation which is being performed in scenario 1*/
        arrGeneral(GENERAL.SolveTypeScenario2) = iSolveType '/*this is the type of calculation which is being performed in scenario 2*/
        arrGeneral(GENERAL.SolveTypeScenario3) = iSolveType '/*this is the type of calculation which is being performed in scenario 3*/
        ' This slot receives the run date from Today, not IllustrationDate.
        arrGeneral(GENERAL.NumberOfGeneralStrings) = Me.GetYYYYMMDD(Today())

        arrGeneral(GENERAL.PortfolioAllocation) = Me.GetPortfolioAllocation(CType(GetUDTValue("cboPortfolioAlloc"), String))
        ' The sequence code depends on both choices because each allocation numbers its own list
        ' of sequences.
        arrGeneral(GENERAL.SequenceOfReturns) = Me.GetSequenceOfReturns(GetUDTValue("cboPortfolioAlloc"), GetUDTValue("cboSqnsOfReturns"))
        ' These totals come from the ad hoc fills that DoCalc1 runs before this method.
        arrGeneral(GENERAL.SumOfAdHocDeposit) = Me.SumAdHocDeposit
        arrGeneral(GENERAL.SumOfAdHocPayout) = Me.SumAdHocPayout

        Dim s1 As String = CType(GetUDTValue("rdoAccumPayout").ToString, String)
        ' The radio value is compared as text, so only the exact string True gives 0. Anything
        ' else, including an empty value, gives 1.
        If s1 = "True" Then
            arrGeneral(GENERAL.AccumPayoutType) = 0
        Else
            arrGeneral(GENERAL.AccumPayoutType) = 1
        End If
        arrGeneral(GENERAL.TempFix) = 999

        ' Only the single-tier choice gives 1; every other value, including none, gives 2.
        If GetUDTValue("cboLWAType") = "C_LWA_Single_Tier" Then
            arrGeneral(GENERAL.LWAType) = 1
        Else
            arrGeneral(GENERAL.LWAType) = 2
        End If
        arrGeneral(GENERAL.Placeholder48) = 0
    End Sub

    ''' <summary>
    ''' Turns form text into a number, giving 0 for Nothing or for anything IsNumeric rejects: 12.5
    ''' as text gives 12.5, while abc gives 0. Both the check and the conversion follow the current
    ''' culture's separators.
    ''' </summary>
    Private Function ConvertToDouble(ByVal s As String) As Double
        Dim rtn As Double = 0
        If s IsNot Nothing Then
            If IsNumeric(s) Then
                rtn = Convert.ToDouble(s)
            Else
                rtn = 0
            End If
        Else
            rtn = 0
        End If
        Return rtn
    End Function

    ''' <summary>
    ''' Returns the given date unchanged when IsDate accepts it, otherwise the 1900-01-01 fallback.
    ''' </summary>
    Private Function ConvertToDate(ByVal d As Date) As Date
        Dim rtn As Date
        If IsDate(d) Then
            rtn = Convert.ToDateTime(d)
        Else
            rtn = New Date(1900, 1, 1)
        End If
        Return rtn
    End Function

    ''' <summary>
    ''' Reads a form value as text and converts it with ConvertToDouble, so a null entry and
    ''' non-numeric text both become 0.
    ''' </summary>
    Private Function GetUDTValue_Double(ByVal key As String) As Double

        Dim s As String = CType(GetUDTValue(key), String)
        Dim rtn As Double = ConvertToDouble(s)
        Return rtn
    End Function

    ''' <summary>
    ''' A stored value is converted with CType, so a Date passes through and text is parsed under
    ''' the current culture. A null entry gives year 1, month 1, day 1.
    ''' </summary>
    Private Function GetUDTValue_Date(ByVal key As String) As Date

        Dim d As Date
        If UDT.ControlList(key) IsNot Nothing Then
            d = CType(UDT.ControlList(key), Date)
        ElseIf TypeOf UDT.ControlList(key) Is Date Then
            d = CType(Me.UDT.ControlList(key), Date)
        Else
            d = New Date(1, 1, 1)
        End If
        Return d
    End Function

    ''' <summary>
    ''' Returns the stored object for a key. When the entry is Nothing the result is an empty
    ''' string, which the callers' string comparisons treat as no choice and ConvertToDouble turns
    ''' into 0.
    ''' </summary>
    Private Function GetUDTValue(ByVal key As String) As Object
        Dim rtn As Object
        If Me.UDT.ControlList(key) IsNot Nothing Then
            rtn = Me.UDT.ControlList(key)
        ElseIf TypeOf Me.UDT.ControlList(key) Is Double Then
            rtn = CType(0, Double)
        ElseIf TypeOf Me.UDT.ControlList(key) Is Int64 Then
            rtn = CType(0, Double)
        ElseIf TypeOf Me.UDT.ControlList(key) Is Integer Then
            rtn = CType(0, Double)
        ElseIf TypeOf Me.UDT.ControlList(key) Is Double Then
            rtn = CType(0, Double)
        ElseIf TypeOf Me.UDT.ControlList(key) Is String Then 'savestring
            rtn = CType("", String)
        ElseIf TypeOf Me.UDT.ControlList(key) Is Date Then
            rtn = IllustrationDate
        ElseIf TypeOf Me.UDT.ControlList(key) Is Boolean Then
            rtn = False
        Else
            rtn = ""
        End If
        Return rtn
    End Function

    ''' <summary>
    ''' Writes fixed values to column 1: product number 26, one life with ID 1, and 0 in every other
    ''' listed row. Rows from DBYear1 (107) upward are not written and keep the default 0.
    ''' </summary>
    Private Sub FillProduct(ByRef arrProducts(,) As Double)
        arrProducts(PRODUCT.ProductNumber, 1) = 26
        arrProducts(PRODUCT.dbrownumber, 1) = 0
        arrProducts(PRODUCT.SinglePremiumAmount, 1) = 0
        arrProducts(PRODUCT.CurrentDB, 1) = 0
        arrProducts(PRODUCT.duration, 1) = 0
        arrProducts(PRODUCT.PolicyFee, 1) = 0
        arrProducts(PRODUCT.Frequency, 1) = 0

        arrProducts(PRODUCT.YRTtoLevelYear, 1) = 0
        arrProducts(PRODUCT.DBTypeNumber, 1) = 0
        arrProducts(PRODUCT.CalendarYear, 1) = 0
        arrProducts(PRODUCT.MonthsSinceIssue, 1) = 0
        arrProducts(PRODUCT.VolumeBanding, 1) = 0
        arrProducts(PRODUCT.RateScaleRow, 1) = 0
        arrProducts(PRODUCT.JointOption, 1) = 0
        arrProducts(PRODUCT.reserved2, 1) = 0
        arrProducts(PRODUCT.DefermentPeriod, 1) = 0
        arrProducts(PRODUCT.GuaranteedPeriod, 1) = 0
        arrProducts(PRODUCT.IncomeIndexRate, 1) = 0
        arrProducts(PRODUCT.reserved6, 1) = 0
        arrProducts(PRODUCT.reserved7, 1) = 0
        arrProducts(PRODUCT.COIRate, 1) = 0
        arrProducts(PRODUCT.AdminFeeFactor, 1) = 0
        arrProducts(PRODUCT.ClientFractionalMonth, 1) = 0


        arrProducts(PRODUCT.SpouseFractionalMonth, 1) = 0
        arrProducts(PRODUCT.InitialInterest, 1) = 0
        arrProducts(PRODUCT.InitialInterestDuration, 1) = 0
        arrProducts(PRODUCT.FloorInterest, 1) = 0
        arrProducts(PRODUCT.GradingPeriodEndYear, 1) = 0
        arrProducts(PRODUCT.reserved16, 1) = 0
        arrProducts(PRODUCT.reserved17, 1) = 0
        '        
        arrProducts(PRODUCT.NumberofLives, 1) = 1
        arrProducts(PRODUCT.Life1ID, 1) = 1
        arrProducts(PRODUCT.Life1Age, 1) = 0
        arrProducts(PRODUCT.Life1Sex, 1) = 0
        arrProducts(PRODUCT.Life1Smoke, 1) = 0
        arrProducts(PRODUCT.Life1FlatPer1000, 1) = 0
        arrProducts(PRODUCT.Life1FlatPer1000Duration, 1) = 0
        arrProducts(PRODUCT.Life1MultipleRating, 1) = 0
        arrProducts(PRODUCT.Life1MultipleRatingDuration, 1) = 0
        arrProducts(PRODUCT.Life1DateOfBirth, 1) = 0
        arrProducts(PRODUCT.ReductionOnClient, 1) = 0
        arrProducts(PRODUCT.Life1Reserved2, 1) = 0
        arrProducts(PRODUCT.Life1Reserved3, 1) = 0
        arrProducts(PRODUCT.Life1Reserved4, 1) = 0
        arrProducts(PRODUCT.Life1Reserved5, 1) = 0
        arrProducts(PRODUCT.Life1Reserved6, 1) = 0

    End Sub
    ''' <summary>
    ''' The array is passed ByVal, but an array is a reference type, so these writes land in the
    ''' caller's arrClient. MultipleRating and its duration are set to 100.
    ''' </summary>
    Private Sub FillClient(ByVal arr2Client(,) As Double)

        arr2Client(CLIENT.ClientIdNumber, 1) = 1
        arr2Client(CLIENT.age, 1) = 0
        arr2Client(CLIENT.sex, 1) = 0
        arr2Client(CLIENT.FlatPer1000, 1) = 0
        arr2Client(CLIENT.FlatPer1000Duration, 1) = 0
        arr2Client(CLIENT.MultipleRating, 1) = 100
        arr2Client(CLIENT.MultipleRatingDuration, 1) = 100
        arr2Client(CLIENT.SmokingClass, 1) = 0
    End Sub
    ''' <summary>
    ''' Zeroes years 1 to MAX_YEAR in columns 1 to 3, leaving row 0 and column 0 as declared.
    ''' </summary>
    Private Sub FillCustom(ByRef arr2Custom(,) As Double)

        ' initialize values = 0 in calcengine
        For i As Integer = 1 To MAX_YEAR
            arr2Custom(i, 1) = 0
            arr2Custom(i, 2) = 0
            arr2Custom(i, 3) = 0
        Next
    End Sub
    ''' <summary>
    ''' Labels positions in the names array, using FUND enum values for positions 1, 2 and 31 and
    ''' literal indexes elsewhere. Every other position stays Nothing.
    ''' </summary>
    Private Sub FillNamesArray(ByRef arr() As String)
        'error if missing name
        arr(FUND.InterestRatePosition) = "GeneralFund" 'a guaranteed fund so calc engine knows if need to add back filledfromsfbyyieldtaxedopen
        arr(FUND.FundNumber) = "SideFund"

        arr(11) = "FundValue"  'fund value to start calculation
        arr(12) = "Deposit"
        arr(13) = "Payout"
        arr(14) = "DepDur"


        arr(26) = "GMWB"

        arr(FUND.intScen1Yr1) = "UL"

    End Sub
    ''' <summary>
    ''' Sets years 1 to MAX_YEAR to 0, so no modal premium is scheduled. ByVal still writes through
    ''' to the caller's array.
    ''' </summary>
    Private Sub FillModalPremiumArray(ByVal arr() As Double)

        For i As Integer = 1 To MAX_YEAR
            arr(i) = 0
        Next
    End Sub

    ''' <summary>
    ''' Copies ad hoc payout rows from the ACEAdHocPayout table into the yearly withdrawal array.
    ''' For the matching company, the first column of each row is a year key placed relative to row
    ''' 0, so keys 60, 61 and 62 land at indexes 1, 2 and 3. Otherwise row 0 is skipped, row i goes
    ''' to index i + 1, and its value is added to SumAdHocPayout.
    ''' </summary>
    Private Sub FillAnnualWithdrawlArray(ByRef arr() As Double)

        Dim dt As DataTable = CType(UDT.ControlList("ACEAdHocPayout"), DataTable)
        Dim scenario As Integer
        Dim maxscen As Integer
        Dim yearj As Integer = 1


        'CHECK IF ADDING STARTING AGE
        If companyname = "COOP" Then
            ' For that company's immediate-income case, yearj is 0, so row 0 itself is copied. In
            ' its other cases row 0 only sets the base key and copying starts at row 1.
            If GetUDTValue("cboCalcWhat") = "C_ImmediateIncome" Then
                scenario = 1
                maxscen = 1
                yearj = 0
            Else
                scenario = 2
                maxscen = 2
            End If
        Else
            scenario = 2
            maxscen = 2
        End If

        If companyname = "COOP" Then
            ' This branch places values by year key and does not add to SumAdHocPayout.
            For i As Integer = yearj To Math.Min(dt.Rows.Count - 1, arr.Length - 2)
                Dim yearIndex As Integer = CType(dt.Rows(i).Item(0) - (dt.Rows(0).Item(0)) + 1, Integer)
                arr(yearIndex) = CType(dt.Rows(i).Item("Value1"), Double)
            Next
        Else
            ' The limit min(rows - 1, arr.Length - 2) is at most 109 for the 111-element array,
            ' which keeps index i + 1 within MAX_YEAR.
            For i As Integer = 1 To Math.Min(dt.Rows.Count - 1, arr.Length - 2)
                arr(scenario) = CType(dt.Rows(i).Item("Value1"), Double)
                SumAdHocPayout += CType(arr(scenario), Double)
                scenario += 1
            Next
        End If
    End Sub
    ''' <summary>
    ''' Index 1 holds the current savings, and ad hoc deposit rows 1 onward go to indexes 2 onward;
    ''' row 0 of the table is not copied. SumAdHocDeposit gains every copied value plus the current
    ''' savings, so savings of 10000 with rows of 500 and 700 add 11200.
    ''' </summary>
    Private Sub FillAdditionalPremiumArray(ByVal arr() As Double)

        Dim scenario As Integer
        Dim dt As DataTable = CType(UDT.ControlList("ACEAdHocPremium"), DataTable)
        arr(1) = Me.GetUDTValue_Double("txtCurrSav")
        scenario = 2

        ' The same limit as in the payout fill keeps index i + 1 at or below 110.
        For i As Integer = 1 To Math.Min(dt.Rows.Count - 1, arr.Length - 2)
            arr(scenario) = CType(dt.Rows(i).Item("Value1"), Double)
            SumAdHocDeposit += CType(arr(scenario), Double)
            scenario += 1
        Next
        Dim SumX As Double = Me.GetUDTValue_Double("txtCurrSav")
        SumAdHocDeposit += SumX
    End Sub


    ''' <summary>
    ''' Repeats one marginal tax rate for every year 1 to MAX_YEAR. The stored value is converted
    ''' with CType directly, so a null entry gives 0 and non-numeric text raises a conversion error.
    ''' </summary>
    Private Sub FillOwnersmarginaltaxrate(ByRef arr() As Double)
        Dim i As Integer

        Dim ownermargintaxrate As Double = CType(UDT.ControlList("txtClMTR"), Double)

        For i = 1 To MAX_YEAR
            arr(i) = ownermargintaxrate
        Next i
    End Sub

    ''' <summary>
    ''' Row 1 of both funds holds 31, the row where yearly interest rates start (FUND.intScen1Yr1).
    ''' Row 3 is 100 for both funds. Rows 4 and 5, the modal and additional premium allocations, are
    ''' 100 for fund 1 only, so fund 2's allocation rows stay 0.
    ''' </summary>
    Private Sub FillFundArray(ByRef arr2(,) As Double)

        arr2(FUND.InterestRatePosition, 1) = FUND.intScen1Yr1
        arr2(FUND.InterestRatePosition, 2) = FUND.intScen1Yr1

        arr2(FUND.FundNumber, 1) = 1
        arr2(FUND.FundNumber, 2) = 2


        arr2(3, 1) = 100
        arr2(3, 2) = 100
        '
        arr2(4, 1) = 100
        '
        arr2(5, 1) = 100


        ' Zeroes fund 1 from row 31, read from row 1 above, up to index MAX_YEAR, which covers
        ' rows 31 to 110.
        For i As Integer = CInt(arr2(FUND.InterestRatePosition, 1)) To MAX_YEAR
            arr2(i, 1) = 0
        Next
    End Sub

#End Region

#Region "common methods"

    ''' <summary>
    ''' Returns the difference in calendar years only, ignoring month and day, so any birth date in
    ''' year Y gives 40 on any date in year Y + 40. Against a 31 December date, as FillGeneral uses,
    ''' that equals the age reached during that year.
    ''' </summary>
    Public Function GetAge(ByVal Bdate As Date, ByVal DateToday As Date) As Integer

        ' A date is passed in, and the function will calculate the client age
        '  from it.
        Dim Iage As Integer

        ' CALCULATE AGE
        Iage = DateToday.Year - Bdate.Year

        Return Iage

    End Function


    ''' <summary>
    ''' Builds year*10000 + month*100 + day by joining zero-padded parts, so month 3 and day 5
    ''' become the digits 0305 after the four-digit year.
    ''' </summary>
    Public Function GetYYYYMMDD(ByVal d As Date) As Double

        Dim YYYY As String
        Dim MM, DD As String
        Dim YYYYMMDD As String
        Dim rtn As Double

        YYYY = Format(Year(d), "0000")
        MM = Format(Month(d), "00")
        DD = Format(Day(d), "00")

        YYYYMMDD = YYYY & MM & DD
        rtn = Convert.ToDouble(YYYYMMDD)
        Return rtn
    End Function

    ''' <summary>
    ''' Applies the same encoding to text. IsDate checks it and Date.Parse reads it, both under the
    ''' current culture, and any text IsDate rejects gives 0.
    ''' </summary>
    Public Function GetYYYYMMDD(ByVal s As String) As Double

        Dim rtn As Double

        If IsDate(s) Then
            Dim YYYY As String
            Dim MM, DD As String
            Dim YYYYMMDD As String

            Dim dt As Date = Date.Parse(s)

            YYYY = Format(Year(dt), "0000")
            MM = Format(Month(dt), "00")
            DD = Format(Day(dt), "00")

            YYYYMMDD = YYYY & MM & DD
            rtn = Convert.ToDouble(YYYYMMDD)
        Else
            rtn = 0
        End If

        Return rtn
    End Function
    ''' <summary>
    ''' Maps province codes to 1 to 13. C_Federal and any unmatched code, including one that differs
    ''' in spelling or case, give 14, so the key C_Sakatchewan must arrive exactly as written here.
    ''' </summary>
    Public Function GetProvinceCode(ByVal pc As String) As Integer

        Dim rtn As Integer = 14
        Select Case pc
            Case "C_Alberta" : rtn = 1
            Case "C_BritishColumbia" : rtn = 2
            Case "C_Manitoba" : rtn = 3
            Case "C_NewBrunswick" : rtn = 4
            Case "C_Newfoundland" : rtn = 5
            Case "C_NWT" : rtn = 6
            Case "C_NovaScotia" : rtn = 7
            Case "C_Ontario" : rtn = 8
            Case "C_PEI" : rtn = 9
            Case "C_Quebec" : rtn = 10
            Case "C_Sakatchewan" : rtn = 11
            Case "C_Yukon" : rtn = 12
            Case "C_Nunavut" : rtn = 13
            Case "C_Federal" : rtn = 14
        End Select

        Return rtn
    End Function


    ''' <summary>
    ''' Maps the fixed-percentage allocation codes to 1 (100% fixed) through 6 (20% fixed); anything
    ''' else gives 0.
    ''' </summary>
    Public Function GetPortfolioAllocation(ByVal pa As String) As Integer

        Dim rtn As Integer = 0
        Select Case pa
            Case "C_PA_100%Fixed" : rtn = 1
            Case "C_PA_80%Fixed" : rtn = 2
            Case "C_PA_60%Fixed" : rtn = 3
            Case "C_PA_50%Fixed" : rtn = 4
            Case "C_PA_40%Fixed" : rtn = 5
            Case "C_PA_20%Fixed" : rtn = 6
            Case Else : rtn = 0
        End Select
        Return rtn
    End Function
    ''' <summary>
    ''' Codes are numbered within each allocation's own list, so the same sequence can give
    ''' different numbers. C_SOR_MedVolatility is 3 under 80% and 60% fixed but 2 under 50% and 40%
    ''' fixed, and C_SOR_Historical is 4 under 60% and 40% but 3 under 20%. C_SOR_FixedRate is 1 in
    ''' every list. A sequence not offered for that allocation, or an unknown allocation, gives 0.
    ''' </summary>
    Public Function GetSequenceOfReturns(ByVal PA As String, ByVal sor As String) As Integer

        Dim rtn As Integer = 0
        Select Case PA
            Case "C_PA_100%Fixed"
                Select Case sor
                    Case "C_SOR_FixedRate" : rtn = 1
                    Case "C_SOR_LowVolatility" : rtn = 2
                    Case Else : rtn = 0
                End Select

            Case "C_PA_80%Fixed"
                Select Case sor
                    Case "C_SOR_FixedRate" : rtn = 1
                    Case "C_SOR_LowVolatility" : rtn = 2
                    Case "C_SOR_MedVolatility" : rtn = 3
                    Case Else : rtn = 0
                End Select

            Case "C_PA_60%Fixed"
                Select Case sor
                    Case "C_SOR_FixedRate" : rtn = 1
                    Case "C_SOR_LowVolatility" : rtn = 2
                    Case "C_SOR_MedVolatility" : rtn = 3
                    Case "C_SOR_Historical" : rtn = 4
                    Case Else : rtn = 0
                End Select

            Case "C_PA_50%Fixed"
                Select Case sor
                    Case "C_SOR_FixedRate" : rtn = 1
                    Case "C_SOR_MedVolatility" : rtn = 2
                    Case "C_SOR_HighVolatility" : rtn = 3
                    Case "C_SOR_CdnBalanced" : rtn = 4
                    Case "C_SOR_StrongEarlyReturns" : rtn = 5
                    Case "C_SOR_PoorEarlyReturns" : rtn = 6
                    Case Else : rtn = 0
                End Select

            Case "C_PA_40%Fixed"
                Select Case sor
                    Case "C_SOR_FixedRate" : rtn = 1
                    Case "C_SOR_MedVolatility" : rtn = 2
                    Case "C_SOR_HighVolatility" : rtn = 3
                    Case "C_SOR_Historical" : rtn = 4
                    Case "C_SOR_GblBalanced" : rtn = 5
                    Case "C_SOR_StrongEarlyReturns" : rtn = 6
                    Case "C_SOR_PoorEarlyReturns" : rtn = 7
                    Case Else : rtn = 0
                End Select

            Case "C_PA_20%Fixed"
                Select Case sor
                    Case "C_SOR_FixedRate" : rtn = 1
                    Case "C_SOR_HighVolatility" : rtn = 2
                    Case "C_SOR_Historical" : rtn = 3
                    Case "C_SOR_StrongEarlyReturns" : rtn = 4
                    Case "C_SOR_PoorEarlyReturns" : rtn = 5
                    Case Else : rtn = 0
                End Select
            Case Else
                rtn = 0
        End Select
        Return rtn
    End Function

    ''' <summary>
    ''' The three locked-in account codes share 3; any other code gives 0.
    ''' </summary>
    Public Function GetDepProduct(ByVal dp As String) As Integer

        Dim rtn As Integer = 0
        Select Case dp
            Case "C_RRSP" : rtn = 1
            Case "C_Non-RRSP" : rtn = 2
            Case "C_RPP_LIRA", "C_LIRA", "C_LRSP" : rtn = 3
            Case "C_GroupRRSP" : rtn = 4
            Case Else : rtn = 0
        End Select
        Return rtn
    End Function
    ''' <summary>
    ''' RRIF and PRIF share 10. GetWithdrawalMethod holds an identical table.
    ''' </summary>
    Public Function GetPayoutProduct(ByVal pp As String) As Integer

        Dim rtn As Integer = 0
        Select Case pp
            Case "C_RRIF" : rtn = 10
            Case "C_PRIF" : rtn = 10
            Case "C_SWP" : rtn = 11
            Case "C_LIF" : rtn = 12
            Case "C_LRIF" : rtn = 13
            Case Else : rtn = 0
        End Select

        Return rtn
    End Function
    Public Function GetWithdrawalMethod(ByVal wm As String) As Integer

        Dim rtn As Integer = 0
        Select Case wm
            Case "C_RRIF" : rtn = 10
            Case "C_PRIF" : rtn = 10
            Case "C_SWP" : rtn = 11
            Case "C_LIF" : rtn = 12
            Case "C_LRIF" : rtn = 13
            Case Else : rtn = 0
        End Select

        Return rtn
    End Function

    ''' <summary>
    ''' Converts a choice to payments per year: 12, 4, 2 or 1. An unknown or empty choice gives 0,
    ''' which FillGeneral sends as it is.
    ''' </summary>
    Public Function GetFrequency(ByVal f As String) As Integer

        Dim rtn As Integer = 0
        Select Case f

            Case "C_Monthly" : rtn = 12
            Case "C_Quarterly" : rtn = 4
            Case "C_Semi-Annually" : rtn = 2
            Case "C_Annually" : rtn = 1
        End Select
        Return rtn
    End Function

    ''' <summary>
    ''' Clamps days 29 to 31 to the 28th of the same month and year. The date is rebuilt from
    ''' year/month/28 text, so CType parses it under the current culture.
    ''' </summary>
    Public Function Get28Date(ByVal d As Date) As Date

        Dim rtn As Date

        If d.Day > 28 Then
            rtn = CType(d.Year.ToString & "/" & d.Month.ToString & "/" & "28", Date)
        Else
            rtn = d
        End If
        Return rtn
    End Function

    ''' <summary>
    ''' Moves days 29 to 31 to the first of the following month. The year comes from the shifted
    ''' date, so day 31 of month 12 becomes day 1 of month 1 in the next year, and DateAdd still
    ''' advances one month when the target month is shorter. Days up to 28 pass through unchanged.
    ''' </summary>
    Public Function Get293031Date(ByVal d As Date) As Date

        Dim rtn As Date
        If d.Day > 28 Then
            Dim temp2 As Date = DateAdd(DateInterval.Month, 1, d)
            rtn = CType(temp2.Year.ToString & "/" & temp2.Month.ToString & "/" & "01", Date)
        Else
            rtn = d
        End If
        Return rtn
    End Function

#End Region

End Class
