' Gives Windows Forms controls a per-control TabOrder Boolean, stored in a hashtable keyed by
' control, and reassigns TabIndex values when RefreshAllControls is called. TabOrderSetting picks
' the source of the new indexes. Automatic ranks the registered controls by position. Database
' reads them from a GUIFields table through OleDb, using ConnectionString and formName. None
' leaves TabIndex untouched. Only controls that have passed through SetTabOrder are keys, so both
' modes work on that set alone.
Imports System.Data.OleDb
Imports System.ComponentModel

<ProvideProperty("TabOrder", GetType(Control)), Serializable()> _
Public Class TabOrderEx
    Inherits Component
    Implements IExtenderProvider

    Public Property formName As String
    ''' <summary>
    ''' Keyed by Control; holds the boxed Boolean set for each control and doubles as the list of
    ''' controls the refresh modes visit.
    ''' </summary>
    Protected TabOrderExValues As Hashtable = New Hashtable()
    Protected TabOrderSettingValue As TabOrderType
    Protected ConnectionStringValue As String

    ''' <summary>
    ''' Any object other than another TabOrderEx gets the property; for a TabOrderEx the If falls
    ''' through and the function returns its default, False.
    ''' </summary>
    Public Function CanExtend(ByVal extendee As Object) As Boolean Implements IExtenderProvider.CanExtend

        If TypeOf extendee Is TabOrderEx = False Then
            Return True
        End If

    End Function

    <DefaultValue(False)> _
    <Category("MiteTix")> _
    <Description("Set Tab Order")> _
    Public Function GetTabOrder(ByVal ctrl As Control) As Boolean

        Dim objValue As Object = TabOrderExValues(ctrl)

        ' A control with no stored entry reads as True, so an unregistered control is treated as
        ' included.
        If objValue Is Nothing Then
            Return True
        Else
            Return CBool(objValue)
        End If

    End Function

    <DefaultValue(False)> _
    <Category("MiteTix")> _
    <Description("Set Tab Order")> _
    Public Sub SetTabOrder(ByVal ctrl As Control, ByVal value As Boolean)

        If TabOrderExValues.Contains(ctrl) Then TabOrderExValues.Remove(ctrl)
        TabOrderExValues(ctrl) = value

    End Sub

    <Category("MiteTix"), _
    Description("BehaviorOneValue")> _
    Public Property TabOrderSetting() As TabOrderType
        Get
            Return TabOrderSettingValue
        End Get
        Set(ByVal Value As TabOrderType)
            TabOrderSettingValue = Value
        End Set
    End Property

    <Description("ConnectionString")> _
    <DefaultValue("")> _
    <Category("MiteTix")> _
Public Property ConnectionString() As String
        Get
            Return ConnectionStringValue
        End Get
        Set(ByVal Value As String)
            ConnectionStringValue = Value
        End Set
    End Property


    Public Sub RefreshAllControls()
        ' Nothing happens until this is called; changing TabOrderSetting or the stored Booleans
        ' does not by itself touch any TabIndex.
        Select Case TabOrderSettingValue
            Case TabOrderType.Automatic
                SetTabOrderAutomatic()
            Case TabOrderType.Database
                SetTabOrderDatabase()
            Case TabOrderType.None
        End Select

    End Sub

    Private Function GetTabOrderSet() As DataTable
        Dim myDataSet As New DataSet("TabOrderSet")

        Dim sSQLString As String = "SELECT GUIFields.ControlName, GUIFields.TabOrder" & _
            " FROM GUIFields" & _
            " WHERE GUIFields.formName=?"

        ' OleDb binds the ? placeholder by position, so the parameter name given below is not
        ' matched against the SQL.
        Dim myOleDbAdapter As New OleDbDataAdapter(sSQLString, ConnectionStringValue)
        ' A formName of Nothing is sent as an empty string rather than as a null parameter.
        myOleDbAdapter.SelectCommand.Parameters.AddWithValue("@formName", If(Me.formName, String.Empty))
        Dim myDataSet1 As DataTable = myDataSet.Tables.Add("TabOrders")

        myOleDbAdapter.Fill(myDataSet1)
        Return myDataSet1

    End Function

    Private Sub SetTabOrderDatabase()
        Dim t1 As DataTable = GetTabOrderSet()

        ' Every control that ever had SetTabOrder called is a key here, whatever its stored
        ' Boolean; this mode skips controls whose TabOrder is set to False.
        For Each key As Control In TabOrderExValues.Keys
            If Not GetTabOrder(key) Then Continue For
            Dim dr As DataRow() = t1.Select("[ControlName]='" & key.Name.ToString & "'")
            ' Only a single matching row is applied; zero or several rows for a name, or a
            ' TabOrder value that is not numeric, leave that control's TabIndex as it was.
            If dr.Length = 1 Then
                If IsNumeric(dr(0)("TabOrder").ToString) Then
                    key.TabIndex = CType(dr(0)("TabOrder").ToString, Integer)
                End If
            End If
        Next key

    End Sub

    Private Function GetAutoTabOrderSet() As DataView
        Dim myDataSet As New DataSet("AutoTabOrderSet")
        Dim myDataTable As DataTable = myDataSet.Tables.Add("TabOrders")

        Dim myDataColumn As New DataColumn
        myDataColumn.DataType = System.Type.GetType("System.String")
        myDataColumn.ColumnName = "ControlName"
        myDataTable.Columns.Add(myDataColumn)

        myDataColumn = New DataColumn
        myDataColumn.DataType = System.Type.GetType("System.Int32")
        myDataColumn.ColumnName = "x"
        myDataColumn.AutoIncrement = False
        myDataTable.Columns.Add(myDataColumn)

        myDataColumn = New DataColumn
        myDataColumn.DataType = System.Type.GetType("System.Int32")
        myDataColumn.ColumnName = "y"
        myDataColumn.AutoIncrement = False
        myDataTable.Columns.Add(myDataColumn)

        Dim myDataRow As DataRow

        For Each key As Control In TabOrderExValues.Keys

            myDataRow = myDataTable.NewRow
            myDataRow("ControlName") = key.Name.ToString
            myDataRow("x") = key.Location.X
            myDataRow("y") = key.Location.Y
            myDataTable.Rows.Add(myDataRow)

        Next key
        Dim myDataView As DataView = New DataView(myDataTable)
        ' Rows sort by y first, then x, so tab order runs top to bottom and left to right within a
        ' row; controls at (10,50), (200,20) and (5,20) come out as (5,20), (200,20), (10,50).
        myDataView.Sort = "y, x asc"
        Return myDataView

    End Function

    Private Sub SetTabOrderAutomatic()

        Dim myDataView As DataView = GetAutoTabOrderSet()

        ' Each sorted row's position becomes the TabIndex of the control whose Name matches it, so
        ' the three controls above get 0, 1 and 2; unlike the Database mode, the stored Boolean is
        ' not checked here.
        For I As Integer = 0 To myDataView.Count - 1

            Dim row As DataRowView = myDataView.Item(I)

            For Each key As Control In TabOrderExValues.Keys
                If row("ControlName").ToString = key.Name.ToString Then
                    key.TabIndex = I
                    Exit For
                End If
            Next
        Next

    End Sub


End Class
