' Collects a description for a quote in a dialog. The parameterized constructor stores the
' language, connection string, temporary folder and file name, then calls InitGui to set localized
' captions through TitleEx1. The OK handler copies the text box into Description for the caller to
' read. Pressing Enter in the text box runs that handler and closes the dialog with OK, while
' Cancel closes it with Cancel.
Imports MiteTix.Utilities
Imports GMWB.mainModule
Imports MiteTix.Controls

Public Class frmSaveQuoteDB
    Public Language As MiteTix.Controls.LanguageTypes
    Friend connectionString As String
    Friend TempFolder As String
    Friend MFSName As String
    Friend Description As String
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Sub New(ByVal language As LanguageTypes, ByVal connectionString As String, ByVal TempFolder As String, ByVal MFSName As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Language = language
        Me.connectionString = connectionString
        Me.TempFolder = TempFolder
        Me.MFSName = MFSName
        ' InitGui reads Language, connectionString, TempFolder and MFSName, so it must run after
        ' they are assigned.
        InitGui()
    End Sub

    Private Sub frmSaveQuoteDB_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Public Sub InitGui()
        Dim clsCMyXCeed As New CMyXCeed
        CMyXCeed.XCeedInit()
        ' Creates mfs.tmp in TempFolder from the MFSName file beside the executable; the last line
        ' of InitGui deletes it again.
        CMyXCeed.DoDecompress(Application.StartupPath & "\" & MFSName, TempFolder & "\mfs.tmp")
        LinkMessageTables(Application.StartupPath, TempFolder)
        TitleEx1.Language = Language
        TitleEx1.ConnectionString = connectionString
        TitleEx1.formName = Me.Name
        TitleEx1.GetCaptionSet()
        TitleEx1.RefreshCaptions()
        TitleEx1.RefreshItems()
        Me.Text = TitleEx1.GetFormCaption()
        System.IO.File.Delete(TempFolder & "\mfs.tmp")
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Description stays Nothing until OK is clicked or Enter is pressed.
        Description = TextBoxString1.Text
    End Sub


    Private Sub TextBoxString1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxString1.TextChanged
    End Sub

    Private Sub TextBoxString1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxString1.KeyPress
        ' ChrW(13) is the carriage return sent by Enter; calling the OK handler first sets
        ' Description before the dialog closes.
        If e.KeyChar = Microsoft.VisualBasic.ChrW(13) Then
            btnOK_Click(sender, e)
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Description keeps its previous value on Cancel.
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


End Class
