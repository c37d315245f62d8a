Option Explicit On
Option Strict Off
Imports System.ComponentModel
Imports System.Text.RegularExpressions
''' <summary>
''' String entry box: Value holds the text that passed validation for its TextBoxType; the
''' prompt goes to the status bar on Enter, F1 opens the help window, and an invalid entry
''' raises ValidationFailed and joins the red-flag list.
''' </summary>
Public Class TextBoxString
    Inherits System.Windows.Forms.TextBox
    Implements IRedFlagable

    ''' <summary>
    ''' ValidationSucceeded and ValidationFailed share this delegate. Validating raises them with
    ''' its own sender and CancelEventArgs.
    ''' </summary>
    Public Delegate Sub SuccessActionDel(ByVal sender As Object, ByVal e As EventArgs)
    Public Event ValidationSucceeded As SuccessActionDel
    Public Event ValidationFailed As SuccessActionDel

    ''' <summary>
    ''' RegularForeColor is restored after a valid entry and whenever Value is set. ErrorForeColor
    ''' marks a failed Validating.
    ''' </summary>
    Public RegularForeColor As System.Drawing.Color = SystemColors.WindowText
    Public ErrorForeColor As System.Drawing.Color = System.Drawing.Color.Red

    Private _RedFlagImpl As New RedFlagImpl()
    ''' <summary>
    ''' ValueValue holds the last accepted text and PreviousValueValue the one accepted before it.
    ''' Validating compares the two to set IsChangedValue.
    ''' </summary>
    Protected ValueValue As String = ""
    Protected PreviousValueValue As String = ""
    Protected IsChangedValue As Boolean = False

    <Category("MiteTix")> Public Property TextBoxType() As StringTextBoxType
    <Category("MiteTix"), DefaultValue(False)> Public Property AllowEmpty() As Boolean
    <Category("MiteTix"), DefaultValue(True)> Public Property AllowValidate() As Boolean = True
    <Category("MiteTix"), DefaultValue(False)> Public Property RetainValue() As Boolean
    <Category("MiteTix"), DefaultValue(True)> Public Property AutoHighlight() As Boolean = True
    <Browsable(False)> Public Property Caption() As String = ""
    <Category("MiteTix")> Public Property ControlType() As ControlType
    <Category("MiteTix")> Public Property Language() As LanguageTypes
    <Category("MiteTix")> Public Property PromptValues() As String()
    <Category("MiteTix"), DefaultValue("")> Public Property PromptMessage() As String = ""
    <Category("MiteTix"), DefaultValue("")> Public Property F1HelpMessage() As String = ""
    <Category("MiteTix")> Public Property StatusBarControl() As Control

    ''' <summary>
    ''' Setting Value goes through ValueSlient, so a non-empty invalid value is refused. Text is
    ''' then reset to the stored value, so the box shows the last accepted text in the regular
    ''' colour.
    ''' </summary>
    <Category("MiteTix")> Public Shadows Property Value() As String
        Get
            Return ValueValue
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then Exit Property
            ValueSlient = Value
            Me.Text = ValueValue
            Me.ForeColor = RegularForeColor
        End Set
    End Property

    ''' <summary>
    ''' Changes only the stored value. Text, colour and the change flag are left as they were.
    ''' </summary>
    <Browsable(False)> Public Property ValueSlient() As String
        Get
            Return ValueValue
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then Exit Property
            ' An empty value set by code clears the box; typed input is checked in Validating.
            If Value.Length = 0 OrElse ValidateString(Value) Then
                PreviousValueValue = ValueValue
                ValueValue = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only Validating updates this flag, and only ResetChangeFlag clears it.
    ''' </summary>
    Public ReadOnly Property IsChanged() As Boolean
        Get
            Return IsChangedValue
        End Get
    End Property

    Public Sub ResetChangeFlag()
        IsChangedValue = False
    End Sub

    ''' <summary>
    ''' Clears the value and the text but leaves PreviousValueValue and the change flag untouched.
    ''' </summary>
    Public Sub Empty()
        ValueValue = ""
        Me.Text = ""
    End Sub

    ''' <summary>
    ''' Empty passes only where AllowEmpty is set; the type then decides the pattern.
    ''' </summary>
    Public Function ValidateString(ByVal s As String) As Boolean
        ' When validation is off or the type is ReadOnly, any string passes before the blank and
        ' pattern checks.
        If Not AllowValidate OrElse TextBoxType = StringTextBoxType.ReadOnly Then Return True
        If s.Trim.Length = 0 Then Return AllowEmpty
        Select Case TextBoxType
            Case StringTextBoxType.PostalCode
                ' The pattern is letter, digit, letter, one optional space, then digit, letter,
                ' digit. "K1A 0B1" and "k1a0b1" match, but two spaces fail.
                Return Regex.IsMatch(s, "^[A-Za-z]\d[A-Za-z] ?\d[A-Za-z]\d$")
            ' SinNumber is checked only for digits, with no length limit.
            Case StringTextBoxType.NumberOnly, StringTextBoxType.SinNumber
                Return Regex.IsMatch(s, "^\d+$")
            Case StringTextBoxType.SixDigits
                Return Regex.IsMatch(s, "^\d{6}$")
            Case StringTextBoxType.AreaCode
                Return Regex.IsMatch(s, "^\d{3}$")
            Case StringTextBoxType.PhoneNumber
                Return Regex.IsMatch(s, "^[\d\s\-\(\)\.]+$")
            ' Every other type accepts any non-blank text.
            Case Else
                Return True
        End Select
    End Function

    Private Sub TextBoxString_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Enter
        Dim m As String = PromptMessage
        If Not PromptValues Is Nothing Then
            ' Placeholder {i} takes PromptValues(i - 1). For example, "Enter {1} for {2}" with
            ' {"age", "client"} gives "Enter age for client".
            For i As Integer = 1 To PromptValues.Length
                m = Replace(m, "{" + i.ToString + "}", PromptValues(i - 1))
            Next
        End If
        If Not StatusBarControl Is Nothing Then StatusBarControl.Text = m
        If AutoHighlight Then Me.SelectAll()
    End Sub

    ''' <summary>
    ''' e.Cancel is never set, so the focus can leave an invalid box. On failure the stored value
    ''' stays as it was.
    ''' </summary>
    Private Sub TextBoxString_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Validating
        Dim s As String = MyBase.Text.Trim
        Dim list As RedFlagList = GetRedFlagList()
        ' Any earlier red-flag entry under this control's Name is removed first, so a failure adds
        ' a fresh entry and a success leaves none.
        If Not list Is Nothing AndAlso list.Contains(Name) Then list.Remove(Name)
        If ValidateString(s) Then
            Me.ForeColor = RegularForeColor
            PreviousValueValue = ValueValue
            ValueValue = s
            RaiseEvent ValidationSucceeded(sender, e)
        Else
            Me.ForeColor = ErrorForeColor
            If Not list Is Nothing Then list.Add(CreateRedFlagItem())
            RaiseEvent ValidationFailed(sender, e)
        End If
        ' The comparison ignores case, so "abc" after "ABC" is not a change. After a failure the
        ' flag is recomputed from the two stored values, which did not change in that step.
        IsChangedValue = (ValueValue.ToLower <> PreviousValueValue.ToLower)
    End Sub

    Private Sub TextBoxString_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Validated
        If Not StatusBarControl Is Nothing Then StatusBarControl.Text = ""
    End Sub

    Private Sub TextBoxString_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' Each F1 press opens a new popup placed just below the box and 10 px in from its left
        ' edge.
        If e.KeyCode = Keys.F1 AndAlso F1HelpMessage.Length > 0 Then
            Dim F1Help As New F1HelpWindow
            F1Help.F1HelpMessage = F1HelpMessage
            F1Help.Location = Me.PointToScreen(New Point(10, Me.Height + 3))
            F1Help.Show()
            F1Help.Focus()
        End If
    End Sub

