''' <summary>
''' Lets the user choose a marginal tax rate by province from a fixed table in a list view, and
''' stores the chosen rate, as a percentage, in the public MTR field for the caller to read after
''' the dialog closes. On load, InitGui unpacks the message database to a temp file so TitleEx1 can
''' read this form's captions, then deletes that file. FillListView then adds thirteen rows, and the
''' first row is preselected so MTR starts at that row's rate (39 for AB). A click updates MTR, a
''' double click updates it and closes the form, and Cancel sets MTR to -99.
''' </summary>
Public Class frmMTR

    Public Language As MiteTix.Controls.LanguageTypes
    ''' <summary>
    ''' Starts at 0, but Load overwrites it with the first row's rate.
    ''' </summary>
    Public MTR As Double = 0

    ''' <summary>
    ''' Used only when the parameterless constructor runs; the four-argument constructor replaces
    ''' it.
    ''' </summary>
    Friend connectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; " & _
          "Data Source=" & Application.StartupPath.ToString & "\mfs.tmp; " & _
          "Jet OLEDB:database Password=<password>;"
    Friend TempFolder As String
    Friend MFSName As String

    Public Sub New()

        InitializeComponent()

    End Sub

    ''' <summary>
    ''' All four values must be set here because Load reads them in InitGui before the form is
    ''' shown.
    ''' </summary>
    Public Sub New(ByVal language As mitetix.controls.languagetypes, _
                   ByVal connectionString As String, _
                   ByVal TempFolder As String, _
                   ByVal MFSName As String)

        InitializeComponent()

        Me.Language = language
        Me.connectionString = connectionString
        Me.TempFolder = TempFolder
        Me.MFSName = MFSName

    End Sub

    Private Sub frmMTR_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        InitGui()

        FillListView()

        ' FillListView must run first, or Items(0) does not exist and this line throws.
        lvMTR.Items(0).Selected = True

        ' Column 1 holds the rate written by Double.ToString, so converting it back with the same
        ' culture returns the same number.
        MTR = Convert.ToDouble(lvMTR.SelectedItems(0).SubItems.Item(1).Text.ToString)

    End Sub
    Public Sub InitGui()
        Dim comp As New MiteTix.Utilities.CMyXCeed
        comp.XCeedInit()
        'decompress the file to a temp folder
        comp.DoDecompress(Application.StartupPath & "\" & MFSName, _
                  TempFolder & "\mfs.tmp")

        'Link message tables for use in other application dlls
        LinkMessageTables(Application.StartupPath, TempFolder)

        ' TitleEx1 is configured and reads its captions while the temp database still exists,
        ' because the file is deleted right after this block.
        TitleEx1.Language = Language
        TitleEx1.ConnectionString = connectionString
        TitleEx1.formName = Me.Name
        TitleEx1.GetCaptionSet()
        TitleEx1.RefreshCaptions()
        TitleEx1.RefreshItems()
        Me.Text = TitleEx1.GetFormCaption()

        'get rid of temp file
        System.IO.File.Delete(TempFolder & "\mfs.tmp")

        ' Column 0 gets "Province" in both branches; only the rate header changes with the
        ' language.
        If Language = MiteTix.Controls.LanguageTypes.English Then
            lvMTR.Columns.Item(0).Text = "Province"
            lvMTR.Columns.Item(1).Text = "Marginal tax rate"
        Else
            lvMTR.Columns.Item(0).Text = "Province"
            lvMTR.Columns.Item(1).Text = "Taux marg. d'impôt"


        End If

    End Sub
    Public Sub FillListView()
        lvMTR.View = View.Details
        lvMTR.GridLines = True
        FillItem("AB", 39#)
        FillItem("BC", 43.7)
        FillItem("MB", 46.4)
        FillItem("NB", 46.95)
        FillItem("NL", 47.04)
        FillItem("NS", 48.25)
        FillItem("NU", 40.5)
        FillItem("NT", 43.05)
        FillItem("ON", 46.41)
        FillItem("PE", 47.37)
        FillItem("QC", 48.22)
        FillItem("SK", 44.0)
        FillItem("YT", 42.4)
    End Sub
    ''' <summary>
    ''' Adds one row, with the province code as the item text and the rate as sub-item 1. For
    ''' example, 39# is shown as "39".
    ''' </summary>
    Public Sub FillItem(ByVal sProvince As String, ByVal dMTR As Double)
        Dim lvItem As New ListViewItem(sProvince)
        lvItem.SubItems.Add(dMTR.ToString)
        lvMTR.Items.AddRange(New ListViewItem() {lvItem})
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click


    End Sub

    Private Sub lvMTR_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvMTR.SelectedIndexChanged
        'Not needed as we use double click
    End Sub

    Private Sub lvMTR_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvMTR.DoubleClick

        ' This assumes a row is selected, which a double click on a row guarantees.
        MTR = Convert.ToDouble(lvMTR.SelectedItems(0).SubItems.Item(1).Text.ToString)
        Me.Close()

    End Sub

    Private Sub lvMTR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvMTR.Click
        ' A click on empty space can leave nothing selected, so MTR keeps its previous value.
        If lvMTR.SelectedItems.Count > 0 Then
            MTR = Convert.ToDouble(lvMTR.SelectedItems(0).SubItems.Item(1).Text.ToString)
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' This only marks the cancel; closing the form is left to the button's own settings.
        MTR = -99
    End Sub
End Class
