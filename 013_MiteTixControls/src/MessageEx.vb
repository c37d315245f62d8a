' Extender provider that gives MiteTix controls a Boolean Message flag and fills their
' PromptMessage text from one form's GUIFields and PromptMsgs rows. GetMessageSets loads two
' DataTables into a private DataSet. It must run after ConnectionString and formName are set,
' because RefreshMessages and RefreshMessage return early while their table is absent. Setting
' Language picks the English or French column and, outside design mode, visits each flagged
' control: it passes the control the language and the StatusBarControl, then rewrites the prompt
' text of every registered control.
Option Explicit On
Imports System.ComponentModel
Imports MiteTix.Data
Imports MiteTix.Windows.Forms
Imports System.Windows.Forms

<ProvideProperty("Message", GetType(System.Windows.Forms.Control))> _
<Serializable()> _
Public Class MessageEx : Inherits Component : Implements IExtenderProvider

    Private ds As DataSet = New DataSet("Messages")

    Private ColumnName As String = "English"
    Public Property formName As String

    Protected ControlMessageValues As Hashtable = New Hashtable
    ''' <summary>
    ''' Shared status-bar control handed to each flagged control in SetLanguage; the provider itself
    ''' only stores it.
    ''' </summary>
    Protected StatusBarControlObject As System.Windows.Forms.Control
    Protected LanguageValue As LanguageTypes

    Protected ConnectionStringValue As String

    ''' <summary>
    ''' Control extender provider, used to extend specified controls
    ''' </summary>
    Public Function CanExtend(ByVal extendee As Object) As Boolean Implements IExtenderProvider.CanExtend
        ' Uses the same type list as F1HelpMessageEx: Label is excluded explicitly, and unlisted
        ' types return False.
        If TypeOf extendee Is Controls.TextBoxNumber Then
            Return True
        ElseIf TypeOf extendee Is Controls.TextBoxString Then
            Return True
        ElseIf TypeOf extendee Is Controls.Button Then
            Return True
        ElseIf TypeOf extendee Is Controls.CheckBox Then
            Return True
        ElseIf TypeOf extendee Is Controls.ComboBox Then
            Return True
        ElseIf TypeOf extendee Is Controls.DatePicker Then
            Return True
        ElseIf TypeOf extendee Is Controls.DatePicker2 Then
            Return True
        ElseIf TypeOf extendee Is Controls.Label Then
            Return False
        ElseIf TypeOf extendee Is Controls.RadioButton Then
            Return True
        Else
            Return False
        End If
    End Function

    <DefaultValue(False), _
    Description("Specify Language Value"), _
    Category("MiteTix")> _
    Public Function GetMessage(ByVal ctrl As Control) As Boolean
        ' A control that was never set has no entry and reports True.
        Dim ObjReqData As Object = ControlMessageValues.Item(ctrl)

        If (ObjReqData Is Nothing) Then
            Return True
        Else
            Return CBool(ObjReqData)
        End If
    End Function


    <Category("MiteTix"), _
    DefaultValue(False), _
    Description("Specify Language Value")> _
    Public Sub SetMessage(ByVal ctrl As Control, ByVal value As Boolean)
        If ControlMessageValues.Contains(ctrl) Then
            ControlMessageValues.Remove(ctrl)
        End If

        ControlMessageValues.Item(ctrl) = value
    End Sub

    <Description("StatusBar Control"), _
    Category("MiteTix"), _
    DefaultValue("")> _
    Public Property StatusBarControl() As System.Windows.Forms.Control
        Get
            Return StatusBarControlObject
        End Get
        Set(ByVal Value As System.Windows.Forms.Control)
            StatusBarControlObject = Value
        End Set
    End Property


    <Category("MiteTix"), _
    Description("ConnectionString"), _
    DefaultValue("")> _
    Public Property ConnectionString() As String
        Get
            Return ConnectionStringValue
        End Get
        Set(ByVal Value As String)
            ConnectionStringValue = Value
        End Set
    End Property


    <Category("MiteTix"), _
    Description("Language Value")> _
    Public Property Language() As LanguageTypes
        Get
            Return LanguageValue
        End Get
        Set(ByVal Value As LanguageTypes)
            LanguageValue = Value

            ' Any language other than English selects the French column.
            If LanguageValue = LanguageTypes.English Then
                ColumnName = "English"
            Else
                ColumnName = "French"
            End If

            If Not DesignMode Then
                RefreshAllControls()
            End If
        End Set
    End Property

    Public Sub RefreshAllControls()
        Dim myCtrl As Control
        For Each myCtrl In ControlMessageValues.Keys
            SetLanguage(myCtrl)
        Next
    End Sub

    Private Sub SetLanguage(ByVal ctrl As Object)
        If Not ControlMessageValues.Contains(ctrl) Then
            Return
        Else
            ' Only flagged controls are updated here, and CheckBox is skipped when setting
            ' Language.
            If CBool(ControlMessageValues.Item(ctrl)) Then
                Try
                    If TypeOf ctrl Is Controls.CheckBox Then

                    Else
                        ctrl.Language = LanguageValue
                    End If
                Catch ex As Exception

                End Try

                ' This is a separate Try, so a control lacking StatusBarControl still keeps the
                ' language set above; failures are ignored.
                Try
                    ctrl.StatusBarControl = StatusBarControlObject
                Catch ex As Exception

                End Try
                ' Rewrites the prompt of every registered control each time a flagged control is
                ' visited.
                If Not DesignMode Then
                    RefreshMessages()
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Rows from the first query carry ControlName so that RefreshMessages can match controls by
    ''' name. Rows from the second carry PromptID for lookups in RefreshMessage. A null formName is
    ''' sent as an empty string.
    ''' </summary>
    Public Sub GetMessageSets()

        Dim sSql As String = "SELECT GUIFields.ControlName, PromptMsgs.PromptID, "
        sSql &= " PromptMsgs.English, PromptMsgs.French"
        sSql &= " FROM GUIFields INNER JOIN PromptMsgs "
        sSql &= " ON GUIFields.PromptMessageID = PromptMsgs.PromptID"
        sSql &= " WHERE GUIFields.formName=?"

        Dim da As New System.Data.OleDb.OleDbDataAdapter(sSql, ConnectionStringValue)
        da.SelectCommand.Parameters.AddWithValue("?", If(formName, ""))
        Dim dt As DataTable = ds.Tables.Add("PromptMsgs")
        da.Fill(dt)

        sSql = "SELECT PromptMsgs.PromptID, PromptMsgs.English, PromptMsgs.French"
        sSql &= " FROM GUIFields INNER JOIN PromptMsgs "
        sSql &= " ON GUIFields.PromptMessageID = PromptMsgs.PromptID"
        sSql &= " WHERE GUIFields.formName=?"

        da = New System.Data.OleDb.OleDbDataAdapter(sSql, ConnectionStringValue)
        da.SelectCommand.Parameters.AddWithValue("?", If(formName, ""))
        dt = ds.Tables.Add("PromptMsgsExtra")
        da.Fill(dt)

    End Sub


    Public Sub RefreshMessages(Optional ByVal objActiveControl As Object = Nothing, Optional ByVal objParent As Object = Nothing)

        If ds.Tables("PromptMsgs") Is Nothing Then Return

        'Get the Messages
        Dim Prompts As DataTable = ds.Tables("PromptMsgs")

        ' Only the first row whose ControlName equals the control's Name is used, and a NULL text
        ' becomes an empty string.
        For Each myCtrl As Object In ControlMessageValues.Keys
            Dim foundPromptRows() As DataRow = Prompts.Select("[ControlName]='" & myCtrl.Name.ToString & "'")

            If foundPromptRows.Length > 0 Then
                Dim Message As String
                If IsDBNull(foundPromptRows(0)(ColumnName)) Then
                    Message = ""
                Else
                    Message = CStr(foundPromptRows(0)(ColumnName))
                End If
                myCtrl.PromptMessage = Message
            End If
        Next

        ' When an active control is given, objParent must also be given and must have at least one
        ' child control. Focus moves to that first child and then back, so the active control
        ' receives focus again after its prompt changed.
        If Not IsNothing(objActiveControl) Then
            Dim ctrl As Object
            ctrl = objActiveControl
            objParent.Controls(0).Focus()
            ctrl.Focus()

        End If
    End Sub
    ''' <summary>
    ''' Sets one registered control's prompt from an explicit message ID. For example, msgID "15"
    ''' builds the filter [PromptID]='15'. Unregistered controls are ignored, and if no row matches,
    ''' the current prompt stays.
    ''' </summary>
    Public Sub RefreshMessage(ByVal myCtrl As Control, ByVal msgID As String)
        Dim Prompts2 As DataTable = ds.Tables("PromptMsgsExtra")
        If Prompts2 Is Nothing Then Return

        Dim ctrl As Object

        If ControlMessageValues.ContainsKey(myCtrl) Then
            ctrl = myCtrl
            Dim foundPromptRows() As DataRow = Prompts2.Select("[PromptID]='" & msgID.ToString & "'")

            If foundPromptRows.Length > 0 Then
                Dim Message As String
                If IsDBNull(foundPromptRows(0)(ColumnName)) Then
                    Message = ""
                Else
                    Message = CStr(foundPromptRows(0)(ColumnName))
                End If
                ctrl.PromptMessage = Message
            End If
        End If
    End Sub
End Class
