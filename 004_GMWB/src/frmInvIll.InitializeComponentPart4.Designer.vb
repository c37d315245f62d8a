Partial Public Class frmInvIll
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInvIll))
        '
        'txtSubDepIndRt
        '
        Me.txtSubDepIndRt.RegularExpression = "[0-9/.\b\x20]"
        Me.txtSubDepIndRt.RetainValue = False
        Me.txtSubDepIndRt.Size = New System.Drawing.Size(56, 20)
        Me.txtSubDepIndRt.StatusBarControl = Nothing
        Me.txtSubDepIndRt.TabIndex = 127
        Me.TabOrderEx1.SetTabOrder(Me.txtSubDepIndRt, True)
        Me.txtSubDepIndRt.Text = "0.000 %"
        Me.txtSubDepIndRt.Value = 0.0R
        Me.txtSubDepIndRt.ValueSlient = 0.0R
        '
        'lblDpstIndexAt
        '
        Me.lblDpstIndexAt.AutoSize = True
        Me.lblDpstIndexAt.Caption = ""
        Me.lblDpstIndexAt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TitleEx1.SetLanguage(Me.lblDpstIndexAt, True)
        Me.lblDpstIndexAt.Language = MiteTix.Controls.LanguageTypes.English
        Me.lblDpstIndexAt.Location = New System.Drawing.Point(229, 7)
        Me.lblDpstIndexAt.Name = "lblDpstIndexAt"
        Me.lblDpstIndexAt.Size = New System.Drawing.Size(57, 13)
        Me.lblDpstIndexAt.TabIndex = 121
        Me.TabOrderEx1.SetTabOrder(Me.lblDpstIndexAt, True)
        Me.lblDpstIndexAt.Text = "Indexed at"
        Me.lblDpstIndexAt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDpstFreq
        '
        Me.lblDpstFreq.AutoSize = True
        Me.lblDpstFreq.Caption = ""
        Me.lblDpstFreq.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TitleEx1.SetLanguage(Me.lblDpstFreq, True)
        Me.lblDpstFreq.Language = MiteTix.Controls.LanguageTypes.English
        Me.lblDpstFreq.Location = New System.Drawing.Point(117, 7)
        Me.lblDpstFreq.Name = "lblDpstFreq"
        Me.lblDpstFreq.Size = New System.Drawing.Size(57, 13)
        Me.lblDpstFreq.TabIndex = 125
        Me.TabOrderEx1.SetTabOrder(Me.lblDpstFreq, True)
        Me.lblDpstFreq.Text = "Frequency"
        Me.lblDpstFreq.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboSubDepFreq
        '
        Me.cboSubDepFreq.Caption = ""
        Me.cboSubDepFreq.ContainerName = Nothing
        Me.cboSubDepFreq.ControlType = MiteTix.Controls.ControlType.QuestionControl
        Me.cboSubDepFreq.Description = Nothing
        Me.cboSubDepFreq.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.cboSubDepFreq, True)
        Me.cboSubDepFreq.Items.AddRange(New Object() {"Monthly", "Quarterly", "Semi-Annually", "Annually"})
        Me.cboSubDepFreq.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.cboSubDepFreq, True)
        Me.cboSubDepFreq.Location = New System.Drawing.Point(119, 25)
        Me.MessageEx1.SetMessage(Me.cboSubDepFreq, True)
        Me.cboSubDepFreq.Name = "cboSubDepFreq"
        Me.cboSubDepFreq.PromptValues = Nothing
        Me.cboSubDepFreq.RetainValue = False
        Me.cboSubDepFreq.SelectedChoiceID = ""
        Me.cboSubDepFreq.Size = New System.Drawing.Size(104, 21)
        Me.cboSubDepFreq.StatusBarControl = Nothing
        Me.cboSubDepFreq.TabIndex = 123
        Me.TabOrderEx1.SetTabOrder(Me.cboSubDepFreq, True)
        '
        'lblDpstAmount
        '
        Me.lblDpstAmount.AutoSize = True
        Me.lblDpstAmount.Caption = ""
        Me.lblDpstAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDpstAmount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TitleEx1.SetLanguage(Me.lblDpstAmount, True)
        Me.lblDpstAmount.Language = MiteTix.Controls.LanguageTypes.English
        Me.lblDpstAmount.Location = New System.Drawing.Point(6, 7)
        Me.lblDpstAmount.Name = "lblDpstAmount"
        Me.lblDpstAmount.Size = New System.Drawing.Size(43, 13)
        Me.lblDpstAmount.TabIndex = 126
        Me.TabOrderEx1.SetTabOrder(Me.lblDpstAmount, True)
        Me.lblDpstAmount.Text = "Amount"
        Me.lblDpstAmount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSubDepAmt
        '
        Me.HighlightEx2.SetAutoHighlight(Me.txtSubDepAmt, True)
        Me.HighlightEx1.SetAutoHighlight(Me.txtSubDepAmt, True)
        Me.txtSubDepAmt.Caption = ""
        Me.txtSubDepAmt.ContainerName = Nothing
        Me.txtSubDepAmt.ControlType = MiteTix.Controls.ControlType.QuestionControl
        Me.txtSubDepAmt.DecimalPoint = 2
        Me.txtSubDepAmt.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtSubDepAmt, True)
        Me.txtSubDepAmt.HasMin = False
        Me.txtSubDepAmt.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.txtSubDepAmt, True)
        Me.txtSubDepAmt.Location = New System.Drawing.Point(9, 25)
        Me.txtSubDepAmt.MaxLength = 10
        Me.txtSubDepAmt.MaxValue = 100000.0R
        Me.MessageEx1.SetMessage(Me.txtSubDepAmt, True)
        Me.txtSubDepAmt.MinValue = 0.0R
        Me.txtSubDepAmt.Name = "txtSubDepAmt"
        Me.txtSubDepAmt.NumberType = MiteTix.Controls.NumericalTypes.Currency
        Me.txtSubDepAmt.PromptValues = Nothing
        Me.txtSubDepAmt.RegularExpression = "[0-9/.\b\x20]"
        Me.txtSubDepAmt.RetainValue = False
        Me.txtSubDepAmt.Size = New System.Drawing.Size(100, 20)
        Me.txtSubDepAmt.StatusBarControl = Nothing
        Me.txtSubDepAmt.TabIndex = 122
        Me.TabOrderEx1.SetTabOrder(Me.txtSubDepAmt, True)
        Me.txtSubDepAmt.Text = "$ 500.00"
        Me.txtSubDepAmt.Value = 500.0R
        Me.txtSubDepAmt.ValueSlient = 500.0R
        '
        'txtEmplrMaxPercent
        '
        Me.HighlightEx2.SetAutoHighlight(Me.txtEmplrMaxPercent, True)
        Me.HighlightEx1.SetAutoHighlight(Me.txtEmplrMaxPercent, True)
        Me.txtEmplrMaxPercent.Caption = ""
        Me.txtEmplrMaxPercent.ContainerName = Nothing
        Me.txtEmplrMaxPercent.ControlType = MiteTix.Controls.ControlType.QuestionControl
        Me.txtEmplrMaxPercent.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtEmplrMaxPercent, True)
        Me.txtEmplrMaxPercent.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.txtEmplrMaxPercent, True)
        Me.txtEmplrMaxPercent.Location = New System.Drawing.Point(272, 7)
        Me.txtEmplrMaxPercent.MaxValue = 100000.0R
        Me.MessageEx1.SetMessage(Me.txtEmplrMaxPercent, True)
        Me.txtEmplrMaxPercent.MinValue = 0.0R
        Me.txtEmplrMaxPercent.Name = "txtEmplrMaxPercent"
        Me.txtEmplrMaxPercent.NumberType = MiteTix.Controls.NumericalTypes.Integer
        Me.txtEmplrMaxPercent.PromptValues = Nothing
        Me.txtEmplrMaxPercent.RegularExpression = "[0-9/\b\x20]"
        Me.txtEmplrMaxPercent.RetainValue = False
        Me.txtEmplrMaxPercent.Size = New System.Drawing.Size(19, 20)
        Me.txtEmplrMaxPercent.StatusBarControl = Nothing
        Me.txtEmplrMaxPercent.TabIndex = 131
        Me.TabOrderEx1.SetTabOrder(Me.txtEmplrMaxPercent, True)
        Me.txtEmplrMaxPercent.Text = "0"
        Me.txtEmplrMaxPercent.Value = 0.0R
        Me.txtEmplrMaxPercent.ValueSlient = 0.0R
        '
        'txtEmplrMax
        '
        Me.HighlightEx2.SetAutoHighlight(Me.txtEmplrMax, True)
        Me.HighlightEx1.SetAutoHighlight(Me.txtEmplrMax, True)
        Me.txtEmplrMax.Caption = ""
        Me.txtEmplrMax.ContainerName = Nothing
        Me.txtEmplrMax.ControlType = MiteTix.Controls.ControlType.QuestionControl
        Me.txtEmplrMax.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtEmplrMax, True)
        Me.txtEmplrMax.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.txtEmplrMax, True)
        Me.txtEmplrMax.Location = New System.Drawing.Point(269, 7)
        Me.txtEmplrMax.MaxValue = 100000.0R
        Me.MessageEx1.SetMessage(Me.txtEmplrMax, True)
        Me.txtEmplrMax.MinValue = 0.0R
        Me.txtEmplrMax.Name = "txtEmplrMax"
        Me.txtEmplrMax.NumberType = MiteTix.Controls.NumericalTypes.Integer
        Me.txtEmplrMax.PromptValues = Nothing
        Me.txtEmplrMax.RegularExpression = "[0-9/\b\x20]"
        Me.txtEmplrMax.RetainValue = False
        Me.txtEmplrMax.Size = New System.Drawing.Size(22, 20)
        Me.txtEmplrMax.StatusBarControl = Nothing
        Me.txtEmplrMax.TabIndex = 130
        Me.TabOrderEx1.SetTabOrder(Me.txtEmplrMax, True)
        Me.txtEmplrMax.Text = "0"
        Me.txtEmplrMax.Value = 0.0R
        Me.txtEmplrMax.ValueSlient = 0.0R
        '
        'cboDpstEndAt
        '
        Me.cboDpstEndAt.Caption = ""
        Me.cboDpstEndAt.ContainerName = Nothing
        Me.cboDpstEndAt.ControlType = MiteTix.Controls.ControlType.QuestionControl
        Me.cboDpstEndAt.Description = Nothing
        Me.cboDpstEndAt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.cboDpstEndAt, True)
        Me.cboDpstEndAt.FormattingEnabled = True
        Me.cboDpstEndAt.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.cboDpstEndAt, True)
        Me.cboDpstEndAt.Location = New System.Drawing.Point(233, 83)
        Me.MessageEx1.SetMessage(Me.cboDpstEndAt, True)
        Me.cboDpstEndAt.Name = "cboDpstEndAt"
        Me.cboDpstEndAt.PromptValues = Nothing
        Me.cboDpstEndAt.RetainValue = False
        Me.cboDpstEndAt.SelectedChoiceID = ""
        Me.cboDpstEndAt.Size = New System.Drawing.Size(66, 21)
        Me.cboDpstEndAt.StatusBarControl = Nothing
        Me.cboDpstEndAt.TabIndex = 126
        Me.TabOrderEx1.SetTabOrder(Me.cboDpstEndAt, True)
        '
        'lblAccuProd
        '
        Me.lblAccuProd.AutoSize = True
        Me.lblAccuProd.BackColor = System.Drawing.SystemColors.Control
        Me.lblAccuProd.Caption = ""
        Me.lblAccuProd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAccuProd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TitleEx1.SetLanguage(Me.lblAccuProd, True)
        Me.lblAccuProd.Language = MiteTix.Controls.LanguageTypes.English
        Me.lblAccuProd.Location = New System.Drawing.Point(6, 10)
        Me.lblAccuProd.Name = "lblAccuProd"
        Me.lblAccuProd.Size = New System.Drawing.Size(44, 13)
        Me.lblAccuProd.TabIndex = 125
        Me.TabOrderEx1.SetTabOrder(Me.lblAccuProd, True)
        Me.lblAccuProd.Text = "Product"
        Me.lblAccuProd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dpDepositStartDate
        '
        Me.dpDepositStartDate.Caption = ""
        Me.dpDepositStartDate.ContainerName = Nothing
        Me.dpDepositStartDate.ControlType = MiteTix.Controls.ControlType.QuestionControl
        Me.dpDepositStartDate.DefaultValue = New Date(2006, 1, 10, 0, 0, 0, 0)
        Me.dpDepositStartDate.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.dpDepositStartDate, True)
        Me.dpDepositStartDate.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.dpDepositStartDate, True)
        Me.dpDepositStartDate.Location = New System.Drawing.Point(9, 80)
        Me.dpDepositStartDate.MaxDate = New Date(2008, 7, 15, 0, 0, 0, 0)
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
        'lblDpstStartDate
        '
        Me.lblDpstStartDate.AutoSize = True
        Me.lblDpstStartDate.Caption = ""
        Me.lblDpstStartDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TitleEx1.SetLanguage(Me.lblDpstStartDate, True)
        Me.lblDpstStartDate.Language = MiteTix.Controls.LanguageTypes.English
        Me.lblDpstStartDate.Location = New System.Drawing.Point(6, 60)
        Me.lblDpstStartDate.Name = "lblDpstStartDate"
        Me.lblDpstStartDate.Size = New System.Drawing.Size(94, 13)
        Me.lblDpstStartDate.TabIndex = 123
        Me.TabOrderEx1.SetTabOrder(Me.lblDpstStartDate, True)
        Me.lblDpstStartDate.Text = "Deposit Start Date"
        Me.lblDpstStartDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnDpstStartDateHelp
        '
        Me.btnDpstStartDateHelp.Caption = ""
        Me.btnDpstStartDateHelp.ControlType = MiteTix.Controls.ControlType.QuestionControl
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.btnDpstStartDateHelp, True)
        Me.btnDpstStartDateHelp.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.btnDpstStartDateHelp, True)
        Me.btnDpstStartDateHelp.Location = New System.Drawing.Point(113, 80)
        Me.MessageEx1.SetMessage(Me.btnDpstStartDateHelp, True)
        Me.btnDpstStartDateHelp.Name = "btnDpstStartDateHelp"
        Me.btnDpstStartDateHelp.PromptValues = Nothing
        Me.btnDpstStartDateHelp.Size = New System.Drawing.Size(19, 21)
        Me.btnDpstStartDateHelp.StatusBarControl = Nothing
        Me.btnDpstStartDateHelp.TabIndex = 1
        Me.TabOrderEx1.SetTabOrder(Me.btnDpstStartDateHelp, True)
        Me.btnDpstStartDateHelp.TabStop = False
        Me.btnDpstStartDateHelp.Text = "?"
        Me.btnDpstStartDateHelp.UseVisualStyleBackColor = True
        '
        'txtSubDepEndAge
        '
        Me.HighlightEx2.SetAutoHighlight(Me.txtSubDepEndAge, True)
        Me.HighlightEx1.SetAutoHighlight(Me.txtSubDepEndAge, True)
        Me.txtSubDepEndAge.Caption = ""
        Me.txtSubDepEndAge.ContainerName = Nothing
        Me.txtSubDepEndAge.ControlType = MiteTix.Controls.ControlType.QuestionControl
        Me.txtSubDepEndAge.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtSubDepEndAge, True)
        Me.txtSubDepEndAge.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.txtSubDepEndAge, True)
        Me.txtSubDepEndAge.Location = New System.Drawing.Point(307, 83)
        Me.txtSubDepEndAge.MaxLength = 2
        Me.txtSubDepEndAge.MaxValue = 100.0R
        Me.MessageEx1.SetMessage(Me.txtSubDepEndAge, True)
        Me.txtSubDepEndAge.MinValue = 1.0R
        Me.txtSubDepEndAge.Name = "txtSubDepEndAge"
        Me.txtSubDepEndAge.NumberType = MiteTix.Controls.NumericalTypes.Integer
        Me.txtSubDepEndAge.PromptValues = Nothing
        Me.txtSubDepEndAge.RegularExpression = "[0-9/\b\x20]"
        Me.txtSubDepEndAge.RetainValue = False
        Me.txtSubDepEndAge.Size = New System.Drawing.Size(32, 20)
        Me.txtSubDepEndAge.StatusBarControl = Nothing
        Me.txtSubDepEndAge.TabIndex = 109
        Me.TabOrderEx1.SetTabOrder(Me.txtSubDepEndAge, True)
        Me.txtSubDepEndAge.Text = "70"
        Me.txtSubDepEndAge.Value = 70.0R
        Me.txtSubDepEndAge.ValueSlient = 70.0R
        '
        'cboAccPrd
        '
        Me.cboAccPrd.Caption = ""
        Me.cboAccPrd.ContainerName = Nothing
        Me.cboAccPrd.ControlType = MiteTix.Controls.ControlType.QuestionControl
        Me.cboAccPrd.Description = Nothing
        Me.cboAccPrd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.cboAccPrd, True)
        Me.cboAccPrd.Items.AddRange(New Object() {"RRSP", "Non-RRSP", "Group RRSP", "RPP / LIRA"})
        Me.cboAccPrd.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.cboAccPrd, True)
        Me.cboAccPrd.Location = New System.Drawing.Point(9, 30)
        Me.MessageEx1.SetMessage(Me.cboAccPrd, True)
        Me.cboAccPrd.Name = "cboAccPrd"
        Me.cboAccPrd.PromptValues = Nothing
        Me.cboAccPrd.RetainValue = False
        Me.cboAccPrd.SelectedChoiceID = ""
        Me.cboAccPrd.Size = New System.Drawing.Size(121, 21)
        Me.cboAccPrd.StatusBarControl = Nothing
        Me.cboAccPrd.TabIndex = 105
        Me.TabOrderEx1.SetTabOrder(Me.cboAccPrd, True)
        '
        'lblDpstEndAt
        '
        Me.lblDpstEndAt.AutoSize = True
        Me.lblDpstEndAt.Caption = ""
        Me.lblDpstEndAt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDpstEndAt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TitleEx1.SetLanguage(Me.lblDpstEndAt, True)
        Me.lblDpstEndAt.Language = MiteTix.Controls.LanguageTypes.English
        Me.lblDpstEndAt.Location = New System.Drawing.Point(145, 85)
        Me.lblDpstEndAt.Name = "lblDpstEndAt"
        Me.lblDpstEndAt.Size = New System.Drawing.Size(82, 13)
        Me.lblDpstEndAt.TabIndex = 115
        Me.TabOrderEx1.SetTabOrder(Me.lblDpstEndAt, True)
        Me.lblDpstEndAt.Text = "Deposits End at"
        Me.lblDpstEndAt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkSbsqtDpsts
        '
        Me.chkSbsqtDpsts.AutoSize = True
        Me.chkSbsqtDpsts.Caption = ""
        Me.chkSbsqtDpsts.Checked = True
        Me.chkSbsqtDpsts.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSbsqtDpsts.ControlType = MiteTix.Controls.ControlType.QuestionControl
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.chkSbsqtDpsts, True)
        Me.TitleEx1.SetLanguage(Me.chkSbsqtDpsts, True)
        Me.chkSbsqtDpsts.Location = New System.Drawing.Point(165, 0)
        Me.MessageEx1.SetMessage(Me.chkSbsqtDpsts, True)
        Me.chkSbsqtDpsts.Name = "chkSbsqtDpsts"
        Me.chkSbsqtDpsts.PromptValues = Nothing
        Me.chkSbsqtDpsts.RetainValue = False
        Me.chkSbsqtDpsts.Size = New System.Drawing.Size(173, 17)
        Me.chkSbsqtDpsts.StatusBarControl = Nothing
        Me.chkSbsqtDpsts.TabIndex = 127
        Me.TabOrderEx1.SetTabOrder(Me.chkSbsqtDpsts, True)
        Me.chkSbsqtDpsts.Text = "Subsequent (Regular) Deposits"
        Me.chkSbsqtDpsts.UseVisualStyleBackColor = True
        Me.chkSbsqtDpsts.Value = True
        '
        'lblEmplrMaxPercent
        '
        Me.lblEmplrMaxPercent.AutoSize = True
        Me.lblEmplrMaxPercent.Caption = ""
        Me.TitleEx1.SetLanguage(Me.lblEmplrMaxPercent, True)
        Me.lblEmplrMaxPercent.Language = MiteTix.Controls.LanguageTypes.English
        Me.lblEmplrMaxPercent.Location = New System.Drawing.Point(349, 81)
        Me.lblEmplrMaxPercent.Name = "lblEmplrMaxPercent"
        Me.lblEmplrMaxPercent.Size = New System.Drawing.Size(0, 13)
        Me.lblEmplrMaxPercent.TabIndex = 129
        Me.TabOrderEx1.SetTabOrder(Me.lblEmplrMaxPercent, True)
        '
        'btnLumpSumDpst
        '
        Me.btnLumpSumDpst.AutoHighlight = False
        Me.btnLumpSumDpst.Caption = ""
        Me.btnLumpSumDpst.ControlType = MiteTix.Controls.ControlType.QuestionControl
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.btnLumpSumDpst, True)
        Me.btnLumpSumDpst.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnLumpSumDpst.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.btnLumpSumDpst, True)
        Me.btnLumpSumDpst.Location = New System.Drawing.Point(469, 28)
        Me.MessageEx1.SetMessage(Me.btnLumpSumDpst, True)
        Me.btnLumpSumDpst.Name = "btnLumpSumDpst"
        Me.btnLumpSumDpst.PromptValues = Nothing
        Me.btnLumpSumDpst.Size = New System.Drawing.Size(62, 85)
        Me.btnLumpSumDpst.StatusBarControl = Nothing
        Me.btnLumpSumDpst.TabIndex = 118
        Me.TabOrderEx1.SetTabOrder(Me.btnLumpSumDpst, True)
        Me.btnLumpSumDpst.Text = "Lump Sum Deposit"
        '
        'grpClInfo
        '
        Me.grpClInfo.Caption = ""
        Me.grpClInfo.Controls.Add(Me.txtClAge)
        Me.grpClInfo.Controls.Add(Me.btnClDOBHelp)
        Me.grpClInfo.Controls.Add(Me.txtClAge2)
        Me.grpClInfo.Controls.Add(Me.lblClAge)
        Me.grpClInfo.Controls.Add(Me.lblClDOB)
        Me.grpClInfo.Controls.Add(Me.lblClFName)
        Me.grpClInfo.Controls.Add(Me.txtClLName)
        Me.grpClInfo.Controls.Add(Me.txtClFName)
        Me.grpClInfo.Controls.Add(Me.lblClLName)
        Me.grpClInfo.ControlType = MiteTix.Controls.ControlType.QuestionControl
        Me.grpClInfo.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.grpClInfo, True)
        Me.grpClInfo.Location = New System.Drawing.Point(8, 60)
        Me.grpClInfo.Name = "grpClInfo"
        Me.grpClInfo.Size = New System.Drawing.Size(373, 76)
        Me.grpClInfo.TabIndex = 17
        Me.TabOrderEx1.SetTabOrder(Me.grpClInfo, True)
        Me.grpClInfo.TabStop = False
        Me.grpClInfo.Text = "Client Information"
        '
        'txtClAge
        '
        Me.txtClAge.Age = 9
        Me.HighlightEx2.SetAutoHighlight(Me.txtClAge, True)
        Me.HighlightEx1.SetAutoHighlight(Me.txtClAge, True)
        Me.txtClAge.Caption = ""
        Me.txtClAge.ContainerName = Nothing
        Me.txtClAge.ControlType = MiteTix.Controls.ControlType.QuestionControl
        Me.txtClAge.DefaultValue = New Date(2006, 1, 10, 0, 0, 0, 0)
        Me.txtClAge.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtClAge, True)
        Me.TitleEx1.SetLanguage(Me.txtClAge, True)
        Me.txtClAge.Language = MiteTix.Controls.LanguageTypes.English
        Me.txtClAge.Location = New System.Drawing.Point(214, 43)
        Me.txtClAge.MaxAge = 107
        Me.txtClAge.MaxDate = New Date(2014, 10, 8, 0, 0, 0, 0)
        Me.MessageEx1.SetMessage(Me.txtClAge, True)
        Me.txtClAge.MinAge = 0
        Me.txtClAge.MinDate = New Date(1907, 7, 11, 0, 0, 0, 0)
        Me.txtClAge.Name = "txtClAge"
        Me.txtClAge.PromptValues = Nothing
        Me.txtClAge.Size = New System.Drawing.Size(88, 20)
        Me.txtClAge.StatusBarControl = Nothing
        Me.txtClAge.TabIndex = 87
        Me.TabOrderEx1.SetTabOrder(Me.txtClAge, True)
        Me.txtClAge.TextBackColor = System.Drawing.SystemColors.Window
        Me.txtClAge.Value = New Date(2005, 9, 15, 0, 0, 0, 0)
        '
        'btnClDOBHelp
        '
        Me.btnClDOBHelp.Caption = ""
        Me.btnClDOBHelp.ControlType = MiteTix.Controls.ControlType.QuestionControl
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.btnClDOBHelp, True)
        Me.TitleEx1.SetLanguage(Me.btnClDOBHelp, True)
        Me.btnClDOBHelp.Language = MiteTix.Controls.LanguageTypes.English
        Me.btnClDOBHelp.Location = New System.Drawing.Point(348, 11)
        Me.MessageEx1.SetMessage(Me.btnClDOBHelp, True)
        Me.btnClDOBHelp.Name = "btnClDOBHelp"
        Me.btnClDOBHelp.PromptValues = Nothing
        Me.btnClDOBHelp.Size = New System.Drawing.Size(19, 21)
        Me.btnClDOBHelp.StatusBarControl = Nothing
        Me.btnClDOBHelp.TabIndex = 32
        Me.TabOrderEx1.SetTabOrder(Me.btnClDOBHelp, True)
        Me.btnClDOBHelp.TabStop = False
        Me.btnClDOBHelp.Text = "?"
        Me.btnClDOBHelp.UseVisualStyleBackColor = True
        '
        'txtClAge2
        '
        Me.HighlightEx2.SetAutoHighlight(Me.txtClAge2, True)
        Me.HighlightEx1.SetAutoHighlight(Me.txtClAge2, True)
        Me.txtClAge2.Caption = ""
        Me.txtClAge2.ContainerName = Nothing
        Me.txtClAge2.ControlType = MiteTix.Controls.ControlType.QuestionControl
        Me.txtClAge2.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtClAge2, True)
        Me.txtClAge2.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.txtClAge2, True)
        Me.txtClAge2.Location = New System.Drawing.Point(324, 43)
        Me.txtClAge2.MaxLength = 3
        Me.txtClAge2.MaxValue = 80.0R
        Me.MessageEx1.SetMessage(Me.txtClAge2, True)
        Me.txtClAge2.MinValue = 0.0R
        Me.txtClAge2.Name = "txtClAge2"
        Me.txtClAge2.NumberType = MiteTix.Controls.NumericalTypes.Integer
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
        Me.lblClAge.AutoSize = True
        Me.lblClAge.Caption = ""
        Me.lblClAge.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TitleEx1.SetLanguage(Me.lblClAge, True)
        Me.lblClAge.Language = MiteTix.Controls.LanguageTypes.English
        Me.lblClAge.Location = New System.Drawing.Point(321, 23)
        Me.lblClAge.Name = "lblClAge"
        Me.lblClAge.Size = New System.Drawing.Size(26, 13)
        Me.lblClAge.TabIndex = 85
        Me.TabOrderEx1.SetTabOrder(Me.lblClAge, True)
        Me.lblClAge.Text = "Age"
        Me.lblClAge.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblClDOB
        '
        Me.lblClDOB.AutoSize = True
        Me.lblClDOB.Caption = ""
        Me.lblClDOB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TitleEx1.SetLanguage(Me.lblClDOB, True)
        Me.lblClDOB.Language = MiteTix.Controls.LanguageTypes.English
        Me.lblClDOB.Location = New System.Drawing.Point(211, 23)
        Me.lblClDOB.Name = "lblClDOB"
        Me.lblClDOB.Size = New System.Drawing.Size(107, 13)
        Me.lblClDOB.TabIndex = 84
        Me.TabOrderEx1.SetTabOrder(Me.lblClDOB, True)
        Me.lblClDOB.Text = "Date of Birth (D.O.B.)"
        Me.lblClDOB.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblClFName
        '
        Me.lblClFName.AutoSize = True
        Me.lblClFName.Caption = ""
        Me.lblClFName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TitleEx1.SetLanguage(Me.lblClFName, True)
        Me.lblClFName.Language = MiteTix.Controls.LanguageTypes.English
        Me.lblClFName.Location = New System.Drawing.Point(6, 23)
        Me.lblClFName.Name = "lblClFName"
        Me.lblClFName.Size = New System.Drawing.Size(47, 13)
        Me.lblClFName.TabIndex = 78
        Me.TabOrderEx1.SetTabOrder(Me.lblClFName, True)
        Me.lblClFName.Text = "F. Name"
        Me.lblClFName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtClLName
        '
        Me.txtClLName.AllowValidate = False
        Me.HighlightEx1.SetAutoHighlight(Me.txtClLName, True)
        Me.HighlightEx2.SetAutoHighlight(Me.txtClLName, True)
        Me.txtClLName.Caption = ""
        Me.txtClLName.ContainerName = Nothing
        Me.txtClLName.ControlType = MiteTix.Controls.ControlType.QuestionControl
        Me.txtClLName.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtClLName, True)
        Me.TitleEx1.SetLanguage(Me.txtClLName, True)
        Me.txtClLName.Language = MiteTix.Controls.LanguageTypes.English
        Me.txtClLName.Location = New System.Drawing.Point(113, 43)
        Me.txtClLName.MaxLength = 20
        Me.MessageEx1.SetMessage(Me.txtClLName, True)
        Me.txtClLName.Name = "txtClLName"
        Me.txtClLName.PromptValues = Nothing
        Me.txtClLName.RetainValue = False
        Me.txtClLName.Size = New System.Drawing.Size(95, 20)
        Me.txtClLName.StatusBarControl = Nothing
        Me.txtClLName.TabIndex = 11
        Me.TabOrderEx1.SetTabOrder(Me.txtClLName, True)
        Me.txtClLName.TextBoxType = MiteTix.Controls.StringTextBoxType.Any
        Me.txtClLName.Value = ""
        Me.txtClLName.ValueSlient = ""
        '
        'txtClFName
        '
        Me.txtClFName.AllowValidate = False
        Me.HighlightEx1.SetAutoHighlight(Me.txtClFName, True)
        Me.HighlightEx2.SetAutoHighlight(Me.txtClFName, True)
        Me.txtClFName.Caption = ""
        Me.txtClFName.ContainerName = Nothing
        Me.txtClFName.ControlType = MiteTix.Controls.ControlType.QuestionControl
        Me.txtClFName.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtClFName, True)
        Me.txtClFName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TitleEx1.SetLanguage(Me.txtClFName, True)
        Me.txtClFName.Language = MiteTix.Controls.LanguageTypes.English
        Me.txtClFName.Location = New System.Drawing.Point(9, 43)
        Me.txtClFName.MaxLength = 20
        Me.MessageEx1.SetMessage(Me.txtClFName, True)
        Me.txtClFName.Name = "txtClFName"
        Me.txtClFName.PromptValues = Nothing
        Me.txtClFName.RetainValue = False
        Me.txtClFName.Size = New System.Drawing.Size(100, 20)
        Me.txtClFName.StatusBarControl = Me.sbar
        Me.txtClFName.TabIndex = 10
        Me.TabOrderEx1.SetTabOrder(Me.txtClFName, True)
        Me.txtClFName.TextBoxType = MiteTix.Controls.StringTextBoxType.Any
        Me.txtClFName.Value = ""
        Me.txtClFName.ValueSlient = ""
        '
        'lblClLName
        '
        Me.lblClLName.AutoSize = True
        Me.lblClLName.Caption = ""
        Me.lblClLName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TitleEx1.SetLanguage(Me.lblClLName, True)
        Me.lblClLName.Language = MiteTix.Controls.LanguageTypes.English
        Me.lblClLName.Location = New System.Drawing.Point(111, 23)
        Me.lblClLName.Name = "lblClLName"
        Me.lblClLName.Size = New System.Drawing.Size(47, 13)
        Me.lblClLName.TabIndex = 1
        Me.TabOrderEx1.SetTabOrder(Me.lblClLName, True)
        Me.lblClLName.Text = "L. Name"
        Me.lblClLName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabOrderEx1
        '
        Me.TabOrderEx1.ConnectionString = Nothing
        Me.TabOrderEx1.TabOrderSetting = CType(1, Short)
        '
        'HighlightEx1
        '
        Me.HighlightEx1.AutoHighlight = CType(0, Short)
        '
        'TitleEx1
        '
        Me.TitleEx1.BehaviorOne = False
        Me.TitleEx1.ConnectionString = Nothing
        Me.TitleEx1.Language = MiteTix.Controls.LanguageTypes.English
        '
        'MessageEx1
        '
        Me.MessageEx1.ConnectionString = Nothing
        Me.MessageEx1.Language = MiteTix.Controls.LanguageTypes.English
        Me.MessageEx1.StatusBarControl = Me.sbar
        '
        'F1HelpMessageEx1
        '
        Me.F1HelpMessageEx1.ConnectionString = Nothing
        Me.F1HelpMessageEx1.ControlType = MiteTix.Controls.ControlType.QuestionControl
        Me.F1HelpMessageEx1.Language = MiteTix.Controls.LanguageTypes.English
        '
        'HighlightEx2
        '
        Me.HighlightEx2.AutoHighlight = CType(0, Short)
        '
        'OpenCase2
        '
        Me.OpenCase2.CaseData = Nothing
        Me.OpenCase2.CurrentAgentID = 0
        Me.OpenCase2.Language = OpenCase.LanguageTypes.English
        '
        'frmInvIll
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(997, 585)
        Me.Controls.Add(Me.btnLWAHelp)
        Me.Controls.Add(Me.cboLWAType)
        Me.Controls.Add(Me.lblLWAType)
        Me.Controls.Add(Me.lblZmChartHelp)
        Me.Controls.Add(Me.lblF1SystemHelp)
        Me.Controls.Add(Me.grpSpousalInfo)
        Me.Controls.Add(Me.grpPayout)
        Me.Controls.Add(Me.grpPlanDetails)
        Me.Controls.Add(Me.grpInitPlanDpst)
        Me.Controls.Add(Me.grbClProvTax)
        Me.Controls.Add(Me.Logo)
        Me.Controls.Add(Me.sbar)
        Me.Controls.Add(Me.btnF9)
        Me.Controls.Add(Me.lblAgeFootNote)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.tbMainTB)
        Me.Controls.Add(Me.grpShow)
        Me.Controls.Add(Me.grpDisplayIn)
        Me.Controls.Add(Me.grpAccuDpstDetails)
        Me.Controls.Add(Me.grpClInfo)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.TitleEx1.SetLanguage(Me, True)
        Me.Menu = Me.mnuMain
        Me.Name = "frmInvIll"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.TabOrderEx1.SetTabOrder(Me, True)
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.tpRequestedTabPage.ResumeLayout(False)
        CType(Me.dgvGMWB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvInv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpAlternateTabPage.ResumeLayout(False)
        CType(Me.pctChartDW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctChartFV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSpousalInfo.ResumeLayout(False)
        Me.pnlSpousesInfo.ResumeLayout(False)
        Me.pnlSpousesInfo.PerformLayout()
        Me.grpPayout.ResumeLayout(False)
        Me.pnlPayout.ResumeLayout(False)
        Me.pnlPayout.PerformLayout()
        Me.grpSchdldWithdrwl.ResumeLayout(False)
        Me.grpSchdldWithdrwl.PerformLayout()
        Me.grpIncomeStartAge.ResumeLayout(False)
        Me.grpIncomeStartAge.PerformLayout()
        Me.grpPlanDetails.ResumeLayout(False)
        Me.grpPlanDetails.PerformLayout()
        Me.grpInitPlanDpst.ResumeLayout(False)
        Me.grpInitPlanDpst.PerformLayout()
        Me.grbClProvTax.ResumeLayout(False)
        Me.grbClProvTax.PerformLayout()
        Me.grpShow.ResumeLayout(False)
        Me.grpDisplayIn.ResumeLayout(False)
        Me.grpAccuDpstDetails.ResumeLayout(False)
        Me.pnlAccProduct.ResumeLayout(False)
        Me.pnlAccProduct.PerformLayout()
        Me.grpSbsqtDpsts.ResumeLayout(False)
        Me.pnlSbsqtDpsts.ResumeLayout(False)
        Me.pnlSbsqtDpsts.PerformLayout()
        Me.grpClInfo.ResumeLayout(False)
        Me.grpClInfo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
