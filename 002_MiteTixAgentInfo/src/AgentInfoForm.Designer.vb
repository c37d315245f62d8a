Partial Class AgentInfoForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblAgentName = New Controls.Label()
        Me.AgentTitle = New Controls.TextBoxString()
        Me.lblTitle = New Controls.Label()
        Me.lblFirstName = New Controls.Label()
        Me.AgentFName = New Controls.TextBoxString()
        Me.lblInitial = New Controls.Label()
        Me.AgentInitial = New Controls.TextBoxString()
        Me.lblLastName = New Controls.Label()
        Me.AgentLName = New Controls.TextBoxString()
        Me.lblQualification = New Controls.Label()
        Me.AgentQualification = New Controls.TextBoxString()
        Me.lblAgency = New Controls.Label()
        Me.Agency = New Controls.TextBoxString()
        Me.AgentAddress1 = New Controls.TextBoxString()
        Me.lblAddress1 = New Controls.Label()
        Me.AgentAddress2 = New Controls.TextBoxString()
        Me.lblAddress2 = New Controls.Label()
        Me.AgentAddress3 = New Controls.TextBoxString()
        Me.lblAddress3 = New Controls.Label()
        Me.AgentCity = New Controls.TextBoxString()
        Me.lblCity = New Controls.Label()
        Me.AgentPostalCode = New Controls.TextBoxString()
        Me.lblPostalCode = New Controls.Label()
        Me.lblHomeTel = New Controls.Label()
        Me.lblCellular = New Controls.Label()
        Me.lblFax = New Controls.Label()
        Me.lblOfficeTel = New Controls.Label()
        Me.AgentEmail = New Controls.TextBoxString()
        Me.lblEmail = New Controls.Label()
        Me.AgentBusPhNoExt = New Controls.TextBoxString()
        Me.lblOfficeTelExt = New Controls.Label()
        Me.lblProvince = New Controls.Label()
        Me.AgentProvince = New Controls.ComboBox()
        Me.btnOK = New Controls.Button()
        Me.btnCancel = New Controls.Button()
        Me.TitleEx1 = New Controls.TitleEx()
        Me.lblAgentCode = New Controls.Label()
        Me.AgentCode = New Controls.TextBoxString()
        Me.AgentHomeNo = New Controls.TextboxMasked()
        Me.AgentCellNo = New Controls.TextboxMasked()
        Me.AgentFaxNo = New Controls.TextboxMasked()
        Me.AgentBusPhNo = New Controls.TextboxMasked()
        Me.SuspendLayout()
        '
        'lblAgentName
        '
        Me.lblAgentName.Caption = ""
        Me.lblAgentName.Language = mitetix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblAgentName, True)
        Me.lblAgentName.Location = New System.Drawing.Point(8, 72)
        Me.lblAgentName.Name = "lblAgentName"
        Me.lblAgentName.Size = New System.Drawing.Size(88, 16)
        Me.lblAgentName.TabIndex = 0
        Me.lblAgentName.Text = "Agent Name"
        '
        'AgentTitle
        '
        Me.AgentTitle.Caption = ""
        Me.AgentTitle.ContainerName = Nothing
        Me.AgentTitle.ControlType = mitetix.Controls.ControlType.Normal
        Me.AgentTitle.Description = Nothing
        Me.AgentTitle.Language = mitetix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.AgentTitle, True)
        Me.AgentTitle.Location = New System.Drawing.Point(104, 72)
        Me.AgentTitle.MaxLength = 20
        Me.AgentTitle.Name = "AgentTitle"
        Me.AgentTitle.PromptValues = Nothing
        Me.AgentTitle.RetainValue = False
        Me.AgentTitle.Size = New System.Drawing.Size(52, 20)
        Me.AgentTitle.StatusBarControl = Nothing
        Me.AgentTitle.TabIndex = 1
        Me.AgentTitle.TextBoxType = mitetix.Controls.StringTextBoxType.Title
        Me.AgentTitle.Value = ""
        Me.AgentTitle.ValueSlient = ""
        '
        'lblTitle
        '
        Me.lblTitle.Caption = ""
        Me.lblTitle.Language = mitetix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblTitle, True)
        Me.lblTitle.Location = New System.Drawing.Point(104, 56)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(40, 16)
        Me.lblTitle.TabIndex = 2
        Me.lblTitle.Text = "Title"
        '
        'lblFirstName
        '
        Me.lblFirstName.Caption = ""
        Me.lblFirstName.Language = mitetix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblFirstName, True)
        Me.lblFirstName.Location = New System.Drawing.Point(160, 56)
        Me.lblFirstName.Name = "lblFirstName"
        Me.lblFirstName.Size = New System.Drawing.Size(104, 16)
        Me.lblFirstName.TabIndex = 4
        Me.lblFirstName.Text = "First Name"
        '
        'AgentFName
        '
        Me.AgentFName.Caption = ""
        Me.AgentFName.ContainerName = Nothing
        Me.AgentFName.ControlType = mitetix.Controls.ControlType.Normal
        Me.AgentFName.Description = Nothing
        Me.AgentFName.Language = mitetix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.AgentFName, True)
        Me.AgentFName.Location = New System.Drawing.Point(160, 72)
        Me.AgentFName.MaxLength = 25
        Me.AgentFName.Name = "AgentFName"
        Me.AgentFName.PromptValues = Nothing
        Me.AgentFName.RetainValue = False
        Me.AgentFName.Size = New System.Drawing.Size(124, 20)
        Me.AgentFName.StatusBarControl = Nothing
        Me.AgentFName.TabIndex = 3
        Me.AgentFName.TextBoxType = mitetix.Controls.StringTextBoxType.FirstName
        Me.AgentFName.Value = ""
        Me.AgentFName.ValueSlient = ""
        '
        'lblInitial
        '
        Me.lblInitial.Caption = ""
        Me.lblInitial.Language = mitetix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblInitial, True)
        Me.lblInitial.Location = New System.Drawing.Point(288, 56)
        Me.lblInitial.Name = "lblInitial"
        Me.lblInitial.Size = New System.Drawing.Size(32, 16)
        Me.lblInitial.TabIndex = 6
        Me.lblInitial.Text = "Initial"
        '
        'AgentInitial
        '
        Me.AgentInitial.Caption = ""
        Me.AgentInitial.ContainerName = Nothing
        Me.AgentInitial.ControlType = mitetix.Controls.ControlType.Normal
        Me.AgentInitial.Description = Nothing
        Me.AgentInitial.Language = mitetix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.AgentInitial, True)
        Me.AgentInitial.Location = New System.Drawing.Point(288, 72)
        Me.AgentInitial.MaxLength = 1
        Me.AgentInitial.Name = "AgentInitial"
        Me.AgentInitial.PromptValues = Nothing
        Me.AgentInitial.RetainValue = False
        Me.AgentInitial.Size = New System.Drawing.Size(32, 20)
        Me.AgentInitial.StatusBarControl = Nothing
        Me.AgentInitial.TabIndex = 5
        Me.AgentInitial.TextBoxType = mitetix.Controls.StringTextBoxType.Title
        Me.AgentInitial.Value = ""
        Me.AgentInitial.ValueSlient = ""
        '
        'lblLastName
        '
        Me.lblLastName.Caption = ""
        Me.lblLastName.Language = mitetix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblLastName, True)
        Me.lblLastName.Location = New System.Drawing.Point(324, 56)
        Me.lblLastName.Name = "lblLastName"
        Me.lblLastName.Size = New System.Drawing.Size(104, 16)
        Me.lblLastName.TabIndex = 8
        Me.lblLastName.Text = "Last Name"
        '
        'AgentLName
        '
        Me.AgentLName.Caption = ""
        Me.AgentLName.ContainerName = Nothing
        Me.AgentLName.ControlType = mitetix.Controls.ControlType.Normal
        Me.AgentLName.Description = Nothing
        Me.AgentLName.Language = mitetix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.AgentLName, True)
        Me.AgentLName.Location = New System.Drawing.Point(324, 72)
        Me.AgentLName.MaxLength = 25
        Me.AgentLName.Name = "AgentLName"
        Me.AgentLName.PromptValues = Nothing
        Me.AgentLName.RetainValue = False
        Me.AgentLName.Size = New System.Drawing.Size(124, 20)
        Me.AgentLName.StatusBarControl = Nothing
        Me.AgentLName.TabIndex = 7
        Me.AgentLName.TextBoxType = mitetix.Controls.StringTextBoxType.FirstName
        Me.AgentLName.Value = ""
        Me.AgentLName.ValueSlient = ""
        '
        'lblQualification
        '
        Me.lblQualification.Caption = ""
        Me.lblQualification.Language = mitetix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblQualification, True)
        Me.lblQualification.Location = New System.Drawing.Point(452, 56)
        Me.lblQualification.Name = "lblQualification"
        Me.lblQualification.Size = New System.Drawing.Size(68, 16)
        Me.lblQualification.TabIndex = 10
        Me.lblQualification.Text = "Qualification"
        Me.lblQualification.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'AgentQualification
        '
        Me.AgentQualification.Caption = ""
        Me.AgentQualification.ContainerName = Nothing
        Me.AgentQualification.ControlType = mitetix.Controls.ControlType.Normal
        Me.AgentQualification.Description = Nothing
        Me.AgentQualification.Language = mitetix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.AgentQualification, True)
        Me.AgentQualification.Location = New System.Drawing.Point(452, 72)
        Me.AgentQualification.MaxLength = 25
        Me.AgentQualification.Name = "AgentQualification"
        Me.AgentQualification.PromptValues = Nothing
        Me.AgentQualification.RetainValue = False
        Me.AgentQualification.Size = New System.Drawing.Size(64, 20)
        Me.AgentQualification.StatusBarControl = Nothing
        Me.AgentQualification.TabIndex = 9
        Me.AgentQualification.TextBoxType = mitetix.Controls.StringTextBoxType.Title
        Me.AgentQualification.Value = ""
        Me.AgentQualification.ValueSlient = ""
        '
        'lblAgency
        '
        Me.lblAgency.Caption = ""
        Me.lblAgency.Language = mitetix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblAgency, True)
        Me.lblAgency.Location = New System.Drawing.Point(8, 96)
        Me.lblAgency.Name = "lblAgency"
        Me.lblAgency.Size = New System.Drawing.Size(88, 16)
        Me.lblAgency.TabIndex = 11
        Me.lblAgency.Text = "Agency"
        '
        'Agency
        '
        Me.Agency.Caption = ""
        Me.Agency.ContainerName = Nothing
        Me.Agency.ControlType = mitetix.Controls.ControlType.Normal
        Me.Agency.Description = Nothing
        Me.Agency.Language = mitetix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.Agency, True)
        Me.Agency.Location = New System.Drawing.Point(104, 96)
        Me.Agency.MaxLength = 50
        Me.Agency.Name = "Agency"
        Me.Agency.PromptValues = Nothing
        Me.Agency.RetainValue = False
        Me.Agency.Size = New System.Drawing.Size(140, 20)
        Me.Agency.StatusBarControl = Nothing
        Me.Agency.TabIndex = 12
        Me.Agency.TextBoxType = mitetix.Controls.StringTextBoxType.Title
        Me.Agency.Value = ""
        Me.Agency.ValueSlient = ""
        '
        'AgentAddress1
        '
        Me.AgentAddress1.Caption = ""
        Me.AgentAddress1.ContainerName = Nothing
        Me.AgentAddress1.ControlType = mitetix.Controls.ControlType.Normal
        Me.AgentAddress1.Description = Nothing
        Me.AgentAddress1.Language = mitetix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.AgentAddress1, True)
        Me.AgentAddress1.Location = New System.Drawing.Point(104, 120)
        Me.AgentAddress1.MaxLength = 25
        Me.AgentAddress1.Name = "AgentAddress1"
        Me.AgentAddress1.PromptValues = Nothing
        Me.AgentAddress1.RetainValue = False
        Me.AgentAddress1.Size = New System.Drawing.Size(140, 20)
        Me.AgentAddress1.StatusBarControl = Nothing
        Me.AgentAddress1.TabIndex = 14
        Me.AgentAddress1.TextBoxType = mitetix.Controls.StringTextBoxType.Title
        Me.AgentAddress1.Value = ""
        Me.AgentAddress1.ValueSlient = ""
        '
        'lblAddress1
        '
        Me.lblAddress1.Caption = ""
        Me.lblAddress1.Language = mitetix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblAddress1, True)
        Me.lblAddress1.Location = New System.Drawing.Point(8, 120)
        Me.lblAddress1.Name = "lblAddress1"
        Me.lblAddress1.Size = New System.Drawing.Size(88, 16)
        Me.lblAddress1.TabIndex = 13
        Me.lblAddress1.Text = "Address Line 1"
        '
        'AgentAddress2
        '
        Me.AgentAddress2.Caption = ""
        Me.AgentAddress2.ContainerName = Nothing
        Me.AgentAddress2.ControlType = mitetix.Controls.ControlType.Normal
        Me.AgentAddress2.Description = Nothing
        Me.AgentAddress2.Language = mitetix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.AgentAddress2, True)
        Me.AgentAddress2.Location = New System.Drawing.Point(104, 144)
        Me.AgentAddress2.MaxLength = 25
        Me.AgentAddress2.Name = "AgentAddress2"
        Me.AgentAddress2.PromptValues = Nothing
        Me.AgentAddress2.RetainValue = False
        Me.AgentAddress2.Size = New System.Drawing.Size(140, 20)
        Me.AgentAddress2.StatusBarControl = Nothing
        Me.AgentAddress2.TabIndex = 16
        Me.AgentAddress2.TextBoxType = mitetix.Controls.StringTextBoxType.Title
        Me.AgentAddress2.Value = ""
        Me.AgentAddress2.ValueSlient = ""
        '
        'lblAddress2
        '
        Me.lblAddress2.Caption = ""
        Me.lblAddress2.Language = mitetix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblAddress2, True)
        Me.lblAddress2.Location = New System.Drawing.Point(8, 144)
        Me.lblAddress2.Name = "lblAddress2"
        Me.lblAddress2.Size = New System.Drawing.Size(88, 16)
        Me.lblAddress2.TabIndex = 15
        Me.lblAddress2.Text = "Address Line 2"
        '
        'AgentAddress3
        '
        Me.AgentAddress3.Caption = ""
        Me.AgentAddress3.ContainerName = Nothing
        Me.AgentAddress3.ControlType = mitetix.Controls.ControlType.Normal
        Me.AgentAddress3.Description = Nothing
        Me.AgentAddress3.Language = mitetix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.AgentAddress3, True)
        Me.AgentAddress3.Location = New System.Drawing.Point(104, 168)
        Me.AgentAddress3.MaxLength = 25
        Me.AgentAddress3.Name = "AgentAddress3"
        Me.AgentAddress3.PromptValues = Nothing
        Me.AgentAddress3.RetainValue = False
        Me.AgentAddress3.Size = New System.Drawing.Size(140, 20)
        Me.AgentAddress3.StatusBarControl = Nothing
        Me.AgentAddress3.TabIndex = 18
        Me.AgentAddress3.TextBoxType = mitetix.Controls.StringTextBoxType.Title
        Me.AgentAddress3.Value = ""
        Me.AgentAddress3.ValueSlient = ""
        '
        'lblAddress3
        '
        Me.lblAddress3.Caption = ""
        Me.lblAddress3.Language = mitetix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblAddress3, True)
        Me.lblAddress3.Location = New System.Drawing.Point(8, 168)
        Me.lblAddress3.Name = "lblAddress3"
        Me.lblAddress3.Size = New System.Drawing.Size(88, 16)
        Me.lblAddress3.TabIndex = 17
        Me.lblAddress3.Text = "Address Line 3"
        '
        'AgentCity
        '
        Me.AgentCity.Caption = ""
        Me.AgentCity.ContainerName = Nothing
        Me.AgentCity.ControlType = mitetix.Controls.ControlType.Normal
        Me.AgentCity.Description = Nothing
        Me.AgentCity.Language = mitetix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.AgentCity, True)
        Me.AgentCity.Location = New System.Drawing.Point(104, 192)
        Me.AgentCity.MaxLength = 25
        Me.AgentCity.Name = "AgentCity"
        Me.AgentCity.PromptValues = Nothing
        Me.AgentCity.RetainValue = False
        Me.AgentCity.Size = New System.Drawing.Size(140, 20)
        Me.AgentCity.StatusBarControl = Nothing
        Me.AgentCity.TabIndex = 20
        Me.AgentCity.TextBoxType = mitetix.Controls.StringTextBoxType.Title
        Me.AgentCity.Value = ""
        Me.AgentCity.ValueSlient = ""
        '
        'lblCity
        '
        Me.lblCity.Caption = ""
        Me.lblCity.Language = mitetix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblCity, True)
        Me.lblCity.Location = New System.Drawing.Point(8, 192)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.Size = New System.Drawing.Size(88, 16)
        Me.lblCity.TabIndex = 19
        Me.lblCity.Text = "City"
        '
        'AgentPostalCode
        '
        Me.AgentPostalCode.AllowEmpty = True
        Me.AgentPostalCode.Caption = ""
        Me.AgentPostalCode.ContainerName = Nothing
        Me.AgentPostalCode.ControlType = mitetix.Controls.ControlType.Normal
        Me.AgentPostalCode.Description = Nothing
        Me.AgentPostalCode.Language = mitetix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.AgentPostalCode, True)
        Me.AgentPostalCode.Location = New System.Drawing.Point(104, 240)
        Me.AgentPostalCode.MaxLength = 7
        Me.AgentPostalCode.Name = "AgentPostalCode"
        Me.AgentPostalCode.PromptValues = Nothing
        Me.AgentPostalCode.RetainValue = False
        Me.AgentPostalCode.Size = New System.Drawing.Size(64, 20)
        Me.AgentPostalCode.StatusBarControl = Nothing
        Me.AgentPostalCode.TabIndex = 24
        Me.AgentPostalCode.TextBoxType = mitetix.Controls.StringTextBoxType.PostalCode
        Me.AgentPostalCode.Value = ""
        Me.AgentPostalCode.ValueSlient = ""
        '
        'lblPostalCode
        '
        Me.lblPostalCode.Caption = ""
        Me.lblPostalCode.Language = mitetix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblPostalCode, True)
        Me.lblPostalCode.Location = New System.Drawing.Point(8, 240)
        Me.lblPostalCode.Name = "lblPostalCode"
        Me.lblPostalCode.Size = New System.Drawing.Size(88, 16)
        Me.lblPostalCode.TabIndex = 21
        Me.lblPostalCode.Text = "Postal Code"
        '
        'lblHomeTel
        '
        Me.lblHomeTel.Caption = ""
        Me.lblHomeTel.Language = mitetix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblHomeTel, True)
        Me.lblHomeTel.Location = New System.Drawing.Point(276, 168)
        Me.lblHomeTel.Name = "lblHomeTel"
        Me.lblHomeTel.Size = New System.Drawing.Size(64, 16)
        Me.lblHomeTel.TabIndex = 29
        Me.lblHomeTel.Text = "Home Tel."
        '
        'lblCellular
        '
        Me.lblCellular.Caption = ""
        Me.lblCellular.Language = mitetix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblCellular, True)
        Me.lblCellular.Location = New System.Drawing.Point(276, 144)
        Me.lblCellular.Name = "lblCellular"
        Me.lblCellular.Size = New System.Drawing.Size(64, 16)
        Me.lblCellular.TabIndex = 27
        Me.lblCellular.Text = "Cellular"
        '
        'lblFax
        '
        Me.lblFax.Caption = ""
        Me.lblFax.Language = mitetix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblFax, True)
        Me.lblFax.Location = New System.Drawing.Point(276, 120)
        Me.lblFax.Name = "lblFax"
        Me.lblFax.Size = New System.Drawing.Size(64, 16)
        Me.lblFax.TabIndex = 25
        Me.lblFax.Text = "Fax"
        '
        'lblOfficeTel
        '
        Me.lblOfficeTel.Caption = ""
        Me.lblOfficeTel.Language = mitetix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblOfficeTel, True)
        Me.lblOfficeTel.Location = New System.Drawing.Point(276, 96)
        Me.lblOfficeTel.Name = "lblOfficeTel"
        Me.lblOfficeTel.Size = New System.Drawing.Size(72, 16)
        Me.lblOfficeTel.TabIndex = 23
        Me.lblOfficeTel.Text = "Office Tel."
        '
        'AgentEmail
        '
        Me.AgentEmail.AllowEmpty = True
        Me.AgentEmail.Caption = ""
        Me.AgentEmail.ContainerName = Nothing
        Me.AgentEmail.ControlType = mitetix.Controls.ControlType.Normal
        Me.AgentEmail.Description = Nothing
        Me.AgentEmail.Language = mitetix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.AgentEmail, True)
        Me.AgentEmail.Location = New System.Drawing.Point(344, 192)
        Me.AgentEmail.MaxLength = 50
        Me.AgentEmail.Name = "AgentEmail"
        Me.AgentEmail.PromptValues = Nothing
        Me.AgentEmail.RetainValue = False
        Me.AgentEmail.Size = New System.Drawing.Size(172, 20)
        Me.AgentEmail.StatusBarControl = Nothing
        Me.AgentEmail.TabIndex = 32
        Me.AgentEmail.TextBoxType = mitetix.Controls.StringTextBoxType.Title
        Me.AgentEmail.Value = ""
        Me.AgentEmail.ValueSlient = ""
        '
        'lblEmail
        '
        Me.lblEmail.Caption = ""
        Me.lblEmail.Language = mitetix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblEmail, True)
        Me.lblEmail.Location = New System.Drawing.Point(276, 192)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(64, 16)
        Me.lblEmail.TabIndex = 31
        Me.lblEmail.Text = "E-mail"
        '
        'AgentBusPhNoExt
        '
        Me.AgentBusPhNoExt.AllowEmpty = True
        Me.AgentBusPhNoExt.Caption = ""
        Me.AgentBusPhNoExt.ContainerName = Nothing
        Me.AgentBusPhNoExt.ControlType = mitetix.Controls.ControlType.Normal
        Me.AgentBusPhNoExt.Description = Nothing
        Me.AgentBusPhNoExt.Language = mitetix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.AgentBusPhNoExt, True)
        Me.AgentBusPhNoExt.Location = New System.Drawing.Point(476, 96)
        Me.AgentBusPhNoExt.MaxLength = 5
        Me.AgentBusPhNoExt.Name = "AgentBusPhNoExt"
        Me.AgentBusPhNoExt.PromptValues = Nothing
        Me.AgentBusPhNoExt.RetainValue = False
        Me.AgentBusPhNoExt.Size = New System.Drawing.Size(40, 20)
        Me.AgentBusPhNoExt.StatusBarControl = Nothing
        Me.AgentBusPhNoExt.TabIndex = 26
        Me.AgentBusPhNoExt.TextBoxType = mitetix.Controls.StringTextBoxType.AreaCode
        Me.AgentBusPhNoExt.Value = ""
        Me.AgentBusPhNoExt.ValueSlient = ""
        '
        'lblOfficeTelExt
        '
        Me.lblOfficeTelExt.Caption = ""
        Me.lblOfficeTelExt.Language = mitetix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblOfficeTelExt, True)
        Me.lblOfficeTelExt.Location = New System.Drawing.Point(440, 96)
        Me.lblOfficeTelExt.Name = "lblOfficeTelExt"
        Me.lblOfficeTelExt.Size = New System.Drawing.Size(36, 16)
        Me.lblOfficeTelExt.TabIndex = 33
        Me.lblOfficeTelExt.Text = "Ext"
        '
        'lblProvince
        '
        Me.lblProvince.Caption = ""
        Me.lblProvince.Language = mitetix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblProvince, True)
        Me.lblProvince.Location = New System.Drawing.Point(8, 216)
        Me.lblProvince.Name = "lblProvince"
        Me.lblProvince.Size = New System.Drawing.Size(88, 16)
        Me.lblProvince.TabIndex = 35
        Me.lblProvince.Text = "Province"
        '
        'AgentProvince
        '
        Me.AgentProvince.Caption = ""
        Me.AgentProvince.ContainerName = Nothing
        Me.AgentProvince.ControlType = mitetix.Controls.ControlType.Normal
        Me.AgentProvince.Description = Nothing
        Me.AgentProvince.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TitleEx1.SetLanguage(Me.AgentProvince, True)
        Me.AgentProvince.Language = mitetix.Controls.LanguageTypes.English
        Me.AgentProvince.Location = New System.Drawing.Point(104, 216)
        Me.AgentProvince.Name = "AgentProvince"
        Me.AgentProvince.PromptValues = Nothing
        Me.AgentProvince.RetainValue = False
        Me.AgentProvince.SelectedChoiceID = ""
        Me.AgentProvince.Size = New System.Drawing.Size(140, 21)
        Me.AgentProvince.StatusBarControl = Nothing
        Me.AgentProvince.TabIndex = 22
        '
        'btnOK
        '
        Me.btnOK.Caption = ""
        Me.btnOK.ControlType = mitetix.Controls.ControlType.Normal
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.TitleEx1.SetLanguage(Me.btnOK, True)
        Me.btnOK.Language = mitetix.Controls.LanguageTypes.English
        Me.btnOK.Location = New System.Drawing.Point(328, 256)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.PromptValues = Nothing
        Me.btnOK.Size = New System.Drawing.Size(88, 32)
        Me.btnOK.StatusBarControl = Nothing
        Me.btnOK.TabIndex = 38
        Me.btnOK.Text = "&OK"
        '
        'btnCancel
        '
        Me.btnCancel.Caption = ""
        Me.btnCancel.ControlType = mitetix.Controls.ControlType.Normal
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.TitleEx1.SetLanguage(Me.btnCancel, True)
        Me.btnCancel.Language = mitetix.Controls.LanguageTypes.English
        Me.btnCancel.Location = New System.Drawing.Point(424, 256)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.PromptValues = Nothing
        Me.btnCancel.Size = New System.Drawing.Size(88, 32)
        Me.btnCancel.StatusBarControl = Nothing
        Me.btnCancel.TabIndex = 39
        Me.btnCancel.Text = "&Cancel"
        '
        'TitleEx1
        '
        Me.TitleEx1.BehaviorOne = False
        Me.TitleEx1.ConnectionString = Nothing
        Me.TitleEx1.Language = mitetix.Controls.LanguageTypes.English
        '
        'lblAgentCode
        '
        Me.lblAgentCode.Caption = ""
        Me.lblAgentCode.Language = mitetix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblAgentCode, True)
        Me.lblAgentCode.Location = New System.Drawing.Point(8, 24)
        Me.lblAgentCode.Name = "lblAgentCode"
        Me.lblAgentCode.Size = New System.Drawing.Size(88, 16)
        Me.lblAgentCode.TabIndex = 41
        Me.lblAgentCode.Text = "Agent Code"
        '
        'AgentCode
        '
        Me.AgentCode.Caption = ""
        Me.AgentCode.ContainerName = Nothing
        Me.AgentCode.ControlType = mitetix.Controls.ControlType.Normal
        Me.AgentCode.Description = Nothing
        Me.AgentCode.Language = mitetix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.AgentCode, True)
        Me.AgentCode.Location = New System.Drawing.Point(104, 20)
        Me.AgentCode.MaxLength = 6
        Me.AgentCode.Name = "AgentCode"
        Me.AgentCode.PromptValues = Nothing
        Me.AgentCode.RetainValue = False
        Me.AgentCode.Size = New System.Drawing.Size(124, 20)
        Me.AgentCode.StatusBarControl = Nothing
        Me.AgentCode.TabIndex = 0
        Me.AgentCode.TextBoxType = mitetix.Controls.StringTextBoxType.AreaCode
        Me.AgentCode.Value = ""
        Me.AgentCode.ValueSlient = ""
        '
        'AgentHomeNo
        '
        Me.AgentHomeNo.Caption = ""
        Me.AgentHomeNo.ControlType = mitetix.Controls.ControlType.Normal
        Me.AgentHomeNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.AgentHomeNo.Language = mitetix.Controls.LanguageTypes.English
        Me.AgentHomeNo.Location = New System.Drawing.Point(344, 168)
        Me.AgentHomeNo.Mask = "(###)###-####"
        Me.AgentHomeNo.MaxLength = 31
        Me.AgentHomeNo.Name = "AgentHomeNo"
        Me.AgentHomeNo.PromptValues = Nothing
        Me.AgentHomeNo.Size = New System.Drawing.Size(172, 20)
        Me.AgentHomeNo.StatusBarControl = Nothing
        Me.AgentHomeNo.TabIndex = 31
        Me.AgentHomeNo.Text = "(___)___-____"
        Me.AgentHomeNo.TextBoxType = mitetix.Controls.MaskedTextBoxType.OfficePhone
        Me.AgentHomeNo.Value = ""
        Me.AgentHomeNo.ValueSlient = ""
        '
        'AgentCellNo
        '
        Me.AgentCellNo.Caption = ""
        Me.AgentCellNo.ControlType = mitetix.Controls.ControlType.Normal
        Me.AgentCellNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.AgentCellNo.Language = mitetix.Controls.LanguageTypes.English
        Me.AgentCellNo.Location = New System.Drawing.Point(344, 144)
        Me.AgentCellNo.Mask = "(###)###-####"
        Me.AgentCellNo.MaxLength = 29
        Me.AgentCellNo.Name = "AgentCellNo"
        Me.AgentCellNo.PromptValues = Nothing
        Me.AgentCellNo.Size = New System.Drawing.Size(172, 20)
        Me.AgentCellNo.StatusBarControl = Nothing
        Me.AgentCellNo.TabIndex = 29
        Me.AgentCellNo.Text = "(___)___-____"
        Me.AgentCellNo.TextBoxType = mitetix.Controls.MaskedTextBoxType.OfficePhone
        Me.AgentCellNo.Value = ""
        Me.AgentCellNo.ValueSlient = ""
        '
        'AgentFaxNo
        '
        Me.AgentFaxNo.Caption = ""
        Me.AgentFaxNo.ControlType = mitetix.Controls.ControlType.Normal
        Me.AgentFaxNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.AgentFaxNo.Language = mitetix.Controls.LanguageTypes.English
        Me.AgentFaxNo.Location = New System.Drawing.Point(344, 120)
        Me.AgentFaxNo.Mask = "(###)###-####"
        Me.AgentFaxNo.MaxLength = 27
        Me.AgentFaxNo.Name = "AgentFaxNo"
        Me.AgentFaxNo.PromptValues = Nothing
        Me.AgentFaxNo.Size = New System.Drawing.Size(172, 20)
        Me.AgentFaxNo.StatusBarControl = Nothing
        Me.AgentFaxNo.TabIndex = 27
        Me.AgentFaxNo.Text = "(___)___-____"
        Me.AgentFaxNo.TextBoxType = mitetix.Controls.MaskedTextBoxType.OfficePhone
        Me.AgentFaxNo.Value = ""
        Me.AgentFaxNo.ValueSlient = ""
        '
        'AgentBusPhNo
        '
        Me.AgentBusPhNo.Caption = ""
        Me.AgentBusPhNo.ControlType = mitetix.Controls.ControlType.Normal
        Me.AgentBusPhNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.AgentBusPhNo.Language = mitetix.Controls.LanguageTypes.English
        Me.AgentBusPhNo.Location = New System.Drawing.Point(344, 96)
        Me.AgentBusPhNo.Mask = "(###)###-####"
        Me.AgentBusPhNo.MaxLength = 13
        Me.AgentBusPhNo.Name = "AgentBusPhNo"
        Me.AgentBusPhNo.PromptValues = Nothing
        Me.AgentBusPhNo.Size = New System.Drawing.Size(88, 20)
        Me.AgentBusPhNo.StatusBarControl = Nothing
        Me.AgentBusPhNo.TabIndex = 25
        Me.AgentBusPhNo.Text = "(___)___-____"
        Me.AgentBusPhNo.TextBoxType = mitetix.Controls.MaskedTextBoxType.OfficePhone
        Me.AgentBusPhNo.Value = ""
        Me.AgentBusPhNo.ValueSlient = ""
        '
        'AgentInfoForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(526, 300)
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
        Me.KeyPreview = True
        Me.TitleEx1.SetLanguage(Me, True)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AgentInfoForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Agent Information"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region
