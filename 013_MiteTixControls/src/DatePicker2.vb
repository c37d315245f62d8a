' A date-entry control combining the text field txtDate with the calendar button btnCalendar. It
' keeps the current date in ValueValue and mirrors it into YearValue, MonthValue, DayValue and a
' dd/MM/yyyy string. New dates arrive either from typed text, through txtDate's
' ValidationSucceeded and ValidationFailed handlers, or from the modal CalendarWindow. Both paths
' check MinDate and MaxDate, save the prior value in PreviousValueValue, recompute IsChanged and
' raise DateValueChanged when the date differs. On Validating, the control removes itself from the
' red-flag list named by RedFlagListID and re-adds an item when the value is out of range.
Imports System.ComponentModel

Partial Public Class DatePicker2
    Implements IRedFlagable

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Delegate Sub DateValueChangedDel(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub SuccessActionDel(ByVal sender As Object, ByVal e As System.EventArgs)

#Region "Members"

    ''' <summary>
    ''' Stores RedFlagListID, ContainerName and Description and builds the items that Validating
    ''' adds to the red-flag list.
    ''' </summary>
    Private _RedFlagImpl As RedFlagImpl = New RedFlagImpl

    ''' <summary>
    ''' Raised from the calendar path when the chosen date differs from the current one, and from
    ''' the typed path only when CheckValueChange reports a difference.
    ''' </summary>
    <Category("MiteTix"), Description("Fires when the Text property is set to a value which is valid regarding the current partial regular expression pattern.")> _
    Public Event DateValueChanged As DateValueChangedDel
    <Description("Fires when the Text property is set to a value which is valid regarding the current partial regular expression pattern."), Category("MiteTix")> _
    Public Event ValidationSucceeded As SuccessActionDel

    'Error Foreground colors
    Public RegularForeColor As System.Drawing.Color = System.Drawing.SystemColors.WindowText
    ''' <summary>
    ''' Applied by Validating and ValidateMinMaxValue when the value falls outside MinDate..MaxDate.
    ''' </summary>
    Public ErrorForeColor As System.Drawing.Color = System.Drawing.Color.Red
    ''' <summary>
    ''' Applied instead when a typed date parses but lies outside the allowed range.
    ''' </summary>
    Public ErrorForeColor2 As System.Drawing.Color = System.Drawing.Color.DeepPink
    Public InactiveForeColor As System.Drawing.Color = System.Drawing.SystemColors.WindowText
    'Background colors
    Public RegularBackColor As System.Drawing.Color = System.Drawing.SystemColors.Window
    Public ErrorBackColor As System.Drawing.Color = System.Drawing.SystemColors.Window
    Public InactiveBackColor As System.Drawing.Color = System.Drawing.SystemColors.InactiveBorder

    Private backedUpValue As String = ""

    ''' <summary>
    ''' Captured from txtDate at Load and restored after each accepted change, clearing any back
    ''' color set in the meantime.
    ''' </summary>
    Private DOBbackColor As System.Drawing.Color

    Public MaxYear As Integer = DateAndTime.Year(Today)
    ''' <summary>
    ''' Caps the day of month for typed dates and is passed to the calendar. For example, with 28, a
    ''' typed 30/04/2021 becomes 28/04/2021.
    ''' </summary>
    Public MaxLastDayOfMonth As Integer = 31

    'parameters
    Protected DefaultValueValue As Date = Today
    Protected ValueValue As Date = Today
    ''' <summary>
    ''' Field initializers run in declaration order, so ValueValue already holds Today when this
    ''' instance call formats it.
    ''' </summary>
    Protected SelectedDateStringValue As String = FormatDate(ValueValue)
    ''' <summary>
    ''' Baseline that CheckValueChange compares against. Each change path overwrites it with the
    ''' prior value just before assigning the new one.
    ''' </summary>
    Protected PreviousValueValue As Date = Today
    Protected IsChangedValue As Boolean = False
    Protected PromptMessageValue As String = ""
    Protected ValidationErrorMessageValue As String = ""
    Protected F1HelpMessageValue As String = ""
    Protected StatusBarControlObject As Control
    Protected LanguageValue As LanguageTypes = LanguageTypes.English
    Protected AutoHighlightValue As Boolean = True
    Protected YearValue As Integer
    Protected MonthValue As Integer
    Protected DayValue As Integer

    ''' <summary>
    ''' Token {i} in PromptMessage is replaced by element i-1, so {1} maps to index 0.
    ''' </summary>
    Protected PromptValuesValue() As String 'Used as a place holder for {1},{2}... It does not store prompts
    Protected CaptionValue As String = ""
    ''' <summary>
    ''' Neither bound has an initializer, so both start as the default Date. Until they are set,
    ''' every range check accepts only that single date.
    ''' </summary>
    Protected MaxDateValue As Date
    Protected MinDateValue As Date
    Protected ControlTypeValue As ControlType

#End Region

#Region " Properties "

#Region "Red Flag Properties"
    <Description("Errors List ID"), DefaultValue("main"), Category("MiteTix")> Public Property RedFlagListID() As String Implements IRedFlagable.RedFlagListID
        Get
            Return _RedFlagImpl.RedFlagListID
        End Get
        Set(ByVal Value As String)
            _RedFlagImpl.RedFlagListID = Value
        End Set
    End Property

    <Description("Container"), Category("MiteTix")> Public Property ContainerName() As String Implements IRedFlagable.ContainerName
        Get
            Return _RedFlagImpl.ContainerName
        End Get
        Set(ByVal Value As String)
            _RedFlagImpl.ContainerName = Value
        End Set
    End Property

    <Description("Control Description"), Category("MiteTix")> Public Property Description() As String Implements IRedFlagable.Description
        Get
            Return _RedFlagImpl.Description
        End Get
        Set(ByVal Value As String)
            _RedFlagImpl.Description = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing when RedFlagListID is empty; otherwise looks the list up by that id.
    ''' </summary>
    <Browsable(False)> Public Function GetRedFlagList() As RedFlagList Implements IRedFlagable.GetRedFlagList
        GetRedFlagList = Nothing

        If RedFlagListID.Length > 0 Then
            GetRedFlagList = RedFlagListManager.GetList(RedFlagListID)
        End If
    End Function

    Public Function CreateRedFlagItem() As RedFlagItem Implements IRedFlagable.CreateRedFlagItem
        Return _RedFlagImpl.CreateRedFlagItem(Me.Name, ContainerName, Description, Value, Me.MaxDate, Me.MinDate, 0, Me)
    End Function

    Public Function IsValueValid() As Boolean Implements IRedFlagable.IsValueValid
        ' Both bounds are inclusive.
        Return Value >= MinDate AndAlso Value <= MaxDate
    End Function
    Public Function IsRedFlagEnabled() As Boolean Implements IRedFlagable.IsRedFlagEnabled
        ' ValidateMinMaxValue uses this to skip coloring while the control is disabled or hidden.
        Return Enabled AndAlso Visible
    End Function

#End Region


    <Category("MiteTix"), DefaultValue(0), Browsable(True), Description("")> Public Property ControlType() As ControlType
        Get
            Return ControlTypeValue
        End Get
        Set(ByVal Value As ControlType)
            ControlTypeValue = Value
        End Set
    End Property

    <Browsable(False)> Public ReadOnly Property DateFieldText() As String
        Get
            Return txtDate.Text
        End Get

    End Property

    <Browsable(False)> Public Property Caption() As String
        Get
            Return CaptionValue
        End Get
        Set(ByVal Value As String)
            CaptionValue = Value
        End Set
    End Property

    <Category("MiteTix"), Description("")> Public Property PromptValues() As String()
        Get
            Return PromptValuesValue
        End Get
        Set(ByVal Value As String())
            PromptValuesValue = Value
        End Set
    End Property

    <Category("MiteTix"), DefaultValue(True), Description("Indicate whether the control's text is highlighted when focused.")> Public Property AutoHighlight() As Boolean
        Get
            Return AutoHighlightValue
        End Get
        Set(ByVal Value As Boolean)
            AutoHighlightValue = Value
            ' Forwarded so the inner text box applies the same highlighting on focus.
            txtDate.AutoHighlight = Value
        End Set
    End Property

    <Browsable(False)> Public ReadOnly Property Year() As Integer
        Get
            Return Me.YearValue
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property Month() As Integer
        Get
            Return Me.MonthValue
        End Get
    End Property

    <Browsable(False)> Public ReadOnly Property Day() As Integer
        Get
            Return Me.DayValue
        End Get
    End Property

    <Category("MiteTix"), Browsable(True), DefaultValue(True), Description("Language Setting")> Public ReadOnly Property SelectedDateString() As String
        Get
            ' Recomputed on every read, because ValidationFailed stores raw text in the backing
            ' field.
            SelectedDateStringValue = FormatDate(ValueValue)
            Return Me.SelectedDateStringValue
        End Get

    End Property

    <Category("MiteTix"), Browsable(True), Description("Current Value"), DefaultValue(True)> Public Property Value() As Date
        Get
            Return ValueValue
        End Get
        Set(ByVal Value As Date)
            ' Setting Value skips the range check, leaves PreviousValueValue and IsChanged
            ' untouched and raises no event. It only updates the parts and pushes the formatted
            ' string into txtDate.Value.
            ValueValue = Value

            YearValue = ValueValue.Year
            MonthValue = ValueValue.Month
            DayValue = ValueValue.Day

            SelectedDateStringValue = FormatDate(ValueValue)

            txtDate.Value = SelectedDateStringValue.ToString
        End Set
    End Property

    <Category("MiteTix"), Browsable(True), Description("Default Value")> Public Property DefaultValue() As Date
        Get
            Return DefaultValueValue
        End Get
        Set(ByVal Value As Date)
            DefaultValueValue = Value
        End Set
    End Property

    <Category("MiteTix"), Description("Is Value Changed "), DefaultValue(True)> Public ReadOnly Property IsChanged() As Boolean
        Get
            Return IsChangedValue
        End Get
    End Property

    <Category("MiteTix"), DefaultValue(True), Description("Language Setting")> Public Property Language() As LanguageTypes
        Get
            Return LanguageValue
        End Get
        Set(ByVal Value As LanguageTypes)
            LanguageValue = Value

            txtDate.Language = Value

        End Set
    End Property

    <Category("MiteTix"), Description("StatusBar Control"), DefaultValue("")> Public Property StatusBarControl() As Control
        Get
            Return StatusBarControlObject
        End Get
        Set(ByVal Value As Control)
            ' Forwarded to both children so their prompts reach the same status bar.
            txtDate.StatusBarControl = Value
            btnCalendar.StatusBarControl = Value
            StatusBarControlObject = Value
        End Set
    End Property

    <Category("MiteTix"), DefaultValue(""), Description("Prompt Message. This value is used for message on status bar.")> Public Property PromptMessage() As String
        Get
            Return PromptMessageValue
        End Get
        Set(ByVal Value As String)
            PromptMessageValue = Value
        End Set
    End Property

    <Category("MiteTix"), DefaultValue(""), Description("Validation Error Message. This value is used for message on status bar.")> Public Property ValidationErrorMessage() As String
        Get
            Return ValidationErrorMessageValue
        End Get
        Set(ByVal Value As String)
            ValidationErrorMessageValue = Value
        End Set
    End Property


    <Category("MiteTix"), DefaultValue(""), Description("F1 Help message. This value shows when click F1.")> Public Property F1HelpMessage() As String
        Get
            Return F1HelpMessageValue
        End Get
        Set(ByVal Value As String)
            F1HelpMessageValue = Value
            Exit Property
        End Set
    End Property

    <Category("MiteTix"), Description("")> Public Property MinDate() As Date
        Get
            Return MinDateValue
        End Get
        Set(ByVal Value As Date)
            MinDateValue = Value
        End Set
    End Property

    <Category("MiteTix"), Description("")> Public Property MaxDate() As Date
        Get
            Return MaxDateValue
        End Get
        Set(ByVal Value As Date)
            MaxDateValue = Value
        End Set
    End Property

    Public Property TextBackColor() As System.Drawing.Color
        Get
            Return txtDate.BackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            txtDate.BackColor = Value
        End Set
    End Property
#End Region

#Region " Supporting Functions "
    ''' <summary>
    ''' Counts whole months by adding 1, 2, 3… months to Bdate until the result passes DateToday. i
    ''' ends as the number of months that fit, and integer division by 12 gives years. For Bdate
    ''' 15/03/2000, the result is 9 on 14/03/2010 and 10 on 15/03/2010. It returns -1 when Bdate is
    ''' after DateToday.
    ''' </summary>
    Public Function GetAge(ByVal Bdate As Date, ByVal DateToday As Date) As Integer
        Dim intAge As Integer = -1
        Dim i As Integer
        Dim counter As Integer
        If DateDiff(DateInterval.Day, Bdate, DateToday) < 0 Then
        Else
            i = 0
            counter = 1
            Do Until (DateAdd(DateInterval.Month, counter, Bdate) > DateToday)
                counter = counter + 1
                i = i + 1
            Loop

            intAge = (i \ 12)
        End If
        Return intAge
    End Function

    Public Function FormatDate(ByVal d As Date) As String
        Dim strDay As String
        Dim strMonth As String
        Dim strYear As String
        Dim strDate As String
        ' "00" & 7 gives "007", and Right keeps "07". The year is appended without padding.
        strDay = Strings.Right("00" & d.Day, 2)
        strMonth = Strings.Right("00" & d.Month, 2)
        strYear = d.Year
        strDate = strDay & "/" & strMonth & "/" & strYear
        Return strDate
    End Function

    ''' <summary>
    ''' Takes the numbers as given with no calendar check, so (31, 2, 2020) yields "31/02/2020".
    ''' </summary>
    Public Function FormatDate(ByVal intDay As Integer, ByVal intMonth As Integer, ByVal intYear As Integer) As String
        Dim strDay As String
        Dim strMonth As String
        Dim strYear As String
        Dim strDate As String

        strDay = Strings.Right("00" & intDay, 2)
        strMonth = Strings.Right("00" & intMonth, 2)
        strYear = intYear
        strDate = strDay & "/" & strMonth & "/" & strYear

        Return strDate

    End Function

    ''' <summary>
    ''' Invalid text yields the date 1000/1/1, which txtDate_ValidationSucceeded treats as "no
    ''' date".
    ''' </summary>
    Public Function ConvertStringToDate(ByVal s As String) As Date
        If MyIsDate(s) = True Then
            Return CDate(GetYMD(s))
        Else
            Return CDate("1000/1/1")
        End If
    End Function

    Public Function IsDateString(ByVal s As String) As Boolean

        Return MyIsDate(s)
    End Function

    ''' <summary>
    ''' Reorders dd/MM/yyyy to year first before asking IsDate, so the day and month order of the
    ''' input is fixed.
    ''' </summary>
    Public Function MyIsDate(ByVal s As String) As Boolean
        Dim blnDefaultDate As Boolean = False
        Dim tDate As String = GetYMD(s)
        If IsDate(tDate) Then
            blnDefaultDate = True
        Else
            blnDefaultDate = False
        End If

        Return blnDefaultDate
    End Function

    '#Extract D M Y from the date
    Public Function GetYMD(ByVal s As String) As String
        ' "07/03/2021" becomes "2021/03/07". Parts after the third are ignored, and text with
        ' fewer than two slashes makes ary(2) throw IndexOutOfRangeException.
        Dim ary As String() = s.Split(CChar("/"))
        Dim tDate As String = ary(2) + "/" + ary(1) + "/" + ary(0)
        Return tDate
    End Function

    Private Function CheckValueChange() As Boolean
        ' Since the callers set PreviousValueValue to the old value just before assigning,
        ' IsChanged reports whether the latest assignment changed the date. The exception is after
        ' ResetChangeFlag, which sets a new baseline.
        If ValueValue <> PreviousValueValue Then
            IsChangedValue = True
        Else
            IsChangedValue = False
        End If

        Return IsChangedValue
    End Function

    ''' <summary>
    ''' Replaces every occurrence of {1}..{n}, where n is the length of PromptValues. With "From {1}
    ''' to {2}" and {"2000","2020"}, it gives "From 2000 to 2020". Tokens above n stay as written.
    ''' </summary>
    Private Function MessagePrompt() As String
        Dim s As String = PromptMessageValue
        If PromptValuesValue Is Nothing Then Return s

        Dim i As Integer

        Dim n As Integer
        n = PromptValuesValue.Length

        For i = 1 To n

            Dim key As String
            key = "{" & i.ToString & "}"

            'Perform search to see if there is a {1} or {2} ... in the PromptMessageValue
            If InStr(s, key) > 0 Then
                'Replaces the "{x}" token with PromptValuesValue(x-1)
                s = Replace(s, key, PromptValuesValue(i - 1))
            End If

        Next

        Return s
    End Function

#End Region

#Region " Public Functions "
    ''' <summary>
    ''' Value is set first, which writes today's formatted date into txtDate, and txtDate.Empty runs
    ''' afterwards. The box is therefore emptied while ValueValue holds today. Init does the same.
    ''' </summary>
    Public Sub Empty()
        Me.Value = Today
        txtDate.Empty()
    End Sub

    Public Sub Init()
        Me.Value = Today
        txtDate.Empty()
    End Sub

    Public Sub GreyDateField()
        ' Needs a parent; with none, Me.Parent is Nothing and the call throws.
        txtDate.BackColor = Me.Parent.BackColor
    End Sub

    Public Sub WhiteDateField()
        txtDate.BackColor = RegularBackColor
    End Sub

    ''' <summary>
    ''' Call after loading a value so that later edits are compared against it.
    ''' </summary>
    Public Sub ResetChangeFlag()
        IsChangedValue = False
        PreviousValueValue = ValueValue
    End Sub

    ''' <summary>
    ''' Steps forward one day at a time until the month changes, then steps back one day. For
    ''' example, 15/02/2024 reaches 01/03/2024 and returns 29/02/2024.
    ''' </summary>
    Public Function GetMonthEndDate(ByVal t As Date) As Date
        Dim TheDateMonth As Integer
        Dim CurrentDate As Date
        Dim TheCurrentDateMonth As Integer
        TheDateMonth = t.Month
        CurrentDate = t
        Do
            CurrentDate = DateAdd(DateInterval.Day, 1, CurrentDate)
            TheCurrentDateMonth = CurrentDate.Month
            If TheDateMonth <> TheCurrentDateMonth Then
                CurrentDate = DateAdd(DateInterval.Day, -1, CurrentDate)
                Exit Do
            End If
        Loop
        Return CurrentDate
    End Function

    ''' <summary>
    ''' Returns 1 to show the calendar below the control, 2 to show it above, and 0 when neither
    ''' fits on the primary screen. Horizontal overflow is tested only for the position below. For
    ''' example, with the control's bottom at y 700, a form height of 200 and screen height 768, the
    ''' bottom edge 900 doesn't fit, so the position above is tried.
    ''' </summary>
    Private Function GetLocation(ByVal f As Form, ByVal o As Control) As Integer
        Dim ScreenWidth As Integer = Screen.PrimaryScreen.Bounds.Width
        Dim ScreenHeight As Integer = Screen.PrimaryScreen.Bounds.Height
        Dim TL As Point
        Dim LX1 As Integer
        Dim LY1 As Integer
        Dim LX2 As Integer
        Dim LY2 As Integer

        GetLocation = 0 'Cannot show the calendar below or above the text box.

        TL = Me.PointToScreen(New Point(0, o.Size.Height))
        LX1 = TL.X
        LY1 = TL.Y

        LX2 = LX1 + f.Size.Width
        LY2 = LY1 + f.Size.Height
        If LX1 < 0 Or LX2 > ScreenWidth Then
            GetLocation = 0 'Cannot show the calendar below or above the text box.
        ElseIf LY1 < 0 Then
            GetLocation = 0 'Cannot show the calendar below or above the text box.
        ElseIf LY2 < ScreenHeight Then
            GetLocation = 1  'Show the calendar below the text box.
        Else
            TL = Me.PointToScreen(New Point(0, 0))
            LX1 = TL.X
            LY1 = TL.Y - f.Size.Height
            LX2 = TL.X + f.Size.Width
            LY2 = TL.Y
            If LY1 < 0 Then
                GetLocation = 0 'Cannot show the calendar below or above the text box.
            Else
                GetLocation = 2 'Show the calendar above the text box.
            End If
        End If
    End Function

#End Region

#Region " Event Handlers "

    ''' <summary>
    ''' Configures a CalendarWindow from the current value, range and language and places it using
    ''' GetLocation. It shows the window modally and applies an OK result only if the result is in
    ''' range and different from the current value.
    ''' </summary>
    Private Sub btnCalendar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalendar.Click
        Dim f As New CalendarWindow
        Dim ScreenWidth As Integer = Screen.PrimaryScreen.Bounds.Width
        Dim ScreenHeight As Integer = Screen.PrimaryScreen.Bounds.Height
        Dim Loc As Integer

        Dim SelectedDate As Date
        ' A default Date value disposes the window without showing it.
        If ValueValue = Nothing Then
            f.Dispose()
            Exit Sub
        End If


        f.DefaultDate = ValueValue
        f.Language = Language
        f.MaxDate = MaxDateValue
        f.MinDate = MinDateValue
        f.MaxLastDayOfMonth = MaxLastDayOfMonth
        Loc = GetLocation(f, txtDate)

        Select Case Loc
            Case 0  'Cannot show below or above the text box
                f.StartPosition = FormStartPosition.CenterScreen
            Case 1  'Show below the text box
                f.Location = Me.PointToScreen(New Point(0, txtDate.Height))
            Case 2  'Show above the text box
                f.Location = Me.PointToScreen(New Point(0, 0 - f.Size.Height))
        End Select

        ' ShowDialog blocks, so the lines below read the window's result after it closes.
        f.ShowDialog(Me)

        f.Focus()
        If f.DialogResult = Windows.Forms.DialogResult.OK Then
            SelectedDate = f.SelectedDate
            ' An out-of-range selection is dropped with no error coloring.
            If SelectedDate >= MinDateValue And SelectedDate <= MaxDateValue Then
                If ValueValue <> f.SelectedDate Then
                    ' Saving the previous value before the Value setter runs lets CheckValueChange
                    ' see the difference.
                    PreviousValueValue = ValueValue
                    Value = f.SelectedDate
                    CheckValueChange()
                    SelectedDateStringValue = FormatDate(ValueValue)
                    If LanguageValue = LanguageTypes.English Then

                        txtDate.Value = SelectedDateStringValue.ToString
                    Else
                        txtDate.Value = SelectedDateStringValue.ToString
                    End If

                    txtDate.BackColor = DOBbackColor
                    txtDate.ForeColor = RegularForeColor

                    ' Passes on the button's sender and arguments, not this control.
                    RaiseEvent DateValueChanged(sender, e)
                End If
            End If
        End If
        f.Dispose()


    End Sub

    Private Sub DatePicker_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Taken once at load, so later changes to txtDate.BackColor don't move this restore color.
        DOBbackColor = txtDate.BackColor

    End Sub


    Private Sub DatePicker_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        txtDate.ForeColor = RegularForeColor
        ' Any exception while building or pushing prompts is swallowed, so entering the control
        ' never fails on them.
        Try
            txtDate.PromptMessage = MessagePrompt()
            btnCalendar.PromptMessage = MessagePrompt()
            If StatusBarControlObject IsNot Nothing Then StatusBarControlObject.Text = MessagePrompt()
            txtDate.F1HelpMessage = F1HelpMessageValue
        Catch ex As Exception
        End Try
    End Sub

    Private Sub DatePicker_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave

        Try
            ' With no status bar set, the NullReferenceException here is caught and ignored.
            StatusBarControlObject.Text = ""
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Parses the text. Day overflow is clamped to MaxLastDayOfMonth, then the date is accepted if
    ''' within MinDate..MaxDate and rejected otherwise. Text that converts to the 1000/1/1 marker is
    ''' ignored, with no coloring and no events.
    ''' </summary>
    Private Sub txtDate_ValidationSucceeded(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDate.ValidationSucceeded
        Dim D As Date

        If ConvertStringToDate(txtDate.Value) <> CDate("1000/1/1") Then
            D = ConvertStringToDate(txtDate.Value)

            If D.Day > MaxLastDayOfMonth Then
                ' With MaxLastDayOfMonth 28 and day 30, n is 2, and subtracting two days keeps the
                ' same month.
                Dim n As Integer = D.Day - MaxLastDayOfMonth
                D = DateAdd(DateInterval.Day, 0 - n, D)
            End If

            If D >= MinDateValue And D <= MaxDateValue Then
                PreviousValueValue = ValueValue

                ValueValue = D
                SelectedDateStringValue = FormatDate(ValueValue)
                ' Writes the normalized dd/MM/yyyy form back, so "7/3/2021" reads as "07/03/2021".
                txtDate.Text = SelectedDateStringValue

                YearValue = ValueValue.Year
                MonthValue = ValueValue.Month
                DayValue = ValueValue.Day

                txtDate.ForeColor = RegularForeColor
                ' Raised on every in-range parse, even when the date is unchanged.
                ' DateValueChanged below is raised only on a real change.
                RaiseEvent ValidationSucceeded(sender, e)

                If CheckValueChange() Then
                    txtDate.BackColor = DOBbackColor
                    RaiseEvent DateValueChanged(sender, e)
                End If
            Else
                ' Before ValidationFailed replaces ValueValue, the text box receives the formatted
                ' previous value through ValueSlient.
                txtDate.ForeColor = Me.ErrorForeColor2
                txtDate.ValueSlient = FormatDate(ValueValue)
                ValidationFailed()
            End If
        End If
    End Sub

    Private Sub txtDate_ValidationFailed(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDate.ValidationFailed
        ValidationFailed()
    End Sub

    ''' <summary>
    ''' Marks the value as failed: ValueValue becomes 1900/1/1 and the parts follow it, while
    ''' SelectedDateStringValue keeps the raw text. IsChanged is true unless the prior value was
    ''' already 1900/1/1. No event is raised.
    ''' </summary>
    Public Sub ValidationFailed()
        PreviousValueValue = ValueValue
        ValueValue = CDate("1900/1/1")
        SelectedDateStringValue = txtDate.Text

        YearValue = ValueValue.Year
        MonthValue = ValueValue.Month

        DayValue = ValueValue.Day


        CheckValueChange()

    End Sub


    Private Sub txtDate_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDate.TextChanged

    End Sub

    ''' <summary>
    ''' Overwrites the colors on every toggle, so error coloring is lost when the control is
    ''' re-enabled.
    ''' </summary>
    Private Sub DatePicker_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.EnabledChanged
        If Me.Enabled Then
            txtDate.Enabled = True
            btnCalendar.Enabled = True
            txtDate.BackColor = System.Drawing.SystemColors.Window
            txtDate.ForeColor = System.Drawing.SystemColors.WindowText

        Else
            txtDate.Enabled = False
            btnCalendar.Enabled = False
            txtDate.BackColor = System.Drawing.SystemColors.Control
            txtDate.ForeColor = Color.Gray

        End If

    End Sub

    Private Sub DatePicker2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then
            ' Opens a non-modal help window just below the control only when a help message is
            ' set. Each F1 press creates a new window.
            If F1HelpMessageValue.Length > 0 Then
                Dim f As New F1HelpWindow
                f.F1HelpMessage = F1HelpMessageValue
                f.Location = Me.PointToScreen(New Point(10, Me.Height + 3))

                f.Show()
                f.Focus()
            End If


        ElseIf e.KeyCode = System.Windows.Forms.Keys.Back Then
            e.Handled = False
        End If
    End Sub

    Private Sub txtDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDate.KeyDown


    End Sub

    ''' <summary>
    ''' The item keyed by this control's name is removed first and re-added only when invalid, so
    ''' the list holds at most one item for this control. The event is never canceled, so focus can
    ''' always leave.
    ''' </summary>
    Private Sub DatePicker2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Validating
        Dim redflaglist As RedFlagList = GetRedFlagList()
        Dim flag As RedFlagItem

        'Remove this control from the red flags if necessary
        If Not redflaglist Is Nothing AndAlso redflaglist.Contains(Me.Name) Then
            redflaglist.Remove(Me.Name)
        End If

        If Not IsValueValid() Then
            txtDate.ForeColor = ErrorForeColor

            If Not redflaglist Is Nothing Then
                flag = CreateRedFlagItem()
                flag.CurrentValue = Value
                redflaglist.Add(flag)
            End If
        Else
            txtDate.ForeColor = RegularForeColor
        End If
    End Sub


    ''' <summary>
    ''' Tag on Control isn't overridable, so this setter runs only when called through a DatePicker2
    ''' reference. It copies the tag to each direct child control, and the getter returns the base
    ''' value.
    ''' </summary>
    Public Overloads Property Tag() As Object
        Get
            Return MyBase.Tag
        End Get
        Set(ByVal Value As Object)
            For Each o As Control In Me.Controls
                o.Tag = Value
            Next

            MyBase.Tag = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Only recolors the text. It leaves the red-flag list unchanged and does nothing while
    ''' IsRedFlagEnabled is false.
    ''' </summary>
    Public Sub ValidateMinMaxValue()
        If IsRedFlagEnabled() Then
            If Value >= MinDate And Value <= MaxDate Then
                txtDate.ForeColor = RegularForeColor
            Else
                txtDate.ForeColor = ErrorForeColor
            End If
        End If
    End Sub
End Class
