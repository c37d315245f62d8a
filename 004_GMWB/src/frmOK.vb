' Shows a simple message dialog whose title and captions come from the packed message database.
' The five-argument constructor stores the language, connection string, temp folder and database
' file name, renames Label1, and calls InitGui at once, so the captions are ready before the form
' is shown. InitGui unpacks the database to TempFolder\mfs.tmp, links the message tables, has
' TitleEx1 load captions for this form's name, and then deletes the temp file.
Imports MiteTix.Controls

Public Class frmOK

    Public Language As MiteTix.Controls.LanguageTypes
    Friend connectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; " & _
          "Data Source=" & Application.StartupPath.ToString & "\mfs.tmp; " & _
          "Jet OLEDB:database Password=<password>;"
    Friend TempFolder As String
    Friend MFSName As String

    ''' <summary>
    ''' This path skips InitGui, so no captions are loaded.
    ''' </summary>
    Public Sub New()

        InitializeComponent()

    End Sub

    Public Sub New(ByVal language As MiteTix.Controls.LanguageTypes, _
                   ByVal connectionString As String, _
                   ByVal TempFolder As String, _
                   ByVal MFSName As String, _
                    ByVal labelName As String)

        InitializeComponent()

        Me.Language = language
        Me.connectionString = connectionString
        Me.TempFolder = TempFolder
        Me.MFSName = MFSName
        ' The rename happens before InitGui, so Label1 already has its new name when TitleEx1
        ' refreshes its items.
        Me.Label1.Name = labelName
        InitGui()


    End Sub

    ''' <summary>
    ''' All setup happens in the constructor, so Load has nothing left to do.
    ''' </summary>
    Private Sub frmYesNo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Public Sub InitGui()

        Dim comp As New MiteTix.Utilities.CMyXCeed
        comp.XCeedInit()
        'decompress the file to a temp folder
        comp.DoDecompress(Application.StartupPath & "\" & MFSName, _
                      TempFolder & "\mfs.tmp")

        'Link message tables for use in other application dlls
        LinkMessageTables(Application.StartupPath, TempFolder)

        TitleEx1.Language = Language
        TitleEx1.ConnectionString = connectionString
        TitleEx1.formName = Me.Name
        TitleEx1.GetCaptionSet()
        TitleEx1.RefreshCaptions()
        TitleEx1.RefreshItems()
        ' The window title comes from the caption set, not from the designer text.
        Me.Text = TitleEx1.GetFormCaption()

        'get rid of temp file
        System.IO.File.Delete(TempFolder & "\mfs.tmp")
    End Sub

End Class