#Region "For Textboxes"
    Friend WithEvents lblAgentName As mitetix.Controls.Label
#End Region
#Region "For Textboxes"
    Friend WithEvents lblTitle As mitetix.Controls.Label
#End Region
#Region "For Textboxes"
    Friend WithEvents lblFirstName As mitetix.Controls.Label
#End Region
#Region "For Textboxes"
    Friend WithEvents lblInitial As mitetix.Controls.Label
#End Region
#Region "For Textboxes"
    Friend WithEvents lblLastName As mitetix.Controls.Label
#End Region
#Region "For Textboxes"
    Friend WithEvents lblQualification As mitetix.Controls.Label
#End Region
#Region "For Textboxes"
    Friend WithEvents lblAgency As mitetix.Controls.Label
#End Region
#Region "For Textboxes"
    Friend WithEvents lblAddress1 As mitetix.Controls.Label
#End Region
#Region "For Textboxes"
    Friend WithEvents lblAddress2 As mitetix.Controls.Label
#End Region
#Region "For Textboxes"
    Friend WithEvents lblAddress3 As mitetix.Controls.Label
#End Region
#Region "For Textboxes"
    Friend WithEvents lblCity As mitetix.Controls.Label
#End Region
#Region "For Maskedtextboxes"
    Friend WithEvents lblPostalCode As mitetix.Controls.Label