#Region " IRedFlagable "
    <Category("MiteTix"), DefaultValue("main")> Public Property RedFlagListID() As String Implements IRedFlagable.RedFlagListID
        Get
            Return _RedFlagImpl.RedFlagListID
        End Get
        Set(ByVal value As String)
            _RedFlagImpl.RedFlagListID = value
        End Set
    End Property
    <Category("MiteTix")> Public Property ContainerName() As String Implements IRedFlagable.ContainerName
        Get
            Return _RedFlagImpl.ContainerName
        End Get
        Set(ByVal value As String)
            _RedFlagImpl.ContainerName = value
        End Set
    End Property
    <Category("MiteTix")> Public Property Description() As String Implements IRedFlagable.Description
        Get
            Return _RedFlagImpl.Description
        End Get
        Set(ByVal value As String)
            _RedFlagImpl.Description = value
        End Set
    End Property
    <Browsable(False)> Public Function GetRedFlagList() As RedFlagList Implements IRedFlagable.GetRedFlagList
        ' An empty list ID gives Nothing, and Validating then skips all red-flag work.
        If Me.RedFlagListID.Length > 0 Then Return RedFlagListManager.GetList(Me.RedFlagListID)
        Return Nothing
    End Function
    Public Function CreateRedFlagItem() As RedFlagItem Implements IRedFlagable.CreateRedFlagItem
        ' The item records the raw current Text, which may differ from the stored Value after a
        ' failed entry.
        Return _RedFlagImpl.CreateRedFlagItem(Me.Name, Me.ContainerName, Me.Description, Me.Text, "", "", 0, Me)
    End Function
    Public Function IsValueValid() As Boolean Implements IRedFlagable.IsValueValid
        ' Checks the trimmed text now shown, not the stored Value.
        Return ValidateString(Me.Text.Trim)
    End Function
    Public Function IsRedFlagEnabled() As Boolean Implements IRedFlagable.IsRedFlagEnabled
        Return (Me.Enabled AndAlso Me.Visible)
    End Function
#End Region

End Class
