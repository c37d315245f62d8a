' Two design-time extender providers for the MiteTix controls live here. F1HelpMessageEx keeps a
' Boolean flag for each control in a Hashtable. It loads one form's help texts from the GUIFields
' and F1HelpMsgs tables into a private DataSet and copies the English or French text into each
' registered control's F1HelpMessage property. GetF1HelpMessageSets must run after
' ConnectionString and formName are set; until it does, both refresh methods return without doing
' anything. Setting Language picks the text column and, outside design mode, pushes the language
' and texts to the registered controls. HighlightEx also keeps a flag per control, and it rewrites
' each control's AutoHighlight whenever a flag or the component-wide mode changes.
Option Explicit On
Imports System.ComponentModel
Imports MiteTix.Data
Imports MiteTix.Windows.Forms
Imports System.Windows.Forms

<ProvideProperty("F1HelpMessage", GetType(System.Windows.Forms.Control))> _
<Serializable()> _
Public Class F1HelpMessageEx : Inherits Component : Implements IExtenderProvider

    ''' <summary>
    ''' Holds the tables filled by GetF1HelpMessageSets; both refresh methods read from here instead
    ''' of querying again.
    ''' </summary>
    Private ds As DataSet = New DataSet("F1HelpMessages")

    ''' <summary>
    ''' Name of the DataTable column the text is read from; it is only ever "English" or "French"
    ''' and is kept in step with Language.
    ''' </summary>
    Private ColumnName As String = "English"
    Public Property formName As String

    ''' <summary>
    ''' Maps each extended control to its Boolean flag; its keys are the set of controls that every
    ''' refresh walks.
    ''' </summary>
    Protected ControlF1HelpMessageValues As Hashtable = New Hashtable
    Protected ControlTypeValue As ControlType
    Protected LanguageValue As LanguageTypes
    Protected ConnectionStringValue As String

    ''' <summary>
    ''' Control extender provider, used to extend specified controls
    ''' </summary>
    Public Function CanExtend(ByVal extendee As Object) As Boolean Implements IExtenderProvider.CanExtend
        ' Only the listed MiteTix control types get the F1HelpMessage property in the designer;
        ' Label is excluded explicitly, and any other type falls through to False.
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


    <DefaultValue(ControlType.UserDefined), _
    Category("MiteTix"), Browsable(True), _
    Description("")> _
    Public Property ControlType() As ControlType
        Get
            Return ControlTypeValue
        End Get
        Set(ByVal Value As ControlType)
            ControlTypeValue = Value
        End Set
    End Property

    <DefaultValue(False), _
    Category("MiteTix"), _
    Description("Specify Language Value")> _
    Public Function GetF1HelpMessage(ByVal ctrl As Control) As Boolean
        ' Hashtable.Item returns Nothing for an unknown key, so a control that was never set
        ' reports True.
        Dim ObjReqData As Object = ControlF1HelpMessageValues.Item(ctrl)

        If (ObjReqData Is Nothing) Then
            Return True
        Else
            Return CBool(ObjReqData)
        End If
    End Function


    <DefaultValue(False), _
    Category("MiteTix"), _
    Description("Specify Language Value")> _
    Public Sub SetF1HelpMessage(ByVal ctrl As Control, ByVal value As Boolean)
        ' Leaves exactly one entry per control holding the latest value, and makes the control a
        ' key that later refreshes will visit.
        If ControlF1HelpMessageValues.Contains(ctrl) Then
            ControlF1HelpMessageValues.Remove(ctrl)
        End If

        ControlF1HelpMessageValues.Item(ctrl) = value
    End Sub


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

            ' In the designer no database lookup happens and the controls are left unchanged.
            If Not DesignMode Then
                RefreshAllControls()
            End If
        End Set
    End Property

    Public Sub RefreshAllControls()
        Dim myCtrl As Control
        For Each myCtrl In ControlF1HelpMessageValues.Keys
            SetLanguage(myCtrl)
        Next
    End Sub

    Private Sub SetLanguage(ByVal ctrl As Object)
        ' A control whose flag is False gets no language here, but RefreshF1HelpMessages, once
        ' triggered by any flagged control, still rewrites every registered key.
        If Not ControlF1HelpMessageValues.Contains(ctrl) Then
            Return
        Else
            If CBool(ControlF1HelpMessageValues.Item(ctrl)) Then
                Try
                    ' CheckBox is skipped; for the other types Language is set through a
                    ' late-bound call, and an exception from a control lacking that member is
                    ' swallowed so the loop goes on.
                    If TypeOf ctrl Is Controls.CheckBox Then

                    Else
                        ctrl.Language = LanguageValue
                    End If
                Catch ex As Exception

                End Try


                ' This rewrites the texts of all registered controls rather than just this one, so
                ' with three flagged controls the full pass runs three times.
                If Not DesignMode Then
                    RefreshF1HelpMessages()
                End If

            End If
        End If

    End Sub


    ''' <summary>
    ''' Runs two queries with the same form filter: rows from the first carry ControlName for
    ''' RefreshF1HelpMessages, and rows from the second are looked up by F1HelpMsgID in
    ''' RefreshF1HelpMessage. The "?" placeholder is positional in OLE DB, and a null formName is
    ''' sent as an empty string.
    ''' </summary>
    Public Sub GetF1HelpMessageSets()
        Dim sSql As String = "SELECT GUIFields.ControlName, F1HelpMsgs.F1HelpMsgID, "
        sSql &= " F1HelpMsgs.English, F1HelpMsgs.French"
        sSql &= " FROM GUIFields INNER JOIN F1HelpMsgs "
        sSql &= " ON GUIFields.F1HelpMSgID = F1HelpMsgs.F1HelpMsgID"
        sSql &= " WHERE GUIFields.formName=?"

        Dim da As New System.Data.OleDb.OleDbDataAdapter(sSql, ConnectionStringValue)
        da.SelectCommand.Parameters.AddWithValue("?", If(formName, ""))
        ' The refresh methods test for a table with exactly this name; Fill builds its columns
        ' from the result set.
        Dim dt As DataTable = ds.Tables.Add("F1HelpMsgs")
        da.Fill(dt)

        sSql = "SELECT F1HelpMsgs.F1HelpMsgID, F1HelpMsgs.English, F1HelpMsgs.French"
        sSql &= " FROM F1HelpMsgs INNER JOIN GUIFields "
        sSql &= " ON F1HelpMsgs.F1HelpMsgID = GUIFields.F1HelpMSgID"
        sSql &= " WHERE GUIFields.formName=?"

        da = New System.Data.OleDb.OleDbDataAdapter(sSql, ConnectionStringValue)
        da.SelectCommand.Parameters.AddWithValue("?", If(formName, ""))
        dt = ds.Tables.Add("F1HelpMsgsExtra")
        da.Fill(dt)

    End Sub

    Public Sub RefreshF1HelpMessages()
        ' There is nothing to copy until GetF1HelpMessageSets has loaded the table.
        If ds.Tables("F1HelpMsgs") Is Nothing Then Return

        'Get the F1HelpMessages
        Dim F1HelpMsgs As DataTable = ds.Tables("F1HelpMsgs")

        For Each myCtrl As Object In ControlF1HelpMessageValues.Keys
            ' Matches rows on the control's Name, so a control named txtQty builds the filter
            ' [ControlName]='txtQty'; only the first matching row is used.
            Dim foundF1HelpMessageRows() As DataRow = F1HelpMsgs.Select("[ControlName]='" & myCtrl.Name.ToString & "'")

            If foundF1HelpMessageRows.Length > 0 Then
                Dim F1HelpMessage As String
                ' A NULL text becomes an empty string, which clears the control's help message.
                If IsDBNull(foundF1HelpMessageRows(0)(ColumnName)) Then
                    F1HelpMessage = ""
                Else
                    F1HelpMessage = CStr(foundF1HelpMessageRows(0)(ColumnName))
                End If
                ' This is a late-bound assignment, so the control's runtime type must expose
                ' F1HelpMessage.
                myCtrl.F1HelpMessage = F1HelpMessage
            End If
        Next
    End Sub
    ''' <summary>
    ''' Sets one control's help text from a given message ID instead of from its own GUIFields row,
    ''' using the second table. Controls that are not registered are ignored. For example, msgID "7"
    ''' gives the filter [F1HelpMsgID]='7', and if no row matches, the current text stays.
    ''' </summary>
    Public Sub RefreshF1HelpMessage(ByVal myCtrl As Control, ByVal msgID As String)
        Dim F1HelpMsgs2 As DataTable = ds.Tables("F1HelpMsgsExtra")
        If F1HelpMsgs2 Is Nothing Then Return

        Dim ctrl As Object

        If ControlF1HelpMessageValues.ContainsKey(myCtrl) Then
            ctrl = myCtrl
            Dim foundF1HelpMessageRows() As DataRow = F1HelpMsgs2.Select("[F1HelpMsgID]='" & msgID.ToString & "'")

            If foundF1HelpMessageRows.Length > 0 Then
                Dim F1HelpMessage As String
                If IsDBNull(foundF1HelpMessageRows(0)(ColumnName)) Then
                    F1HelpMessage = ""
                Else
                    F1HelpMessage = CStr(foundF1HelpMessageRows(0)(ColumnName))
                End If
                ctrl.F1HelpMessage = F1HelpMessage
            End If
        End If
    End Sub