#End Region
#Region "For Maskedtextboxes"
    Friend WithEvents lblHomeTel As mitetix.Controls.Label
#End Region
#Region "For Maskedtextboxes"
    Friend WithEvents lblCellular As mitetix.Controls.Label
#End Region
#Region "For Maskedtextboxes"
    Friend WithEvents lblFax As mitetix.Controls.Label
#End Region
#Region "For Maskedtextboxes"
    Friend WithEvents lblOfficeTel As mitetix.Controls.Label
#End Region
#Region "For Textboxes"
    Friend WithEvents lblEmail As mitetix.Controls.Label
#End Region
#Region "For Textboxes"
    Friend WithEvents lblOfficeTelExt As mitetix.Controls.Label
#End Region
#Region "For Comboboxes"
    Friend WithEvents lblProvince As mitetix.Controls.Label
#End Region
    Friend WithEvents btnOK As mitetix.Controls.Button
    Friend WithEvents btnCancel As mitetix.Controls.Button
    Friend WithEvents TitleEx1 As mitetix.Controls.TitleEx
#Region "For Comboboxes"
    Friend WithEvents AgentProvince As mitetix.Controls.ComboBox
#End Region
#Region "For Textboxes"
    Friend WithEvents AgentTitle As mitetix.Controls.TextBoxString
