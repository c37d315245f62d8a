' Extends a fixed set of controls with per-control AutoHighlight and Language flags, kept in two
' hashtables keyed by the control object, and loads caption and choice-list text from an OLE DB
' source into a DataSet so those controls can show English or French text. The global
' AutoHighlight, Language and BehaviorOne properties push changes to registered controls through
' RefreshAllControls. GetCaptionSet must fill the three tables first; RefreshCaptions and both
' RefreshItems overloads then read them, using the text column the Language property chose. A
' control appears in a hashtable only after a Set call for it.
Imports System.ComponentModel
Imports System.Data.OleDb

<Serializable(), _
ProvideProperty("Language", GetType(System.Windows.Forms.Control)), _
ProvideProperty("AutoHighlight", GetType(System.Windows.Forms.Control))> _
Public Class AttributeExtender
    Inherits System.ComponentModel.Component
    Implements IExtenderProvider

    ''' <summary>
    ''' Holds the Captions, ChoiceSets and ChoiceSetsExtra tables once GetCaptionSet has run; the
    ''' refresh methods look them up by name.
    ''' </summary>
    Dim ds As New DataSet("Captions")
    ''' <summary>
    ''' Name of the text column read from those tables; the Language setter switches it between
    ''' English and French.
    ''' </summary>
    Dim ColumnName As String = "English"
    ''' <summary>
    ''' Per-control AutoHighlight flags; its keys are the only controls RefreshAllControls visits.
    ''' </summary>
    Protected AutoHighlightValues As New Hashtable
    ''' <summary>
    ''' Per-control Language flags; its keys are the controls RefreshCaptions and RefreshItems
    ''' visit.
    ''' </summary>
    Protected LanguageValues As New Hashtable
    Protected LanguageValue As LanguageTypes
    Protected AutoHighlightValue As Boolean
    Protected ConnectionStringValue As String
    Protected BehaviorOneValue As Boolean

    ''' <summary>
    ''' Only these control types show the MiteTix extender properties.
    ''' </summary>
    Public Function CanExtend(ByVal extendee As Object) As Boolean Implements System.ComponentModel.IExtenderProvider.CanExtend
        ' Returns True for eight control types; any other type gets no MiteTix properties in the
        ' designer.
        If TypeOf extendee Is TextBoxNumber Then
            Return True
        ElseIf TypeOf extendee Is TextBoxString Then
            Return True
        ElseIf TypeOf extendee Is Button Then
            Return True
        ElseIf TypeOf extendee Is CheckBox Then
            Return True
        ElseIf TypeOf extendee Is ComboBox Then
            Return True
        ElseIf TypeOf extendee Is DatePicker Then
            Return True
        ElseIf TypeOf extendee Is Label Then
            Return True
        ElseIf TypeOf extendee Is RadioButton Then
            Return True
        Else
            Return False
        End If
    End Function

#Region "Extender Properties"

    '
    '   Tracking of Changes
    '       - Property = Value ? No - Change Property and track Old and New Values
    '                            Yes - Nothing!
    '

#Region "Property BehaviorOne"
    <DefaultValue(True), _
    Category("MiteTix"), _
    Description("Specify Auto Highlight Value")> _
    Public Function GetAutoHighlight(ByVal ctrl As System.Windows.Forms.Control) As Boolean

        ' A missing entry reads as True, matching DefaultValue(True), so the designer writes no
        ' value for untouched controls.
        Dim val As Object = AutoHighlightValues(ctrl)
        If val Is Nothing Then
            Return True
        End If
        Return CBool(val)
    End Function

    <DefaultValue(True), _
    Category("MiteTix"), _
    Description("Specify Auto Highlight Value")> _
    Public Sub SetAutoHighlight(ByVal ctrl As System.Windows.Forms.Control, ByVal value As Boolean)

        ' Remove then assign leaves exactly one entry per control; the new flag is not pushed to
        ' the control until RefreshAllControls runs.
        If AutoHighlightValues.Contains(ctrl) Then
            AutoHighlightValues.Remove(ctrl)
        End If

        AutoHighlightValues(ctrl) = value
    End Sub