End Class

''' <summary>
''' Offers AutoHighlight only for TextBoxNumber, TextBoxString and DatePicker; every other type is
''' refused by CanExtend.
''' </summary>
<ProvideProperty("AutoHighlight", GetType(System.Windows.Forms.Control))> _
<Serializable()> _
Public Class HighlightEx : Inherits Component : Implements IExtenderProvider

    Public formName As String

    ''' <summary>
    ''' Flag for each control, consulted only when the mode is NoControl.
    ''' </summary>
    Protected AutoHighlightValues As Hashtable = New Hashtable
    Protected AutoHighlightValue As AutoHighlightType


    ''' <summary>
    ''' Control extender provider, used to extend specified controls
    ''' </summary>
    Public Function CanExtend(ByVal extendee As Object) As Boolean Implements IExtenderProvider.CanExtend
        If TypeOf extendee Is Controls.TextBoxNumber Then
            Return True
        ElseIf TypeOf extendee Is Controls.TextBoxString Then
            Return True
        ElseIf TypeOf extendee Is Controls.DatePicker Then
            Return True
        Else
            Return False
        End If
    End Function

    <Category("MiteTix"), _
                    Description("Specify Auto Highlight Value"), _
                    DefaultValue(False)> _
Public Function GetAutoHighlight(ByVal ctrl As Control) As Boolean
        ' A control with no stored entry reports True.
        Dim ObjReqData As Object = AutoHighlightValues.Item(ctrl)

        If (ObjReqData Is Nothing) Then
            Return True
        Else
            Return CBool(ObjReqData)
        End If
    End Function

    <Category("MiteTix"), _
                    DefaultValue(False), _
