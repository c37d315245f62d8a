Imports System.ComponentModel
Imports System.Reflection
Imports MiteTix.Controls
Imports Xunit

''' <summary>
''' 013 controls that need no database: number and masked entry, the calendar pick, the red-flag
''' list and the soft-landing dialog it feeds.
''' </summary>
Public Class ControlsTests

    ''' <summary>What leaving a control does: WinForms raises Validating then Validated.</summary>
    Friend Shared Sub Leave(ByVal c As Control)
        ' OnValidating and OnValidated are protected. They are called by reflection because no
        ' window has focus to leave.
        Dim t As Type = GetType(Control)
        t.GetMethod("OnValidating", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {New CancelEventArgs()})
        t.GetMethod("OnValidated", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub TextBoxNumber_FormatsMoneyInEnglishAndFrench()
        Dim t As New TextBoxNumber With {.NumberType = NumericalTypes.Monetary, .DecimalPoint = 2, .MaxValue = 1000000}
        t.Value = 12345.6
        Assert.Contains("12,345.60", t.Text)
        t.Language = LanguageTypes.French
        t.Value = 12345.6
        ' French groups thousands with a space character that may be non-breaking; \s matches any
        ' of them.
        Assert.Matches("12\s345,60", t.Text)
    End Sub

    <Fact>
    Public Sub TextBoxNumber_OutOfLimitsIsRedFlaggedAndListedBySoftLanding()
        Dim f As New Form
        Dim t As New TextBoxNumber With {.Name = "txtDeposit", .HasMax = True, .MaxValue = 1000, .RedFlagListID = "limits"}
        f.Controls.Add(t)
        Dim failed As Boolean
        AddHandler t.ValidationFailed, Sub(s, e) failed = True
        t.Value = 500
        ' 5000 is over the 1000 maximum. Leaving raises ValidationFailed and keeps the last good
        ' Value, 500.
        t.Text = "5000"
        Leave(t)
        Assert.True(failed)
        Assert.Equal(500.0, t.Value)
        ' The red-flag list is shared by its ID. The control is listed under its Name.
        Dim list As RedFlagList = RedFlagListManager.GetList("limits")
        Assert.True(list.Contains("txtDeposit"))
        Dim dlg As SoftLanding = list.GetSoftLandingDlg()
        Assert.Same(t, dlg.SoftLandingErrors("txtDeposit"))
        ' A value back within limits takes the control off the red-flag list.
        t.Text = "900"
        Leave(t)
        Assert.Equal(900.0, t.Value)
        Assert.False(list.Contains("txtDeposit"))
    End Sub

    <Fact>
    Public Sub TextboxMasked_RejectsImpossibleDate()
        Dim t As New TextboxMasked With {.Mask = "##/##/####", .TextBoxType = MaskedTextBoxType.Dateformat}
        Dim ok As Integer, bad As Integer
        AddHandler t.ValidationSucceeded, Sub(s, e) ok += 1
        AddHandler t.ValidationFailed, Sub(s, e) bad += 1
        ' 31/02/2020 is no real date, so it fails. 28/02/2020 then passes and becomes the Value.
        t.Text = "31/02/2020"
        Leave(t)
        Assert.Equal(1, bad)
        t.Text = "28/02/2020"
        Leave(t)
        Assert.Equal(1, ok)
        Assert.Equal("28/02/2020", t.Value)
    End Sub

    <Fact>
    Public Sub TextboxMasked_BackspaceAfterALiteralKeepsTheLiteral()
        Dim t As New TextboxMasked With {.Mask = "(###)###-####", .TextBoxType = MaskedTextBoxType.OfficePhone}
        t.Value = "(613)555-0100"
        ' The caret at 5 sits just after ")". Backspace blanks the digit 3 before it into "_" and
        ' leaves ")" in place.
        t.SelectionStart = 5
        GetType(TextboxMasked).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(t, {New KeyPressEventArgs(ChrW(8))})
        Assert.Equal("(61_)555-0100", t.Text)
    End Sub

    <Fact>
    Public Sub TextBoxNumber_PercentRatioKeepsItsValueThroughAVisit()
        Dim t As New TextBoxNumber With {.NumberType = NumericalTypes.PercentRatio, .DecimalPoint = 2}
        t.Value = 0.15
        ' On entry, a ratio of 0.15 shows as "15". Leaving turns the shown percent back into 0.15.
        GetType(Control).GetMethod("OnEnter", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(t, {EventArgs.Empty})
        Assert.Equal("15", t.Text)
        Leave(t)
        Assert.Equal(0.15, t.Value)
    End Sub

    <Fact>
    Public Sub TextBoxNumber_EmptiedWithItsPanelComesBackWithIt()
        Dim p As New Panel
        Dim t As New TextBoxNumber With {.RetainValue = True}
        p.Controls.Add(t)
        t.Value = 500
        ' With RetainValue, disabling the panel shows 0. Re-enabling brings back the 500 held
        ' before.
        p.Enabled = False
        Assert.Equal(0.0, t.Value)
        p.Enabled = True
        Assert.True(t.Enabled)
        Assert.Equal(500.0, t.Value)
    End Sub

    <Fact>
    Public Sub TextBoxString_PostalCodeRule()
        Dim t As New TextBoxString With {.TextBoxType = StringTextBoxType.PostalCode, .RedFlagListID = "postal", .Name = "txtPostal"}
        t.Text = "K1A 0B1"
        Leave(t)
        Assert.Equal("K1A 0B1", t.Value)
        ' "12345" is not of the letter-digit postal form, so the earlier value stays and the
        ' control is red-flagged.
        t.Text = "12345"
        Leave(t)
        Assert.Equal("K1A 0B1", t.Value)
        Assert.True(RedFlagListManager.GetList("postal").Contains("txtPostal"))
    End Sub

    <Fact>
    Public Sub CalendarWindow_HandsBackThePickedDate()
        ' VB date literals are month/day/year.
        Dim w As New CalendarWindow With {.MinDate = #1/1/1990#, .MaxDate = #12/31/2030#, .DefaultDate = #1/1/2000#}
        Dim picked As Date = #3/15/2021#
        ' Shown fires once the modal loop runs. Picking the date and clicking OK there is what
        ' lets ShowDialog return.
        AddHandler w.Shown, Sub(s, e)
                                Dim cal = w.Controls.OfType(Of MonthCalendar)().First()
                                cal.SetDate(picked)
                                w.Controls.OfType(Of System.Windows.Forms.Button)().First(Function(b) b.Name = "btnOK").PerformClick()
                            End Sub
        w.ShowDialog()
        Assert.Equal(picked, w.SelectedDate)
    End Sub
End Class

Public Class F1HelpWindowTests
    <Fact>
    Public Sub HelpWindowShowsTheMessageAndClosesOnAKey()
        Dim w As New F1HelpWindow With {.F1HelpMessage = "Enter the amount of the first deposit.|Limits apply."}
        w.Show()
        ' Lets pending messages be processed before the text box is read.
        Application.DoEvents()
        Dim box As RichTextBox = Find(Of RichTextBox)(w, "RichTextBox1")
        ' each "|" part on its own line
        Assert.Equal({"Enter the amount of the first deposit.", "Limits apply.", ""}, box.Lines)
        ' a key pressed in the window: its text box gets the key-down message (under Xvfb no window is active for SendKeys)
        GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, New Object() {Message.Create(box.Handle, &H100, New IntPtr(Keys.A), IntPtr.Zero)})
        ' The key-down both closes and disposes the window.
        Assert.True(w.IsDisposed)
    End Sub

    <Fact>
    Public Sub HelpWindowBreaksAWordLongerThanALine()
        Dim w As New F1HelpWindow With {.F1HelpMessage = New String("x"c, 70)}
        Dim box As RichTextBox = Find(Of RichTextBox)(w, "RichTextBox1")
        ' no space to break at: cut at 60 characters
        Assert.Equal({New String("x"c, 60), New String("x"c, 10), ""}, box.Lines)
        w.Dispose()
    End Sub
End Class
