' An About dialog that fills its captions from a temporary caption database, shows a logo for the
' chosen language, and appends version and build numbers. On Load, SetCaptions decompresses the
' MFSName archive to mfs.tmp in TempFolder and links message tables. It then has TitleEx1 load
' captions through connectionString and deletes the temporary file. The parameterized constructor
' sets every field that SetCaptions reads, so it must run before Load fires.
Option Strict Off
Imports Config
Imports Microsoft.VisualBasic.CompilerServices
Imports System.Windows.Forms
Imports Microsoft.Win32.Registry
Imports MiteTix.Utilities
Imports MiteTix.Controls

Public Class frmAbout
    Inherits Form

    Public Language As LanguageTypes = LanguageTypes.English
    Friend connectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Application.StartupPath.ToString & "\mfs.tmp; Jet OLEDB:database Password=DB_PASSWORD_PLACEHOLDER;"
    Friend TempFolder As String
    Friend MFSName As String
    Friend Version, VersionCP, BuildNumber As String


    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Only stores values here; they are read later, when the Load event runs SetCaptions.
    ''' </summary>
    Public Sub New(ByVal language As LanguageTypes, ByVal connectionString As String, ByVal TempFolder As String, ByVal MFSName As String, ByVal version As String, ByVal versionCP As String, ByVal buildNo As String)
        MyBase.New()
        InitializeComponent()
        Me.Language = language
        Me.connectionString = connectionString
        Me.TempFolder = TempFolder
        Me.MFSName = MFSName
        Me.Version = version
        Me.VersionCP = versionCP
        Me.BuildNumber = buildNo
    End Sub

    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetCaptions()
    End Sub

    Private Sub SetCaptions()
        Dim xcd As New MiteTix.Utilities.CMyXCeed
        Dim BuildNumberInteger As Integer
        Dim FourDigitBuildNumber As String
        xcd.XCeedInit()
        ' The archive must be expanded before any TitleEx1 call below, because those calls read
        ' captions from it.
        xcd.DoDecompress(Application.StartupPath & "\" & MFSName, TempFolder & "\mfs.tmp")
        LinkMessageTables(Application.StartupPath, TempFolder)
        TitleEx1.Language = Language
        TitleEx1.ConnectionString = connectionString
        TitleEx1.formName = Name
        TitleEx1.GetCaptionSet()
        TitleEx1.RefreshCaptions()
        TitleEx1.RefreshItems()
        Text = TitleEx1.GetFormCaption
        ' Removed only after TitleEx1 has finished reading captions and items.
        System.IO.File.Delete(TempFolder & "\mfs.tmp")

        ' Any language other than English falls through to the Logofilefr setting.
        If Language = LanguageTypes.English Then
            Dim EnglishImageName As String = ConfigSetting.GetConfigValue("Logofile")
            ShowMyImage(EnglishImageName, Logo)
        Else
            Dim FrenchImageName As String = ConfigSetting.GetConfigValue("Logofilefr")
            ShowMyImage(FrenchImageName, Logo)
        End If

        With line1
            ' line7's localized caption sits between Version and VersionCP.
            .Text &= " " & Version & " " & line7.Text & " " & VersionCP
        End With
        ' Val reads only leading digits, so "37b" gives 37 and non-numeric text gives 0; "0000"
        ' then pads 37 to "0037", while 12345 stays "12345".
        BuildNumberInteger = CInt(Val(BuildNumber))
        FourDigitBuildNumber = BuildNumberInteger.ToString("0000")
        With line2
            .Text &= " " & FourDigitBuildNumber
        End With
    End Sub

    ''' <summary>
    ''' The file name is resolved against the startup folder, and a missing file clears the picture.
    ''' </summary>
    Private Sub ShowMyImage(ByVal fileToDisplay As String, ByVal pictureBox1 As PictureBox)
        ' Display the image in a PictureBox control (PictureBox1).
        ' Check to see if the file exists before attempting to display it.
        If System.IO.File.Exists(Application.StartupPath & "\" & fileToDisplay) Then
            Dim image As New Bitmap(Application.StartupPath & "\" & fileToDisplay)
            ' Set the PictureBox.Image property to this image. 
            pictureBox1.Image = image
        Else
            pictureBox1.Image = Nothing
        End If

    End Sub
End Class
