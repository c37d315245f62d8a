' The About dialog fills in its translated captions, logo and version text when it loads. The full
' constructor stores the language, connection string, temp folder, archive name, version and build
' number that the Load handler then reads. The handler unpacks the archive named by MFSName into
' mfs.tmp in the temp folder, and the title control reads its captions through the connection
' string. The temp file is then deleted.
Option Explicit On 

Imports MiteTix.Utilities
Imports MiteTix.Controls
Public Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetCaptions()

    End Sub

    Public Sub New()
        MyBase.new()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' The parameterless constructor leaves these fields at their defaults, so the version and
    ''' build text stay unset.
    ''' </summary>
    Public Sub New(ByVal language As LanguageTypes, ByVal connectionString As String, ByVal TempFolder As String, ByVal MFSName As String, ByVal version As String, ByVal buildNo As String)
        MyBase.new()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me.Language = language
        Me.connectionString = connectionString
        Me.TempFolder = TempFolder
        Me.MFSName = MFSName
        Me.Version = version
        Me.BuildNumber = buildNo
    End Sub

    Public Language As LanguageTypes = LanguageTypes.English
    ''' <summary>
    ''' By default this points at mfs.tmp beside the executable; the full constructor replaces it.
    ''' </summary>
    Friend connectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Application.StartupPath.ToString & "\mfs.tmp; Jet OLEDB:database Password=YOUR_DB_PASSWORD;"
    Friend TempFolder As String
    Friend MFSName As String
    Friend Version As String
    Friend BuildNumber As String

    Private Sub SetCaptions()
        Dim CMyXCeed As New CMyXCeed
        CMyXCeed.XCeedInit()
        ' The unpacked file must exist before the caption calls below, which read it through
        ' connectionString.
        CMyXCeed.DoDecompress(Application.StartupPath & "\" & MFSName, TempFolder & "\mfs.tmp")

        'set necessary properties for translations
        'do this before calling the REFRESHITEMS ROUTINE

        TitleEx1.Language = Language
        TitleEx1.ConnectionString = connectionString
        TitleEx1.formName = Me.Name


        ' Order matters: load the caption set first, then apply it to the captions, then to the
        ' items.
        Me.TitleEx1.GetCaptionSet()

        Me.TitleEx1.RefreshCaptions()

        Me.TitleEx1.RefreshItems()
        ' GET FORM CAPTION
        Me.Text = Me.TitleEx1.GetFormCaption()
        ' The temp copy is deleted only after the form caption has been read.
        System.IO.File.Delete(TempFolder & "\mfs.tmp")

        Dim fileToDisplay As String
        If Language = LanguageTypes.English Then
            fileToDisplay = ConfigSetting.GetConfigValue("Logofile")
            ShowMyImage(fileToDisplay, Logo)
        Else
            fileToDisplay = ConfigSetting.GetConfigValue("Logofilefr")
            ShowMyImage(fileToDisplay, Logo)
        End If
        Me.line1.Text &= " " & Version
        If ConfigSetting.GetConfigValue("CompanyID").ToUpper = "EMPIRE" Then
            Dim strTmpval As String
            Dim BuildNo As Integer
            ' Val reads leading digits, so "12a" becomes 12 and text with none becomes 0; "0000"
            ' then pads 7 to "0007".
            BuildNo = CInt(Val(BuildNumber))


            strTmpval = BuildNo.ToString("0000")
            Me.line2.Text &= " " & strTmpval
        End If


    End Sub

    Private Sub ShowMyImage(ByVal fileToDisplay As String, ByVal pictureBox1 As PictureBox)
        ' Display the file in a PictureBox. 
        If System.IO.File.Exists(Application.StartupPath & "\" & fileToDisplay) Then
            Dim newImage As System.Drawing.Bitmap
            newImage = New Bitmap((Application.StartupPath & "\" & fileToDisplay).Replace("\", "/"))
            pictureBox1.Image = newImage
        Else
            ' A missing logo file clears the picture instead of raising an error.
            pictureBox1.Image = Nothing
        End If

    End Sub

End Class
