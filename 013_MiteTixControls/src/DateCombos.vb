' A user control that picks a date with three combo boxes for year, month and day, and keeps the
' result in ValueValue between MinDateValue and MaxDateValue. RefreshCombos fills the lists on
' Load and whenever a bound changes. The Value setter clamps a date and pushes it into the combos
' through SetCombos. Each combo's SelectedIndexChanged handler reshapes the day list where needed
' and calls GetDate, which rebuilds ValueValue from the three selections, moves the old value into
' PreviousValueValue and sets IsChangedValue. ResetChangeFlag makes the current value the baseline
' for that flag.
Imports System.ComponentModel

<Serializable()> _
Partial Public Class DateCombos
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Upper bound for every day list. RefreshCombos fills 1 to this value and the month
    ''' handler takes the smaller of this and the month length, so with 31 every month offers
    ''' all of its days.
    ''' </summary>
    Public MaxLastDayOfMonth As Integer = 31
    ''' <summary>
    ''' Index 0 is January, so a month combo's SelectedIndex plus one is the month number that
    ''' GetDate uses. The list shown depends on Language.
    ''' </summary>
    Private EnglishMonths() As String = {"Jan", "Feb", "Mar", "Apr", "May", "Jun", "Jul", "Aug", "Sep", "Oct", "Nov", "Dec"}
    Private FrenchMonths() As String = {"jan", "fév", "mar", "avr", "mai", "jui", "jui", "aoû", "sep", "oct", "nov", "déc"}
    Private Years() As String

#Region "DateCombos.vb"
    '-------------------------------------------------------------------------------
    ' Module      : MiteTixControlsDateCombos
    '-------------------------------------------------------------------------------
#End Region

#Region "Declarations"

    ''' <summary>
    ''' These bounds clamp Value and set the first and last entries of the year list; the string
    ''' literals are converted to Date implicitly.
    ''' </summary>
    Protected MaxDateValue As Date = "2100/12/31"
    Protected MinDateValue As Date = "1900/1/1"

    ''' <summary>
    ''' Nothing for a Date is the default Date value; GetDate stores it whenever the three combos do
    ''' not make a complete, real date.
    ''' </summary>
    Protected ValueValue As Date = Nothing
    Protected PreviousValueValue As Date = Nothing
    ''' <summary>
    ''' This is set only by CheckValueChange and cleared by ResetChangeFlag, so it reports a change
    ''' since the last reset, not since the last edit.
    ''' </summary>
    Protected IsChangedValue As Boolean = False
    Protected IsEditedValue As Boolean = False

    Protected PromptMessageValue As String = ""
    Protected ValidationErrorMessageValue As String = ""
    Protected F1HelpMessageValue As String = ""
    ''' <summary>
    ''' This is only stored and returned here; nothing in this class writes to it.
    ''' </summary>
    Protected StatusBarControlObject As Control
    Protected LanguageValue As LanguageTypes = LanguageTypes.English
    Protected CaptionValue As String = ""
    Protected RetainValueValue As Boolean = False
    Protected ControlTypeValue As ControlType

#End Region '

