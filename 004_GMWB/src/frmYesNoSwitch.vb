' Unpacks a compressed database into the temp folder when the form loads, links message tables,
' and has TitleEx1 load captions for the chosen language before the unpacked file is deleted
' again. The parameterized constructor supplies the language, connection string and file locations
' that InitGui relies on.
#Region " imports "
Imports System.Drawing
Imports System.IO
Imports MiteTix.Utilities
Imports MiteTix.Controls
#End Region 'end imports

Public Class frmYesNoSwitch

#Region " Windows Controls Code "

    ''' <summary>
    ''' Leaves TempFolder and MFSName unset, though InitGui builds its file paths from both.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call
    End Sub

#End Region

#Region " Global Variable "
    Public Language As LanguageTypes
    Friend connectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Application.StartupPath.ToString _
    & "\mfs.tmp; Jet OLEDB:database Password=DB_PASSWORD_PLACEHOLDER;"
   
    Friend TempFolder As String
    Friend MFSName As String
#End Region

    Public Sub New(ByVal language As LanguageTypes, ByVal connectionString As String, ByVal TempFolder As String, ByVal MFSName As String)
        MyBase.New()
        InitializeComponent()
        Me.Language = language
        Me.connectionString = connectionString
        Me.TempFolder = TempFolder
        Me.MFSName = MFSName
    End Sub


#Region " Form Load "
    Private Sub frmYesNo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitGui()
    End Sub
    Public Sub InitGui()
        Dim myXCeed As New CMyXCeed

        CMyXCeed.XCeedInit()
        ' The unpacked copy exists only until the delete at the end of InitGui, so TitleEx1 must
        ' read all its captions before then.
        CMyXCeed.DoDecompress(Application.StartupPath & "\" & MFSName, TempFolder & "\mfs.tmp")

        '-- Linking Message Tables
        LinkMessageTables(Application.StartupPath, TempFolder)

        '-- set properties of TitleEx
        TitleEx1.Language = Language
        TitleEx1.ConnectionString = connectionString
        TitleEx1.formName = Me.Name
        TitleEx1.GetCaptionSet()
        TitleEx1.RefreshCaptions()
        TitleEx1.RefreshItems()

        Me.Text = TitleEx1.GetFormCaption()

        System.IO.File.Delete(TempFolder & "\mfs.tmp")
    End Sub
#End Region

End Class