#End Region

#Region "Property Language"
    <DefaultValue(False), _
    Category("MiteTix"), _
    Description("Specify Language Value")> _
    Public Function GetLanguage(ByVal ctrl As System.Windows.Forms.Control) As Boolean

        ' A control with no entry reads as True.
        Dim val As Object = LanguageValues(ctrl)
        If val Is Nothing Then
            Return True
        End If
        Return CBool(val)
    End Function

    <DefaultValue(False), _
    Category("MiteTix"), _
    Description("Specify Language Value")> _
    Public Sub SetLanguage(ByVal ctrl As System.Windows.Forms.Control, ByVal value As Boolean)

        If LanguageValues.Contains(ctrl) Then
            LanguageValues.Remove(ctrl)
        End If

        LanguageValues(ctrl) = value
    End Sub
#End Region

    <Category("MiteTix"), _
        Description("BehaviorOneValue")> _
    Public Property BehaviorOne() As Boolean
        Get
            Return BehaviorOneValue
        End Get
        Set(ByVal Value As Boolean)
            BehaviorOneValue = Value
            ' Only the stored flag changes; RefreshAllControls then re-applies the AutoHighlight
            ' and Language settings.
            RefreshAllControls()
        End Set
    End Property

    <DefaultValue(""), _
Category("MiteTix"), _
Description("ConnectionString")> _
    Public Property ConnectionString() As String
        Get
            Return ConnectionStringValue
        End Get
        Set(ByVal Value As String)
            ConnectionStringValue = Value
        End Set
    End Property

    <Category("MiteTix"), _
        Description("Auto Highlight Value")> _
    Public Property AutoHighlight() As Boolean
        Get
            Return AutoHighlightValue
        End Get
        Set(ByVal Value As Boolean)
            ' When set to False, RefreshAllControls leaves each control's current AutoHighlight as
            ' it is, because SetAutoHighlightValues exits early.
            AutoHighlightValue = Value
            RefreshAllControls()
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
            ' Any value other than English selects the French column. The new column takes effect
            ' only the next time RefreshCaptions or RefreshItems runs, since RefreshAllControls
            ' does not reload text.
            If LanguageValue = LanguageTypes.English Then
                ColumnName = "English"
            Else
                ColumnName = "French"
            End If
            RefreshAllControls()
        End Set
    End Property

#End Region

#Region "Private Control/Extender Property Setters"

    Public Sub RefreshAllControls()

        ' Iterates only controls with an AutoHighlight entry, so a control registered only through
        ' SetLanguage does not get its Language updated here.
        For Each ctrl As System.Windows.Forms.Control In Me.AutoHighlightValues.Keys
            Me.SetAutoHighlightValues(ctrl)
            ' With one argument this binds to the private SetLanguage below, not the public
            ' two-argument setter.
            Me.SetLanguage(ctrl)
        Next
    End Sub

    Private Sub SetBehaviorOneValues(ByVal ctrl)
    End Sub

    ''' <summary>
    ''' The untyped parameter is an Object, so AutoHighlight on it is resolved at run time and
    ''' raises on a control that lacks that member.
    ''' </summary>
    Private Sub SetAutoHighlightValues(ByVal ctrl)
        ' Exits while the global AutoHighlight is off, so per-control flags take effect only when
        ' it is on.
        If AutoHighlightValue = False Then
            Exit Sub
        End If
        If Not AutoHighlightValues.Contains(ctrl) Then
            Exit Sub
        End If

        Dim mybool As Boolean = CBool(AutoHighlightValues(ctrl))
        If mybool = True Then
            ctrl.AutoHighlight = True
        Else
            ctrl.AutoHighlight = False
        End If
    End Sub

    ''' <summary>
    ''' Copies the global Language onto the control only when its per-control flag is True; a False
    ''' flag leaves the control's language unchanged.
    ''' </summary>
    Private Sub SetLanguage(ByVal ctrl)

        If Not LanguageValues.Contains(ctrl) Then
            Exit Sub
        End If

        Dim mybool As Boolean = CBool(LanguageValues(ctrl))
        If mybool = True Then
            ctrl.Language = LanguageValue
        End If
    End Sub

