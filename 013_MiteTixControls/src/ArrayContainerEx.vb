' Loads a two-column table through OLE DB and reshapes its rows in place. GetListTable fills dt
' and a view dv from a query, and ZeroOut, FillOut and both ResetArray overloads then overwrite,
' add or remove rows of that same dt, so they expect GetListTable to have filled it first. New
' rows are built as two-element arrays, which fits a table of two columns. GetMaxYear and
' GetMinYear scan column 0 of the table they are given and steer the three-argument ResetArray.
' CanExtend returns False, so the class extends no other control.
Imports System.Data
Imports System.Data.ODBC
Imports System.Data.OleDb
<System.Serializable()> Public Class ArrayContainerEx
    Inherits System.Windows.Forms.Control
    Implements ComponentModel.IExtenderProvider

    Private ds As New DataSet
    ''' <summary>
    ''' dt and dv are replaced on each GetListTable call. Because dv is built over dt, rows that the
    ''' other methods add or remove later also show through the view.
    ''' </summary>
    Public dt As New DataTable
    Public dv As New DataView
    Protected LanguageValue As LanguageTypes
    Protected ConnectionStringValue As String
    Protected ControlTypeValue As ControlType

    Public Function CanExtend(ByVal extendee As Object) As Boolean Implements ComponentModel.IExtenderProvider.CanExtend
        Dim bRet As Boolean = False
        Return bRet
    End Function

    ''' <summary>
    ''' Type of Control
    ''' </summary>
    <ComponentModel.DefaultValue(ControlType.None), ComponentModel.Description(""), System.ComponentModel.Category("MiteTix"), ComponentModel.Browsable(True)> _
    Property ControlType() As ControlType
        Get
            Return ControlTypeValue
        End Get
        Set(ByVal Value As ControlType)
            ControlTypeValue = Value
        End Set
    End Property

    ''' <summary>
    ''' ConnectionString!
    ''' </summary>
    <ComponentModel.DefaultValue(""), System.ComponentModel.Category("MiteTix"), ComponentModel.Description("ConnectionString")> Property ConnectionString() As String
        Get
            Return ConnectionStringValue
        End Get
        Set(ByVal Value As String)
            ConnectionStringValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Language Setting!
    ''' </summary>
    <ComponentModel.Description("Language Value"), System.ComponentModel.Category("MiteTix")> Property Language() As LanguageTypes
        Get
            Return LanguageValue
        End Get
        Set(ByVal Value As LanguageTypes)
            LanguageValue = Value
        End Set
    End Property


    ''' <summary>
    ''' Return DataTable.
    ''' </summary>
    Function GetListTable(ByVal sqlString As String) As DataTable
        ' The adapter opens and closes the connection itself. Fill puts the result in
        ' ds.Tables(0). Only the second column is left editable, and the view allows edits but no
        ' new or deleted rows.
        Dim da As New OleDbDataAdapter(sqlString, ConnectionString)
        ds = New DataSet
        da.Fill(ds)
        dt = ds.Tables(0)
        dt.Columns(0).ReadOnly = True
        dt.Columns(1).ReadOnly = False
        dv = New DataView(dt)
        dv.AllowDelete = False
        dv.AllowEdit = True
        dv.AllowNew = False
        Return dt
    End Function
    ''' <summary>
    ''' Zero out Array
    ''' </summary>
    Public Sub ZeroOut(ByVal columnIndex As Integer)
        ' Saves the column's ReadOnly flag and lifts it so the writes succeed. It then sets every
        ' row's cell to 0 and restores the flag. On an empty table the loop does nothing.
        Dim bAllowEdit As Boolean
        bAllowEdit = dt.Columns(columnIndex).ReadOnly
        dt.Columns(columnIndex).ReadOnly = False
        Dim i As Integer
        For i = 0 To dt.Rows.Count - 1
            dt.Rows(i)(columnIndex) = 0
        Next
        dt.Columns(columnIndex).ReadOnly = bAllowEdit

    End Sub
    ''' <summary>
    ''' Set Validation Array
    ''' </summary>
    Public Sub FillOut(ByVal columnIndex As Integer, ByVal iSeed As Integer, ByVal inc As Integer)
        Dim bAllowEdit As Boolean
        bAllowEdit = dt.Columns(columnIndex).ReadOnly

        ' An empty table returns here, before the flag is lifted, so the column's ReadOnly state
        ' is left as it was.
        If dt.Rows.Count <= 0 Then
            Exit Sub
        End If
        dt.Columns(columnIndex).ReadOnly = False
        ' Picks a case by the first row's value in the column. A null or 0 renumbers every row as
        ' iSeed + inc * i; seed 5 with inc 2 on three rows gives 5, 7, 9. A first value below
        ' iSeed removes rows below iSeed. Otherwise new rows are appended.
        If dt.Rows(0)(columnIndex) Is DBNull.Value Then
            Dim i As Integer
            For i = 0 To dt.Rows.Count - 1
                dt.Rows(i)(columnIndex) = iSeed + inc * i
            Next
        ElseIf dt.Rows(0)(columnIndex) = 0 Then
            Dim i As Integer
            For i = 0 To dt.Rows.Count - 1
                dt.Rows(i)(columnIndex) = iSeed + inc * i
            Next

        ElseIf iSeed > dt.Rows(0)(columnIndex) Then
            Dim i As Integer
            For i = dt.Rows.Count - 1 To 0 Step -1
                If iSeed > dt.Rows(i)(columnIndex) Then
                    dt.Rows.RemoveAt(i)
                End If
            Next
        Else
            ' Appends a row for each i while iSeed + i is below the first row's value. With a
            ' first value of 8, iSeed 5 and four rows, it adds 5, 6 and 7. The loop bound is taken
            ' once, so added rows don't extend the loop. The new value always goes into column 0
            ' and 0 into column 1, whatever columnIndex is.
            Dim num As Object
            num = dt.Rows(0)(columnIndex)
            Dim i As Integer
            For i = 0 To dt.Rows.Count - 1
                If iSeed + i < num Then
                    Dim myRow(1) As Object
                    myRow(0) = iSeed + i
                    myRow(1) = 0
                    dt.Rows.Add(myRow)
                End If
            Next
        End If
        ' Final pass: deletes row r when iSeed + r exceeds its value. With iSeed 5, a row at index
        ' 2 holding 6 is deleted because 7 > 6. Walking backwards keeps the indexes of unchecked
        ' rows stable.
        Dim iLastRow As Integer
        For iLastRow = dt.Rows.Count - 1 To 0 Step -1
            If iSeed + iLastRow > dt.Rows(iLastRow)(columnIndex) Then
                dt.Rows(iLastRow).Delete()
            End If
        Next
        dt.Columns(columnIndex).ReadOnly = bAllowEdit
    End Sub

    ''' <summary>
    ''' Set Value Array
    ''' </summary>
    Public Sub ResetArray(ByVal length As Integer)
        Dim i As Integer = 0
        Dim year As Integer = Microsoft.VisualBasic.Year(Today) + 1
        ' Grows the table to length by appending (0, 0) rows, or shrinks it by removing rows from
        ' the end. When shrinking, column 0's read-only flag is lifted for the removal and then
        ' set back to True. If length equals the row count, nothing is appended.
        If length >= dt.Rows.Count Then
            For i = dt.Rows.Count To length - 1
                Dim myRow(1) As Object
                myRow(0) = 0
                myRow(1) = 0
                dt.Rows.Add(myRow)
            Next
        Else
            If dt.Rows.Count > 0 Then
                dt.Columns(0).ReadOnly = False
                For i = dt.Rows.Count - 1 To length Step -1
                    dt.Rows.RemoveAt(i)
                Next
                dt.Columns(0).ReadOnly = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Brings column 0 to a run from hiddenStartValue up to endValue; startValue is only compared
    ''' with endValue. If it is greater, every row is removed. An empty table is filled with each
    ''' value from hiddenStartValue to endValue, with 0 in column 1, so 3 and 5 give 3, 4, 5.
    ''' Otherwise rows outside the range are removed and the missing values at either end are
    ''' appended.
    ''' </summary>
    Public Sub ResetArray(ByVal hiddenStartValue As Integer, ByVal startValue As Integer, ByVal endValue As Integer)


        Dim i As Integer = 0
        Dim ivar As Integer = 0
        Dim myDataView As New DataView(dt)
        dt.Columns(0).ReadOnly = False

        If startValue > endValue Then
            If dt.Rows.Count > 0 Then
                For i = dt.Rows.Count - 1 To 0 Step -1


                    dt.Rows.RemoveAt(i)
                Next
            End If
        ElseIf dt.Rows.Count = 0 Then
            For i = 0 To (endValue - hiddenStartValue)
                ivar = hiddenStartValue + i
                Dim myRow(1) As Object
                myRow(0) = ivar
                myRow(1) = 0

                dt.Rows.Add(myRow)
            Next
        Else
            If GetMaxYear(dt) > endValue Then

                For i = dt.Rows.Count - 1 To 0 Step -1
                    If dt.Rows(i)(0) > endValue Then
                        dt.Rows.RemoveAt(i)
                    End If
                Next
            ElseIf GetMaxYear(dt) < endValue Then
                ' Appends values from endValue down to one above the old maximum: with a maximum
                ' of 7 and endValue 9, it adds 9 and then 8. The bound is evaluated once, before
                ' any row is added.
                For i = 1 To (endValue - GetMaxYear(dt))
                    ivar = endValue - i + 1
                    Dim myRow(1) As Object
                    myRow(0) = ivar
                    myRow(1) = 0
                    dt.Rows.Add(myRow)
                Next
            End If

            If GetMinYear(dt) < hiddenStartValue Then

                For i = dt.Rows.Count - 1 To 0 Step -1
                    If dt.Rows(i)(0) < hiddenStartValue Then
                        dt.Rows.RemoveAt(i)
                    End If
                Next
            ElseIf GetMinYear(dt) > hiddenStartValue Then
                Dim num As Integer

                ' Uses the lowest value in column 0. For example, a lowest value of
                ' 2017 with hiddenStartValue 2015 appends 2015 and 2016.
                num = GetMinYear(dt) - hiddenStartValue
                For i = 1 To num
                    ivar = hiddenStartValue + i - 1
                    Dim myRow(1) As Object
                    myRow(0) = ivar
                    myRow(1) = 0
                    dt.Rows.Add(myRow)
                Next
            End If

        End If
        ' Column 0 ends read-only whatever its flag was before the call.
        dt.Columns(0).ReadOnly = True
    End Sub

    ''' <summary>
    ''' Get Max Year!
    ''' </summary>
    Public Function GetMaxYear(ByVal dt As DataTable) As Integer

        ' Reads the dt parameter, which hides the field of the same name. Starting at 0 means an
        ' empty table gives 0 and negative values are never returned.
        Dim maxYear As Integer = 0
        Dim i As Integer

        For i = 0 To dt.Rows.Count - 1
            maxYear = Math.Max(dt.Rows(i)(0), maxYear)
        Next
        Return maxYear
    End Function
    Public Function GetMinYear(ByVal dt As DataTable) As Integer
        ' Starting at 10000 means an empty table gives 10000 and any larger value is capped at it.
        Dim minYear As Integer = 10000

        Dim i As Integer

        For i = 0 To dt.Rows.Count - 1
            minYear = Math.Min(dt.Rows(i)(0), minYear)
        Next

        Return minYear
    End Function

End Class
