Partial Class AgentInfoDBForm2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TitleEx1 As MiteTix.Controls.TitleEx
    Friend WithEvents lblAgentCode As MiteTix.Controls.Label
    Friend WithEvents btnOK As MiteTix.Controls.Button
    Friend WithEvents AgentProvince As MiteTix.Controls.ComboBox
    Friend WithEvents lblProvince As MiteTix.Controls.Label
    Friend WithEvents AgentBusPhNoExt As MiteTix.Controls.TextBoxString
    Friend WithEvents lblOfficeTelExt As MiteTix.Controls.Label
    Friend WithEvents AgentEmail As MiteTix.Controls.TextBoxString
    Friend WithEvents lblEmail As MiteTix.Controls.Label
    Friend WithEvents lblHomeTel As MiteTix.Controls.Label
    Friend WithEvents lblCellular As MiteTix.Controls.Label
    Friend WithEvents lblFax As MiteTix.Controls.Label
    Friend WithEvents lblOfficeTel As MiteTix.Controls.Label
    Friend WithEvents AgentPostalCode As MiteTix.Controls.TextBoxString
    Friend WithEvents lblPostalCode As MiteTix.Controls.Label
    Friend WithEvents AgentCity As MiteTix.Controls.TextBoxString
    Friend WithEvents lblCity As MiteTix.Controls.Label
    Friend WithEvents AgentAddress3 As MiteTix.Controls.TextBoxString
    Friend WithEvents lblAddress3 As MiteTix.Controls.Label
    Friend WithEvents AgentAddress2 As MiteTix.Controls.TextBoxString
    Friend WithEvents lblAddress2 As MiteTix.Controls.Label
    Friend WithEvents AgentAddress1 As MiteTix.Controls.TextBoxString
    Friend WithEvents lblAddress1 As MiteTix.Controls.Label
    Friend WithEvents Agency As MiteTix.Controls.TextBoxString
    Friend WithEvents lblAgency As MiteTix.Controls.Label
    Friend WithEvents lblQualification As MiteTix.Controls.Label
    Friend WithEvents AgentQualification As MiteTix.Controls.TextBoxString
    Friend WithEvents lblLastName As MiteTix.Controls.Label
    Friend WithEvents AgentLName As MiteTix.Controls.TextBoxString
    Friend WithEvents lblInitial As MiteTix.Controls.Label
    Friend WithEvents AgentInitial As MiteTix.Controls.TextBoxString
    Friend WithEvents lblFirstName As MiteTix.Controls.Label
    Friend WithEvents AgentFName As MiteTix.Controls.TextBoxString
    Friend WithEvents lblTitle As MiteTix.Controls.Label
    Friend WithEvents AgentTitle As MiteTix.Controls.TextBoxString
    Friend WithEvents lblAgentName As MiteTix.Controls.Label
    Friend WithEvents AgentCode As MiteTix.Controls.TextBoxString
    Friend WithEvents AgentBusPhNo As MiteTix.Controls.TextboxMasked
    Friend WithEvents AgentFaxNo As MiteTix.Controls.TextboxMasked
    Friend WithEvents AgentCellNo As MiteTix.Controls.TextboxMasked
    Friend WithEvents AgentHomeNo As MiteTix.Controls.TextboxMasked
    Friend WithEvents cboAgentCode As System.Windows.Forms.ComboBox
    Friend WithEvents btnNew As MiteTix.Controls.Button
    Friend WithEvents btnCancel As MiteTix.Controls.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(AgentInfoDBForm2))
        Me.TitleEx1 = New MiteTix.Controls.TitleEx
        Me.lblAgentCode = New MiteTix.Controls.Label
        Me.btnCancel = New MiteTix.Controls.Button
        Me.btnOK = New MiteTix.Controls.Button
        Me.AgentProvince = New MiteTix.Controls.ComboBox
        Me.lblProvince = New MiteTix.Controls.Label
        Me.AgentBusPhNoExt = New MiteTix.Controls.TextBoxString
        Me.lblOfficeTelExt = New MiteTix.Controls.Label
        Me.AgentEmail = New MiteTix.Controls.TextBoxString
        Me.lblEmail = New MiteTix.Controls.Label
        Me.lblHomeTel = New MiteTix.Controls.Label
        Me.lblCellular = New MiteTix.Controls.Label
        Me.lblFax = New MiteTix.Controls.Label
        Me.lblOfficeTel = New MiteTix.Controls.Label
        Me.AgentPostalCode = New MiteTix.Controls.TextBoxString
        Me.lblPostalCode = New MiteTix.Controls.Label
        Me.AgentCity = New MiteTix.Controls.TextBoxString
        Me.lblCity = New MiteTix.Controls.Label
        Me.AgentAddress3 = New MiteTix.Controls.TextBoxString
        Me.lblAddress3 = New MiteTix.Controls.Label
        Me.AgentAddress2 = New MiteTix.Controls.TextBoxString
        Me.lblAddress2 = New MiteTix.Controls.Label
        Me.AgentAddress1 = New MiteTix.Controls.TextBoxString
        Me.lblAddress1 = New MiteTix.Controls.Label
        Me.Agency = New MiteTix.Controls.TextBoxString
        Me.lblAgency = New MiteTix.Controls.Label
        Me.lblQualification = New MiteTix.Controls.Label
        Me.AgentQualification = New MiteTix.Controls.TextBoxString
        Me.lblLastName = New MiteTix.Controls.Label
        Me.AgentLName = New MiteTix.Controls.TextBoxString
        Me.lblInitial = New MiteTix.Controls.Label
        Me.AgentInitial = New MiteTix.Controls.TextBoxString
        Me.lblFirstName = New MiteTix.Controls.Label
        Me.AgentFName = New MiteTix.Controls.TextBoxString
        Me.lblTitle = New MiteTix.Controls.Label
        Me.AgentTitle = New MiteTix.Controls.TextBoxString
        Me.lblAgentName = New MiteTix.Controls.Label
        Me.AgentCode = New MiteTix.Controls.TextBoxString
        Me.btnNew = New MiteTix.Controls.Button
        Me.AgentBusPhNo = New MiteTix.Controls.TextboxMasked
        Me.AgentFaxNo = New MiteTix.Controls.TextboxMasked
        Me.AgentCellNo = New MiteTix.Controls.TextboxMasked
        Me.AgentHomeNo = New MiteTix.Controls.TextboxMasked
        Me.cboAgentCode = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'TitleEx1
        '
        Me.TitleEx1.BehaviorOne = False
        Me.TitleEx1.ConnectionString = Nothing
        Me.TitleEx1.Language = MiteTix.Controls.LanguageTypes.English
        '
        'lblAgentCode
        '
        Me.lblAgentCode.Caption = ""
        Me.lblAgentCode.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblAgentCode, True)
        Me.lblAgentCode.Location = New System.Drawing.Point(8, 16)
        Me.lblAgentCode.Name = "lblAgentCode"
        Me.lblAgentCode.Size = New System.Drawing.Size(88, 16)
        Me.lblAgentCode.TabIndex = 82
        Me.lblAgentCode.Text = "Agent Code"
        '
        'btnCancel
        '
        Me.btnCancel.Caption = ""
        Me.btnCancel.ControlType = MiteTix.Controls.ControlType.None
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.TitleEx1.SetLanguage(Me.btnCancel, True)
        Me.btnCancel.Language = MiteTix.Controls.LanguageTypes.English
        Me.btnCancel.Location = New System.Drawing.Point(424, 256)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.PromptValues = Nothing
        Me.btnCancel.Size = New System.Drawing.Size(88, 32)
        Me.btnCancel.StatusBarControl = Nothing
        Me.btnCancel.TabIndex = 23
        Me.btnCancel.Text = "&Cancel"
        '
        'btnOK
        '
        Me.btnOK.Caption = ""
        Me.btnOK.ControlType = MiteTix.Controls.ControlType.None
        Me.TitleEx1.SetLanguage(Me.btnOK, True)
        Me.btnOK.Language = MiteTix.Controls.LanguageTypes.English
        Me.btnOK.Location = New System.Drawing.Point(328, 256)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.PromptValues = Nothing
        Me.btnOK.Size = New System.Drawing.Size(88, 32)
        Me.btnOK.StatusBarControl = Nothing
        Me.btnOK.TabIndex = 22
        Me.btnOK.Text = "&OK"
        '
        'AgentProvince
        '
        Me.AgentProvince.Caption = ""
        Me.AgentProvince.ControlType = MiteTix.Controls.ControlType.None
        Me.AgentProvince.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TitleEx1.SetLanguage(Me.AgentProvince, True)
        Me.AgentProvince.Language = MiteTix.Controls.LanguageTypes.English
        Me.AgentProvince.Location = New System.Drawing.Point(104, 208)
        Me.AgentProvince.Name = "AgentProvince"
        Me.AgentProvince.PromptValues = Nothing
        Me.AgentProvince.RetainValue = False
        Me.AgentProvince.SelectedChoiceID = ""
        Me.AgentProvince.Size = New System.Drawing.Size(140, 21)
        Me.AgentProvince.StatusBarControl = Nothing
        Me.AgentProvince.TabIndex = 11
        '
        'lblProvince
        '
        Me.lblProvince.Caption = ""
        Me.lblProvince.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblProvince, True)
        Me.lblProvince.Location = New System.Drawing.Point(8, 208)
        Me.lblProvince.Name = "lblProvince"
        Me.lblProvince.Size = New System.Drawing.Size(88, 16)
        Me.lblProvince.TabIndex = 79
        Me.lblProvince.Text = "Province"
        '
        'AgentBusPhNoExt
        '
        Me.AgentBusPhNoExt.Caption = ""
        Me.AgentBusPhNoExt.ControlType = MiteTix.Controls.ControlType.None
        Me.AgentBusPhNoExt.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.AgentBusPhNoExt, True)
        Me.AgentBusPhNoExt.Location = New System.Drawing.Point(472, 88)
        Me.AgentBusPhNoExt.MaxLength = 5
        Me.AgentBusPhNoExt.Name = "AgentBusPhNoExt"
        Me.AgentBusPhNoExt.PromptValues = Nothing
        Me.AgentBusPhNoExt.RetainValue = False
        Me.AgentBusPhNoExt.Size = New System.Drawing.Size(40, 20)
        Me.AgentBusPhNoExt.StatusBarControl = Nothing
        Me.AgentBusPhNoExt.TabIndex = 14
        Me.AgentBusPhNoExt.TextBoxType = MiteTix.Controls.StringTextBoxType.FullString
        Me.AgentBusPhNoExt.Value = ""
        Me.AgentBusPhNoExt.ValueSlient = ""
        '
        'lblOfficeTelExt
        '
        Me.lblOfficeTelExt.Caption = ""
        Me.lblOfficeTelExt.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblOfficeTelExt, True)
        Me.lblOfficeTelExt.Location = New System.Drawing.Point(448, 88)
        Me.lblOfficeTelExt.Name = "lblOfficeTelExt"
        Me.lblOfficeTelExt.Size = New System.Drawing.Size(24, 16)
        Me.lblOfficeTelExt.TabIndex = 78
        Me.lblOfficeTelExt.Text = "Ext"
        '
        'AgentEmail
        '
        Me.AgentEmail.AllowEmpty = True
        Me.AgentEmail.Caption = ""
        Me.AgentEmail.ControlType = MiteTix.Controls.ControlType.None
        Me.AgentEmail.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.AgentEmail, True)
        Me.AgentEmail.Location = New System.Drawing.Point(352, 184)
        Me.AgentEmail.MaxLength = 50
        Me.AgentEmail.Name = "AgentEmail"
        Me.AgentEmail.PromptValues = Nothing
        Me.AgentEmail.RetainValue = False
        Me.AgentEmail.Size = New System.Drawing.Size(160, 20)
        Me.AgentEmail.StatusBarControl = Nothing
        Me.AgentEmail.TabIndex = 18
        Me.AgentEmail.TextBoxType = MiteTix.Controls.StringTextBoxType.FullString
        Me.AgentEmail.Value = ""
        Me.AgentEmail.ValueSlient = ""
        '
        'lblEmail
        '
        Me.lblEmail.Caption = ""
        Me.lblEmail.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblEmail, True)
        Me.lblEmail.Location = New System.Drawing.Point(288, 184)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(64, 16)
        Me.lblEmail.TabIndex = 76
        Me.lblEmail.Text = "E-mail"
        '
        'lblHomeTel
        '
        Me.lblHomeTel.Caption = ""
        Me.lblHomeTel.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblHomeTel, True)
        Me.lblHomeTel.Location = New System.Drawing.Point(288, 160)
        Me.lblHomeTel.Name = "lblHomeTel"
        Me.lblHomeTel.Size = New System.Drawing.Size(64, 16)
        Me.lblHomeTel.TabIndex = 74
        Me.lblHomeTel.Text = "Home Tel."
        '
        'lblCellular
        '
        Me.lblCellular.Caption = ""
        Me.lblCellular.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblCellular, True)
        Me.lblCellular.Location = New System.Drawing.Point(288, 136)
        Me.lblCellular.Name = "lblCellular"
        Me.lblCellular.Size = New System.Drawing.Size(64, 16)
        Me.lblCellular.TabIndex = 72
        Me.lblCellular.Text = "Cellular"
        '
        'lblFax
        '
        Me.lblFax.Caption = ""
        Me.lblFax.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblFax, True)
        Me.lblFax.Location = New System.Drawing.Point(288, 112)
        Me.lblFax.Name = "lblFax"
        Me.lblFax.Size = New System.Drawing.Size(64, 16)
        Me.lblFax.TabIndex = 68
        Me.lblFax.Text = "Fax"
        '
        'lblOfficeTel
        '
        Me.lblOfficeTel.Caption = ""
        Me.TitleEx1.SetLanguage(Me.lblOfficeTel, True)
        Me.lblOfficeTel.Language = MiteTix.Controls.LanguageTypes.English
        Me.lblOfficeTel.Location = New System.Drawing.Point(288, 88)
        Me.lblOfficeTel.Name = "lblOfficeTel"
        Me.lblOfficeTel.Size = New System.Drawing.Size(72, 16)
        Me.lblOfficeTel.TabIndex = 66
        Me.lblOfficeTel.Text = "Office Tel."
        '
        'AgentPostalCode
        '
        Me.AgentPostalCode.AllowEmpty = True
        Me.AgentPostalCode.Caption = ""
        Me.AgentPostalCode.ControlType = MiteTix.Controls.ControlType.None
        Me.AgentPostalCode.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.AgentPostalCode, True)
        Me.AgentPostalCode.Location = New System.Drawing.Point(104, 232)
        Me.AgentPostalCode.MaxLength = 7
        Me.AgentPostalCode.Name = "AgentPostalCode"
        Me.AgentPostalCode.PromptValues = Nothing
        Me.AgentPostalCode.RetainValue = False
        Me.AgentPostalCode.Size = New System.Drawing.Size(64, 20)
        Me.AgentPostalCode.StatusBarControl = Nothing
        Me.AgentPostalCode.TabIndex = 12
        Me.AgentPostalCode.TextBoxType = MiteTix.Controls.StringTextBoxType.PostalCode
        Me.AgentPostalCode.Value = ""
        Me.AgentPostalCode.ValueSlient = ""
        '
        'lblPostalCode
        '
        Me.lblPostalCode.Caption = ""
        Me.lblPostalCode.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblPostalCode, True)
        Me.lblPostalCode.Location = New System.Drawing.Point(8, 232)
        Me.lblPostalCode.Name = "lblPostalCode"
        Me.lblPostalCode.Size = New System.Drawing.Size(88, 16)
        Me.lblPostalCode.TabIndex = 64
        Me.lblPostalCode.Text = "Postal Code"
        '
        'AgentCity
        '
        Me.AgentCity.Caption = ""
        Me.AgentCity.ControlType = MiteTix.Controls.ControlType.None
        Me.AgentCity.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.AgentCity, True)
        Me.AgentCity.Location = New System.Drawing.Point(104, 184)
        Me.AgentCity.MaxLength = 25
        Me.AgentCity.Name = "AgentCity"
        Me.AgentCity.PromptValues = Nothing
        Me.AgentCity.RetainValue = False
        Me.AgentCity.Size = New System.Drawing.Size(140, 20)
        Me.AgentCity.StatusBarControl = Nothing
        Me.AgentCity.TabIndex = 10
        Me.AgentCity.TextBoxType = MiteTix.Controls.StringTextBoxType.FullString
        Me.AgentCity.Value = ""
        Me.AgentCity.ValueSlient = ""
        '
        'lblCity
        '
        Me.lblCity.Caption = ""
        Me.lblCity.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblCity, True)
        Me.lblCity.Location = New System.Drawing.Point(8, 184)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.Size = New System.Drawing.Size(88, 16)
        Me.lblCity.TabIndex = 62
        Me.lblCity.Text = "City"
        '
        'AgentAddress3
        '
        Me.AgentAddress3.Caption = ""
        Me.AgentAddress3.ControlType = MiteTix.Controls.ControlType.None
        Me.AgentAddress3.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.AgentAddress3, True)
        Me.AgentAddress3.Location = New System.Drawing.Point(104, 160)
        Me.AgentAddress3.MaxLength = 25
        Me.AgentAddress3.Name = "AgentAddress3"
        Me.AgentAddress3.PromptValues = Nothing
        Me.AgentAddress3.RetainValue = False
        Me.AgentAddress3.Size = New System.Drawing.Size(140, 20)
        Me.AgentAddress3.StatusBarControl = Nothing
        Me.AgentAddress3.TabIndex = 9
        Me.AgentAddress3.TextBoxType = MiteTix.Controls.StringTextBoxType.FullString
        Me.AgentAddress3.Value = ""
        Me.AgentAddress3.ValueSlient = ""
        '
        'lblAddress3
        '
        Me.lblAddress3.Caption = ""
        Me.lblAddress3.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblAddress3, True)
        Me.lblAddress3.Location = New System.Drawing.Point(8, 160)
        Me.lblAddress3.Name = "lblAddress3"
        Me.lblAddress3.Size = New System.Drawing.Size(88, 16)
        Me.lblAddress3.TabIndex = 60
        Me.lblAddress3.Text = "Address Line 3"
        '
        'AgentAddress2
        '
        Me.AgentAddress2.Caption = ""
        Me.AgentAddress2.ControlType = MiteTix.Controls.ControlType.None
        Me.AgentAddress2.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.AgentAddress2, True)
        Me.AgentAddress2.Location = New System.Drawing.Point(104, 136)
        Me.AgentAddress2.MaxLength = 25
        Me.AgentAddress2.Name = "AgentAddress2"
        Me.AgentAddress2.PromptValues = Nothing
        Me.AgentAddress2.RetainValue = False
        Me.AgentAddress2.Size = New System.Drawing.Size(140, 20)
        Me.AgentAddress2.StatusBarControl = Nothing
        Me.AgentAddress2.TabIndex = 8
        Me.AgentAddress2.TextBoxType = MiteTix.Controls.StringTextBoxType.FullString
        Me.AgentAddress2.Value = ""
        Me.AgentAddress2.ValueSlient = ""
        '
        'lblAddress2
        '
        Me.lblAddress2.Caption = ""
        Me.lblAddress2.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblAddress2, True)
        Me.lblAddress2.Location = New System.Drawing.Point(8, 136)
        Me.lblAddress2.Name = "lblAddress2"
        Me.lblAddress2.Size = New System.Drawing.Size(88, 16)
        Me.lblAddress2.TabIndex = 58
        Me.lblAddress2.Text = "Address Line 2"
        '
        'AgentAddress1
        '
        Me.AgentAddress1.Caption = ""
        Me.AgentAddress1.ControlType = MiteTix.Controls.ControlType.None
        Me.AgentAddress1.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.AgentAddress1, True)
        Me.AgentAddress1.Location = New System.Drawing.Point(104, 112)
        Me.AgentAddress1.MaxLength = 25
        Me.AgentAddress1.Name = "AgentAddress1"
        Me.AgentAddress1.PromptValues = Nothing
        Me.AgentAddress1.RetainValue = False
        Me.AgentAddress1.Size = New System.Drawing.Size(140, 20)
        Me.AgentAddress1.StatusBarControl = Nothing
        Me.AgentAddress1.TabIndex = 7
        Me.AgentAddress1.TextBoxType = MiteTix.Controls.StringTextBoxType.FullString
        Me.AgentAddress1.Value = ""
        Me.AgentAddress1.ValueSlient = ""
        '
        'lblAddress1
        '
        Me.lblAddress1.Caption = ""
        Me.lblAddress1.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblAddress1, True)
        Me.lblAddress1.Location = New System.Drawing.Point(8, 112)
        Me.lblAddress1.Name = "lblAddress1"
        Me.lblAddress1.Size = New System.Drawing.Size(88, 16)
        Me.lblAddress1.TabIndex = 56
        Me.lblAddress1.Text = "Address Line 1"
        '
        'Agency
        '
        Me.Agency.Caption = ""
        Me.Agency.ControlType = MiteTix.Controls.ControlType.None
        Me.Agency.Language = MiteTix.Controls.LanguageTypes.English
        TitleEx1.SetLanguage(Agency, True)
        Me.Agency.Location = New System.Drawing.Point(104, 88)
        Me.Agency.MaxLength = 50
        Me.Agency.Name = "Agency"
        Me.Agency.PromptValues = Nothing
        Me.Agency.RetainValue = False
        Me.Agency.Size = New System.Drawing.Size(140, 20)
        Me.Agency.StatusBarControl = Nothing
        Me.Agency.TabIndex = 6
        Me.Agency.TextBoxType = MiteTix.Controls.StringTextBoxType.FullString
        Me.Agency.Value = ""
        Me.Agency.ValueSlient = ""
        '
        'lblAgency
        '
        Me.lblAgency.Caption = ""
        Me.lblAgency.Language = MiteTix.Controls.LanguageTypes.English
        TitleEx1.SetLanguage(lblAgency, True)
        Me.lblAgency.Location = New System.Drawing.Point(8, 88)
        Me.lblAgency.Name = "lblAgency"
        Me.lblAgency.Size = New System.Drawing.Size(88, 16)
        Me.lblAgency.TabIndex = 54
        Me.lblAgency.Text = "Agency"
        '
        'lblQualification
        '
        Me.lblQualification.Caption = ""
        Me.lblQualification.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblQualification, True)
        Me.lblQualification.Location = New System.Drawing.Point(448, 32)
        Me.lblQualification.Name = "lblQualification"
        Me.lblQualification.Size = New System.Drawing.Size(68, 28)
        Me.lblQualification.TabIndex = 53
        Me.lblQualification.Text = "Qualification"
        Me.lblQualification.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'AgentQualification
        '
        Me.AgentQualification.Caption = ""
        Me.AgentQualification.ControlType = MiteTix.Controls.ControlType.None
        Me.AgentQualification.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.AgentQualification, True)
        Me.AgentQualification.Location = New System.Drawing.Point(448, 64)
        Me.AgentQualification.MaxLength = 25
        Me.AgentQualification.Name = "AgentQualification"
        Me.AgentQualification.PromptValues = Nothing
        Me.AgentQualification.RetainValue = False
        Me.AgentQualification.Size = New System.Drawing.Size(64, 20)
        Me.AgentQualification.StatusBarControl = Nothing
        Me.AgentQualification.TabIndex = 5
        Me.AgentQualification.TextBoxType = MiteTix.Controls.StringTextBoxType.FullString
        Me.AgentQualification.Value = ""
        Me.AgentQualification.ValueSlient = ""
        '
        'lblLastName
        '
        Me.lblLastName.Caption = ""
        Me.lblLastName.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblLastName, True)
        Me.lblLastName.Location = New System.Drawing.Point(320, 48)
        Me.lblLastName.Name = "lblLastName"
        Me.lblLastName.Size = New System.Drawing.Size(104, 16)
        Me.lblLastName.TabIndex = 51
        Me.lblLastName.Text = "Last Name"
        '
        'AgentLName
        '
        Me.AgentLName.Caption = ""
        Me.AgentLName.ControlType = MiteTix.Controls.ControlType.None
        Me.AgentLName.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.AgentLName, True)
        Me.AgentLName.Location = New System.Drawing.Point(320, 64)
        Me.AgentLName.MaxLength = 25
        Me.AgentLName.Name = "AgentLName"
        Me.AgentLName.PromptValues = Nothing
        Me.AgentLName.RetainValue = False
        Me.AgentLName.Size = New System.Drawing.Size(124, 20)
        Me.AgentLName.StatusBarControl = Nothing
        Me.AgentLName.TabIndex = 4
        Me.AgentLName.TextBoxType = MiteTix.Controls.StringTextBoxType.NameString
        Me.AgentLName.Value = ""
        Me.AgentLName.ValueSlient = ""
        '
        'lblInitial
        '
        Me.lblInitial.Caption = ""
        Me.lblInitial.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblInitial, True)
        Me.lblInitial.Location = New System.Drawing.Point(288, 48)
        Me.lblInitial.Name = "lblInitial"
        Me.lblInitial.Size = New System.Drawing.Size(32, 16)
        Me.lblInitial.TabIndex = 49
        Me.lblInitial.Text = "Initial"
        '
        'AgentInitial
        '
        Me.AgentInitial.Caption = ""
        Me.AgentInitial.ControlType = MiteTix.Controls.ControlType.None
        Me.AgentInitial.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.AgentInitial, True)
        Me.AgentInitial.Location = New System.Drawing.Point(288, 64)
        Me.AgentInitial.MaxLength = 1
        Me.AgentInitial.Name = "AgentInitial"
        Me.AgentInitial.PromptValues = Nothing
        Me.AgentInitial.RetainValue = False
        Me.AgentInitial.Size = New System.Drawing.Size(32, 20)
        Me.AgentInitial.StatusBarControl = Nothing
        Me.AgentInitial.TabIndex = 3
        Me.AgentInitial.TextBoxType = MiteTix.Controls.StringTextBoxType.FullString
        Me.AgentInitial.Value = ""
        Me.AgentInitial.ValueSlient = ""
        '
        'lblFirstName
        '
        Me.lblFirstName.Caption = ""
        Me.lblFirstName.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblFirstName, True)
        Me.lblFirstName.Location = New System.Drawing.Point(160, 48)
        Me.lblFirstName.Name = "lblFirstName"
        Me.lblFirstName.Size = New System.Drawing.Size(104, 16)
        Me.lblFirstName.TabIndex = 47
        Me.lblFirstName.Text = "First Name"
        '
        'AgentFName
        '
        Me.AgentFName.Caption = ""
        Me.AgentFName.ControlType = MiteTix.Controls.ControlType.None
        Me.AgentFName.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.AgentFName, True)
        Me.AgentFName.Location = New System.Drawing.Point(160, 64)
        Me.AgentFName.MaxLength = 25
        Me.AgentFName.Name = "AgentFName"
        Me.AgentFName.PromptValues = Nothing
        Me.AgentFName.RetainValue = False
        Me.AgentFName.Size = New System.Drawing.Size(124, 20)
        Me.AgentFName.StatusBarControl = Nothing
        Me.AgentFName.TabIndex = 2
        Me.AgentFName.TextBoxType = MiteTix.Controls.StringTextBoxType.NameString
        Me.AgentFName.Value = ""
        Me.AgentFName.ValueSlient = ""
        '
        'lblTitle
        '
        Me.lblTitle.Caption = ""
        Me.lblTitle.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblTitle, True)
        Me.lblTitle.Location = New System.Drawing.Point(104, 48)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(40, 16)
        Me.lblTitle.TabIndex = 45
        Me.lblTitle.Text = "Title"
        '
        'AgentTitle
        '
        Me.AgentTitle.Caption = ""
        Me.AgentTitle.ControlType = MiteTix.Controls.ControlType.None
        Me.AgentTitle.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.AgentTitle, True)
        Me.AgentTitle.Location = New System.Drawing.Point(104, 64)
        Me.AgentTitle.MaxLength = 20
        Me.AgentTitle.Name = "AgentTitle"
        Me.AgentTitle.PromptValues = Nothing
        Me.AgentTitle.RetainValue = False
        Me.AgentTitle.Size = New System.Drawing.Size(52, 20)
        Me.AgentTitle.StatusBarControl = Nothing
        Me.AgentTitle.TabIndex = 1
        Me.AgentTitle.TextBoxType = MiteTix.Controls.StringTextBoxType.FullString
        Me.AgentTitle.Value = ""
        Me.AgentTitle.ValueSlient = ""
        '
        'lblAgentName
        '
        Me.lblAgentName.Caption = ""
        Me.lblAgentName.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblAgentName, True)
        Me.lblAgentName.Location = New System.Drawing.Point(8, 64)
        Me.lblAgentName.Name = "lblAgentName"
        Me.lblAgentName.Size = New System.Drawing.Size(88, 16)
        Me.lblAgentName.TabIndex = 42
        Me.lblAgentName.Text = "Agent Name"
        '
        'AgentCode
        '
        Me.AgentCode.Caption = ""
        Me.AgentCode.ControlType = MiteTix.Controls.ControlType.None
        Me.AgentCode.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.AgentCode, True)
        Me.AgentCode.Location = New System.Drawing.Point(104, 16)
        Me.AgentCode.MaxLength = 6
        Me.AgentCode.Name = "AgentCode"
        Me.AgentCode.PromptValues = Nothing
        Me.AgentCode.RetainValue = False
        Me.AgentCode.Size = New System.Drawing.Size(124, 20)
        Me.AgentCode.StatusBarControl = Nothing
        Me.AgentCode.TabIndex = 0
        Me.AgentCode.TextBoxType = MiteTix.Controls.StringTextBoxType.SixDigits
        Me.AgentCode.Value = ""
        Me.AgentCode.ValueSlient = ""
        '
        'btnNew
        '
        Me.btnNew.Caption = ""
        Me.btnNew.ControlType = MiteTix.Controls.ControlType.None
        Me.TitleEx1.SetLanguage(Me.btnNew, True)
        Me.btnNew.Language = MiteTix.Controls.LanguageTypes.English
        Me.btnNew.Location = New System.Drawing.Point(232, 256)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.PromptValues = Nothing
        Me.btnNew.Size = New System.Drawing.Size(88, 32)
        Me.btnNew.StatusBarControl = Nothing
        Me.btnNew.TabIndex = 20
        Me.btnNew.Text = "&New"
        '
        'AgentBusPhNo
        '
        Me.AgentBusPhNo.Caption = ""
        Me.AgentBusPhNo.ControlType = MiteTix.Controls.ControlType.None
        Me.AgentBusPhNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.AgentBusPhNo.Language = MiteTix.Controls.LanguageTypes.English
        Me.AgentBusPhNo.Location = New System.Drawing.Point(352, 88)
        Me.AgentBusPhNo.Mask = "(###)###-####"
        Me.AgentBusPhNo.Name = "AgentBusPhNo"
        Me.AgentBusPhNo.PromptValues = Nothing
        Me.AgentBusPhNo.Size = New System.Drawing.Size(88, 20)
        Me.AgentBusPhNo.StatusBarControl = Nothing
        Me.AgentBusPhNo.TabIndex = 13
        Me.AgentBusPhNo.Text = "(___)___-____"
        Me.AgentBusPhNo.TextBoxType = MiteTix.Controls.MaskedTextBoxType.PhoneNumber
        Me.AgentBusPhNo.Value = ""
        Me.AgentBusPhNo.ValueSlient = ""
        '
        'AgentFaxNo
        '
        Me.AgentFaxNo.Caption = ""
        Me.AgentFaxNo.ControlType = MiteTix.Controls.ControlType.None
        Me.AgentFaxNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.AgentFaxNo.Language = MiteTix.Controls.LanguageTypes.English
        Me.AgentFaxNo.Location = New System.Drawing.Point(352, 112)
        Me.AgentFaxNo.Mask = "(###)###-####"
        Me.AgentFaxNo.Name = "AgentFaxNo"
        Me.AgentFaxNo.PromptValues = Nothing
        Me.AgentFaxNo.Size = New System.Drawing.Size(160, 20)
        Me.AgentFaxNo.StatusBarControl = Nothing
        Me.AgentFaxNo.TabIndex = 15
        Me.AgentFaxNo.Text = "(___)___-____"
        Me.AgentFaxNo.TextBoxType = MiteTix.Controls.MaskedTextBoxType.PhoneNumber
        Me.AgentFaxNo.Value = ""
        Me.AgentFaxNo.ValueSlient = ""
        '
        'AgentCellNo
        '
        Me.AgentCellNo.Caption = ""
        Me.AgentCellNo.ControlType = MiteTix.Controls.ControlType.None
        Me.AgentCellNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.AgentCellNo.Language = MiteTix.Controls.LanguageTypes.English
        Me.AgentCellNo.Location = New System.Drawing.Point(352, 136)
        Me.AgentCellNo.Mask = "(###)###-####"
        Me.AgentCellNo.Name = "AgentCellNo"
        Me.AgentCellNo.PromptValues = Nothing
        Me.AgentCellNo.Size = New System.Drawing.Size(160, 20)
        Me.AgentCellNo.StatusBarControl = Nothing
        Me.AgentCellNo.TabIndex = 16
        Me.AgentCellNo.Text = "(___)___-____"
        Me.AgentCellNo.TextBoxType = MiteTix.Controls.MaskedTextBoxType.PhoneNumber
        Me.AgentCellNo.Value = ""
        Me.AgentCellNo.ValueSlient = ""
        '
        'AgentHomeNo
        '
        Me.AgentHomeNo.Caption = ""
        Me.AgentHomeNo.ControlType = MiteTix.Controls.ControlType.None
        Me.AgentHomeNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.AgentHomeNo.Language = MiteTix.Controls.LanguageTypes.English
        Me.AgentHomeNo.Location = New System.Drawing.Point(352, 160)
        Me.AgentHomeNo.Mask = "(###)###-####"
        Me.AgentHomeNo.Name = "AgentHomeNo"
        Me.AgentHomeNo.PromptValues = Nothing
        Me.AgentHomeNo.Size = New System.Drawing.Size(160, 20)
        Me.AgentHomeNo.StatusBarControl = Nothing
        Me.AgentHomeNo.TabIndex = 17
        Me.AgentHomeNo.Text = "(___)___-____"
        Me.AgentHomeNo.TextBoxType = MiteTix.Controls.MaskedTextBoxType.PhoneNumber
        Me.AgentHomeNo.Value = ""
        Me.AgentHomeNo.ValueSlient = ""
        '
        'cboAgentCode
        '
        Me.cboAgentCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAgentCode.Location = New System.Drawing.Point(104, 16)
        Me.cboAgentCode.Name = "cboAgentCode"
        Me.cboAgentCode.Size = New System.Drawing.Size(136, 21)
        Me.cboAgentCode.TabIndex = 0
        '
        'AgentInfoDBForm2
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(520, 294)
        Me.Controls.Add(Me.btnNew)
        Me.Controls.Add(Me.cboAgentCode)
        Me.Controls.Add(Me.AgentHomeNo)
        Me.Controls.Add(Me.AgentCellNo)
        Me.Controls.Add(Me.AgentFaxNo)
        Me.Controls.Add(Me.AgentBusPhNo)
        Me.Controls.Add(Me.AgentCode)
        Me.Controls.Add(Me.lblAgentCode)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.AgentProvince)
        Me.Controls.Add(Me.lblProvince)
        Me.Controls.Add(Me.AgentBusPhNoExt)
        Me.Controls.Add(Me.lblOfficeTelExt)
        Me.Controls.Add(Me.AgentEmail)
        Me.Controls.Add(Me.lblEmail)
        Me.Controls.Add(Me.lblHomeTel)
        Me.Controls.Add(Me.lblCellular)
        Me.Controls.Add(Me.lblFax)
        Me.Controls.Add(Me.lblOfficeTel)
        Me.Controls.Add(Me.AgentPostalCode)
        Me.Controls.Add(Me.lblPostalCode)
        Me.Controls.Add(Me.AgentCity)
        Me.Controls.Add(Me.lblCity)
        Me.Controls.Add(Me.AgentAddress3)
        Me.Controls.Add(Me.lblAddress3)
        Me.Controls.Add(Me.AgentAddress2)
        Me.Controls.Add(Me.lblAddress2)
        Me.Controls.Add(Me.AgentAddress1)
        Me.Controls.Add(Me.lblAddress1)
        Me.Controls.Add(Me.Agency)
        Me.Controls.Add(Me.lblAgency)
        Me.Controls.Add(Me.lblQualification)
        Me.Controls.Add(Me.AgentQualification)
        Me.Controls.Add(Me.lblLastName)
        Me.Controls.Add(Me.AgentLName)
        Me.Controls.Add(Me.lblInitial)
        Me.Controls.Add(Me.AgentInitial)
        Me.Controls.Add(Me.lblFirstName)
        Me.Controls.Add(Me.AgentFName)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.AgentTitle)
        Me.Controls.Add(Me.lblAgentName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.TitleEx1.SetLanguage(Me, True)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AgentInfoDBForm2"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "AgentInfo"
        Me.ResumeLayout(False)

    End Sub

End Class
