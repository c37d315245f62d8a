' Implements a single-line text box that enforces a fixed-length input mask, in which '#' marks a
' digit slot, '&' marks a slot for any character, and every other character is a literal shown as
' typed. Assigning Mask builds two parallel character arrays: one holds the raw mask and one holds
' what is currently shown. Typing, Backspace and Delete edit the shown array and rewrite Text from
' it, instead of letting the base TextBox insert characters. On Validating, the displayed text is
' checked (as a three-part '/'-separated date when TextBoxType is Dateformat). Accepted text is
' stored in Value and reformatted; rejected text is colored, and the matching event is raised.
' Focus entry writes a prompt to an optional status bar control, which is cleared after
' validation, and F1 opens a help window.
Option Explicit On
Option Strict Off
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Data
Public Class TextboxMasked
    Inherits System.Windows.forms.TextBox

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public delegate Sub ErrorActionDel _
        ( _
        ByVal sender As Object, _
        ByVal e As EventArgs _
        )

    Public delegate Sub SuccessActionDel _
        ( _
        ByVal sender As Object, _
        ByVal e As EventArgs _
        )

    Public delegate Sub ValueChangeActionDel()


    Public OwnerForm As Form
    ''' <summary>
    ''' Remembers whether Enter or Click came last, so only the first click after the box gains
    ''' focus re-applies the focus selection.
    ''' </summary>
    Private lastEvent As LastEventType

    Private IsFirstTimeEnter As Boolean = True

    Private DisplayValue As String = ""
    Private backedUpValue As String = ""

    ''' <summary>
    ''' Restored on focus entry and after an accepted value; ErrorForeColor is used when Validating
    ''' rejects the text.
    ''' </summary>
    Public RegularForeColor As System.Drawing.Color = SystemColors.WindowText
    Public ErrorForeColor As System.Drawing.Color = System.Drawing.Color.Red
    Public InactiveForeColor As System.Drawing.Color = SystemColors.WindowText

    ''' <summary>
    ''' Loop counter shared by SetValue, SetText, SetMask, OnKeyDown and OnKeyPress rather than
    ''' declared locally; none of those loops calls another of them while running.
    ''' </summary>
    Private i As Integer

#Region " Declaration "
    ''' <summary>
    ''' Accepted value. After Value, TextBoxType, Language or a successful Validating, it holds the
    ''' full formatted mask text, because SetText receives this field by reference and writes the
    ''' shown text back into it.
    ''' </summary>
    Protected ValueValue As String = ""
    ''' <summary>
    ''' Value held before the last accepted assignment; CheckValueChange compares against it.
    ''' </summary>
    Protected PreviousValueValue As String = ""
    Protected AutoHighlightValue As Boolean = True
    Protected TextBoxTypeValue As MaskedTextBoxType
    Protected AllowEmptyValue As Boolean = False
    Protected AllowValidateValue As Boolean = True
    Protected IsChangedValue As Boolean = False
    Protected IsShowingSameValue As Boolean = False

    Protected PromptMessageValue As String = ""
    Protected ValidationErrorMessageValue As String = ""
    Protected F1HelpMessageValue As String = ""


#End Region

    <Description("Fires when the Text property is set to a value which is valid regarding the current partial regular expression pattern."), Category("MiteTix")> _
    Public Event ValidationSucceeded As SuccessActionDel
    <Description("Fires when the Text property is set to a value which is not valid against the current partial regular expression pattern."), Category("MiteTix")> _
    Public Event ValidationFailed As SuccessActionDel
    <Description("Fires when the Text property is set to a value which is not valid against the current partial regular expression pattern."), Category("MiteTix")> _
    Public Event ValueChanged As ValueChangeActionDel


#Region " Property "

    Protected LanguageValue As LanguageTypes = LanguageTypes.English

    Private MaskValue As String

    Protected CaptionValue As String = ""
    Protected ControlTypeValue As ControlType
    Protected IsEditedValue As Boolean = False
    <Browsable(True), DefaultValue(0), Category("MiteTix"), Description("")> _
