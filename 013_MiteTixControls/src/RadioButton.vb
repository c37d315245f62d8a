' Extends the Windows Forms radio button with a Boolean Value kept in step with Checked, a change
' flag, a status-bar prompt and an F1 help popup. Setting Value drives Checked, and the
' CheckedChanged handler copies other changes back into Value; each path keeps the prior state in
' PreviousValueValue. Validating compares the two states to set IsChanged. Enter writes the prompt
' to whatever control StatusBarControl names, with {n} placeholders filled from PromptValues, and
' Validated blanks that text again.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Color
Imports System.Runtime.InteropServices
Imports System.ComponentModel

<Serializable()> Public Class RadioButton
    Inherits System.Windows.Forms.RadioButton

    'Public variables

    Public RegularForeColor As System.Drawing.Color = System.Drawing.SystemColors.WindowText
    Public ErrorForeColor As System.Drawing.Color = System.Drawing.Color.Red
    Public InactiveForeColor As System.Drawing.Color = System.Drawing.SystemColors.WindowText

    'Property variables 
    Protected ValueValue As Boolean = False
    ''' <summary>
    ''' Holds the state before the latest change of ValueValue, and CheckValueChange compares the
    ''' two.
    ''' </summary>
    Protected PreviousValueValue As Boolean = False

    Protected PromptMessageValue As String = ""
    Protected ValidationErrorMessageValue As String = ""
    Protected F1HelpMessageValue As String = ""
    Protected StatusBarControlObject As System.Windows.Forms.Control
    Protected LanguageValue As LanguageTypes = LanguageTypes.English
    Protected AutoHighlightValue As Boolean = True
    Protected PromptValuesValue() As String
    Protected CaptionValue As String = ""
    Protected RetainValueValue As Boolean = False
    Protected ControlTypeValue As ControlType
    Protected IsChangedValue As Boolean = False

    <Description(""), Browsable(True), DefaultValue(0), Category("MiteTix")> _
     Public Property ControlType() As ControlType
        Get
            ControlType = ControlTypeValue
        End Get
        Set(ByVal value As ControlType)
            ControlTypeValue = value
        End Set
    End Property
    <Browsable(True), DefaultValue(False), Category("MiteTix"), Description("")> _
    Public Property RetainValue() As Boolean
        Get
            RetainValue = RetainValueValue
        End Get
        Set(ByVal Value As Boolean)
            RetainValueValue = Value
        End Set
    End Property
    <Browsable(False)> _
     Public Property Caption() As String
        Get
            Caption = CaptionValue
        End Get
        Set(ByVal Value As String)
            CaptionValue = Value
        End Set
    End Property
    <Description("Change Value and update text format"), Category("MiteTix"), DefaultValue(0)> _
    Public Property Value() As Boolean
        Get
            Value = ValueValue
        End Get
        Set(ByVal Value As Boolean)
            ' Previous is overwritten even when the new value equals the old one, so assigning the
            ' current value again makes the next validation report no change.
            PreviousValueValue = ValueValue
            ValueValue = Value
            ' When the state differs, setting Checked raises CheckedChanged, whose handler
            ' leaves PreviousValueValue and ValueValue as they are because Value already matches.
            Me.Checked = ValueValue
        End Set
    End Property
    <Description(""), Category("MiteTix")> _
    Public Property PromptValues() As String()
        Get
            PromptValues = PromptValuesValue
        End Get
        Set(ByVal Value As String())
            PromptValuesValue = Value
        End Set
    End Property
    <Description("Indicate whether the control's text is highlighted when focused."), DefaultValue(True), Category("MiteTix")> _
     Public Property AutoHighlight() As Boolean
        Get
            AutoHighlight = AutoHighlightValue
        End Get
        Set(ByVal Value As Boolean)
            AutoHighlightValue = Value
        End Set
    End Property

    <Description("Prompt Message. This value is used for message on status bar."), DefaultValue(""), Category("MiteTix")> _
    Public Property PromptMessage() As String
        Get
            PromptMessage = PromptMessageValue
        End Get
        Set(ByVal Value As String)
            PromptMessageValue = Value
        End Set
    End Property
    <Category("MiteTix"), Description("F1 Help message. This value shows when click F1."), DefaultValue("")> _
    Public Property F1HelpMessage() As String
        Get
            F1HelpMessage = F1HelpMessageValue
        End Get
        Set(ByVal Value As String)
            F1HelpMessageValue = Value
        End Set
    End Property

    <Description("StatusBar Control"), Category("MiteTix"), DefaultValue("")> _
    Public Property StatusBarControl() As System.Windows.Forms.Control
        Get
            StatusBarControl = StatusBarControlObject
        End Get
        Set(ByVal Value As System.Windows.Forms.Control)
            StatusBarControlObject = Value
        End Set
    End Property
    <Description("Language Setting"), Category("MiteTix"), DefaultValue(True)> _
    Public Property Language() As LanguageTypes
        Get
            Language = LanguageValue
        End Get
        Set(ByVal Value As LanguageTypes)
            LanguageValue = Value
        End Set
    End Property
    <Category("MiteTix"), Description("Is Value Changed "), DefaultValue(True)> _
    Public ReadOnly Property IsChanged() As Boolean
        Get
            IsChanged = IsChangedValue
        End Get
    End Property
    ''' <summary>
    ''' Runs on Validating. Example: the button starts False and the user checks it, so Previous
    ''' False and Value True give IsChanged True. If code then sets Value to True again, Previous
    ''' becomes True, and the next validation gives False.
    ''' </summary>
    Private Sub CheckValueChange()
        If ValueValue <> PreviousValueValue Then
            IsChangedValue = True
        Else
            IsChangedValue = False
        End If

    End Sub

    ''' <summary>
    ''' Replaces each {n}, numbered from 1, with PromptValues(n - 1), covering every occurrence at
    ''' once; for example "Row {1}, seat {2}" with {"C", "7"} gives "Row C, seat 7". Placeholders
    ''' past the array's length stay as written, and a Nothing array leaves the message untouched.
    ''' </summary>
    Private Function MessagePrompt() As String
        Dim Message As String = PromptMessageValue
        If Not PromptValuesValue Is Nothing Then
            Dim i As Integer
            Dim strTemp As String
            For i = 1 To PromptValuesValue.Length
                strTemp = "{" + i.ToString + "}"

                If InStr(Message, strTemp) > 0 Then
                    Message = Replace(Message, strTemp, PromptValuesValue(i - 1))
                End If
            Next
        End If
        MessagePrompt = Message
    End Function

    'Public Methods
    Public Sub Empty()
        ' If the button was checked, unchecking raises CheckedChanged, which sets ValueValue to
        ' False and records True as the previous state.
        Me.Checked = False
    End Sub

    ''' <summary>
    ''' Only the flag is cleared and the value pair is kept, so the next Validating recomputes
    ''' IsChanged from that pair.
    ''' </summary>
    Public Sub ResetChangeFlag()
        IsChangedValue = False
    End Sub

    'event handler
    Private Sub RadioButton_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter
        ' Exceptions are swallowed, so when no StatusBarControl is assigned the Nothing reference
        ' fails silently and focus entry carries on.
        Try
            StatusBarControlObject.Text = MessagePrompt()
        Catch ex As System.Exception
        End Try
    End Sub

    Private Sub RadioButton_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Validated
        ' Clears the prompt once the control has passed validation, and also swallows the failure
        ' when no status control is set.
        Try
            StatusBarControlObject.Text = ""
        Catch ex As System.Exception
        End Try
    End Sub

    Private Sub RadioButton_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' Each F1 press with a non-empty message opens a new F1HelpWindow.
            If Me.F1HelpMessageValue.Length > 0 Then
                Dim i As New F1HelpWindow, myPoint As Point
                i.F1HelpMessage = F1HelpMessageValue
                ' The point is 10 pixels right and 3 below the control's bottom edge in client
                ' coordinates, then converted to screen coordinates for the popup's Location.
                myPoint = New Point(10, Me.Height + 3)
                i.Location = Me.PointToScreen(myPoint)
                i.Show()
                i.Focus()
            End If
        End If
    End Sub
    Private Sub RadioButton_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Validating
        CheckValueChange()
    End Sub
    Private Sub RadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.CheckedChanged
        ' The guard skips changes that the Value setter already made, so the previous state is not
        ' overwritten a second time. Only changes from clicks, Empty or a sibling radio button
        ' being checked reach the assignments.
        If ValueValue <> Me.Checked Then
            PreviousValueValue = ValueValue
            ValueValue = Me.Checked
        End If
    End Sub
End Class
