' Shows a two-option dialog and exposes the selection as two complementary Boolean flags for the
' caller to read. The parameterized constructor unpacks a compressed data file into a temporary
' folder, has TitleEx1 load translated captions and the form title through the connection string,
' and then deletes the unpacked file.
Option Explicit On 

Imports MiteTix.Controls

Public Class frmIncomeStartDate
    Inherits System.Windows.Forms.Form

    Public Language As LanguageTypes
    ''' <summary>
    ''' Default value that points at mfs.tmp in the startup folder; the parameterized constructor
    ''' replaces it.
    ''' </summary>
    Friend connectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + Application.StartupPath.ToString() + "\mfs.tmp; Jet OLEDB:database Password=YOUR_DB_PASSWORD;"
    Friend TempFolder, MFSName As String
    ''' <summary>
    ''' Both are False until a handler runs, and after that they are always set as a pair with
    ''' exactly one True.
    ''' </summary>
    Public Choice1, Choice2 As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Only this constructor calls InitGui, so it must assign the four fields first.
    ''' </summary>
    Public Sub New(ByVal language As LanguageTypes, ByVal connectionString As String, ByVal TempFolder As String, ByVal MFSName As String)

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.Language = language
        Me.connectionString = connectionString
        Me.TempFolder = TempFolder
        Me.MFSName = MFSName
        Call InitGui()
        
    End Sub
    Public Sub InitGui()
        Dim oDec As New MiteTix.Utilities.CMyXCeed
        MiteTix.Utilities.CMyXCeed.XCeedInit()
        ' The unpacked mfs.tmp has to exist while TitleEx1 reads captions below.
        MiteTix.Utilities.CMyXCeed.DoDecompress(Application.StartupPath & "\" & MFSName, TempFolder & "\mfs.tmp")
        'TRASLATION CODE
        TitleEx1.Language = Language
        TitleEx1.ConnectionString = connectionString
        TitleEx1.formName = Me.Name
        TitleEx1.GetCaptionSet()
        TitleEx1.RefreshCaptions()
        TitleEx1.RefreshItems()
        'Set form title
        Me.Text = TitleEx1.GetFormCaption()
        ' Removes the unpacked copy once the captions and title have been read.
        System.IO.File.Delete(TempFolder & "\mfs.tmp")
    End Sub

    Private Sub frmIncomeStartDate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Recomputes the pair from rdoChoice1 alone, so if rdoChoice1 is checked, Choice1 is True and
    ''' Choice2 is False, even when no CheckedChanged event has fired.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If rdoChoice1.Checked = True Then
            Choice1 = True
            Choice2 = False
        Else
            Choice1 = False
            Choice2 = True
        End If
    End Sub

    Private Sub rdoChoice1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoChoice1.CheckedChanged
        If rdoChoice1.Checked = True Then
            Choice1 = True
            Choice2 = False
        Else
            Choice1 = False
            Choice2 = True
        End If
    End Sub

    ''' <summary>
    ''' Writes the same pair as the rdoChoice1 handler, so whichever handler fires last decides the
    ''' values.
    ''' </summary>
    Private Sub rdoChoice2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoChoice2.CheckedChanged
        If rdoChoice2.Checked = True Then
            Choice1 = False
            Choice2 = True
        Else
            Choice1 = True
            Choice2 = False
        End If
    End Sub
End Class
