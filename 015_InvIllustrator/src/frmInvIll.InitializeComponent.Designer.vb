Partial Public Class frmInvIll
    Inherits System.Windows.Forms.Form
    Friend WithEvents btnTFSAHelp As MiteTix.Controls.Button
    Friend WithEvents mnuAgentPref As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInvIll))
        Me.sbar = New System.Windows.Forms.StatusBar
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel2 = New MiteTix.Controls.StatusBarPanel4IssueDate
        Me.tbMainTB = New System.Windows.Forms.ToolBar
        Me.tbNew = New System.Windows.Forms.ToolBarButton
        Me.tbOpen = New System.Windows.Forms.ToolBarButton
        Me.tbSave = New System.Windows.Forms.ToolBarButton
        Me.tbAgent = New System.Windows.Forms.ToolBarButton
        Me.tbCalculate = New System.Windows.Forms.ToolBarButton
        Me.tbLanguage = New System.Windows.Forms.ToolBarButton
        Me.tbGMWB = New System.Windows.Forms.ToolBarButton
        Me.tbExit = New System.Windows.Forms.ToolBarButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.mnuMain = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.mnuNew = New System.Windows.Forms.MenuItem
        Me.mnuOpen = New System.Windows.Forms.MenuItem
        Me.mnuSave = New System.Windows.Forms.MenuItem
        Me.mnuFileSep2 = New System.Windows.Forms.MenuItem
        Me.mnuImport = New System.Windows.Forms.MenuItem
        Me.mnuExport = New System.Windows.Forms.MenuItem
        Me.mnuFileSep3 = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.mnuEdit = New System.Windows.Forms.MenuItem
        Me.mnuCut = New System.Windows.Forms.MenuItem
        Me.mnuCopy = New System.Windows.Forms.MenuItem
        Me.mnuPaste = New System.Windows.Forms.MenuItem
        Me.mnuView = New System.Windows.Forms.MenuItem
        Me.mnuProcess = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuOptions = New System.Windows.Forms.MenuItem
        Me.mnuAgentInfo = New System.Windows.Forms.MenuItem
        Me.mnuAgentPref = New System.Windows.Forms.MenuItem
        Me.mnuLangauge = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.mnuHelpAbout = New System.Windows.Forms.MenuItem
        Me.mnuUserGuide = New System.Windows.Forms.MenuItem
        Me.mnuDefaults = New System.Windows.Forms.MenuItem
        Me.mnuDefaultOpen1 = New System.Windows.Forms.MenuItem
        Me.mnuDefaultOpen2 = New System.Windows.Forms.MenuItem
        Me.mnuDefaultOpen3 = New System.Windows.Forms.MenuItem
        Me.mnuDefaultSave1 = New System.Windows.Forms.MenuItem
        Me.mnuDefaultSave2 = New System.Windows.Forms.MenuItem
        Me.mnuDefaultSave3 = New System.Windows.Forms.MenuItem
        Me.mnuFactory1 = New System.Windows.Forms.MenuItem
        Me.mnuFactory2 = New System.Windows.Forms.MenuItem
        Me.mnuFactory3 = New System.Windows.Forms.MenuItem
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.RequestedTabPage = New System.Windows.Forms.TabPage
        Me.PrimaryTabPage = New System.Windows.Forms.TabPage
        Me.AlternateTabPage = New System.Windows.Forms.TabPage
        Me.pctChartDW = New System.Windows.Forms.PictureBox
        Me.pctChartFV = New System.Windows.Forms.PictureBox
        Me.Logo = New System.Windows.Forms.PictureBox
        Me.Datagrid1 = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTextBoxColumn1 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn2 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn3 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn4 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn5 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn6 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.lblAgeFootNote = New System.Windows.Forms.Label
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.LogoList = New System.Windows.Forms.ImageList(Me.components)
        Me.DataGridTextBoxColumn7 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn8 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn9 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.btnF9 = New MiteTix.Controls.Button
        Me.grpShow = New MiteTix.Controls.GroupBox
        Me.rdoShowChart = New MiteTix.Controls.RadioButton
        Me.rdoShowTbl = New MiteTix.Controls.RadioButton
        Me.grpDisplayIn = New MiteTix.Controls.GroupBox
        Me.rdoDispToday = New MiteTix.Controls.RadioButton
        Me.rdoDispFuture = New MiteTix.Controls.RadioButton
        Me.grpPrdDetails = New MiteTix.Controls.GroupBox
        Me.btnProjValue = New MiteTix.Controls.Button
        Me.dpPurchaseDate = New MiteTix.Controls.DatePicker2
        Me.lblPurchaseDate = New MiteTix.Controls.Label
        Me.dpIllustrationDate = New MiteTix.Controls.DatePicker2
        Me.txtLumpSumPayoutMonth = New MiteTix.Controls.TextBoxString
        Me.txtLumpSumDepositMonth = New MiteTix.Controls.TextBoxString
        Me.ACEAdHocPayout = New MiteTix.Controls.ArrayContainerEx
        Me.ACEAdHocPremium = New MiteTix.Controls.ArrayContainerEx
        Me.pnlAccProduct = New System.Windows.Forms.Panel
        Me.btnTFSAHelp = New MiteTix.Controls.Button
        Me.txtSubDepIndRt = New MiteTix.Controls.TextBoxNumber
        Me.txtAccReqRt = New MiteTix.Controls.TextBoxNumber
        Me.dpDepositStartDate = New MiteTix.Controls.DatePicker2
        Me.lblDepositStartDate = New MiteTix.Controls.Label
        Me.txtEmplrMaxPercent = New MiteTix.Controls.TextBoxNumber
        Me.Label7 = New MiteTix.Controls.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.rdoPercent = New MiteTix.Controls.RadioButton
        Me.rdoDollars = New MiteTix.Controls.RadioButton
        Me.btnCustDep = New MiteTix.Controls.Button
        Me.txtSubDepEndAge = New MiteTix.Controls.TextBoxNumber
        Me.cboSubDepFreq = New MiteTix.Controls.ComboBox
        Me.txtSubDepAmt = New MiteTix.Controls.TextBoxNumber
        Me.txtEmplrMax = New MiteTix.Controls.TextBoxNumber
        Me.cboAccPrd = New MiteTix.Controls.ComboBox
        Me.Label29 = New MiteTix.Controls.Label
        Me.Label27 = New MiteTix.Controls.Label
        Me.Label26 = New MiteTix.Controls.Label
        Me.Label25 = New MiteTix.Controls.Label
        Me.Label13 = New MiteTix.Controls.Label
        Me.lblAccumulationProduct = New MiteTix.Controls.Label
        Me.Label10 = New MiteTix.Controls.Label
        Me.txtCurrSav = New MiteTix.Controls.TextBoxNumber
        Me.txtSavGoalAge = New MiteTix.Controls.TextBoxNumber
        Me.txtSavGoal = New MiteTix.Controls.TextBoxNumber
        Me.cboCalcKnow = New MiteTix.Controls.ComboBox
        Me.cboCalcWhat = New MiteTix.Controls.ComboBox
        Me.pnlPayout = New System.Windows.Forms.Panel
        Me.btnSpecialProv = New MiteTix.Controls.Button
        Me.dpIncomeStartDate = New MiteTix.Controls.DatePicker2
        Me.lblIncomeStartDate = New MiteTix.Controls.Label
        Me.txtSpAge = New MiteTix.Controls.DatePicker
        Me.txtIncAmt = New MiteTix.Controls.TextBoxNumber
        Me.Label19 = New MiteTix.Controls.Label
        Me.btnCustPayout = New MiteTix.Controls.Button
        Me.txtEndFdAtAge = New MiteTix.Controls.TextBoxNumber
        Me.txtEndFdVal = New MiteTix.Controls.TextBoxNumber
        Me.txtPOReqRt = New MiteTix.Controls.TextBoxNumber
        Me.txtIncIndRt = New MiteTix.Controls.TextBoxNumber
        Me.txtIncAtAge = New MiteTix.Controls.TextBoxNumber
        Me.cboPOFreq = New MiteTix.Controls.ComboBox
        Me.cboInitInc = New MiteTix.Controls.ComboBox
        Me.cboPOPrd = New MiteTix.Controls.ComboBox
        Me.Label30 = New MiteTix.Controls.Label
        Me.Label28 = New MiteTix.Controls.Label
        Me.Label21 = New MiteTix.Controls.Label
        Me.Label17 = New MiteTix.Controls.Label
        Me.Label20 = New MiteTix.Controls.Label
        Me.Label14 = New MiteTix.Controls.Label
        Me.Label8 = New MiteTix.Controls.Label
        Me.lblPayoutProduct = New MiteTix.Controls.Label
        Me.chkSpDOB = New MiteTix.Controls.CheckBox
        Me.txtIncAtAgeForCalc = New MiteTix.Controls.TextBoxNumber
        Me.Label18 = New MiteTix.Controls.Label
        Me.Label3 = New MiteTix.Controls.Label
        Me.Label5 = New MiteTix.Controls.Label
        Me.Label24 = New MiteTix.Controls.Label
        Me.Label9 = New MiteTix.Controls.Label
        Me.grpClInfo = New MiteTix.Controls.GroupBox
        Me.txtClAge = New MiteTix.Controls.DatePicker
        Me.txtClAge2 = New MiteTix.Controls.TextBoxNumber
        Me.lblClAge = New MiteTix.Controls.Label
        Me.lblDOB = New MiteTix.Controls.Label
        Me.btnMTR = New MiteTix.Controls.Button
        Me.btnProjsalary = New MiteTix.Controls.Button
        Me.txtInflationRate = New MiteTix.Controls.TextBoxNumber
        Me.lblInflationRate = New MiteTix.Controls.Label
        Me.Label1 = New MiteTix.Controls.Label
        Me.cboClProv = New MiteTix.Controls.ComboBox
        Me.txtClMTR = New MiteTix.Controls.TextBoxNumber
        Me.txtClLName = New MiteTix.Controls.TextBoxString
        Me.txtClFName = New MiteTix.Controls.TextBoxString
        Me.Label23 = New MiteTix.Controls.Label
        Me.Label4 = New MiteTix.Controls.Label
        Me.Label2 = New MiteTix.Controls.Label
        Me.TabOrderEx1 = New MiteTix.Controls.TabOrderEx
        Me.HighlightEx1 = New MiteTix.Controls.HighlightEx
        Me.TitleEx1 = New MiteTix.Controls.TitleEx
        Me.MessageEx1 = New MiteTix.Controls.MessageEx
        Me.F1HelpMessageEx1 = New MiteTix.Controls.F1HelpMessageEx
        Me.OpenCase2 = New OpenCase.OpenCase
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.AlternateTabPage.SuspendLayout()
        CType(Me.pctChartDW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctChartFV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Datagrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpShow.SuspendLayout()
        Me.grpDisplayIn.SuspendLayout()
        Me.grpPrdDetails.SuspendLayout()
        Me.pnlAccProduct.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlPayout.SuspendLayout()
        Me.grpClInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'sbar
        '
        Me.sbar.Location = New System.Drawing.Point(0, 647)
        Me.sbar.Name = "sbar"
        Me.sbar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1, Me.StatusBarPanel2})
        Me.sbar.ShowPanels = True
        Me.sbar.Size = New System.Drawing.Size(998, 28)
        Me.sbar.SizingGrip = False
        Me.sbar.TabIndex = 23
        Me.TabOrderEx1.SetTabOrder(Me.sbar, True)
        '
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPanel1.Name = "StatusBarPanel1"
        Me.StatusBarPanel1.Text = "StatusBarPanel1"
        Me.StatusBarPanel1.Width = 898
        '
        'StatusBarPanel2
        '
        Me.StatusBarPanel2.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.StatusBarPanel2.ControlType = MiteTix.Controls.ControlType.Control
        Me.StatusBarPanel2.Name = "StatusBarPanel2"
        Me.StatusBarPanel2.Text = "StatusBarPanel2"
        '
        'tbMainTB
        '
        Me.tbMainTB.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.tbMainTB.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbNew, Me.tbOpen, Me.tbSave, Me.tbAgent, Me.tbCalculate, Me.tbLanguage, Me.tbGMWB, Me.tbExit})
        Me.tbMainTB.ButtonSize = New System.Drawing.Size(80, 60)
        Me.tbMainTB.DropDownArrows = True
        Me.tbMainTB.ImageList = Me.ImageList1
        Me.tbMainTB.Location = New System.Drawing.Point(0, 0)
        Me.tbMainTB.Name = "tbMainTB"
        Me.tbMainTB.ShowToolTips = True
        Me.tbMainTB.Size = New System.Drawing.Size(998, 58)
        Me.tbMainTB.TabIndex = 22
        Me.TabOrderEx1.SetTabOrder(Me.tbMainTB, True)
        '
        'tbNew
        '
        Me.tbNew.ImageIndex = 0
        Me.tbNew.Name = "tbNew"
        Me.tbNew.Text = "New"
        '
        'tbOpen
        '
        Me.tbOpen.ImageIndex = 1
        Me.tbOpen.Name = "tbOpen"
        Me.tbOpen.Text = "Open"
        '
        'tbSave
        '
        Me.tbSave.ImageIndex = 2
        Me.tbSave.Name = "tbSave"
        Me.tbSave.Text = "Save"
        '
        'tbAgent
        '
        Me.tbAgent.ImageIndex = 3
        Me.tbAgent.Name = "tbAgent"
        Me.tbAgent.Text = "Agent Info"
        '
        'tbCalculate
        '
        Me.tbCalculate.ImageIndex = 5
        Me.tbCalculate.Name = "tbCalculate"
        Me.tbCalculate.Text = "Process"
        '
        'tbLanguage
        '
        Me.tbLanguage.ImageIndex = 7
        Me.tbLanguage.Name = "tbLanguage"
        Me.tbLanguage.Text = "en français"
        '
        'tbGMWB
        '
        Me.tbGMWB.ImageIndex = 9
        Me.tbGMWB.Name = "tbGMWB"
        Me.tbGMWB.Text = "Class Plus"
        '
        'tbExit
        '
        Me.tbExit.ImageIndex = 8
        Me.tbExit.Name = "tbExit"
        Me.tbExit.Text = "Exit"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.Images.AddStrip(New System.Drawing.Bitmap(16 * 10, 16)) 'blank images in place of the icons not in the repo
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        Me.ImageList1.Images.SetKeyName(6, "")
        Me.ImageList1.Images.SetKeyName(7, "")
        Me.ImageList1.Images.SetKeyName(8, "")
        Me.ImageList1.Images.SetKeyName(9, "ClassPlus2.ico")
        '
        'mnuMain
        '
        Me.mnuMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuEdit, Me.mnuView, Me.mnuOptions, Me.mnuHelp, Me.mnuDefaults})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNew, Me.mnuOpen, Me.mnuSave, Me.mnuFileSep2, Me.mnuImport, Me.mnuExport, Me.mnuFileSep3, Me.mnuExit})
        Me.mnuFile.Text = "&File"
        '
        'mnuNew
        '
        Me.mnuNew.Index = 0
        Me.mnuNew.Text = "&New"
        '
        'mnuOpen
        '
        Me.mnuOpen.Index = 1
        Me.mnuOpen.Text = "&Open ..."
        '
        'mnuSave
        '
        Me.mnuSave.Index = 2
        Me.mnuSave.Text = "&Save ..."
        '
        'mnuFileSep2
        '
        Me.mnuFileSep2.Index = 3
        Me.mnuFileSep2.Text = "-"
        '
        'mnuImport
        '
        Me.mnuImport.Index = 4
        Me.mnuImport.Text = "&Import"
        '
        'mnuExport
        '
        Me.mnuExport.Index = 5
        Me.mnuExport.Text = "&Export"
        '
        'mnuFileSep3
        '
        Me.mnuFileSep3.Index = 6
        Me.mnuFileSep3.Text = "-"
        '
        'mnuExit
        '
        Me.mnuExit.Index = 7
        Me.mnuExit.Text = "E&xit"
        '
        'mnuEdit
        '
        Me.mnuEdit.Index = 1
        Me.mnuEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCut, Me.mnuCopy, Me.mnuPaste})
        Me.mnuEdit.Text = "&Edit"
        '
        'mnuCut
        '
        Me.mnuCut.Index = 0
        Me.mnuCut.Text = "C&ut"
        '
        'mnuCopy
        '
        Me.mnuCopy.Index = 1
        Me.mnuCopy.Text = "&Copy"
        '
        'mnuPaste
        '
        Me.mnuPaste.Index = 2
        Me.mnuPaste.Text = "&Paste"
        '
        'mnuView
        '
        Me.mnuView.Index = 2
        Me.mnuView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuProcess, Me.MenuItem1})
        Me.mnuView.Text = "&View"
        '
        'mnuProcess
        '
        Me.mnuProcess.Index = 0
        Me.mnuProcess.Shortcut = System.Windows.Forms.Shortcut.F10
        Me.mnuProcess.Text = "Reports"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 1
        Me.MenuItem1.Shortcut = System.Windows.Forms.Shortcut.F9
        Me.MenuItem1.Text = "Calculation"
        Me.MenuItem1.Visible = False
        '
        'mnuOptions
        '
        Me.mnuOptions.Index = 3
        Me.mnuOptions.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAgentInfo, Me.mnuAgentPref, Me.mnuLangauge})
        Me.mnuOptions.Text = "Options"
        '
        'mnuAgentInfo
        '
        Me.mnuAgentInfo.Index = 0
        Me.mnuAgentInfo.Text = "Agent Information"
        '
        'mnuAgentPref
        '
        Me.mnuAgentPref.Index = 1
        Me.mnuAgentPref.Text = "Agent Pref"
        '
        'mnuLangauge
        '
        Me.mnuLangauge.Index = 2
        Me.mnuLangauge.Text = "Change Language"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 4
        Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHelpAbout, Me.mnuUserGuide})
        Me.mnuHelp.Text = "&Help"
        '
        'mnuHelpAbout
        '
        Me.mnuHelpAbout.Index = 0
        Me.mnuHelpAbout.Text = "About Investment Illustrator"
        '
        'mnuUserGuide
        '
        Me.mnuUserGuide.Index = 1
        Me.mnuUserGuide.Text = "User's Guide"
        '
        'mnuDefaults
        '
        Me.mnuDefaults.Index = 5
        Me.mnuDefaults.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuDefaultOpen1, Me.mnuDefaultOpen2, Me.mnuDefaultOpen3, Me.mnuDefaultSave1, Me.mnuDefaultSave2, Me.mnuDefaultSave3, Me.mnuFactory1, Me.mnuFactory2, Me.mnuFactory3})
        Me.mnuDefaults.Text = "Defaults"
        '
        'mnuDefaultOpen1
        '
        Me.mnuDefaultOpen1.Index = 0
        Me.mnuDefaultOpen1.Text = "Default 1"
        '
        'mnuDefaultOpen2
        '
        Me.mnuDefaultOpen2.Index = 1
        Me.mnuDefaultOpen2.Text = "Default 2"
        '
        'mnuDefaultOpen3
        '
        Me.mnuDefaultOpen3.Index = 2
        Me.mnuDefaultOpen3.Text = "Default 3"
        '
        'mnuDefaultSave1
        '
        Me.mnuDefaultSave1.Index = 3
        Me.mnuDefaultSave1.Text = "Save as Default 1"
        '
        'mnuDefaultSave2
        '
        Me.mnuDefaultSave2.Index = 4
        Me.mnuDefaultSave2.Text = "Save as Default 2"
        '
        'mnuDefaultSave3
        '
        Me.mnuDefaultSave3.Index = 5
        Me.mnuDefaultSave3.Text = "Save as Default 3"
        '
        'mnuFactory1
        '
        Me.mnuFactory1.Index = 6
        Me.mnuFactory1.Text = "Restore Default Illustration 1"
        '
        'mnuFactory2
        '
        Me.mnuFactory2.Index = 7
        Me.mnuFactory2.Text = "Restore Default Illustration 2"
        '
        'mnuFactory3
        '
        Me.mnuFactory3.Index = 8
        Me.mnuFactory3.Text = "Restore Default Illustration 3"
        '
        'TabControl1
        '
        Me.TabControl1.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.TabControl1.Controls.Add(Me.RequestedTabPage)
        Me.TabControl1.Controls.Add(Me.PrimaryTabPage)
        Me.TabControl1.Controls.Add(Me.AlternateTabPage)
        Me.TabControl1.ItemSize = New System.Drawing.Size(60, 18)
        Me.TabControl1.Location = New System.Drawing.Point(585, 112)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(408, 520)
        Me.TabControl1.TabIndex = 27
        Me.TabOrderEx1.SetTabOrder(Me.TabControl1, True)
        Me.TabControl1.TabStop = False
        '
        'RequestedTabPage
        '
        Me.RequestedTabPage.Location = New System.Drawing.Point(4, 4)
        Me.RequestedTabPage.Name = "RequestedTabPage"
        Me.RequestedTabPage.Size = New System.Drawing.Size(400, 494)
        Me.RequestedTabPage.TabIndex = 0
        Me.TabOrderEx1.SetTabOrder(Me.RequestedTabPage, True)
        Me.RequestedTabPage.Text = "Requested"
        '
        'PrimaryTabPage
        '
        Me.PrimaryTabPage.Location = New System.Drawing.Point(4, 4)
        Me.PrimaryTabPage.Name = "PrimaryTabPage"
        Me.PrimaryTabPage.Size = New System.Drawing.Size(400, 494)
        Me.PrimaryTabPage.TabIndex = 1
        Me.TabOrderEx1.SetTabOrder(Me.PrimaryTabPage, True)
        Me.PrimaryTabPage.Text = "Primary"
        '
        'AlternateTabPage
        '
        Me.AlternateTabPage.Controls.Add(Me.pctChartDW)
        Me.AlternateTabPage.Controls.Add(Me.pctChartFV)
        Me.AlternateTabPage.Location = New System.Drawing.Point(4, 4)
        Me.AlternateTabPage.Name = "AlternateTabPage"
        Me.AlternateTabPage.Size = New System.Drawing.Size(400, 494)
        Me.AlternateTabPage.TabIndex = 2
        Me.TabOrderEx1.SetTabOrder(Me.AlternateTabPage, True)
        Me.AlternateTabPage.Text = "Alternate"
        '
        'pctChartDW
        '
        Me.pctChartDW.Image = CType(resources.GetObject("pctChartDW.Image"), System.Drawing.Image)
        Me.pctChartDW.Location = New System.Drawing.Point(4, 236)
        Me.pctChartDW.Name = "pctChartDW"
        Me.pctChartDW.Size = New System.Drawing.Size(390, 230)
        Me.pctChartDW.TabIndex = 28
        Me.TabOrderEx1.SetTabOrder(Me.pctChartDW, True)
        Me.pctChartDW.TabStop = False
        Me.pctChartDW.Visible = False
        '
        'pctChartFV
        '
        Me.pctChartFV.Image = CType(resources.GetObject("pctChartFV.Image"), System.Drawing.Image)
        Me.pctChartFV.Location = New System.Drawing.Point(4, 4)
        Me.pctChartFV.Name = "pctChartFV"
        Me.pctChartFV.Size = New System.Drawing.Size(390, 230)
        Me.pctChartFV.TabIndex = 27
        Me.TabOrderEx1.SetTabOrder(Me.pctChartFV, True)
        Me.pctChartFV.TabStop = False
        Me.pctChartFV.Visible = False
        '
        'Logo
        '
        Me.Logo.Location = New System.Drawing.Point(790, 4)
        Me.Logo.Name = "Logo"
        Me.Logo.Size = New System.Drawing.Size(191, 45)
        Me.Logo.TabIndex = 29
        Me.TabOrderEx1.SetTabOrder(Me.Logo, True)
        Me.Logo.TabStop = False
        '
        'Datagrid1
        '
        Me.Datagrid1.AllowNavigation = False
        Me.Datagrid1.AllowSorting = False
        Me.Datagrid1.CaptionVisible = False
        Me.Datagrid1.CausesValidation = False
        Me.Datagrid1.DataMember = ""
        Me.Datagrid1.GridLineColor = System.Drawing.SystemColors.ControlText
        Me.Datagrid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.Datagrid1.Location = New System.Drawing.Point(8, 7)
        Me.Datagrid1.Name = "Datagrid1"
        Me.Datagrid1.ReadOnly = True
        Me.Datagrid1.Size = New System.Drawing.Size(384, 480)
        Me.Datagrid1.TabIndex = 10
        Me.Datagrid1.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        Me.TabOrderEx1.SetTabOrder(Me.Datagrid1, True)
        Me.Datagrid1.TabStop = False
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.AllowSorting = False
        Me.DataGridTableStyle1.DataGrid = Me.Datagrid1
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.DataGridTextBoxColumn1, Me.DataGridTextBoxColumn2, Me.DataGridTextBoxColumn3, Me.DataGridTextBoxColumn4, Me.DataGridTextBoxColumn5, Me.DataGridTextBoxColumn6})
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle1.MappingName = "ResultGrid"
        Me.DataGridTableStyle1.ReadOnly = True
        Me.DataGridTableStyle1.RowHeadersVisible = False
        '
        'DataGridTextBoxColumn1
        '
        Me.DataGridTextBoxColumn1.Format = ""
        Me.DataGridTextBoxColumn1.FormatInfo = Nothing
        Me.DataGridTextBoxColumn1.ReadOnly = True
        Me.DataGridTextBoxColumn1.Width = 75
        '
        'DataGridTextBoxColumn2
        '
        Me.DataGridTextBoxColumn2.Format = ""
        Me.DataGridTextBoxColumn2.FormatInfo = Nothing
        Me.DataGridTextBoxColumn2.ReadOnly = True
        Me.DataGridTextBoxColumn2.Width = 75
        '
        'DataGridTextBoxColumn3
        '
        Me.DataGridTextBoxColumn3.Format = ""
        Me.DataGridTextBoxColumn3.FormatInfo = Nothing
        Me.DataGridTextBoxColumn3.ReadOnly = True
        Me.DataGridTextBoxColumn3.Width = 75
        '
        'DataGridTextBoxColumn4
        '
        Me.DataGridTextBoxColumn4.Format = ""
        Me.DataGridTextBoxColumn4.FormatInfo = Nothing
        Me.DataGridTextBoxColumn4.ReadOnly = True
        Me.DataGridTextBoxColumn4.Width = 75
        '
        'DataGridTextBoxColumn5
        '
        Me.DataGridTextBoxColumn5.Format = ""
        Me.DataGridTextBoxColumn5.FormatInfo = Nothing
        Me.DataGridTextBoxColumn5.ReadOnly = True
        Me.DataGridTextBoxColumn5.Width = 75
        '
        'DataGridTextBoxColumn6
        '
        Me.DataGridTextBoxColumn6.Format = ""
        Me.DataGridTextBoxColumn6.FormatInfo = Nothing
        Me.DataGridTextBoxColumn6.ReadOnly = True
        Me.DataGridTextBoxColumn6.Width = 75
        '
        'lblAgeFootNote
        '
        Me.lblAgeFootNote.Location = New System.Drawing.Point(775, 619)
        Me.lblAgeFootNote.Name = "lblAgeFootNote"
        Me.lblAgeFootNote.Size = New System.Drawing.Size(112, 12)
        Me.lblAgeFootNote.TabIndex = 101
        Me.TabOrderEx1.SetTabOrder(Me.lblAgeFootNote, True)
        Me.lblAgeFootNote.Text = ".."
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.Images.AddStrip(New System.Drawing.Bitmap(16 * 1, 16)) 'blank images in place of the icons not in the repo
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList2.Images.SetKeyName(0, "")
        '
        'LogoList
        '
        Me.LogoList.ImageStream = CType(resources.GetObject("LogoList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.LogoList.Images.AddStrip(New System.Drawing.Bitmap(16 * 2, 16)) 'blank images in place of the icons not in the repo
        Me.LogoList.TransparentColor = System.Drawing.Color.Transparent
        Me.LogoList.Images.SetKeyName(0, "")
        Me.LogoList.Images.SetKeyName(1, "")
        '
        'DataGridTextBoxColumn7
        '
        Me.DataGridTextBoxColumn7.Format = ""
        Me.DataGridTextBoxColumn7.FormatInfo = Nothing
        Me.DataGridTextBoxColumn7.Width = 75
        '
        'DataGridTextBoxColumn8
        '
        Me.DataGridTextBoxColumn8.Format = ""
        Me.DataGridTextBoxColumn8.FormatInfo = Nothing
        Me.DataGridTextBoxColumn8.Width = 75
        '
        'DataGridTextBoxColumn9
        '
        Me.DataGridTextBoxColumn9.Format = ""
        Me.DataGridTextBoxColumn9.FormatInfo = Nothing
        Me.DataGridTextBoxColumn9.Width = 75
        '
        'Timer1
        '
        Me.Timer1.Interval = 10
        '
        'btnF9
        '
        Me.btnF9.BackColor = System.Drawing.Color.Bisque
        Me.btnF9.Caption = ""
        Me.btnF9.ControlType = MiteTix.Controls.ControlType.Control
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.btnF9, True)
        Me.btnF9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnF9.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.btnF9, True)
        Me.btnF9.Location = New System.Drawing.Point(585, 65)
        Me.MessageEx1.SetMessage(Me.btnF9, True)
        Me.btnF9.Name = "btnF9"
        Me.btnF9.PromptValues = Nothing
        Me.btnF9.Size = New System.Drawing.Size(71, 44)
        Me.btnF9.StatusBarControl = Me.sbar
        Me.btnF9.TabIndex = 28
        Me.TabOrderEx1.SetTabOrder(Me.btnF9, True)
        Me.btnF9.Text = "Button1"
        Me.btnF9.UseVisualStyleBackColor = False
        '
        'grpShow
        '
        Me.grpShow.Caption = ""
        Me.grpShow.Controls.Add(Me.rdoShowChart)
        Me.grpShow.Controls.Add(Me.rdoShowTbl)
        Me.grpShow.ControlType = MiteTix.Controls.ControlType.Control
        Me.grpShow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TitleEx1.SetLanguage(Me.grpShow, True)
        Me.grpShow.Language = MiteTix.Controls.LanguageTypes.French
        Me.grpShow.Location = New System.Drawing.Point(673, 59)
        Me.grpShow.Name = "grpShow"
        Me.grpShow.Size = New System.Drawing.Size(140, 51)
        Me.grpShow.TabIndex = 100
        Me.TabOrderEx1.SetTabOrder(Me.grpShow, True)
        Me.grpShow.TabStop = False
        Me.grpShow.Text = "Show"
        '
        'rdoShowChart
        '
        Me.rdoShowChart.Caption = ""
        Me.rdoShowChart.ControlType = MiteTix.Controls.ControlType.Control
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.rdoShowChart, True)
        Me.rdoShowChart.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.rdoShowChart, True)
        Me.rdoShowChart.Language = MiteTix.Controls.LanguageTypes.French
        Me.rdoShowChart.Location = New System.Drawing.Point(9, 30)
        Me.MessageEx1.SetMessage(Me.rdoShowChart, True)
        Me.rdoShowChart.Name = "rdoShowChart"
        Me.rdoShowChart.PromptValues = Nothing
        Me.rdoShowChart.RetainValue = False
        Me.rdoShowChart.Size = New System.Drawing.Size(96, 16)
        Me.rdoShowChart.StatusBarControl = Nothing
        Me.rdoShowChart.TabIndex = 39
        Me.TabOrderEx1.SetTabOrder(Me.rdoShowChart, True)
        Me.rdoShowChart.TabStop = True
        Me.rdoShowChart.Text = "Chart"
        Me.rdoShowChart.Value = False
        '
        'rdoShowTbl
        '
        Me.rdoShowTbl.Caption = ""
        Me.rdoShowTbl.ControlType = MiteTix.Controls.ControlType.Control
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.rdoShowTbl, True)
        Me.rdoShowTbl.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.rdoShowTbl, True)
        Me.rdoShowTbl.Language = MiteTix.Controls.LanguageTypes.French
        Me.rdoShowTbl.Location = New System.Drawing.Point(9, 13)
        Me.MessageEx1.SetMessage(Me.rdoShowTbl, True)
        Me.rdoShowTbl.Name = "rdoShowTbl"
        Me.rdoShowTbl.PromptValues = Nothing
        Me.rdoShowTbl.RetainValue = False
        Me.rdoShowTbl.Size = New System.Drawing.Size(96, 16)
        Me.rdoShowTbl.StatusBarControl = Nothing
        Me.rdoShowTbl.TabIndex = 38
        Me.TabOrderEx1.SetTabOrder(Me.rdoShowTbl, True)
        Me.rdoShowTbl.Text = "Table"
        Me.rdoShowTbl.Value = False
        '
        'grpDisplayIn
        '
        Me.grpDisplayIn.BackColor = System.Drawing.SystemColors.Control
        Me.grpDisplayIn.Caption = ""
        Me.grpDisplayIn.Controls.Add(Me.rdoDispToday)
        Me.grpDisplayIn.Controls.Add(Me.rdoDispFuture)
        Me.grpDisplayIn.ControlType = MiteTix.Controls.ControlType.Control
        Me.grpDisplayIn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.grpDisplayIn.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.grpDisplayIn, True)
        Me.grpDisplayIn.Location = New System.Drawing.Point(817, 59)
        Me.grpDisplayIn.Name = "grpDisplayIn"
        Me.grpDisplayIn.Size = New System.Drawing.Size(172, 51)
        Me.grpDisplayIn.TabIndex = 99
        Me.TabOrderEx1.SetTabOrder(Me.grpDisplayIn, True)
        Me.grpDisplayIn.TabStop = False
        Me.grpDisplayIn.Text = "Display In"
        '
        'rdoDispToday
        '
        Me.rdoDispToday.BackColor = System.Drawing.SystemColors.Control
        Me.rdoDispToday.Caption = ""
        Me.rdoDispToday.ControlType = MiteTix.Controls.ControlType.Control
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.rdoDispToday, True)
        Me.rdoDispToday.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.rdoDispToday, True)
        Me.rdoDispToday.Language = MiteTix.Controls.LanguageTypes.French
        Me.rdoDispToday.Location = New System.Drawing.Point(8, 31)
        Me.MessageEx1.SetMessage(Me.rdoDispToday, True)
        Me.rdoDispToday.Name = "rdoDispToday"
        Me.rdoDispToday.PromptValues = Nothing
        Me.rdoDispToday.RetainValue = False
        Me.rdoDispToday.Size = New System.Drawing.Size(152, 16)
        Me.rdoDispToday.StatusBarControl = Nothing
        Me.rdoDispToday.TabIndex = 37
        Me.TabOrderEx1.SetTabOrder(Me.rdoDispToday, True)
        Me.rdoDispToday.TabStop = True
        Me.rdoDispToday.Text = "Today Dollars"
        Me.rdoDispToday.UseVisualStyleBackColor = False
        Me.rdoDispToday.Value = False
        '
        'rdoDispFuture
        '
        Me.rdoDispFuture.Caption = ""
        Me.rdoDispFuture.ControlType = MiteTix.Controls.ControlType.Control
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.rdoDispFuture, True)
        Me.rdoDispFuture.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.rdoDispFuture, True)
        Me.rdoDispFuture.Language = MiteTix.Controls.LanguageTypes.French
        Me.rdoDispFuture.Location = New System.Drawing.Point(8, 13)
        Me.MessageEx1.SetMessage(Me.rdoDispFuture, True)
        Me.rdoDispFuture.Name = "rdoDispFuture"
        Me.rdoDispFuture.PromptValues = Nothing
        Me.rdoDispFuture.RetainValue = False
        Me.rdoDispFuture.Size = New System.Drawing.Size(96, 16)
        Me.rdoDispFuture.StatusBarControl = Nothing
        Me.rdoDispFuture.TabIndex = 36
        Me.TabOrderEx1.SetTabOrder(Me.rdoDispFuture, True)
        Me.rdoDispFuture.Text = "Future Dollars"
        Me.rdoDispFuture.Value = False
        '
        'grpPrdDetails
        '
        Me.grpPrdDetails.Caption = ""
        Me.grpPrdDetails.Controls.Add(Me.btnProjValue)
        Me.grpPrdDetails.Controls.Add(Me.dpPurchaseDate)
        Me.grpPrdDetails.Controls.Add(Me.lblPurchaseDate)
        Me.grpPrdDetails.Controls.Add(Me.dpIllustrationDate)
        Me.grpPrdDetails.Controls.Add(Me.txtLumpSumPayoutMonth)
        Me.grpPrdDetails.Controls.Add(Me.txtLumpSumDepositMonth)
        Me.grpPrdDetails.Controls.Add(Me.ACEAdHocPayout)
        Me.grpPrdDetails.Controls.Add(Me.ACEAdHocPremium)
        Me.grpPrdDetails.Controls.Add(Me.pnlAccProduct)
        Me.grpPrdDetails.Controls.Add(Me.txtCurrSav)
        Me.grpPrdDetails.Controls.Add(Me.txtSavGoalAge)
        Me.grpPrdDetails.Controls.Add(Me.txtSavGoal)
        Me.grpPrdDetails.Controls.Add(Me.cboCalcKnow)
        Me.grpPrdDetails.Controls.Add(Me.cboCalcWhat)
        Me.grpPrdDetails.Controls.Add(Me.pnlPayout)
        Me.grpPrdDetails.Controls.Add(Me.Label18)
        Me.grpPrdDetails.Controls.Add(Me.Label3)
        Me.grpPrdDetails.Controls.Add(Me.Label5)
        Me.grpPrdDetails.Controls.Add(Me.Label24)
        Me.grpPrdDetails.Controls.Add(Me.Label9)
        Me.grpPrdDetails.ControlType = MiteTix.Controls.ControlType.Control
        Me.grpPrdDetails.ForeColor = System.Drawing.Color.Black
        Me.grpPrdDetails.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.grpPrdDetails, True)
        Me.grpPrdDetails.Location = New System.Drawing.Point(8, 175)
        Me.grpPrdDetails.Name = "grpPrdDetails"
        Me.grpPrdDetails.Size = New System.Drawing.Size(569, 456)
        Me.grpPrdDetails.TabIndex = 18
        Me.TabOrderEx1.SetTabOrder(Me.grpPrdDetails, True)
        Me.grpPrdDetails.TabStop = False
        Me.grpPrdDetails.Text = "Product Details"
        '
        'btnProjValue
        '
        Me.btnProjValue.Caption = ""
        Me.btnProjValue.ControlType = MiteTix.Controls.ControlType.Control
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.btnProjValue, True)
        Me.btnProjValue.ForeColor = System.Drawing.Color.DarkBlue
        Me.btnProjValue.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.btnProjValue, True)
        Me.btnProjValue.Location = New System.Drawing.Point(462, 64)
        Me.MessageEx1.SetMessage(Me.btnProjValue, True)
        Me.btnProjValue.Name = "btnProjValue"
        Me.btnProjValue.PromptValues = Nothing
        Me.btnProjValue.Size = New System.Drawing.Size(92, 40)
        Me.btnProjValue.StatusBarControl = Nothing
        Me.btnProjValue.TabIndex = 128
        Me.TabOrderEx1.SetTabOrder(Me.btnProjValue, True)
        Me.btnProjValue.Text = "Button1"
        Me.btnProjValue.Visible = False
        '
        'dpPurchaseDate
        '
        Me.dpPurchaseDate.Caption = ""
        Me.dpPurchaseDate.ContainerName = Nothing
        Me.dpPurchaseDate.ControlType = MiteTix.Controls.ControlType.Control
        Me.dpPurchaseDate.DefaultValue = New Date(2007, 10, 12, 0, 0, 0, 0)
        Me.dpPurchaseDate.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.dpPurchaseDate, True)
        Me.dpPurchaseDate.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.dpPurchaseDate, True)
        Me.dpPurchaseDate.Location = New System.Drawing.Point(348, 82)
        Me.dpPurchaseDate.MaxDate = New Date(2007, 10, 22, 0, 0, 0, 0)
        Me.MessageEx1.SetMessage(Me.dpPurchaseDate, True)
        Me.dpPurchaseDate.MinDate = New Date(CType(0, Long))
        Me.dpPurchaseDate.Name = "dpPurchaseDate"
        Me.dpPurchaseDate.PromptValues = Nothing
        Me.dpPurchaseDate.Size = New System.Drawing.Size(96, 24)
        Me.dpPurchaseDate.StatusBarControl = Me.sbar
        Me.dpPurchaseDate.TabIndex = 127
        Me.TabOrderEx1.SetTabOrder(Me.dpPurchaseDate, True)
        Me.dpPurchaseDate.TextBackColor = System.Drawing.SystemColors.Window
        Me.dpPurchaseDate.Value = New Date(2007, 10, 12, 0, 0, 0, 0)
        '
        'lblPurchaseDate
        '
        Me.lblPurchaseDate.Caption = ""
        Me.lblPurchaseDate.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.lblPurchaseDate, True)
        Me.lblPurchaseDate.Language = MiteTix.Controls.LanguageTypes.French
        Me.lblPurchaseDate.Location = New System.Drawing.Point(260, 84)
        Me.lblPurchaseDate.Name = "lblPurchaseDate"
        Me.lblPurchaseDate.Size = New System.Drawing.Size(80, 24)
        Me.lblPurchaseDate.TabIndex = 126
        Me.TabOrderEx1.SetTabOrder(Me.lblPurchaseDate, True)
        Me.lblPurchaseDate.Text = "Label6"
        '
        'dpIllustrationDate
        '
        Me.dpIllustrationDate.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.dpIllustrationDate.Caption = ""
        Me.dpIllustrationDate.ContainerName = Nothing
        Me.dpIllustrationDate.ControlType = MiteTix.Controls.ControlType.ArrayContainer
        Me.dpIllustrationDate.DefaultValue = New Date(2006, 1, 10, 0, 0, 0, 0)
        Me.dpIllustrationDate.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.dpIllustrationDate, True)
        Me.dpIllustrationDate.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.dpIllustrationDate, True)
        Me.dpIllustrationDate.Location = New System.Drawing.Point(500, 96)
        Me.dpIllustrationDate.MaxDate = New Date(2100, 12, 31, 0, 0, 0, 0)
        Me.MessageEx1.SetMessage(Me.dpIllustrationDate, True)
        Me.dpIllustrationDate.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dpIllustrationDate.Name = "dpIllustrationDate"
        Me.dpIllustrationDate.PromptValues = Nothing
        Me.dpIllustrationDate.Size = New System.Drawing.Size(16, 16)
        Me.dpIllustrationDate.StatusBarControl = Me.sbar
        Me.dpIllustrationDate.TabIndex = 125
        Me.TabOrderEx1.SetTabOrder(Me.dpIllustrationDate, True)
        Me.dpIllustrationDate.TextBackColor = System.Drawing.SystemColors.Window
        Me.dpIllustrationDate.Value = New Date(2005, 9, 15, 0, 0, 0, 0)
        Me.dpIllustrationDate.Visible = False
        '
        'txtLumpSumPayoutMonth
        '
        Me.HighlightEx1.SetAutoHighlight(Me.txtLumpSumPayoutMonth, True)
        Me.txtLumpSumPayoutMonth.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtLumpSumPayoutMonth.Caption = ""
        Me.txtLumpSumPayoutMonth.ContainerName = Nothing
        Me.txtLumpSumPayoutMonth.ControlType = MiteTix.Controls.ControlType.ArrayContainer
        Me.txtLumpSumPayoutMonth.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtLumpSumPayoutMonth, True)
        Me.txtLumpSumPayoutMonth.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.txtLumpSumPayoutMonth, True)
        Me.txtLumpSumPayoutMonth.Location = New System.Drawing.Point(464, 96)
        Me.MessageEx1.SetMessage(Me.txtLumpSumPayoutMonth, True)
        Me.txtLumpSumPayoutMonth.Name = "txtLumpSumPayoutMonth"
        Me.txtLumpSumPayoutMonth.PromptValues = Nothing
        Me.txtLumpSumPayoutMonth.RetainValue = False
        Me.txtLumpSumPayoutMonth.Size = New System.Drawing.Size(28, 20)
        Me.txtLumpSumPayoutMonth.StatusBarControl = Nothing
        Me.txtLumpSumPayoutMonth.TabIndex = 106
        Me.TabOrderEx1.SetTabOrder(Me.txtLumpSumPayoutMonth, True)
        Me.txtLumpSumPayoutMonth.TextBoxType = MiteTix.Controls.StringTextBoxType.ReadOnly
        Me.txtLumpSumPayoutMonth.Value = ""
        Me.txtLumpSumPayoutMonth.ValueSlient = ""
        Me.txtLumpSumPayoutMonth.Visible = False
        '
        'txtLumpSumDepositMonth
        '
        Me.HighlightEx1.SetAutoHighlight(Me.txtLumpSumDepositMonth, True)
        Me.txtLumpSumDepositMonth.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtLumpSumDepositMonth.Caption = ""
        Me.txtLumpSumDepositMonth.ContainerName = Nothing
        Me.txtLumpSumDepositMonth.ControlType = MiteTix.Controls.ControlType.ArrayContainer
        Me.txtLumpSumDepositMonth.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtLumpSumDepositMonth, True)
        Me.TitleEx1.SetLanguage(Me.txtLumpSumDepositMonth, True)
        Me.txtLumpSumDepositMonth.Language = MiteTix.Controls.LanguageTypes.French
        Me.txtLumpSumDepositMonth.Location = New System.Drawing.Point(428, 96)
        Me.MessageEx1.SetMessage(Me.txtLumpSumDepositMonth, True)
        Me.txtLumpSumDepositMonth.Name = "txtLumpSumDepositMonth"
        Me.txtLumpSumDepositMonth.PromptValues = Nothing
        Me.txtLumpSumDepositMonth.RetainValue = False
        Me.txtLumpSumDepositMonth.Size = New System.Drawing.Size(28, 20)
        Me.txtLumpSumDepositMonth.StatusBarControl = Nothing
        Me.txtLumpSumDepositMonth.TabIndex = 105
        Me.TabOrderEx1.SetTabOrder(Me.txtLumpSumDepositMonth, True)
        Me.txtLumpSumDepositMonth.TextBoxType = MiteTix.Controls.StringTextBoxType.ReadOnly
        Me.txtLumpSumDepositMonth.Value = ""
        Me.txtLumpSumDepositMonth.ValueSlient = ""
        Me.txtLumpSumDepositMonth.Visible = False
        '
        'ACEAdHocPayout
        '
        Me.ACEAdHocPayout.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.ACEAdHocPayout.ConnectionString = Nothing
        Me.ACEAdHocPayout.ControlType = MiteTix.Controls.ControlType.ArrayContainer
        Me.ACEAdHocPayout.Language = MiteTix.Controls.LanguageTypes.French
        Me.ACEAdHocPayout.Location = New System.Drawing.Point(424, 72)
        Me.ACEAdHocPayout.Name = "ACEAdHocPayout"
        Me.ACEAdHocPayout.Size = New System.Drawing.Size(56, 16)
        Me.ACEAdHocPayout.TabIndex = 104
        Me.TabOrderEx1.SetTabOrder(Me.ACEAdHocPayout, True)
        Me.ACEAdHocPayout.Text = "ACEAdHocPayout"
        Me.ACEAdHocPayout.Visible = False
        '
        'ACEAdHocPremium
        '
        Me.ACEAdHocPremium.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.ACEAdHocPremium.ConnectionString = Nothing
        Me.ACEAdHocPremium.ControlType = MiteTix.Controls.ControlType.ArrayContainer
        Me.ACEAdHocPremium.Language = MiteTix.Controls.LanguageTypes.French
        Me.ACEAdHocPremium.Location = New System.Drawing.Point(488, 72)
        Me.ACEAdHocPremium.Name = "ACEAdHocPremium"
        Me.ACEAdHocPremium.Size = New System.Drawing.Size(56, 16)
        Me.ACEAdHocPremium.TabIndex = 103
        Me.TabOrderEx1.SetTabOrder(Me.ACEAdHocPremium, True)
        Me.ACEAdHocPremium.Text = "ACEAdHocPremium"
        Me.ACEAdHocPremium.Visible = False
        '
        'pnlAccProduct
        '
        Me.pnlAccProduct.Controls.Add(Me.btnTFSAHelp)
        Me.pnlAccProduct.Controls.Add(Me.txtSubDepIndRt)
        Me.pnlAccProduct.Controls.Add(Me.txtAccReqRt)
        Me.pnlAccProduct.Controls.Add(Me.dpDepositStartDate)
        Me.pnlAccProduct.Controls.Add(Me.lblDepositStartDate)
        Me.pnlAccProduct.Controls.Add(Me.txtEmplrMaxPercent)
        Me.pnlAccProduct.Controls.Add(Me.Label7)
        Me.pnlAccProduct.Controls.Add(Me.Panel2)
        Me.pnlAccProduct.Controls.Add(Me.btnCustDep)
        Me.pnlAccProduct.Controls.Add(Me.txtSubDepEndAge)
        Me.pnlAccProduct.Controls.Add(Me.cboSubDepFreq)
        Me.pnlAccProduct.Controls.Add(Me.txtSubDepAmt)
        Me.pnlAccProduct.Controls.Add(Me.txtEmplrMax)
        Me.pnlAccProduct.Controls.Add(Me.cboAccPrd)
        Me.pnlAccProduct.Controls.Add(Me.Label29)
        Me.pnlAccProduct.Controls.Add(Me.Label27)
        Me.pnlAccProduct.Controls.Add(Me.Label26)
        Me.pnlAccProduct.Controls.Add(Me.Label25)
        Me.pnlAccProduct.Controls.Add(Me.Label13)
        Me.pnlAccProduct.Controls.Add(Me.lblAccumulationProduct)
        Me.pnlAccProduct.Controls.Add(Me.Label10)
        Me.pnlAccProduct.Location = New System.Drawing.Point(8, 120)
        Me.pnlAccProduct.Name = "pnlAccProduct"
        Me.pnlAccProduct.Size = New System.Drawing.Size(552, 136)
        Me.pnlAccProduct.TabIndex = 102
        Me.TabOrderEx1.SetTabOrder(Me.pnlAccProduct, True)
        '
        'btnTFSAHelp
        '
        Me.btnTFSAHelp.Caption = ""
        Me.btnTFSAHelp.ControlType = MiteTix.Controls.ControlType.Control
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.btnTFSAHelp, True)
        Me.btnTFSAHelp.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.btnTFSAHelp, True)
        Me.btnTFSAHelp.Location = New System.Drawing.Point(247, 11)
        Me.MessageEx1.SetMessage(Me.btnTFSAHelp, True)
        Me.btnTFSAHelp.Name = "btnTFSAHelp"
        Me.btnTFSAHelp.PromptValues = Nothing
        Me.btnTFSAHelp.Size = New System.Drawing.Size(19, 21)
        Me.btnTFSAHelp.StatusBarControl = Nothing
        Me.btnTFSAHelp.TabIndex = 127
        Me.TabOrderEx1.SetTabOrder(Me.btnTFSAHelp, True)
        Me.btnTFSAHelp.TabStop = False
        Me.btnTFSAHelp.Text = "?"
        Me.btnTFSAHelp.UseVisualStyleBackColor = True
        '
        'txtSubDepIndRt
        '
        Me.HighlightEx1.SetAutoHighlight(Me.txtSubDepIndRt, True)
        Me.txtSubDepIndRt.Caption = ""
        Me.txtSubDepIndRt.ContainerName = Nothing
        Me.txtSubDepIndRt.ControlType = MiteTix.Controls.ControlType.Control
        Me.txtSubDepIndRt.DecimalPoint = 3
        Me.txtSubDepIndRt.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtSubDepIndRt, True)
        Me.txtSubDepIndRt.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.txtSubDepIndRt, True)
        Me.txtSubDepIndRt.Location = New System.Drawing.Point(384, 105)
        Me.txtSubDepIndRt.MaxLength = 6
        Me.txtSubDepIndRt.MaxValue = 100000
        Me.MessageEx1.SetMessage(Me.txtSubDepIndRt, True)
        Me.txtSubDepIndRt.MinValue = 0
        Me.txtSubDepIndRt.Name = "txtSubDepIndRt"
        Me.txtSubDepIndRt.NumberType = MiteTix.Controls.NumericalTypes.Percentages
        Me.txtSubDepIndRt.PromptValues = Nothing
        Me.txtSubDepIndRt.RegularExpression = "[0-9/.\b\x20]"
        Me.txtSubDepIndRt.RetainValue = False
        Me.txtSubDepIndRt.Size = New System.Drawing.Size(52, 20)
        Me.txtSubDepIndRt.StatusBarControl = Nothing
        Me.txtSubDepIndRt.TabIndex = 126
        Me.TabOrderEx1.SetTabOrder(Me.txtSubDepIndRt, True)
        Me.txtSubDepIndRt.Text = "3.000 %"
        Me.txtSubDepIndRt.Value = 3.0R
        Me.txtSubDepIndRt.ValueSlient = 3.0R
        '
        'txtAccReqRt
        '
        Me.HighlightEx1.SetAutoHighlight(Me.txtAccReqRt, True)
        Me.txtAccReqRt.Caption = ""
        Me.txtAccReqRt.ContainerName = Nothing
        Me.txtAccReqRt.ControlType = MiteTix.Controls.ControlType.Control
        Me.txtAccReqRt.DecimalPoint = 3
        Me.txtAccReqRt.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtAccReqRt, True)
        Me.txtAccReqRt.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.txtAccReqRt, True)
        Me.txtAccReqRt.Location = New System.Drawing.Point(142, 106)
        Me.txtAccReqRt.MaxLength = 6
        Me.txtAccReqRt.MaxValue = 100000
        Me.MessageEx1.SetMessage(Me.txtAccReqRt, True)
        Me.txtAccReqRt.MinValue = 0
        Me.txtAccReqRt.Name = "txtAccReqRt"
        Me.txtAccReqRt.NumberType = MiteTix.Controls.NumericalTypes.Percentages
        Me.txtAccReqRt.PromptValues = Nothing
        Me.txtAccReqRt.RegularExpression = "[0-9/.\b\x20]"
        Me.txtAccReqRt.RetainValue = False
        Me.txtAccReqRt.Size = New System.Drawing.Size(62, 20)
        Me.txtAccReqRt.StatusBarControl = Nothing
        Me.txtAccReqRt.TabIndex = 125
        Me.TabOrderEx1.SetTabOrder(Me.txtAccReqRt, True)
        Me.txtAccReqRt.Text = "5.000 %"
        Me.txtAccReqRt.Value = 5.0R
        Me.txtAccReqRt.ValueSlient = 5.0R
        '
        'dpDepositStartDate
        '
        Me.dpDepositStartDate.Caption = ""
        Me.dpDepositStartDate.ContainerName = Nothing
        Me.dpDepositStartDate.ControlType = MiteTix.Controls.ControlType.Control
        Me.dpDepositStartDate.DefaultValue = New Date(2006, 1, 10, 0, 0, 0, 0)
        Me.dpDepositStartDate.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.dpDepositStartDate, True)
        Me.dpDepositStartDate.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.dpDepositStartDate, True)
        Me.dpDepositStartDate.Location = New System.Drawing.Point(144, 80)
        Me.dpDepositStartDate.MaxDate = New Date(2006, 1, 6, 0, 0, 0, 0)
        Me.MessageEx1.SetMessage(Me.dpDepositStartDate, True)
        Me.dpDepositStartDate.MinDate = New Date(1906, 12, 22, 0, 0, 0, 0)
        Me.dpDepositStartDate.Name = "dpDepositStartDate"
        Me.dpDepositStartDate.PromptValues = Nothing
        Me.dpDepositStartDate.Size = New System.Drawing.Size(96, 24)
        Me.dpDepositStartDate.StatusBarControl = Me.sbar
        Me.dpDepositStartDate.TabIndex = 124
        Me.TabOrderEx1.SetTabOrder(Me.dpDepositStartDate, True)
        Me.dpDepositStartDate.TextBackColor = System.Drawing.SystemColors.Window
        Me.dpDepositStartDate.Value = New Date(2005, 9, 15, 0, 0, 0, 0)
        '
        'lblDepositStartDate
        '
        Me.lblDepositStartDate.Caption = ""
        Me.lblDepositStartDate.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.lblDepositStartDate, True)
        Me.lblDepositStartDate.Language = MiteTix.Controls.LanguageTypes.French
        Me.lblDepositStartDate.Location = New System.Drawing.Point(8, 76)
        Me.lblDepositStartDate.Name = "lblDepositStartDate"
        Me.lblDepositStartDate.Size = New System.Drawing.Size(128, 28)
        Me.lblDepositStartDate.TabIndex = 123
        Me.TabOrderEx1.SetTabOrder(Me.lblDepositStartDate, True)
        Me.lblDepositStartDate.Text = "Start Date"
        Me.lblDepositStartDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEmplrMaxPercent
        '
        Me.HighlightEx1.SetAutoHighlight(Me.txtEmplrMaxPercent, True)
        Me.txtEmplrMaxPercent.Caption = ""
        Me.txtEmplrMaxPercent.ContainerName = Nothing
        Me.txtEmplrMaxPercent.ControlType = MiteTix.Controls.ControlType.Control
        Me.txtEmplrMaxPercent.DecimalPoint = 2
        Me.txtEmplrMaxPercent.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtEmplrMaxPercent, True)
        Me.txtEmplrMaxPercent.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.txtEmplrMaxPercent, True)
        Me.txtEmplrMaxPercent.Location = New System.Drawing.Point(336, 11)
        Me.txtEmplrMaxPercent.MaxLength = 6
        Me.txtEmplrMaxPercent.MaxValue = 999
        Me.MessageEx1.SetMessage(Me.txtEmplrMaxPercent, True)
        Me.txtEmplrMaxPercent.MinValue = 0
        Me.txtEmplrMaxPercent.Name = "txtEmplrMaxPercent"
        Me.txtEmplrMaxPercent.NumberType = MiteTix.Controls.NumericalTypes.Percentages
        Me.txtEmplrMaxPercent.PromptValues = Nothing
        Me.txtEmplrMaxPercent.RegularExpression = "[0-9/.\b\x20]"
        Me.txtEmplrMaxPercent.RetainValue = False
        Me.txtEmplrMaxPercent.Size = New System.Drawing.Size(48, 20)
        Me.txtEmplrMaxPercent.StatusBarControl = Nothing
        Me.txtEmplrMaxPercent.TabIndex = 121
        Me.TabOrderEx1.SetTabOrder(Me.txtEmplrMaxPercent, True)
        Me.txtEmplrMaxPercent.Text = "0.00 %"
        Me.txtEmplrMaxPercent.Value = 0.0R
        Me.txtEmplrMaxPercent.ValueSlient = 0.0R
        '
        'Label7
        '
        Me.Label7.Caption = ""
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.Label7, True)
        Me.Label7.Language = MiteTix.Controls.LanguageTypes.French
        Me.Label7.Location = New System.Drawing.Point(8, 51)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(128, 16)
        Me.Label7.TabIndex = 120
        Me.TabOrderEx1.SetTabOrder(Me.Label7, True)
        Me.Label7.Text = "Employee Contribution"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label7.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.rdoPercent)
        Me.Panel2.Controls.Add(Me.rdoDollars)
        Me.Panel2.Location = New System.Drawing.Point(384, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(88, 42)
        Me.Panel2.TabIndex = 119
        Me.TabOrderEx1.SetTabOrder(Me.Panel2, True)
        '
        'rdoPercent
        '
        Me.rdoPercent.Caption = ""
        Me.rdoPercent.ControlType = MiteTix.Controls.ControlType.Control
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.rdoPercent, True)
        Me.rdoPercent.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.rdoPercent, True)
        Me.rdoPercent.Language = MiteTix.Controls.LanguageTypes.French
        Me.rdoPercent.Location = New System.Drawing.Point(8, 22)
        Me.MessageEx1.SetMessage(Me.rdoPercent, True)
        Me.rdoPercent.Name = "rdoPercent"
        Me.rdoPercent.PromptValues = Nothing
        Me.rdoPercent.RetainValue = False
        Me.rdoPercent.Size = New System.Drawing.Size(72, 16)
        Me.rdoPercent.StatusBarControl = Nothing
        Me.rdoPercent.TabIndex = 1
        Me.TabOrderEx1.SetTabOrder(Me.rdoPercent, True)
        Me.rdoPercent.Text = "Percent"
        Me.rdoPercent.Value = False
        '
        'rdoDollars
        '
        Me.rdoDollars.Caption = ""
        Me.rdoDollars.ControlType = MiteTix.Controls.ControlType.Control
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.rdoDollars, True)
        Me.rdoDollars.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.rdoDollars, True)
        Me.rdoDollars.Language = MiteTix.Controls.LanguageTypes.French
        Me.rdoDollars.Location = New System.Drawing.Point(8, 6)
        Me.MessageEx1.SetMessage(Me.rdoDollars, True)
        Me.rdoDollars.Name = "rdoDollars"
        Me.rdoDollars.PromptValues = Nothing
        Me.rdoDollars.RetainValue = False
        Me.rdoDollars.Size = New System.Drawing.Size(72, 16)
        Me.rdoDollars.StatusBarControl = Nothing
        Me.rdoDollars.TabIndex = 0
        Me.TabOrderEx1.SetTabOrder(Me.rdoDollars, True)
        Me.rdoDollars.Text = "Dollars"
        Me.rdoDollars.Value = False
        '
        'btnCustDep
        '
        Me.btnCustDep.Caption = ""
        Me.btnCustDep.ControlType = MiteTix.Controls.ControlType.Control
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.btnCustDep, True)
        Me.btnCustDep.ForeColor = System.Drawing.Color.DarkBlue
        Me.btnCustDep.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnCustDep.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.btnCustDep, True)
        Me.btnCustDep.Location = New System.Drawing.Point(456, 75)
        Me.MessageEx1.SetMessage(Me.btnCustDep, True)
        Me.btnCustDep.Name = "btnCustDep"
        Me.btnCustDep.PromptValues = Nothing
        Me.btnCustDep.Size = New System.Drawing.Size(92, 48)
        Me.btnCustDep.StatusBarControl = Nothing
        Me.btnCustDep.TabIndex = 118
        Me.TabOrderEx1.SetTabOrder(Me.btnCustDep, True)
        Me.btnCustDep.Text = "Button1"
        '
        'txtSubDepEndAge
        '
        Me.HighlightEx1.SetAutoHighlight(Me.txtSubDepEndAge, True)
        Me.txtSubDepEndAge.Caption = ""
        Me.txtSubDepEndAge.ContainerName = Nothing
        Me.txtSubDepEndAge.ControlType = MiteTix.Controls.ControlType.Control
        Me.txtSubDepEndAge.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtSubDepEndAge, True)
        Me.txtSubDepEndAge.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.txtSubDepEndAge, True)
        Me.txtSubDepEndAge.Location = New System.Drawing.Point(384, 80)
        Me.txtSubDepEndAge.MaxLength = 2
        Me.txtSubDepEndAge.MaxValue = 100
        Me.MessageEx1.SetMessage(Me.txtSubDepEndAge, True)
        Me.txtSubDepEndAge.MinValue = 1
        Me.txtSubDepEndAge.Name = "txtSubDepEndAge"
        Me.txtSubDepEndAge.NumberType = MiteTix.Controls.NumericalTypes.IntegerValue
        Me.txtSubDepEndAge.PromptValues = Nothing
        Me.txtSubDepEndAge.RegularExpression = "[0-9/\b\x20]"
        Me.txtSubDepEndAge.RetainValue = False
        Me.txtSubDepEndAge.Size = New System.Drawing.Size(32, 20)
        Me.txtSubDepEndAge.StatusBarControl = Nothing
        Me.txtSubDepEndAge.TabIndex = 109
        Me.TabOrderEx1.SetTabOrder(Me.txtSubDepEndAge, True)
        Me.txtSubDepEndAge.Text = "65"
        Me.txtSubDepEndAge.Value = 65.0R
        Me.txtSubDepEndAge.ValueSlient = 65.0R
        '
        'cboSubDepFreq
        '
        Me.cboSubDepFreq.Caption = ""
        Me.cboSubDepFreq.ContainerName = Nothing
        Me.cboSubDepFreq.ControlType = MiteTix.Controls.ControlType.Control
        Me.cboSubDepFreq.Description = Nothing
        Me.cboSubDepFreq.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.cboSubDepFreq, True)
        Me.cboSubDepFreq.Items.AddRange(New Object() {"Monthly", "Quarterly", "Semi-Annually", "Annually"})
        Me.cboSubDepFreq.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.cboSubDepFreq, True)
        Me.cboSubDepFreq.Location = New System.Drawing.Point(336, 51)
        Me.MessageEx1.SetMessage(Me.cboSubDepFreq, True)
        Me.cboSubDepFreq.Name = "cboSubDepFreq"
        Me.cboSubDepFreq.PromptValues = Nothing
        Me.cboSubDepFreq.RetainValue = False
        Me.cboSubDepFreq.SelectedChoiceID = ""
        Me.cboSubDepFreq.Size = New System.Drawing.Size(104, 21)
        Me.cboSubDepFreq.StatusBarControl = Nothing
        Me.cboSubDepFreq.TabIndex = 108
        Me.TabOrderEx1.SetTabOrder(Me.cboSubDepFreq, True)
        '
        'txtSubDepAmt
        '
        Me.HighlightEx1.SetAutoHighlight(Me.txtSubDepAmt, True)
        Me.txtSubDepAmt.Caption = ""
        Me.txtSubDepAmt.ContainerName = Nothing
        Me.txtSubDepAmt.ControlType = MiteTix.Controls.ControlType.Control
        Me.txtSubDepAmt.DecimalPoint = 2
        Me.txtSubDepAmt.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtSubDepAmt, True)
        Me.txtSubDepAmt.HasMin = False
        Me.txtSubDepAmt.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.txtSubDepAmt, True)
        Me.txtSubDepAmt.Location = New System.Drawing.Point(144, 51)
        Me.txtSubDepAmt.MaxLength = 10
        Me.txtSubDepAmt.MaxValue = 100000
        Me.MessageEx1.SetMessage(Me.txtSubDepAmt, True)
        Me.txtSubDepAmt.MinValue = 0
        Me.txtSubDepAmt.Name = "txtSubDepAmt"
        Me.txtSubDepAmt.NumberType = MiteTix.Controls.NumericalTypes.DollarValues
        Me.txtSubDepAmt.PromptValues = Nothing
        Me.txtSubDepAmt.RegularExpression = "[0-9/.\b\x20]"
        Me.txtSubDepAmt.RetainValue = False
        Me.txtSubDepAmt.Size = New System.Drawing.Size(64, 20)
        Me.txtSubDepAmt.StatusBarControl = Nothing
        Me.txtSubDepAmt.TabIndex = 107
        Me.TabOrderEx1.SetTabOrder(Me.txtSubDepAmt, True)
        Me.txtSubDepAmt.Text = "$ 500.00"
        Me.txtSubDepAmt.Value = 500.0R
        Me.txtSubDepAmt.ValueSlient = 500.0R
        '
        'txtEmplrMax
        '
        Me.HighlightEx1.SetAutoHighlight(Me.txtEmplrMax, True)
        Me.txtEmplrMax.Caption = ""
        Me.txtEmplrMax.ContainerName = Nothing
        Me.txtEmplrMax.ControlType = MiteTix.Controls.ControlType.Control
        Me.txtEmplrMax.DecimalPoint = 2
        Me.txtEmplrMax.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtEmplrMax, True)
        Me.txtEmplrMax.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.txtEmplrMax, True)
        Me.txtEmplrMax.Location = New System.Drawing.Point(472, 11)
        Me.txtEmplrMax.MaxLength = 10
        Me.txtEmplrMax.MaxValue = 100000
        Me.MessageEx1.SetMessage(Me.txtEmplrMax, True)
        Me.txtEmplrMax.MinValue = 0
        Me.txtEmplrMax.Name = "txtEmplrMax"
        Me.txtEmplrMax.NumberType = MiteTix.Controls.NumericalTypes.DollarValues
        Me.txtEmplrMax.PromptValues = Nothing
        Me.txtEmplrMax.RegularExpression = "[0-9/.\b\x20]"
        Me.txtEmplrMax.RetainValue = False
        Me.txtEmplrMax.Size = New System.Drawing.Size(64, 20)
        Me.txtEmplrMax.StatusBarControl = Nothing
        Me.txtEmplrMax.TabIndex = 106
        Me.TabOrderEx1.SetTabOrder(Me.txtEmplrMax, True)
        Me.txtEmplrMax.Text = "$ 0.00"
        Me.txtEmplrMax.Value = 0.0R
        Me.txtEmplrMax.ValueSlient = 0.0R
        '
        'cboAccPrd
        '
        Me.cboAccPrd.Caption = ""
        Me.cboAccPrd.ContainerName = Nothing
        Me.cboAccPrd.ControlType = MiteTix.Controls.ControlType.Control
        Me.cboAccPrd.Description = Nothing
        Me.cboAccPrd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.cboAccPrd, True)
        Me.cboAccPrd.Items.AddRange(New Object() {"RRSP", "Non-RRSP", "Group RRSP", "RPP / LIRA"})
        Me.cboAccPrd.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.cboAccPrd, True)
        Me.cboAccPrd.Location = New System.Drawing.Point(144, 11)
        Me.MessageEx1.SetMessage(Me.cboAccPrd, True)
        Me.cboAccPrd.Name = "cboAccPrd"
        Me.cboAccPrd.PromptValues = Nothing
        Me.cboAccPrd.RetainValue = False
        Me.cboAccPrd.SelectedChoiceID = ""
        Me.cboAccPrd.Size = New System.Drawing.Size(100, 21)
        Me.cboAccPrd.StatusBarControl = Nothing
        Me.cboAccPrd.TabIndex = 105
        Me.TabOrderEx1.SetTabOrder(Me.cboAccPrd, True)
        '
        'Label29
        '
        Me.Label29.Caption = ""
        Me.Label29.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.Label29, True)
        Me.Label29.Language = MiteTix.Controls.LanguageTypes.French
        Me.Label29.Location = New System.Drawing.Point(264, 51)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(63, 16)
        Me.Label29.TabIndex = 117
        Me.TabOrderEx1.SetTabOrder(Me.Label29, True)
        Me.Label29.Text = "Frequency"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label27
        '
        Me.Label27.Caption = ""
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.Label27, True)
        Me.Label27.Language = MiteTix.Controls.LanguageTypes.French
        Me.Label27.Location = New System.Drawing.Point(8, 107)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(128, 16)
        Me.Label27.TabIndex = 116
        Me.TabOrderEx1.SetTabOrder(Me.Label27, True)
        Me.Label27.Text = "Requested Rate"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label26
        '
        Me.Label26.Caption = ""
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.Label26, True)
        Me.Label26.Language = MiteTix.Controls.LanguageTypes.French
        Me.Label26.Location = New System.Drawing.Point(248, 80)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(128, 16)
        Me.Label26.TabIndex = 115
        Me.TabOrderEx1.SetTabOrder(Me.Label26, True)
        Me.Label26.Text = "Deposits End at Age"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label25
        '
        Me.Label25.Caption = ""
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.Label25, True)
        Me.Label25.Language = MiteTix.Controls.LanguageTypes.French
        Me.Label25.Location = New System.Drawing.Point(8, 51)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(128, 16)
        Me.Label25.TabIndex = 114
        Me.TabOrderEx1.SetTabOrder(Me.Label25, True)
        Me.Label25.Text = "Subsequent Deposits"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.Caption = ""
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.Label13, True)
        Me.Label13.Language = MiteTix.Controls.LanguageTypes.French
        Me.Label13.Location = New System.Drawing.Point(248, 11)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(80, 24)
        Me.Label13.TabIndex = 104
        Me.TabOrderEx1.SetTabOrder(Me.Label13, True)
        Me.Label13.Text = "Employer contribution"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAccumulationProduct
        '
        Me.lblAccumulationProduct.BackColor = System.Drawing.Color.DarkBlue
        Me.lblAccumulationProduct.Caption = ""
        Me.lblAccumulationProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAccumulationProduct.ForeColor = System.Drawing.Color.White
        Me.TitleEx1.SetLanguage(Me.lblAccumulationProduct, True)
        Me.lblAccumulationProduct.Language = MiteTix.Controls.LanguageTypes.French
        Me.lblAccumulationProduct.Location = New System.Drawing.Point(16, 11)
        Me.lblAccumulationProduct.Name = "lblAccumulationProduct"
        Me.lblAccumulationProduct.Size = New System.Drawing.Size(120, 16)
        Me.lblAccumulationProduct.TabIndex = 103
        Me.TabOrderEx1.SetTabOrder(Me.lblAccumulationProduct, True)
        Me.lblAccumulationProduct.Text = "Accumulation Product"
        Me.lblAccumulationProduct.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.Caption = ""
        Me.Label10.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.Label10, True)
        Me.Label10.Language = MiteTix.Controls.LanguageTypes.French
        Me.Label10.Location = New System.Drawing.Point(312, 107)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(63, 16)
        Me.Label10.TabIndex = 102
        Me.TabOrderEx1.SetTabOrder(Me.Label10, True)
        Me.Label10.Text = "Indexed at"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCurrSav
        '
        Me.HighlightEx1.SetAutoHighlight(Me.txtCurrSav, True)
        Me.txtCurrSav.Caption = ""
        Me.txtCurrSav.ContainerName = Nothing
        Me.txtCurrSav.ControlType = MiteTix.Controls.ControlType.Control
        Me.txtCurrSav.DecimalPoint = 2
        Me.txtCurrSav.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtCurrSav, True)
        Me.txtCurrSav.HasMax = False
        Me.txtCurrSav.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.txtCurrSav, True)
        Me.txtCurrSav.Location = New System.Drawing.Point(153, 81)
        Me.txtCurrSav.MaxLength = 10
        Me.txtCurrSav.MaxValue = 5000000
        Me.MessageEx1.SetMessage(Me.txtCurrSav, True)
        Me.txtCurrSav.MinValue = 0
        Me.txtCurrSav.Name = "txtCurrSav"
        Me.txtCurrSav.NumberType = MiteTix.Controls.NumericalTypes.DollarValues
        Me.txtCurrSav.PromptValues = Nothing
        Me.txtCurrSav.RegularExpression = "[0-9/.\b\x20]"
        Me.txtCurrSav.RetainValue = False
        Me.txtCurrSav.Size = New System.Drawing.Size(99, 20)
        Me.txtCurrSav.StatusBarControl = Nothing
        Me.txtCurrSav.TabIndex = 27
        Me.TabOrderEx1.SetTabOrder(Me.txtCurrSav, True)
        Me.txtCurrSav.Text = "$ 0.00"
        Me.txtCurrSav.Value = 0.0R
        Me.txtCurrSav.ValueSlient = 0.0R
        '
        'txtSavGoalAge
        '
        Me.HighlightEx1.SetAutoHighlight(Me.txtSavGoalAge, True)
        Me.txtSavGoalAge.Caption = ""
        Me.txtSavGoalAge.ContainerName = Nothing
        Me.txtSavGoalAge.ControlType = MiteTix.Controls.ControlType.Control
        Me.txtSavGoalAge.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtSavGoalAge, True)
        Me.txtSavGoalAge.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.txtSavGoalAge, True)
        Me.txtSavGoalAge.Location = New System.Drawing.Point(152, 56)
        Me.txtSavGoalAge.MaxLength = 3
        Me.txtSavGoalAge.MaxValue = 100000
        Me.MessageEx1.SetMessage(Me.txtSavGoalAge, True)
        Me.txtSavGoalAge.MinValue = 0
        Me.txtSavGoalAge.Name = "txtSavGoalAge"
        Me.txtSavGoalAge.NumberType = MiteTix.Controls.NumericalTypes.IntegerValue
        Me.txtSavGoalAge.PromptValues = Nothing
        Me.txtSavGoalAge.RegularExpression = "[0-9/\b\x20]"
        Me.txtSavGoalAge.RetainValue = False
        Me.txtSavGoalAge.Size = New System.Drawing.Size(32, 20)
        Me.txtSavGoalAge.StatusBarControl = Nothing
        Me.txtSavGoalAge.TabIndex = 23
        Me.TabOrderEx1.SetTabOrder(Me.txtSavGoalAge, True)
        Me.txtSavGoalAge.Text = "65"
        Me.txtSavGoalAge.Value = 65.0R
        Me.txtSavGoalAge.ValueSlient = 65.0R
        '
        'txtSavGoal
        '
        Me.HighlightEx1.SetAutoHighlight(Me.txtSavGoal, True)
        Me.txtSavGoal.Caption = ""
        Me.txtSavGoal.ContainerName = Nothing
        Me.txtSavGoal.ControlType = MiteTix.Controls.ControlType.Control
        Me.txtSavGoal.DecimalPoint = 2
        Me.txtSavGoal.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtSavGoal, True)
        Me.txtSavGoal.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.txtSavGoal, True)
        Me.txtSavGoal.Location = New System.Drawing.Point(500, 30)
        Me.txtSavGoal.MaxLength = 10
        Me.txtSavGoal.MaxValue = 1000000
        Me.MessageEx1.SetMessage(Me.txtSavGoal, True)
        Me.txtSavGoal.MinValue = 0
        Me.txtSavGoal.Name = "txtSavGoal"
        Me.txtSavGoal.NumberType = MiteTix.Controls.NumericalTypes.DollarValues
        Me.txtSavGoal.PromptValues = Nothing
        Me.txtSavGoal.RegularExpression = "[0-9/.\b\x20]"
        Me.txtSavGoal.RetainValue = False
        Me.txtSavGoal.Size = New System.Drawing.Size(54, 20)
        Me.txtSavGoal.StatusBarControl = Nothing
        Me.txtSavGoal.TabIndex = 22
        Me.TabOrderEx1.SetTabOrder(Me.txtSavGoal, True)
        Me.txtSavGoal.Text = "$ 0.00"
        Me.txtSavGoal.Value = 0.0R
        Me.txtSavGoal.ValueSlient = 0.0R
        '
        'cboCalcKnow
        '
        Me.cboCalcKnow.Caption = ""
        Me.cboCalcKnow.ContainerName = Nothing
        Me.cboCalcKnow.ControlType = MiteTix.Controls.ControlType.Control
        Me.cboCalcKnow.Description = Nothing
        Me.cboCalcKnow.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.cboCalcKnow, True)
        Me.cboCalcKnow.Items.AddRange(New Object() {"Deposit Stream", "Target Income", "Savings Goal"})
        Me.cboCalcKnow.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.cboCalcKnow, True)
        Me.cboCalcKnow.Location = New System.Drawing.Point(344, 30)
        Me.MessageEx1.SetMessage(Me.cboCalcKnow, True)
        Me.cboCalcKnow.Name = "cboCalcKnow"
        Me.cboCalcKnow.PromptValues = Nothing
        Me.cboCalcKnow.RetainValue = False
        Me.cboCalcKnow.SelectedChoiceID = ""
        Me.cboCalcKnow.Size = New System.Drawing.Size(116, 21)
        Me.cboCalcKnow.StatusBarControl = Nothing
        Me.cboCalcKnow.TabIndex = 21
        Me.TabOrderEx1.SetTabOrder(Me.cboCalcKnow, True)
        '
        'cboCalcWhat
        '
        Me.cboCalcWhat.Caption = ""
        Me.cboCalcWhat.ContainerName = Nothing
        Me.cboCalcWhat.ControlType = MiteTix.Controls.ControlType.Control
        Me.cboCalcWhat.Description = Nothing
        Me.cboCalcWhat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.cboCalcWhat, True)
        Me.cboCalcWhat.Items.AddRange(New Object() {"F.V.  of Savings", "Deposits Required", "Deposit End Age", "Initial Income"})
        Me.cboCalcWhat.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.cboCalcWhat, True)
        Me.cboCalcWhat.Location = New System.Drawing.Point(152, 30)
        Me.MessageEx1.SetMessage(Me.cboCalcWhat, True)
        Me.cboCalcWhat.Name = "cboCalcWhat"
        Me.cboCalcWhat.PromptValues = Nothing
        Me.cboCalcWhat.RetainValue = False
        Me.cboCalcWhat.SelectedChoiceID = ""
        Me.cboCalcWhat.Size = New System.Drawing.Size(128, 21)
        Me.cboCalcWhat.StatusBarControl = Nothing
        Me.cboCalcWhat.TabIndex = 20
        Me.TabOrderEx1.SetTabOrder(Me.cboCalcWhat, True)
        '
        'pnlPayout
        '
        Me.pnlPayout.Controls.Add(Me.btnSpecialProv)
        Me.pnlPayout.Controls.Add(Me.dpIncomeStartDate)
        Me.pnlPayout.Controls.Add(Me.lblIncomeStartDate)
        Me.pnlPayout.Controls.Add(Me.txtSpAge)
        Me.pnlPayout.Controls.Add(Me.txtIncAmt)
        Me.pnlPayout.Controls.Add(Me.Label19)
        Me.pnlPayout.Controls.Add(Me.btnCustPayout)
        Me.pnlPayout.Controls.Add(Me.txtEndFdAtAge)
        Me.pnlPayout.Controls.Add(Me.txtEndFdVal)
        Me.pnlPayout.Controls.Add(Me.txtPOReqRt)
        Me.pnlPayout.Controls.Add(Me.txtIncIndRt)
        Me.pnlPayout.Controls.Add(Me.txtIncAtAge)
        Me.pnlPayout.Controls.Add(Me.cboPOFreq)
        Me.pnlPayout.Controls.Add(Me.cboInitInc)
        Me.pnlPayout.Controls.Add(Me.cboPOPrd)
        Me.pnlPayout.Controls.Add(Me.Label30)
        Me.pnlPayout.Controls.Add(Me.Label28)
        Me.pnlPayout.Controls.Add(Me.Label21)
        Me.pnlPayout.Controls.Add(Me.Label17)
        Me.pnlPayout.Controls.Add(Me.Label20)
        Me.pnlPayout.Controls.Add(Me.Label14)
        Me.pnlPayout.Controls.Add(Me.Label8)
        Me.pnlPayout.Controls.Add(Me.lblPayoutProduct)
        Me.pnlPayout.Controls.Add(Me.chkSpDOB)
        Me.pnlPayout.Controls.Add(Me.txtIncAtAgeForCalc)
        Me.pnlPayout.ForeColor = System.Drawing.Color.Black
        Me.pnlPayout.Location = New System.Drawing.Point(8, 273)
        Me.pnlPayout.Name = "pnlPayout"
        Me.pnlPayout.Size = New System.Drawing.Size(552, 171)
        Me.pnlPayout.TabIndex = 78
        Me.TabOrderEx1.SetTabOrder(Me.pnlPayout, True)
        '
        'btnSpecialProv
        '
        Me.btnSpecialProv.Caption = ""
        Me.btnSpecialProv.ControlType = MiteTix.Controls.ControlType.Control
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.btnSpecialProv, True)
        Me.btnSpecialProv.ForeColor = System.Drawing.Color.DarkBlue
        Me.btnSpecialProv.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnSpecialProv.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.btnSpecialProv, True)
        Me.btnSpecialProv.Location = New System.Drawing.Point(456, 72)
        Me.MessageEx1.SetMessage(Me.btnSpecialProv, True)
        Me.btnSpecialProv.Name = "btnSpecialProv"
        Me.btnSpecialProv.PromptValues = Nothing
        Me.btnSpecialProv.Size = New System.Drawing.Size(92, 36)
        Me.btnSpecialProv.StatusBarControl = Nothing
        Me.btnSpecialProv.TabIndex = 127
        Me.TabOrderEx1.SetTabOrder(Me.btnSpecialProv, True)
        Me.btnSpecialProv.Text = "btnSpecialProv"
        Me.btnSpecialProv.Visible = False
        '
        'dpIncomeStartDate
        '
        Me.dpIncomeStartDate.Caption = ""
        Me.dpIncomeStartDate.ContainerName = Nothing
        Me.dpIncomeStartDate.ControlType = MiteTix.Controls.ControlType.Control
        Me.dpIncomeStartDate.DefaultValue = New Date(2006, 1, 10, 0, 0, 0, 0)
        Me.dpIncomeStartDate.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.dpIncomeStartDate, True)
        Me.dpIncomeStartDate.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.dpIncomeStartDate, True)
        Me.dpIncomeStartDate.Location = New System.Drawing.Point(357, 76)
        Me.dpIncomeStartDate.MaxDate = New Date(2006, 1, 6, 0, 0, 0, 0)
        Me.MessageEx1.SetMessage(Me.dpIncomeStartDate, True)
        Me.dpIncomeStartDate.MinDate = New Date(1906, 12, 22, 0, 0, 0, 0)
        Me.dpIncomeStartDate.Name = "dpIncomeStartDate"
        Me.dpIncomeStartDate.PromptValues = Nothing
        Me.dpIncomeStartDate.Size = New System.Drawing.Size(96, 24)
        Me.dpIncomeStartDate.StatusBarControl = Me.sbar
        Me.dpIncomeStartDate.TabIndex = 125
        Me.TabOrderEx1.SetTabOrder(Me.dpIncomeStartDate, True)
        Me.dpIncomeStartDate.TextBackColor = System.Drawing.SystemColors.Window
        Me.dpIncomeStartDate.Value = New Date(2005, 9, 15, 0, 0, 0, 0)
        '
        'lblIncomeStartDate
        '
        Me.lblIncomeStartDate.Caption = ""
        Me.lblIncomeStartDate.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblIncomeStartDate.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.lblIncomeStartDate, True)
        Me.lblIncomeStartDate.Location = New System.Drawing.Point(215, 68)
        Me.lblIncomeStartDate.Name = "lblIncomeStartDate"
        Me.lblIncomeStartDate.Size = New System.Drawing.Size(128, 35)
        Me.lblIncomeStartDate.TabIndex = 106
        Me.TabOrderEx1.SetTabOrder(Me.lblIncomeStartDate, True)
        Me.lblIncomeStartDate.Text = "Income Start Age"
        Me.lblIncomeStartDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSpAge
        '
        Me.txtSpAge.Age = 8
        Me.HighlightEx1.SetAutoHighlight(Me.txtSpAge, True)
        Me.txtSpAge.Caption = ""
        Me.txtSpAge.ContainerName = Nothing
        Me.txtSpAge.ControlType = MiteTix.Controls.ControlType.Control
        Me.txtSpAge.DefaultValue = New Date(2006, 1, 10, 0, 0, 0, 0)
        Me.txtSpAge.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtSpAge, True)
        Me.txtSpAge.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.txtSpAge, True)
        Me.txtSpAge.Location = New System.Drawing.Point(450, 16)
        Me.txtSpAge.MaxAge = 107
        Me.txtSpAge.MaxDate = New Date(2014, 9, 30, 0, 0, 0, 0)
        Me.MessageEx1.SetMessage(Me.txtSpAge, True)
        Me.txtSpAge.MinAge = 0
        Me.txtSpAge.MinDate = New Date(1906, 12, 22, 0, 0, 0, 0)
        Me.txtSpAge.Name = "txtSpAge"
        Me.txtSpAge.PromptValues = Nothing
        Me.txtSpAge.Size = New System.Drawing.Size(96, 24)
        Me.txtSpAge.StatusBarControl = Nothing
        Me.txtSpAge.TabIndex = 104
        Me.TabOrderEx1.SetTabOrder(Me.txtSpAge, True)
        Me.txtSpAge.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtSpAge.Value = New Date(2005, 10, 7, 0, 0, 0, 0)
        '
        'txtIncAmt
        '
        Me.HighlightEx1.SetAutoHighlight(Me.txtIncAmt, True)
        Me.txtIncAmt.Caption = ""
        Me.txtIncAmt.ContainerName = Nothing
        Me.txtIncAmt.ControlType = MiteTix.Controls.ControlType.Control
        Me.txtIncAmt.DecimalPoint = 2
        Me.txtIncAmt.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtIncAmt, True)
        Me.txtIncAmt.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.txtIncAmt, True)
        Me.txtIncAmt.Location = New System.Drawing.Point(317, 48)
        Me.txtIncAmt.MaxLength = 10
        Me.txtIncAmt.MaxValue = 100000
        Me.MessageEx1.SetMessage(Me.txtIncAmt, True)
        Me.txtIncAmt.MinValue = 0
        Me.txtIncAmt.Name = "txtIncAmt"
        Me.txtIncAmt.NumberType = MiteTix.Controls.NumericalTypes.DollarValues
        Me.txtIncAmt.PromptValues = Nothing
        Me.txtIncAmt.RegularExpression = "[0-9/.\b\x20]"
        Me.txtIncAmt.RetainValue = False
        Me.txtIncAmt.Size = New System.Drawing.Size(64, 20)
        Me.txtIncAmt.StatusBarControl = Nothing
        Me.txtIncAmt.TabIndex = 101
        Me.TabOrderEx1.SetTabOrder(Me.txtIncAmt, True)
        Me.txtIncAmt.Text = "$ 0.00"
        Me.txtIncAmt.Value = 0.0R
        Me.txtIncAmt.ValueSlient = 0.0R
        '
        'Label19
        '
        Me.Label19.Caption = ""
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.Label19, True)
        Me.Label19.Language = MiteTix.Controls.LanguageTypes.French
        Me.Label19.Location = New System.Drawing.Point(263, 48)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(48, 16)
        Me.Label19.TabIndex = 102
        Me.TabOrderEx1.SetTabOrder(Me.Label19, True)
        Me.Label19.Text = "Amount"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnCustPayout
        '
        Me.btnCustPayout.Caption = ""
        Me.btnCustPayout.ControlType = MiteTix.Controls.ControlType.Control
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.btnCustPayout, True)
        Me.btnCustPayout.ForeColor = System.Drawing.Color.DarkBlue
        Me.btnCustPayout.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnCustPayout.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.btnCustPayout, True)
        Me.btnCustPayout.Location = New System.Drawing.Point(456, 116)
        Me.MessageEx1.SetMessage(Me.btnCustPayout, True)
        Me.btnCustPayout.Name = "btnCustPayout"
        Me.btnCustPayout.PromptValues = Nothing
        Me.btnCustPayout.Size = New System.Drawing.Size(92, 36)
        Me.btnCustPayout.StatusBarControl = Nothing
        Me.btnCustPayout.TabIndex = 100
        Me.TabOrderEx1.SetTabOrder(Me.btnCustPayout, True)
        Me.btnCustPayout.Text = "Button1"
        '
        'txtEndFdAtAge
        '
        Me.HighlightEx1.SetAutoHighlight(Me.txtEndFdAtAge, True)
        Me.txtEndFdAtAge.Caption = ""
        Me.txtEndFdAtAge.ContainerName = Nothing
        Me.txtEndFdAtAge.ControlType = MiteTix.Controls.ControlType.Control
        Me.txtEndFdAtAge.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtEndFdAtAge, True)
        Me.txtEndFdAtAge.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.txtEndFdAtAge, True)
        Me.txtEndFdAtAge.Location = New System.Drawing.Point(317, 135)
        Me.txtEndFdAtAge.MaxLength = 3
        Me.txtEndFdAtAge.MaxValue = 100000
        Me.MessageEx1.SetMessage(Me.txtEndFdAtAge, True)
        Me.txtEndFdAtAge.MinValue = 0
        Me.txtEndFdAtAge.Name = "txtEndFdAtAge"
        Me.txtEndFdAtAge.NumberType = MiteTix.Controls.NumericalTypes.IntegerValue
        Me.txtEndFdAtAge.PromptValues = Nothing
        Me.txtEndFdAtAge.RegularExpression = "[0-9/\b\x20]"
        Me.txtEndFdAtAge.RetainValue = False
        Me.txtEndFdAtAge.Size = New System.Drawing.Size(32, 20)
        Me.txtEndFdAtAge.StatusBarControl = Nothing
        Me.txtEndFdAtAge.TabIndex = 44
        Me.TabOrderEx1.SetTabOrder(Me.txtEndFdAtAge, True)
        Me.txtEndFdAtAge.Text = "0"
        Me.txtEndFdAtAge.Value = 0.0R
        Me.txtEndFdAtAge.ValueSlient = 0.0R
        '
        'txtEndFdVal
        '
        Me.HighlightEx1.SetAutoHighlight(Me.txtEndFdVal, True)
        Me.txtEndFdVal.Caption = ""
        Me.txtEndFdVal.ContainerName = Nothing
        Me.txtEndFdVal.ControlType = MiteTix.Controls.ControlType.Control
        Me.txtEndFdVal.DecimalPoint = 2
        Me.txtEndFdVal.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtEndFdVal, True)
        Me.txtEndFdVal.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.txtEndFdVal, True)
        Me.txtEndFdVal.Location = New System.Drawing.Point(144, 135)
        Me.txtEndFdVal.MaxLength = 10
        Me.txtEndFdVal.MaxValue = 100000
        Me.MessageEx1.SetMessage(Me.txtEndFdVal, True)
        Me.txtEndFdVal.MinValue = 0
        Me.txtEndFdVal.Name = "txtEndFdVal"
        Me.txtEndFdVal.NumberType = MiteTix.Controls.NumericalTypes.DollarValues
        Me.txtEndFdVal.PromptValues = Nothing
        Me.txtEndFdVal.RegularExpression = "[0-9/.\b\x20]"
        Me.txtEndFdVal.RetainValue = False
        Me.txtEndFdVal.Size = New System.Drawing.Size(64, 20)
        Me.txtEndFdVal.StatusBarControl = Nothing
        Me.txtEndFdVal.TabIndex = 43
        Me.TabOrderEx1.SetTabOrder(Me.txtEndFdVal, True)
        Me.txtEndFdVal.Text = "$ 0.00"
        Me.txtEndFdVal.Value = 0.0R
        Me.txtEndFdVal.ValueSlient = 0.0R
        '
        'txtPOReqRt
        '
        Me.HighlightEx1.SetAutoHighlight(Me.txtPOReqRt, True)
        Me.txtPOReqRt.Caption = ""
        Me.txtPOReqRt.ContainerName = Nothing
        Me.txtPOReqRt.ControlType = MiteTix.Controls.ControlType.Control
        Me.txtPOReqRt.DecimalPoint = 3
        Me.txtPOReqRt.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtPOReqRt, True)
        Me.txtPOReqRt.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.txtPOReqRt, True)
        Me.txtPOReqRt.Location = New System.Drawing.Point(144, 106)
        Me.txtPOReqRt.MaxLength = 6
        Me.txtPOReqRt.MaxValue = 100000
        Me.MessageEx1.SetMessage(Me.txtPOReqRt, True)
        Me.txtPOReqRt.MinValue = 0
        Me.txtPOReqRt.Name = "txtPOReqRt"
        Me.txtPOReqRt.NumberType = MiteTix.Controls.NumericalTypes.Percentages
        Me.txtPOReqRt.PromptValues = Nothing
        Me.txtPOReqRt.RegularExpression = "[0-9/.\b\x20]"
        Me.txtPOReqRt.RetainValue = False
        Me.txtPOReqRt.Size = New System.Drawing.Size(60, 20)
        Me.txtPOReqRt.StatusBarControl = Nothing
        Me.txtPOReqRt.TabIndex = 41
        Me.TabOrderEx1.SetTabOrder(Me.txtPOReqRt, True)
        Me.txtPOReqRt.Text = "0.000 %"
        Me.txtPOReqRt.Value = 0.0R
        Me.txtPOReqRt.ValueSlient = 0.0R
        '
        'txtIncIndRt
        '
        Me.HighlightEx1.SetAutoHighlight(Me.txtIncIndRt, True)
        Me.txtIncIndRt.Caption = ""
        Me.txtIncIndRt.ContainerName = Nothing
        Me.txtIncIndRt.ControlType = MiteTix.Controls.ControlType.Control
        Me.txtIncIndRt.DecimalPoint = 3
        Me.txtIncIndRt.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtIncIndRt, True)
        Me.txtIncIndRt.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.txtIncIndRt, True)
        Me.txtIncIndRt.Location = New System.Drawing.Point(317, 106)
        Me.txtIncIndRt.MaxLength = 6
        Me.txtIncIndRt.MaxValue = 100000
        Me.MessageEx1.SetMessage(Me.txtIncIndRt, True)
        Me.txtIncIndRt.MinValue = 0
        Me.txtIncIndRt.Name = "txtIncIndRt"
        Me.txtIncIndRt.NumberType = MiteTix.Controls.NumericalTypes.Percentages
        Me.txtIncIndRt.PromptValues = Nothing
        Me.txtIncIndRt.RegularExpression = "[0-9/.\b\x20]"
        Me.txtIncIndRt.RetainValue = False
        Me.txtIncIndRt.Size = New System.Drawing.Size(60, 20)
        Me.txtIncIndRt.StatusBarControl = Nothing
        Me.txtIncIndRt.TabIndex = 40
        Me.TabOrderEx1.SetTabOrder(Me.txtIncIndRt, True)
        Me.txtIncIndRt.Text = "0.000 %"
        Me.txtIncIndRt.Value = 0.0R
        Me.txtIncIndRt.ValueSlient = 0.0R
        '
        'txtIncAtAge
        '
        Me.HighlightEx1.SetAutoHighlight(Me.txtIncAtAge, True)
        Me.txtIncAtAge.Caption = ""
        Me.txtIncAtAge.ContainerName = Nothing
        Me.txtIncAtAge.ControlType = MiteTix.Controls.ControlType.Control
        Me.txtIncAtAge.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtIncAtAge, True)
        Me.txtIncAtAge.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.txtIncAtAge, True)
        Me.txtIncAtAge.Location = New System.Drawing.Point(144, 77)
        Me.txtIncAtAge.MaxLength = 3
        Me.txtIncAtAge.MaxValue = 100000
        Me.MessageEx1.SetMessage(Me.txtIncAtAge, True)
        Me.txtIncAtAge.MinValue = 0
        Me.txtIncAtAge.Name = "txtIncAtAge"
        Me.txtIncAtAge.NumberType = MiteTix.Controls.NumericalTypes.IntegerValue
        Me.txtIncAtAge.PromptValues = Nothing
        Me.txtIncAtAge.RegularExpression = "[0-9/\b\x20]"
        Me.txtIncAtAge.RetainValue = False
        Me.txtIncAtAge.Size = New System.Drawing.Size(32, 20)
        Me.txtIncAtAge.StatusBarControl = Nothing
        Me.txtIncAtAge.TabIndex = 39
        Me.TabOrderEx1.SetTabOrder(Me.txtIncAtAge, True)
        Me.txtIncAtAge.Text = "0"
        Me.txtIncAtAge.Value = 0.0R
        Me.txtIncAtAge.ValueSlient = 0.0R
        '
        'cboPOFreq
        '
        Me.cboPOFreq.Caption = ""
        Me.cboPOFreq.ContainerName = Nothing
        Me.cboPOFreq.ControlType = MiteTix.Controls.ControlType.Control
        Me.cboPOFreq.Description = Nothing
        Me.cboPOFreq.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.cboPOFreq, True)
        Me.cboPOFreq.Items.AddRange(New Object() {"Monthly", "Quarterly", "Semi-Annually", "Annually"})
        Me.cboPOFreq.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.cboPOFreq, True)
        Me.cboPOFreq.Location = New System.Drawing.Point(451, 47)
        Me.MessageEx1.SetMessage(Me.cboPOFreq, True)
        Me.cboPOFreq.Name = "cboPOFreq"
        Me.cboPOFreq.PromptValues = Nothing
        Me.cboPOFreq.RetainValue = False
        Me.cboPOFreq.SelectedChoiceID = ""
        Me.cboPOFreq.Size = New System.Drawing.Size(95, 21)
        Me.cboPOFreq.StatusBarControl = Nothing
        Me.cboPOFreq.TabIndex = 38
        Me.TabOrderEx1.SetTabOrder(Me.cboPOFreq, True)
        '
        'cboInitInc
        '
        Me.cboInitInc.Caption = ""
        Me.cboInitInc.ContainerName = Nothing
        Me.cboInitInc.ControlType = MiteTix.Controls.ControlType.Control
        Me.cboInitInc.Description = Nothing
        Me.cboInitInc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.cboInitInc, True)
        Me.cboInitInc.Items.AddRange(New Object() {"MAP", "Maximum", "Specify"})
        Me.cboInitInc.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.cboInitInc, True)
        Me.cboInitInc.Location = New System.Drawing.Point(144, 47)
        Me.MessageEx1.SetMessage(Me.cboInitInc, True)
        Me.cboInitInc.Name = "cboInitInc"
        Me.cboInitInc.PromptValues = Nothing
        Me.cboInitInc.RetainValue = False
        Me.cboInitInc.SelectedChoiceID = ""
        Me.cboInitInc.Size = New System.Drawing.Size(104, 21)
        Me.cboInitInc.StatusBarControl = Nothing
        Me.cboInitInc.TabIndex = 36
        Me.TabOrderEx1.SetTabOrder(Me.cboInitInc, True)
        '
        'cboPOPrd
        '
        Me.cboPOPrd.Caption = ""
        Me.cboPOPrd.ContainerName = Nothing
        Me.cboPOPrd.ControlType = MiteTix.Controls.ControlType.Control
        Me.cboPOPrd.Description = Nothing
        Me.cboPOPrd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.cboPOPrd, True)
        Me.cboPOPrd.Items.AddRange(New Object() {"RRIF", "LIF", "LRIF", "n/a"})
        Me.cboPOPrd.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.cboPOPrd, True)
        Me.cboPOPrd.Location = New System.Drawing.Point(144, 16)
        Me.MessageEx1.SetMessage(Me.cboPOPrd, True)
        Me.cboPOPrd.Name = "cboPOPrd"
        Me.cboPOPrd.PromptValues = Nothing
        Me.cboPOPrd.RetainValue = False
        Me.cboPOPrd.SelectedChoiceID = ""
        Me.cboPOPrd.Size = New System.Drawing.Size(140, 21)
        Me.cboPOPrd.StatusBarControl = Nothing
        Me.cboPOPrd.TabIndex = 35
        Me.TabOrderEx1.SetTabOrder(Me.cboPOPrd, True)
        '
        'Label30
        '
        Me.Label30.Caption = ""
        Me.Label30.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.Label30, True)
        Me.Label30.Language = MiteTix.Controls.LanguageTypes.French
        Me.Label30.Location = New System.Drawing.Point(381, 49)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(63, 16)
        Me.Label30.TabIndex = 95
        Me.TabOrderEx1.SetTabOrder(Me.Label30, True)
        Me.Label30.Text = "Frequency"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label28
        '
        Me.Label28.Caption = ""
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.Label28, True)
        Me.Label28.Language = MiteTix.Controls.LanguageTypes.French
        Me.Label28.Location = New System.Drawing.Point(8, 137)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(128, 16)
        Me.Label28.TabIndex = 94
        Me.TabOrderEx1.SetTabOrder(Me.Label28, True)
        Me.Label28.Text = "Ending Fund value"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label21
        '
        Me.Label21.Caption = ""
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.Label21, True)
        Me.Label21.Language = MiteTix.Controls.LanguageTypes.French
        Me.Label21.Location = New System.Drawing.Point(8, 108)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(128, 16)
        Me.Label21.TabIndex = 93
        Me.TabOrderEx1.SetTabOrder(Me.Label21, True)
        Me.Label21.Text = "Requested Rate"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label17
        '
        Me.Label17.Caption = ""
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.Label17, True)
        Me.Label17.Language = MiteTix.Controls.LanguageTypes.French
        Me.Label17.Location = New System.Drawing.Point(8, 49)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(128, 16)
        Me.Label17.TabIndex = 92
        Me.TabOrderEx1.SetTabOrder(Me.Label17, True)
        Me.Label17.Text = "Initial Income"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label20
        '
        Me.Label20.Caption = ""
        Me.Label20.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.Label20, True)
        Me.Label20.Language = MiteTix.Controls.LanguageTypes.French
        Me.Label20.Location = New System.Drawing.Point(248, 108)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(63, 16)
        Me.Label20.TabIndex = 89
        Me.TabOrderEx1.SetTabOrder(Me.Label20, True)
        Me.Label20.Text = "Indexed at"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.Caption = ""
        Me.Label14.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.Label14, True)
        Me.Label14.Language = MiteTix.Controls.LanguageTypes.French
        Me.Label14.Location = New System.Drawing.Point(8, 79)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(128, 16)
        Me.Label14.TabIndex = 79
        Me.TabOrderEx1.SetTabOrder(Me.Label14, True)
        Me.Label14.Text = "Income Start Age"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.Caption = ""
        Me.Label8.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.Label8, True)
        Me.Label8.Language = MiteTix.Controls.LanguageTypes.French
        Me.Label8.Location = New System.Drawing.Point(263, 137)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 16)
        Me.Label8.TabIndex = 78
        Me.TabOrderEx1.SetTabOrder(Me.Label8, True)
        Me.Label8.Text = "At Age"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPayoutProduct
        '
        Me.lblPayoutProduct.BackColor = System.Drawing.Color.DarkBlue
        Me.lblPayoutProduct.Caption = ""
        Me.lblPayoutProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayoutProduct.ForeColor = System.Drawing.Color.White
        Me.TitleEx1.SetLanguage(Me.lblPayoutProduct, True)
        Me.lblPayoutProduct.Language = MiteTix.Controls.LanguageTypes.French
        Me.lblPayoutProduct.Location = New System.Drawing.Point(14, 16)
        Me.lblPayoutProduct.Name = "lblPayoutProduct"
        Me.lblPayoutProduct.Size = New System.Drawing.Size(120, 24)
        Me.lblPayoutProduct.TabIndex = 27
        Me.TabOrderEx1.SetTabOrder(Me.lblPayoutProduct, True)
        Me.lblPayoutProduct.Text = "Payout Product"
        Me.lblPayoutProduct.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkSpDOB
        '
        Me.chkSpDOB.Caption = ""
        Me.chkSpDOB.ControlType = MiteTix.Controls.ControlType.Control
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.chkSpDOB, True)
        Me.chkSpDOB.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.chkSpDOB, True)
        Me.chkSpDOB.Location = New System.Drawing.Point(288, 14)
        Me.MessageEx1.SetMessage(Me.chkSpDOB, True)
        Me.chkSpDOB.Name = "chkSpDOB"
        Me.chkSpDOB.PromptValues = Nothing
        Me.chkSpDOB.RetainValue = False
        Me.chkSpDOB.Size = New System.Drawing.Size(176, 24)
        Me.chkSpDOB.StatusBarControl = Me.sbar
        Me.chkSpDOB.TabIndex = 105
        Me.TabOrderEx1.SetTabOrder(Me.chkSpDOB, True)
        Me.chkSpDOB.Text = "CheckBox1"
        Me.chkSpDOB.Value = False
        '
        'txtIncAtAgeForCalc
        '
        Me.HighlightEx1.SetAutoHighlight(Me.txtIncAtAgeForCalc, True)
        Me.txtIncAtAgeForCalc.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.txtIncAtAgeForCalc.Caption = ""
        Me.txtIncAtAgeForCalc.ContainerName = Nothing
        Me.txtIncAtAgeForCalc.ControlType = MiteTix.Controls.ControlType.Control
        Me.txtIncAtAgeForCalc.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtIncAtAgeForCalc, True)
        Me.txtIncAtAgeForCalc.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.txtIncAtAgeForCalc, True)
        Me.txtIncAtAgeForCalc.Location = New System.Drawing.Point(492, 124)
        Me.txtIncAtAgeForCalc.MaxValue = 100000
        Me.MessageEx1.SetMessage(Me.txtIncAtAgeForCalc, True)
        Me.txtIncAtAgeForCalc.MinValue = 0
        Me.txtIncAtAgeForCalc.Name = "txtIncAtAgeForCalc"
        Me.txtIncAtAgeForCalc.NumberType = MiteTix.Controls.NumericalTypes.IntegerValue
        Me.txtIncAtAgeForCalc.PromptValues = Nothing
        Me.txtIncAtAgeForCalc.RegularExpression = "[0-9/\b\x20]"
        Me.txtIncAtAgeForCalc.RetainValue = False
        Me.txtIncAtAgeForCalc.Size = New System.Drawing.Size(24, 20)
        Me.txtIncAtAgeForCalc.StatusBarControl = Nothing
        Me.txtIncAtAgeForCalc.TabIndex = 126
        Me.TabOrderEx1.SetTabOrder(Me.txtIncAtAgeForCalc, True)
        Me.txtIncAtAgeForCalc.Text = "0"
        Me.txtIncAtAgeForCalc.Value = 0.0R
        Me.txtIncAtAgeForCalc.ValueSlient = 0.0R
        '
        'Label18
        '
        Me.Label18.Caption = ""
        Me.Label18.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.Label18, True)
        Me.Label18.Language = MiteTix.Controls.LanguageTypes.French
        Me.Label18.Location = New System.Drawing.Point(80, 58)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(63, 16)
        Me.Label18.TabIndex = 74
        Me.TabOrderEx1.SetTabOrder(Me.Label18, True)
        Me.Label18.Text = "At Age"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Caption = ""
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.Label3, True)
        Me.Label3.Language = MiteTix.Controls.LanguageTypes.French
        Me.Label3.Location = New System.Drawing.Point(466, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(22, 18)
        Me.Label3.TabIndex = 73
        Me.TabOrderEx1.SetTabOrder(Me.Label3, True)
        Me.Label3.Text = "is"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Caption = ""
        Me.Label5.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.Label5, True)
        Me.Label5.Language = MiteTix.Controls.LanguageTypes.French
        Me.Label5.Location = New System.Drawing.Point(280, 28)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 24)
        Me.Label5.TabIndex = 66
        Me.TabOrderEx1.SetTabOrder(Me.Label5, True)
        Me.Label5.Text = "Where I know the"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label24
        '
        Me.Label24.Caption = ""
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.Label24, True)
        Me.Label24.Language = MiteTix.Controls.LanguageTypes.French
        Me.Label24.Location = New System.Drawing.Point(16, 81)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(128, 16)
        Me.Label24.TabIndex = 46
        Me.TabOrderEx1.SetTabOrder(Me.Label24, True)
        Me.Label24.Text = "Current Savings"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Navy
        Me.Label9.Caption = ""
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.TitleEx1.SetLanguage(Me.Label9, True)
        Me.Label9.Language = MiteTix.Controls.LanguageTypes.French
        Me.Label9.Location = New System.Drawing.Point(24, 32)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(120, 16)
        Me.Label9.TabIndex = 13
        Me.TabOrderEx1.SetTabOrder(Me.Label9, True)
        Me.Label9.Text = "Calculate the"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpClInfo
        '
        Me.grpClInfo.Caption = ""
        Me.grpClInfo.Controls.Add(Me.txtClAge)
        Me.grpClInfo.Controls.Add(Me.txtClAge2)
        Me.grpClInfo.Controls.Add(Me.lblClAge)
        Me.grpClInfo.Controls.Add(Me.lblDOB)
        Me.grpClInfo.Controls.Add(Me.btnMTR)
        Me.grpClInfo.Controls.Add(Me.btnProjsalary)
        Me.grpClInfo.Controls.Add(Me.txtInflationRate)
        Me.grpClInfo.Controls.Add(Me.lblInflationRate)
        Me.grpClInfo.Controls.Add(Me.Label1)
        Me.grpClInfo.Controls.Add(Me.cboClProv)
        Me.grpClInfo.Controls.Add(Me.txtClMTR)
        Me.grpClInfo.Controls.Add(Me.txtClLName)
        Me.grpClInfo.Controls.Add(Me.txtClFName)
        Me.grpClInfo.Controls.Add(Me.Label23)
        Me.grpClInfo.Controls.Add(Me.Label4)
        Me.grpClInfo.Controls.Add(Me.Label2)
        Me.grpClInfo.ControlType = MiteTix.Controls.ControlType.Control
        Me.grpClInfo.ForeColor = System.Drawing.Color.Black
        Me.grpClInfo.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.grpClInfo, True)
        Me.grpClInfo.Location = New System.Drawing.Point(8, 59)
        Me.grpClInfo.Name = "grpClInfo"
        Me.grpClInfo.Size = New System.Drawing.Size(569, 102)
        Me.grpClInfo.TabIndex = 17
        Me.TabOrderEx1.SetTabOrder(Me.grpClInfo, True)
        Me.grpClInfo.TabStop = False
        Me.grpClInfo.Text = "Client Information"
        '
        'txtClAge
        '
        Me.txtClAge.Age = 9
        Me.HighlightEx1.SetAutoHighlight(Me.txtClAge, True)
        Me.txtClAge.Caption = ""
        Me.txtClAge.ContainerName = Nothing
        Me.txtClAge.ControlType = MiteTix.Controls.ControlType.Control
        Me.txtClAge.DefaultValue = New Date(2006, 1, 10, 0, 0, 0, 0)
        Me.txtClAge.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtClAge, True)
        Me.txtClAge.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.txtClAge, True)
        Me.txtClAge.Location = New System.Drawing.Point(392, 32)
        Me.txtClAge.MaxAge = 107
        Me.txtClAge.MaxDate = New Date(2014, 9, 30, 0, 0, 0, 0)
        Me.MessageEx1.SetMessage(Me.txtClAge, True)
        Me.txtClAge.MinAge = 0
        Me.txtClAge.MinDate = New Date(1906, 12, 22, 0, 0, 0, 0)
        Me.txtClAge.Name = "txtClAge"
        Me.txtClAge.PromptValues = Nothing
        Me.txtClAge.Size = New System.Drawing.Size(96, 24)
        Me.txtClAge.StatusBarControl = Me.sbar
        Me.txtClAge.TabIndex = 87
        Me.TabOrderEx1.SetTabOrder(Me.txtClAge, True)
        Me.txtClAge.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtClAge.Value = New Date(2005, 9, 15, 0, 0, 0, 0)
        '
        'txtClAge2
        '
        Me.HighlightEx1.SetAutoHighlight(Me.txtClAge2, True)
        Me.txtClAge2.Caption = ""
        Me.txtClAge2.ContainerName = Nothing
        Me.txtClAge2.ControlType = MiteTix.Controls.ControlType.Control
        Me.txtClAge2.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtClAge2, True)
        Me.txtClAge2.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.txtClAge2, True)
        Me.txtClAge2.Location = New System.Drawing.Point(528, 32)
        Me.txtClAge2.MaxLength = 2
        Me.txtClAge2.MaxValue = 90
        Me.MessageEx1.SetMessage(Me.txtClAge2, True)
        Me.txtClAge2.MinValue = 0
        Me.txtClAge2.Name = "txtClAge2"
        Me.txtClAge2.NumberType = MiteTix.Controls.NumericalTypes.IntegerValue
        Me.txtClAge2.PromptValues = Nothing
        Me.txtClAge2.RegularExpression = "[0-9/\b\x20]"
        Me.txtClAge2.RetainValue = False
        Me.txtClAge2.Size = New System.Drawing.Size(32, 20)
        Me.txtClAge2.StatusBarControl = Me.sbar
        Me.txtClAge2.TabIndex = 86
        Me.TabOrderEx1.SetTabOrder(Me.txtClAge2, True)
        Me.txtClAge2.Text = "0"
        Me.txtClAge2.Value = 0.0R
        Me.txtClAge2.ValueSlient = 0.0R
        '
        'lblClAge
        '
        Me.lblClAge.Caption = ""
        Me.lblClAge.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.lblClAge, True)
        Me.lblClAge.Language = MiteTix.Controls.LanguageTypes.French
        Me.lblClAge.Location = New System.Drawing.Point(496, 30)
        Me.lblClAge.Name = "lblClAge"
        Me.lblClAge.Size = New System.Drawing.Size(24, 24)
        Me.lblClAge.TabIndex = 85
        Me.TabOrderEx1.SetTabOrder(Me.lblClAge, True)
        Me.lblClAge.Text = "Age"
        Me.lblClAge.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDOB
        '
        Me.lblDOB.Caption = ""
        Me.lblDOB.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.lblDOB, True)
        Me.lblDOB.Language = MiteTix.Controls.LanguageTypes.French
        Me.lblDOB.Location = New System.Drawing.Point(336, 30)
        Me.lblDOB.Name = "lblDOB"
        Me.lblDOB.Size = New System.Drawing.Size(48, 24)
        Me.lblDOB.TabIndex = 84
        Me.TabOrderEx1.SetTabOrder(Me.lblDOB, True)
        Me.lblDOB.Text = "L. Name"
        Me.lblDOB.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnMTR
        '
        Me.btnMTR.Caption = ""
        Me.btnMTR.ControlType = MiteTix.Controls.ControlType.Control
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.btnMTR, True)
        Me.btnMTR.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.btnMTR, True)
        Me.btnMTR.Location = New System.Drawing.Point(304, 63)
        Me.MessageEx1.SetMessage(Me.btnMTR, True)
        Me.btnMTR.Name = "btnMTR"
        Me.btnMTR.PromptValues = Nothing
        Me.btnMTR.Size = New System.Drawing.Size(24, 24)
        Me.btnMTR.StatusBarControl = Nothing
        Me.btnMTR.TabIndex = 82
        Me.TabOrderEx1.SetTabOrder(Me.btnMTR, True)
        Me.btnMTR.Text = "..."
        '
        'btnProjsalary
        '
        Me.btnProjsalary.Caption = ""
        Me.btnProjsalary.ControlType = MiteTix.Controls.ControlType.Control
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.btnProjsalary, True)
        Me.btnProjsalary.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnProjsalary.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.btnProjsalary, True)
        Me.btnProjsalary.Location = New System.Drawing.Point(392, 60)
        Me.MessageEx1.SetMessage(Me.btnProjsalary, True)
        Me.btnProjsalary.Name = "btnProjsalary"
        Me.btnProjsalary.PromptValues = Nothing
        Me.btnProjsalary.Size = New System.Drawing.Size(168, 32)
        Me.btnProjsalary.StatusBarControl = Nothing
        Me.btnProjsalary.TabIndex = 81
        Me.TabOrderEx1.SetTabOrder(Me.btnProjsalary, True)
        Me.btnProjsalary.Text = "Button1"
        '
        'txtInflationRate
        '
        Me.HighlightEx1.SetAutoHighlight(Me.txtInflationRate, True)
        Me.txtInflationRate.BackColor = System.Drawing.SystemColors.Highlight
        Me.txtInflationRate.Caption = ""
        Me.txtInflationRate.ContainerName = Nothing
        Me.txtInflationRate.ControlType = MiteTix.Controls.ControlType.ArrayContainer
        Me.txtInflationRate.DecimalPoint = 2
        Me.txtInflationRate.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtInflationRate, True)
        Me.txtInflationRate.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.txtInflationRate, True)
        Me.txtInflationRate.Location = New System.Drawing.Point(344, 64)
        Me.txtInflationRate.MaxLength = 5
        Me.txtInflationRate.MaxValue = 20
        Me.MessageEx1.SetMessage(Me.txtInflationRate, True)
        Me.txtInflationRate.MinValue = 0
        Me.txtInflationRate.Name = "txtInflationRate"
        Me.txtInflationRate.NumberType = MiteTix.Controls.NumericalTypes.Percentages
        Me.txtInflationRate.PromptValues = Nothing
        Me.txtInflationRate.RegularExpression = "[0-9/.\b\x20]"
        Me.txtInflationRate.RetainValue = False
        Me.txtInflationRate.Size = New System.Drawing.Size(24, 20)
        Me.txtInflationRate.StatusBarControl = Me.sbar
        Me.txtInflationRate.TabIndex = 79
        Me.TabOrderEx1.SetTabOrder(Me.txtInflationRate, True)
        Me.txtInflationRate.Text = "0.00 %"
        Me.txtInflationRate.Value = 0.0R
        Me.txtInflationRate.ValueSlient = 0.0R
        Me.txtInflationRate.Visible = False
        '
        'lblInflationRate
        '
        Me.lblInflationRate.Caption = ""
        Me.lblInflationRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInflationRate.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.lblInflationRate, True)
        Me.lblInflationRate.Language = MiteTix.Controls.LanguageTypes.French
        Me.lblInflationRate.Location = New System.Drawing.Point(304, 104)
        Me.lblInflationRate.Name = "lblInflationRate"
        Me.lblInflationRate.Size = New System.Drawing.Size(72, 24)
        Me.lblInflationRate.TabIndex = 80
        Me.TabOrderEx1.SetTabOrder(Me.lblInflationRate, True)
        Me.lblInflationRate.Text = "ir"
        Me.lblInflationRate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblInflationRate.Visible = False
        '
        'Label1
        '
        Me.Label1.Caption = ""
        Me.Label1.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.Label1, True)
        Me.Label1.Language = MiteTix.Controls.LanguageTypes.French
        Me.Label1.Location = New System.Drawing.Point(16, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 24)
        Me.Label1.TabIndex = 78
        Me.TabOrderEx1.SetTabOrder(Me.Label1, True)
        Me.Label1.Text = "F. Name"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboClProv
        '
        Me.cboClProv.Caption = ""
        Me.cboClProv.ContainerName = Nothing
        Me.cboClProv.ControlType = MiteTix.Controls.ControlType.Control
        Me.cboClProv.Description = Nothing
        Me.cboClProv.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.cboClProv, True)
        Me.cboClProv.Items.AddRange(New Object() {"Alberta", "British Columbia", "Manitoba", "N.W.T.", "New Brunswick", "Newfoundland", "Nova Scotia", "Nunevut", "Ontario", "P.E.I.", "Quebec", "Sakatchewan", "Yukon"})
        Me.cboClProv.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.cboClProv, True)
        Me.cboClProv.Location = New System.Drawing.Point(88, 64)
        Me.MessageEx1.SetMessage(Me.cboClProv, True)
        Me.cboClProv.Name = "cboClProv"
        Me.cboClProv.PromptValues = Nothing
        Me.cboClProv.RetainValue = False
        Me.cboClProv.SelectedChoiceID = ""
        Me.cboClProv.Size = New System.Drawing.Size(80, 21)
        Me.cboClProv.StatusBarControl = Nothing
        Me.cboClProv.TabIndex = 15
        Me.TabOrderEx1.SetTabOrder(Me.cboClProv, True)
        '
        'txtClMTR
        '
        Me.txtClMTR.AllowEmpty = True
        Me.HighlightEx1.SetAutoHighlight(Me.txtClMTR, True)
        Me.txtClMTR.Caption = ""
        Me.txtClMTR.ContainerName = Nothing
        Me.txtClMTR.ControlType = MiteTix.Controls.ControlType.Control
        Me.txtClMTR.DecimalPoint = 2
        Me.txtClMTR.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtClMTR, True)
        Me.txtClMTR.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.txtClMTR, True)
        Me.txtClMTR.Location = New System.Drawing.Point(248, 64)
        Me.txtClMTR.MaxLength = 6
        Me.txtClMTR.MaxValue = 10
        Me.MessageEx1.SetMessage(Me.txtClMTR, True)
        Me.txtClMTR.MinValue = 0
        Me.txtClMTR.Name = "txtClMTR"
        Me.txtClMTR.NumberType = MiteTix.Controls.NumericalTypes.Percentages
        Me.txtClMTR.PromptValues = Nothing
        Me.txtClMTR.RegularExpression = "[0-9/.\b\x20]"
        Me.txtClMTR.RetainValue = False
        Me.txtClMTR.Size = New System.Drawing.Size(56, 20)
        Me.txtClMTR.StatusBarControl = Nothing
        Me.txtClMTR.TabIndex = 14
        Me.TabOrderEx1.SetTabOrder(Me.txtClMTR, True)
        Me.txtClMTR.Text = "0.00 %"
        Me.txtClMTR.Value = 0.0R
        Me.txtClMTR.ValueSlient = 0.0R
        '
        'txtClLName
        '
        Me.HighlightEx1.SetAutoHighlight(Me.txtClLName, True)
        Me.txtClLName.Caption = ""
        Me.txtClLName.ContainerName = Nothing
        Me.txtClLName.ControlType = MiteTix.Controls.ControlType.Control
        Me.txtClLName.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtClLName, True)
        Me.TitleEx1.SetLanguage(Me.txtClLName, True)
        Me.txtClLName.Language = MiteTix.Controls.LanguageTypes.French
        Me.txtClLName.Location = New System.Drawing.Point(248, 32)
        Me.txtClLName.MaxLength = 20
        Me.MessageEx1.SetMessage(Me.txtClLName, True)
        Me.txtClLName.Name = "txtClLName"
        Me.txtClLName.PromptValues = Nothing
        Me.txtClLName.RetainValue = False
        Me.txtClLName.Size = New System.Drawing.Size(80, 20)
        Me.txtClLName.StatusBarControl = Nothing
        Me.txtClLName.TabIndex = 11
        Me.TabOrderEx1.SetTabOrder(Me.txtClLName, True)
        Me.txtClLName.TextBoxType = MiteTix.Controls.StringTextBoxType.NormalAlphabeticOneCaseUnderscore
        Me.txtClLName.Value = ""
        Me.txtClLName.ValueSlient = ""
        '
        'txtClFName
        '
        Me.HighlightEx1.SetAutoHighlight(Me.txtClFName, True)
        Me.txtClFName.Caption = ""
        Me.txtClFName.ContainerName = Nothing
        Me.txtClFName.ControlType = MiteTix.Controls.ControlType.Control
        Me.txtClFName.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtClFName, True)
        Me.txtClFName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtClFName.Language = MiteTix.Controls.LanguageTypes.French
        Me.TitleEx1.SetLanguage(Me.txtClFName, True)
        Me.txtClFName.Location = New System.Drawing.Point(88, 32)
        Me.txtClFName.MaxLength = 20
        Me.MessageEx1.SetMessage(Me.txtClFName, True)
        Me.txtClFName.Name = "txtClFName"
        Me.txtClFName.PromptValues = Nothing
        Me.txtClFName.RetainValue = False
        Me.txtClFName.Size = New System.Drawing.Size(80, 20)
        Me.txtClFName.StatusBarControl = Me.sbar
        Me.txtClFName.TabIndex = 10
        Me.TabOrderEx1.SetTabOrder(Me.txtClFName, True)
        Me.txtClFName.TextBoxType = MiteTix.Controls.StringTextBoxType.NormalAlphabeticOneCaseUnderscore
        Me.txtClFName.Value = ""
        Me.txtClFName.ValueSlient = ""
        '
        'Label23
        '
        Me.Label23.Caption = ""
        Me.Label23.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.Label23, True)
        Me.Label23.Language = MiteTix.Controls.LanguageTypes.French
        Me.Label23.Location = New System.Drawing.Point(176, 60)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(64, 24)
        Me.Label23.TabIndex = 20
        Me.TabOrderEx1.SetTabOrder(Me.Label23, True)
        Me.Label23.Text = "Marg. Tax Rt."
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Caption = ""
        Me.Label4.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label4.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TitleEx1.SetLanguage(Me.Label4, True)
        Me.Label4.Language = MiteTix.Controls.LanguageTypes.French
        Me.Label4.Location = New System.Drawing.Point(16, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 16)
        Me.Label4.TabIndex = 6
        Me.TabOrderEx1.SetTabOrder(Me.Label4, True)
        Me.Label4.Text = "Province"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Caption = ""
        Me.Label2.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.Label2, True)
        Me.Label2.Language = MiteTix.Controls.LanguageTypes.French
        Me.Label2.Location = New System.Drawing.Point(176, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 24)
        Me.Label2.TabIndex = 1
        Me.TabOrderEx1.SetTabOrder(Me.Label2, True)
        Me.Label2.Text = "L. Name"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabOrderEx1
        '
        Me.TabOrderEx1.ConnectionString = Nothing
        Me.TabOrderEx1.TabOrderSetting = MiteTix.Controls.TabOrderType.BySequence
        '
        'HighlightEx1
        '
        Me.HighlightEx1.AutoHighlight = MiteTix.Controls.AutoHighlightType.Font
        '
        'TitleEx1
        '
        Me.TitleEx1.BehaviorOne = False
        Me.TitleEx1.ConnectionString = Nothing
        Me.TitleEx1.Language = MiteTix.Controls.LanguageTypes.French
        '
        'MessageEx1
        '
        Me.MessageEx1.ConnectionString = Nothing
        Me.MessageEx1.Language = MiteTix.Controls.LanguageTypes.French
        Me.MessageEx1.StatusBarControl = Me.sbar
        '
        'F1HelpMessageEx1
        '
        Me.F1HelpMessageEx1.ConnectionString = Nothing
        Me.F1HelpMessageEx1.ControlType = MiteTix.Controls.ControlType.Control
        Me.F1HelpMessageEx1.Language = MiteTix.Controls.LanguageTypes.French
        '
        'OpenCase2
        '
        Me.OpenCase2.CaseData = Nothing
        Me.OpenCase2.CurrentAgentID = 0
        Me.OpenCase2.Language = OpenCase.LanguageTypes.French
        '
        'frmInvIll
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(998, 675)
        Me.Controls.Add(Me.lblAgeFootNote)
        Me.Controls.Add(Me.Logo)
        Me.Controls.Add(Me.sbar)
        Me.Controls.Add(Me.btnF9)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.tbMainTB)
        Me.Controls.Add(Me.grpShow)
        Me.Controls.Add(Me.grpDisplayIn)
        Me.Controls.Add(Me.grpPrdDetails)
        Me.Controls.Add(Me.grpClInfo)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.TitleEx1.SetLanguage(Me, True)
        Me.Menu = Me.mnuMain
        Me.Name = "frmInvIll"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.TabOrderEx1.SetTabOrder(Me, True)
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.AlternateTabPage.ResumeLayout(False)
        CType(Me.pctChartDW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctChartFV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Logo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Datagrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpShow.ResumeLayout(False)
        Me.grpDisplayIn.ResumeLayout(False)
        Me.grpPrdDetails.ResumeLayout(False)
        Me.grpPrdDetails.PerformLayout()
        Me.pnlAccProduct.ResumeLayout(False)
        Me.pnlAccProduct.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.pnlPayout.ResumeLayout(False)
        Me.pnlPayout.PerformLayout()
        Me.grpClInfo.ResumeLayout(False)
        Me.grpClInfo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
