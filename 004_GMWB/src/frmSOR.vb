' Shows a form that reads a table of rates from a data file and lays it out in a 10 by 10 grid.
' The constructor stores the age, class, file name and folder settings and writes the descriptive
' text into labels. On Load, SetCaptions runs before Init. SetCaptions extracts a compressed
' caption database to a temporary file, loads the form's captions from it and then deletes it.
' Init fills the Rates array through the shared ReadCSDFile, which hands the file to an external
' calculation engine, and then builds the grid from that array.
Imports MiteTix.Controls

Public Class frmSOR
    Private Language As LanguageTypes = LanguageTypes.English
    Private connectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Application.StartupPath.ToString & "\mfs.tmp; Jet OLEDB:database Password=<password>;"
    Private TempFolder, MFSName As String
    Private iAge, iClass As Integer
    Private CSDFileName As String
    Private SORName, SORDescription As String
    Private SORYear As Integer
    Private SORAvgRate As Double
    Private SourceName As String
    Private Rates() As Double
    'for SA
    Public Sub New(ByVal lang As LanguageTypes, ByVal connectionString As String, ByVal TempFolder As String, ByVal MFSName As String, ByVal csdFile As String, ByVal SORName As String, ByVal SORDescription As String, ByVal SORYear As Integer, ByVal SourceName As String, ByVal age As Integer, ByVal classIndex As Integer)
        InitializeComponent()

        Me.Language = lang
        Me.connectionString = connectionString
        Me.TempFolder = TempFolder
        Me.MFSName = MFSName
        CSDFileName = csdFile
        ' The name, description, year and source are written straight to labels rather than to the
        ' same-named fields; Init later reads the year back from lblSORYear.
        lblSORName.Text = SORName
        lblSORDescription.Text = SORDescription
        lblSORYear.Text = CStr(SORYear)
        lblSourceName.Text = SourceName
        iAge = age
        iClass = classIndex
    End Sub
    'sub frmSOR_Load
    Private Sub frmSOR_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetCaptions()
        Init()
    End Sub
    'sub SetCaptions
    Private Sub SetCaptions()
        Dim xcMFS As New MiteTix.Utilities.CMyXCeed
        MiteTix.Utilities.CMyXCeed.XCeedInit()
        MiteTix.Utilities.CMyXCeed.DoDecompress(Application.StartupPath & "\" & MFSName, TempFolder & "\mfs.tmp")
        LinkMessageTables(Application.StartupPath, TempFolder)
        TitleEx1.Language = Language
        TitleEx1.ConnectionString = connectionString
        TitleEx1.formName = Me.Name
        TitleEx1.GetCaptionSet()
        TitleEx1.RefreshCaptions()
        TitleEx1.RefreshItems()
        Me.Text = TitleEx1.GetFormCaption()
        ' The extracted file is only needed while the captions above are read, so it is removed
        ' once they are loaded.
        System.IO.File.Delete(TempFolder & "\mfs.tmp")
    End Sub
    Public Sub Init()
        lblSORName.Left = lblSOR.Left + lblSOR.Width
        'read csd file 
        Rates = New Double(110) {}
        ' Rates holds 111 entries, indices 0 to 110, and its full length is passed so the engine
        ' knows how many it may fill; index 1 is shown as the average rate and indices 2 to 101
        ' feed the grid.
        ReadCSDFile(iAge, iClass, CSDFileName, Rates, Rates.Length)

        lblSORAvgRate.Text = Rates(1).ToString("0.00")
        ' The label's current text is used as a format template, with the year label's text
        ' substituted for {0}.
        lblAvgRateDesc.Text = String.Format(lblAvgRateDesc.Text, lblSORYear.Text)

        'add column headers
        dgvSOR.Columns.Add("Year", "Year")
        If Language = LanguageTypes.French Then
            dgvSOR.Columns(0).HeaderText = "Année"
            'for AvgRate label
            lblSORAvgRate.Left += 130
        End If
        dgvSOR.Columns(0).Width = 55
        dgvSOR.Columns(0).DefaultCellStyle.Font = New Font(dgvSOR.Font, FontStyle.Bold)
        dgvSOR.ColumnHeadersDefaultCellStyle.BackColor = Color.White
        dgvSOR.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
        dgvSOR.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvSOR.RowHeadersVisible = False
        ' Columns 1 to 10 carry headers 1 to 10 and show their values with two decimals.
        For i As Integer = 1 To 10
            dgvSOR.Columns.Add("year" & i.ToString, i.ToString)
            dgvSOR.Columns(i).Width = 69
            dgvSOR.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgvSOR.Columns(i).DefaultCellStyle.Format = "n2"
            dgvSOR.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        'add rows
        For i As Integer = 0 To 9
            dgvSOR.Rows.Add()
            ' The first column labels each row with its starting value in steps of 10, from 0+ up
            ' to 90+.
            dgvSOR.Rows(i).Cells(0).Value = (i * 10).ToString & "+"
            dgvSOR.Rows(i).Cells(0).Style.Font = New Font(dgvSOR.Font, FontStyle.Bold)
            For j As Integer = 1 To 10
                ' Row i, column j reads Rates(i*10+j+1), so row 0 column 1 is Rates(2) and row 9
                ' column 10 is Rates(101). A value of 100 or more is overwritten in the array by
                ' 100 minus itself, so 105 becomes -5.
                If Rates((i * 10) + j + 1) >= 100 Then
                    Rates((i * 10) + j + 1) = 100 - Rates((i * 10) + j + 1)
                End If
                dgvSOR.Rows(i).Cells(j).Value = Rates((i * 10) + j + 1)
            Next
        Next
        dgvSOR.ClearSelection()
    End Sub
    'function ReadCSDFile
    Public Shared Function ReadCSDFile(ByVal age As Integer, ByVal iClass As Integer, ByVal sFileName As String, _
                                        ByRef Rates() As Double, ByVal iLength As Integer) As Integer
        'read csd file through the calc engine
        'age: current age, iClass: male or female, is same for both CSO and CIA Files.
        'sFileName is name of csd file.
        'iLength is size of array Rates(). Rates = new Double(iLength-1){}
        Try
            ' The engine is created late-bound from its registered ProgID, so SAReadRate is
            ' resolved at run time; it fills Rates in place and its integer result is returned
            ' as-is.
            Dim calc As Object = CreateObject("Mitetix.CalculationEngine.38")
            Dim rc As Integer = calc.SAReadRate(age, 1, iClass, 0, Application.StartupPath & "\Data\" & sFileName, "<password>", Rates, iLength)
            calc = Nothing
            Return rc
        Catch ex As Exception
            ' On any exception the message is shown and the function ends without a Return, so it
            ' yields 0.
            MessageBox.Show(ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
