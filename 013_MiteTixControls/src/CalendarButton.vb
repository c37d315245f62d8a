''' <summary>
''' Button that edits a stored date through a calendar dialog, shows a prompt on a status bar
''' control while it has focus, and opens an F1 help window. On Enter, MessagePrompt fills the {1},
''' {2} placeholders from PromptValues and writes the result to StatusBarControl; Validated clears
''' it. A click passes the stored date and language to CalendarWindow and takes the selected date
''' back only on OK. The click does nothing while the protected ValueValue still holds
''' Date.MinValue, its unset value.
''' </summary>
<System.Serializable()> Public Class CalendarButton
    Inherits System.Windows.Forms.Button
    Public RegularForeColor As System.Drawing.Color = SystemColors.WindowText
    Protected PromptMessageValue As String = ""
    Protected ValidationErrorMessageValue As String = ""
    Protected F1HelpMessageValue As String = ""
    Protected StatusBarControlObject As Control
    Protected LanguageValue As LanguageTypes = LanguageTypes.English
    Protected AutoHighlightValue As Boolean = True
    Protected CaptionValue As String = ""
    ''' <summary>
    ''' The date edited through the calendar. It stays at MinValue until set, and clicks are ignored
    ''' in that state.
    ''' </summary>
    Protected ValueValue As Date
    Protected PromptValuesValue As String()
    Protected ControlTypeValue As ControlType

    ''' <summary>
    ''' Type of Control
    ''' </summary>
    <ComponentModel.DefaultValue(ControlType.None), System.ComponentModel.Category("MiteTix"), ComponentModel.Description(""), ComponentModel.Browsable(True)> _
    Property ControlType() As ControlType
        Get
            Return ControlTypeValue
        End Get
        Set(ByVal Value As ControlType)
            ControlTypeValue = Value
        End Set
    End Property

    <ComponentModel.Browsable(False)> _
    Property Caption() As String
        Get
            Return CaptionValue
        End Get
        Set(ByVal Value As String)
            CaptionValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Auto select behavior. if true, items in text box is selected when onfocus.
    ''' </summary>
    <ComponentModel.DefaultValue(True), ComponentModel.Description("Indicate whether the control's text is highlighted when focused."), System.ComponentModel.Category("MiteTix")> Property AutoHighlight() As Boolean
        Get
            Return AutoHighlightValue
        End Get
        Set(ByVal Value As Boolean)
            AutoHighlightValue = Value
        End Set
    End Property


    ''' <summary>
    ''' Prompt Message. This value is used for message on status bar.
    ''' </summary>
    <ComponentModel.Description("Prompt Message. This value is used for message on status bar."), ComponentModel.DefaultValue(""), System.ComponentModel.Category("MiteTix")> Property PromptMessage() As String
        Get
            Return PromptMessageValue
        End Get
        Set(ByVal Value As String)
            PromptMessageValue = Value
        End Set
    End Property

    ''' <summary>
    ''' F1 Help message. This value shows when click F1. DO NOT SHOW to user, unless F1 Key is pressed.
    ''' </summary>
    <ComponentModel.Description("F1 Help message. This value shows when click F1."), ComponentModel.DefaultValue(""), System.ComponentModel.Category("MiteTix")> Property F1HelpMessage() As String
        Get
            Return F1HelpMessageValue
        End Get
        Set(ByVal Value As String)
            F1HelpMessageValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Sets Status Bar Control In MainApp.
    ''' </summary>
    <ComponentModel.Description("StatusBar Control"), ComponentModel.DefaultValue(""), System.ComponentModel.Category("MiteTix")> Property StatusBarControl() As Control
        Get
            Return StatusBarControlObject
        End Get
        Set(ByVal Value As Control)
            StatusBarControlObject = Value
        End Set
    End Property

    ''' <summary>
    ''' Values for setting PromptMessage values!
    ''' </summary>
    <ComponentModel.Description(""), System.ComponentModel.Category("MiteTix")> Property PromptValues() As String()
        Get
            Return PromptValuesValue
        End Get
        Set(ByVal Value As String())
            PromptValuesValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Language!
    ''' </summary>
    <ComponentModel.Description("Language Setting"), System.ComponentModel.Category("MiteTix"), ComponentModel.DefaultValue(True)> Property Language() As LanguageTypes
        Get
            Return LanguageValue
        End Get
        Set(ByVal Value As LanguageTypes)
            LanguageValue = Value
        End Set
    End Property
    ''' <summary>
    ''' Get Prompt Message. PromptMessage may contain some sringfields.
    ''' </summary>
    Private Function MessagePrompt() As String
        ' Placeholders are numbered from 1 while the array starts at 0, so {1} takes
        ' PromptValues(0). "Enter {1} to {2}" with ("1", "9") gives "Enter 1 to 9". Every
        ' occurrence of a placeholder is replaced, and numbers beyond the array length stay as
        ' typed.
        Dim strResult As String = PromptMessageValue
        If PromptValuesValue IsNot Nothing Then
            Dim i As Integer
            Dim strREplace As String

            For i = 1 To PromptValuesValue.Length
                strREplace = "{" & i.ToString & "}"
                If InStr(strResult, strREplace) > 0 Then
                    strResult = Replace(strResult, strREplace, PromptValuesValue(i - 1))
                End If
            Next
        End If
        Return strResult
    End Function

    ''' <summary>
    ''' Set Prompt Message on status bar
    ''' </summary>
    Private Sub Button_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter
        ' The empty Catch stops a failure while writing the status text from escaping the Enter
        ' event.
        Try
            If Not StatusBarControlObject Is Nothing Then StatusBarControlObject.Text = MessagePrompt()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Clear Prompt Message on Status Bar
    ''' </summary>
    Private Sub Button_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Validated
        Try
            ' The prompt is cleared on Validated, not Leave. If validation cancels the focus
            ' change, the prompt stays shown.
            If Not StatusBarControlObject Is Nothing Then StatusBarControlObject.Text = ""
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Display F1 Help
    ''' </summary>
    Private Sub Button_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' An empty help message opens nothing. The window is placed in screen coordinates, 10
            ' pixels in from the button's left and 3 below its bottom edge, and is shown modeless.
            If F1HelpMessageValue.Length > 0 Then
                Dim F1HelpObject As New F1HelpWindow
                F1HelpObject.F1HelpMessage = F1HelpMessageValue
                F1HelpObject.Location = Me.PointToScreen(New Point(10, Me.Height + 3))
                F1HelpObject.Show()
                F1HelpObject.Focus()
            End If
        End If
    End Sub

   
    Private Sub CalendarButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        Dim F1HelpObject As New CalendarWindow

        ' An unset Date equals MinValue, so no calendar opens until a value exists. The window
        ' already created is disposed before leaving.
        If ValueValue = System.DateTime.MinValue Then
            F1HelpObject.Dispose()
            Exit Sub
        End If
        F1HelpObject.DefaultDate = ValueValue
        F1HelpObject.Language = Me.Language
        F1HelpObject.Location = Me.PointToScreen(New Point(0, Me.Height))
        ' The calendar opens at the button's lower-left corner in screen coordinates and is shown
        ' modally, owned by this button. The handler continues only after it closes.
        F1HelpObject.ShowDialog(Me)
        F1HelpObject.Focus()
        ' Any result other than OK leaves the value untouched.
        If F1HelpObject.DialogResult = DialogResult.OK Then ValueValue = F1HelpObject.SelectedDate
        ' A form shown with ShowDialog is hidden, not disposed, when it closes, so it is disposed
        ' here.
        F1HelpObject.Dispose()
    End Sub

End Class
