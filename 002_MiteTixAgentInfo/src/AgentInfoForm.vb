' Lets the user view and edit agent details kept in an agent.dat file. On load it decompresses the
' file named by MFSName into the temp folder, sets up the title control and takes the form caption
' from it, then deletes the temp file. It then points agentDatFile at Agent_Folder, adjusts the
' layout for the configured company, and fills the controls from the file. OK reads the controls
' back into the same list and saves it in SOAP format. KeyDown records whether Alt+F4 was pressed,
' and Closing uses that flag to cancel the close.
Imports mitetix.Utilities
Imports mitetix.Controls
Public Class AgentInfoForm

    Public ConfigSetting As Config

    Dim myUDT As UDTSortedList = New UDTSortedList()

    ''' <summary>
    ''' This startup-folder path is only a default; Load replaces it with the Agent_Folder path
    ''' before any read or write.
    ''' </summary>
    Dim agentDatFile As String = Application.StartupPath & "\agent.dat"
    Public connectionString As String
    Public Language As LanguageTypes
    Public AgentInfoList As SortedList = New SortedList()
    Public TempFolder As String
    Public Agent_Folder As String
    Public MFSName As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Load reads MFSName, TempFolder, Agent_Folder and ConfigSetting, so forms built with the
    ''' parameterless constructor leave these Nothing.
    ''' </summary>
    Public Sub New(ByVal language As LanguageTypes, ByVal connectionString As String, ByVal TempFolder As String, ByVal Agent_Folder As String, ByVal MFSName As String, ByVal ConfigSetting As Config)
        MyBase.New()
        InitializeComponent()
        Me.Language = language
        Me.connectionString = connectionString
        Me.TempFolder = TempFolder
        Me.Agent_Folder = Agent_Folder
        Me.MFSName = MFSName
        Me.ConfigSetting = ConfigSetting
    End Sub

    Private Sub SetGui()
        ' ToUpper makes the company ID match case-insensitive. For this ID the name fields move
        ' onto one row and the code, title, initial, extra address lines and cellular and home
        ' phone rows are hidden.
        If ConfigSetting.GetConfigValue("CompanyID").ToUpper = "EMPIRE" Then
            lblFirstName.Location = New Point(102, 56)
            AgentFName.Location = New Point(104, 72)
            lblLastName.Location = New Point(228, 56)
            AgentLName.Location = New Point(230, 72)

            lblQualification.Location = New Point(362, 56)
            AgentQualification.Location = New Point(364, 72)
            AgentQualification.Width = 152

            ' The city, email, province and postal code rows move up 48 pixels into the space the
            ' hidden rows leave.
            Dim upY As Integer = 48
            lblCity.Location = New Point(lblCity.Location.X, lblCity.Location.Y - upY)
            lblEmail.Location = New Point(lblEmail.Location.X, lblEmail.Location.Y - upY)
            lblProvince.Location = New Point(lblProvince.Location.X, lblProvince.Location.Y - upY)
            lblPostalCode.Location = New Point(lblPostalCode.Location.X, lblPostalCode.Location.Y - upY)

            AgentCity.Location = New Point(AgentCity.Location.X, AgentCity.Location.Y - upY)
            AgentEmail.Location = New Point(AgentEmail.Location.X, AgentEmail.Location.Y - upY)
            AgentProvince.Location = New Point(AgentProvince.Location.X, AgentProvince.Location.Y - upY)
            AgentPostalCode.Location = New Point(AgentPostalCode.Location.X, AgentPostalCode.Location.Y - upY)

            lblAgentCode.Visible = False
            AgentCode.Visible = False
            lblTitle.Visible = False
            AgentTitle.Visible = False
            lblInitial.Visible = False
            AgentInitial.Visible = False
            lblAddress2.Visible = False
            lblAddress3.Visible = False
            AgentAddress2.Visible = False
            AgentAddress3.Visible = False
            lblCellular.Visible = False
            lblHomeTel.Visible = False
            AgentCellNo.Visible = False
            AgentHomeNo.Visible = False

            AgentBusPhNo.TextBoxType = MaskedTextBoxType.OfficePhone
            AgentFaxNo.TextBoxType = MaskedTextBoxType.OfficePhone

        Else
            AgentBusPhNo.TextBoxType = MaskedTextBoxType.FullDisplay
            AgentFaxNo.TextBoxType = MaskedTextBoxType.FullDisplay

        End If
    End Sub

    Private Sub AgentInfoForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CMyXCeed.XCeedInit()
        ' The temp copy exists only until the captions are read; it is deleted below.
        CMyXCeed.DoDecompress(Application.StartupPath & "\" & MFSName, TempFolder & "\mfs.tmp")
        TitleEx1.Language = Language
        TitleEx1.ConnectionString = connectionString
        TitleEx1.formName = Name

        TitleEx1.GetCaptionSet()
        TitleEx1.RefreshCaptions()
        TitleEx1.RefreshItems()
        Text = TitleEx1.GetFormCaption

        System.IO.File.Delete(TempFolder & "\mfs.tmp")

        agentDatFile = Agent_Folder + "\agent.dat"
        SetGui()

        LoadAgentInfo()
    End Sub
    Private Sub LoadAgentInfo()
        ' Any exception, such as a missing file or a missing phone key, is swallowed, so the form
        ' opens with whatever was filled before the failure.
        Try
            Dim objQuoteSave As New QuoteSave
            objQuoteSave.LoadFile(agentDatFile, SerializeFileType.Soap)
            myUDT.ControlList = objQuoteSave.ListArray
            myUDT.FillControls(Me)

            AgentInfoList = myUDT.ControlList

            ' Stored phone values are put through GetMaskedPhoneNumber so that each one fits the
            ' "(___)___-____" shape.
            AgentBusPhNo.Value = GetMaskedPhoneNumber(myUDT.ControlList("AgentBusPhNo").ToString)
            AgentFaxNo.Value = GetMaskedPhoneNumber(myUDT.ControlList("AgentFaxNo").ToString)
            AgentCellNo.Value = GetMaskedPhoneNumber(myUDT.ControlList("AgentCellNo").ToString)
            AgentHomeNo.Value = GetMaskedPhoneNumber(myUDT.ControlList("AgentHomeNo").ToString)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Example: "416 555 1234" is not 13 characters, so the separators are stripped to
    ''' "4165551234", which becomes "(416)555-1234". A short value such as "41655" becomes "(416)55"
    ''' and is then padded to "(416)55_-____".
    ''' </summary>
    Private Function GetMaskedPhoneNumber(ByVal t As String) As String
        Dim j As Integer
        Dim SampleMake As String = "(___)___-____"
        Dim returnString As String = ""
        Dim Error1 As Boolean = False
        ' A 13-character value with "(", ")" and "-" at positions 0, 4 and 8 is returned
        ' unchanged.
        If t.Length = 13 Then
            If t.Substring(0, 1) = "(" And t.Substring(4, 1) = ")" And t.Substring(8, 1) = "-" Then
                Error1 = False
            Else
                Error1 = True
            End If
        Else
            Error1 = True
        End If
        If Error1 = True Then

            t = t.Replace("(", "")
            t = t.Replace(")", "")
            t = t.Replace("-", "")
            t = t.Replace(" ", "")
            returnString = "("
            returnString += t.Substring(0, Math.Min(3, t.Length))
            returnString += ")"
            If t.Length >= 6 Then
                returnString += t.Substring(3, 3)
                returnString += "-"
                ' Any digits past the tenth are dropped.
                If t.Length >= 10 Then
                    returnString += t.Substring(6, 4)
                Else
                    returnString += t.Substring(6, t.Length - 6)
                End If
            Else
                returnString += t.Substring(Math.Min(3, t.Length), Math.Max(0, t.Length - 3))
            End If
        Else
            returnString = t
        End If
        ' Missing positions are filled from the template at the same index, so the result is at
        ' least 13 characters.
        If returnString.Length < SampleMake.Length Then

            For j = returnString.Length To SampleMake.Length - 1
                returnString += SampleMake.Substring(j, 1)
            Next

        End If
        Return returnString
    End Function
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        'save to agentDat
        Dim objQuoteSave As New QuoteSave
        ' The current control values replace the list, and AgentInfoList is updated to the list
        ' that gets saved.
        myUDT.FillControlList(Me)
        AgentInfoList = myUDT.ControlList
        objQuoteSave.ListArray = AgentInfoList
        objQuoteSave.SaveToFile(agentDatFile, SerializeFileType.Soap)
    End Sub

    Private Sub AgentCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AgentCode.TextChanged

    End Sub

    ''' <summary>
    ''' Set only while the last key pressed on the form was Alt+F4.
    ''' </summary>
    Private isAltF4 As Boolean = False

    Private Sub AgentInfoForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Any other key clears the flag, so an earlier Alt+F4 does not block a later close.
        If e.Alt = True And e.KeyCode = Keys.F4 Then
            Me.isAltF4 = True
        Else
            Me.isAltF4 = False
        End If
    End Sub

    Private Sub AgentInfoForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' The close is cancelled once and the flag is cleared, so the next close attempt goes
        ' through.
        If Me.isAltF4 = True Then
            e.Cancel = True
            Me.isAltF4 = False
        End If
    End Sub
End Class
