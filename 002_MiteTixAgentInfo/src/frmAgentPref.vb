' Shows a preferences form for the agent, loading saved control values from agentPref.dat in the
' permanent folder and writing them back when OK is clicked. On load, the compressed MFS file is
' expanded to mfs.tmp in the temp folder so the title control can read captions for the chosen
' language, and the temp copy is then deleted. Saved values pass through a UDTSortedList keyed by
' control name. FillPrefValue then uses the app settings to decide whether the PDF checkbox is
' shown at all.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports System.ComponentModel

Public Class frmAgentPref

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Sets the fields that the parameterless constructor leaves unset; InitGui and the Load
    ''' handler rely on MFSName, TempFolder and PermFolder being set here.
    ''' </summary>
    Public Sub New(ByVal language As Controls.LanguageTypes, ByVal connectionString As String, ByVal TempFolder As String, ByVal prmFolder As String, ByVal MFSName As String, ByVal ConfigSetting As Utilities.Config)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.Language = language
        Me.connectionString = connectionString
        Me.TempFolder = TempFolder
        Me.PermFolder = prmFolder
        Me.MFSName = MFSName
        Me.ConfigSetting = ConfigSetting
        Me.IsChanged = False

    End Sub

    Private myUDT As New Utilities.UDTSortedList
    Public ConfigSetting As Utilities.Config
    Private AgentPrefList As New SortedList

    Private agentPrefFile As String
    Public Language As Controls.LanguageTypes
    Friend connectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + Application.StartupPath.ToString + "\mfs.tmp; Jet OLEDB:database Password=YOUR_DB_PASSWORD;"
    Friend TempFolder As String
    Friend PermFolder As String
    Friend MFSName As String
    Private IsChanged As Boolean

    ''' <summary>
    ''' Runs the same steps as the Load handler; decompressing must come before the caption calls,
    ''' and the temporary file is removed once they finish.
    ''' </summary>
    Public Sub InitGui()
        'Need to decompress file because several routine need to access mfs file.
        Dim myXceed As New Utilities.CMyXCeed
        Utilities.CMyXCeed.XCeedInit()
        Utilities.CMyXCeed.DoDecompress(Application.StartupPath & "\" + MFSName, TempFolder + "\mfs.tmp")

        Me.TitleEx1.Language = Language
        Me.TitleEx1.ConnectionString = connectionString
        Me.TitleEx1.formName = Me.Name
        TitleEx1.GetCaptionSet()
        TitleEx1.RefreshCaptions()
        TitleEx1.RefreshItems()
        Me.Text = TitleEx1.GetFormCaption()

        'Delete file after captions are loaded
        System.IO.File.Delete(TempFolder + "\mfs.tmp")
        agentPrefFile = PermFolder & "\agentPref.dat"

        LoadAgentPref()
    End Sub
    ''' <summary>
    ''' Gathers the form's control values through myUDT, then serialises that list in binary to
    ''' agentPrefFile, replacing any earlier file.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim iSave As New Utilities.QuoteSave
        myUDT.FillControlList(Me)
        AgentPrefList = myUDT.ControlList
        iSave.ListArray = AgentPrefList
        iSave.SaveToFile(agentPrefFile, SerializeFileType.Binary)
    End Sub
    Private Sub frmAgentPref_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Need to decompress file because several routine need to access mfs file.
        Utilities.CMyXCeed.XCeedInit()
        Utilities.CMyXCeed.DoDecompress(Application.StartupPath & "\" + MFSName, TempFolder + "\mfs.tmp")

        Me.TitleEx1.Language = Language
        Me.TitleEx1.ConnectionString = connectionString
        Me.TitleEx1.formName = Me.Name
        TitleEx1.GetCaptionSet()
        TitleEx1.RefreshCaptions()
        TitleEx1.RefreshItems()
        Me.Text = TitleEx1.GetFormCaption()

        'Delete file after captions are loaded
        System.IO.File.Delete(TempFolder + "\mfs.tmp")
        agentPrefFile = PermFolder & "\agentPref.dat"

        LoadAgentPref()
    End Sub

    ''' <summary>
    ''' Saved values are restored before FillPrefValue runs, because FillPrefValue reads
    ''' myUDT.ControlList to set the checkbox.
    ''' </summary>
    Private Sub LoadAgentPref()
        Try
            Dim iLoad As New Utilities.QuoteSave
            If System.IO.File.Exists(agentPrefFile) Then
                iLoad.LoadFile(agentPrefFile, SerializeFileType.Binary)
                myUDT.ControlList = iLoad.ListArray
                myUDT.FillControls(Me)
                AgentPrefList = myUDT.ControlList
            End If

            FillPrefValue(Me.chkGoToPDF, "GeneragePDFDirectly")

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A setting of "O", in either case, shows the checkbox; any other value hides it. For example,
    ''' a setting of "o" with a saved value of "True" gives a visible, checked box. With no saved
    ''' entry the box is unchecked, and a saved "False" leaves whatever state FillControls gave it.
    ''' </summary>
    Private Sub FillPrefValue(ByRef chkControl As MiteTix.Controls.CheckBox, ByVal Pref As String)

        Dim bVal As String = System.Configuration.ConfigurationManager.AppSettings.Item(Pref).ToUpper

        If bVal = "O" Then
            chkControl.Visible = True
            If Not myUDT.ControlList.Item(chkControl.Name) Is Nothing Then
                If myUDT.ControlList.Item(chkControl.Name).ToString.ToUpper = "TRUE" Then
                    chkControl.Checked = True
                End If
            Else
                chkControl.Checked = False
            End If
        Else
            chkControl.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' Records that the user altered the PDF choice.
    ''' </summary>
    Private Sub chkGoToPDF_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkGoToPDF.CheckedChanged
        Me.IsChanged = True
    End Sub
End Class
