''' <summary>
''' A modal-style date picker that keeps a MonthCalendar in step with a year combo and a month
''' combo, with captions and month names in English or French depending on Language. The caller sets
''' Language, DefaultDate and optionally MinDate and MaxDate before the form loads. Load fills the
''' year range, selects DefaultDate in the calendar and then calls UpdateCombos. Changing a combo
''' runs UpdateCalendar, which rebuilds the date from the combos and writes SelectedDate; OK also
''' writes SelectedDate from the calendar's SelectionEnd. YYYYMMDD and DDMMYYYY format SelectedDate.
''' </summary>
Public Class CalendarWindow
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "＊屬性"
    ''' <summary>
    ''' Used by MonthCalendar1DateChanged to cap the selected day. At 31 it never triggers, because
    ''' no day exceeds 31.
    ''' </summary>
    Public MaxLastDayOfMonth As Integer = 31

    ReadOnly Property YYYYMMDD() As String
        Get
            Dim Year, Month, Day As String

            ' Zero padding gives fixed-width text, e.g. 2024-03-05 becomes "2024/03/05", or
            ' "05/03/2024" in DDMMYYYY.
            Year = Format(SelectedDate.Year, "0000")
            Month = Format(SelectedDate.Month, "00")
            Day = Format(SelectedDate.Day, "00")

            Return Year & "/" & Month & "/" & Day
        End Get
    End Property

    ReadOnly Property DDMMYYYY() As String
        Get
            Dim Year, Month, Day As String

            Year = Format(SelectedDate.Year, "0000")
            Month = Format(SelectedDate.Month, "00")
            Day = Format(SelectedDate.Day, "00")

            Return Day & "/" & Month & "/" & Year
        End Get
    End Property

    Public MaxDateValue, MinDateValue As Date

    Property MaxDate() As Date
        Set(ByVal Value As Date)
            MaxDateValue = Value
            ' Each setter checks Today against both bounds, so btnToday's state depends on which
            ' bound is set last. In SetYears, MaxDate is still the default date when MinDate is
            ' set, so the button stays disabled until MaxDate is assigned.
            If (Today >= MinDateValue) And (Today <= MaxDateValue) Then
                btnToday.Enabled = True
            Else
                btnToday.Enabled = False
            End If
        End Set
        Get
            Return MaxDateValue
        End Get
    End Property

    Property MinDate() As Date
        Set(ByVal Value As Date)
            MinDateValue = Value
            If (Today >= MinDateValue) And (Today <= MaxDateValue) Then
                btnToday.Enabled = True
            Else
                btnToday.Enabled = False
            End If
        End Set
        Get
            Return MinDateValue
        End Get
    End Property

    Dim EnglishMonths() As String = {"January", "February", "March", "April", "May", "June", _
    "July", "August", "September", "October", "November", "December"}
    Dim FrenchMonths() As String = {"janvier", "février", "mars", "avril", "mai", "juin", _
        "juillet", "août", "septembre", "octobre", "novembre", "décembre"}
    Dim Years() As String
#End Region

#Region "＊建立實體時的動作"
    Private Sub CalendarWindow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        MonthList.Items.Clear()

        SetYears()

        YearList.Items.Clear()
        YearList.Items.AddRange(Years)

        Select Case Language
            Case LanguageTypes.English

                MonthList.Items.AddRange(EnglishMonths)
                Label1.Visible = False
                btnToday.Text = "&Today"
                btnOK.Text = "&OK"
                btnCancel.Text = "&Cancel"
                Me.Text = "Calendar"

            Case LanguageTypes.French

                MonthList.Items.AddRange(FrenchMonths)
                Label1.Visible = True
                btnToday.Text = "Aujour&d'hui"
                btnOK.Text = "&OK"
                btnCancel.Text = "&Annuler"
                Me.Text = "Date de naissance"

        End Select

        ' The calendar must hold DefaultDate before UpdateCombos runs, because UpdateCalendar
        ' takes the day from SelectionEnd.
        MonthCalendar1.SelectionStart = DefaultDate
        MonthCalendar1.SelectionEnd = DefaultDate

        UpdateCombos(DefaultDate)
    End Sub


    Private Sub SetYears()

        ' An unset Date field equals the default date (year 1), which stands for "no bound given"
        ' here.
        If MinDate = CDate(Nothing) Then
            MinDate = "1900/1/1"
        End If
        If MaxDate = CDate(Nothing) Then
            MaxDate = "2100/12/31"
        End If
        ' The array holds one entry per year from MinDate to MaxDate inclusive. For 1900 to 2100
        ' the upper index is 200, giving 201 entries, indexes 0 to 200.
        ReDim Years(DateAndTime.Year(MaxDate) - DateAndTime.Year(MinDate))
        For i As Integer = 0 To DateAndTime.Year(MaxDate) - DateAndTime.Year(MinDate)
            Years(i) = DateAndTime.Year(MinDate) + i
        Next
    End Sub

