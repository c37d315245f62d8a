' Lets the user edit one numeric value per year in a grid, with an optional month picker for a
' lump-sum payout. The caller sets dt, VisibleStartYear and the lump-sum fields before the form
' loads. Load first fetches captions from a temporarily unpacked file, then Init binds the grid.
' Years from VisibleStartYear on are shown sorted and editable. Earlier years are zeroed and
' accepted as the baseline. Edits clamp negatives to zero, OK commits changes and Cancel rolls
' back to the last commit.
Imports System.ComponentModel
Imports MiteTix
Imports MiteTix.Utilities
Imports MiteTix.Controls

Partial Public Class frmAdHocPayout

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub


#Region " code goes below here..."

    ''' <summary>
    ''' Chooses English or French header texts in Init; any value other than English gets the French
    ''' text.
    ''' </summary>
    Friend Language As LanguageTypes = LanguageTypes.English
    ''' <summary>
    ''' Default that points at mfs.tmp in the startup folder; the parameterised constructor replaces
    ''' it.
    ''' </summary>
    Friend connectionString As String = _
                "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Application.StartupPath.ToString & "\mfs.tmp; " & _
                 "Jet OLEDB:database Password=<db-password>;"
    Friend TempFolder As String
    Friend MFSName As String
    Friend IllustrationDate As Date

    Friend ds As DataSet = New DataSet()
    ''' <summary>
    ''' Must be set before Load because Init dereferences it. Column 0 holds the year, and the
    ''' second grid column binds to a column named Value1.
    ''' </summary>
    Friend dt As DataTable
    Private da As OleDb.OleDbDataAdapter
    Private sqlString As String
    Friend dv As DataView = New DataView()
    Friend dv2 As DataView = New DataView()
    ''' <summary>
    ''' One-based month. For example, 3 selects combo index 2. Zero or less falls back to the
    ''' illustration date's month.
    ''' </summary>
    Friend LumpSumPayoutMonth As Integer
    Friend ShowLumpSumPayoutMonth As Boolean

    ''' <summary>
    ''' -1 means no editable cell has been entered yet, so Repeat Down does nothing until
    ''' CurrentCellEntered records one.
    ''' </summary>
    Private iCol As Integer = -1
    Private iRow As Integer = 1
    Private isEdited As Boolean = False
    ''' <summary>
    ''' Dividing year: for 2010, dv shows years &gt;= 2010, and rows below 2010 are hidden and
    ''' zeroed.
    ''' </summary>
    Friend VisibleStartYear As Integer

    Public Sub New(ByVal language As MiteTix.Controls.LanguageTypes, _
                          ByVal connectionString As String, _
                          ByVal TempFolder As String, _
                          ByVal MFSName As String, _
                          ByVal IllustrationDate As Date)

        MyBase.New()

        InitializeComponent()

        Me.Language = language
        Me.connectionString = connectionString
        Me.TempFolder = TempFolder
        Me.MFSName = MFSName
        Me.LumpSumPayoutMonth = LumpSumPayoutMonth
        Me.IllustrationDate = IllustrationDate

    End Sub

    ''' <summary>
    ''' Captions must load before Init builds the grid columns.
    ''' </summary>
    Private Sub frmAdHocPayout_Load( _
                    ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
                Handles MyBase.Load

        SetCaptions()
        Init()

    End Sub

#Region " sub routines for loading form "

    ''' <summary>
    ''' Unpacks the MFSName file into TempFolder\mfs.tmp so the title control can read its captions
    ''' through the connection string, then deletes the unpacked file once every caption is fetched.
    ''' </summary>
    Private Sub SetCaptions()

        Dim myXCeed As New CMyXCeed
        CMyXCeed.XCeedInit()
        CMyXCeed.DoDecompress(Application.StartupPath + "\" + Me.MFSName, Me.TempFolder + "\mfs.tmp")

        TitleEx1.Language = Me.Language
        TitleEx1.ConnectionString = Me.connectionString
        TitleEx1.formName = Me.Name
        TitleEx1.GetCaptionSet()
        TitleEx1.RefreshCaptions()
        TitleEx1.RefreshItems()
        Me.Text = TitleEx1.GetFormCaption()

        System.IO.File.Delete(TempFolder + "\mfs.tmp")

    End Sub

    Public Sub Init()

        ' The year column is made display-only through the SetEnableValues handler attached below.
        Dim MiteTixDataGridColumnStyle0 As New MiteTix.MiteTixDataGridColumnStyle(0)
        With MiteTixDataGridColumnStyle0
            .MappingName = Me.dt.Columns(0).ColumnName
            If Me.Language = MiteTix.Controls.LanguageTypes.English Then
                .HeaderText = "Year"
            Else
                .HeaderText = "Année"
            End If
        End With

        Dim txtCol2 As New DataGridTextBoxColumn()
        txtCol2.MappingName = "Value1"
        If Me.Language = MiteTix.Controls.LanguageTypes.English Then
            txtCol2.HeaderText = "Value"
        Else
            txtCol2.HeaderText = "Valeur"
        End If

        cmbMonth.Visible = Me.ShowLumpSumPayoutMonth
        If Me.LumpSumPayoutMonth > 0 Then
            cmbMonth.SelectedIndex = Me.LumpSumPayoutMonth - 1
        Else
            cmbMonth.SelectedIndex = Me.IllustrationDate.Month - 1
        End If

        AddHandler MiteTixDataGridColumnStyle0.DataGridDisableCell, New DataGridDisableCellHandler(AddressOf SetEnableValues)

        DataGrid1.TableStyles(0).GridColumnStyles.Add(MiteTixDataGridColumnStyle0)
        DataGrid1.TableStyles(0).GridColumnStyles.Add(txtCol2)

        ' Grid view: ascending years from VisibleStartYear on, with values editable but no rows
        ' added or deleted.
        dv = New DataView(dt)
        dv.Sort = dt.Columns(0).ColumnName + " ASC"
        dv.RowFilter = dt.Columns(0).ColumnName + " >= " + VisibleStartYear.ToString()
        dv.AllowDelete = False
        dv.AllowEdit = True
        dv.AllowNew = False

        ' Hidden years are forced to zero. For example, with VisibleStartYear 2010, a 2008 row
        ' holding 500 becomes 0.
        dv2 = New DataView(dt)
        dv2.Sort = dt.Columns(0).ColumnName + " ASC"
        dv2.RowFilter = dt.Columns(0).ColumnName + " < " + VisibleStartYear.ToString()
        Dim rowCount As Integer
        For rowCount = 0 To dv2.Count - 1
            dv2(rowCount).Item(1) = 0
        Next rowCount

        AddHandler dv.ListChanged, AddressOf dv_ListChanged
        AddHandler DataGrid1.CurrentCellChanged, AddressOf CurrentCellEntered

        DataGrid1.DataSource = dv
        DataGrid1.DataMember = ""

        ' Makes the zeroing part of the baseline, so Cancel's RejectChanges cannot bring back
        ' hidden-year values.
        dt.AcceptChanges()

    End Sub

    Public Sub makedvOld()

        dv = New DataView(dt)
        dv.Sort = dt.Columns(0).ColumnName + " ASC"
        dv.RowFilter = dt.Columns(0).ColumnName + " >= " + VisibleStartYear.ToString()
        dv.AllowDelete = False
        dv.AllowEdit = True
        dv.AllowNew = False

        dv2 = New DataView(dt)
        dv2.Sort = dt.Columns(0).ColumnName + " ASC"
        dv2.RowFilter = dt.Columns(0).ColumnName + " < " + VisibleStartYear.ToString()
        Dim rowCount As Integer
        For rowCount = 0 To dv2.Count - 1
            dv2(rowCount).Item(1) = 0
        Next rowCount
        dt.AcceptChanges()

    End Sub

    ''' <summary>
    ''' Rebuilds dt in year order by copying it, selecting the sorted rows, clearing dt and
    ''' re-adding rows. Only columns 0 and 1 are copied, and any exception is only written to debug
    ''' output.
    ''' </summary>
    Public Sub makedv()

        Try
            Dim dt1 As DataTable = dt.Copy
            Dim filterexp As String = ""
            Dim sortexp As String = dt.Columns(0).ColumnName + " ASC"
            Dim dr() As DataRow = dt1.Select(filterexp, sortexp)

            dt.Clear()
            Dim i As Integer
            For i = 0 To dr.GetUpperBound(0)
                Dim newRow As DataRow
                newRow = dt.NewRow
                newRow(0) = dr(i)(0)
                newRow(1) = dr(i)(1)
                dt.Rows.Add(newRow)
            Next
            dt.AcceptChanges()
        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Keeps the year column's text visible while refusing edits to it.
    ''' </summary>
    Public Sub SetEnableValues(ByVal sender As Object, ByVal e As DataGridDisableCellEventArgs)
        e.EnableValue = False
        e.ShowContent = True
    End Sub

#Region " clicks "

    ''' <summary>
    ''' Copies the value in the remembered cell to every later row in the view's sorted order. For
    ''' example, with iRow 2 holding 100, rows 2 to the end become 100. iCol &gt; 0 excludes both
    ''' the year column and the unset -1.
    ''' </summary>
    Private Sub RepeateDownDV()
        If iCol > 0 Then
            If Not DataGrid1.TableStyles(0).GridColumnStyles(iCol).ReadOnly Then
                Dim i As Integer
                For i = iRow To dv.Count - 1
                    dv(i)(iCol) = dv(iRow)(iCol)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clamps every visible value below zero to 0.
    ''' </summary>
    Private Sub ClearNegative()
        Dim i As Integer
        For i = 0 To dv.Count - 1
            If dv(i)(1) < 0 Then
                dv(i)(1) = 0
            End If
        Next
    End Sub

#End Region

#Region " events "

    ''' <summary>
    ''' Only value edits trigger clamping; rows added or removed from the view are ignored.
    ''' </summary>
    Private Sub dv_ListChanged(ByVal sender As Object, ByVal e As ListChangedEventArgs)
        If e.ListChangedType = ListChangedType.ItemChanged Then
            isEdited = True
            ClearNegative()
        End If
    End Sub

    Protected Sub CurrentCellEntered(ByVal sender As Object, ByVal e As EventArgs)
        ' Only editable columns are remembered, so Repeat Down never targets the year column.
        If Not DataGrid1.TableStyles(0).GridColumnStyles(DataGrid1.CurrentCell.ColumnNumber).ReadOnly Then
            iCol = DataGrid1.CurrentCell.ColumnNumber
            iRow = DataGrid1.CurrentCell.RowNumber
        End If
    End Sub

    ''' <summary>
    ''' Lets through digits, the decimal point and backspace only, so the minus sign is blocked at
    ''' the keyboard.
    ''' </summary>
    Private Sub DataGrid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DataGrid1.KeyPress
        Select Case e.KeyChar
            Case "0"c To "9"c
                ' allow all numbers
            Case "."c
                'allow the decimal point
            Case ControlChars.Back
                'allow backspace
            Case Else
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Commits all edits, so a later Cancel can no longer undo them, and writes each year-value
    ''' pair to debug output.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        dt.AcceptChanges()
        Dim rowCount As Integer
        For rowCount = 0 To dt.Rows.Count - 1
            Debug.WriteLine(dt.Rows(rowCount).Item(0) & "-" & dt.Rows(rowCount).Item(1))
        Next rowCount
    End Sub

    ''' <summary>
    ''' Rolls back to the last AcceptChanges from Init, makedv or OK.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        dt.RejectChanges()
    End Sub

    ''' <summary>
    ''' The local view has no filter, so hidden years are zeroed as well as visible ones.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Dim dv2 As DataView = New DataView(dt)
        dv2.Sort = dt.Columns(0).ColumnName + " ASC"
        Dim rowCount As Integer
        For rowCount = 0 To dv2.Count - 1
            dv2(rowCount).Item(1) = 0
        Next rowCount
    End Sub

    Private Sub btnRepeatDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRepeatDown.Click
        RepeateDownDV()
    End Sub

#End Region

#End Region

End Class
