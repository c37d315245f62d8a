' Combines a date text box, an age box and a calendar button into one birth-date picker that keeps
' the date and the age in whole years in step. A date can come from typing, from the calendar
' window or from the Value property. Each path splits it into year, month and day, writes it to
' txtDate as dd/MM/yyyy, and turns it into an age counted up to the end of the current month. An
' age typed into txtAge goes the other way and becomes the current month end minus that many
' years. PreviousValueValue is the baseline that IsChanged compares against; ResetChangeFlag moves
' it, and so does each typed date. The language, status bar, highlight and age limit settings are
' passed on to the child controls when they are set.
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms

<Serializable()> _
Public Class DatePickerAge
    Inherits UserControl

    'Fields
    Public RegularForeColor As System.Drawing.Color = System.Drawing.SystemColors.WindowText
    Public ErrorForeColor As System.Drawing.Color = System.Drawing.Color.Red
    Public InactiveForeColor As System.Drawing.Color = System.Drawing.SystemColors.WindowText

    Public RegularBackColor As System.Drawing.Color = System.Drawing.SystemColors.Window
    Public ErrorBackColor As System.Drawing.Color = System.Drawing.SystemColors.Window
    Public InactiveBackColor As System.Drawing.Color = System.Drawing.SystemColors.InactiveBorder

    Private backedUpValue As String = ""

    Protected ValueValue As DateTime = Today
    ''' <summary>
    ''' Instance field initializers run in order, so ValueValue already holds Today when this string
    ''' is formatted from it.
    ''' </summary>
    Protected SelectedDateStringValue As String = FormatDate(ValueValue)
    ''' <summary>
    ''' Baseline for IsChanged, set by ResetChangeFlag and again just before each typed date is
    ''' applied.
    ''' </summary>
    Protected PreviousValueValue As DateTime = Today
    Protected IsChangedValue As Boolean = False
    Protected PromptMessageValue As String = ""
    Protected ValidationErrorMessageValue As String = ""
    Protected F1HelpMessageValue As String = ""
    Protected StatusBarControlObject As System.Windows.Forms.Control
    Protected LanguageValue As LanguageTypes = LanguageTypes.English
    Protected DefaultDateValue As DateTime
    ''' <summary>
    ''' AgeValue and AgeMonthValue are filled together through GetAgeMonth's ByRef parameters on the
    ''' Value and calendar paths.
    ''' </summary>
    Protected AgeValue As Integer
    Protected AgeMonthValue As Integer
    Protected AutoHighlightValue As Boolean = True
    Protected YearValue As Integer
    Protected MonthValue As Integer
    Protected DayValue As Integer

    'Event
    <Description("Fires when the Text property is set to a value which is valid regarding the current partial regular expression pattern."), Category("MiteTix")> _
    Public Event DateValueChanged As DateValueChangedDel
    <Category("MiteTix"), Description("Fires when the Text property is set to a value which is valid regarding the current partial regular expression pattern.")> _
    Public Event ValidationSucceeded As SuccessActionDel

    'Properties
    Protected PromptValuesValue() As String
    Protected CaptionValue As String = ""
    Protected DOBBehaviorValue As DOBBehaviorType
    Protected MaxAgeValue As Integer
    Protected MaxDateValue As DateTime
    Protected MinAgeValue As Integer
    Protected MinDateValue As DateTime

    <Browsable(False)> _
    Public Property Caption() As String
        Get
            Return CaptionValue
        End Get
        Set(ByVal value As String)
            CaptionValue = value
        End Set
    End Property

    <Category("MiteTix"), Description("")> _
    Public Property PromptValues() As String()
        Get
            Return PromptValuesValue
        End Get
        Set(ByVal value As String())
            PromptValuesValue = value
        End Set
    End Property

    <Category("MiteTix")> _
    <DefaultValue(True), Description("Indicate whether the control's text is highlighted when focused.")> _
    Public Property AutoHighlight() As Boolean
        Get
            Return AutoHighlightValue
        End Get
        Set(ByVal value As Boolean)
            'Change the property.
            AutoHighlightValue = value
            ' The setting is kept here and also pushed to both text boxes, so each child
            ' highlights on focus on its own.
            txtDate.AutoHighlight = value
            txtAge.AutoHighlight = value
        End Set
    End Property

    <Browsable(False), Category("MiteTix")> _
    <DefaultValue(True), Description("Age")> _
    Public Property Age() As Integer
        Get
            Return AgeValue
        End Get
        Set(ByVal value As Integer)
            ' The date is set to the end of the current month minus the age in years. For example,
            ' Age 30 set on 10/06/2024 gives 30/06/1994. Because that date falls on a month end,
            ' GetAgeMonth in the Value setter returns exactly 30 again.
            AgeValue = value
            AgeMonthValue = 0
            txtAge.Value = value
            Me.Value = DateAdd(DateInterval.Year, -AgeValue, GetMonthEndDate(Today))
        End Set
    End Property

    <Category("MiteTix") _
    , DefaultValue(True), Browsable(False), Description("AgeText")> _
     Public ReadOnly Property AgeText() As String
        Get
            Return txtAge.Text
        End Get
    End Property


    <Browsable(False)> _
    Public ReadOnly Property Year() As Integer
        Get
            Return YearValue
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property Month() As Integer
        Get
            Return MonthValue
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property Day() As Integer
        Get
            Return DayValue
        End Get
    End Property

    <Category("MiteTix")> _
    <DefaultValue(True), Browsable(False), Description("Month")> _
    Public ReadOnly Property AgeMonth() As Integer
        Get
            Return AgeMonthValue
        End Get
    End Property

    <Category("MiteTix")> _
    <DefaultValue(True), Browsable(True), Description("Language Setting")> _
    Public ReadOnly Property SelectedDateString() As String
        Get
            ' Rebuilt from ValueValue on every read, so it matches the current date even on paths
            ' that only assign ValueValue.
            SelectedDateStringValue = FormatDate(ValueValue)
            Return SelectedDateStringValue
        End Get
    End Property

    <Category("MiteTix") _
    , DefaultValue(True), Browsable(True), Description("Current Value")> _
     Public Property Value() As DateTime
        Get
            Return ValueValue
        End Get
        Set(ByVal value As DateTime)
            ' Setting Value raises no event and leaves PreviousValueValue alone; call
            ' ResetChangeFlag afterwards if this date should become the IsChanged baseline.
            ValueValue = value
            YearValue = ValueValue.Year
            MonthValue = ValueValue.Month
            DayValue = ValueValue.Day
            SelectedDateStringValue = FormatDate(ValueValue)
            txtDate.Value = SelectedDateStringValue.ToString
            ' Age is measured to the current month end, not to today. For example, someone born on
            ' the 20th of this month 18 years ago already counts 18 years on the 12th, because
            ' adding 216 months to the birth date still lands on or before the month end.
            GetAgeMonth(value, GetMonthEndDate(Today), AgeValue, AgeMonthValue)
            txtAge.Value = AgeValue
        End Set
    End Property

    <Category("MiteTix"), DefaultValue(True), Description("Is Value Changed ")> _
    Public ReadOnly Property IsChanged() As Boolean
        Get
            Return IsChangedValue
        End Get
    End Property

    <Category("MiteTix"), DefaultValue(True), Description("Language Setting")> _
    Public Property Language() As LanguageTypes
        Get
            Return LanguageValue
        End Get
        Set(ByVal value As LanguageTypes)
            LanguageValue = value
            txtAge.Language = value
            txtDate.Language = value
        End Set
    End Property

    <Category("MiteTix"), DefaultValue(""), Description("StatusBar Control")> _
    Public Property StatusBarControl() As System.Windows.Forms.Control
        Get
            Return StatusBarControlObject
        End Get
        Set(ByVal value As System.Windows.Forms.Control)
            ' The same status bar target goes to all three children so that each can show its own
            ' prompt there.
            txtDate.StatusBarControl = value
            txtAge.StatusBarControl = value
            btnCalendar.StatusBarControl = value
            StatusBarControlObject = value
        End Set
    End Property

    <Category("MiteTix"), DefaultValue(""), Description("Prompt Message. This value is used for message on status bar.")> _
    Public Property PromptMessage() As String
        Get
            Return PromptMessageValue
        End Get
        Set(ByVal value As String)
            PromptMessageValue = value
        End Set
    End Property

    <Category("MiteTix"), DefaultValue(""), Description("Validation Error Message. This value is used for message on status bar.")> _
    Public Property ValidationErrorMessage() As String
        Get
            Return ValidationErrorMessageValue
        End Get
        Set(ByVal value As String)
            ValidationErrorMessageValue = value
        End Set
    End Property

    <Category("MiteTix"), DefaultValue(""), Description("F1 Help message. This value shows when click F1.")> _
    Public Property F1HelpMessage() As String
        Get
            Return F1HelpMessageValue
        End Get
        Set(ByVal value As String)
            F1HelpMessageValue = value
        End Set
    End Property

    <Category("MiteTix"), DefaultValue(""), Description("DOBBehaviorType")> _
    Public Property DOBBehavior() As DOBBehaviorType
        Get
            Return DOBBehaviorValue
        End Get
        Set(ByVal value As DOBBehaviorType)
            DOBBehaviorValue = value
            ' Only DisableAge locks the age box; every other behavior leaves it editable.
            Select Case DOBBehaviorValue
                Case DOBBehaviorType.DisableAge
                    'Disable the control.
                    txtAge.Enabled = False
                Case Else
                    'Enable the control.
                    txtAge.Enabled = True
            End Select
        End Set
    End Property

    <Category("MiteTix"), Description("")> _
    Public Property MaxAge() As Integer
        Get
            Return MaxAgeValue
        End Get
        Set(ByVal value As Integer)
            MaxAgeValue = value
            txtAge.MaxValue = MaxAgeValue
            ' The oldest allowed age sets the earliest date: a MaxAge of 100 gives a MinDateValue
            ' 100 years before today.
            MinDateValue = DateAdd(DateInterval.Year, -MaxAgeValue, Today)
        End Set
    End Property

    <Category("MiteTix"), Description("")> _
    Public Property MinAge() As Integer
        Get
            Return MinAgeValue
        End Get
        Set(ByVal value As Integer)
            MinAgeValue = value
            txtAge.MinValue = MinAgeValue
            ' The youngest allowed age sets the latest date: a MinAge of 18 gives a MaxDateValue
            ' 18 years before today.
            MaxDateValue = DateAdd(DateInterval.Year, -MinAgeValue, Today)
        End Set
    End Property

    Public Delegate Sub DateValueChangedDel(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub SuccessActionDel(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Counts whole months by adding 1, 2, 3… months to the original birth date until the result
    ''' passes DateToday, then converts the count to whole years with integer division. Each step
    ''' adds months to Bdate itself rather than to the previous step, so month-end day clamping does
    ''' not build up. For a birth date of 31 January checked against 31 March: adding one month
    ''' gives the end of February, two months gives 31 March, and three months gives 30 April, which
    ''' is past the limit. That is 2 months, so the age is 0. A birth date after DateToday gives 0.
    ''' </summary>
    Public Function GetAge(ByVal Bdate As DateTime, ByVal DateToday As DateTime) As Integer

        Dim intMonths As Integer = 0
        Dim intCount As Integer
        Dim intYear As Integer

        Dim intAge As Integer
        intCount = 1
        Do
            Dim t As DateTime = DateAdd(DateInterval.Month, intCount, Bdate)
            If DateTime.Compare(t, DateToday) > 0 Then
                Exit Do
            End If
            intCount = intCount + 1
            intMonths = intMonths + 1
        Loop

        intYear = intMonths \ 12

        intAge = intYear

        Return intAge
    End Function

    ''' <summary>
    ''' Uses the same month count as GetAge but returns the years and the leftover months through
    ''' ByRef parameters. For example, 221 months gives ageYear 18 and ageMonth 5. Both outputs are
    ''' zeroed first, so earlier values never leak through.
    ''' </summary>
    Public Sub GetAgeMonth(ByVal Bdate As DateTime, ByVal DateToday As DateTime, ByRef ageYear As Integer, ByRef ageMonth As Integer)

        ageMonth = 0
        ageYear = 0

        Dim intMonths As Integer = 0
        Dim intCount As Integer

        intCount = 1
        Do
            Dim t As DateTime = DateAdd(DateInterval.Month, intCount, Bdate)
            If DateTime.Compare(t, DateToday) > 0 Then
                Exit Do
            End If
            intCount = intCount + 1
            intMonths = intMonths + 1
        Loop

        ageYear = intMonths \ 12
        ageMonth = intMonths - (ageYear * 12)

    End Sub

    Public Function FormatDate(ByVal d As DateTime) As String
        ' Day and month are padded by prefixing "00" and keeping the last two characters, while
        ' the year is appended as is. Day 5 and month 3 become "05/03/" followed by the year.
        FormatDate = Strings.Right("00" & d.Day, 2) & "/" & Strings.Right("00" & d.Month, 2) & "/" & d.Year
    End Function

    Public Function FormatDate(ByVal intDay As Integer, ByVal intMonth As Integer, ByVal intYear As Integer) As String
        FormatDate = Strings.Right("00" & intDay, 2) & "/" & Strings.Right("00" & intMonth, 2) & "/" & intYear
    End Function

    ''' <summary>
    ''' Switches the thread culture to en-CA for the duration of the check and the parse, then puts
    ''' the caller's culture back. This way the parse does not depend on the user's regional
    ''' settings.
    ''' </summary>
    Public Function ConvertStringToDate(ByVal s As String) As DateTime
        Dim oldDateFormatInfo As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-CA")
        If IsDate(s) Then
            ConvertStringToDate = CDate(s)
        Else
            ' Text that cannot be parsed yields 1 January of year 1000 instead of an exception,
            ' and that date flows on into the age calculation.
            ConvertStringToDate = CDate("1/1/1000")
        End If
        System.Threading.Thread.CurrentThread.CurrentCulture = oldDateFormatInfo

    End Function

    ''' <summary>
    ''' Uses the same temporary en-CA culture as ConvertStringToDate, so both agree on which strings
    ''' count as dates.
    ''' </summary>
    Public Function IsDateString(ByVal s As String) As Boolean
        Dim oldDateFormatInfo As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-CA")
        IsDateString = IsDate(s)
        System.Threading.Thread.CurrentThread.CurrentCulture = oldDateFormatInfo

    End Function

    Private Sub CheckValueChange()
        ' Compares against PreviousValueValue, which may be the ResetChangeFlag baseline or the
        ' value just before the last typed edit.
        If ValueValue <> PreviousValueValue Then
            IsChangedValue = True
        Else
            IsChangedValue = False
        End If
    End Sub

    ''' <summary>
    ''' Replaces the 1-based placeholders {1}, {2}… in PromptMessage with the matching 0-based
    ''' PromptValues entries. For example, "Enter {1}" with the values ("birth date") becomes "Enter
    ''' birth date". Placeholders with no matching entry stay as they are.
    ''' </summary>
    Private Function MessagePrompt() As String
        Dim intI As Integer
        Dim strCode As String
        Dim s As String = PromptMessageValue
        If PromptValuesValue IsNot Nothing Then
            For intI = 1 To PromptValuesValue.Length
                strCode = "{" & intI.ToString & "}"
                If InStr(s, strCode) > 0 Then
                    s = Replace(s, strCode, PromptValuesValue(intI - 1))
                End If
            Next intI
        End If
        MessagePrompt = s
    End Function

    Public Sub Empty()
        ' Going through the Age setter leaves Value at the current month end with an age of 0
        ' before both boxes are blanked.
        Age = 0
        txtDate.Empty()
        txtAge.Empty()
    End Sub

    Public Sub ResetChangeFlag()
        ' Makes the current date the new baseline, so IsChanged stays False until the date moves
        ' away from it.
        IsChangedValue = False
        PreviousValueValue = ValueValue
    End Sub

    ''' <summary>
    ''' Steps forward one day at a time until the month changes, then steps back one day. In a
    ''' leap-year February this ends on the 29th. Only days are added, so the time of day in t is
    ''' kept.
    ''' </summary>
    Public Function GetMonthEndDate(ByVal t As DateTime) As DateTime
        Dim intMonth As Integer = t.Month
        Dim intMonthTemp As Integer
        Dim dtmTemp As DateTime = t

        Do
            dtmTemp = DateAdd(DateInterval.Day, 1, dtmTemp)
            intMonthTemp = dtmTemp.Month
            If intMonth <> intMonthTemp Then
                dtmTemp = DateAdd(DateInterval.Day, -1, dtmTemp)
                Exit Do
            End If
        Loop
        GetMonthEndDate = dtmTemp
    End Function

    Private Sub btnCalendar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCalendar.Click
        Dim f As New CalendarWindow
        'Put in value for the calendar
        f.DefaultDate = ValueValue
        'Put in value for the calendar language
        f.Language = Language
        ' Opens the calendar in screen coordinates at the control's left edge, just below the date
        ' box.
        f.Location = Me.PointToScreen(New Point(0, txtDate.Height))

        'Check value after choose date on calendar
        f.ShowDialog(Me)
        f.Focus()
        ' Cancelling the calendar leaves every value untouched; the window is disposed either way.
        If f.DialogResult = DialogResult.OK Then
            ValueValue = f.SelectedDate
            YearValue = ValueValue.Year
            MonthValue = ValueValue.Month
            DayValue = ValueValue.Day
            ' Recomputes both the age in years and the leftover months, the same way the Value
            ' setter does.
            GetAgeMonth(ValueValue, GetMonthEndDate(Today), AgeValue, AgeMonthValue)
            SelectedDateStringValue = FormatDate(ValueValue)
            If LanguageValue = LanguageTypes.English Then
                txtDate.Value = SelectedDateStringValue.ToString
            Else
                txtDate.Value = SelectedDateStringValue.ToString
            End If
            txtAge.Value = AgeValue
            ' Restores the date box color saved at load, undoing the parent color painted by
            ' ClearDOBonAgeChange.
            txtDate.BackColor = DOBbackColor
            CheckValueChange()
            RaiseEvent DateValueChanged(sender, e)
        End If
        f.Dispose()
    End Sub


    Private Sub DatePicker_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' An empty or zero age means the control starts on today. Any other text is parsed as a
        ' whole number and fed through the Age setter, which derives the date.
        If txtAge.Text = "" Or txtAge.Text = "0" Then
            ValueValue = Today
        Else
            Age = CType(txtAge.Text.ToString, Integer)
        End If
        ' Saved here so later paths can restore the date box's own color after it has been
        ' repainted.
        DOBbackColor = txtDate.BackColor
    End Sub

    Private DOBbackColor As Color
    Private Sub DatePicker_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter
        txtDate.ForeColor = RegularForeColor
        Try
            txtDate.PromptMessage = MessagePrompt()
            txtAge.PromptMessage = MessagePrompt()
            btnCalendar.PromptMessage = MessagePrompt()
            ' A missing status bar control raises an exception on this line, which the empty Catch
            ' swallows. The child prompts set above still apply.
            StatusBarControlObject.Text = MessagePrompt()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub DatePicker_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave
        Try
            StatusBarControlObject.Text = ""
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtDate_ValidationSucceeded(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDate.ValidationSucceeded
        ' Because the previous value is captured per edit, IsChanged after typing tells whether
        ' this edit changed the date, not whether the date differs from the ResetChangeFlag
        ' baseline.
        PreviousValueValue = ValueValue
        ValueValue = ConvertStringToDate(txtDate.Value)
        SelectedDateStringValue = FormatDate(ValueValue)
        YearValue = ValueValue.Year
        MonthValue = ValueValue.Month
        DayValue = ValueValue.Day
        ' Only the year part of the age is recomputed on this path; AgeMonthValue keeps its
        ' earlier value.
        AgeValue = GetAge(ValueValue, GetMonthEndDate(Today))
        txtAge.Value = AgeValue
        CheckValueChange()
        RaiseEvent DateValueChanged(sender, e)
    End Sub

    Private Sub txtDate_ValidationFailed(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDate.ValidationFailed
        CheckValueChange()
    End Sub

    Private Sub txtAge_ValidationSucceeded(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAge.ValidationSucceeded
        ' Nothing is recalculated when the validated age equals the stored one; only the event is
        ' raised.
        If AgeValue <> txtAge.Value Then

            Select Case DOBBehavior
                Case DOBBehaviorType.ClearDOBonAgeChange
                    ' The cleared date box takes the parent's color so it stands out, until the
                    ' calendar path restores the saved color.
                    txtDate.BackColor = Parent.BackColor
                    txtDate.Text = ""

                ' No extra action is taken for this behavior here; the date is recalculated as in
                ' the default case.
                Case DOBBehaviorType.DisableDOBonAgeChange

            End Select

            AgeValue = CInt(txtAge.Value)
            ' The date is rebuilt as the current month end minus the age, so typing 30 always
            ' gives the last day of this month 30 years back.
            ValueValue = DateAdd(DateInterval.Year, -AgeValue, GetMonthEndDate(Today))
            YearValue = ValueValue.Year
            MonthValue = ValueValue.Month
            DayValue = ValueValue.Day
            SelectedDateStringValue = FormatDate(ValueValue)
            ' In ClearDOBonAgeChange mode the date box stays blank even though Value now holds the
            ' derived date.
            If DOBBehavior <> DOBBehaviorType.ClearDOBonAgeChange Then
                txtDate.Value = SelectedDateStringValue
            End If
        End If
        ' Raised on every successful age validation, whether or not the age changed.
        RaiseEvent ValidationSucceeded(sender, e)
    End Sub

    Private Sub txtDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDate.Enter
    End Sub

End Class