#End Region

#Region "＊結束實體時的動作"
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
        ' OK takes the calendar's end date. Cancel leaves SelectedDate as UpdateCalendar last set
        ' it.
        Me.SelectedDate = Me.MonthCalendar1.SelectionEnd
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub CalendarWindow_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
    End Sub
#End Region

#Region "＊變更年或月時的動作"
    Private Sub YearList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YearList.SelectedIndexChanged
        UpdateCalendar()
    End Sub

    Private Sub UpdateCalendar()
        If YearList.Text = "" Then
            Exit Sub
        End If
        If MonthList.Text = "" Then
            Exit Sub
        End If
        Dim Day, i, Year, Month As Integer

        ' Keeps the currently selected day when only the year or month changes.
        Day = DateAndTime.Day(Me.MonthCalendar1.SelectionEnd)

        Year = Convert.ToInt32(YearList.Text)
        ' Month names are stored in calendar order, so index 0 is month 1.
        Month = MonthList.SelectedIndex + 1
        If IsDate(Year.ToString & "/" & Month.ToString & "/" & Day.ToString) Then
            Me.MonthCalendar1.SelectionStart = Year.ToString & "/" & Month.ToString & "/" & Day.ToString
            Me.MonthCalendar1.SelectionEnd = Me.MonthCalendar1.SelectionStart

            Me.SelectedDate = MonthCalendar1.SelectionStart

        Else
            ' If the kept day does not exist in the target month, the loop steps back up to three
            ' days. For example, the 31st moved to February 2023 tries 30 and 29, then picks 28.
            ' In a leap year it stops at 29.
            For i = 1 To 3
                Day = Day - 1
                If IsDate(Year.ToString & "/" & Month.ToString & "/" & Day.ToString) Then
                    Me.MonthCalendar1.SelectionStart = Year.ToString & "/" & Month.ToString & "/" & Day.ToString
                    Me.MonthCalendar1.SelectionEnd = Me.MonthCalendar1.SelectionStart

                    Me.SelectedDate = MonthCalendar1.SelectionEnd

                    Exit For
                End If

            Next

        End If

    End Sub

    '''<summary>更新年月下拉選單的動作</summary>
    '''<Remarks>與UpdateCalendar有關聯</Remarks>
    Public Sub UpdateCombos(ByVal d As Date)
        ' Each selection change here raises SelectedIndexChanged, which runs UpdateCalendar. The
        ' month is set first, so that first run still uses the old year.
        MonthList.SelectedIndex = DateAndTime.Month(d) - 1

        For i As Integer = 0 To YearList.Items.Count - 1
            ' If d's year is not in the list, the year selection is left unchanged.
            If YearList.Items.Item(i) = DateAndTime.Year(d).ToString Then
                YearList.SelectedIndex = i
                Exit For
            End If
        Next
    End Sub

    Private Sub MonthList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MonthList.SelectedIndexChanged
        UpdateCalendar()
    End Sub

#End Region

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToday.Click
        ' The calendar is set to Today first, so the UpdateCalendar runs that UpdateCombos
        ' triggers keep today's day.
        MonthCalendar1.SelectionStart = Today
        MonthCalendar1.SelectionEnd = Today
        UpdateCombos(Today)
    End Sub

    Private Sub MonthCalendar1DateChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateChanged
        Dim s As Integer
        ' Pulls SelectionEnd back by the excess. For example, with MaxLastDayOfMonth = 28,
        ' selecting the 31st gives s = 3, so the end moves to the 28th.
        If DateAndTime.Day(e.End) > MaxLastDayOfMonth Then
            s = DateAndTime.Day(e.End) - MaxLastDayOfMonth
            MonthCalendar1.SelectionEnd = DateAdd(DateInterval.Day, -s, e.End)
        End If
    End Sub

    Public Language As LanguageTypes
    Private GotFocusOnce As Boolean = False
    Public SelectedDate As Date
    Public DefaultDate As Date
End Class