#Region "Property Procedures"

    '********************************************************************************
    ' Property Name     : ControlType  
    '********************************************************************************
    <Category("MiteTix")> _
    <DefaultValue(0)> _
    <Browsable(True)> _
    <Description("")> Public Property ControlType() As ControlType
        Get
            Return ControlTypeValue
        End Get
        Set(ByVal Value As ControlType)
            ControlTypeValue = Value
        End Set
    End Property

    '********************************************************************************
    ' Property Name     : RetainValue  
    '********************************************************************************
    <Category("MiteTix")> _
    <DefaultValue(True)> _
    <Browsable(True)> _
    <Description("")> Public Property RetainValue() As Boolean
        Get
            Return RetainValueValue
        End Get
        Set(ByVal Value As Boolean)
            RetainValueValue = Value
        End Set
    End Property

    '********************************************************************************
    ' Property Name     : Caption 
    '********************************************************************************
    <Browsable(False)> Public Property Caption() As String
        Get
            Return CaptionValue
        End Get
        Set(ByVal Value As String)
            CaptionValue = Value
        End Set
    End Property

    '********************************************************************************
    '   Property Name : Language
    '********************************************************************************
    <Category("MiteTix")> _
    <DefaultValue(True)> _
    <Description("Language Setting")> Public Property Language() As LanguageTypes
        Get
            Language = LanguageValue
        End Get
        Set(ByVal Value As LanguageTypes)
            LanguageValue = Value
            ' The month list is rebuilt at once so that the names switch language while the
            ' selected month index is kept.
            ResetMonthCombo(LanguageValue)
        End Set
    End Property

    '********************************************************************************
    ' Property Name : PreviousValue
    '********************************************************************************
    <Category("MiteTix")> _
    <DefaultValue(0)> _
    <Description("Value (String) Behind")> _
        ReadOnly Property PreviousValue() As String
        Get
            ' The stored Date is converted implicitly to a String on return.
            PreviousValue = PreviousValueValue
        End Get
    End Property

    '********************************************************************************
    ' Property Name : IsChanged
    '********************************************************************************
    <Category("MiteTix")> _
    <DefaultValue(True)> _
    <Description("Is Value Changed ")> _
        ReadOnly Property IsChanged() As Boolean
        Get
            IsChanged = IsChangedValue
        End Get
    End Property

    '********************************************************************************
    ' Property Name     : StatusBarControl 
    '********************************************************************************
    <Category("MiteTix")> _
    <DefaultValue("")> _
    <Description("StatusBar Control")> Public Property StatusBarControl() As Control
        Get
            StatusBarControl = StatusBarControlObject
        End Get
        Set(ByVal Value As Control)
            StatusBarControlObject = Value
        End Set
    End Property

    '********************************************************************************
    ' Property Name     : PromptMessage 
    ' Description * Prompt Message. This value is used for message on status bar. **
    '********************************************************************************
    <Category("MiteTix")> _
    <DefaultValue("")> _
    <Description("Prompt Message. This value is used for message on status bar.")> _
    Public Property PromptMessage() As String
        Get
            PromptMessage = PromptMessageValue
        End Get
        Set(ByVal Value As String)
            PromptMessageValue = Value
        End Set
    End Property

    '********************************************************************************
    ' Property Name     : ValidationErrorMessage 
    ' Description * Validation Message. **
    '********************************************************************************
    <Category("MiteTix")> _
    <DefaultValue("")> _
    <Description("Validation Error Message. This value is used for message on status bar.")> _
    Public Property ValidationErrorMessage() As String
        Get
            ValidationErrorMessage = ValidationErrorMessageValue
        End Get
        Set(ByVal Value As String)
            ValidationErrorMessageValue = Value
        End Set
    End Property

    '********************************************************************************
    ' Property Name     : F1HelpMessage 
    ' Description * Help Message. This value is used for help message. **
    '********************************************************************************
    <Category("MiteTix")> _
    <DefaultValue("")> _
    <Description("F1 Help message. This value shows when click F1.")> _
    Public Property F1HelpMessage() As String
        Get
            F1HelpMessage = F1HelpMessageValue
        End Get
        Set(ByVal Value As String)
            F1HelpMessageValue = Value
        End Set
    End Property

    '********************************************************************************
    ' Property Name : Value
    ' Description   : Set or Get DateTime
    '********************************************************************************
    Public Property Value() As Date
        Get
            Value = ValueValue
        End Get
        Set(ByVal Value As Date)
            ' Out-of-range dates are clamped rather than rejected; with the default bounds,
            ' 1850-06-01 becomes 1900-01-01.
            If MinDateValue > Value Then Value = MinDateValue
            If MaxDateValue < Value Then Value = MaxDateValue
            PreviousValueValue = ValueValue
            ValueValue = Value
            ' Selecting the combos raises their SelectedIndexChanged handlers, and each of them
            ' calls GetDate, which rebuilds ValueValue from the combos and moves
            ' PreviousValueValue again.
            SetCombos(ValueValue)

        End Set
    End Property

    '********************************************************************************
    '   Property Name : MaxDate 
    '   Description   : Set or Get DateTime
    '********************************************************************************
    Public Property MaxDate() As Date
        Get
            MaxDate = MaxDateValue
        End Get
        Set(ByVal Value As Date)
            MaxDateValue = Value
            ' RefreshCombos clears every list, so all selections are lost; Value has to be set
            ' again afterwards to show a date.
            RefreshCombos()
        End Set
    End Property

    '********************************************************************************
    '   Property Name : MinDate 
    '   Description   : Set or Get DateTime
    '********************************************************************************
    Public Property MinDate() As Date
        Get
            MinDate = MinDateValue
        End Get
        Set(ByVal Value As Date)
            MinDateValue = Value
            RefreshCombos()
        End Set
    End Property

    ''' <summary>
    ''' Builds an eight-digit key from the current value; for 2005-03-07 the result is "20050307",
    ''' with month and day padded to two digits.
    ''' </summary>
    Private Function GetYYYYMMDD() As String
        Dim YYYYMMDD As String
        Dim YYYY As String = ValueValue.Year
        Dim MM As String = Format(ValueValue.Month, "00")
        Dim DD As String = Format(ValueValue.Day, "00")
        YYYYMMDD = YYYY & MM & DD
        Return YYYYMMDD
    End Function

    Private Sub SetYears()
        ' A bound that equals the default Date is treated as unset and is replaced by the standard
        ' limit before the year list is built.
        If MinDateValue = Nothing Then
            MinDateValue = "1900/1/1"
        End If
        If MaxDateValue = Nothing Then
            MaxDateValue = "2100/12/31"
        End If
        ' An array declared with upper bound n holds n+1 items, so for 1900 to 2100 the bound is
        ' 200 and the list has 201 years.
        Years = New String(DateAndTime.Year(MaxDateValue) - DateAndTime.Year(MinDateValue)) {}

        Dim I As Integer
        For I = 0 To DateAndTime.Year(MaxDateValue) - DateAndTime.Year(MinDateValue)
            Years(I) = DateAndTime.Year(MinDateValue) + I
        Next

    End Sub

    '********************************************************************************
    ' Event: GetDate
    '********************************************************************************
    Private Function GetDate() As Date
        Dim DD As String = String.Empty
        Dim MM As String = String.Empty
        Dim YYYY As String = String.Empty
        Dim DateValue As String

        ' W stays True only if all three combos have a selection; any combo at -1 makes the result
        ' Nothing.
        Dim W As Boolean = True

        If cmbYYYY.SelectedIndex > -1 Then
            W = W And True
            YYYY = cmbYYYY.SelectedItem.ToString()
        Else
            W = W And False
        End If

        If cmbMM.SelectedIndex > -1 Then
            W = W And True
            ' The month and day numbers come from list positions, not from item text. Month index
            ' 1 gives "2", and day index 28 gives "29".
            MM = (cmbMM.SelectedIndex + 1)
        Else
            W = W And False
        End If

        If cmbDD.SelectedIndex > -1 Then
            W = W And True
            DD = (cmbDD.SelectedIndex + 1)
        Else
            W = W And False
        End If


        If W Then
            ' For example, year 2001, month index 1 and day index 28 give "2001/2/29". IsDate
            ' rejects that string, so ValueValue becomes Nothing.
            DateValue = YYYY & "/" & MM & "/" & DD
            'If dateValue is correct, set ValueValue with DateValue
            If IsDate(DateValue) Then
                PreviousValueValue = ValueValue
                ValueValue = CDate(DateValue)
            Else
                'Encounter Error... like 2001/02/29.  This will set Nothing to ValueValue.
                PreviousValueValue = ValueValue
                ValueValue = Nothing
            End If
        Else
            PreviousValueValue = ValueValue
            ValueValue = Nothing
        End If

        ' PreviousValueValue has just been given the old value, so this tests for a real change.
        ' When the date is the same, CheckValueChange is not called and IsChangedValue keeps its
        ' earlier state.
        If ValueValue <> PreviousValueValue Then CheckValueChange()

        Return ValueValue
    End Function

    ''' <summary>
    ''' Decides whether February has 28 or 29 days for the selected year by testing whether
    ''' "YYYY/02/29" parses as a date. For example, 2000 gives 29 and 1900 gives 28. With no year
    ''' selected, the result is 28.
    ''' </summary>
    Private Function GetLastFebruaryDay() As Integer
        Dim ReturnValue As Integer = 28
        If cmbYYYY.SelectedItem Is Nothing Then
            ReturnValue = 28
        Else
            Dim YYYY As String = cmbYYYY.SelectedItem.ToString
            Dim testDateValue As String = YYYY & "/02/29"
            If IsDate(testDateValue) Then
                ReturnValue = 29
            Else
                ReturnValue = 28
            End If
        End If

        Return ReturnValue
    End Function

    Private Sub SetCombos(ByVal d As Date)
        Dim YYYY As Integer = d.Year
        Dim MM As Integer = d.Month
        Dim DD As Integer = d.Day

        ' When an assignment fails, for example because the year is not in the list or the lists
        ' are still empty before Load, that assignment is skipped and the next one is still tried.
        On Error Resume Next
        ' The year is matched by its text, because the year list holds strings made by SetYears.
        Me.cmbYYYY.SelectedItem = YYYY.ToString
        ' Month and day are selected by position. Day 31 needs a day list of at least 31 items,
        ' which depends on the last month handler run.
        Me.cmbMM.SelectedIndex = (MM - 1)
        Me.cmbDD.SelectedIndex = (DD - 1)
    End Sub

    '********************************************************************************
    ' Reload the month names for the current language
    '********************************************************************************
    Public Sub ResetMonthCombo(ByVal LanguageValue As LanguageTypes)
        ' The index is saved first, because clearing the items drops the selection; it is restored
        ' after the new names are added.
        Dim index As Integer = Me.cmbMM.SelectedIndex
        Me.cmbMM.Items.Clear()
        ' The list is chosen from the Language property, not from the parameter. For a language
        ' other than these two, the month list stays empty.
        Select Case Language
            Case LanguageTypes.English
                Me.cmbMM.Items.AddRange(EnglishMonths)
            Case LanguageTypes.French
                Me.cmbMM.Items.AddRange(FrenchMonths)
        End Select
        Me.cmbMM.SelectedIndex = index

    End Sub

    '********************************************************************************
    ' Methods Name : CheckValueChange
    ' Description  : Check Change to set IsChanged
    '********************************************************************************
    Private Sub CheckValueChange()
        ' Value equality alone decides the flag; two Nothing dates count as unchanged.
        If ValueValue <> PreviousValueValue Then
            IsChangedValue = True
        Else
            IsChangedValue = False
        End If
    End Sub

    '********************************************************************************
    ' Methods Name : ResetChangeFlag
    ' Description  : Reset ChangeFlag and PreviousValue
    '********************************************************************************
    Public Sub ResetChangeFlag()
        ' The current value becomes the baseline, so the next GetDate reports a change only
        ' against it.
        IsChangedValue = False
        PreviousValueValue = ValueValue
    End Sub

    '********************************************************************************
    ' Methods Name : HideYear
    ' Description  : HideYear
    '********************************************************************************
    ''' <summary>
    ''' To Hide YearComboBox 
    ''' </summary>
    Public Sub HideYear()
        ' Only the year combo is hidden; its selection still takes part in GetDate, so a complete
        ' date still needs a selected year.
        Me.cmbYYYY.Visible = False
    End Sub

    '********************************************************************************
    ' Methods Name : ShowYear
    ' Description  : ShowYear
    '********************************************************************************
    ''' <summary>
    ''' To Show YearComboBox 
    ''' </summary>
    Public Sub ShowYear()
        Me.cmbYYYY.Visible = True
    End Sub

#End Region '

#Region "UserControl Events"

    '********************************************************************************
    ' Event: Load
    '********************************************************************************
    Private Sub MiteTixControlsDateCombos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The lists are empty until this first fill, so setting Value before Load cannot select
        ' anything.
        RefreshCombos()
    End Sub

    Public Sub RefreshCombos()
        cmbDD.Items.Clear()
        cmbMM.Items.Clear()
        cmbYYYY.Items.Clear()
        ' The years are rebuilt from the current bounds, so changing MinDate or MaxDate changes
        ' the year list on the next call.
        SetYears()

        cmbYYYY.Items.Clear()
        cmbYYYY.Items.AddRange(Years)
        Select Case Language
            Case LanguageTypes.English
                cmbMM.Items.AddRange(EnglishMonths)
            Case LanguageTypes.French
                cmbMM.Items.AddRange(FrenchMonths)
        End Select

        Dim I As Integer
        ' The day list starts at full length, 1 to MaxLastDayOfMonth. It is trimmed to the real
        ' month length only when the month selection changes.
        For I = 1 To Me.MaxLastDayOfMonth
            cmbDD.Items.Add(I)
        Next
    End Sub

    '********************************************************************************
    ' Event: cmbYYYY_SelectedIndexChanged
    '********************************************************************************
    Private Sub cmbYYYY_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbYYYY.SelectedIndexChanged
        ' Index 28 is day 29. When February is selected and the new year has no 29 February,
        ' the day list is cut to 28 entries and day 28 is selected.
        If (cmbDD.SelectedIndex = 28) _
            And (cmbMM.SelectedIndex = 1) _
            And (28 = GetLastFebruaryDay()) Then
            'Remove excess numbers
            cmbDD.Items.Clear()
            ' For example, with 2000-02-29 selected, picking 2001 rebuilds the list as days 1 to
            ' 28 and selects 28, giving 2001-02-28 instead of an invalid date.
            Dim I As Integer
            For I = 0 To 27
                cmbDD.Items.Add(I + 1)
            Next
            ' Clearing and reselecting the days raises the day handler, which runs GetDate before
            ' the call below.
            cmbDD.SelectedIndex = 27
        End If
        GetDate()
    End Sub

    '********************************************************************************
    ' Event: cmbMM_SelectedIndexChanged
    '********************************************************************************
    Private Sub cmbMM_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMM.SelectedIndexChanged
        Dim I As Integer
        ' The old day position is captured before the list is cleared, because clearing resets it
        ' to -1.
        Dim DD As Integer = cmbDD.SelectedIndex
        Dim newMax As Integer
        Dim d As Date
        ' The branch is chosen by month number. For example, index 3 is April and falls in the
        ' 30-day case.
        Select Case CInt(cmbMM.SelectedIndex + 1)
            Case 1, 3, 5, 7, 8, 10, 12
                cmbDD.Items.Clear()
                newMax = Math.Min(MaxLastDayOfMonth, 31)
                For I = 0 To newMax - 1
                    cmbDD.Items.Add(I + 1)
                Next
                ' The old position is kept unchanged here, since no shorter month can hold a
                ' larger day index.
                cmbDD.SelectedIndex = DD
            Case 4, 6, 9, 11
                cmbDD.Items.Clear()
                newMax = Math.Min(MaxLastDayOfMonth, 30)
                For I = 0 To newMax - 1
                    cmbDD.Items.Add(I + 1)
                Next
                ' A day past the end of the shorter month is pulled back to its last day. For
                ' example, day 31 (index 30) moving to April gives Min(29, 30) = 29, which is day
                ' 30. An unselected day (-1) stays unselected.
                cmbDD.SelectedIndex = Math.Min(newMax - 1, DD)
            Case 2
                cmbDD.Items.Clear()
                Dim FebMax As Integer = GetLastFebruaryDay()
                ' February's length depends on the selected year, so the same clamp gives day 28
                ' or 29.
                newMax = Math.Min(MaxLastDayOfMonth, FebMax)
                For I = 0 To newMax - 1
                    cmbDD.Items.Add(I + 1)
                Next
                cmbDD.SelectedIndex = Math.Min(newMax - 1, DD)
        End Select
        ' The date is rebuilt after the day list is reshaped, so ValueValue reflects the adjusted
        ' day.
        d = GetDate()
    End Sub

    '********************************************************************************
    ' Event: cmbDD_SelectedIndexChanged
    '********************************************************************************
    Private Sub cmbDD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDD.SelectedIndexChanged
        ' A day pick rebuilds ValueValue through GetDate, which also updates PreviousValueValue
        ' and the change flag.
        Dim newDate As Date = GetDate()
        If newDate > MaxDateValue Or newDate < MinDateValue Then
            'Message Box
        End If
    End Sub

#End Region


End Class
