' Extender component that sets captions, combo items and prompt text for registered controls from
' database tables, in English or French. SetLanguage registers a control in LanguageValues, and
' every refresh loops over those keys. GetCaptionSet should run before the readers: it loads the
' Captions, ChoiceSets, ChoiceSetsExtra and Prompts tables into ds. RefreshCaptions, RefreshItems,
' GetFormCaption and GetPromptMsg then read from ds, using ColumnName to pick the language column.
' The Language setter switches ColumnName between English and French and pushes the language to
' each flagged control.
Imports System.Data
Imports System.Data.ODBC
Imports System.Data.OleDb
<System.Serializable(), System.ComponentModel.ProvideProperty("Language", GetType(Control))> Public Class TitleEx
    Inherits ComponentModel.Component
    Implements ComponentModel.IExtenderProvider
    Private ds As New DataSet("Captions")
    ''' <summary>
    ''' The column read from every loaded table. It starts as English and is changed only by the
    ''' Language setter.
    ''' </summary>
    Private ColumnName As String = "English"
    Public Property formName As String

    ''' <summary>
    ''' Values Store Language Information for Controls, if all controls has language property than, then this value unnecessary
    ''' </summary>
    Protected LanguageValues As New Hashtable
    Protected LanguageValue As LanguageTypes
    Protected ConnectionStringValue As String
    Protected BehaviorOneValue As Boolean

    ''' <summary>
    ''' Only these types get the Language extender property in the designer; every other object gets
    ''' False. GroupBox is checked both as the Windows Forms type and as whatever GroupBox resolves
    ''' to in scope.
    ''' </summary>
    Public Function CanExtend(ByVal extendee As Object) As Boolean Implements System.ComponentModel.IExtenderProvider.CanExtend
        Dim bRet As Boolean
        If TypeOf extendee Is TextBoxNumber Then
            bRet = True
        ElseIf TypeOf extendee Is TextBoxString Then
            bRet = True
        ElseIf TypeOf extendee Is Button Then
            bRet = True
        ElseIf TypeOf extendee Is CheckBox Then
            bRet = True
        ElseIf TypeOf extendee Is ComboBox Then
            bRet = True
        ElseIf TypeOf extendee Is DatePicker Then
            bRet = True
        ElseIf TypeOf extendee Is Label Then
            bRet = True
        ElseIf TypeOf extendee Is RadioButton Then
            bRet = True
        ElseIf TypeOf extendee Is System.Windows.Forms.GroupBox Then
            bRet = True
        ElseIf TypeOf extendee Is GroupBox Then
            bRet = True
        Else
            bRet = False

        End If
        Return bRet
    End Function

    ''' <summary>
    ''' Returns Language Value
    ''' </summary>
    ''' <param name="ctrl">Control</param>
    ''' <returns>Language Value(True: Has a caption value)</returns>
    <System.ComponentModel.Description("Specify Language Value"), System.ComponentModel.Category("MiteTix"), System.ComponentModel.DefaultValue(False)> Public Function GetLanguage(ByVal ctrl As Control) As Boolean
        ' A control that was never registered reads as True until SetLanguage stores a value for
        ' it.
        Dim myValue As Object = LanguageValues(ctrl)
        If myValue Is Nothing Then
            Return True
        Else
            Return myValue
        End If
    End Function
    ''' <summary>
    ''' Sets Language value to selected control.
    ''' </summary>
    ''' <remarks>Ideally this method should be called for all buttons, labels, checkboxes, forms automatically
    ''' whenever you open Form which has these custom controls.</remarks>
    <System.ComponentModel.Category("MiteTix"), System.ComponentModel.DefaultValue(False), System.ComponentModel.Description("Specify Language Value")> Public Sub SetLanguage(ByVal ctrl As Control, ByVal value As Boolean)
        ' A control holds one entry; setting it again replaces the stored flag.
        If LanguageValues.Contains(ctrl) Then
            LanguageValues.Remove(ctrl)
        End If
        LanguageValues(ctrl) = value
    End Sub

    <System.ComponentModel.Category("MiteTix"), System.ComponentModel.Description("BehaviorOneValue")> Property BehaviorOne() As Boolean
        Get
            Return BehaviorOneValue
        End Get
        Set(ByVal Value As Boolean)
            BehaviorOneValue = Value
        End Set
    End Property

    ''' <summary>
    ''' ConnectionString!
    ''' </summary>
    <System.ComponentModel.DefaultValue(""), System.ComponentModel.Category("MiteTix"), System.ComponentModel.Description("ConnectionString")> Property ConnectionString() As String
        Get
            Return ConnectionStringValue
        End Get
        Set(ByVal Value As String)
            ConnectionStringValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Language Value!
    ''' </summary>
    <System.ComponentModel.Description("Language Value"), System.ComponentModel.Category("MiteTix")> Property Language() As LanguageTypes
        Get
            Return LanguageValue
        End Get
        Set(ByVal Value As LanguageTypes)
            LanguageValue = Value
            ' Any value other than English selects the French column.
            If LanguageValue = LanguageTypes.English Then
                ColumnName = "English"
            Else
                ColumnName = "French"
            End If
            ' Pushes the new language to flagged controls at once. Captions and items are not
            ' reloaded here, so RefreshCaptions and RefreshItems must run to show the other
            ' column.
            RefreshLanguage()
        End Set
    End Property

    ''' <summary>
    ''' This procedure is to enable control language property in Attribute.
    ''' If all form controls has language property, this function is unecessary.
    ''' </summary>
    Public Sub RefreshLanguage()
        Dim myCtrl As Control
        For Each myCtrl In LanguageValues.Keys
            UpdateLanguageSetting(myCtrl)
        Next
    End Sub

    Private Sub SetBehaviorOneValues(ByVal ctrl As Object)


    End Sub

    ''' <summary>
    ''' Update language setting for control. Sometime control does not have language property.
    ''' </summary>
    Private Sub UpdateLanguageSetting(ByVal ctrl As Object)

        If Not LanguageValues.Contains(ctrl) Then
            Exit Sub
        End If
        If LanguageValues.Item(ctrl) Then
            ' ctrl is Object, so .Language binds late. A control without that member throws at run
            ' time, and the empty Catch skips it, which lets plain controls be registered too.
            Try
                ctrl.Language = LanguageValue
            Catch ex As Exception
            End Try
        End If
    End Sub


    ''' <summary>
    ''' This method should be called before calling refresh language and refresh caption or items.
    ''' </summary>
    Public Sub GetCaptionSet()
        ' Adds four named tables to ds, replacing any tables loaded by an earlier call.
        Dim myAdapter As OleDbDataAdapter
        Dim sSQL As String
        Dim myTable As DataTable
        ' One row per GUIFields entry, with its English and French text taken from Choices.
        sSQL = "SELECT GUIFields.[ControlName], Choices.English, Choices.French"
        sSQL = sSQL & " FROM GUIFields INNER JOIN Choices ON GUIFields.ChoiceID = Choices.ChoiceID;"
        myAdapter = New OleDbDataAdapter(sSQL, ConnectionStringValue)
        ds.Tables.Clear()
        myTable = ds.Tables.Add("Captions")
        ' This form's rows come first, so a control name that other forms use too (Label1) gets the
        ' caption of formName's row.
        If formName <> "" Then
            ' TrimEnd drops the final semicolon so the WHERE clause can follow. OLE DB parameters
            ' bind by position, so the placeholder name does not matter.
            Dim ownRows As New OleDbDataAdapter(sSQL.TrimEnd(";"c) & " WHERE GUIFields.formName = ?", ConnectionStringValue)
            ownRows.SelectCommand.Parameters.AddWithValue("?", formName)
            ownRows.Fill(myTable)
        End If
        ' Without a formName, only this unfiltered set is loaded. A name shared by several forms
        ' then takes whichever of its rows the query returns first.
        myAdapter.Fill(myTable)
        ' Links each control to the choices of its set, sorted by ChoiceSet.Order, so the rows
        ' handed to SetComboSet keep that order.
        sSQL = "SELECT GUIFields.[ControlName], ChoiceSet.ChoiceSetID, "
        sSQL = sSQL & " Choices.ChoiceID, Choices.English, Choices.French "
        sSQL = sSQL & " FROM (GUIFields INNER JOIN ChoiceSet ON GUIFields.ChoiceID = ChoiceSet.ChoiceSetID) "
        sSQL = sSQL & " INNER JOIN Choices ON ChoiceSet.ChoiceID = Choices.ChoiceID"
        sSQL = sSQL & " Order By ChoiceSet.Order Asc"
        myAdapter = New OleDbDataAdapter(sSQL, ConnectionStringValue)
        myTable = ds.Tables.Add("ChoiceSets")
        myAdapter.Fill(myTable)

        ' The same choices keyed only by set id, for the RefreshItems overload that picks a set by
        ' name rather than by control.
        sSQL = "SELECT ChoiceSet.ChoiceSetID, Choices.ChoiceID, "
        sSQL = sSQL & " Choices.English, Choices.French"
        sSQL = sSQL & " FROM ChoiceSet INNER JOIN Choices ON ChoiceSet.ChoiceID = Choices.ChoiceID"
        sSQL = sSQL & " ORDER BY ChoiceSet.Order;"
        myAdapter = New OleDbDataAdapter(sSQL, ConnectionStringValue)
        myTable = ds.Tables.Add("ChoiceSetsExtra")
        myAdapter.Fill(myTable)

        ' Prompt messages by control, for GetPromptMsg once the file is gone.
        sSQL = "SELECT GUIFields.[ControlName], PromptMsgs.English, PromptMsgs.French"
        ' The inner join gives no row to controls without a matching PromptMessageID; GetPromptMsg
        ' then returns an empty string for them.
        sSQL = sSQL & " FROM GUIFields INNER JOIN PromptMsgs ON GUIFields.PromptMessageID = PromptMsgs.PromptID"
        myAdapter = New OleDbDataAdapter(sSQL, ConnectionStringValue)
        myTable = ds.Tables.Add("Prompts")
        myAdapter.Fill(myTable)
    End Sub

    ''' <summary>
    ''' Get Caption from DataTable and set value to Controls
    ''' </summary>
    Public Sub RefreshCaptions()
        Dim strCaption As String
        ' Each registered control is matched by Name against the first Captions row with that
        ' name. A null cell in the current column clears its text, and a control with no row keeps
        ' its text.
        If ds.Tables("Captions") Is Nothing Then
            Exit Sub
        End If
        Dim dtCaption As DataTable = ds.Tables("Captions")
        Dim objRows() As DataRow
        Dim myCtrl As Control
        For Each myCtrl In LanguageValues.Keys
            objRows = dtCaption.Select("[ControlName]='" & myCtrl.Name.ToString & "'")
            If objRows.Length > 0 Then
                If IsDBNull(objRows(0)(ColumnName)) Then
                    strCaption = ""
                Else
                    strCaption = objRows(0)(ColumnName)
                End If
                PutCaption(myCtrl, strCaption)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Set Caption
    ''' </summary>
    Private Sub PutCaption(ByVal ctrl As Control, ByVal caption As String)

        ' Only these types receive the caption. A ComboBox hits its own empty branch and stays
        ' unchanged, and any other type is ignored.
        If TypeOf (ctrl) Is Button Then
            ctrl.Text = caption
        ElseIf TypeOf (ctrl) Is CheckBox Then
            ctrl.Text = caption
        ElseIf TypeOf (ctrl) Is Label Then
            ctrl.Text = caption
        ElseIf TypeOf (ctrl) Is RadioButton Then
            ctrl.Text = caption
        ElseIf TypeOf (ctrl) Is System.Windows.Forms.GroupBox Then
            ctrl.Text = caption
        ElseIf TypeOf (ctrl) Is GroupBox Then
            ctrl.Text = caption
        ElseIf TypeOf (ctrl) Is ComboBox Then
        End If

    End Sub

    ''' <summary>
    ''' For each registered ComboBox, passes SetComboSet the set id of its first ChoiceSets row, the
    ''' current column and all of its rows. A combo with no rows keeps its items.
    ''' </summary>
    Public Sub RefreshItems()

        If ds.Tables("ChoiceSets") Is Nothing Then
            Exit Sub
        End If
        Dim dtCaption As DataTable = ds.Tables("ChoiceSets")
        Dim objRows() As DataRow
        Dim myCtrl As Control
        For Each myCtrl In LanguageValues.Keys
            If TypeOf myCtrl Is ComboBox Then
                Dim myCombo As ComboBox
                myCombo = CType(myCtrl, ComboBox)

                objRows = dtCaption.Select("[ControlName]='" & myCtrl.Name.ToString & "'")
                If objRows.Length > 0 Then
                    myCombo.SetComboSet(objRows(0)("ChoiceSetID"), ColumnName, objRows)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Hands each registered ComboBox only the current column name through
    ''' ChangeCombosetDueToLangauge; no rows are passed.
    ''' </summary>
    Public Sub RefreshItemsDueToLangugaeChange()

        If ds.Tables("ChoiceSets") Is Nothing Then
            Exit Sub
        End If
        Dim dtCaption As DataTable = ds.Tables("ChoiceSets")
        Dim objRows() As DataRow
        Dim myCtrl As Control
        For Each myCtrl In LanguageValues.Keys
            If TypeOf myCtrl Is ComboBox Then
                Dim myCombo As ComboBox
                myCombo = CType(myCtrl, ComboBox)

                objRows = dtCaption.Select("[ControlName]='" & myCtrl.Name.ToString & "'")
                myCombo.ChangeCombosetDueToLangauge(ColumnName)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Loads a set chosen by name from ChoiceSetsExtra into one control, and only when that control
    ''' is a registered ComboBox. comboSetName is matched against ChoiceSetID as quoted text.
    ''' </summary>
    Public Sub RefreshItems(ByVal myCtrl As Control, ByVal comboSetName As String)
        Dim dtCaption As DataTable = ds.Tables("ChoiceSetsExtra")
        Dim objRows() As DataRow
        If LanguageValues.ContainsKey(myCtrl) Then
            If TypeOf myCtrl Is ComboBox Then
                Dim myCombo As ComboBox
                myCombo = CType(myCtrl, ComboBox)
                objRows = dtCaption.Select("ChoiceSetID='" & comboSetName.ToString & "'")
                myCombo.SetComboSet(comboSetName, ColumnName, objRows)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The form's own caption: the Captions row loaded by GetCaptionSet whose ControlName is formName.
    ''' </summary>
    Public Function GetFormCaption() As String
        ' Returns an empty string when nothing is loaded, no row matches formName, or the cell for
        ' the current language is null.
        If ds.Tables("Captions") Is Nothing Then Return ""
        Dim objRows() As DataRow = ds.Tables("Captions").Select("[ControlName]='" & formName & "'")
        If objRows.Length = 0 OrElse IsDBNull(objRows(0)(ColumnName)) Then Return ""
        Return objRows(0)(ColumnName)
    End Function

    ''' <summary>
    ''' The prompt message of the GUIFields row named key, in the current language, from what
    ''' GetCaptionSet loaded.
    ''' </summary>
    Public Function GetPromptMsg(ByVal key As String) As String
        ' Follows the same rules as GetFormCaption for a missing row or a null cell.
        Dim objRows() As DataRow = ds.Tables("Prompts").Select("[ControlName]='" & key & "'")
        If objRows.Length = 0 OrElse IsDBNull(objRows(0)(ColumnName)) Then Return ""
        Return objRows(0)(ColumnName)
    End Function

End Class
