''' <summary>
''' Dialog for editing an amount per year, with an optional month for a lump-sum deposit. The caller
''' fills dt, VisibleStartYear, LumpSumDepositMonth and ShowLumpSumDepositMonth before showing it.
''' On Load, SetCaptions loads localized captions from a temporarily decompressed file, then Init
''' binds a sorted, filtered view of dt to the grid and zeroes amounts for years before
''' VisibleStartYear. Edits are watched through the view so negative amounts are reset to zero, and
''' the repeat-down button copies the last entered value to every later row. OK accepts the table
''' changes and Cancel rolls them back to the state Init left.
''' </summary>
Public Class frmAdHocDeposit
    Inherits System.Windows.Forms.Form

    Dim Language As MiteTix.Controls.LanguageTypes = MiteTix.Controls.LanguageTypes.English
    Dim connectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Application.StartupPath.ToString & "\mfs.tmp; Jet OLEDB:database Password=YOUR_PASSWORD;"
    Dim TempFolder As String
    Dim MFSName As String
    Dim IllustrationDate As Date
    ''' <summary>
    ''' These Friend members are set by the calling code, and dt must be assigned before Load
    ''' because Init reads dt.Columns straight away.
    ''' </summary>
    Friend ds As New DataSet
    Friend dt As DataTable
    Friend dv As New DataView
    Friend dv2 As New DataView
    Friend VisibleStartYear As Integer
    Friend LumpSumDepositMonth As Integer
    Friend ShowLumpSumDepositMonth As Boolean
    Dim da As System.Data.OleDb.OleDbDataAdapter
    ''' <summary>
    ''' A value of -1 means no editable cell has been entered yet, so RepeateDownDV does nothing
    ''' until CurrentCellEntered records a position.
    ''' </summary>
    Dim iCol As Integer = -1
    Dim iRow As Integer = 1
    Dim isEdited As Boolean = False
    Dim sqlString As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Sub New(ByVal language As MiteTix.Controls.LanguageTypes, ByVal connectionString As String, ByVal TempFolder As String, ByVal MFSName As String, ByVal IllustrationDate As Date)
        MyBase.New()
        InitializeComponent()
        Me.Language = language
        Me.connectionString = connectionString
        Me.TempFolder = TempFolder
        Me.MFSName = MFSName
        Me.IllustrationDate = IllustrationDate
    End Sub

    Private Sub frmAdHocDeposit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetCaptions()
        Init()
    End Sub

    Private Sub SetCaptions()
        Dim MyXceed = New MiteTix.Utilities.CMyXCeed
        MiteTix.Utilities.CMyXCeed.XCeedInit()
        ' The decompressed caption file exists only until the File.Delete at the end of this
        ' method, so every TitleEx1 call that reads captions must come before that delete.
        MiteTix.Utilities.CMyXCeed.DoDecompress(Application.StartupPath & "\" & MFSName, TempFolder & "\mfs.tmp")
        TitleEx1.Language = Language
        TitleEx1.ConnectionString = connectionString
        TitleEx1.formName = Me.Name
        TitleEx1.GetCaptionSet()
        TitleEx1.RefreshCaptions()
        TitleEx1.RefreshItems()
        Me.Text = TitleEx1.GetFormCaption()
        System.IO.File.Delete(TempFolder & "\mfs.tmp")
    End Sub
    Sub Init()
        Dim colYearStyle As New MiteTix.MiteTixDataGridColumnStyle(0)
        ' Column 0 of dt holds the year and column 1 (Value1) holds the amount, which is why later
        ' code indexes Item(1).
        colYearStyle.MappingName = dt.Columns(0).ColumnName
        If Language = MiteTix.Controls.LanguageTypes.English Then
            colYearStyle.HeaderText = "Year"
        Else
            colYearStyle.HeaderText = "Année"
        End If

        Dim colValueStyle As New DataGridTextBoxColumn
        colValueStyle.MappingName = "Value1"
        If Language = MiteTix.Controls.LanguageTypes.English Then
            colValueStyle.HeaderText = "Value"
        Else
            colValueStyle.HeaderText = "Valeur"
        End If
        'Value1 is the amount and LumpSumDepositMonth determines the month for the amount

        cmbMonth.Visible = ShowLumpSumDepositMonth

        ' LumpSumDepositMonth is 1-based, so 3 selects combo index 2 (the third month). Zero or
        ' less falls back to the month of IllustrationDate.
        If LumpSumDepositMonth > 0 Then
            cmbMonth.SelectedIndex = LumpSumDepositMonth - 1
        Else
            cmbMonth.SelectedIndex = IllustrationDate.Month - 1
        End If
        ' The year column raises this event for its cells, and SetEnableValues makes them
        ' display-only.
        AddHandler colYearStyle.DataGridDisableCell, AddressOf SetEnableValues

        ' These calls rely on a table style already at index 0 of the grid.
        DataGrid1.TableStyles(0).GridColumnStyles.Add(colYearStyle)
        DataGrid1.TableStyles(0).GridColumnStyles.Add(colValueStyle)


        dv = New DataView(dt)
        dv.Sort = dt.Columns(0).ColumnName & " ASC"
        dv.AllowDelete = False
        dv.AllowEdit = True
        dv.AllowNew = False
        ' For example, with VisibleStartYear = 2010 the grid lists only 2010 and later years, in
        ' ascending order.
        dv.RowFilter = dt.Columns(0).ColumnName & " >= " & VisibleStartYear.ToString
        dv2 = New DataView(dt)
        dv2.Sort = dt.Columns(0).ColumnName & " ASC"
        ' The complementary view holds the hidden earlier years, whose amounts are forced to 0 so
        ' they carry no deposit.
        dv2.RowFilter = dt.Columns(0).ColumnName & " < " & VisibleStartYear.ToString

        Dim i As Integer
        For i = 0 To dv2.Count - 1
            dv2(i).Item(1) = 0
        Next
        ' This is attached after the zeroing loop, so those writes do not set isEdited or trigger
        ' ClearNegative.
        AddHandler dv.ListChanged, AddressOf dv_ListChanged
        AddHandler DataGrid1.CurrentCellChanged, AddressOf CurrentCellEntered
        DataGrid1.DataSource = dv
        DataGrid1.DataMember = ""
        ' Accepting here makes the zeroed, just-loaded values the baseline that btnCancel's
        ' RejectChanges returns to.
        dt.AcceptChanges()
    End Sub

    Sub makedvOld()
        dv = New DataView(dt)
        dv.Sort = dt.Columns(0).ColumnName & " ASC"
        dv.AllowDelete = False
        dv.AllowEdit = True
        dv.AllowNew = False
        dv.RowFilter = dt.Columns(0).ColumnName & " >= " & VisibleStartYear.ToString
        dv2 = New DataView(dt)
        dv2.Sort = dt.Columns(0).ColumnName & " ASC"
        dv2.RowFilter = dt.Columns(0).ColumnName & " < " & VisibleStartYear.ToString

        Dim i As Integer
        For i = 0 To dv2.Count - 1
            dv2(i).Item(1) = 0
        Next
        DataGrid1.DataSource = dv
        DataGrid1.DataMember = ""
        dt.AcceptChanges()
    End Sub

    Sub makedv()
        Try
            ' makedv rebuilds dt in ascending year order by copying only the first two columns of
            ' each sorted row. Any error is written to debug output and swallowed.
            Dim dtClone As DataTable = dt.Copy
            Dim strFilter As String = ""
            Dim strSort As String = dt.Columns(0).ColumnName & " ASC"
            Dim dtRow() As DataRow = dtClone.Select(strFilter, strSort)
            dt.Clear()
            Dim i As Integer
            Dim newrow As DataRow
            For i = 0 To dtRow.GetUpperBound(0)
                newrow = dt.NewRow()
                newrow(0) = dtRow(i)(0)
                newrow(1) = dtRow(i)(1)
                dt.Rows.Add(newrow)
            Next i
            dt.AcceptChanges()
        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try
    End Sub

    Sub SetEnableValues(ByVal sender As Object, ByVal e As MiteTix.DataGridDisableCellEventArgs)
        e.EnableValue = False
        e.ShowContent = True
    End Sub

    Private Sub btnRepeatDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRepeatDown.Click
        RepeateDownDV()
    End Sub

    Private Sub RepeateDownDV()
        Dim i As Integer
        ' Requiring iCol > 0 keeps the year column out of the copy.
        If iCol > 0 Then
            If Not DataGrid1.TableStyles(0).GridColumnStyles(iCol).ReadOnly Then
                ' The loop works in the view's sorted order: if iRow is 2 and holds 500, rows 2
                ' through Count - 1 become 500 and rows 0 and 1 are untouched.
                For i = iRow To dv.Count - 1
                    dv.Item(i).Item(iCol) = dv.Item(iRow).Item(iCol)
                Next
            End If
        End If
    End Sub

    Private Sub ClearNegative()
        Dim i As Integer
        For i = 0 To dv.Count - 1
            ' Each reset raises ListChanged again and re-runs this loop, but the next pass finds
            ' no negatives and makes no writes, so the recursion ends.
            If dv.Item(i).Item(1) < 0 Then dv.Item(i).Item(1) = 0
        Next
    End Sub

    Private Sub dv_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs)
        ' Only in-place value edits count; other list changes, such as resets, neither mark the
        ' form edited nor clear negatives.
        If e.ListChangedType = ComponentModel.ListChangedType.ItemChanged Then
            isEdited = True
            Me.ClearNegative()
        End If
    End Sub

    Protected Sub CurrentCellEntered(ByVal sender As Object, ByVal e As EventArgs)
        'allows you to determine which cell is active
        ' Cell is enterable
        If Not DataGrid1.TableStyles(0).GridColumnStyles(DataGrid1.CurrentCell.ColumnNumber).ReadOnly Then
            iCol = DataGrid1.CurrentCell.ColumnNumber
            iRow = DataGrid1.CurrentCell.RowNumber
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        dt.RejectChanges()
    End Sub

    Private Sub DataGrid1_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        dt.AcceptChanges()
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ' This local view has no row filter, so it also zeroes years before VisibleStartYear. The
        ' changes show in the grid because they are made to the same rows of dt.
        Dim dv As New DataView(dt)
        dv.Sort = dt.Columns(0).ColumnName & " ASC"

        Dim i As Integer
        For i = 0 To dv.Count - 1
            dv(i).Item(1) = 0
        Next
    End Sub

    Private Sub DataGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    End Sub

    ''' <summary>
    ''' When raised, this lets through only digits and the period; every other key, including
    ''' Backspace, is marked handled and discarded.
    ''' </summary>
    Private Sub DataGrid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Select Case e.KeyChar
            Case "."c, "0"c To "9"c
            Case Else
                'limit to 0 through 9
                e.Handled = True
        End Select


    End Sub

    Private Sub DataGrid1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim s As String = "Scroll event raised, DataGrid is scrolled"
    End Sub

    Private Sub frmAdHocDeposit_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

    End Sub
End Class
