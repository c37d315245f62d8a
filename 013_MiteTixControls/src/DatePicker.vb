' Composite date entry control that pairs the txtDate text box with a btnCalendar button opening a
' CalendarWindow, keeping the chosen date in ValueValue along with its year, month, day, age in
' whole years plus leftover months, and its dd/mm/yyyy text. Dates arrive through the Value
' setter, through txtDate's ValidationSucceeded event after typing, or from the calendar dialog.
' The typing and calendar paths check the date against both MinDate..MaxDate and MinAge..MaxAge,
' colour the text red on failure and raise ValidationSucceeded, ValidationFailed or
' DateValueChanged. Ages are measured up to the last day of the current month, and the
' MinAge/MaxAge and MinDate/MaxDate setters rewrite each other's backing fields. On Validating the
' control refreshes its entry in the RedFlagList named by RedFlagListID.
Partial Public Class DatePicker
    Implements IRedFlagable

    ''' <summary>
    ''' Holds the list ID, container name and description; the three matching properties only
    ''' forward to it.
    ''' </summary>
    Private _RedFlagImpl As New RedFlagImpl

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "------------- Declaration -------------"

    '====== Events declaration

    <System.ComponentModel.Category("MiteTix"), _
     System.ComponentModel.Description("Fires when the Text property is set to a value which is valid regarding the current partial regular expression pattern.")> _
    Public Event DateValueChanged As DateValueChangedDel
    <System.ComponentModel.Description("Fires when the Text property is set to a value which is valid regarding the current partial regular expression pattern."), _
     System.ComponentModel.Category("MiteTix")> _
    Public Event ValidationSucceeded As SuccessActionDel
    <System.ComponentModel.Category("MiteTix"), _
     System.ComponentModel.Description("Fires when the Text property is set to a value which is not valid regarding the current partial regular expression pattern.")> _
    Public Event ValidationFailed As FailedActionDel

    ' Error Flag List
    <System.ComponentModel.Category("MiteTix"), _
     System.ComponentModel.Description("Errors List ID"), _
     System.ComponentModel.DefaultValue("main")> _
    Public Property RedFlagListID() As String Implements IRedFlagable.RedFlagListID
        Get
            Return _RedFlagImpl.RedFlagListID
        End Get
        Set(ByVal Value As String)
            _RedFlagImpl.RedFlagListID = Value
        End Set
    End Property

    <System.ComponentModel.Category("MiteTix"), _
     System.ComponentModel.Description("Container")> _
    Public Property ContainerName() As String Implements IRedFlagable.ContainerName
        Get
            Return _RedFlagImpl.ContainerName
        End Get
        Set(ByVal Value As String)
            _RedFlagImpl.ContainerName = Value
        End Set
    End Property

    <System.ComponentModel.Category("MiteTix"), _
     System.ComponentModel.Description("Control Description")> _
    Public Property Description() As String Implements IRedFlagable.Description
        Get
            Return _RedFlagImpl.Description
        End Get
        Set(ByVal Value As String)
            _RedFlagImpl.Description = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns Nothing when no list ID is set, which DatePicker_Validating handles; otherwise the
    ''' list is looked up by ID through RedFlagListManager.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Function GetRedFlagList() As RedFlagList Implements IRedFlagable.GetRedFlagList
        Dim objList As RedFlagList

        objList = Nothing
        If RedFlagListID.Length > 0 Then
            objList = RedFlagListManager.GetList(RedFlagListID)
        End If
        Return objList
    End Function
    ''' <summary>
    ''' Builds the list entry through the RedFlagImpl helper from the control's name, container,
    ''' description, current Value and the MaxDate and MinDate bounds, passing the control itself
    ''' last.
    ''' </summary>
    Public Function CreateRedFlagItem() As RedFlagItem Implements IRedFlagable.CreateRedFlagItem
        Return _RedFlagImpl.CreateRedFlagItem(Me.Name, _
                                              ContainerName, _
                                              Description, _
                                              Value, _
                                              MaxDate, _
                                              MinDate, _
                                              0, _
                                              Me)
    End Function
    ''' <summary>
    ''' Valid only when the displayed text parses as dd/mm/yyyy and txtDate.Value falls inside
    ''' MinDate..MaxDate inclusive; unparsable text returns False without reaching the range test,
    ''' and the MinAge/MaxAge bounds are not applied here.
    ''' </summary>
    Public Function IsValueValid() As Boolean Implements IRedFlagable.IsValueValid
        Dim myValid As Boolean = False

        If IsDateString(DateFieldText) Then
            If ConvertStringToDate(txtDate.Value) >= MinDate And ConvertStringToDate(txtDate.Value) <= MaxDate Then
                myValid = True
            End If
        End If
        Return myValid
    End Function
    ''' <summary>
    ''' False while the control is disabled or hidden, so ValidateMinMaxAge and ValidateMinMaxValue
    ''' leave the colours alone in that state.
    ''' </summary>
    Public Function IsRedFlagEnabled() As Boolean Implements IRedFlagable.IsRedFlagEnabled
        Dim isEnabled As Integer
        If Not Me.Enabled OrElse Not Me.Visible Then
            isEnabled = 0
        Else
            isEnabled = 1
        End If
        Return isEnabled <> 0
    End Function

    'Controltype
    Private ControlTypeValue As ControlType
    <System.ComponentModel.Category("MiteTix"), _
    System.ComponentModel.Description(""), _
    System.ComponentModel.Browsable(True), _
    System.ComponentModel.DefaultValue(ControlType.Regular)> _
    Public Property ControlType() As ControlType
        Get
            Return ControlTypeValue
        End Get
        Set(ByVal Value As ControlType)
            ControlTypeValue = Value
        End Set
    End Property


    ''' <summary>
    ''' Raw text of the box, which can differ from Value after typed text was rejected, since a
    ''' rejected edit leaves ValueValue unchanged.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property DateFieldText() As String
        Get
            Return txtDate.Text
        End Get
    End Property
    Private CaptionValue As String = ""
    <System.ComponentModel.Browsable(False)> _
    Public Property Caption() As String
        Get
            Return CaptionValue
        End Get
        Set(ByVal Value As String)
            CaptionValue = Value
        End Set
    End Property

    'PromptValues Property
    Protected PromptValuesValue() As String
    <System.ComponentModel.Category("MiteTix"), _
     System.ComponentModel.Description("")> _
    Public Property PromptValues() As String()
        Get
            Return PromptValuesValue
        End Get
        Set(ByVal Value() As String)
            PromptValuesValue = Value
        End Set
    End Property

    'AutoHighlight Property
    Protected AutoHighlightValue As Boolean = True
    <System.ComponentModel.Category("MiteTix"), _
     System.ComponentModel.Description("Indicate whether the control's text is highlighted when focused."), _
     System.ComponentModel.DefaultValue(True)> _
    Public Property AutoHighlight() As Boolean
        Get
            Return AutoHighlightValue
        End Get
        Set(ByVal Value As Boolean)
            AutoHighlightValue = Value
            ' Mirrored into txtDate so the child control uses the same setting.
            txtDate.AutoHighlight = Value
        End Set
    End Property

    Protected DefaultDateValue As Date
    Protected AgeValue As Integer
    Protected AgeMonthValue As Integer
    Protected AllowValidateValue As Boolean = True

    <System.ComponentModel.Category("MiteTix"), _
     System.ComponentModel.Description("Age"), _
     System.ComponentModel.Browsable(False), _
     System.ComponentModel.DefaultValue(True)> _
    Public Property Age() As Integer
        Get
            Return AgeValue
        End Get
        Set(ByVal Value As Integer)
            AgeValue = Value
            ' Assigning an age directly zeroes AgeMonth; the date paths recompute both fields from
            ' the date through GetAgeMonth.
            AgeMonthValue = 0
        End Set
    End Property

    Protected YearValue As Integer
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property Year() As Integer
        Get
            Return YearValue
        End Get
    End Property

    Protected MonthValue As Integer
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property Month() As Integer
        Get
            Return MonthValue
        End Get
    End Property

    Protected DayValue As Integer
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property Day() As Integer
        Get
            Return DayValue
        End Get
    End Property

    <System.ComponentModel.Category("MiteTix"), _
      System.ComponentModel.Description("Month"), _
      System.ComponentModel.Browsable(False), _
      System.ComponentModel.DefaultValue(True)> _
    Public ReadOnly Property AgeMonth() As Integer
        Get
            Return AgeMonthValue
        End Get
    End Property

    Protected ValueValue As Date = Today
    ''' <summary>
    ''' Field initializers run in declaration order, so ValueValue already holds Today when this is
    ''' formatted.
    ''' </summary>
    Protected SelectedDateStringValue As String = FormatDate(ValueValue)
    <System.ComponentModel.Category("MiteTix"), _
     System.ComponentModel.Description("Language Setting"), _
     System.ComponentModel.Browsable(True), _
     System.ComponentModel.DefaultValue(True)> _
    Public ReadOnly Property SelectedDateString() As String
        Get
            ' Rebuilt from ValueValue on every read, so it stays current even where ValueValue is
            ' assigned without the Value setter, as in GetDOBfromAge.
            SelectedDateStringValue = FormatDate(ValueValue)
            Return SelectedDateStringValue
        End Get
    End Property

    <System.ComponentModel.Category("MiteTix"), _
     System.ComponentModel.Description("Current Value"), _
     System.ComponentModel.Browsable(True), _
     System.ComponentModel.DefaultValue(True)> _
    Public Property Value() As Date
        Get
            Return ValueValue
        End Get
        Set(ByVal Value As Date)
            ' No range check and no event here; the setter only keeps the derived fields and the
            ' text box in step with the new date.
            ValueValue = Value
            YearValue = ValueValue.Year
            MonthValue = ValueValue.Month
            DayValue = ValueValue.Day
            ' GetAgeMonth fills AgeValue and AgeMonthValue through its ByRef parameters and also
            ' returns the years, so AgeValue gets the same number twice; 40 whole months to the
            ' end of this month gives 3 and 4.
            AgeValue = GetAgeMonth(ValueValue, GetMonthEndDate(Today), AgeValue, AgeMonthValue)
            SelectedDateStringValue = FormatDate(ValueValue)
            txtDate.Value = SelectedDateStringValue.ToString
        End Set
    End Property

    Protected DefaultValueValue As Date = Today
    <System.ComponentModel.Category("MiteTix"), _
     System.ComponentModel.Description("Default Value"), _
     System.ComponentModel.Browsable(True)> _
    Public Property DefaultValue() As Date
        Get
            Return DefaultValueValue
        End Get
        Set(ByVal Value As Date)
            DefaultValueValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Baseline for IsChanged: the typing path stores the old date here before replacing it, and
    ''' ResetChangeFlag copies the current date in.
    ''' </summary>
    Protected PreviousValueValue As Date = Today
    Protected IsChangedValue As Boolean = False
    <System.ComponentModel.Category("MiteTix"), _
     System.ComponentModel.Description("Is Value Changed "), _
     System.ComponentModel.DefaultValue(True)> _
    Public ReadOnly Property IsChanged() As Boolean
        Get
            Return IsChangedValue
        End Get
    End Property

    Protected LanguageValue As LanguageTypes = LanguageTypes.English
    <System.ComponentModel.Category("MiteTix"), _
        System.ComponentModel.Description("Language Setting"), _
        System.ComponentModel.DefaultValue(True)> _
    Public Property Language() As LanguageTypes
        Get
            Return LanguageValue
        End Get
        Set(ByVal Value As LanguageTypes)
            LanguageValue = Value
            txtDate.Language = Value
        End Set
    End Property

    Protected StatusBarControlObject As Control 'declare status bar control
    <System.ComponentModel.Category("MiteTix"), _
        System.ComponentModel.Description("StatusBar Control"), _
        System.ComponentModel.DefaultValue("")> _
    Public Property StatusBarControl() As Control
        Get
            Return StatusBarControlObject
        End Get
        Set(ByVal Value As Control)
            ' Passed on to both child controls so their own prompts reach the same status bar.
            txtDate.StatusBarControl = Value
            btnCalendar.StatusBarControl = Value
            StatusBarControlObject = Value
        End Set
    End Property

    Protected PromptMessageValue As String = ""
    <System.ComponentModel.Category("MiteTix"), _
        System.ComponentModel.Description("Prompt Message. This value is used for message on status bar."), _
        System.ComponentModel.DefaultValue("")> _
    Public Property PromptMessage() As String
        Get
            Return PromptMessageValue
        End Get
        Set(ByVal Value As String)
            PromptMessageValue = Value
        End Set
    End Property

    Protected ValidationErrorMessageValue As String = ""
    <System.ComponentModel.Category("MiteTix"), _
        System.ComponentModel.Description("Validation Error Message. This value is used for message on status bar."), _
        System.ComponentModel.DefaultValue("")> _
    Public Property ValidationErrorMessage() As String
        Get
            Return ValidationErrorMessageValue
        End Get
        Set(ByVal Value As String)
            ValidationErrorMessageValue = Value
        End Set
    End Property

    Protected F1HelpMessageValue As String = ""
    <System.ComponentModel.Category("MiteTix"), _
        System.ComponentModel.Description("F1 Help message. This value shows when click F1."), _
        System.ComponentModel.DefaultValue("")> _
    Public Property F1HelpMessage() As String
        Get
            Return F1HelpMessageValue
        End Get
        Set(ByVal Value As String)
            F1HelpMessageValue = Value
        End Set
    End Property
    Protected MaxAgeValue As Integer
    <System.ComponentModel.Category("MiteTix"), _
     System.ComponentModel.Description("")> _
    Public Property MaxAge() As Integer
        Get
            Return MaxAgeValue
        End Get
        Set(ByVal Value As Integer)
            MaxAgeValue = Value
            ' A maximum age of 65 puts MinDate exactly 65 years before today; the field is written
            ' directly, so the MinDate setter's recomputation of MaxAge does not run.
            MinDateValue = DateAdd(DateInterval.Year, -MaxAgeValue, Today)
        End Set
    End Property

    ''' <summary>
    ''' Backs MaxDate; MinDateValue, declared further down, backs MinDate.
    ''' </summary>
    Protected MaxDateValue As DateTime
    <System.ComponentModel.Category("MiteTix"), _
       System.ComponentModel.Description("")> _
    Public Property MinDate() As DateTime
        Get
            Return MinDateValue
        End Get
        Set(ByVal Value As DateTime)
            Dim mon, yr As Integer
            MinDateValue = Value
            ' MaxAge becomes the whole years from MinDate to the end of the current month; yr and
            ' mon receive the same split and are discarded, and whichever of MaxAge or MinDate is
            ' set last wins.
            MaxAgeValue = GetAgeMonth(MinDateValue, GetMonthEndDate(Today), yr, mon)
        End Set
    End Property

    Protected MinAgeValue As Integer
    <System.ComponentModel.Category("MiteTix"), _
     System.ComponentModel.Description("")> _
    Public Property MinAge() As Integer
        Get
            Return MinAgeValue
        End Get
        Set(ByVal Value As Integer)
            MinAgeValue = Value
            ' Mirror of MaxAge: a minimum age of 18 puts MaxDate 18 years before today.
            MaxDateValue = DateAdd(DateInterval.Year, -MinAgeValue, Today)
        End Set
    End Property

    Protected MinDateValue As DateTime
    <System.ComponentModel.Category("MiteTix"), _
    System.ComponentModel.Description("")> _
    Public Property MaxDate() As DateTime
        Get
            Return MaxDateValue
        End Get
        Set(ByVal Value As DateTime)
            Dim mon, yr As Integer
            MaxDateValue = Value
            ' MinAge is derived from MaxDate to the end of the current month, the same way MinDate
            ' derives MaxAge.
            MinAgeValue = GetAgeMonth(MaxDateValue, GetMonthEndDate(Today), yr, mon)
        End Set
    End Property

    ' TextBackColor Property
    Public Property TextBackColor() As System.Drawing.Color
        Get
            Return txtDate.BackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            txtDate.BackColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Colours used by the validation paths: RegularForeColor on success or on entering the
    ''' control, ErrorForeColor on any range failure.
    ''' </summary>
    Public RegularForeColor As System.Drawing.Color = SystemColors.WindowText
    Public ErrorForeColor As Color = Color.Red
    Public InactiveForeColor As Color = SystemColors.WindowText
    Public RegularBackColor As Color = SystemColors.Window
    Private backedUpValue As String = ""
    Public ErrorBackColor As Color = SystemColors.Window
    Public InactiveBackColor As Color = SystemColors.InactiveBorder

#End Region

#Region "------------- Methods -------------"

    'determine age calculated from given date
    Public Function GetAge(ByVal Bdate As Date, ByVal DateToday As Date) As Integer
        ' Counts whole months by adding months to Bdate until the result passes DateToday, then
        ' divides by 12; -1 signals a Bdate later than DateToday. DateToday one day before the
        ' 360th month boundary counts 359 months, giving 29.
        Dim dateAge As Integer = -1
        If DateDiff(DateInterval.Day, Bdate, DateToday) >= 0 Then
            Dim months, monthAge As Integer
            months = 0
            monthAge = 1
            ' Each step adds monthAge months to the original Bdate rather than to the last result,
            ' so clamping a 31st into a shorter month does not carry into later months.
            While DateAdd(DateInterval.Month, monthAge, Bdate) <= DateToday
                monthAge += 1
                months += 1
            End While
            dateAge = months \ 12
        End If
        Return dateAge
    End Function

    ''' <summary>
    ''' Keeps Value's month and day and picks the year that makes the person myAge at the end of the
    ''' current month, writing the result into the text box.
    ''' </summary>
    Public Sub GetDOBfromAge(ByVal myAge As Integer)
        Dim sDOB, date2, date1, todayDate As Date
        Dim start, increase As Integer

        start = 0
        ' Builds this year's version of Value's month and day; when that is not a real date, such
        ' as day 29 of February in a non-leap year, the previous day is used instead.
        If IsDate(Today.Year.ToString & "/" & ValueValue.Month.ToString & "/" & ValueValue.Day.ToString) Then
            todayDate = Today.Year.ToString & "/" & ValueValue.Month.ToString & "/" & ValueValue.Day.ToString
        Else
            todayDate = Today.Year.ToString & "/" & ValueValue.Month.ToString & "/" & (ValueValue.Day - 1).ToString
        End If
        increase = 1
        ' DateDiff in years counts year boundaries, which equals increase here, so the loop stops
        ' at increase = myAge; a myAge of 1 or less ends on the first pass, one year back.
        While start = 0
            date2 = DateAdd(DateInterval.Year, -increase, todayDate)
            If DateDiff(DateInterval.Year, date2, todayDate) >= myAge Then
                AgeValue = myAge
                ' If this year's birthday falls after the end of the current month, myAge is not
                ' yet reached by month end, so one more year is taken off; myAge 30 then yields a
                ' date 31 years back.
                If todayDate > GetMonthEndDate(Today) Then
                    date2 = DateAdd(DateInterval.Year, -increase - 1, todayDate)
                End If
                ' Assigned to the field, not through Value, so Year, Month, Day and AgeMonth keep
                ' their previous values here.
                ValueValue = date2
                txtDate.Value = FormatDate(ValueValue)
                txtDate.ForeColor = RegularForeColor
                start = 1
            Else
                increase = increase + 1
            End If
        End While
    End Sub

    ''' <summary>
    ''' Same month-stepping count as GetAge but without the negative check: a Bdate after DateToday
    ''' yields 0 years and 0 months. The split comes back through the ByRef parameters, and the
    ''' years also as the result.
    ''' </summary>
    Public Function GetAgeMonth(ByVal Bdate As Date, ByVal DateToday As Date, ByRef ageYear As Integer, ByRef ageMonth As Integer) As Integer
        Dim months As Integer
        Dim monthAge As Integer
        ageMonth = 0
        ageYear = 0
        months = 0
        monthAge = 1
        While DateAdd(DateInterval.Month, monthAge, Bdate) <= DateToday
            monthAge += 1
            months += 1
        End While
        ageYear = months \ 12
        ageMonth = months - ageYear * 12
        Return ageYear
    End Function
    'format date, return dd/mm/yyyy
    Public Function FormatDate(ByVal d As Date) As String
        Dim strDay, strMonth, strYear As String
        strDay = Strings.Right("00" & d.Day, 2)
        strMonth = Strings.Right("00" & d.Month, 2)
        strYear = d.Year
        FormatDate = strDay & "/" & strMonth & "/" & strYear
    End Function
    'format date, return dd/mm/yyyy
    Public Function FormatDate(ByVal intDay As Integer, ByVal intMonth As Integer, ByVal intYear As Integer) As String
        Dim strDay, strMonth, strYear As String
        strDay = Strings.Right("00" & intDay, 2)
        strMonth = Strings.Right("00" & intMonth, 2)
        strYear = intYear
        FormatDate = strDay & "/" & strMonth & "/" & strYear
    End Function

    ''' <summary>
    ''' Text that does not parse maps to the sentinel 1000/1/1, which txtDate_ValidationSucceeded
    ''' compares against to detect a failed parse.
    ''' </summary>
    Public Function ConvertStringToDate(ByVal s As String) As Date
        If MyIsDate(s) Then
            ConvertStringToDate = GetYMD(s)
        Else
            ConvertStringToDate = "1000/1/1"
        End If
    End Function

    'check that a dd/mm/yyyy string is a valid date, return boolean
    Public Function IsDateString(ByVal s As String) As Boolean
        Return MyIsDate(s)
    End Function

    ''' <summary>
    ''' Reorders dd/mm/yyyy into yyyy/mm/dd through GetYMD before the runtime IsDate check, so day
    ''' and month are read in the intended order.
    ''' </summary>
    Public Function MyIsDate(ByVal s As String) As Boolean
        Dim Str As String
        Dim Valider As Boolean
        Valider = False

        Str = GetYMD(s)
        If IsDate(Str) Then
            Valider = True
        Else
            Valider = False
        End If
        Return Valider
    End Function

    Public Function GetYMD(ByVal s As String) As String
        ' Expects at least two slashes; text with fewer parts throws IndexOutOfRangeException, and
        ' anything after a third part is ignored.
        Dim values() As String = s.Split("/"c)
        Return values(2) & "/" & values(1) & "/" & values(0)
    End Function
    'check is value change to return true/false
    Private Function CheckValueChange() As Boolean
        ' Stores the result in IsChangedValue as well, so every call also refreshes the IsChanged
        ' property.
        If ValueValue <> PreviousValueValue Then
            IsChangedValue = True
        Else
            IsChangedValue = False
        End If
        Return IsChangedValue
    End Function
    'replace {index} by promt value 
    Private Function MessagePrompt() As String
        ' Placeholders are 1-based: {1} takes PromptValues(0), so Enter {1} with one value becomes
        ' Enter plus that value, while a {2} with no second value stays as written.
        Dim msg As String = PromptMessageValue
        If PromptValuesValue IsNot Nothing Then
            Dim i As Integer
            Dim s As String
            For i = 1 To PromptValuesValue.Length
                s = "{" & i.ToString & "}"
                If InStr(msg, s) > 0 Then
                    msg = Replace(msg, s, PromptValuesValue(i - 1))

                End If
            Next
        End If
        Return msg
    End Function
    'clear value,age,DOB 
    Public Sub Empty()
        ' Value = Today recomputes age and text, then txtDate.Empty clears the box, leaving Value
        ' at today behind an empty field.
        AgeValue = 0
        Value = Today
        txtDate.Empty()
    End Sub
    'init date
    Public Sub Init()
        ' Same effect as Empty without zeroing AgeValue first; the Value setter recomputes it from
        ' today, which gives 0.
        Value = Today
        txtDate.Empty()
    End Sub
    'grey Textbox Date's Background
    Public Sub GreyDateField()
        ' Needs a parent control; with no parent, Me.Parent is Nothing and this throws.
        txtDate.BackColor = Me.Parent.BackColor
    End Sub
    'white Textbox Date's Background
    Public Sub WhiteDateField()
        txtDate.BackColor = RegularBackColor
    End Sub
    'set Previous Value equal to the current value
    Public Sub ResetChangeFlag()
        ' Makes the current date the new baseline, so IsChanged stays False until the date moves
        ' again.
        IsChangedValue = False
        PreviousValueValue = ValueValue
    End Sub

    ''' <summary>
    ''' Steps forward a day at a time until the month changes, then back one day, giving the last
    ''' day of t's month; a t already on the last day returns itself, time of day unchanged.
    ''' </summary>
    Public Function GetMonthEndDate(ByVal t As Date) As Date
        Dim mon1 As Integer
        Dim mon2 As Integer
        Dim s As Date

        mon1 = t.Month
        s = t
        Do
            s = DateAdd(DateInterval.Day, 1, s)
            mon2 = s.Month
            If mon1 <> mon2 Then
                s = DateAdd(DateInterval.Day, -1, s)
                Exit Do
            End If
        Loop

        Return s
    End Function

    ''' <summary>
    ''' Chooses where popup form f opens: 1 below the control when it fits on the primary screen, 2
    ''' above it when only that fits, 0 to centre it on screen. Positions come from this
    ''' DatePicker's PointToScreen, offset by o's height.
    ''' </summary>
    Private Function GetLocation(ByVal f As Form, ByVal o As Control) As Integer
        Dim con_group_height As Integer
        Dim myPoint As New Point
        Dim screenWidth As Integer
        Dim screenHeight As Integer

        screenWidth = Screen.PrimaryScreen.Bounds.Width
        screenHeight = Screen.PrimaryScreen.Bounds.Height

        Dim myResult As Integer = 0
        myPoint = PointToScreen(New Point(0, o.Size.Height))
        Dim old_x1, old_y1, new_x2, new_y2 As Integer

        old_x1 = myPoint.X
        old_y1 = myPoint.Y
        new_x2 = old_x1 + f.Size.Width
        new_y2 = old_y1 + f.Size.Height
        ' A form that would run off either side, or a control whose lower edge is above the screen
        ' top, is centred rather than placed next to the control.
        If old_x1 < 0 Or new_x2 > screenWidth Then
            myResult = 0
        ElseIf old_y1 < 0 Then
            myResult = 0
        ElseIf new_y2 < screenHeight Then
            myResult = 1
        Else
            ' Tries the space above: the form's top would sit its own height above the control's
            ' top edge.
            myPoint = PointToScreen(New Point(0, 0))
            old_x1 = myPoint.X
            old_y1 = myPoint.Y - f.Size.Height
            new_x2 = old_x1 + f.Size.Width
            new_y2 = myPoint.Y

            If old_y1 < 0 Then
                myResult = 0
            Else
                myResult = 2
            End If
        End If
        Return myResult

    End Function

#End Region

#Region "------------- Private Shared Methods -------------"

    ''' <summary>
    ''' Opens the calendar modally, positioned by GetLocation, and applies the picked date; a non-OK
    ''' result leaves the value and colours unchanged.
    ''' </summary>
    Private Sub btnCalendar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalendar.Click
        Dim wdo As New CalendarWindow
        Dim screenWidth As Integer
        Dim screenHeight As Integer
        Dim years As Integer

        screenWidth = Screen.PrimaryScreen.Bounds.Width
        screenHeight = Screen.PrimaryScreen.Bounds.Height

        Dim myResult As Integer

        ' Returns without showing the calendar while ValueValue still holds the default Date
        ' value.
        If ValueValue = #12:00:00 AM# Then
            Exit Sub
        End If
        wdo.DefaultDate = ValueValue
        wdo.Language = Language

        myResult = GetLocation(wdo, txtDate)
        Select Case myResult
            Case 0
                wdo.StartPosition = FormStartPosition.CenterScreen
            Case 1
                wdo.Location = PointToScreen(New Point(0, txtDate.Height))
            Case 2
                wdo.Location = PointToScreen(New Point(0, -wdo.Size.Height))
        End Select

        wdo.ShowDialog(Me)
        wdo.Focus()
        If wdo.DialogResult = DialogResult.OK Then
            ' Age is measured to the end of the current month, as elsewhere in the control.
            years = GetAge(wdo.SelectedDate, GetMonthEndDate(Today))

            ' Both the age bounds and the date bounds must hold for the pick to count as valid.
            If years >= MinAgeValue And years <= MaxAgeValue And (wdo.SelectedDate >= MinDate And wdo.SelectedDate <= MaxDate) Then
                ' Picking the date already held changes nothing and raises no event.
                If ValueValue <> wdo.SelectedDate Then
                    ' The Value setter already refreshes age, text and date parts; the lines after
                    ' it repeat that work.
                    Value = wdo.SelectedDate
                    AgeValue = GetAgeMonth(ValueValue, GetMonthEndDate(Today), AgeValue, AgeMonthValue)
                    SelectedDateStringValue = FormatDate(ValueValue)
                    If LanguageValue = LanguageTypes.English Then
                        txtDate.Value = SelectedDateStringValue.ToString
                    Else
                        txtDate.Value = SelectedDateStringValue.ToString
                    End If
                    txtDate.BackColor = DOBbackColor
                    txtDate.ForeColor = RegularForeColor

                    RaiseEvent ValidationSucceeded(sender, e)
                    ' PreviousValueValue is not moved on this path, so the change is measured from
                    ' the value before the last typed edit, or the one saved by ResetChangeFlag.
                    If CheckValueChange() = True Then
                        txtDate.BackColor = DOBbackColor
                        RaiseEvent DateValueChanged(sender, e)
                    End If
                End If
            Else
                ' An out-of-range pick is still stored and shown, only coloured with
                ' ErrorForeColor and reported through ValidationFailed.
                If ValueValue <> wdo.SelectedDate Then
                    Value = wdo.SelectedDate
                    AgeValue = GetAgeMonth(ValueValue, GetMonthEndDate(Today), AgeValue, AgeMonthValue)
                    SelectedDateStringValue = FormatDate(ValueValue)
                    If LanguageValue = LanguageTypes.English Then
                        txtDate.Value = SelectedDateStringValue.ToString
                    Else
                        txtDate.Value = SelectedDateStringValue.ToString
                    End If
                    txtDate.ForeColor = ErrorForeColor
                    RaiseEvent ValidationFailed(sender, e)
                End If
            End If


        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here.
        wdo.Dispose()
    End Sub

#End Region

#Region "------------- Events -------------"

    ''' <summary>
    ''' Text box background captured at Load and put back whenever a valid new date is accepted.
    ''' </summary>
    Dim DOBbackColor As System.Drawing.Color

    Private Sub DatePicker_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DOBbackColor = txtDate.BackColor
    End Sub

    Private Sub DatePicker_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        ' Entering the control clears any error colour left from an earlier failure.
        txtDate.ForeColor = RegularForeColor
        ' Any exception, such as StatusBarControl being Nothing, is swallowed so entering the
        ' control still works. txtDate.F1HelpMessage is set before the status bar text, so it
        ' is set even then.
        Try
            txtDate.PromptMessage = MessagePrompt()
            btnCalendar.PromptMessage = MessagePrompt()
            txtDate.F1HelpMessage = F1HelpMessageValue
            StatusBarControlObject.Text = MessagePrompt()
        Catch ex As Exception
            'object can't be set
        End Try
    End Sub

    Private Sub DatePicker_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        Try
            ' The Try covers the case where no status bar control has been assigned.
            StatusBarControlObject.Text = ""
        Catch ex As Exception
            'object can't be set
        End Try
    End Sub

    ''' <summary>
    ''' Runs after txtDate accepts the typed text; applies the same age and date-range rules as the
    ''' calendar path and stores the date whether or not they hold.
    ''' </summary>
    Private Sub txtDate_ValidationSucceeded(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDate.ValidationSucceeded
        ' The sentinel means the text did not parse as dd/mm/yyyy; only the colour changes and
        ' Value keeps its old date.
        If ConvertStringToDate(txtDate.Value) <> "1000/1/1" Then
            Dim years As Integer
            years = GetAge(ConvertStringToDate(txtDate.Value), GetMonthEndDate(Today))
            If years >= MinAgeValue And years <= MaxAgeValue And (ConvertStringToDate(txtDate.Value) >= MinDate And ConvertStringToDate(txtDate.Value) <= MaxDate) Then
                ' Saving the old date first lets CheckValueChange below report whether this edit
                ' moved the date.
                PreviousValueValue = ValueValue
                ValueValue = ConvertStringToDate(txtDate.Value)
                SelectedDateStringValue = FormatDate(ValueValue)
                txtDate.Text = SelectedDateStringValue
                YearValue = ValueValue.Year
                MonthValue = ValueValue.Month
                DayValue = ValueValue.Day

                AgeValue = GetAgeMonth(ValueValue, GetMonthEndDate(Today), AgeValue, AgeMonthValue)
                RaiseEvent ValidationSucceeded(sender, e)
                If CheckValueChange() = True Then
                    txtDate.BackColor = DOBbackColor
                    RaiseEvent DateValueChanged(sender, e)
                End If
            Else
                ' An out-of-range date is stored just like a valid one, but shown with
                ' ErrorForeColor and reported through ValidationFailed; DateValueChanged is not
                ' raised.
                PreviousValueValue = ValueValue
                ValueValue = ConvertStringToDate(txtDate.Value)
                SelectedDateStringValue = FormatDate(ValueValue)
                txtDate.Text = SelectedDateStringValue
                YearValue = ValueValue.Year
                MonthValue = ValueValue.Month
                DayValue = ValueValue.Day
                AgeValue = GetAgeMonth(ValueValue, GetMonthEndDate(Today), AgeValue, AgeMonthValue)
                txtDate.ForeColor = ErrorForeColor
                RaiseEvent ValidationFailed(sender, e)
            End If
        Else
            txtDate.ForeColor = ErrorForeColor
        End If
    End Sub

    Private Sub txtDate_ValidationFailed(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDate.ValidationFailed
        ' Rejected text leaves ValueValue as it was; this only refreshes IsChanged.
        CheckValueChange()
    End Sub

    Private Sub DatePicker_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.EnabledChanged
        ' Mirrors the enabled state into both child controls and swaps in system colours, so a
        ' disabled date reads grey on the control background.
        If Me.Enabled Then

            txtDate.Enabled = True
            btnCalendar.Enabled = True
            txtDate.BackColor = SystemColors.Window
            txtDate.ForeColor = SystemColors.WindowText
        Else
            txtDate.Enabled = False
            btnCalendar.Enabled = False
            txtDate.BackColor = SystemColors.Control
            txtDate.ForeColor = Color.Gray
        End If
    End Sub

    Private Sub DatePicker_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then
            If F1HelpMessageValue.Length > 0 Then
                ' Non-modal help popup opened just under the control, 10 pixels in from its left
                ' edge.
                Dim wdo As New F1HelpWindow
                wdo.F1HelpMessage = F1HelpMessageValue
                wdo.Location = PointToScreen(New Point(10, Me.Height + 3))
                wdo.Show()
                wdo.Focus()
            End If
        ElseIf e.KeyCode = Keys.Back Then
            e.Handled = False
        End If
    End Sub

    Private Sub DatePicker_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
    End Sub

    Private Sub DatePicker_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
    End Sub

    ''' <summary>
    ''' The control's entry is removed by Name before re-checking, so an item is re-added only while
    ''' the value is still invalid. e.Cancel is not set, so focus can leave even with an invalid
    ''' date.
    ''' </summary>
    Private Sub DatePicker_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Validating
        Dim list As RedFlagList = GetRedFlagList()
        If list IsNot Nothing AndAlso list.Contains(Me.Name) Then
            list.Remove(Me.Name)
        End If
        If Not IsValueValid() Then
            If list IsNot Nothing Then

                Dim itm As RedFlagItem = CreateRedFlagItem()
                ' Carries the date held at validation time into the list item.
                itm.CurrentValue = Value
                list.Add(itm)
            End If
        Else
            txtDate.ForeColor = RegularForeColor
        End If
    End Sub

    ''' <summary>
    ''' Only recolours the text; it raises no events and does not touch the red-flag list.
    ''' </summary>
    Public Sub ValidateMinMaxAge()
        If Not IsRedFlagEnabled() Then
            Exit Sub
        End If
        If Age >= MinAge And Age <= MaxAge Then
            txtDate.ForeColor = RegularForeColor
        Else
            txtDate.ForeColor = ErrorForeColor
        End If
    End Sub
    ''' <summary>
    ''' Same as ValidateMinMaxAge but compares Value with MinDate..MaxDate inclusive.
    ''' </summary>
    Public Sub ValidateMinMaxValue()
        If Not IsRedFlagEnabled() Then
            Exit Sub
        End If
        If Value >= MinDate And Value <= MaxDate Then
            txtDate.ForeColor = RegularForeColor
        Else
            txtDate.ForeColor = ErrorForeColor
        End If
    End Sub
#End Region

#Region "------------- Delegate & Event -------------"

    ''' <summary>
    ''' The three delegates share the EventHandler shape; the handlers above pass on their own
    ''' sender and arguments, so sender can be txtDate or btnCalendar rather than the DatePicker.
    ''' </summary>
    Public Delegate Sub FailedActionDel(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub SuccessActionDel(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub DateValueChangedDel(ByVal sender As Object, ByVal e As System.EventArgs)

#End Region

End Class
