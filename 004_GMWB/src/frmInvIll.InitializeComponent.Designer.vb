Partial Class frmInvIll
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInvIll))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.sbar = New System.Windows.Forms.StatusBar()
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel()
        Me.StatusBarPanel2 = New MiteTix.Controls.StatusBarPanel4IssueDate()
        Me.tbMainTB = New System.Windows.Forms.ToolBar()
        Me.tbNew = New System.Windows.Forms.ToolBarButton()
        Me.tbOpen = New System.Windows.Forms.ToolBarButton()
        Me.tbSave = New System.Windows.Forms.ToolBarButton()
        Me.tbAgent = New System.Windows.Forms.ToolBarButton()
        Me.tbReport = New System.Windows.Forms.ToolBarButton()
        Me.tbCalculate = New System.Windows.Forms.ToolBarButton()
        Me.tbLanguage = New System.Windows.Forms.ToolBarButton()
        Me.tbInvIll = New System.Windows.Forms.ToolBarButton()
        Me.tbXML = New System.Windows.Forms.ToolBarButton()
        Me.tbExit = New System.Windows.Forms.ToolBarButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.mnuMain = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuFile = New System.Windows.Forms.MenuItem()
        Me.mnuNew = New System.Windows.Forms.MenuItem()
        Me.mnuOpen = New System.Windows.Forms.MenuItem()
        Me.mnuSave = New System.Windows.Forms.MenuItem()
        Me.mnuFileSep1 = New System.Windows.Forms.MenuItem()
        Me.mnuImport = New System.Windows.Forms.MenuItem()
        Me.mnuExport = New System.Windows.Forms.MenuItem()
        Me.mnuFileSep2 = New System.Windows.Forms.MenuItem()
        Me.mnuExit = New System.Windows.Forms.MenuItem()
        Me.mnuEdit = New System.Windows.Forms.MenuItem()
        Me.mnuCut = New System.Windows.Forms.MenuItem()
        Me.mnuCopy = New System.Windows.Forms.MenuItem()
        Me.mnuPaste = New System.Windows.Forms.MenuItem()
        Me.mnuView = New System.Windows.Forms.MenuItem()
        Me.mnuProcess = New System.Windows.Forms.MenuItem()
        Me.mnuCalculation = New System.Windows.Forms.MenuItem()
        Me.mnuOptions = New System.Windows.Forms.MenuItem()
        Me.mnuAgentInfo = New System.Windows.Forms.MenuItem()
        Me.mnuAgentPref = New System.Windows.Forms.MenuItem()
        Me.mnuLangauge = New System.Windows.Forms.MenuItem()
        Me.mnuHelp = New System.Windows.Forms.MenuItem()
        Me.mnuHelpAbout = New System.Windows.Forms.MenuItem()
        Me.mnuUserGuide = New System.Windows.Forms.MenuItem()
        Me.mnuDefaults = New System.Windows.Forms.MenuItem()
        Me.mnuDefaultOpen1 = New System.Windows.Forms.MenuItem()
        Me.mnuDefaultOpen2 = New System.Windows.Forms.MenuItem()
        Me.mnuDefaultOpen3 = New System.Windows.Forms.MenuItem()
        Me.mnuDefaultSave1 = New System.Windows.Forms.MenuItem()
        Me.mnuDefaultSave2 = New System.Windows.Forms.MenuItem()
        Me.mnuDefaultSave3 = New System.Windows.Forms.MenuItem()
        Me.mnuFactory1 = New System.Windows.Forms.MenuItem()
        Me.mnuFactory2 = New System.Windows.Forms.MenuItem()
        Me.mnuFactory3 = New System.Windows.Forms.MenuItem()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tpRequestedTabPage = New System.Windows.Forms.TabPage()
        Me.dgvGMWB = New System.Windows.Forms.DataGridView()
        Me.dgvInv = New System.Windows.Forms.DataGridView()
        Me.tpPrimaryTabPage = New System.Windows.Forms.TabPage()
        Me.InvCol1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InvCol2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InvCol3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InvCol4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InvCol5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InvCol6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InvCol7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InvCol8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tpAlternateTabPage = New System.Windows.Forms.TabPage()
        Me.pctChartDW = New System.Windows.Forms.PictureBox()
        Me.pctChartFV = New System.Windows.Forms.PictureBox()
        Me.Logo = New System.Windows.Forms.PictureBox()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.LogoList = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lblAgeFootNote = New System.Windows.Forms.Label()
        Me.GMWBCol1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GMWBCol2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GMWBCol3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GMWBCol4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GMWBCol5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GMWBCol6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GMWBCol7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GMWBCol8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GMWBCol9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GMWBCol10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GMWBCol11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GMWBCol12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GMWBCol13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GMWBCol14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GMWBCol15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GMWBCol16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GMWBCol17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnLWAHelp = New MiteTix.Controls.Button()
        Me.cboLWAType = New MiteTix.Controls.ComboBox()
        Me.lblLWAType = New MiteTix.Controls.Label()
        Me.lblZmChartHelp = New MiteTix.Controls.Label()
        Me.lblF1SystemHelp = New MiteTix.Controls.Label()
        Me.grpSpousalInfo = New MiteTix.Controls.GroupBox()
        Me.pnlSpousesInfo = New System.Windows.Forms.Panel()
        Me.txtSpsLName = New MiteTix.Controls.TextBoxString()
        Me.lblSpsLName = New MiteTix.Controls.Label()
        Me.lblSpsFName = New MiteTix.Controls.Label()
        Me.txtSpsFName = New MiteTix.Controls.TextBoxString()
        Me.lblSpsAge = New MiteTix.Controls.Label()
        Me.lblSpsDOB = New MiteTix.Controls.Label()
        Me.txtSpAge2 = New MiteTix.Controls.TextBoxNumber()
        Me.txtSpAge = New MiteTix.Controls.DatePicker()
        Me.grpPayout = New MiteTix.Controls.GroupBox()
        Me.pnlPayout = New System.Windows.Forms.Panel()
        Me.btnLumpSumPayout = New MiteTix.Controls.Button()
        Me.grpSchdldWithdrwl = New MiteTix.Controls.GroupBox()
        Me.txtEndFdAtAge = New MiteTix.Controls.TextBoxNumber()
        Me.cboInitInc = New MiteTix.Controls.ComboBox()
        Me.lblWithdrawalMethod = New MiteTix.Controls.Label()
        Me.chkSpDOB = New MiteTix.Controls.CheckBox()
        Me.txtIncAmt = New MiteTix.Controls.TextBoxNumber()
        Me.lblPayoutAmt = New MiteTix.Controls.Label()
        Me.cboPOFreq = New MiteTix.Controls.ComboBox()
        Me.lblPayoutFreq = New MiteTix.Controls.Label()
        Me.lblPayoutIndexAt = New MiteTix.Controls.Label()
        Me.txtIncIndRt = New MiteTix.Controls.TextBoxNumber()
        Me.ACEAdHocPayout = New MiteTix.Controls.ArrayContainerEx()
        Me.grpIncomeStartAge = New MiteTix.Controls.GroupBox()
        Me.btnIncmStartAgeHelp = New MiteTix.Controls.Button()
        Me.txtIncAtYear = New MiteTix.Controls.TextBoxNumber()
        Me.lblIncmStartYear = New MiteTix.Controls.Label()
        Me.txtIncAtAgeForCalc = New MiteTix.Controls.TextBoxNumber()
        Me.dpIncomeStartDate = New MiteTix.Controls.DatePicker2()
        Me.lblIncomeStartDate = New MiteTix.Controls.Label()
        Me.lblIncmStartAge = New MiteTix.Controls.Label()
        Me.txtIncAtAge = New MiteTix.Controls.TextBoxNumber()
        Me.cboPOPrd = New MiteTix.Controls.ComboBox()
        Me.lblPayoutProd = New MiteTix.Controls.Label()
        Me.btnSpecialProv = New MiteTix.Controls.Button()
        Me.grpPlanDetails = New MiteTix.Controls.GroupBox()
        Me.btnPortfolioAllocHelp = New MiteTix.Controls.Button()
        Me.lblPurchaseDate = New MiteTix.Controls.Label()
        Me.btnProjValue = New MiteTix.Controls.Button()
        Me.dpPurchaseDate = New MiteTix.Controls.DatePicker2()
        Me.txtLumpSumPayoutMonth = New MiteTix.Controls.TextBoxNumber()
        Me.txtLumpSumDepositMonth = New MiteTix.Controls.TextBoxNumber()
        Me.dpIllustrationDate = New MiteTix.Controls.DatePicker2()
        Me.cboSqnsOfReturns = New MiteTix.Controls.ComboBox()
        Me.txtAccReqRt = New MiteTix.Controls.TextBoxNumber()
        Me.btnHistory = New MiteTix.Controls.Button()
        Me.lblAvgRate = New MiteTix.Controls.Label()
        Me.lblReturns = New MiteTix.Controls.Label()
        Me.lblSqnsOfReturns = New MiteTix.Controls.Label()
        Me.btnReturnsHelp = New MiteTix.Controls.Button()
        Me.btnSqnsOfReturnsHelp = New MiteTix.Controls.Button()
        Me.lblPortfolioAlloc = New MiteTix.Controls.Label()
        Me.cboPortfolioAlloc = New MiteTix.Controls.ComboBox()
        Me.cboSORDesc = New MiteTix.Controls.ComboBox()
        Me.grpInitPlanDpst = New MiteTix.Controls.GroupBox()
        Me.btnIPDDepositStartDateHelp = New MiteTix.Controls.Button()
        Me.lblInitialDeposit = New MiteTix.Controls.Label()
        Me.cboCalcWhat = New MiteTix.Controls.ComboBox()
        Me.btnIPDHelp = New MiteTix.Controls.Button()
        Me.rdoPayoutOnly = New MiteTix.Controls.RadioButton()
        Me.rdoAccumPayout = New MiteTix.Controls.RadioButton()
        Me.lblIPDDpstStartDate = New MiteTix.Controls.Label()
        Me.dpIPDDpstStartDate = New MiteTix.Controls.DatePicker2()
        Me.txtCurrSav = New MiteTix.Controls.TextBoxNumber()
        Me.grbClProvTax = New MiteTix.Controls.GroupBox()
        Me.txtClMTR = New MiteTix.Controls.TextBoxNumber()
        Me.txtWthTaxPct = New MiteTix.Controls.TextBoxNumber()
        Me.lblWthTaxPct = New MiteTix.Controls.Label()
        Me.cboClProv = New MiteTix.Controls.ComboBox()
        Me.btnProjsalary = New MiteTix.Controls.Button()
        Me.btnF9 = New MiteTix.Controls.Button()
        Me.grpShow = New MiteTix.Controls.GroupBox()
        Me.rdoShowChart = New MiteTix.Controls.RadioButton()
        Me.rdoShowTbl = New MiteTix.Controls.RadioButton()
        Me.grpDisplayIn = New MiteTix.Controls.GroupBox()
        Me.rdoDispToday = New MiteTix.Controls.RadioButton()
        Me.rdoDispFuture = New MiteTix.Controls.RadioButton()
        Me.grpAccuDpstDetails = New MiteTix.Controls.GroupBox()
        Me.pnlAccProduct = New System.Windows.Forms.Panel()
        Me.txtSubDepEndYear = New MiteTix.Controls.TextBoxNumber()
        Me.ACEAdHocPremium = New MiteTix.Controls.ArrayContainerEx()
        Me.grpSbsqtDpsts = New MiteTix.Controls.GroupBox()
        Me.pnlSbsqtDpsts = New System.Windows.Forms.Panel()
        Me.txtSubDepIndRt = New MiteTix.Controls.TextBoxNumber()
        Me.lblDpstIndexAt = New MiteTix.Controls.Label()
        Me.lblDpstFreq = New MiteTix.Controls.Label()
        Me.cboSubDepFreq = New MiteTix.Controls.ComboBox()
        Me.lblDpstAmount = New MiteTix.Controls.Label()
        Me.txtSubDepAmt = New MiteTix.Controls.TextBoxNumber()
        Me.txtEmplrMaxPercent = New MiteTix.Controls.TextBoxNumber()
        Me.txtEmplrMax = New MiteTix.Controls.TextBoxNumber()
        Me.cboDpstEndAt = New MiteTix.Controls.ComboBox()
        Me.lblAccuProd = New MiteTix.Controls.Label()
        Me.dpDepositStartDate = New MiteTix.Controls.DatePicker2()
        Me.lblDpstStartDate = New MiteTix.Controls.Label()
        Me.btnDpstStartDateHelp = New MiteTix.Controls.Button()
        Me.txtSubDepEndAge = New MiteTix.Controls.TextBoxNumber()
        Me.cboAccPrd = New MiteTix.Controls.ComboBox()
        Me.lblDpstEndAt = New MiteTix.Controls.Label()
        Me.chkSbsqtDpsts = New MiteTix.Controls.CheckBox()
        Me.lblEmplrMaxPercent = New MiteTix.Controls.Label()
        Me.btnLumpSumDpst = New MiteTix.Controls.Button()
        Me.grpClInfo = New MiteTix.Controls.GroupBox()
        Me.txtClAge = New MiteTix.Controls.DatePicker()
        Me.btnClDOBHelp = New MiteTix.Controls.Button()
        Me.txtClAge2 = New MiteTix.Controls.TextBoxNumber()
        Me.lblClAge = New MiteTix.Controls.Label()
        Me.lblClDOB = New MiteTix.Controls.Label()
        Me.lblClFName = New MiteTix.Controls.Label()
        Me.txtClLName = New MiteTix.Controls.TextBoxString()
        Me.txtClFName = New MiteTix.Controls.TextBoxString()
        Me.lblClLName = New MiteTix.Controls.Label()
        Me.TabOrderEx1 = New MiteTix.Controls.TabOrderEx()
        Me.HighlightEx1 = New MiteTix.Controls.HighlightEx()
        Me.TitleEx1 = New MiteTix.Controls.TitleEx()
        Me.MessageEx1 = New MiteTix.Controls.MessageEx()
        Me.F1HelpMessageEx1 = New MiteTix.Controls.F1HelpMessageEx()
        Me.HighlightEx2 = New MiteTix.Controls.HighlightEx()
        Me.OpenCase2 = New OpenCase.OpenCase()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.tpRequestedTabPage.SuspendLayout()
        CType(Me.dgvGMWB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvInv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpAlternateTabPage.SuspendLayout()
        CType(Me.pctChartDW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctChartFV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSpousalInfo.SuspendLayout()
        Me.pnlSpousesInfo.SuspendLayout()
        Me.grpPayout.SuspendLayout()
        Me.pnlPayout.SuspendLayout()
        Me.grpSchdldWithdrwl.SuspendLayout()
        Me.grpIncomeStartAge.SuspendLayout()
        Me.grpPlanDetails.SuspendLayout()
        Me.grpInitPlanDpst.SuspendLayout()
        Me.grbClProvTax.SuspendLayout()
        Me.grpShow.SuspendLayout()
        Me.grpDisplayIn.SuspendLayout()
        Me.grpAccuDpstDetails.SuspendLayout()
        Me.pnlAccProduct.SuspendLayout()
        Me.grpSbsqtDpsts.SuspendLayout()
        Me.pnlSbsqtDpsts.SuspendLayout()
        Me.grpClInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'sbar
        '
        Me.sbar.Location = New System.Drawing.Point(0, 557)
        Me.sbar.Name = "sbar"
        Me.sbar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1, Me.StatusBarPanel2})
        Me.sbar.ShowPanels = True
        Me.sbar.Size = New System.Drawing.Size(997, 28)
        Me.sbar.SizingGrip = False
        Me.sbar.TabIndex = 23
        Me.TabOrderEx1.SetTabOrder(Me.sbar, True)
        '
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPanel1.Name = "StatusBarPanel1"
        Me.StatusBarPanel1.Text = "StatusBarPanel1"
        Me.StatusBarPanel1.Width = 897
        '
        'StatusBarPanel2
        '
        Me.StatusBarPanel2.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.StatusBarPanel2.ControlType = MiteTix.Controls.ControlType.NumericalDataEntry
        Me.StatusBarPanel2.Name = "StatusBarPanel2"
        Me.StatusBarPanel2.Text = "StatusBarPanel2"
        '
        'tbMainTB
        '
        Me.tbMainTB.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.tbMainTB.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbNew, Me.tbOpen, Me.tbSave, Me.tbAgent, Me.tbReport, Me.tbCalculate, Me.tbLanguage, Me.tbInvIll, Me.tbXML, Me.tbExit})
        Me.tbMainTB.ButtonSize = New System.Drawing.Size(60, 60)
        Me.tbMainTB.DropDownArrows = True
        Me.tbMainTB.ImageList = Me.ImageList1
        Me.tbMainTB.Location = New System.Drawing.Point(0, 0)
        Me.tbMainTB.Name = "tbMainTB"
        Me.tbMainTB.ShowToolTips = True
        Me.tbMainTB.Size = New System.Drawing.Size(997, 58)
        Me.tbMainTB.TabIndex = 22
        Me.TabOrderEx1.SetTabOrder(Me.tbMainTB, True)
        Me.tbMainTB.Wrappable = False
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
        Me.tbAgent.Text = "Advisor"
        '
        'tbReport
        '
        Me.tbReport.ImageIndex = 10
        Me.tbReport.Name = "tbReport"
        Me.tbReport.Text = "Reports"
        '
        'tbCalculate
        '
        Me.tbCalculate.ImageIndex = 5
        Me.tbCalculate.Name = "tbCalculate"
        Me.tbCalculate.Text = "Illustration"
        '
        'tbLanguage
        '
        Me.tbLanguage.ImageIndex = 7
        Me.tbLanguage.Name = "tbLanguage"
        Me.tbLanguage.Text = "Language"
        '
        'tbInvIll
        '
        Me.tbInvIll.ImageIndex = 9
        Me.tbInvIll.Name = "tbInvIll"
        Me.tbInvIll.Text = "Inv. Ill."
        '
        'tbXML
        '
        Me.tbXML.ImageIndex = 11
        Me.tbXML.Name = "tbXML"
        Me.tbXML.Text = "XML"
        Me.tbXML.Visible = False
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
        Me.ImageList1.Images.AddStrip(New System.Drawing.Bitmap(16 * 12, 16)) 'blank images in place of the icons not in the repo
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
        Me.ImageList1.Images.SetKeyName(9, "InvIll2.ico")
        Me.ImageList1.Images.SetKeyName(10, "report.ico")
        Me.ImageList1.Images.SetKeyName(11, "XMLIcon.ico")
        '
        'mnuMain
        '
        Me.mnuMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuEdit, Me.mnuView, Me.mnuOptions, Me.mnuHelp, Me.mnuDefaults})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNew, Me.mnuOpen, Me.mnuSave, Me.mnuFileSep1, Me.mnuImport, Me.mnuExport, Me.mnuFileSep2, Me.mnuExit})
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
        'mnuFileSep1
        '
        Me.mnuFileSep1.Index = 3
        Me.mnuFileSep1.Text = "-"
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
        'mnuFileSep2
        '
        Me.mnuFileSep2.Index = 6
        Me.mnuFileSep2.Text = "-"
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
        Me.mnuView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuProcess, Me.mnuCalculation})
        Me.mnuView.Text = "&View"
        '
        'mnuProcess
        '
        Me.mnuProcess.Index = 0
        Me.mnuProcess.Shortcut = System.Windows.Forms.Shortcut.F10
        Me.mnuProcess.Text = "Reports"
        '
        'mnuCalculation
        '
        Me.mnuCalculation.Index = 1
        Me.mnuCalculation.Shortcut = System.Windows.Forms.Shortcut.F9
        Me.mnuCalculation.Text = "Calculation"
        Me.mnuCalculation.Visible = False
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
        Me.mnuAgentPref.Text = "Agent Preferences"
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
        Me.mnuHelpAbout.Text = "About Harborview Investment Illustrator"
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
        Me.TabControl1.Controls.Add(Me.tpRequestedTabPage)
        Me.TabControl1.Controls.Add(Me.tpPrimaryTabPage)
        Me.TabControl1.ItemSize = New System.Drawing.Size(60, 18)
        Me.TabControl1.Location = New System.Drawing.Point(551, 109)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(435, 520)
        Me.TabControl1.TabIndex = 27
        Me.TabOrderEx1.SetTabOrder(Me.TabControl1, True)
        Me.TabControl1.TabStop = False
        '
        'tpRequestedTabPage
        '
        Me.tpRequestedTabPage.Controls.Add(Me.dgvGMWB)
        Me.tpRequestedTabPage.Controls.Add(Me.dgvInv)
        Me.tpRequestedTabPage.Location = New System.Drawing.Point(4, 4)
        Me.tpRequestedTabPage.Name = "tpRequestedTabPage"
        Me.tpRequestedTabPage.Size = New System.Drawing.Size(427, 494)
        Me.tpRequestedTabPage.TabIndex = 0
        Me.TabOrderEx1.SetTabOrder(Me.tpRequestedTabPage, True)
        Me.tpRequestedTabPage.Text = "Scenario1"
        '
        'dgvGMWB
        '
        Me.dgvGMWB.AllowUserToAddRows = False
        Me.dgvGMWB.AllowUserToDeleteRows = False
        Me.dgvGMWB.AllowUserToResizeColumns = False
        Me.dgvGMWB.AllowUserToResizeRows = False
        Me.dgvGMWB.BackgroundColor = System.Drawing.SystemColors.ButtonFace
        Me.dgvGMWB.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvGMWB.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvGMWB.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvGMWB.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvGMWB.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvGMWB.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvGMWB.GridColor = System.Drawing.SystemColors.Control
        Me.dgvGMWB.Location = New System.Drawing.Point(5, 5)
        Me.dgvGMWB.MultiSelect = False
        Me.dgvGMWB.Name = "dgvGMWB"
        Me.dgvGMWB.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvGMWB.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvGMWB.RowHeadersVisible = False
        Me.dgvGMWB.RowTemplate.Height = 18
        Me.dgvGMWB.ShowCellErrors = False
        Me.dgvGMWB.ShowCellToolTips = False
        Me.dgvGMWB.ShowEditingIcon = False
        Me.dgvGMWB.ShowRowErrors = False
        Me.dgvGMWB.Size = New System.Drawing.Size(416, 490)
        Me.dgvGMWB.TabIndex = 0
        Me.TabOrderEx1.SetTabOrder(Me.dgvGMWB, True)
        Me.dgvGMWB.TabStop = False
        '
        'dgvInv
        '
        Me.dgvInv.AllowUserToAddRows = False
        Me.dgvInv.AllowUserToDeleteRows = False
        Me.dgvInv.BackgroundColor = System.Drawing.SystemColors.ButtonFace
        Me.dgvInv.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvInv.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvInv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvInv.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvInv.Location = New System.Drawing.Point(8, 7)
        Me.dgvInv.Name = "dgvInv"
        Me.dgvInv.ReadOnly = True
        Me.dgvInv.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvInv.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvInv.RowHeadersVisible = False
        Me.dgvInv.Size = New System.Drawing.Size(384, 480)
        Me.dgvInv.TabIndex = 1
        Me.TabOrderEx1.SetTabOrder(Me.dgvInv, True)
        '
        'tpPrimaryTabPage
        '
        Me.tpPrimaryTabPage.Location = New System.Drawing.Point(4, 4)
        Me.tpPrimaryTabPage.Name = "tpPrimaryTabPage"
        Me.tpPrimaryTabPage.Size = New System.Drawing.Size(427, 494)
        Me.tpPrimaryTabPage.TabIndex = 1
        Me.TabOrderEx1.SetTabOrder(Me.tpPrimaryTabPage, True)
        Me.tpPrimaryTabPage.Text = "Scenario2"
        '
        'InvCol1
        '
        Me.InvCol1.HeaderText = "Column1"
        Me.InvCol1.Name = "InvCol1"
        Me.InvCol1.ReadOnly = True
        '
        'InvCol2
        '
        Me.InvCol2.HeaderText = "Column2"
        Me.InvCol2.Name = "InvCol2"
        Me.InvCol2.ReadOnly = True
        '
        'InvCol3
        '
        Me.InvCol3.HeaderText = "Column3"
        Me.InvCol3.Name = "InvCol3"
        Me.InvCol3.ReadOnly = True
        '
        'InvCol4
        '
        Me.InvCol4.HeaderText = "Column4"
        Me.InvCol4.Name = "InvCol4"
        Me.InvCol4.ReadOnly = True
        '
        'InvCol5
        '
        Me.InvCol5.HeaderText = "Column5"
        Me.InvCol5.Name = "InvCol5"
        Me.InvCol5.ReadOnly = True
        '
        'InvCol6
        '
        Me.InvCol6.HeaderText = "Column6"
        Me.InvCol6.Name = "InvCol6"
        Me.InvCol6.ReadOnly = True
        '
        'InvCol7
        '
        Me.InvCol7.HeaderText = "Column7"
        Me.InvCol7.Name = "InvCol7"
        Me.InvCol7.ReadOnly = True
        '
        'InvCol8
        '
        Me.InvCol8.HeaderText = "Column8"
        Me.InvCol8.Name = "InvCol8"
        Me.InvCol8.ReadOnly = True
        '
        'tpAlternateTabPage
        '
        Me.tpAlternateTabPage.Controls.Add(Me.pctChartDW)
        Me.tpAlternateTabPage.Controls.Add(Me.pctChartFV)
        Me.tpAlternateTabPage.Location = New System.Drawing.Point(4, 4)
        Me.tpAlternateTabPage.Name = "tpAlternateTabPage"
        Me.tpAlternateTabPage.Size = New System.Drawing.Size(400, 494)
        Me.tpAlternateTabPage.TabIndex = 2
        Me.TabOrderEx1.SetTabOrder(Me.tpAlternateTabPage, True)
        Me.tpAlternateTabPage.Text = "Alternate"
        '
        'pctChartDW
        '
        Me.pctChartDW.Image = CType(resources.GetObject("pctChartDW.Image"), System.Drawing.Image)
        Me.pctChartDW.Location = New System.Drawing.Point(0, 245)
        Me.pctChartDW.Name = "pctChartDW"
        Me.pctChartDW.Size = New System.Drawing.Size(430, 252)
        Me.pctChartDW.TabIndex = 28
        Me.TabOrderEx1.SetTabOrder(Me.pctChartDW, True)
        Me.pctChartDW.TabStop = False
        Me.pctChartDW.Visible = False
        '
        'pctChartFV
        '
        Me.pctChartFV.Image = CType(resources.GetObject("pctChartFV.Image"), System.Drawing.Image)
        Me.pctChartFV.ImageLocation = ""
        Me.pctChartFV.Location = New System.Drawing.Point(0, -10)
        Me.pctChartFV.Name = "pctChartFV"
        Me.pctChartFV.Size = New System.Drawing.Size(430, 252)
        Me.pctChartFV.TabIndex = 27
        Me.TabOrderEx1.SetTabOrder(Me.pctChartFV, True)
        Me.pctChartFV.TabStop = False
        Me.pctChartFV.Visible = False
        '
        'Logo
        '
        Me.Logo.Location = New System.Drawing.Point(778, 8)
        Me.Logo.Name = "Logo"
        Me.Logo.Size = New System.Drawing.Size(200, 45)
        Me.Logo.TabIndex = 29
        Me.TabOrderEx1.SetTabOrder(Me.Logo, True)
        Me.Logo.TabStop = False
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
        'Timer1
        '
        Me.Timer1.Interval = 10
        '
        'lblAgeFootNote
        '
        Me.lblAgeFootNote.AutoSize = True
        Me.lblAgeFootNote.Location = New System.Drawing.Point(787, 611)
        Me.lblAgeFootNote.Name = "lblAgeFootNote"
        Me.lblAgeFootNote.Size = New System.Drawing.Size(10, 13)
        Me.lblAgeFootNote.TabIndex = 107
        Me.TabOrderEx1.SetTabOrder(Me.lblAgeFootNote, True)
        Me.lblAgeFootNote.Text = "."
        '
        'GMWBCol1
        '
        Me.GMWBCol1.HeaderText = "Column1"
        Me.GMWBCol1.Name = "GMWBCol1"
        Me.GMWBCol1.ReadOnly = True
        '
        'GMWBCol2
        '
        Me.GMWBCol2.HeaderText = "Column2"
        Me.GMWBCol2.Name = "GMWBCol2"
        Me.GMWBCol2.ReadOnly = True
        '
        'GMWBCol3
        '
        Me.GMWBCol3.HeaderText = "Column3"
        Me.GMWBCol3.Name = "GMWBCol3"
        Me.GMWBCol3.ReadOnly = True
        '
        'GMWBCol4
        '
        Me.GMWBCol4.HeaderText = "Column4"
        Me.GMWBCol4.Name = "GMWBCol4"
        Me.GMWBCol4.ReadOnly = True
        '
        'GMWBCol5
        '
        Me.GMWBCol5.HeaderText = "Column5"
        Me.GMWBCol5.Name = "GMWBCol5"
        Me.GMWBCol5.ReadOnly = True
        '
        'GMWBCol6
        '
        Me.GMWBCol6.HeaderText = "Column6"
        Me.GMWBCol6.Name = "GMWBCol6"
        Me.GMWBCol6.ReadOnly = True
        '
        'GMWBCol7
        '
        Me.GMWBCol7.HeaderText = "Column7"
        Me.GMWBCol7.Name = "GMWBCol7"
        Me.GMWBCol7.ReadOnly = True
        '
        'GMWBCol8
        '
        Me.GMWBCol8.HeaderText = "Column8"
        Me.GMWBCol8.Name = "GMWBCol8"
        Me.GMWBCol8.ReadOnly = True
        '
        'GMWBCol9
        '
        Me.GMWBCol9.HeaderText = "Column9"
        Me.GMWBCol9.Name = "GMWBCol9"
        Me.GMWBCol9.ReadOnly = True
        '
        'GMWBCol10
        '
        Me.GMWBCol10.HeaderText = "Column10"
        Me.GMWBCol10.Name = "GMWBCol10"
        Me.GMWBCol10.ReadOnly = True
        '
        'GMWBCol11
        '
        Me.GMWBCol11.HeaderText = "Column11"
        Me.GMWBCol11.Name = "GMWBCol11"
        Me.GMWBCol11.ReadOnly = True
        '
        'GMWBCol12
        '
        Me.GMWBCol12.HeaderText = "Column12"
        Me.GMWBCol12.Name = "GMWBCol12"
        Me.GMWBCol12.ReadOnly = True
        '
        'GMWBCol13
        '
        Me.GMWBCol13.HeaderText = "Column13"
        Me.GMWBCol13.Name = "GMWBCol13"
        Me.GMWBCol13.ReadOnly = True
        '
        'GMWBCol14
        '
        Me.GMWBCol14.HeaderText = "Column14"
        Me.GMWBCol14.Name = "GMWBCol14"
        Me.GMWBCol14.ReadOnly = True
        '
        'GMWBCol15
        '
        Me.GMWBCol15.HeaderText = "Column15"
        Me.GMWBCol15.Name = "GMWBCol15"
        Me.GMWBCol15.ReadOnly = True
        '
        'GMWBCol16
        '
        Me.GMWBCol16.HeaderText = "Column16"
        Me.GMWBCol16.Name = "GMWBCol16"
        Me.GMWBCol16.ReadOnly = True
        '
        'GMWBCol17
        '
        Me.GMWBCol17.HeaderText = "Column17"
        Me.GMWBCol17.Name = "GMWBCol17"
        Me.GMWBCol17.ReadOnly = True
        '
        'btnLWAHelp
        '
        Me.btnLWAHelp.Caption = ""
        Me.btnLWAHelp.ControlType = MiteTix.Controls.ControlType.NumericalDataEntry
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.btnLWAHelp, True)
        Me.btnLWAHelp.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.btnLWAHelp, True)
        Me.btnLWAHelp.Location = New System.Drawing.Point(722, 7)
        Me.MessageEx1.SetMessage(Me.btnLWAHelp, True)
        Me.btnLWAHelp.Name = "btnLWAHelp"
        Me.btnLWAHelp.PromptValues = Nothing
        Me.btnLWAHelp.Size = New System.Drawing.Size(19, 21)
        Me.btnLWAHelp.StatusBarControl = Nothing
        Me.btnLWAHelp.TabIndex = 112
        Me.TabOrderEx1.SetTabOrder(Me.btnLWAHelp, True)
        Me.btnLWAHelp.TabStop = False
        Me.btnLWAHelp.Text = "?"
        Me.btnLWAHelp.UseVisualStyleBackColor = True
        '
        'cboLWAType
        '
        Me.cboLWAType.Caption = ""
        Me.cboLWAType.ContainerName = Nothing
        Me.cboLWAType.ControlType = MiteTix.Controls.ControlType.NumericalDataEntry
        Me.cboLWAType.Description = Nothing
        Me.cboLWAType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.cboLWAType, True)
        Me.cboLWAType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboLWAType.Items.AddRange(New Object() {"Single Tiered LWA", "Joint Tiered LWA"})
        Me.cboLWAType.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.cboLWAType, True)
        Me.cboLWAType.Location = New System.Drawing.Point(551, 31)
        Me.MessageEx1.SetMessage(Me.cboLWAType, True)
        Me.cboLWAType.Name = "cboLWAType"
        Me.cboLWAType.PromptValues = Nothing
        Me.cboLWAType.RetainValue = False
        Me.cboLWAType.SelectedChoiceID = ""
        Me.cboLWAType.Size = New System.Drawing.Size(168, 21)
        Me.cboLWAType.StatusBarControl = Nothing
        Me.cboLWAType.TabIndex = 110
        Me.TabOrderEx1.SetTabOrder(Me.cboLWAType, True)
        '
        'lblLWAType
        '
        Me.lblLWAType.AutoSize = True
        Me.lblLWAType.Caption = ""
        Me.TitleEx1.SetLanguage(Me.lblLWAType, True)
        Me.lblLWAType.Language = MiteTix.Controls.LanguageTypes.English
        Me.lblLWAType.Location = New System.Drawing.Point(548, 15)
        Me.lblLWAType.Name = "lblLWAType"
        Me.lblLWAType.Size = New System.Drawing.Size(58, 13)
        Me.lblLWAType.TabIndex = 111
        Me.TabOrderEx1.SetTabOrder(Me.lblLWAType, True)
        Me.lblLWAType.Text = "LWA Type"
        Me.lblLWAType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblZmChartHelp
        '
        Me.lblZmChartHelp.Caption = ""
        Me.lblZmChartHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleEx1.SetLanguage(Me.lblZmChartHelp, True)
        Me.lblZmChartHelp.Language = MiteTix.Controls.LanguageTypes.English
        Me.lblZmChartHelp.Location = New System.Drawing.Point(722, 85)
        Me.lblZmChartHelp.Name = "lblZmChartHelp"
        Me.lblZmChartHelp.Size = New System.Drawing.Size(264, 17)
        Me.lblZmChartHelp.TabIndex = 109
        Me.TabOrderEx1.SetTabOrder(Me.lblZmChartHelp, True)
        Me.lblZmChartHelp.Text = "ZmChart"
        '
        'lblF1SystemHelp
        '
        Me.lblF1SystemHelp.Caption = ""
        Me.lblF1SystemHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleEx1.SetLanguage(Me.lblF1SystemHelp, True)
        Me.lblF1SystemHelp.Language = MiteTix.Controls.LanguageTypes.English
        Me.lblF1SystemHelp.Location = New System.Drawing.Point(722, 62)
        Me.lblF1SystemHelp.Name = "lblF1SystemHelp"
        Me.lblF1SystemHelp.Size = New System.Drawing.Size(264, 17)
        Me.lblF1SystemHelp.TabIndex = 108
        Me.TabOrderEx1.SetTabOrder(Me.lblF1SystemHelp, True)
        Me.lblF1SystemHelp.Text = "Press F1"
        '
        'grpSpousalInfo
        '
        Me.grpSpousalInfo.Caption = ""
        Me.grpSpousalInfo.Controls.Add(Me.pnlSpousesInfo)
        Me.grpSpousalInfo.ControlType = MiteTix.Controls.ControlType.NumericalDataEntry
        Me.grpSpousalInfo.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.grpSpousalInfo, True)
        Me.grpSpousalInfo.Location = New System.Drawing.Point(8, 544)
        Me.grpSpousalInfo.Name = "grpSpousalInfo"
        Me.grpSpousalInfo.Size = New System.Drawing.Size(467, 85)
        Me.grpSpousalInfo.TabIndex = 106
        Me.TabOrderEx1.SetTabOrder(Me.grpSpousalInfo, True)
        Me.grpSpousalInfo.TabStop = False
        Me.grpSpousalInfo.Text = "Spousal Information"
        '
        'pnlSpousesInfo
        '
        Me.pnlSpousesInfo.Controls.Add(Me.txtSpsLName)
        Me.pnlSpousesInfo.Controls.Add(Me.lblSpsLName)
        Me.pnlSpousesInfo.Controls.Add(Me.lblSpsFName)
        Me.pnlSpousesInfo.Controls.Add(Me.txtSpsFName)
        Me.pnlSpousesInfo.Controls.Add(Me.lblSpsAge)
        Me.pnlSpousesInfo.Controls.Add(Me.lblSpsDOB)
        Me.pnlSpousesInfo.Controls.Add(Me.txtSpAge2)
        Me.pnlSpousesInfo.Controls.Add(Me.txtSpAge)
        Me.pnlSpousesInfo.Location = New System.Drawing.Point(2, 15)
        Me.pnlSpousesInfo.Name = "pnlSpousesInfo"
        Me.pnlSpousesInfo.Size = New System.Drawing.Size(456, 62)
        Me.pnlSpousesInfo.TabIndex = 0
        Me.TabOrderEx1.SetTabOrder(Me.pnlSpousesInfo, True)
        '
        'txtSpsLName
        '
        Me.HighlightEx1.SetAutoHighlight(Me.txtSpsLName, True)
        Me.HighlightEx2.SetAutoHighlight(Me.txtSpsLName, True)
        Me.txtSpsLName.Caption = ""
        Me.txtSpsLName.ContainerName = Nothing
        Me.txtSpsLName.ControlType = MiteTix.Controls.ControlType.NumericalDataEntry
        Me.txtSpsLName.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtSpsLName, True)
        Me.TitleEx1.SetLanguage(Me.txtSpsLName, True)
        Me.txtSpsLName.Language = MiteTix.Controls.LanguageTypes.English
        Me.txtSpsLName.Location = New System.Drawing.Point(138, 26)
        Me.MessageEx1.SetMessage(Me.txtSpsLName, True)
        Me.txtSpsLName.Name = "txtSpsLName"
        Me.txtSpsLName.PromptValues = Nothing
        Me.txtSpsLName.RetainValue = False
        Me.txtSpsLName.Size = New System.Drawing.Size(120, 20)
        Me.txtSpsLName.StatusBarControl = Me.sbar
        Me.txtSpsLName.TabIndex = 119
        Me.TabOrderEx1.SetTabOrder(Me.txtSpsLName, True)
        Me.txtSpsLName.TextBoxType = MiteTix.Controls.StringTextBoxType.OccupationTypesSpsLName
        Me.txtSpsLName.Value = ""
        Me.txtSpsLName.ValueSlient = ""
        '
        'lblSpsLName
        '
        Me.lblSpsLName.AutoSize = True
        Me.lblSpsLName.Caption = ""
        Me.TitleEx1.SetLanguage(Me.lblSpsLName, True)
        Me.lblSpsLName.Language = MiteTix.Controls.LanguageTypes.English
        Me.lblSpsLName.Location = New System.Drawing.Point(135, 6)
        Me.lblSpsLName.Name = "lblSpsLName"
        Me.lblSpsLName.Size = New System.Drawing.Size(58, 13)
        Me.lblSpsLName.TabIndex = 118
        Me.TabOrderEx1.SetTabOrder(Me.lblSpsLName, True)
        Me.lblSpsLName.Text = "Last Name"
        Me.lblSpsLName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSpsFName
        '
        Me.lblSpsFName.AutoSize = True
        Me.lblSpsFName.Caption = ""
        Me.TitleEx1.SetLanguage(Me.lblSpsFName, True)
        Me.lblSpsFName.Language = MiteTix.Controls.LanguageTypes.English
        Me.lblSpsFName.Location = New System.Drawing.Point(6, 6)
        Me.lblSpsFName.Name = "lblSpsFName"
        Me.lblSpsFName.Size = New System.Drawing.Size(57, 13)
        Me.lblSpsFName.TabIndex = 117
        Me.TabOrderEx1.SetTabOrder(Me.lblSpsFName, True)
        Me.lblSpsFName.Text = "First Name"
        Me.lblSpsFName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSpsFName
        '
        Me.HighlightEx1.SetAutoHighlight(Me.txtSpsFName, True)
        Me.HighlightEx2.SetAutoHighlight(Me.txtSpsFName, True)
        Me.txtSpsFName.Caption = ""
        Me.txtSpsFName.ContainerName = Nothing
        Me.txtSpsFName.ControlType = MiteTix.Controls.ControlType.NumericalDataEntry
        Me.txtSpsFName.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtSpsFName, True)
        Me.TitleEx1.SetLanguage(Me.txtSpsFName, True)
        Me.txtSpsFName.Language = MiteTix.Controls.LanguageTypes.English
        Me.txtSpsFName.Location = New System.Drawing.Point(9, 26)
        Me.MessageEx1.SetMessage(Me.txtSpsFName, True)
        Me.txtSpsFName.Name = "txtSpsFName"
        Me.txtSpsFName.PromptValues = Nothing
        Me.txtSpsFName.RetainValue = False
        Me.txtSpsFName.Size = New System.Drawing.Size(120, 20)
        Me.txtSpsFName.StatusBarControl = Me.sbar
        Me.txtSpsFName.TabIndex = 116
        Me.TabOrderEx1.SetTabOrder(Me.txtSpsFName, True)
        Me.txtSpsFName.TextBoxType = MiteTix.Controls.StringTextBoxType.OccupationTypesSpsLName
        Me.txtSpsFName.Value = ""
        Me.txtSpsFName.ValueSlient = ""
        '
        'lblSpsAge
        '
        Me.lblSpsAge.AutoSize = True
        Me.lblSpsAge.Caption = ""
        Me.lblSpsAge.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblSpsAge, True)
        Me.lblSpsAge.Location = New System.Drawing.Point(415, 6)
        Me.lblSpsAge.Name = "lblSpsAge"
        Me.lblSpsAge.Size = New System.Drawing.Size(26, 13)
        Me.lblSpsAge.TabIndex = 115
        Me.TabOrderEx1.SetTabOrder(Me.lblSpsAge, True)
        Me.lblSpsAge.Text = "Age"
        Me.lblSpsAge.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSpsDOB
        '
        Me.lblSpsDOB.AutoSize = True
        Me.lblSpsDOB.Caption = ""
        Me.TitleEx1.SetLanguage(Me.lblSpsDOB, True)
        Me.lblSpsDOB.Language = MiteTix.Controls.LanguageTypes.English
        Me.lblSpsDOB.Location = New System.Drawing.Point(285, 6)
        Me.lblSpsDOB.Name = "lblSpsDOB"
        Me.lblSpsDOB.Size = New System.Drawing.Size(104, 13)
        Me.lblSpsDOB.TabIndex = 114
        Me.TabOrderEx1.SetTabOrder(Me.lblSpsDOB, True)
        Me.lblSpsDOB.Text = "Date of Birth(D.O.B.)"
        Me.lblSpsDOB.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSpAge2
        '
        Me.HighlightEx2.SetAutoHighlight(Me.txtSpAge2, True)
        Me.HighlightEx1.SetAutoHighlight(Me.txtSpAge2, True)
        Me.txtSpAge2.Caption = ""
        Me.txtSpAge2.ContainerName = Nothing
        Me.txtSpAge2.ControlType = MiteTix.Controls.ControlType.NumericalDataEntry
        Me.txtSpAge2.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtSpAge2, True)
        Me.txtSpAge2.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.txtSpAge2, True)
        Me.txtSpAge2.Location = New System.Drawing.Point(418, 26)
        Me.txtSpAge2.MaxLength = 3
        Me.txtSpAge2.MaxValue = 100000.0R
        Me.MessageEx1.SetMessage(Me.txtSpAge2, True)
        Me.txtSpAge2.MinValue = 0.0R
        Me.txtSpAge2.Name = "txtSpAge2"
        Me.txtSpAge2.NumberType = MiteTix.Controls.NumericalTypes.Integer
        Me.txtSpAge2.PromptValues = Nothing
        Me.txtSpAge2.RegularExpression = "[0-9/\b\x20]"
        Me.txtSpAge2.RetainValue = False
        Me.txtSpAge2.Size = New System.Drawing.Size(32, 20)
        Me.txtSpAge2.StatusBarControl = Nothing
        Me.txtSpAge2.TabIndex = 113
        Me.TabOrderEx1.SetTabOrder(Me.txtSpAge2, True)
        Me.txtSpAge2.Text = "0"
        Me.txtSpAge2.Value = 0.0R
        Me.txtSpAge2.ValueSlient = 0.0R
        '
        'txtSpAge
        '
        Me.txtSpAge.Age = 9
        Me.HighlightEx2.SetAutoHighlight(Me.txtSpAge, True)
        Me.HighlightEx1.SetAutoHighlight(Me.txtSpAge, True)
        Me.txtSpAge.Caption = ""
        Me.txtSpAge.ContainerName = Nothing
        Me.txtSpAge.ControlType = MiteTix.Controls.ControlType.NumericalDataEntry
        Me.txtSpAge.DefaultValue = New Date(2006, 1, 10, 0, 0, 0, 0)
        Me.txtSpAge.Description = Nothing
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
    End Sub
End Class
