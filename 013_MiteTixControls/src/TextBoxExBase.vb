Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

''' <summary>
''' This class is the Base class for the text box controls.
''' It is used for base class only.
''' </summary>
<Serializable(), _
DefaultProperty("Text")> _
Public MustInherit Class TextBoxExBase
    Inherits System.Windows.Forms.Control

#Region "Private Variants"
    ''' <summary>
    ''' Each typed character is tested alone against this pattern. Keys such as Backspace arrive as
    ''' characters too, so a pattern that does not match them blocks them.
    ''' </summary>
    Protected RegularExpressionValue As String = ""
    Protected PromptMessageValue As String = ""
    Protected ValidationErrorMessageValue As String = ""
    Protected F1HelpMessageValue As String = ""
    '''<summary>StatusBar Control assigned to this is set for the message.</summary>
    Protected StatusBarControlObject As Object
#End Region

#Region "Public Variants"
    ''' <summary>
    ''' Applied whenever the control gets focus.
    ''' </summary>
    Public RegularForeColor As System.Drawing.Color = System.Drawing.SystemColors.WindowText
    Public ErrorForeColor As System.Drawing.Color = System.Drawing.Color.Red
    Public InactiveForeColor As System.Drawing.Color = System.Drawing.SystemColors.WindowText
#End Region

#Region "Property"
    '''<summary>StatusBar control whose text shows the prompt message.</summary>
    <Description("StatusBar Control"), _
            Category("MiteTix"), _
            DefaultValue("")> _
    Property StatusBarControl() As Object
        Get
            ' Typed as Object so that Text is set late-bound. Any object with a writable Text
            ' works.
            Return StatusBarControlObject
        End Get
        Set(ByVal Value As Object)
            StatusBarControlObject = Value
        End Set
    End Property

    '''<summary>Regular Expression</summary>
    <Category("MiteTix"), _
     Description("Regular Expression"), _
     DefaultValue("")> _
    Public Property RegularExpression() As String
        Get
            Return RegularExpressionValue
        End Get
        Set(ByVal Value As String)
            RegularExpressionValue = Value
        End Set
    End Property


    '''<summary>
    '''Prompt Message. This value is used for message on status bar.
    '''</summary>
    <Description("Prompt Message. This value is used for message on status bar."), _
    DefaultValue(""), _
    Category("MiteTix")> _
    Public Property PromptMessage() As String
        Get
            Return PromptMessageValue
        End Get
        Set(ByVal Value As String)
            PromptMessageValue = Value
        End Set
    End Property


    '''<summary>
    '''Validation Error Message. This value is used for message on status bar.
    '''</summary>
    <Description("Validation Error Message. This value is used for message on status bar."), _
    DefaultValue(""), _
    Category("MiteTix")> _
    Public Property ValidationErrorMessage() As String
        Get
            Return ValidationErrorMessageValue
        End Get
        Set(ByVal Value As String)
            ValidationErrorMessageValue = Value
        End Set
    End Property


    '''<summary>
    '''F1 Help message. This value shows when click F1.
    '''</summary>
    <Category("MiteTix"), _
    Description("F1 Help message. This value shows when click F1."), _
    DefaultValue("")> _
    Public Property F1HelpMessage() As String
        Get
            Return F1HelpMessageValue
        End Get
        Set(ByVal Value As String)
            F1HelpMessageValue = Value
        End Set
    End Property


#End Region

#Region "Function"

#Region "GetText"
    '''<summary>Assing a value to the text in this control from DataTable.</summary>
    '''<param name="dt">If this DataTable have more than one record, the value in the 2nd column in the 1st record is used.</param>
    Public Sub GetText(ByVal dt As DataTable)
        ' Select("") returns every row. The first row's second column is used, so the table needs
        ' at least two columns. With no rows the text becomes "0".
        Dim rows As DataRow() = dt.Select("")
        If rows.Length > 0 Then
            If IsDBNull(rows(0).ItemArray(1)) Then
                Me.Text = ""
            Else
                Me.Text = rows(0).ItemArray(1)
            End If
        Else
            Me.Text = "0"
        End If
    End Sub


#End Region

#End Region


#Region "Event"

    '''<summary>This event is activated when a KeyPress event is occured to check if the key is in the regular expression.</summary>
    Private Sub TextBoxExBase_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' KeyChar becomes a one-character string. Marking the press handled drops the character.
        If Not Regex.IsMatch(e.KeyChar, RegularExpressionValue) Then
            e.Handled = True  'If TRUE, no character can be input in a textbox
        End If
    End Sub

    '''<summary>This event is activated when this control got focus.</summary>
    Private Sub TextBoxExBase_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        Me.ForeColor = RegularForeColor

        Try
            ' The Try lets focus changes go on when no status bar is assigned or it has no Text.
            StatusBarControlObject.Text = PromptMessageValue
        Catch ex As Exception
        End Try
    End Sub

    '''<summary>This event is activated when this control lost focus.</summary>
    Private Sub TextBoxExBase_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus

        Try
            ' Clears the prompt so it does not stay once focus moves elsewhere.
            StatusBarControlObject.Text = ""
        Catch ex As Exception
        End Try
    End Sub

    '''<summary>This event is activated when a key is pushed. The F1 help message will be shown when the F1 key is pushed.</summary>
    Private Sub TextBoxExBase_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Windows.Forms.Keys.F1 Then
            ' Each F1 press opens another modeless window.
            Dim f1 As New F1HelpWindow
            f1.F1HelpMessage = F1HelpMessageValue

            ' The position is 10 pixels right of and below the control's top-left corner, in
            ' screen coordinates.
            f1.Location = Me.PointToScreen(New Point(10, 10))
            f1.Show()
            f1.Focus()
        End If
    End Sub


#End Region

End Class
