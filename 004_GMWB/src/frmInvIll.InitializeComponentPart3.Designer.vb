Partial Public Class frmInvIll
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        '
        'cboSqnsOfReturns
        '
        Me.cboSqnsOfReturns.StatusBarControl = Nothing
        Me.cboSqnsOfReturns.TabIndex = 26
        Me.TabOrderEx1.SetTabOrder(Me.cboSqnsOfReturns, True)
        '
        'txtAccReqRt
        '
        Me.HighlightEx2.SetAutoHighlight(Me.txtAccReqRt, True)
        Me.HighlightEx1.SetAutoHighlight(Me.txtAccReqRt, True)
        Me.txtAccReqRt.Caption = ""
        Me.txtAccReqRt.ContainerName = Nothing
        Me.txtAccReqRt.ControlType = MiteTix.Controls.ControlType.Text
        Me.txtAccReqRt.DecimalPoint = 3
        Me.txtAccReqRt.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtAccReqRt, True)
        Me.txtAccReqRt.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.txtAccReqRt, True)
        Me.txtAccReqRt.Location = New System.Drawing.Point(468, 36)
        Me.txtAccReqRt.MaxLength = 6
        Me.txtAccReqRt.MaxValue = 10.0R
        Me.MessageEx1.SetMessage(Me.txtAccReqRt, True)
        Me.txtAccReqRt.MinValue = -1.0R
        Me.txtAccReqRt.Name = "txtAccReqRt"
        Me.txtAccReqRt.NumberType = MiteTix.Controls.NumericalTypes.Percent
        Me.txtAccReqRt.PromptValues = Nothing
        Me.txtAccReqRt.RegularExpression = "[0-9/.\b\x20]"
        Me.txtAccReqRt.RetainValue = False
        Me.txtAccReqRt.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.txtAccReqRt.Size = New System.Drawing.Size(62, 20)
        Me.txtAccReqRt.StatusBarControl = Nothing
        Me.txtAccReqRt.TabIndex = 25
        Me.TabOrderEx1.SetTabOrder(Me.txtAccReqRt, True)
        Me.txtAccReqRt.Text = "0.000 %"
        Me.txtAccReqRt.Value = 0
        Me.txtAccReqRt.ValueSlient = CType(0, Double)
        '
        'btnHistory
        '
        Me.btnHistory.Caption = ""
        Me.btnHistory.ControlType = MiteTix.Controls.ControlType.Text
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.btnHistory, True)
        Me.btnHistory.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.btnHistory, True)
        Me.btnHistory.Location = New System.Drawing.Point(368, 36)
        Me.MessageEx1.SetMessage(Me.btnHistory, True)
        Me.btnHistory.Name = "btnHistory"
        Me.btnHistory.PromptValues = Nothing
        Me.btnHistory.Size = New System.Drawing.Size(75, 23)
        Me.btnHistory.StatusBarControl = Nothing
        Me.btnHistory.TabIndex = 24
        Me.TabOrderEx1.SetTabOrder(Me.btnHistory, True)
        Me.btnHistory.Text = "History ..."
        Me.btnHistory.UseVisualStyleBackColor = True
        '
        'lblAvgRate
        '
        Me.lblAvgRate.AutoSize = True
        Me.lblAvgRate.Caption = ""
        Me.TitleEx1.SetLanguage(Me.lblAvgRate, True)
        Me.lblAvgRate.Language = MiteTix.Controls.LanguageTypes.English
        Me.lblAvgRate.Location = New System.Drawing.Point(465, 16)
        Me.lblAvgRate.Name = "lblAvgRate"
        Me.lblAvgRate.Size = New System.Drawing.Size(55, 13)
        Me.lblAvgRate.TabIndex = 23
        Me.TabOrderEx1.SetTabOrder(Me.lblAvgRate, True)
        Me.lblAvgRate.Text = "Avg. Rate"
        Me.lblAvgRate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblReturns
        '
        Me.lblReturns.AutoSize = True
        Me.lblReturns.Caption = ""
        Me.TitleEx1.SetLanguage(Me.lblReturns, True)
        Me.lblReturns.Language = MiteTix.Controls.LanguageTypes.English
        Me.lblReturns.Location = New System.Drawing.Point(366, 15)
        Me.lblReturns.Name = "lblReturns"
        Me.lblReturns.Size = New System.Drawing.Size(44, 13)
        Me.lblReturns.TabIndex = 22
        Me.TabOrderEx1.SetTabOrder(Me.lblReturns, True)
        Me.lblReturns.Text = "Returns"
        Me.lblReturns.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSqnsOfReturns
        '
        Me.lblSqnsOfReturns.AutoSize = True
        Me.lblSqnsOfReturns.Caption = ""
        Me.TitleEx1.SetLanguage(Me.lblSqnsOfReturns, True)
        Me.lblSqnsOfReturns.Language = MiteTix.Controls.LanguageTypes.English
        Me.lblSqnsOfReturns.Location = New System.Drawing.Point(209, 16)
        Me.lblSqnsOfReturns.Name = "lblSqnsOfReturns"
        Me.lblSqnsOfReturns.Size = New System.Drawing.Size(84, 13)
        Me.lblSqnsOfReturns.TabIndex = 21
        Me.TabOrderEx1.SetTabOrder(Me.lblSqnsOfReturns, True)
        Me.lblSqnsOfReturns.Text = "Sqnc of Returns"
        Me.lblSqnsOfReturns.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnReturnsHelp
        '
        Me.btnReturnsHelp.Caption = ""
        Me.btnReturnsHelp.ControlType = MiteTix.Controls.ControlType.Text
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.btnReturnsHelp, True)
        Me.btnReturnsHelp.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.btnReturnsHelp, True)
        Me.btnReturnsHelp.Location = New System.Drawing.Point(442, 12)
        Me.MessageEx1.SetMessage(Me.btnReturnsHelp, True)
        Me.btnReturnsHelp.Name = "btnReturnsHelp"
        Me.btnReturnsHelp.PromptValues = Nothing
        Me.btnReturnsHelp.Size = New System.Drawing.Size(19, 21)
        Me.btnReturnsHelp.StatusBarControl = Nothing
        Me.btnReturnsHelp.TabIndex = 1
        Me.TabOrderEx1.SetTabOrder(Me.btnReturnsHelp, True)
        Me.btnReturnsHelp.TabStop = False
        Me.btnReturnsHelp.Text = "?"
        Me.btnReturnsHelp.UseVisualStyleBackColor = True
        '
        'btnSqnsOfReturnsHelp
        '
        Me.btnSqnsOfReturnsHelp.Caption = ""
        Me.btnSqnsOfReturnsHelp.ControlType = MiteTix.Controls.ControlType.Text
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.btnSqnsOfReturnsHelp, True)
        Me.btnSqnsOfReturnsHelp.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.btnSqnsOfReturnsHelp, True)
        Me.btnSqnsOfReturnsHelp.Location = New System.Drawing.Point(343, 12)
        Me.MessageEx1.SetMessage(Me.btnSqnsOfReturnsHelp, True)
        Me.btnSqnsOfReturnsHelp.Name = "btnSqnsOfReturnsHelp"
        Me.btnSqnsOfReturnsHelp.PromptValues = Nothing
        Me.btnSqnsOfReturnsHelp.Size = New System.Drawing.Size(19, 21)
        Me.btnSqnsOfReturnsHelp.StatusBarControl = Nothing
        Me.btnSqnsOfReturnsHelp.TabIndex = 1
        Me.TabOrderEx1.SetTabOrder(Me.btnSqnsOfReturnsHelp, True)
        Me.btnSqnsOfReturnsHelp.TabStop = False
        Me.btnSqnsOfReturnsHelp.Text = "?"
        Me.btnSqnsOfReturnsHelp.UseVisualStyleBackColor = True
        '
        'lblPortfolioAlloc
        '
        Me.lblPortfolioAlloc.AutoSize = True
        Me.lblPortfolioAlloc.Caption = ""
        Me.TitleEx1.SetLanguage(Me.lblPortfolioAlloc, True)
        Me.lblPortfolioAlloc.Language = MiteTix.Controls.LanguageTypes.English
        Me.lblPortfolioAlloc.Location = New System.Drawing.Point(6, 16)
        Me.lblPortfolioAlloc.Name = "lblPortfolioAlloc"
        Me.lblPortfolioAlloc.Size = New System.Drawing.Size(94, 13)
        Me.lblPortfolioAlloc.TabIndex = 0
        Me.TabOrderEx1.SetTabOrder(Me.lblPortfolioAlloc, True)
        Me.lblPortfolioAlloc.Text = "Portfolio Allocation"
        Me.lblPortfolioAlloc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboPortfolioAlloc
        '
        Me.cboPortfolioAlloc.Caption = ""
        Me.cboPortfolioAlloc.ContainerName = Nothing
        Me.cboPortfolioAlloc.ControlType = MiteTix.Controls.ControlType.Text
        Me.cboPortfolioAlloc.Description = Nothing
        Me.cboPortfolioAlloc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.cboPortfolioAlloc, True)
        Me.cboPortfolioAlloc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboPortfolioAlloc.Items.AddRange(New Object() {"F.V.  of Savings", "Deposits Required", "Deposit End Age", "Initial Income"})
        Me.cboPortfolioAlloc.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.cboPortfolioAlloc, True)
        Me.cboPortfolioAlloc.Location = New System.Drawing.Point(9, 36)
        Me.MessageEx1.SetMessage(Me.cboPortfolioAlloc, True)
        Me.cboPortfolioAlloc.Name = "cboPortfolioAlloc"
        Me.cboPortfolioAlloc.PromptValues = Nothing
        Me.cboPortfolioAlloc.RetainValue = False
        Me.cboPortfolioAlloc.SelectedChoiceID = ""
        Me.cboPortfolioAlloc.Size = New System.Drawing.Size(190, 21)
        Me.cboPortfolioAlloc.StatusBarControl = Nothing
        Me.cboPortfolioAlloc.TabIndex = 20
        Me.TabOrderEx1.SetTabOrder(Me.cboPortfolioAlloc, True)
        '
        'cboSORDesc
        '
        Me.cboSORDesc.Caption = ""
        Me.cboSORDesc.ContainerName = Nothing
        Me.cboSORDesc.ControlType = MiteTix.Controls.ControlType.Text
        Me.cboSORDesc.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.cboSORDesc, True)
        Me.cboSORDesc.FormattingEnabled = True
        Me.cboSORDesc.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.cboSORDesc, True)
        Me.cboSORDesc.Location = New System.Drawing.Point(345, 11)
        Me.MessageEx1.SetMessage(Me.cboSORDesc, True)
        Me.cboSORDesc.Name = "cboSORDesc"
        Me.cboSORDesc.PromptValues = Nothing
        Me.cboSORDesc.RetainValue = False
        Me.cboSORDesc.SelectedChoiceID = ""
        Me.cboSORDesc.Size = New System.Drawing.Size(16, 21)
        Me.cboSORDesc.StatusBarControl = Nothing
        Me.cboSORDesc.TabIndex = 33
        Me.TabOrderEx1.SetTabOrder(Me.cboSORDesc, True)
        Me.cboSORDesc.TabStop = False
        Me.cboSORDesc.Visible = False
        '
        'grpInitPlanDpst
        '
        Me.grpInitPlanDpst.Caption = ""
        Me.grpInitPlanDpst.Controls.Add(Me.btnIPDDepositStartDateHelp)
        Me.grpInitPlanDpst.Controls.Add(Me.lblInitialDeposit)
        Me.grpInitPlanDpst.Controls.Add(Me.cboCalcWhat)
        Me.grpInitPlanDpst.Controls.Add(Me.btnIPDHelp)
        Me.grpInitPlanDpst.Controls.Add(Me.rdoPayoutOnly)
        Me.grpInitPlanDpst.Controls.Add(Me.rdoAccumPayout)
        Me.grpInitPlanDpst.Controls.Add(Me.lblIPDDpstStartDate)
        Me.grpInitPlanDpst.Controls.Add(Me.dpIPDDpstStartDate)
        Me.grpInitPlanDpst.Controls.Add(Me.txtCurrSav)
        Me.grpInitPlanDpst.ControlType = MiteTix.Controls.ControlType.Text
        Me.grpInitPlanDpst.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.grpInitPlanDpst, True)
        Me.grpInitPlanDpst.Location = New System.Drawing.Point(8, 136)
        Me.grpInitPlanDpst.Name = "grpInitPlanDpst"
        Me.grpInitPlanDpst.Size = New System.Drawing.Size(539, 66)
        Me.grpInitPlanDpst.TabIndex = 103
        Me.TabOrderEx1.SetTabOrder(Me.grpInitPlanDpst, True)
        Me.grpInitPlanDpst.TabStop = False
        Me.grpInitPlanDpst.Text = "Initial Plan Deposit"
        '
        'btnIPDDepositStartDateHelp
        '
        Me.btnIPDDepositStartDateHelp.Caption = ""
        Me.btnIPDDepositStartDateHelp.ControlType = MiteTix.Controls.ControlType.Text
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.btnIPDDepositStartDateHelp, True)
        Me.btnIPDDepositStartDateHelp.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.btnIPDDepositStartDateHelp, True)
        Me.btnIPDDepositStartDateHelp.Location = New System.Drawing.Point(219, 35)
        Me.MessageEx1.SetMessage(Me.btnIPDDepositStartDateHelp, True)
        Me.btnIPDDepositStartDateHelp.Name = "btnIPDDepositStartDateHelp"
        Me.btnIPDDepositStartDateHelp.PromptValues = Nothing
        Me.btnIPDDepositStartDateHelp.Size = New System.Drawing.Size(19, 21)
        Me.btnIPDDepositStartDateHelp.StatusBarControl = Nothing
        Me.btnIPDDepositStartDateHelp.TabIndex = 35
        Me.TabOrderEx1.SetTabOrder(Me.btnIPDDepositStartDateHelp, True)
        Me.btnIPDDepositStartDateHelp.TabStop = False
        Me.btnIPDDepositStartDateHelp.Text = "?"
        Me.btnIPDDepositStartDateHelp.UseVisualStyleBackColor = True
        '
        'lblInitialDeposit
        '
        Me.lblInitialDeposit.AutoSize = True
        Me.lblInitialDeposit.Caption = ""
        Me.TitleEx1.SetLanguage(Me.lblInitialDeposit, True)
        Me.lblInitialDeposit.Language = MiteTix.Controls.LanguageTypes.English
        Me.lblInitialDeposit.Location = New System.Drawing.Point(6, 15)
        Me.lblInitialDeposit.Name = "lblInitialDeposit"
        Me.lblInitialDeposit.Size = New System.Drawing.Size(60, 13)
        Me.lblInitialDeposit.TabIndex = 34
        Me.TabOrderEx1.SetTabOrder(Me.lblInitialDeposit, True)
        Me.lblInitialDeposit.Text = "Init Deposit"
        '
        'cboCalcWhat
        '
        Me.cboCalcWhat.Caption = ""
        Me.cboCalcWhat.ContainerName = Nothing
        Me.cboCalcWhat.ControlType = MiteTix.Controls.ControlType.Text
        Me.cboCalcWhat.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.cboCalcWhat, True)
        Me.cboCalcWhat.FormattingEnabled = True
        Me.cboCalcWhat.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.cboCalcWhat, True)
        Me.cboCalcWhat.Location = New System.Drawing.Point(462, 35)
        Me.MessageEx1.SetMessage(Me.cboCalcWhat, True)
        Me.cboCalcWhat.Name = "cboCalcWhat"
        Me.cboCalcWhat.PromptValues = Nothing
        Me.cboCalcWhat.RetainValue = False
        Me.cboCalcWhat.SelectedChoiceID = ""
        Me.cboCalcWhat.Size = New System.Drawing.Size(29, 21)
        Me.cboCalcWhat.StatusBarControl = Nothing
        Me.cboCalcWhat.TabIndex = 33
        Me.TabOrderEx1.SetTabOrder(Me.cboCalcWhat, True)
        '
        'btnIPDHelp
        '
        Me.btnIPDHelp.Caption = ""
        Me.btnIPDHelp.ControlType = MiteTix.Controls.ControlType.Text
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.btnIPDHelp, True)
        Me.btnIPDHelp.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.btnIPDHelp, True)
        Me.btnIPDHelp.Location = New System.Drawing.Point(509, 35)
        Me.MessageEx1.SetMessage(Me.btnIPDHelp, True)
        Me.btnIPDHelp.Name = "btnIPDHelp"
        Me.btnIPDHelp.PromptValues = Nothing
        Me.btnIPDHelp.Size = New System.Drawing.Size(19, 21)
        Me.btnIPDHelp.StatusBarControl = Nothing
        Me.btnIPDHelp.TabIndex = 32
        Me.TabOrderEx1.SetTabOrder(Me.btnIPDHelp, True)
        Me.btnIPDHelp.TabStop = False
        Me.btnIPDHelp.Text = "?"
        Me.btnIPDHelp.UseVisualStyleBackColor = True
        '
        'rdoPayoutOnly
        '
        Me.rdoPayoutOnly.AutoSize = True
        Me.rdoPayoutOnly.Caption = ""
        Me.rdoPayoutOnly.ControlType = MiteTix.Controls.ControlType.Text
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.rdoPayoutOnly, True)
        Me.TitleEx1.SetLanguage(Me.rdoPayoutOnly, True)
        Me.rdoPayoutOnly.Language = MiteTix.Controls.LanguageTypes.English
        Me.rdoPayoutOnly.Location = New System.Drawing.Point(260, 39)
        Me.MessageEx1.SetMessage(Me.rdoPayoutOnly, True)
        Me.rdoPayoutOnly.Name = "rdoPayoutOnly"
        Me.rdoPayoutOnly.PromptValues = Nothing
        Me.rdoPayoutOnly.RetainValue = False
        Me.rdoPayoutOnly.Size = New System.Drawing.Size(133, 17)
        Me.rdoPayoutOnly.StatusBarControl = Nothing
        Me.rdoPayoutOnly.TabIndex = 31
        Me.TabOrderEx1.SetTabOrder(Me.rdoPayoutOnly, True)
        Me.rdoPayoutOnly.TabStop = True
        Me.rdoPayoutOnly.Text = "Payout Only (i.e. RRIF)"
        Me.rdoPayoutOnly.UseVisualStyleBackColor = True
        Me.rdoPayoutOnly.Value = False
        '
        'rdoAccumPayout
        '
        Me.rdoAccumPayout.AutoSize = True
        Me.rdoAccumPayout.Caption = ""
        Me.rdoAccumPayout.ControlType = MiteTix.Controls.ControlType.Text
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.rdoAccumPayout, True)
        Me.rdoAccumPayout.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.rdoAccumPayout, True)
        Me.rdoAccumPayout.Location = New System.Drawing.Point(260, 16)
        Me.MessageEx1.SetMessage(Me.rdoAccumPayout, True)
        Me.rdoAccumPayout.Name = "rdoAccumPayout"
        Me.rdoAccumPayout.PromptValues = Nothing
        Me.rdoAccumPayout.RetainValue = False
        Me.rdoAccumPayout.Size = New System.Drawing.Size(243, 17)
        Me.rdoAccumPayout.StatusBarControl = Nothing
        Me.rdoAccumPayout.TabIndex = 30
        Me.TabOrderEx1.SetTabOrder(Me.rdoAccumPayout, True)
        Me.rdoAccumPayout.TabStop = True
        Me.rdoAccumPayout.Text = "Accumulation with Payout (i.e. RRSP -> RRIF)"
        Me.rdoAccumPayout.UseVisualStyleBackColor = True
        Me.rdoAccumPayout.Value = False
        '
        'lblIPDDpstStartDate
        '
        Me.lblIPDDpstStartDate.AutoSize = True
        Me.lblIPDDpstStartDate.Caption = ""
        Me.TitleEx1.SetLanguage(Me.lblIPDDpstStartDate, True)
        Me.lblIPDDpstStartDate.Language = MiteTix.Controls.LanguageTypes.English
        Me.lblIPDDpstStartDate.Location = New System.Drawing.Point(120, 15)
        Me.lblIPDDpstStartDate.Name = "lblIPDDpstStartDate"
        Me.lblIPDDpstStartDate.Size = New System.Drawing.Size(94, 13)
        Me.lblIPDDpstStartDate.TabIndex = 29
        Me.TabOrderEx1.SetTabOrder(Me.lblIPDDpstStartDate, True)
        Me.lblIPDDpstStartDate.Text = "Deposit Start Date"
        Me.lblIPDDpstStartDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dpIPDDpstStartDate
        '
        Me.dpIPDDpstStartDate.Caption = ""
        Me.dpIPDDpstStartDate.ContainerName = Nothing
        Me.dpIPDDpstStartDate.ControlType = MiteTix.Controls.ControlType.Text
        Me.dpIPDDpstStartDate.DefaultValue = New Date(2008, 6, 3, 0, 0, 0, 0)
        Me.dpIPDDpstStartDate.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.dpIPDDpstStartDate, True)
        Me.dpIPDDpstStartDate.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.dpIPDDpstStartDate, True)
        Me.dpIPDDpstStartDate.Location = New System.Drawing.Point(123, 35)
        Me.dpIPDDpstStartDate.MaxDate = New Date(CType(0, Long))
        Me.MessageEx1.SetMessage(Me.dpIPDDpstStartDate, True)
        Me.dpIPDDpstStartDate.MinDate = New Date(2008, 7, 15, 0, 0, 0, 0)
        Me.dpIPDDpstStartDate.Name = "dpIPDDpstStartDate"
        Me.dpIPDDpstStartDate.PromptValues = Nothing
        Me.dpIPDDpstStartDate.Size = New System.Drawing.Size(88, 24)
        Me.dpIPDDpstStartDate.StatusBarControl = Nothing
        Me.dpIPDDpstStartDate.TabIndex = 28
        Me.TabOrderEx1.SetTabOrder(Me.dpIPDDpstStartDate, True)
        Me.dpIPDDpstStartDate.TextBackColor = System.Drawing.SystemColors.Window
        Me.dpIPDDpstStartDate.Value = New Date(2008, 6, 3, 0, 0, 0, 0)
        '
        'txtCurrSav
        '
        Me.HighlightEx2.SetAutoHighlight(Me.txtCurrSav, True)
        Me.HighlightEx1.SetAutoHighlight(Me.txtCurrSav, True)
        Me.txtCurrSav.Caption = ""
        Me.txtCurrSav.ContainerName = Nothing
        Me.txtCurrSav.ControlType = MiteTix.Controls.ControlType.Text
        Me.txtCurrSav.DecimalPoint = 2
        Me.txtCurrSav.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtCurrSav, True)
        Me.txtCurrSav.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCurrSav.HasMax = False
        Me.txtCurrSav.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.txtCurrSav, True)
        Me.txtCurrSav.Location = New System.Drawing.Point(9, 35)
        Me.txtCurrSav.MaxLength = 10
        Me.txtCurrSav.MaxValue = 10000000.0R
        Me.MessageEx1.SetMessage(Me.txtCurrSav, True)
        Me.txtCurrSav.MinValue = 0.0R
        Me.txtCurrSav.Name = "txtCurrSav"
        Me.txtCurrSav.NumberType = MiteTix.Controls.NumericalTypes.Money
        Me.txtCurrSav.PromptValues = Nothing
        Me.txtCurrSav.RegularExpression = "[0-9/.\b\x20]"
        Me.txtCurrSav.RetainValue = False
        Me.txtCurrSav.Size = New System.Drawing.Size(105, 20)
        Me.txtCurrSav.StatusBarControl = Nothing
        Me.txtCurrSav.TabIndex = 27
        Me.TabOrderEx1.SetTabOrder(Me.txtCurrSav, True)
        Me.txtCurrSav.Text = "$ 0.00"
        Me.txtCurrSav.Value = 0
        Me.txtCurrSav.ValueSlient = CType(0, Double)
        '
        'grbClProvTax
        '
        Me.grbClProvTax.Caption = ""
        Me.grbClProvTax.Controls.Add(Me.txtClMTR)
        Me.grbClProvTax.Controls.Add(Me.txtWthTaxPct)
        Me.grbClProvTax.Controls.Add(Me.lblWthTaxPct)
        Me.grbClProvTax.Controls.Add(Me.cboClProv)
        Me.grbClProvTax.Controls.Add(Me.btnProjsalary)
        Me.grbClProvTax.ControlType = MiteTix.Controls.ControlType.Text
        Me.grbClProvTax.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.grbClProvTax, True)
        Me.grbClProvTax.Location = New System.Drawing.Point(387, 59)
        Me.grbClProvTax.Name = "grbClProvTax"
        Me.grbClProvTax.Size = New System.Drawing.Size(160, 76)
        Me.grbClProvTax.TabIndex = 102
        Me.TabOrderEx1.SetTabOrder(Me.grbClProvTax, True)
        Me.grbClProvTax.TabStop = False
        Me.grbClProvTax.Text = "Province/Tax Rate"
        '
        'txtClMTR
        '
        Me.HighlightEx2.SetAutoHighlight(Me.txtClMTR, True)
        Me.HighlightEx1.SetAutoHighlight(Me.txtClMTR, True)
        Me.txtClMTR.Caption = ""
        Me.txtClMTR.ContainerName = Nothing
        Me.txtClMTR.ControlType = MiteTix.Controls.ControlType.Text
        Me.txtClMTR.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtClMTR, True)
        Me.txtClMTR.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.txtClMTR, True)
        Me.txtClMTR.Location = New System.Drawing.Point(113, 21)
        Me.txtClMTR.MaxValue = 100000.0R
        Me.MessageEx1.SetMessage(Me.txtClMTR, True)
        Me.txtClMTR.MinValue = 0.0R
        Me.txtClMTR.Name = "txtClMTR"
        Me.txtClMTR.NumberType = MiteTix.Controls.NumericalTypes.Integer
        Me.txtClMTR.PromptValues = Nothing
        Me.txtClMTR.RegularExpression = "[0-9/\b\x20]"
        Me.txtClMTR.RetainValue = False
        Me.txtClMTR.Size = New System.Drawing.Size(27, 20)
        Me.txtClMTR.StatusBarControl = Nothing
        Me.txtClMTR.TabIndex = 19
        Me.TabOrderEx1.SetTabOrder(Me.txtClMTR, True)
        Me.txtClMTR.Text = "0"
        Me.txtClMTR.Value = 0
        Me.txtClMTR.ValueSlient = CType(0, Double)
        '
        'txtWthTaxPct
        '
        Me.HighlightEx2.SetAutoHighlight(Me.txtWthTaxPct, True)
        Me.HighlightEx1.SetAutoHighlight(Me.txtWthTaxPct, True)
        Me.txtWthTaxPct.Caption = ""
        Me.txtWthTaxPct.ContainerName = Nothing
        Me.txtWthTaxPct.ControlType = MiteTix.Controls.ControlType.Text
        Me.txtWthTaxPct.DecimalPoint = 2
        Me.txtWthTaxPct.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtWthTaxPct, True)
        Me.txtWthTaxPct.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.txtWthTaxPct, True)
        Me.txtWthTaxPct.Location = New System.Drawing.Point(104, 45)
        Me.txtWthTaxPct.MaxLength = 6
        Me.txtWthTaxPct.MaxValue = 100.0R
        Me.MessageEx1.SetMessage(Me.txtWthTaxPct, True)
        Me.txtWthTaxPct.MinValue = 0.0R
        Me.txtWthTaxPct.Name = "txtWthTaxPct"
        Me.txtWthTaxPct.NumberType = MiteTix.Controls.NumericalTypes.Integer
        Me.txtWthTaxPct.PromptValues = Nothing
        Me.txtWthTaxPct.RegularExpression = "[0-9/.\b\x20]"
        Me.txtWthTaxPct.RetainValue = False
        Me.txtWthTaxPct.Size = New System.Drawing.Size(48, 20)
        Me.txtWthTaxPct.StatusBarControl = Nothing
        Me.txtWthTaxPct.TabIndex = 18
        Me.TabOrderEx1.SetTabOrder(Me.txtWthTaxPct, True)
        Me.txtWthTaxPct.Text = "0.00"
        Me.txtWthTaxPct.Value = 0
        Me.txtWthTaxPct.ValueSlient = CType(0, Double)
        '
        'lblWthTaxPct
        '
        Me.lblWthTaxPct.AutoSize = True
        Me.lblWthTaxPct.Caption = ""
        Me.TitleEx1.SetLanguage(Me.lblWthTaxPct, True)
        Me.lblWthTaxPct.Language = MiteTix.Controls.LanguageTypes.English
        Me.lblWthTaxPct.Location = New System.Drawing.Point(4, 48)
        Me.lblWthTaxPct.Name = "lblWthTaxPct"
        Me.lblWthTaxPct.Size = New System.Drawing.Size(95, 13)
        Me.lblWthTaxPct.TabIndex = 17
        Me.TabOrderEx1.SetTabOrder(Me.lblWthTaxPct, True)
        Me.lblWthTaxPct.Text = "Withholding Tax %"
        '
        'cboClProv
        '
        Me.cboClProv.Caption = ""
        Me.cboClProv.CausesValidation = False
        Me.cboClProv.ContainerName = Nothing
        Me.cboClProv.ControlType = MiteTix.Controls.ControlType.Text
        Me.cboClProv.Description = Nothing
        Me.cboClProv.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.cboClProv, True)
        Me.cboClProv.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboClProv.Items.AddRange(New Object() {"Alberta", "British Columbia", "Manitoba", "N.W.T.", "New Brunswick", "Newfoundland", "Nova Scotia", "Nunevut", "Ontario", "P.E.I.", "Quebec", "Sakatchewan", "Yukon"})
        Me.cboClProv.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.cboClProv, True)
        Me.cboClProv.Location = New System.Drawing.Point(22, 20)
        Me.MessageEx1.SetMessage(Me.cboClProv, True)
        Me.cboClProv.Name = "cboClProv"
        Me.cboClProv.PromptValues = Nothing
        Me.cboClProv.RetainValue = False
        Me.cboClProv.SelectedChoiceID = ""
        Me.cboClProv.Size = New System.Drawing.Size(87, 21)
        Me.cboClProv.StatusBarControl = Nothing
        Me.cboClProv.TabIndex = 15
        Me.TabOrderEx1.SetTabOrder(Me.cboClProv, True)
        '
        'btnProjsalary
        '
        Me.btnProjsalary.Caption = ""
        Me.btnProjsalary.ControlType = MiteTix.Controls.ControlType.Text
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.btnProjsalary, True)
        Me.btnProjsalary.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.btnProjsalary, True)
        Me.btnProjsalary.Location = New System.Drawing.Point(120, 20)
        Me.MessageEx1.SetMessage(Me.btnProjsalary, True)
        Me.btnProjsalary.Name = "btnProjsalary"
        Me.btnProjsalary.PromptValues = Nothing
        Me.btnProjsalary.Size = New System.Drawing.Size(21, 23)
        Me.btnProjsalary.StatusBarControl = Nothing
        Me.btnProjsalary.TabIndex = 20
        Me.TabOrderEx1.SetTabOrder(Me.btnProjsalary, True)
        Me.btnProjsalary.Text = "Project Salary"
        Me.btnProjsalary.UseVisualStyleBackColor = True
        Me.btnProjsalary.Visible = False
        '
        'btnF9
        '
        Me.btnF9.BackColor = System.Drawing.Color.Bisque
        Me.btnF9.Caption = ""
        Me.btnF9.ControlType = MiteTix.Controls.ControlType.Text
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.btnF9, True)
        Me.btnF9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnF9.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.btnF9, True)
        Me.btnF9.Location = New System.Drawing.Point(556, 61)
        Me.MessageEx1.SetMessage(Me.btnF9, True)
        Me.btnF9.Name = "btnF9"
        Me.btnF9.PromptValues = Nothing
        Me.btnF9.Size = New System.Drawing.Size(65, 45)
        Me.btnF9.StatusBarControl = Me.sbar
        Me.btnF9.TabIndex = 28
        Me.TabOrderEx1.SetTabOrder(Me.btnF9, True)
        Me.btnF9.Text = "ReCalc (F9)"
        Me.btnF9.UseVisualStyleBackColor = False
        '
        'grpShow
        '
        Me.grpShow.Caption = ""
        Me.grpShow.Controls.Add(Me.rdoShowChart)
        Me.grpShow.Controls.Add(Me.rdoShowTbl)
        Me.grpShow.ControlType = MiteTix.Controls.ControlType.Text
        Me.grpShow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.grpShow.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.grpShow, True)
        Me.grpShow.Location = New System.Drawing.Point(628, 58)
        Me.grpShow.Name = "grpShow"
        Me.grpShow.Size = New System.Drawing.Size(91, 49)
        Me.grpShow.TabIndex = 100
        Me.TabOrderEx1.SetTabOrder(Me.grpShow, True)
        Me.grpShow.TabStop = False
        Me.grpShow.Text = "Show"
        '
        'rdoShowChart
        '
        Me.rdoShowChart.Caption = ""
        Me.rdoShowChart.ControlType = MiteTix.Controls.ControlType.Text
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.rdoShowChart, True)
        Me.rdoShowChart.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.rdoShowChart, True)
        Me.rdoShowChart.Language = MiteTix.Controls.LanguageTypes.English
        Me.rdoShowChart.Location = New System.Drawing.Point(10, 28)
        Me.MessageEx1.SetMessage(Me.rdoShowChart, True)
        Me.rdoShowChart.Name = "rdoShowChart"
        Me.rdoShowChart.PromptValues = Nothing
        Me.rdoShowChart.RetainValue = False
        Me.rdoShowChart.Size = New System.Drawing.Size(79, 16)
        Me.rdoShowChart.StatusBarControl = Nothing
        Me.rdoShowChart.TabIndex = 39
        Me.TabOrderEx1.SetTabOrder(Me.rdoShowChart, True)
        Me.rdoShowChart.Text = "Chart"
        Me.rdoShowChart.Value = False
        '
        'rdoShowTbl
        '
        Me.rdoShowTbl.Caption = ""
        Me.rdoShowTbl.ControlType = MiteTix.Controls.ControlType.Text
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.rdoShowTbl, True)
        Me.rdoShowTbl.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.rdoShowTbl, True)
        Me.rdoShowTbl.Language = MiteTix.Controls.LanguageTypes.English
        Me.rdoShowTbl.Location = New System.Drawing.Point(10, 11)
        Me.MessageEx1.SetMessage(Me.rdoShowTbl, True)
        Me.rdoShowTbl.Name = "rdoShowTbl"
        Me.rdoShowTbl.PromptValues = Nothing
        Me.rdoShowTbl.RetainValue = False
        Me.rdoShowTbl.Size = New System.Drawing.Size(80, 16)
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
        Me.grpDisplayIn.ControlType = MiteTix.Controls.ControlType.Text
        Me.grpDisplayIn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.grpDisplayIn.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.grpDisplayIn, True)
        Me.grpDisplayIn.Location = New System.Drawing.Point(824, 57)
        Me.grpDisplayIn.Name = "grpDisplayIn"
        Me.grpDisplayIn.Size = New System.Drawing.Size(130, 50)
        Me.grpDisplayIn.TabIndex = 99
        Me.TabOrderEx1.SetTabOrder(Me.grpDisplayIn, True)
        Me.grpDisplayIn.TabStop = False
        Me.grpDisplayIn.Text = "Display In"
        '
        'rdoDispToday
        '
        Me.rdoDispToday.BackColor = System.Drawing.SystemColors.Control
        Me.rdoDispToday.Caption = ""
        Me.rdoDispToday.ControlType = MiteTix.Controls.ControlType.Text
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.rdoDispToday, True)
        Me.rdoDispToday.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.rdoDispToday, True)
        Me.rdoDispToday.Language = MiteTix.Controls.LanguageTypes.English
        Me.rdoDispToday.Location = New System.Drawing.Point(8, 32)
        Me.MessageEx1.SetMessage(Me.rdoDispToday, True)
        Me.rdoDispToday.Name = "rdoDispToday"
        Me.rdoDispToday.PromptValues = Nothing
        Me.rdoDispToday.RetainValue = False
        Me.rdoDispToday.Size = New System.Drawing.Size(106, 17)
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
        Me.rdoDispFuture.ControlType = MiteTix.Controls.ControlType.Text
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.rdoDispFuture, True)
        Me.rdoDispFuture.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.rdoDispFuture, True)
        Me.rdoDispFuture.Language = MiteTix.Controls.LanguageTypes.English
        Me.rdoDispFuture.Location = New System.Drawing.Point(8, 16)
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
        'grpAccuDpstDetails
        '
        Me.grpAccuDpstDetails.Caption = ""
        Me.grpAccuDpstDetails.Controls.Add(Me.pnlAccProduct)
        Me.grpAccuDpstDetails.Controls.Add(Me.btnLumpSumDpst)
        Me.grpAccuDpstDetails.ControlType = MiteTix.Controls.ControlType.Text
        Me.grpAccuDpstDetails.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.grpAccuDpstDetails, True)
        Me.grpAccuDpstDetails.Location = New System.Drawing.Point(8, 268)
        Me.grpAccuDpstDetails.Name = "grpAccuDpstDetails"
        Me.grpAccuDpstDetails.Size = New System.Drawing.Size(538, 135)
        Me.grpAccuDpstDetails.TabIndex = 18
        Me.TabOrderEx1.SetTabOrder(Me.grpAccuDpstDetails, True)
        Me.grpAccuDpstDetails.TabStop = False
        Me.grpAccuDpstDetails.Text = "Accumulation / Deposit Details"
        '
        'pnlAccProduct
        '
        Me.pnlAccProduct.Controls.Add(Me.txtSubDepEndYear)
        Me.pnlAccProduct.Controls.Add(Me.ACEAdHocPremium)
        Me.pnlAccProduct.Controls.Add(Me.grpSbsqtDpsts)
        Me.pnlAccProduct.Controls.Add(Me.cboDpstEndAt)
        Me.pnlAccProduct.Controls.Add(Me.lblAccuProd)
        Me.pnlAccProduct.Controls.Add(Me.dpDepositStartDate)
        Me.pnlAccProduct.Controls.Add(Me.lblDpstStartDate)
        Me.pnlAccProduct.Controls.Add(Me.btnDpstStartDateHelp)
        Me.pnlAccProduct.Controls.Add(Me.txtSubDepEndAge)
        Me.pnlAccProduct.Controls.Add(Me.cboAccPrd)
        Me.pnlAccProduct.Controls.Add(Me.lblDpstEndAt)
        Me.pnlAccProduct.Controls.Add(Me.chkSbsqtDpsts)
        Me.pnlAccProduct.Controls.Add(Me.lblEmplrMaxPercent)
        Me.pnlAccProduct.Location = New System.Drawing.Point(2, 15)
        Me.pnlAccProduct.Name = "pnlAccProduct"
        Me.pnlAccProduct.Size = New System.Drawing.Size(465, 110)
        Me.pnlAccProduct.TabIndex = 102
        Me.TabOrderEx1.SetTabOrder(Me.pnlAccProduct, True)
        '
        'txtSubDepEndYear
        '
        Me.HighlightEx2.SetAutoHighlight(Me.txtSubDepEndYear, True)
        Me.HighlightEx1.SetAutoHighlight(Me.txtSubDepEndYear, True)
        Me.txtSubDepEndYear.Caption = ""
        Me.txtSubDepEndYear.ContainerName = Nothing
        Me.txtSubDepEndYear.ControlType = MiteTix.Controls.ControlType.Text
        Me.txtSubDepEndYear.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtSubDepEndYear, True)
        Me.txtSubDepEndYear.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.txtSubDepEndYear, True)
        Me.txtSubDepEndYear.Location = New System.Drawing.Point(307, 83)
        Me.txtSubDepEndYear.MaxLength = 2
        Me.txtSubDepEndYear.MaxValue = 100.0R
        Me.MessageEx1.SetMessage(Me.txtSubDepEndYear, True)
        Me.txtSubDepEndYear.MinValue = 1.0R
        Me.txtSubDepEndYear.Name = "txtSubDepEndYear"
        Me.txtSubDepEndYear.NumberType = MiteTix.Controls.NumericalTypes.Integer
        Me.txtSubDepEndYear.PromptValues = Nothing
        Me.txtSubDepEndYear.RegularExpression = "[0-9/\b\x20]"
        Me.txtSubDepEndYear.RetainValue = False
        Me.txtSubDepEndYear.Size = New System.Drawing.Size(32, 20)
        Me.txtSubDepEndYear.StatusBarControl = Nothing
        Me.txtSubDepEndYear.TabIndex = 132
        Me.TabOrderEx1.SetTabOrder(Me.txtSubDepEndYear, True)
        Me.txtSubDepEndYear.Text = "0"
        Me.txtSubDepEndYear.Value = 0
        Me.txtSubDepEndYear.ValueSlient = CType(0, Double)
        '
        'ACEAdHocPremium
        '
        Me.ACEAdHocPremium.ConnectionString = Nothing
        Me.ACEAdHocPremium.ControlType = MiteTix.Controls.ControlType.Container
        Me.ACEAdHocPremium.Language = MiteTix.Controls.LanguageTypes.English
        Me.ACEAdHocPremium.Location = New System.Drawing.Point(377, 81)
        Me.ACEAdHocPremium.Name = "ACEAdHocPremium"
        Me.ACEAdHocPremium.Size = New System.Drawing.Size(51, 10)
        Me.ACEAdHocPremium.TabIndex = 28
        Me.TabOrderEx1.SetTabOrder(Me.ACEAdHocPremium, True)
        Me.ACEAdHocPremium.Text = "ACEAdHocPremium"
        Me.ACEAdHocPremium.Visible = False
        '
        'grpSbsqtDpsts
        '
        Me.grpSbsqtDpsts.Caption = ""
        Me.grpSbsqtDpsts.Controls.Add(Me.pnlSbsqtDpsts)
        Me.grpSbsqtDpsts.ControlType = MiteTix.Controls.ControlType.Text
        Me.grpSbsqtDpsts.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.grpSbsqtDpsts, True)
        Me.grpSbsqtDpsts.Location = New System.Drawing.Point(145, 0)
        Me.grpSbsqtDpsts.Name = "grpSbsqtDpsts"
        Me.grpSbsqtDpsts.Size = New System.Drawing.Size(315, 75)
        Me.grpSbsqtDpsts.TabIndex = 128
        Me.TabOrderEx1.SetTabOrder(Me.grpSbsqtDpsts, True)
        Me.grpSbsqtDpsts.TabStop = False
        '
        'pnlSbsqtDpsts
        '
        Me.pnlSbsqtDpsts.Controls.Add(Me.txtSubDepIndRt)
        Me.pnlSbsqtDpsts.Controls.Add(Me.lblDpstIndexAt)
        Me.pnlSbsqtDpsts.Controls.Add(Me.lblDpstFreq)
        Me.pnlSbsqtDpsts.Controls.Add(Me.cboSubDepFreq)
        Me.pnlSbsqtDpsts.Controls.Add(Me.lblDpstAmount)
        Me.pnlSbsqtDpsts.Controls.Add(Me.txtSubDepAmt)
        Me.pnlSbsqtDpsts.Controls.Add(Me.txtEmplrMaxPercent)
        Me.pnlSbsqtDpsts.Controls.Add(Me.txtEmplrMax)
        Me.pnlSbsqtDpsts.Location = New System.Drawing.Point(6, 19)
        Me.pnlSbsqtDpsts.Name = "pnlSbsqtDpsts"
        Me.pnlSbsqtDpsts.Size = New System.Drawing.Size(305, 50)
        Me.pnlSbsqtDpsts.TabIndex = 0
        Me.TabOrderEx1.SetTabOrder(Me.pnlSbsqtDpsts, True)
        '
        'txtSubDepIndRt
        '
        Me.HighlightEx2.SetAutoHighlight(Me.txtSubDepIndRt, True)
        Me.HighlightEx1.SetAutoHighlight(Me.txtSubDepIndRt, True)
        Me.txtSubDepIndRt.Caption = ""
        Me.txtSubDepIndRt.ContainerName = Nothing
        Me.txtSubDepIndRt.ControlType = MiteTix.Controls.ControlType.Text
        Me.txtSubDepIndRt.DecimalPoint = 3
        Me.txtSubDepIndRt.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtSubDepIndRt, True)
        Me.txtSubDepIndRt.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.txtSubDepIndRt, True)
        Me.txtSubDepIndRt.Location = New System.Drawing.Point(232, 25)
        Me.txtSubDepIndRt.MaxLength = 6
        Me.txtSubDepIndRt.MaxValue = 100000.0R
        Me.MessageEx1.SetMessage(Me.txtSubDepIndRt, True)
        Me.txtSubDepIndRt.MinValue = -1.0R
        Me.txtSubDepIndRt.Name = "txtSubDepIndRt"
        Me.txtSubDepIndRt.NumberType = MiteTix.Controls.NumericalTypes.Percent
        Me.txtSubDepIndRt.PromptValues = Nothing
    End Sub
End Class
