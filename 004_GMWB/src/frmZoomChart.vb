#Region " Imports "
Imports MiteTix.Controls
Imports System.IO
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
#End Region '-- end of imports

''' <summary>
''' Shows an enlarged chart, with its caption loaded in the chosen language from the message
''' database.
''' </summary>
Public Class frmZoomChart

#Region "Variable and Constants "

    Private Language As LanguageTypes = LanguageTypes.English

    Private connectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Application.StartupPath.ToString _
                                         & "\mfs.tmp; Jet OLEDB:database Password=DB_PASSWORD_PLACEHOLDER;"

    Private TempFolder As String
    Private MFSName As String
    Private PicWidth As Integer
    Private PicHeight As Integer
    Private PicFileName As String
#End Region '-- end of varaible and constants declaration


    ''' <summary>
    ''' The connection string should open TempFolder\mfs.tmp, which Load unpacks.
    ''' </summary>
    Public Sub New(ByVal language As LanguageTypes, ByVal connectionString As String, _
                   ByVal TempFolder As String, ByVal MFSName As String, ByVal filename As String)


        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Language = language
        Me.connectionString = connectionString
        Me.TempFolder = TempFolder
        Me.MFSName = MFSName
        ' Taken right after InitializeComponent, so 804 x 512 gives 802 x 510.
        PicWidth = PictureBox1.Width - 2
        PicHeight = PictureBox1.Height - 2
    End Sub


#Region " Form Load "

    Private Sub frmZoomChart_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        MiteTix.Utilities.CMyXCeed.XCeedInit()
        ' Unpacked before linking and caption loading; deleted below once the caption is set.
        MiteTix.Utilities.CMyXCeed.DoDecompress(Application.StartupPath & "\" & MFSName, TempFolder & "\mfs.tmp")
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
        '-- Zoom image

        PictureBox1.SizeMode = PictureBoxSizeMode.CenterImage
        ' Adds back the 2 taken in the constructor, restoring 804 x 512; the form's client area
        ' then gets 806 x 514.
        PictureBox1.Width = PicWidth + 2
        PictureBox1.Height = PicHeight + 2
        
        Me.ClientSize = New System.Drawing.Size(PictureBox1.Width + 2, PictureBox1.Height + 2)


    End Sub
#End Region '-- end of Form Load Method

End Class