Public Property [ControlType]() As ControlType
        Get
            Return ControlTypeValue
        End Get
        Set(ByVal Value As ControlType)
            ControlTypeValue = Value
        End Set
    End Property

    ''' <summary>
    ''' aMskMask holds the raw mask characters and aMask the characters currently shown, one per
    ''' mask position. Only SetMask sizes them, so Mask must be assigned before SetText, SetValue or
    ''' key editing are used.
    ''' </summary>
    Private aMskMask() As Char
    Private aMask() As Char


    <Description(""), DefaultValue(""), Category("MiteTix")> _
Public Property [Mask]() As String
        Get
            Return MaskValue
        End Get

        Set(ByVal Value As String)

            MaskValue = Value
            ' Re-showing the blank template also resets Text, so whatever was shown before the
            ' mask changed is discarded.
            SetMask()

        End Set
    End Property
    <Browsable(False)> _
Public Property Caption() As String
        Get
            Return CaptionValue
        End Get
        Set(ByVal Value As String)
            CaptionValue = Value
        End Set
    End Property

#Region " Set Display Properties "

    <Description("Indicate whether the control's text is highlighted when focused."), DefaultValue(True), Category("MiteTix")> _
Public Property [AutoHighlight]() As Boolean
        Get
            Return AutoHighlightValue
        End Get
        Set(ByVal Value As Boolean)
            AutoHighlightValue = Value
        End Set
    End Property
#End Region


#Region " Set Validation Properties "

    <Category("MiteTix"), Description("Language Setting"), DefaultValue(True)> _
             Public Property [Language]() As LanguageTypes
        Get
            Return LanguageValue
        End Get
        Set(ByVal Value As LanguageTypes)
            LanguageValue = Value
            ' Reformats the stored value through SetText, which also writes the formatted text
            ' back into ValueValue.
            SetText(Me.ValueValue)
        End Set
    End Property

    <Category("MiteTix"), Description("Indicate whether the control validates content"), DefaultValue(True)> _
             Public Property [AllowValidate]() As Boolean
        Get
            Return AllowValidateValue
        End Get
        Set(ByVal Value As Boolean)
            AllowValidateValue = Value
        End Set
    End Property


    <DefaultValue(0), Description("Control Numerical Type"), Category("MiteTix")> _
     Public Property [TextBoxType]() As MaskedTextBoxType
        Get
            Return TextBoxTypeValue
        End Get
        Set(ByVal Value As MaskedTextBoxType)
            TextBoxTypeValue = Value
            ' Same reformatting as for Language; the new type only affects later validation.
            SetText(ValueValue)
        End Set
    End Property

    <Category("MiteTix"), Description("Indicate whether the control can have empty value"), DefaultValue(False)> _
             Public Property [AllowEmpty]() As Boolean
        Get
            Return AllowEmptyValue
        End Get
        Set(ByVal Value As Boolean)
            AllowEmptyValue = Value
        End Set
    End Property
#End Region

#Region " Set Text And Control Format "

    <DefaultValue(0), Category("MiteTix"), Description("Change Value and update text format")> _
    Public Shadows Property [Value]() As String
        Get
            Return ValueValue
        End Get
        Set(ByVal Value As String)
            ' A Nothing assignment is ignored, leaving value and display untouched; ValidateString
            ' would otherwise fail on Trim.
            If Value Is Nothing Then
                Exit Property
            End If
            ' A rejected value is dropped without an event, color change or previous-value change.
            ' For example, with AllowEmpty off and TextBoxType Dateformat, assigning "" is
            ' rejected this way.
            If ValidateString(Value) Then

                PreviousValueValue = ValueValue
                ValueValue = Value

                DisplayValue = ValueValue
                ' SetText places characters positionally against the mask, so mask "##/##" and
                ' value "12/3" show "12/3_", and that text becomes ValueValue.
                SetText(ValueValue)

                Me.ForeColor = Me.RegularForeColor

            End If
        End Set
    End Property

    <Browsable(False)> _
        <DefaultValue(0)> _
        <Category("MiteTix"), _
        Description("Behind Current Value (String)")> _
     Public Property [ValueSlient]() As String
        Get
            Return ValueValue
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then
                Exit Property
            End If

            ' Accepts the same input as Value but leaves Text, colors and formatting alone, so
            ' ValueValue keeps the raw string while the box keeps its old display.
            If ValidateString(Value) Then

                PreviousValueValue = ValueValue
                ValueValue = Value

                DisplayValue = ValueValue
            End If
        End Set
    End Property

    <Description("Value (String) Behind"), DefaultValue(0), Category("MiteTix")> _
             Public ReadOnly Property [PreviousValue]() As String
        Get
            Return PreviousValueValue
        End Get
    End Property


    ''' <summary>
    ''' Set only by CheckValueChange at the end of Validating, and cleared by ResetChangeFlag.
    ''' </summary>
    <Description("Is Value Changed "), DefaultValue(True), Category("MiteTix")> _
             Public ReadOnly Property [IsChanged]() As Boolean
        Get
            Return IsChangedValue
        End Get
    End Property


    <Browsable(False), Category("MiteTix"), Description("Is Value Edited "), DefaultValue(True)> _
             Public ReadOnly Property [IsEdited]() As Boolean
        Get
            Return IsEditedValue
        End Get
    End Property

    <DefaultValue(True), Category("MiteTix"), _
    Description("is Showing Same value as value behind")> _
     Public ReadOnly Property [IsShowingSame]() As Boolean
        Get
            Return IsShowingSameValue
        End Get
    End Property

    ''' <summary>
    ''' Any control whose Text receives the prompt; when it is Nothing, the Try blocks in Enter and
    ''' Validated swallow the failure.
    ''' </summary>
    Protected StatusBarControlObject As Control
    <Description("StatusBar Control"), Category("MiteTix"), DefaultValue("")> _
             Public Property [StatusBarControl]() As Control
        Get
            Return StatusBarControlObject
        End Get
        Set(ByVal Value As Control)
            StatusBarControlObject = Value
        End Set
    End Property

    ''' <summary>
    ''' Substitution values for the {1}, {2}, ... placeholders in PromptMessage; see MessagePrompt.
    ''' </summary>
    Protected PromptValuesValue() As String
    <Description("Prompt Message. This value is used for message on status bar."), Category("MiteTix"), DefaultValue("")> _
    Public Property [PromptValues]() As String()
        Get
            Return PromptValuesValue
        End Get
        Set(ByVal Value() As String)
            PromptValuesValue = Value
        End Set
    End Property

    <Description("Prompt Message. This value is used for message on status bar."), DefaultValue(""), Category("MiteTix")> _
             Public Property [PromptMessage]() As String
        Get
            Return PromptMessageValue
        End Get
        Set(ByVal Value As String)
            PromptMessageValue = Value
        End Set
    End Property

    <DefaultValue(""), Category("MiteTix"), Description("Validation Error Message. This value is used for message on status bar.")> _
             Public Property [ValidationErrorMessage]() As String
        Get
            Return ValidationErrorMessageValue
        End Get
        Set(ByVal Value As String)
            ValidationErrorMessageValue = Value
        End Set
    End Property

    <Description("F1 Help message. This value shows when click F1."), Category("MiteTix"), DefaultValue("")> _
             Public Property [F1HelpMessage]() As String
        Get
            Return F1HelpMessageValue
        End Get
        Set(ByVal Value As String)
            F1HelpMessageValue = Value
        End Set
    End Property

#End Region

#End Region

    Public Sub ValidateOnEvent()

        Me.ValidateString()

    End Sub
    ''' <summary>
    ''' Checks the current Text, trimmed. A blank Text skips the detailed check when AllowEmpty is
    ''' on; otherwise the overload below applies the same AllowEmpty rule.
    ''' </summary>
    Public Function ValidateString() As Boolean

        Dim b As Boolean = True

        If AllowValidateValue Then

            If Not (AllowEmptyValue And Me.Text.Trim.Length = 0) Then
                b = ValidateString(Me.Text.Trim.ToString)
            End If

        End If

        Return b

    End Function

    Public Function ValidateString(ByVal value As String) As Boolean

        Dim b As Boolean = True

        ' With validation off, anything passes. With AllowEmpty on, a blank string or the
        ' untouched template (mask "##/##" shown as "__/__") also passes. Only Dateformat does a
        ' real check; every other TextBoxType accepts the text as is.
        If AllowValidateValue Then

            ' Check All Blank
            If AllowEmptyValue And (value.Trim.Length = 0 OrElse (Not MaskValue Is Nothing AndAlso value = MaskValue.Replace("#", "_").Replace("&", "_"))) Then
                b = True
            Else

                Select Case Me.TextBoxType
                    Case MaskedTextBoxType.Dateformat

                        ' The displayed text is passed whole, so literals and any unfilled '_'
                        ' slots take part in the date test.
                        If MyIsDate(value) Then
                            b = True
                        Else
                            b = False
                        End If

                    Case Else
                        b = True

                End Select
            End If
        Else
            b = True
        End If
        Return b
    End Function

    Public Function MyIsDate(ByVal s As String) As Boolean

        ' Blank input returns False here; only the AllowEmpty rule in ValidateString lets it
        ' through.
        Dim b As Boolean = False

        If s.Trim.Length > 0 Then
            Dim d As String = s
            Dim m() As String = d.Split("/"c)
            ' Input is expected as three '/'-separated parts and is reordered last/middle/first,
            ' e.g. "31/12/2020" becomes "2020/12/31", before IsDate checks it. Text with fewer
            ' than two slashes is not a date.
            If m.Length < 3 Then
                Return False
            End If
            Dim NewD As String = (m(2) + "/" + m(1) + "/" + m(0))
            If IsDate(NewD) Then
                b = True
            Else
                b = False
            End If
        End If


        Return b


    End Function


    Public Sub FormatText()

    End Sub
    ''' <summary>
    ''' Capitalizes the first letter of each space-separated word and leaves the rest, e.g. "hello
    ''' world" becomes "Hello World"; repeated spaces produce empty words that stay empty.
    ''' </summary>
    Private Function ToPascal(ByVal s As String) As String
        Dim i As Integer

        Dim NewString As String = ""
        Dim a() As String = s.Split(" "c)

        ' Make Pascal
        For i = 0 To a.Length - 1
            a(i) = UCase(Microsoft.VisualBasic.Left(a(i), 1)) + Mid(a(i), 2, Math.Max(a(i).Length - 1, 0))
        Next

        ' Make Return
        For i = 0 To a.Length - 2
            NewString = NewString + a(i) + " "
        Next
        ' After the second loop, i equals the last index (0 for a single word, since that loop
        ' then never runs), so the last word is appended without a trailing space.
        NewString = NewString + a(i)

        Return NewString

    End Function
    Public Sub UnFormatText()

    End Sub


    ''' <summary>
    ''' Compares case-insensitively, so a change of letter case alone does not count. After a
    ''' rejected Validating neither field moves, so the flag is recomputed from the last accepted
    ''' pair.
    ''' </summary>
    Private Sub CheckValueChange()

        If ValueValue.ToLower <> PreviousValueValue.ToLower Then
            IsChangedValue = True
        Else
            IsChangedValue = False
        End If

    End Sub

    ''' <summary>
    ''' Shows the second column of the first row (Select("") returns every row); DBNull gives an
    ''' empty box and an empty table shows "0". Text is set directly, so Value and the mask arrays
    ''' are not updated.
    ''' </summary>
    Public Sub GetText(ByVal dt As DataTable)
        Dim drs As DataRow() = dt.Select("")
        If drs.Length > 0 Then
            If IsDBNull(drs(0).ItemArray(1)) Then
                Me.[Text] = ""
            Else
                Me.[Text] = drs(0).ItemArray(1)
            End If
        Else
            Me.[Text] = "0"
        End If
    End Sub
    ''' <summary>
    ''' Replaces {1}..{n} with PromptValues(0)..(n-1), e.g. "Enter {1} of {2}" with {"day","month"}
    ''' gives "Enter day of month"; placeholders beyond the array stay as typed.
    ''' </summary>
    Private Function MessagePrompt() As String

        Dim m As String = Me.PromptMessageValue

        If Not Me.PromptValuesValue Is Nothing Then

            Dim i As Integer

            For i = 1 To Me.PromptValuesValue.Length

                Dim s As String = "{" + i.ToString + "}"

                If InStr(m, s) > 0 Then
                    ' Replace
                    m = Replace(m, s, Me.PromptValuesValue(i - 1))
                End If

            Next

        End If

        Return m

    End Function

    ''' <summary>
    ''' Value is cleared only when ValidateString accepts "", and its SetText call then turns
    ''' ValueValue into the blank template; the next two steps reset the display either way.
    ''' </summary>
    Public Sub Empty()

        Me.Value = ""
        Me.Text = ""
        SetMask()
    End Sub
    ''' <summary>
    ''' Disabling afterwards raises EnabledChanged, which clears again only when the parent is also
    ''' disabled.
    ''' </summary>
    Public Sub DisableAndEmpty()

        Me.Value = ""
        Me.Text = ""
        SetMask()
        Me.Enabled = False

    End Sub

    ''' <summary>
    ''' Resets only the display and the arrays; ValueValue and PreviousValueValue keep their
    ''' contents.
    ''' </summary>
    Public Sub EmptyFake()

        Me.Text = ""
        SetMask()

    End Sub

    Public Sub ResetChangeFlag()

        Me.IsChangedValue = False

    End Sub


    ''' <summary>
    ''' Fills slots in order and skips literals, so the input carries no separators: mask "##/##"
    ''' with "1234" gives "12/34", and "12" gives "12/__". Characters beyond the last slot are
    ''' ignored, and Value is not touched.
    ''' </summary>
    Public Sub SetValue(ByVal txt As String)

        Dim j As Integer
        On Error Resume Next
        ' Rebuilds the blank template first, so characters left from earlier text are cleared.
        For i = 0 To Me.MaskValue.Length - 1
            If Me.MaskValue.Substring(i, 1) = "#" Or Me.MaskValue.Substring(i, 1) = "&" Then
                aMask.SetValue("_"c, i)
            Else
                aMask.SetValue(CChar(Me.MaskValue.Substring(i, 1)), i)
            End If


        Next

        j = 0

        If txt <> "" Then
            For i = 0 To Me.MaskValue.Length - 1

                If j > txt.Length - 1 Then
                    Exit For
                End If


                If Me.MaskValue.Substring(i, 1) = "#" Or Me.MaskValue.Substring(i, 1) = "&" Then
                    aMask.SetValue(CChar(txt.Substring(j, 1)), i)
                Else
                    aMask.SetValue(CChar(Me.MaskValue.Substring(i, 1)), i)
                    ' Stepping j back on a literal cancels the increment below, so the same input
                    ' character is tried at the next mask position.
                    j -= 1
                End If
                j += 1
            Next
        End If


        ' shows Mask


        Me.Text = ""
        For i = 0 To aMask.Length - 1
            Me.Text += aMask.GetValue(i)
        Next

    End Sub
    ''' <summary>
    ''' Matches input character i to mask position i. Slots take the input character, and literal
    ''' positions keep the mask literal whatever the input has there, so "12/34" and "12-34" both
    ''' show "12/34" under "##/##". The shown text is returned through txt.
    ''' </summary>
    Public Sub SetText(ByRef txt As String)
        On Error Resume Next
        For i = 0 To Me.MaskValue.Length - 1
            If Me.MaskValue.Substring(i, 1) = "#" Or Me.MaskValue.Substring(i, 1) = "&" Then
                aMask.SetValue("_"c, i)
            Else
                aMask.SetValue(CChar(Me.MaskValue.Substring(i, 1)), i)
            End If


        Next


        If txt <> "" Then
            For i = 0 To txt.Length - 1

                If Me.MaskValue.Substring(i, 1) = "#" Or Me.MaskValue.Substring(i, 1) = "&" Then
                    aMask.SetValue(CChar(txt.Substring(i, 1)), i)
                Else
                    aMask.SetValue(CChar(Me.MaskValue.Substring(i, 1)), i)
                End If

            Next
        End If


        ' shows Mask


        Me.Text = ""
        For i = 0 To aMask.Length - 1
            Me.Text += aMask.GetValue(i)
        Next

        txt = Me.Text


    End Sub
    ''' <summary>
    ''' Shows the blank template (each '#' and '&amp;' as '_') and sizes both arrays to the mask
    ''' length; key handling reads aMskMask to tell slots from literals.
    ''' </summary>
    Private Sub SetMask()
        On Error Resume Next

        ' Show Mask Format
        Me.Text = MaskValue

        'Show Mask Value
        Me.Text = Me.Text.Replace("#", "_")
        Me.Text = Me.Text.Replace("&", "_")

        ReDim aMask(Me.Text.Length - 1)

        ReDim aMskMask(Me.Text.Length - 1)


        For i = 0 To Me.MaskValue.Length - 1
            If Me.MaskValue.Substring(i, 1) = "#" Or Me.MaskValue.Substring(i, 1) = "&" Then
                aMask.SetValue("_"c, i)
            Else
                aMask.SetValue(CChar(Me.MaskValue.Substring(i, 1)), i)
            End If


        Next


        For i = 0 To Me.MaskValue.Length - 1
            aMskMask.SetValue(CChar(Me.MaskValue.Substring(i, 1)), i)
        Next


    End Sub

    Private Sub TextBoxString_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Enter

        'Change FontColor
        Me.ForeColor = RegularForeColor

        ' Display Promote To Statusbar
        Try
            ' The Catch covers a missing status bar control.
            StatusBarControlObject.Text = MessagePrompt
        Catch ex As Exception

        End Try


        ' With a mask, the caret goes to the start so typing fills the first slot; without one,
        ' the usual select-all or caret-at-end applies.
        If Not Me.MaskValue Is Nothing AndAlso Me.MaskValue.Length > 0 Then
            Me.Select(0, 0)
        Else
            If AutoHighlightValue Then
                Me.SelectAll()
            Else
                Me.Select(MyBase.Text.Length, 0)
            End If
        End If
        ' The Click that follows a mouse entry re-applies this selection; see TextBoxString_Click.
        lastEvent = LastEventType.Enter
    End Sub

    ''' <summary>
    ''' Checks the shown text untrimmed, literals included. The event is never cancelled, so focus
    ''' leaves even on rejection; rejected text stays on screen in ErrorForeColor while ValueValue
    ''' keeps the last accepted value.
    ''' </summary>
    Private Sub TextBoxString_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Validating
        Dim isValid As Boolean = True

        Dim s As String = MyBase.Text.ToString

        isValid = ValidateString(s)

        If isValid Then

            Me.ForeColor = RegularForeColor

            ' The previous value is replaced on every accepted validation, even an unchanged one,
            ' so leaving the box without editing makes IsChanged False.
            PreviousValueValue = ValueValue
            ValueValue = s
            DisplayValue = ValueValue
            SetText(ValueValue)

            RaiseEvent ValidationSucceeded(sender, e)
        Else
            'raise an invalidvalue error
            Me.ForeColor = ErrorForeColor

            DisplayValue = s

            RaiseEvent ValidationFailed(sender, e)
        End If

        Call CheckValueChange()

    End Sub


    Private Sub TextBoxString_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Validated
        ' Clear Statusbar
        Try
            StatusBarControlObject.Text = ""
        Catch ex As Exception

        End Try


    End Sub


    ''' <summary>
    ''' Only F1 reaches this handler, because the OnKeyDown override calls the base method, which
    ''' raises KeyDown, for F1 alone.
    ''' </summary>
    Private Sub TextBoxString_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.F1 Then

            If F1HelpMessageValue.Length > 0 Then
                Dim F1Help As New F1HelpWindow
                F1Help.F1HelpMessage = F1HelpMessageValue
                ' Places the help window in screen coordinates, 10 pixels in from the box's left
                ' edge and 3 pixels below its bottom.
                F1Help.Location = Me.PointToScreen(New Point(10, Me.Height + 3))
                F1Help.Show()
                F1Help.Focus()
            End If

        End If

    End Sub

    Private Sub TextBoxString_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged
    End Sub

    Private Sub TextBoxString_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        'Autohighlight
        If lastEvent = LastEventType.Enter Then
            If AutoHighlightValue Then
                Me.SelectAll()
            Else
                Me.Select(MyBase.Text.Length, 0)
            End If
        End If
        lastEvent = LastEventType.Click

    End Sub

    Private Sub TextBoxString_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
        If Me.Enabled = False Then

            If Not Me.Parent Is Nothing Then
                ' The box is cleared only when it is disabled together with its parent. Disabling
                ' the box alone keeps its value, and so does a form disabled while it shows a modal
                ' dialog (Mono disables the owner form itself).
                If Me.Parent.Enabled = False AndAlso (FindForm() Is Nothing OrElse FindForm().Enabled) Then
                    ' Clears through Value, so the clear is subject to ValidateString like any
                    ' other assignment.
                    Me.Value = ""
                    Me.Text = ""
                    SetMask()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Takes over Delete and passes only F1 to the base method; other keys still reach the native
    ''' edit control but raise no KeyDown event.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)

        Dim pos As Integer = Me.SelectionStart
        ' The original caret position is kept so the caret returns to where Delete was pressed.
        Dim cursor As Object = pos

        Dim X As String
        On Error Resume Next

        Select Case e.KeyCode
            Case Keys.Delete
                'Remove Mask From Text

                Me.Text = ""

                X = New String(".-\/,()")

                ' A caret sitting on a literal deletes the slot after it.
                If X.IndexOf(aMask.GetValue(pos)) > -1 Then
                    pos += 1
                End If


                ' Shifts each later slot one place left, jumping over literals so they stay put:
                ' "12/34" with the caret at 0 becomes "23/4_". Only . - \ / , ( ) count as
                ' literals here, and the last position is then set to '_'.
                For i = pos To aMask.Length - 1

                    Select Case aMskMask.GetValue(i + 1)
                        Case ".", "-", "\", "/", ",", "(", ")"
                            aMask.SetValue(aMask.GetValue(i + 2), i)
                            i += 1
                        Case Else
                            aMask.SetValue(aMask.GetValue(i + 1), i)
                    End Select

                Next

                aMask.SetValue("_"c, aMask.Length - 1)


                ' Handled stops the native edit control from deleting a character itself.
                e.Handled = True

                Me.Text = ""
                For i = 0 To aMask.Length - 1
                    Me.Text += aMask.GetValue(i)
                Next


                Me.SelectionStart = cursor

            Case Keys.F1
                MyBase.OnKeyDown(e)
        End Select


    End Sub

    ''' <summary>
    ''' Not calling the base method means the KeyUp event is never raised for this control.
    ''' </summary>
    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        'Handled Delete
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Every printable key overwrites a slot instead of inserting one; the text is rebuilt from
    ''' aMask.
    ''' </summary>
    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Control Texbox Format
        Dim pos As Integer = Me.SelectionStart
        On Error Resume Next


        ' Backspace clears the slot left of the caret. When that position is a literal among . - \
        ' / , ( ) or space, the slot before the literal is cleared instead. With mask "##/##" and the caret at
        ' 3, slot 1 is cleared and the caret goes to 1.
        If Asc(e.KeyChar) = 8 Then

            'check if there are atleast a character at the left of the pos
            ' if yes then

            Select Case CStr(aMskMask.GetValue(pos - 1))
                Case ".", "-", "\", "/", ",", "(", ")", " "
                    pos -= 2
                    aMask.SetValue("_"c, pos)
                    pos -= 1
                Case Else
                    pos -= 1
                    aMask.SetValue("_"c, pos)
                    pos -= 1
            End Select


            e.Handled = True

            Me.Text = ""
            For i = 0 To aMask.Length - 1
                Me.Text += aMask.GetValue(i)
            Next


            ' pos ends one below the cleared slot, so pos + 1 puts the caret on it.
            Me.SelectionStart = pos + 1

        Else

            ' Other control characters are left unhandled, so the native edit control processes
            ' them.
            If Char.IsControl(e.KeyChar) Then
                Exit Sub
            End If


            ' A literal at the caret is stepped over first: with "##/##" and the caret at 2,
            ' typing 5 writes slot 3 and leaves the caret at 4. A '#' slot takes digits only, and
            ' a non-digit writes nothing, with the caret ending on that slot. A '&' slot takes any
            ' character.
            Select Case aMskMask.GetValue(pos)
                Case ".", "-", "\", "/", ",", "(", ")", " "
                    pos += 1
                    If aMskMask.GetValue(pos) = "#" Then
                        If Char.IsDigit(e.KeyChar) Then
                            aMask.SetValue(e.KeyChar, pos)
                        Else
                            pos -= 1
                        End If

                    ElseIf aMskMask.GetValue(pos) = "&" Then
                        aMask.SetValue(e.KeyChar, pos)
                    End If

                Case Else
                    If aMskMask.GetValue(pos) = "#" Then
                        If Char.IsDigit(e.KeyChar) Then
                            aMask.SetValue(e.KeyChar, pos)
                        Else
                            pos -= 1
                        End If

                    ElseIf aMskMask.GetValue(pos) = "&" Then
                        aMask.SetValue(e.KeyChar, pos)
                    End If
            End Select

            e.Handled = True

            Me.Text = ""
            For i = 0 To aMask.Length - 1
                Me.Text += aMask.GetValue(i)
            Next


            Me.SelectionStart = pos + 1

        End If

    End Sub

End Class