#End Region

#Region " Language Property "

    ''' <summary>
    ''' Each call adds three named tables to ds, so it can run once per instance;
    ''' DataTableCollection.Add raises when a table name is already present, including after
    ''' GetPromptMesseagSet.
    ''' </summary>
    Public Sub GetCaptionSet()
        Dim mySQL As String = "SELECT GUIFields.[ControlName], Choices.English, Choices.French"
        mySQL &= " FROM GUIFields INNER JOIN Choices ON GUIFields.ChoiceID = Choices.ChoiceID;"
        ' The adapter opens and closes the OLE DB connection itself during Fill.
        Dim da As New OleDbDataAdapter(mySQL, ConnectionStringValue)

        ' Captions: one row per control name with its English and French text.
        Dim myTable As DataTable = ds.Tables.Add("Captions")
        da.Fill(myTable)

        mySQL = "SELECT GUIFields.[ControlName], ChoiceSet.ChoiceSetID, "
        mySQL &= " Choices.ChoiceID, Choices.English, Choices.French "
        ' ChoiceSets: for each control name, every choice in the set its GUIFields.ChoiceID points
        ' to, ordered by ChoiceSet.Order, so RefreshItems gets list items in display order.
        mySQL &= " FROM (GUIFields INNER JOIN ChoiceSet ON GUIFields.ChoiceID = ChoiceSet.ChoiceSetID) "
        mySQL &= " INNER JOIN Choices ON ChoiceSet.ChoiceID = Choices.ChoiceID"
        mySQL &= " Order By ChoiceSet.Order Asc"

        da = New OleDbDataAdapter(mySQL, ConnectionStringValue)

        myTable = ds.Tables.Add("ChoiceSets")
        da.Fill(myTable)

        mySQL = "SELECT ChoiceSet.ChoiceSetID, Choices.ChoiceID, "
        mySQL &= " Choices.English, Choices.French"
        ' ChoiceSetsExtra: every set's choices regardless of control, for the RefreshItems
        ' overload that names a set directly.
        mySQL &= " FROM ChoiceSet INNER JOIN Choices ON ChoiceSet.ChoiceID = Choices.ChoiceID"
        mySQL &= " ORDER BY ChoiceSet.Order;"

        da = New OleDbDataAdapter(mySQL, ConnectionStringValue)

        myTable = ds.Tables.Add("ChoiceSetsExtra")
        da.Fill(myTable)

    End Sub
#End Region

    ''' <summary>
    ''' Runs the same three queries into the same three table names as GetCaptionSet, so only one of
    ''' the two can run on an instance.
    ''' </summary>
    Public Sub GetPromptMesseagSet()
        Dim mySQL As String = "SELECT GUIFields.[ControlName], Choices.English, Choices.French"
        mySQL &= " FROM GUIFields INNER JOIN Choices ON GUIFields.ChoiceID = Choices.ChoiceID;"
        Dim da As New OleDbDataAdapter(mySQL, ConnectionStringValue)

        Dim myTable As DataTable = ds.Tables.Add("Captions")
        da.Fill(myTable)

        mySQL = "SELECT GUIFields.[ControlName], ChoiceSet.ChoiceSetID, "
        mySQL &= " Choices.ChoiceID, Choices.English, Choices.French "
        mySQL &= " FROM (GUIFields INNER JOIN ChoiceSet ON GUIFields.ChoiceID = ChoiceSet.ChoiceSetID) "
        mySQL &= " INNER JOIN Choices ON ChoiceSet.ChoiceID = Choices.ChoiceID"
        mySQL &= " Order By ChoiceSet.Order Asc"

        da = New OleDbDataAdapter(mySQL, ConnectionStringValue)

        myTable = ds.Tables.Add("ChoiceSets")
        da.Fill(myTable)

        mySQL = "SELECT ChoiceSet.ChoiceSetID, Choices.ChoiceID, "
        mySQL &= " Choices.English, Choices.French"
        mySQL &= " FROM ChoiceSet INNER JOIN Choices ON ChoiceSet.ChoiceID = Choices.ChoiceID"
        mySQL &= " ORDER BY ChoiceSet.Order;"

        da = New OleDbDataAdapter(mySQL, ConnectionStringValue)

        myTable = ds.Tables.Add("ChoiceSetsExtra")
        da.Fill(myTable)


    End Sub

    ''' <summary>
    ''' Needs the Captions table from GetCaptionSet; without it myTable is Nothing and Select fails.
    ''' </summary>
    Public Sub RefreshCaptions()

        Dim myCaption As String

        Dim myTable As DataTable = ds.Tables("Captions")
        For Each ctrl As System.Windows.Forms.Control In Me.LanguageValues.Keys
            ' Only the first row matching the control's Name is used; controls with no row keep
            ' their current text.
            Dim myRows() As DataRow = myTable.Select("[ControlName]='" & ctrl.Name.ToString & "'")
            If myRows.Length > 0 Then
                ' A null cell becomes an empty caption, e.g. with French selected and a null
                ' French column the control's text is cleared.
                If IsDBNull(myRows(0)(ColumnName)) Then
                    myCaption = ""
                Else
                    myCaption = CStr(myRows(0)(ColumnName))
                End If
                PutCaption(ctrl, myCaption)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sets Text only for the five listed types; ComboBox, TextBoxNumber, TextBoxString and any
    ''' other type are left unchanged.
    ''' </summary>
    Private Sub PutCaption(ByVal ctrl As System.Windows.Forms.Control, ByVal caption As String)
        If TypeOf ctrl Is Button Then
            ctrl.Text = caption
        ElseIf TypeOf ctrl Is CheckBox Then
            ctrl.Text = caption
        ElseIf TypeOf ctrl Is DatePicker Then
            ctrl.Text = caption
        ElseIf TypeOf ctrl Is Label Then
            ctrl.Text = caption
        ElseIf TypeOf ctrl Is RadioButton Then
            ctrl.Text = caption
        ElseIf TypeOf ctrl Is ComboBox Then
            'can we set choices as well.
        End If

    End Sub

    ''' <summary>
    ''' Fills every ComboBox with a Language entry from ChoiceSets, taking the set id from the first
    ''' matching row and passing all matching rows, already sorted by ChoiceSet.Order.
    ''' </summary>
    Public Sub RefreshItems()

        Dim myTable As DataTable = ds.Tables("ChoiceSets")
        For Each ctrl As System.Windows.Forms.Control In Me.LanguageValues.Keys
            If TypeOf ctrl Is ComboBox Then

                Dim cb As ComboBox = CType(ctrl, ComboBox)
                Dim myRows() As DataRow = myTable.Select("[ControlName]='" & ctrl.Name.ToString & "'")
                If myRows.Length > 0 Then
                    cb.SetComboSet(CStr(myRows(0)("ChoiceSetID")), ColumnName, myRows)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Loads a named set from ChoiceSetsExtra into one control, but only if it has a Language entry
    ''' and is a ComboBox.
    ''' </summary>
    Public Sub RefreshItems(ByVal myCtrl As System.Windows.Forms.Control, ByVal comboSetName As String)

        Dim myTable As DataTable = ds.Tables("ChoiceSetsExtra")
        If LanguageValues.ContainsKey(myCtrl) Then
            If TypeOf myCtrl Is ComboBox Then

                Dim cb As ComboBox = CType(myCtrl, ComboBox)
                ' Doubles single quotes so a set name containing an apostrophe stays inside the
                ' filter literal; the rows passed may be empty when no set matches.
                Dim myRows() As DataRow = myTable.Select("ChoiceSetID='" & comboSetName.ToString.Replace("'", "''") & "'")
                cb.SetComboSet(comboSetName, ColumnName, myRows)
            End If
        End If
    End Sub
End Class
