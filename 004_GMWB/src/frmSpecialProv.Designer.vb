Partial Class frmSpecialProv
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

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblAmount As MiteTix.Controls.Label
    Friend WithEvents lblWeWill As MiteTix.Controls.Label
    Friend WithEvents lblTaxation As MiteTix.Controls.Label
    Friend WithEvents rbReceive As MiteTix.Controls.RadioButton
    Friend WithEvents rbTransfer As MiteTix.Controls.RadioButton
    Friend WithEvents btnSPOk As MiteTix.Controls.Button
    Friend WithEvents btnSPCancel As MiteTix.Controls.Button
    Friend WithEvents TitleEx1 As MiteTix.Controls.TitleEx
    Friend WithEvents txtUnlockAmount As MiteTix.Controls.TextBoxNumber
    Friend WithEvents MessageEx1 As MiteTix.Controls.MessageEx
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSpecialProv))
        Me.txtUnlockAmount = New MiteTix.Controls.TextBoxNumber
        Me.lblAmount = New MiteTix.Controls.Label
        Me.lblWeWill = New MiteTix.Controls.Label
        Me.lblTaxation = New MiteTix.Controls.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.rbTransfer = New MiteTix.Controls.RadioButton
        Me.rbReceive = New MiteTix.Controls.RadioButton
        Me.btnSPOk = New MiteTix.Controls.Button
        Me.btnSPCancel = New MiteTix.Controls.Button
        Me.TitleEx1 = New MiteTix.Controls.TitleEx
        Me.MessageEx1 = New MiteTix.Controls.MessageEx
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel
        Me.Panel1.SuspendLayout()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtUnlockAmount
        '
        Me.txtUnlockAmount.Caption = ""
        Me.txtUnlockAmount.ContainerName = Nothing
        Me.txtUnlockAmount.ControlType = MiteTix.Controls.ControlType.Numerical
        Me.txtUnlockAmount.DecimalPoint = 2
        Me.txtUnlockAmount.Description = Nothing
        Me.TitleEx1.SetLanguage(Me.txtUnlockAmount, True)
        Me.txtUnlockAmount.Language = MiteTix.Controls.LanguageTypes.English
        Me.txtUnlockAmount.Location = New System.Drawing.Point(192, 24)
        Me.txtUnlockAmount.MaxValue = 100000.0R
        Me.MessageEx1.SetMessage(Me.txtUnlockAmount, True)
        Me.txtUnlockAmount.MinValue = 0.0R
        Me.txtUnlockAmount.Name = "txtUnlockAmount"
        Me.txtUnlockAmount.NumberType = MiteTix.Controls.NumericalTypes.CanPesosOnly
        Me.txtUnlockAmount.PromptValues = Nothing
        Me.txtUnlockAmount.RegularExpression = "[0-9/.\b\x20]"
        Me.txtUnlockAmount.RetainValue = False
        Me.txtUnlockAmount.Size = New System.Drawing.Size(80, 20)
        Me.txtUnlockAmount.StatusBarControl = Nothing
        Me.txtUnlockAmount.TabIndex = 0
        Me.txtUnlockAmount.Text = "$ 0.00"
        Me.txtUnlockAmount.Value = 0.0R
        Me.txtUnlockAmount.ValueSlient = 0.0R
        '
        'lblAmount
        '
        Me.lblAmount.Caption = ""
        Me.lblAmount.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblAmount.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblAmount, True)
        Me.lblAmount.Location = New System.Drawing.Point(72, 24)
        Me.lblAmount.Name = "lblAmount"
        Me.lblAmount.Size = New System.Drawing.Size(112, 16)
        Me.lblAmount.TabIndex = 1
        Me.lblAmount.Text = "lblAmount"
        Me.lblAmount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblWeWill
        '
        Me.lblWeWill.Caption = ""
        Me.lblWeWill.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblWeWill.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblWeWill, True)
        Me.lblWeWill.Location = New System.Drawing.Point(32, 72)
        Me.lblWeWill.Name = "lblWeWill"
        Me.lblWeWill.Size = New System.Drawing.Size(560, 16)
        Me.lblWeWill.TabIndex = 2
        Me.lblWeWill.Text = "Label2"
        '
        'lblTaxation
        '
        Me.lblTaxation.Caption = ""
        Me.lblTaxation.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblTaxation.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblTaxation, True)
        Me.lblTaxation.Location = New System.Drawing.Point(32, 128)
        Me.lblTaxation.Name = "lblTaxation"
        Me.lblTaxation.Size = New System.Drawing.Size(560, 16)
        Me.lblTaxation.TabIndex = 3
        Me.lblTaxation.Text = "Label3"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.rbTransfer)
        Me.Panel1.Controls.Add(Me.rbReceive)
        Me.Panel1.Location = New System.Drawing.Point(56, 152)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(240, 64)
        Me.Panel1.TabIndex = 4
        '
        'rbTransfer
        '
        Me.rbTransfer.Caption = ""
        Me.rbTransfer.ControlType = MiteTix.Controls.ControlType.Numerical
        Me.rbTransfer.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.rbTransfer, True)
        Me.rbTransfer.Language = MiteTix.Controls.LanguageTypes.English
        Me.rbTransfer.Location = New System.Drawing.Point(24, 36)
        Me.MessageEx1.SetMessage(Me.rbTransfer, True)
        Me.rbTransfer.Name = "rbTransfer"
        Me.rbTransfer.PromptValues = Nothing
        Me.rbTransfer.RetainValue = False
        Me.rbTransfer.Size = New System.Drawing.Size(208, 16)
        Me.rbTransfer.StatusBarControl = Nothing
        Me.rbTransfer.TabIndex = 1
        Me.rbTransfer.Text = "RadioButton2"
        Me.rbTransfer.Value = False
        '
        'rbReceive
        '
        Me.rbReceive.Caption = ""
        Me.rbReceive.ControlType = MiteTix.Controls.ControlType.Numerical
        Me.rbReceive.ForeColor = System.Drawing.Color.DarkBlue
        Me.TitleEx1.SetLanguage(Me.rbReceive, True)
        Me.rbReceive.Language = MiteTix.Controls.LanguageTypes.English
        Me.rbReceive.Location = New System.Drawing.Point(24, 8)
        Me.MessageEx1.SetMessage(Me.rbReceive, True)
        Me.rbReceive.Name = "rbReceive"
        Me.rbReceive.PromptValues = Nothing
        Me.rbReceive.RetainValue = False
        Me.rbReceive.Size = New System.Drawing.Size(144, 16)
        Me.rbReceive.StatusBarControl = Nothing
        Me.rbReceive.TabIndex = 0
        Me.rbReceive.Text = "RadioButton1"
        Me.rbReceive.Value = False
        '
        'btnSPOk
        '
        Me.btnSPOk.Caption = ""
        Me.btnSPOk.ControlType = MiteTix.Controls.ControlType.Numerical
        Me.btnSPOk.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.btnSPOk, True)
        Me.btnSPOk.Location = New System.Drawing.Point(304, 216)
        Me.MessageEx1.SetMessage(Me.btnSPOk, True)
        Me.btnSPOk.Name = "btnSPOk"
        Me.btnSPOk.PromptValues = Nothing
        Me.btnSPOk.Size = New System.Drawing.Size(104, 32)
        Me.btnSPOk.StatusBarControl = Nothing
        Me.btnSPOk.TabIndex = 5
        Me.btnSPOk.Text = "Button1"
        '
        'btnSPCancel
        '
        Me.btnSPCancel.Caption = ""
        Me.btnSPCancel.ControlType = MiteTix.Controls.ControlType.Numerical
        Me.btnSPCancel.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.btnSPCancel, True)
        Me.btnSPCancel.Location = New System.Drawing.Point(424, 216)
        Me.MessageEx1.SetMessage(Me.btnSPCancel, True)
        Me.btnSPCancel.Name = "btnSPCancel"
        Me.btnSPCancel.PromptValues = Nothing
        Me.btnSPCancel.Size = New System.Drawing.Size(104, 32)
        Me.btnSPCancel.StatusBarControl = Nothing
        Me.btnSPCancel.TabIndex = 6
        Me.btnSPCancel.Text = "Button2"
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
        Me.MessageEx1.StatusBarControl = Nothing
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 258)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(610, 22)
        Me.StatusBar1.SizingGrip = False
        Me.StatusBar1.TabIndex = 0
        Me.StatusBar1.Text = "StatusBar1"
        '
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPanel1.Name = "StatusBarPanel1"
        Me.StatusBarPanel1.Text = "StatusBarPanel1"
        Me.StatusBarPanel1.Width = 610
        '
        'frmSpecialProv
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(610, 280)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.btnSPCancel)
        Me.Controls.Add(Me.btnSPOk)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblTaxation)
        Me.Controls.Add(Me.lblWeWill)
        Me.Controls.Add(Me.lblAmount)
        Me.Controls.Add(Me.txtUnlockAmount)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.TitleEx1.SetLanguage(Me, True)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSpecialProv"
        Me.ShowInTaskbar = False
        Me.Text = "frmSpecialProv"
        Me.Panel1.ResumeLayout(False)
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
