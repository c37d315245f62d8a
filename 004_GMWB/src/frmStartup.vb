Imports OpenCase
Imports Udts
Imports miteTix.Utilities
Imports System.IO

Public Class frmStartup

    Inherits System.Windows.Forms.Form

    Public Language As miteTix.Controls.LanguageTypes = 0
    Friend connectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & _
            Application.StartupPath.ToString & "\mfs.tmp" & _
            "; Jet OLEDB:database Password=YOUR_DB_PASSWORD;"
    Friend TempFolder As String
    Friend MFSName As String
    Friend Version As String
    Friend VersionCP As String
    Friend BuildNumber As String
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub
    Public Sub New(ByVal language As miteTix.Controls.LanguageTypes, ByVal connectionString As String, ByVal TempFolder As String, ByVal MFSName As String, ByVal version As String, ByVal versionCP As String, ByVal buildNo As String)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.Language = language
        Me.connectionString = connectionString
        Me.TempFolder = TempFolder
        Me.MFSName = MFSName
        Me.Version = version
        Me.VersionCP = versionCP
        Me.BuildNumber = buildNo
        ' Only this constructor loads captions, so the parameterless one keeps the designer texts.
        SetCaptions()

    End Sub
    Private Sub SetCaptions()
        'Decompress the mfs file
        Dim InstObj As New CMyXCeed
        Dim buildNumberString As String
        Dim buildNo As Integer
        CMyXCeed.XCeedInit()
        CMyXCeed.DoDecompress(Application.StartupPath & "\" & MFSName, TempFolder & "\mfs.tmp")
        'reads the caption tables from the mfs.tmp to the program database
        LinkMessageTables(Application.StartupPath, TempFolder)

        TitleEx1.Language = Language
        TitleEx1.ConnectionString = connectionString
        TitleEx1.formName = "frmAbout"
        TitleEx1.GetCaptionSet()
        TitleEx1.RefreshCaptions()
        TitleEx1.RefreshItems()
        Me.Text = TitleEx1.GetFormCaption()

        ' The temporary file is removed only after TitleEx1 has read the caption set from it.
        File.Delete(TempFolder & "\mfs.tmp")  'deletes the temporary file
        Dim LogoFileName As String
        Dim logoFileNameFR As String

        ' Any language other than 0 uses the French logo setting.
        If Language = 0 Then
            LogoFileName = mainModule.ConfigSetting.GetConfigValue("Logofile")
            'load the image if exists
            ShowMyImage(LogoFileName, Logo)

        Else
            logoFileNameFR = mainModule.ConfigSetting.GetConfigValue("Logofilefr")
            'load the image if exists
            ShowMyImage(logoFileNameFR, Logo)
        End If
        ' This must run after RefreshCaptions, because line1 and line7 only hold their loaded
        ' captions from then on. line7 sits on top of line1, and its caption is merged into line1
        ' here.
        Me.line1.Text = line1.Text & " " & Version & " " & line7.Text & " " & VersionCP

        ' Val reads only the leading number, so empty or non-numeric text gives 0. A fraction is
        ' rounded by CInt, and a value beyond the Integer range throws. The "0000" format pads to
        ' four digits, so "37" shows as "0037", while "12345" stays as it is.
        buildNo = CInt(Val(BuildNumber))
        buildNumberString = buildNo.ToString("0000")
        Me.line2.Text &= " " & buildNumberString

    End Sub
    Private Sub ShowMyImage(ByVal fileToDisplay As String, ByVal pictureBox1 As PictureBox)

        'Checks the existence of the file in the application startup path
        If System.IO.File.Exists(Application.StartupPath & "\" & fileToDisplay) Then

            ' Loads an image from the startup path
            Dim bitMap As Bitmap = _
            New Bitmap(Application.StartupPath & "\" & fileToDisplay)

            'Load the image into the pictureBox1
            pictureBox1.Image = bitMap

        Else
            ' If the file is missing, the picture is cleared.
            pictureBox1.Image = Nothing
        End If
    End Sub
End Class