#End Region
#Region "For Textboxes"
    Friend WithEvents AgentFName As mitetix.Controls.TextBoxString
#End Region
#Region "For Textboxes"
    Friend WithEvents AgentInitial As mitetix.Controls.TextBoxString
#End Region
#Region "For Textboxes"
    Friend WithEvents AgentLName As mitetix.Controls.TextBoxString
#End Region
#Region "For Textboxes"
    Friend WithEvents AgentQualification As mitetix.Controls.TextBoxString
#End Region
#Region "For Textboxes"
    Friend WithEvents Agency As mitetix.Controls.TextBoxString
#End Region
#Region "For Textboxes"
    Friend WithEvents AgentAddress1 As mitetix.Controls.TextBoxString
#End Region
#Region "For Textboxes"
    Friend WithEvents AgentAddress2 As mitetix.Controls.TextBoxString
#End Region
#Region "For Textboxes"
    Friend WithEvents AgentAddress3 As mitetix.Controls.TextBoxString
#End Region
#Region "For Textboxes"
    Friend WithEvents AgentCity As mitetix.Controls.TextBoxString
#End Region
#Region "For Maskedtextboxes"
    Friend WithEvents AgentPostalCode As mitetix.Controls.TextBoxString
#End Region
#Region "For Textboxes"
    Friend WithEvents AgentEmail As mitetix.Controls.TextBoxString
#End Region
#Region "For Maskedtextboxes"
    Friend WithEvents AgentBusPhNoExt As mitetix.Controls.TextBoxString
#End Region
    Friend WithEvents lblAgentCode As Controls.Label
#Region "For Textboxes"
    Friend WithEvents AgentCode As mitetix.Controls.TextBoxString
#End Region
#Region "For Maskedtextboxes"
    Friend WithEvents AgentHomeNo As Controls.TextboxMasked
#End Region
#Region "For Maskedtextboxes"
    Friend WithEvents AgentCellNo As Controls.TextboxMasked
#End Region
#Region "For Maskedtextboxes"
    Friend WithEvents AgentFaxNo As Controls.TextboxMasked
#End Region
    Friend WithEvents AgentBusPhNo As Controls.TextboxMasked
End Class
