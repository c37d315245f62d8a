Partial Class frmInvIll
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtSpAge, True)
        Me.TitleEx1.SetLanguage(Me.txtSpAge, True)
        Me.txtSpAge.Language = MiteTix.Controls.LanguageTypes.English
        Me.txtSpAge.Location = New System.Drawing.Point(288, 26)
        Me.txtSpAge.MaxAge = 107
        Me.txtSpAge.MaxDate = New Date(2014, 10, 8, 0, 0, 0, 0)
        Me.MessageEx1.SetMessage(Me.txtSpAge, True)
        Me.txtSpAge.MinAge = 0
        Me.txtSpAge.MinDate = New Date(1906, 12, 22, 0, 0, 0, 0)
        Me.txtSpAge.Name = "txtSpAge"
        Me.txtSpAge.PromptValues = Nothing
        Me.txtSpAge.Size = New System.Drawing.Size(96, 24)
        Me.txtSpAge.StatusBarControl = Nothing
        Me.txtSpAge.TabIndex = 112
        Me.TabOrderEx1.SetTabOrder(Me.txtSpAge, True)
        Me.txtSpAge.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtSpAge.Value = New Date(2005, 10, 7, 0, 0, 0, 0)
        '
        'grpPayout
        '
        Me.grpPayout.Caption = ""
        Me.grpPayout.Controls.Add(Me.pnlPayout)
        Me.grpPayout.ControlType = MiteTix.Controls.ControlType.None
        Me.TitleEx1.SetLanguage(Me.grpPayout, True)
        Me.grpPayout.Language = MiteTix.Controls.LanguageTypes.English
        Me.grpPayout.Location = New System.Drawing.Point(8, 404)
        Me.grpPayout.Name = "grpPayout"
        Me.grpPayout.Size = New System.Drawing.Size(538, 137)
        Me.grpPayout.TabIndex = 105
        Me.TabOrderEx1.SetTabOrder(Me.grpPayout, True)
        Me.grpPayout.TabStop = False
        Me.grpPayout.Text = "Payout / Withdrawal Details"
        '
        'pnlPayout
        '
        Me.pnlPayout.Controls.Add(Me.btnLumpSumPayout)
        Me.pnlPayout.Controls.Add(Me.grpSchdldWithdrwl)
        Me.pnlPayout.Controls.Add(Me.ACEAdHocPayout)
        Me.pnlPayout.Controls.Add(Me.grpIncomeStartAge)
        Me.pnlPayout.Controls.Add(Me.cboPOPrd)
        Me.pnlPayout.Controls.Add(Me.lblPayoutProd)
        Me.pnlPayout.Controls.Add(Me.btnSpecialProv)
        Me.pnlPayout.ForeColor = System.Drawing.Color.Black
        Me.pnlPayout.Location = New System.Drawing.Point(2, 15)
        Me.pnlPayout.Name = "pnlPayout"
        Me.pnlPayout.Size = New System.Drawing.Size(530, 119)
        Me.pnlPayout.TabIndex = 78
        Me.TabOrderEx1.SetTabOrder(Me.pnlPayout, True)
        '
        'btnLumpSumPayout
        '
        Me.btnLumpSumPayout.Caption = ""
        Me.btnLumpSumPayout.ControlType = MiteTix.Controls.ControlType.None
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.btnLumpSumPayout, True)
        Me.btnLumpSumPayout.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnLumpSumPayout.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.btnLumpSumPayout, True)
        Me.btnLumpSumPayout.Location = New System.Drawing.Point(467, 17)
        Me.MessageEx1.SetMessage(Me.btnLumpSumPayout, True)
        Me.btnLumpSumPayout.Name = "btnLumpSumPayout"
        Me.btnLumpSumPayout.PromptValues = Nothing
        Me.btnLumpSumPayout.Size = New System.Drawing.Size(62, 85)
        Me.btnLumpSumPayout.StatusBarControl = Nothing
        Me.btnLumpSumPayout.TabIndex = 108
        Me.TabOrderEx1.SetTabOrder(Me.btnLumpSumPayout, True)
        Me.btnLumpSumPayout.Text = "Lump Sum Payout"
        '
        'grpSchdldWithdrwl
        '
        Me.grpSchdldWithdrwl.Caption = ""
        Me.grpSchdldWithdrwl.Controls.Add(Me.txtEndFdAtAge)
        Me.grpSchdldWithdrwl.Controls.Add(Me.cboInitInc)
        Me.grpSchdldWithdrwl.Controls.Add(Me.lblWithdrawalMethod)
        Me.grpSchdldWithdrwl.Controls.Add(Me.chkSpDOB)
        Me.grpSchdldWithdrwl.Controls.Add(Me.txtIncAmt)
        Me.grpSchdldWithdrwl.Controls.Add(Me.lblPayoutAmt)
        Me.grpSchdldWithdrwl.Controls.Add(Me.cboPOFreq)
        Me.grpSchdldWithdrwl.Controls.Add(Me.lblPayoutFreq)
        Me.grpSchdldWithdrwl.Controls.Add(Me.lblPayoutIndexAt)
        Me.grpSchdldWithdrwl.Controls.Add(Me.txtIncIndRt)
        Me.grpSchdldWithdrwl.ControlType = MiteTix.Controls.ControlType.None
        Me.grpSchdldWithdrwl.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.grpSchdldWithdrwl, True)
        Me.grpSchdldWithdrwl.Location = New System.Drawing.Point(152, 6)
        Me.grpSchdldWithdrwl.Name = "grpSchdldWithdrwl"
        Me.grpSchdldWithdrwl.Size = New System.Drawing.Size(312, 107)
        Me.grpSchdldWithdrwl.TabIndex = 107
        Me.TabOrderEx1.SetTabOrder(Me.grpSchdldWithdrwl, True)
        Me.grpSchdldWithdrwl.TabStop = False
        Me.grpSchdldWithdrwl.Text = "Scheduled(Regular) Withdrawals"
        '
        'txtEndFdAtAge
        '
        Me.HighlightEx2.SetAutoHighlight(Me.txtEndFdAtAge, True)
        Me.HighlightEx1.SetAutoHighlight(Me.txtEndFdAtAge, True)
        Me.txtEndFdAtAge.Caption = ""
        Me.txtEndFdAtAge.ContainerName = Nothing
        Me.txtEndFdAtAge.ControlType = MiteTix.Controls.ControlType.LifeContainer
        Me.txtEndFdAtAge.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtEndFdAtAge, True)
        Me.txtEndFdAtAge.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.txtEndFdAtAge, True)
        Me.txtEndFdAtAge.Location = New System.Drawing.Point(167, 32)
        Me.txtEndFdAtAge.MaxLength = 3
        Me.txtEndFdAtAge.MaxValue = 110.0R
        Me.MessageEx1.SetMessage(Me.txtEndFdAtAge, True)
        Me.txtEndFdAtAge.MinValue = 0.0R
        Me.txtEndFdAtAge.Name = "txtEndFdAtAge"
        Me.txtEndFdAtAge.NumberType = MiteTix.Controls.NumericalTypes.Number
        Me.txtEndFdAtAge.PromptValues = Nothing
        Me.txtEndFdAtAge.RegularExpression = "[0-9/\b\x20]"
        Me.txtEndFdAtAge.RetainValue = False
        Me.txtEndFdAtAge.Size = New System.Drawing.Size(25, 20)
        Me.txtEndFdAtAge.StatusBarControl = Nothing
        Me.txtEndFdAtAge.TabIndex = 108
        Me.TabOrderEx1.SetTabOrder(Me.txtEndFdAtAge, True)
        Me.txtEndFdAtAge.Text = "0"
        Me.txtEndFdAtAge.Value = 0.0R
        Me.txtEndFdAtAge.ValueSlient = 0.0R
        '
        'cboInitInc
        '
        Me.cboInitInc.Caption = ""
        Me.cboInitInc.ContainerName = Nothing
        Me.cboInitInc.ControlType = MiteTix.Controls.ControlType.None
        Me.cboInitInc.Description = Nothing
        Me.cboInitInc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.cboInitInc, True)
        Me.cboInitInc.FormattingEnabled = True
        Me.cboInitInc.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.cboInitInc, True)
        Me.cboInitInc.Location = New System.Drawing.Point(13, 33)
        Me.MessageEx1.SetMessage(Me.cboInitInc, True)
        Me.cboInitInc.Name = "cboInitInc"
        Me.cboInitInc.PromptValues = Nothing
        Me.cboInitInc.RetainValue = False
        Me.cboInitInc.SelectedChoiceID = ""
        Me.cboInitInc.Size = New System.Drawing.Size(148, 21)
        Me.cboInitInc.StatusBarControl = Nothing
        Me.cboInitInc.TabIndex = 1
        Me.TabOrderEx1.SetTabOrder(Me.cboInitInc, True)
        '
        'lblWithdrawalMethod
        '
        Me.lblWithdrawalMethod.AutoSize = True
        Me.lblWithdrawalMethod.Caption = ""
        Me.lblWithdrawalMethod.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TitleEx1.SetLanguage(Me.lblWithdrawalMethod, True)
        Me.lblWithdrawalMethod.Language = MiteTix.Controls.LanguageTypes.English
        Me.lblWithdrawalMethod.Location = New System.Drawing.Point(10, 15)
        Me.lblWithdrawalMethod.Name = "lblWithdrawalMethod"
        Me.lblWithdrawalMethod.Size = New System.Drawing.Size(99, 13)
        Me.lblWithdrawalMethod.TabIndex = 0
        Me.TabOrderEx1.SetTabOrder(Me.lblWithdrawalMethod, True)
        Me.lblWithdrawalMethod.Text = "Withdrawal Method"
        Me.lblWithdrawalMethod.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkSpDOB
        '
        Me.chkSpDOB.Caption = ""
        Me.chkSpDOB.ControlType = MiteTix.Controls.ControlType.None
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.chkSpDOB, True)
        Me.chkSpDOB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TitleEx1.SetLanguage(Me.chkSpDOB, True)
        Me.chkSpDOB.Location = New System.Drawing.Point(201, 11)
        Me.MessageEx1.SetMessage(Me.chkSpDOB, True)
        Me.chkSpDOB.Name = "chkSpDOB"
        Me.chkSpDOB.PromptValues = Nothing
        Me.chkSpDOB.RetainValue = False
        Me.chkSpDOB.Size = New System.Drawing.Size(107, 52)
        Me.chkSpDOB.StatusBarControl = Me.sbar
        Me.chkSpDOB.TabIndex = 105
        Me.TabOrderEx1.SetTabOrder(Me.chkSpDOB, True)
        Me.chkSpDOB.Text = "Min. Based on Spouse's D.O.B."
        Me.chkSpDOB.Value = False
        '
        'txtIncAmt
        '
        Me.HighlightEx1.SetAutoHighlight(Me.txtIncAmt, True)
        Me.HighlightEx2.SetAutoHighlight(Me.txtIncAmt, True)
        Me.txtIncAmt.Caption = ""
        Me.txtIncAmt.ContainerName = Nothing
        Me.txtIncAmt.ControlType = MiteTix.Controls.ControlType.None
        Me.txtIncAmt.DecimalPoint = 2
        Me.txtIncAmt.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtIncAmt, True)
        Me.txtIncAmt.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.txtIncAmt, True)
        Me.txtIncAmt.Location = New System.Drawing.Point(13, 78)
        Me.txtIncAmt.MaxLength = 10
        Me.txtIncAmt.MaxValue = 100000.0R
        Me.MessageEx1.SetMessage(Me.txtIncAmt, True)
        Me.txtIncAmt.MinValue = 0.0R
        Me.txtIncAmt.Name = "txtIncAmt"
        Me.txtIncAmt.NumberType = MiteTix.Controls.NumericalTypes.Currency
        Me.txtIncAmt.PromptValues = Nothing
        Me.txtIncAmt.RegularExpression = "[0-9/.\b\x20]"
        Me.txtIncAmt.RetainValue = False
        Me.txtIncAmt.Size = New System.Drawing.Size(100, 20)
        Me.txtIncAmt.StatusBarControl = Nothing
        Me.txtIncAmt.TabIndex = 101
        Me.TabOrderEx1.SetTabOrder(Me.txtIncAmt, True)
        Me.txtIncAmt.Text = "$ 0.00"
        Me.txtIncAmt.Value = 0.0R
        Me.txtIncAmt.ValueSlient = 0.0R
        '
        'lblPayoutAmt
        '
        Me.lblPayoutAmt.AutoSize = True
        Me.lblPayoutAmt.Caption = ""
        Me.lblPayoutAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayoutAmt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TitleEx1.SetLanguage(Me.lblPayoutAmt, True)
        Me.lblPayoutAmt.Language = MiteTix.Controls.LanguageTypes.English
        Me.lblPayoutAmt.Location = New System.Drawing.Point(10, 60)
        Me.lblPayoutAmt.Name = "lblPayoutAmt"
        Me.lblPayoutAmt.Size = New System.Drawing.Size(43, 13)
        Me.lblPayoutAmt.TabIndex = 102
        Me.TabOrderEx1.SetTabOrder(Me.lblPayoutAmt, True)
        Me.lblPayoutAmt.Text = "Amount"
        Me.lblPayoutAmt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboPOFreq
        '
        Me.cboPOFreq.Caption = ""
        Me.cboPOFreq.ContainerName = Nothing
        Me.cboPOFreq.ControlType = MiteTix.Controls.ControlType.None
        Me.cboPOFreq.Description = Nothing
        Me.cboPOFreq.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.cboPOFreq, True)
        Me.cboPOFreq.Items.AddRange(New Object() {"MAP", "Maximum", "Specify"})
        Me.cboPOFreq.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.cboPOFreq, True)
        Me.cboPOFreq.Location = New System.Drawing.Point(118, 78)
        Me.MessageEx1.SetMessage(Me.cboPOFreq, True)
        Me.cboPOFreq.Name = "cboPOFreq"
        Me.cboPOFreq.PromptValues = Nothing
        Me.cboPOFreq.RetainValue = False
        Me.cboPOFreq.SelectedChoiceID = ""
        Me.cboPOFreq.Size = New System.Drawing.Size(96, 21)
        Me.cboPOFreq.StatusBarControl = Nothing
        Me.cboPOFreq.TabIndex = 36
        Me.TabOrderEx1.SetTabOrder(Me.cboPOFreq, True)
        '
        'lblPayoutFreq
        '
        Me.lblPayoutFreq.AutoSize = True
        Me.lblPayoutFreq.Caption = ""
        Me.lblPayoutFreq.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TitleEx1.SetLanguage(Me.lblPayoutFreq, True)
        Me.lblPayoutFreq.Language = MiteTix.Controls.LanguageTypes.English
        Me.lblPayoutFreq.Location = New System.Drawing.Point(115, 60)
        Me.lblPayoutFreq.Name = "lblPayoutFreq"
        Me.lblPayoutFreq.Size = New System.Drawing.Size(57, 13)
        Me.lblPayoutFreq.TabIndex = 95
        Me.TabOrderEx1.SetTabOrder(Me.lblPayoutFreq, True)
        Me.lblPayoutFreq.Text = "Frequency"
        Me.lblPayoutFreq.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPayoutIndexAt
        '
        Me.lblPayoutIndexAt.AutoSize = True
        Me.lblPayoutIndexAt.Caption = ""
        Me.lblPayoutIndexAt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TitleEx1.SetLanguage(Me.lblPayoutIndexAt, True)
        Me.lblPayoutIndexAt.Language = MiteTix.Controls.LanguageTypes.English
        Me.lblPayoutIndexAt.Location = New System.Drawing.Point(227, 60)
        Me.lblPayoutIndexAt.Name = "lblPayoutIndexAt"
        Me.lblPayoutIndexAt.Size = New System.Drawing.Size(57, 13)
        Me.lblPayoutIndexAt.TabIndex = 89
        Me.TabOrderEx1.SetTabOrder(Me.lblPayoutIndexAt, True)
        Me.lblPayoutIndexAt.Text = "Indexed at"
        Me.lblPayoutIndexAt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtIncIndRt
        '
        Me.HighlightEx2.SetAutoHighlight(Me.txtIncIndRt, True)
        Me.HighlightEx1.SetAutoHighlight(Me.txtIncIndRt, True)
        Me.txtIncIndRt.Caption = ""
        Me.txtIncIndRt.ContainerName = Nothing
        Me.txtIncIndRt.ControlType = MiteTix.Controls.ControlType.None
        Me.txtIncIndRt.DecimalPoint = 3
        Me.txtIncIndRt.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtIncIndRt, True)
        Me.txtIncIndRt.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.txtIncIndRt, True)
        Me.txtIncIndRt.Location = New System.Drawing.Point(230, 78)
        Me.txtIncIndRt.MaxLength = 6
        Me.txtIncIndRt.MaxValue = 100000.0R
        Me.MessageEx1.SetMessage(Me.txtIncIndRt, True)
        Me.txtIncIndRt.MinValue = 0.0R
        Me.txtIncIndRt.Name = "txtIncIndRt"
        Me.txtIncIndRt.NumberType = MiteTix.Controls.NumericalTypes.Percentage
        Me.txtIncIndRt.PromptValues = Nothing
        Me.txtIncIndRt.RegularExpression = "[0-9/.\b\x20]"
        Me.txtIncIndRt.RetainValue = False
        Me.txtIncIndRt.Size = New System.Drawing.Size(56, 20)
        Me.txtIncIndRt.StatusBarControl = Nothing
        Me.txtIncIndRt.TabIndex = 40
        Me.TabOrderEx1.SetTabOrder(Me.txtIncIndRt, True)
        Me.txtIncIndRt.Text = "0.000 %"
        Me.txtIncIndRt.Value = 0.0R
        Me.txtIncIndRt.ValueSlient = 0.0R
        '
        'ACEAdHocPayout
        '
        Me.ACEAdHocPayout.ConnectionString = Nothing
        Me.ACEAdHocPayout.ControlType = MiteTix.Controls.ControlType.LifeContainer
        Me.ACEAdHocPayout.Language = MiteTix.Controls.LanguageTypes.English
        Me.ACEAdHocPayout.Location = New System.Drawing.Point(455, 25)
        Me.ACEAdHocPayout.Name = "ACEAdHocPayout"
        Me.ACEAdHocPayout.Size = New System.Drawing.Size(20, 10)
        Me.ACEAdHocPayout.TabIndex = 27
        Me.TabOrderEx1.SetTabOrder(Me.ACEAdHocPayout, True)
        Me.ACEAdHocPayout.Text = "ACEAdHocPayout"
        Me.ACEAdHocPayout.Visible = False
        '
        'grpIncomeStartAge
        '
        Me.grpIncomeStartAge.Caption = ""
        Me.grpIncomeStartAge.Controls.Add(Me.btnIncmStartAgeHelp)
        Me.grpIncomeStartAge.Controls.Add(Me.txtIncAtYear)
        Me.grpIncomeStartAge.Controls.Add(Me.lblIncmStartYear)
        Me.grpIncomeStartAge.Controls.Add(Me.txtIncAtAgeForCalc)
        Me.grpIncomeStartAge.Controls.Add(Me.dpIncomeStartDate)
        Me.grpIncomeStartAge.Controls.Add(Me.lblIncomeStartDate)
        Me.grpIncomeStartAge.Controls.Add(Me.lblIncmStartAge)
        Me.grpIncomeStartAge.Controls.Add(Me.txtIncAtAge)
        Me.grpIncomeStartAge.ControlType = MiteTix.Controls.ControlType.None
        Me.grpIncomeStartAge.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.grpIncomeStartAge, True)
        Me.grpIncomeStartAge.Location = New System.Drawing.Point(1, 53)
        Me.grpIncomeStartAge.Name = "grpIncomeStartAge"
        Me.grpIncomeStartAge.Size = New System.Drawing.Size(148, 60)
        Me.grpIncomeStartAge.TabIndex = 106
        Me.TabOrderEx1.SetTabOrder(Me.grpIncomeStartAge, True)
        Me.grpIncomeStartAge.TabStop = False
        '
        'btnIncmStartAgeHelp
        '
        Me.btnIncmStartAgeHelp.Caption = ""
        Me.btnIncmStartAgeHelp.ControlType = MiteTix.Controls.ControlType.None
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.btnIncmStartAgeHelp, True)
        Me.btnIncmStartAgeHelp.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.btnIncmStartAgeHelp, True)
        Me.btnIncmStartAgeHelp.Location = New System.Drawing.Point(110, 32)
        Me.MessageEx1.SetMessage(Me.btnIncmStartAgeHelp, True)
        Me.btnIncmStartAgeHelp.Name = "btnIncmStartAgeHelp"
        Me.btnIncmStartAgeHelp.PromptValues = Nothing
        Me.btnIncmStartAgeHelp.Size = New System.Drawing.Size(19, 21)
        Me.btnIncmStartAgeHelp.StatusBarControl = Nothing
        Me.btnIncmStartAgeHelp.TabIndex = 85
        Me.TabOrderEx1.SetTabOrder(Me.btnIncmStartAgeHelp, True)
        Me.btnIncmStartAgeHelp.TabStop = False
        Me.btnIncmStartAgeHelp.Text = "?"
        Me.btnIncmStartAgeHelp.UseVisualStyleBackColor = True
        '
        'txtIncAtYear
        '
        Me.HighlightEx2.SetAutoHighlight(Me.txtIncAtYear, True)
        Me.HighlightEx1.SetAutoHighlight(Me.txtIncAtYear, True)
        Me.txtIncAtYear.Caption = ""
        Me.txtIncAtYear.ContainerName = Nothing
        Me.txtIncAtYear.ControlType = MiteTix.Controls.ControlType.None
        Me.txtIncAtYear.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtIncAtYear, True)
        Me.txtIncAtYear.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.txtIncAtYear, True)
        Me.txtIncAtYear.Location = New System.Drawing.Point(8, 32)
        Me.txtIncAtYear.MaxLength = 2
        Me.txtIncAtYear.MaxValue = 100.0R
        Me.MessageEx1.SetMessage(Me.txtIncAtYear, True)
        Me.txtIncAtYear.MinValue = 0.0R
        Me.txtIncAtYear.Name = "txtIncAtYear"
        Me.txtIncAtYear.NumberType = MiteTix.Controls.NumericalTypes.Number
        Me.txtIncAtYear.PromptValues = Nothing
        Me.txtIncAtYear.RegularExpression = "[0-9/\b\x20]"
        Me.txtIncAtYear.RetainValue = False
        Me.txtIncAtYear.Size = New System.Drawing.Size(32, 20)
        Me.txtIncAtYear.StatusBarControl = Nothing
        Me.txtIncAtYear.TabIndex = 84
        Me.TabOrderEx1.SetTabOrder(Me.txtIncAtYear, True)
        Me.txtIncAtYear.Text = "0"
        Me.txtIncAtYear.Value = 0.0R
        Me.txtIncAtYear.ValueSlient = 0.0R
        '
        'lblIncmStartYear
        '
        Me.lblIncmStartYear.AutoSize = True
        Me.lblIncmStartYear.Caption = ""
        Me.TitleEx1.SetLanguage(Me.lblIncmStartYear, True)
        Me.lblIncmStartYear.Language = MiteTix.Controls.LanguageTypes.English
        Me.lblIncmStartYear.Location = New System.Drawing.Point(4, 12)
        Me.lblIncmStartYear.Name = "lblIncmStartYear"
        Me.lblIncmStartYear.Size = New System.Drawing.Size(92, 13)
        Me.lblIncmStartYear.TabIndex = 83
        Me.TabOrderEx1.SetTabOrder(Me.lblIncmStartYear, True)
        Me.lblIncmStartYear.Text = "Income Start Year"
        '
        'txtIncAtAgeForCalc
        '
        Me.HighlightEx2.SetAutoHighlight(Me.txtIncAtAgeForCalc, True)
        Me.HighlightEx1.SetAutoHighlight(Me.txtIncAtAgeForCalc, True)
        Me.txtIncAtAgeForCalc.BackColor = System.Drawing.SystemColors.Control
        Me.txtIncAtAgeForCalc.Caption = ""
        Me.txtIncAtAgeForCalc.ContainerName = Nothing
        Me.txtIncAtAgeForCalc.ControlType = MiteTix.Controls.ControlType.LifeContainer
        Me.txtIncAtAgeForCalc.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtIncAtAgeForCalc, True)
        Me.txtIncAtAgeForCalc.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.txtIncAtAgeForCalc, True)
        Me.txtIncAtAgeForCalc.Location = New System.Drawing.Point(119, 30)
        Me.txtIncAtAgeForCalc.MaxValue = 100000.0R
        Me.MessageEx1.SetMessage(Me.txtIncAtAgeForCalc, True)
        Me.txtIncAtAgeForCalc.MinValue = 0.0R
        Me.txtIncAtAgeForCalc.Name = "txtIncAtAgeForCalc"
        Me.txtIncAtAgeForCalc.NumberType = MiteTix.Controls.NumericalTypes.Number
        Me.txtIncAtAgeForCalc.PromptValues = Nothing
        Me.txtIncAtAgeForCalc.RegularExpression = "[0-9/\b\x20]"
        Me.txtIncAtAgeForCalc.RetainValue = False
        Me.txtIncAtAgeForCalc.Size = New System.Drawing.Size(10, 20)
        Me.txtIncAtAgeForCalc.StatusBarControl = Nothing
        Me.txtIncAtAgeForCalc.TabIndex = 82
        Me.TabOrderEx1.SetTabOrder(Me.txtIncAtAgeForCalc, True)
        Me.txtIncAtAgeForCalc.Text = "0"
        Me.txtIncAtAgeForCalc.Value = 0.0R
        Me.txtIncAtAgeForCalc.ValueSlient = 0.0R
        Me.txtIncAtAgeForCalc.Visible = False
        '
        'dpIncomeStartDate
        '
        Me.dpIncomeStartDate.Caption = ""
        Me.dpIncomeStartDate.ContainerName = Nothing
        Me.dpIncomeStartDate.ControlType = MiteTix.Controls.ControlType.None
        Me.dpIncomeStartDate.DefaultValue = New Date(2008, 6, 9, 0, 0, 0, 0)
        Me.dpIncomeStartDate.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.dpIncomeStartDate, True)
        Me.TitleEx1.SetLanguage(Me.dpIncomeStartDate, True)
        Me.dpIncomeStartDate.Language = MiteTix.Controls.LanguageTypes.English
        Me.dpIncomeStartDate.Location = New System.Drawing.Point(10, 32)
        Me.dpIncomeStartDate.MaxDate = New Date(CType(0, Long))
        Me.MessageEx1.SetMessage(Me.dpIncomeStartDate, True)
        Me.dpIncomeStartDate.MinDate = New Date(CType(0, Long))
        Me.dpIncomeStartDate.Name = "dpIncomeStartDate"
        Me.dpIncomeStartDate.PromptValues = Nothing
        Me.dpIncomeStartDate.Size = New System.Drawing.Size(95, 25)
        Me.dpIncomeStartDate.StatusBarControl = Nothing
        Me.dpIncomeStartDate.TabIndex = 80
        Me.TabOrderEx1.SetTabOrder(Me.dpIncomeStartDate, True)
        Me.dpIncomeStartDate.TextBackColor = System.Drawing.SystemColors.Window
        Me.dpIncomeStartDate.Value = New Date(2008, 6, 9, 0, 0, 0, 0)
        '
        'lblIncomeStartDate
        '
        Me.lblIncomeStartDate.AutoSize = True
        Me.lblIncomeStartDate.Caption = ""
        Me.lblIncomeStartDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TitleEx1.SetLanguage(Me.lblIncomeStartDate, True)
        Me.lblIncomeStartDate.Language = MiteTix.Controls.LanguageTypes.English
        Me.lblIncomeStartDate.Location = New System.Drawing.Point(6, 12)
        Me.lblIncomeStartDate.Name = "lblIncomeStartDate"
        Me.lblIncomeStartDate.Size = New System.Drawing.Size(93, 13)
        Me.lblIncomeStartDate.TabIndex = 81
        Me.TabOrderEx1.SetTabOrder(Me.lblIncomeStartDate, True)
        Me.lblIncomeStartDate.Text = "Income Start Date"
        '
        'lblIncmStartAge
        '
        Me.lblIncmStartAge.AutoSize = True
        Me.lblIncmStartAge.Caption = ""
        Me.lblIncmStartAge.ForeColor = System.Drawing.Color.Black
        Me.TitleEx1.SetLanguage(Me.lblIncmStartAge, True)
        Me.lblIncmStartAge.Language = MiteTix.Controls.LanguageTypes.English
        Me.lblIncmStartAge.Location = New System.Drawing.Point(6, 12)
        Me.lblIncmStartAge.Name = "lblIncmStartAge"
        Me.lblIncmStartAge.Size = New System.Drawing.Size(89, 13)
        Me.lblIncmStartAge.TabIndex = 79
        Me.TabOrderEx1.SetTabOrder(Me.lblIncmStartAge, True)
        Me.lblIncmStartAge.Text = "Income Start Age"
        '
        'txtIncAtAge
        '
        Me.HighlightEx2.SetAutoHighlight(Me.txtIncAtAge, True)
        Me.HighlightEx1.SetAutoHighlight(Me.txtIncAtAge, True)
        Me.txtIncAtAge.Caption = ""
        Me.txtIncAtAge.ContainerName = Nothing
        Me.txtIncAtAge.ControlType = MiteTix.Controls.ControlType.None
        Me.txtIncAtAge.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtIncAtAge, True)
        Me.txtIncAtAge.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.txtIncAtAge, True)
        Me.txtIncAtAge.Location = New System.Drawing.Point(10, 32)
        Me.txtIncAtAge.MaxLength = 2
        Me.txtIncAtAge.MaxValue = 100.0R
        Me.MessageEx1.SetMessage(Me.txtIncAtAge, True)
        Me.txtIncAtAge.MinValue = 0.0R
        Me.txtIncAtAge.Name = "txtIncAtAge"
        Me.txtIncAtAge.NumberType = MiteTix.Controls.NumericalTypes.Number
        Me.txtIncAtAge.PromptValues = Nothing
        Me.txtIncAtAge.RegularExpression = "[0-9/\b\x20]"
        Me.txtIncAtAge.RetainValue = False
        Me.txtIncAtAge.Size = New System.Drawing.Size(32, 20)
        Me.txtIncAtAge.StatusBarControl = Nothing
        Me.txtIncAtAge.TabIndex = 39
        Me.TabOrderEx1.SetTabOrder(Me.txtIncAtAge, True)
        Me.txtIncAtAge.Text = "71"
        Me.txtIncAtAge.Value = 71.0R
        Me.txtIncAtAge.ValueSlient = 71.0R
        '
        'cboPOPrd
        '
        Me.cboPOPrd.Caption = ""
        Me.cboPOPrd.ContainerName = Nothing
        Me.cboPOPrd.ControlType = MiteTix.Controls.ControlType.None
        Me.cboPOPrd.Description = Nothing
        Me.cboPOPrd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.cboPOPrd, True)
        Me.cboPOPrd.Items.AddRange(New Object() {"RRIF", "LIF", "LRIF", "n/a"})
        Me.cboPOPrd.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.cboPOPrd, True)
        Me.cboPOPrd.Location = New System.Drawing.Point(9, 26)
        Me.MessageEx1.SetMessage(Me.cboPOPrd, True)
        Me.cboPOPrd.Name = "cboPOPrd"
        Me.cboPOPrd.PromptValues = Nothing
        Me.cboPOPrd.RetainValue = False
        Me.cboPOPrd.SelectedChoiceID = ""
        Me.cboPOPrd.Size = New System.Drawing.Size(133, 21)
        Me.cboPOPrd.StatusBarControl = Nothing
        Me.cboPOPrd.TabIndex = 35
        Me.TabOrderEx1.SetTabOrder(Me.cboPOPrd, True)
        '
        'lblPayoutProd
        '
        Me.lblPayoutProd.AutoSize = True
        Me.lblPayoutProd.BackColor = System.Drawing.SystemColors.Control
        Me.lblPayoutProd.Caption = ""
        Me.lblPayoutProd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayoutProd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPayoutProd.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblPayoutProd, True)
        Me.lblPayoutProd.Location = New System.Drawing.Point(6, 6)
        Me.lblPayoutProd.Name = "lblPayoutProd"
        Me.lblPayoutProd.Size = New System.Drawing.Size(44, 13)
        Me.lblPayoutProd.TabIndex = 27
        Me.TabOrderEx1.SetTabOrder(Me.lblPayoutProd, True)
        Me.lblPayoutProd.Text = "Product"
        Me.lblPayoutProd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSpecialProv
        '
        Me.btnSpecialProv.Caption = ""
        Me.btnSpecialProv.ControlType = MiteTix.Controls.ControlType.None
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.btnSpecialProv, True)
        Me.btnSpecialProv.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.btnSpecialProv, True)
        Me.btnSpecialProv.Location = New System.Drawing.Point(507, 79)
        Me.MessageEx1.SetMessage(Me.btnSpecialProv, True)
        Me.btnSpecialProv.Name = "btnSpecialProv"
        Me.btnSpecialProv.PromptValues = Nothing
        Me.btnSpecialProv.Size = New System.Drawing.Size(20, 23)
        Me.btnSpecialProv.StatusBarControl = Nothing
        Me.btnSpecialProv.TabIndex = 109
        Me.TabOrderEx1.SetTabOrder(Me.btnSpecialProv, True)
        Me.btnSpecialProv.TabStop = False
        Me.btnSpecialProv.Text = "btnSpecialProv"
        Me.btnSpecialProv.UseVisualStyleBackColor = True
        '
        'grpPlanDetails
        '
        Me.grpPlanDetails.Caption = ""
        Me.grpPlanDetails.Controls.Add(Me.btnPortfolioAllocHelp)
        Me.grpPlanDetails.Controls.Add(Me.lblPurchaseDate)
        Me.grpPlanDetails.Controls.Add(Me.btnProjValue)
        Me.grpPlanDetails.Controls.Add(Me.dpPurchaseDate)
        Me.grpPlanDetails.Controls.Add(Me.txtLumpSumPayoutMonth)
        Me.grpPlanDetails.Controls.Add(Me.txtLumpSumDepositMonth)
        Me.grpPlanDetails.Controls.Add(Me.dpIllustrationDate)
        Me.grpPlanDetails.Controls.Add(Me.cboSqnsOfReturns)
        Me.grpPlanDetails.Controls.Add(Me.txtAccReqRt)
        Me.grpPlanDetails.Controls.Add(Me.btnHistory)
        Me.grpPlanDetails.Controls.Add(Me.lblAvgRate)
        Me.grpPlanDetails.Controls.Add(Me.lblReturns)
        Me.grpPlanDetails.Controls.Add(Me.lblSqnsOfReturns)
        Me.grpPlanDetails.Controls.Add(Me.btnReturnsHelp)
        Me.grpPlanDetails.Controls.Add(Me.btnSqnsOfReturnsHelp)
        Me.grpPlanDetails.Controls.Add(Me.lblPortfolioAlloc)
        Me.grpPlanDetails.Controls.Add(Me.cboPortfolioAlloc)
        Me.grpPlanDetails.Controls.Add(Me.cboSORDesc)
        Me.grpPlanDetails.ControlType = MiteTix.Controls.ControlType.None
        Me.grpPlanDetails.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.grpPlanDetails, True)
        Me.grpPlanDetails.Location = New System.Drawing.Point(8, 203)
        Me.grpPlanDetails.Name = "grpPlanDetails"
        Me.grpPlanDetails.Size = New System.Drawing.Size(539, 64)
        Me.grpPlanDetails.TabIndex = 104
        Me.TabOrderEx1.SetTabOrder(Me.grpPlanDetails, True)
        Me.grpPlanDetails.TabStop = False
        Me.grpPlanDetails.Text = "Plan Details"
        '
        'btnPortfolioAllocHelp
        '
        Me.btnPortfolioAllocHelp.Caption = ""
        Me.btnPortfolioAllocHelp.ControlType = MiteTix.Controls.ControlType.None
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.btnPortfolioAllocHelp, True)
        Me.btnPortfolioAllocHelp.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.btnPortfolioAllocHelp, True)
        Me.btnPortfolioAllocHelp.Location = New System.Drawing.Point(181, 12)
        Me.MessageEx1.SetMessage(Me.btnPortfolioAllocHelp, True)
        Me.btnPortfolioAllocHelp.Name = "btnPortfolioAllocHelp"
        Me.btnPortfolioAllocHelp.PromptValues = Nothing
        Me.btnPortfolioAllocHelp.Size = New System.Drawing.Size(19, 21)
        Me.btnPortfolioAllocHelp.StatusBarControl = Nothing
        Me.btnPortfolioAllocHelp.TabIndex = 1
        Me.TabOrderEx1.SetTabOrder(Me.btnPortfolioAllocHelp, True)
        Me.btnPortfolioAllocHelp.TabStop = False
        Me.btnPortfolioAllocHelp.Text = "?"
        Me.btnPortfolioAllocHelp.UseVisualStyleBackColor = True
        '
        'lblPurchaseDate
        '
        Me.lblPurchaseDate.AutoSize = True
        Me.lblPurchaseDate.Caption = ""
        Me.TitleEx1.SetLanguage(Me.lblPurchaseDate, True)
        Me.lblPurchaseDate.Language = MiteTix.Controls.LanguageTypes.English
        Me.lblPurchaseDate.Location = New System.Drawing.Point(110, 15)
        Me.lblPurchaseDate.Name = "lblPurchaseDate"
        Me.lblPurchaseDate.Size = New System.Drawing.Size(75, 13)
        Me.lblPurchaseDate.TabIndex = 32
        Me.TabOrderEx1.SetTabOrder(Me.lblPurchaseDate, True)
        Me.lblPurchaseDate.Text = "PurchaseDate"
        '
        'btnProjValue
        '
        Me.btnProjValue.Caption = ""
        Me.btnProjValue.ControlType = MiteTix.Controls.ControlType.None
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.btnProjValue, True)
        Me.TitleEx1.SetLanguage(Me.btnProjValue, True)
        Me.btnProjValue.Language = MiteTix.Controls.LanguageTypes.English
        Me.btnProjValue.Location = New System.Drawing.Point(120, 10)
        Me.MessageEx1.SetMessage(Me.btnProjValue, True)
        Me.btnProjValue.Name = "btnProjValue"
        Me.btnProjValue.PromptValues = Nothing
        Me.btnProjValue.Size = New System.Drawing.Size(34, 19)
        Me.btnProjValue.StatusBarControl = Nothing
        Me.btnProjValue.TabIndex = 31
        Me.TabOrderEx1.SetTabOrder(Me.btnProjValue, True)
        Me.btnProjValue.Text = "Button1"
        Me.btnProjValue.UseVisualStyleBackColor = True
        '
        'dpPurchaseDate
        '
        Me.dpPurchaseDate.Caption = ""
        Me.dpPurchaseDate.ContainerName = Nothing
        Me.dpPurchaseDate.ControlType = MiteTix.Controls.ControlType.None
        Me.dpPurchaseDate.DefaultValue = New Date(2008, 6, 10, 0, 0, 0, 0)
        Me.dpPurchaseDate.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.dpPurchaseDate, True)
        Me.dpPurchaseDate.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.dpPurchaseDate, True)
        Me.dpPurchaseDate.Location = New System.Drawing.Point(180, 10)
        Me.dpPurchaseDate.MaxDate = New Date(CType(0, Long))
        Me.MessageEx1.SetMessage(Me.dpPurchaseDate, True)
        Me.dpPurchaseDate.MinDate = New Date(CType(0, Long))
        Me.dpPurchaseDate.Name = "dpPurchaseDate"
        Me.dpPurchaseDate.PromptValues = Nothing
        Me.dpPurchaseDate.Size = New System.Drawing.Size(37, 18)
        Me.dpPurchaseDate.StatusBarControl = Nothing
        Me.dpPurchaseDate.TabIndex = 30
        Me.TabOrderEx1.SetTabOrder(Me.dpPurchaseDate, True)
        Me.dpPurchaseDate.TextBackColor = System.Drawing.SystemColors.Window
        Me.dpPurchaseDate.Value = New Date(2007, 10, 22, 0, 0, 0, 0)
        '
        'txtLumpSumPayoutMonth
        '
        Me.HighlightEx2.SetAutoHighlight(Me.txtLumpSumPayoutMonth, True)
        Me.HighlightEx1.SetAutoHighlight(Me.txtLumpSumPayoutMonth, True)
        Me.txtLumpSumPayoutMonth.BackColor = System.Drawing.SystemColors.Control
        Me.txtLumpSumPayoutMonth.Caption = ""
        Me.txtLumpSumPayoutMonth.ContainerName = Nothing
        Me.txtLumpSumPayoutMonth.ControlType = MiteTix.Controls.ControlType.LifeContainer
        Me.txtLumpSumPayoutMonth.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtLumpSumPayoutMonth, True)
        Me.txtLumpSumPayoutMonth.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.txtLumpSumPayoutMonth, True)
        Me.txtLumpSumPayoutMonth.Location = New System.Drawing.Point(177, 8)
        Me.txtLumpSumPayoutMonth.MaxValue = 12.0R
        Me.MessageEx1.SetMessage(Me.txtLumpSumPayoutMonth, True)
        Me.txtLumpSumPayoutMonth.MinValue = 0.0R
        Me.txtLumpSumPayoutMonth.Name = "txtLumpSumPayoutMonth"
        Me.txtLumpSumPayoutMonth.NumberType = MiteTix.Controls.NumericalTypes.Number
        Me.txtLumpSumPayoutMonth.PromptValues = Nothing
        Me.txtLumpSumPayoutMonth.RegularExpression = "[0-9/\b\x20]"
        Me.txtLumpSumPayoutMonth.RetainValue = False
        Me.txtLumpSumPayoutMonth.Size = New System.Drawing.Size(10, 20)
        Me.txtLumpSumPayoutMonth.StatusBarControl = Nothing
        Me.txtLumpSumPayoutMonth.TabIndex = 28
        Me.TabOrderEx1.SetTabOrder(Me.txtLumpSumPayoutMonth, True)
        Me.txtLumpSumPayoutMonth.Text = "0"
        Me.txtLumpSumPayoutMonth.Value = 0.0R
        Me.txtLumpSumPayoutMonth.ValueSlient = 0.0R
        Me.txtLumpSumPayoutMonth.Visible = False
        '
        'txtLumpSumDepositMonth
        '
        Me.HighlightEx1.SetAutoHighlight(Me.txtLumpSumDepositMonth, True)
        Me.HighlightEx2.SetAutoHighlight(Me.txtLumpSumDepositMonth, True)
        Me.txtLumpSumDepositMonth.BackColor = System.Drawing.SystemColors.Control
        Me.txtLumpSumDepositMonth.Caption = ""
        Me.txtLumpSumDepositMonth.ContainerName = Nothing
        Me.txtLumpSumDepositMonth.ControlType = MiteTix.Controls.ControlType.LifeContainer
        Me.txtLumpSumDepositMonth.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtLumpSumDepositMonth, True)
        Me.txtLumpSumDepositMonth.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.txtLumpSumDepositMonth, True)
        Me.txtLumpSumDepositMonth.Location = New System.Drawing.Point(191, 12)
        Me.txtLumpSumDepositMonth.MaxValue = 12.0R
        Me.MessageEx1.SetMessage(Me.txtLumpSumDepositMonth, True)
        Me.txtLumpSumDepositMonth.MinValue = 0.0R
        Me.txtLumpSumDepositMonth.Name = "txtLumpSumDepositMonth"
        Me.txtLumpSumDepositMonth.NumberType = MiteTix.Controls.NumericalTypes.Number
        Me.txtLumpSumDepositMonth.PromptValues = Nothing
        Me.txtLumpSumDepositMonth.RegularExpression = "[0-9/\b\x20]"
        Me.txtLumpSumDepositMonth.RetainValue = False
        Me.txtLumpSumDepositMonth.Size = New System.Drawing.Size(10, 20)
        Me.txtLumpSumDepositMonth.StatusBarControl = Nothing
        Me.txtLumpSumDepositMonth.TabIndex = 28
        Me.TabOrderEx1.SetTabOrder(Me.txtLumpSumDepositMonth, True)
        Me.txtLumpSumDepositMonth.Text = "0"
        Me.txtLumpSumDepositMonth.Value = 0.0R
        Me.txtLumpSumDepositMonth.ValueSlient = 0.0R
        Me.txtLumpSumDepositMonth.Visible = False
        '
        'dpIllustrationDate
        '
        Me.dpIllustrationDate.Caption = ""
        Me.dpIllustrationDate.ContainerName = Nothing
        Me.dpIllustrationDate.ControlType = MiteTix.Controls.ControlType.None
        Me.dpIllustrationDate.DefaultValue = New Date(2008, 6, 10, 0, 0, 0, 0)
        Me.dpIllustrationDate.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.dpIllustrationDate, True)
        Me.dpIllustrationDate.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.dpIllustrationDate, True)
        Me.dpIllustrationDate.Location = New System.Drawing.Point(163, 11)
        Me.dpIllustrationDate.MaxDate = New Date(CType(0, Long))
        Me.MessageEx1.SetMessage(Me.dpIllustrationDate, True)
        Me.dpIllustrationDate.MinDate = New Date(CType(0, Long))
        Me.dpIllustrationDate.Name = "dpIllustrationDate"
        Me.dpIllustrationDate.PromptValues = Nothing
        Me.dpIllustrationDate.Size = New System.Drawing.Size(39, 22)
        Me.dpIllustrationDate.StatusBarControl = Nothing
        Me.dpIllustrationDate.TabIndex = 27
        Me.TabOrderEx1.SetTabOrder(Me.dpIllustrationDate, True)
        Me.dpIllustrationDate.TextBackColor = System.Drawing.SystemColors.Window
        Me.dpIllustrationDate.Value = New Date(2008, 6, 10, 0, 0, 0, 0)
        '
        'cboSqnsOfReturns
        '
        Me.cboSqnsOfReturns.Caption = ""
        Me.cboSqnsOfReturns.ContainerName = Nothing
        Me.cboSqnsOfReturns.ControlType = MiteTix.Controls.ControlType.None
        Me.cboSqnsOfReturns.Description = Nothing
        Me.cboSqnsOfReturns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.cboSqnsOfReturns, True)
        Me.cboSqnsOfReturns.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.cboSqnsOfReturns, True)
        Me.cboSqnsOfReturns.Location = New System.Drawing.Point(212, 36)
        Me.MessageEx1.SetMessage(Me.cboSqnsOfReturns, True)
        Me.cboSqnsOfReturns.Name = "cboSqnsOfReturns"
        Me.cboSqnsOfReturns.PromptValues = Nothing
        Me.cboSqnsOfReturns.RetainValue = False
        Me.cboSqnsOfReturns.SelectedChoiceID = ""
        Me.cboSqnsOfReturns.Size = New System.Drawing.Size(150, 21)
    End Sub
End Class