Description("Specify Auto Highlight Value")> _
Public Sub SetAutoHighlight(ByVal ctrl As Control, ByVal value As Boolean)
        If AutoHighlightValues.Contains(ctrl) Then
            AutoHighlightValues.Remove(ctrl)
        End If

        AutoHighlightValues.Item(ctrl) = value
        ' Every change reapplies the current mode to all registered controls, not only to the one
        ' just set.
        RefreshAllControlSettings()

    End Sub

    <Category("MiteTix"), _
    Description("Auto Highlight Value")> _
    Public Property AutoHighlight() As AutoHighlightType
        Get
            Return AutoHighlightValue
        End Get
        Set(ByVal Value As AutoHighlightType)
            AutoHighlightValue = Value
            ' There is no DesignMode check here, so the new mode reaches the controls in the
            ' designer as well.
            RefreshAllControlSettings()
        End Set
    End Property

    Public Sub RefreshAllControlSettings()
        Dim myCtrl As Control
        For Each myCtrl In AutoHighlightValues.Keys
            SetAutoHighlightValues(myCtrl)
        Next
    End Sub


    Private Sub SetAutoHighlightValues(ByVal ctrl As Object)
        If Not AutoHighlightValues.Contains(ctrl) Then
            Return
        Else

            ' AutoHighlightOn and AutoHighlightOff override each control's own flag, while
            ' NoControl copies the flag stored for that control; a value outside these three cases
            ' writes nothing.
            Select Case AutoHighlightValue

                Case AutoHighlightType.AutoHighlightOn
                    ctrl.AutoHighlight = True

                Case AutoHighlightType.AutoHighlightOff
                    ctrl.AutoHighlight = False

                Case AutoHighlightType.NoControl
                    Dim bolAutoHighlightValue As Boolean
                    bolAutoHighlightValue = CBool(AutoHighlightValues.Item(ctrl))
                    If bolAutoHighlightValue Then
                        ctrl.AutoHighlight = True
                    Else
                        ctrl.AutoHighlight = False
                    End If

            End Select
        End If

    End Sub

End Class
