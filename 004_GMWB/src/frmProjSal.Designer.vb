<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProjSal
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtClRetAge As MiteTix.Controls.TextBoxNumber
    Friend WithEvents txtClSalaryIncRt As MiteTix.Controls.TextBoxNumber
    Friend WithEvents txtClSalary As MiteTix.Controls.TextBoxNumber
    Friend WithEvents txtClProjSal As MiteTix.Controls.TextBoxNumber
    Friend WithEvents lblClRetAge As MiteTix.Controls.Label
    Friend WithEvents lblClProjSal As MiteTix.Controls.Label
    Friend WithEvents lblClSalary As MiteTix.Controls.Label
    Friend WithEvents lblClSalaryIncRt As MiteTix.Controls.Label
    Friend WithEvents TitleEx1 As MiteTix.Controls.TitleEx
    Friend WithEvents btnExit As MiteTix.Controls.Button
    Friend WithEvents F1HelpMessageEx1 As MiteTix.Controls.F1HelpMessageEx
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProjSal))
        Me.txtClRetAge = New MiteTix.Controls.TextBoxNumber
        Me.txtClSalaryIncRt = New MiteTix.Controls.TextBoxNumber
        Me.txtClSalary = New MiteTix.Controls.TextBoxNumber
        Me.lblClRetAge = New MiteTix.Controls.Label
        Me.lblClProjSal = New MiteTix.Controls.Label
        Me.lblClSalary = New MiteTix.Controls.Label
        Me.lblClSalaryIncRt = New MiteTix.Controls.Label
        Me.txtClProjSal = New MiteTix.Controls.TextBoxNumber
        Me.TitleEx1 = New MiteTix.Controls.TitleEx
        Me.btnExit = New MiteTix.Controls.Button
        Me.F1HelpMessageEx1 = New MiteTix.Controls.F1HelpMessageEx
        Me.SuspendLayout()
        '
        'txtClRetAge
        '
        Me.txtClRetAge.Caption = ""
        Me.txtClRetAge.ContainerName = Nothing
        Me.txtClRetAge.ControlType = CType(0, Short)
        Me.txtClRetAge.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtClRetAge, True)
        Me.txtClRetAge.Language = CType(0, Short)
        Me.TitleEx1.SetLanguage(Me.txtClRetAge, True)
        Me.txtClRetAge.Location = New System.Drawing.Point(128, 80)
        Me.txtClRetAge.MaxLength = 2
        Me.txtClRetAge.MaxValue = 100000
        Me.txtClRetAge.MinValue = 0
        Me.txtClRetAge.Name = "txtClRetAge"
        Me.txtClRetAge.NumberType = CType(0, Short)
        Me.txtClRetAge.PromptValues = Nothing
        Me.txtClRetAge.RegularExpression = "[0-9/\b\x20]"
        Me.txtClRetAge.RetainValue = False
        Me.txtClRetAge.Size = New System.Drawing.Size(32, 20)
        Me.txtClRetAge.StatusBarControl = Nothing
        Me.txtClRetAge.TabIndex = 71
        Me.txtClRetAge.Text = "65"
        Me.txtClRetAge.Value = 65
        Me.txtClRetAge.ValueSlient = 65
        '
        'txtClSalaryIncRt
        '
        Me.txtClSalaryIncRt.Caption = ""
        Me.txtClSalaryIncRt.ContainerName = Nothing
        Me.txtClSalaryIncRt.ControlType = CType(0, Short)
        Me.txtClSalaryIncRt.DecimalPoint = 2
        Me.txtClSalaryIncRt.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtClSalaryIncRt, True)
        Me.txtClSalaryIncRt.Language = CType(0, Short)
        Me.TitleEx1.SetLanguage(Me.txtClSalaryIncRt, True)
        Me.txtClSalaryIncRt.Location = New System.Drawing.Point(128, 48)
        Me.txtClSalaryIncRt.MaxLength = 5
        Me.txtClSalaryIncRt.MaxValue = 9
        Me.txtClSalaryIncRt.MinValue = 0
        Me.txtClSalaryIncRt.Name = "txtClSalaryIncRt"
        Me.txtClSalaryIncRt.NumberType = CType(2, Short)
        Me.txtClSalaryIncRt.PromptValues = Nothing
        Me.txtClSalaryIncRt.RegularExpression = "[0-9/.\b\x20]"
        Me.txtClSalaryIncRt.RetainValue = False
        Me.txtClSalaryIncRt.Size = New System.Drawing.Size(48, 20)
        Me.txtClSalaryIncRt.StatusBarControl = Nothing
        Me.txtClSalaryIncRt.TabIndex = 70
        Me.txtClSalaryIncRt.Text = "0.00 %"
        Me.txtClSalaryIncRt.Value = 0
        Me.txtClSalaryIncRt.ValueSlient = 0
        '
        'txtClSalary
        '
        Me.txtClSalary.Caption = ""
        Me.txtClSalary.ContainerName = Nothing
        Me.txtClSalary.ControlType = CType(0, Short)
        Me.txtClSalary.Description = Nothing
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtClSalary, True)
        Me.txtClSalary.Language = CType(0, Short)
        Me.TitleEx1.SetLanguage(Me.txtClSalary, True)
        Me.txtClSalary.Location = New System.Drawing.Point(128, 16)
        Me.txtClSalary.MaxValue = 9999999
        Me.txtClSalary.MinValue = 0
        Me.txtClSalary.Name = "txtClSalary"
        Me.txtClSalary.NumberType = CType(3, Short)
        Me.txtClSalary.PromptValues = Nothing
        Me.txtClSalary.RegularExpression = "[0-9/\b\x20]"
        Me.txtClSalary.RetainValue = False
        Me.txtClSalary.Size = New System.Drawing.Size(80, 20)
        Me.txtClSalary.StatusBarControl = Nothing
        Me.txtClSalary.TabIndex = 69
        Me.txtClSalary.Text = "$ 0"
        Me.txtClSalary.Value = 0
        Me.txtClSalary.ValueSlient = 0
        '
        'lblClRetAge
        '
        Me.lblClRetAge.Caption = ""
        Me.lblClRetAge.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblClRetAge.Language = CType(0, Short)
        Me.TitleEx1.SetLanguage(Me.lblClRetAge, True)
        Me.lblClRetAge.Location = New System.Drawing.Point(20, 76)
        Me.lblClRetAge.Name = "lblClRetAge"
        Me.lblClRetAge.Size = New System.Drawing.Size(100, 28)
        Me.lblClRetAge.TabIndex = 76
        Me.lblClRetAge.Text = "Retirement Age"
        Me.lblClRetAge.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblClProjSal
        '
        Me.lblClProjSal.BackColor = System.Drawing.SystemColors.Control
        Me.lblClProjSal.Caption = ""
        Me.lblClProjSal.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblClProjSal.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblClProjSal.Language = CType(0, Short)
        Me.TitleEx1.SetLanguage(Me.lblClProjSal, True)
        Me.lblClProjSal.Location = New System.Drawing.Point(16, 108)
        Me.lblClProjSal.Name = "lblClProjSal"
        Me.lblClProjSal.Size = New System.Drawing.Size(104, 28)
        Me.lblClProjSal.TabIndex = 75
        Me.lblClProjSal.Text = "Projected Salary"
        Me.lblClProjSal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblClSalary
        '
        Me.lblClSalary.BackColor = System.Drawing.SystemColors.Control
        Me.lblClSalary.Caption = ""
        Me.lblClSalary.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblClSalary.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblClSalary.Language = CType(0, Short)
        Me.TitleEx1.SetLanguage(Me.lblClSalary, True)
        Me.lblClSalary.Location = New System.Drawing.Point(24, 16)
        Me.lblClSalary.Name = "lblClSalary"
        Me.lblClSalary.Size = New System.Drawing.Size(96, 24)
        Me.lblClSalary.TabIndex = 74
        Me.lblClSalary.Text = "Current Salary"
        Me.lblClSalary.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblClSalaryIncRt
        '
        Me.lblClSalaryIncRt.Caption = ""
        Me.lblClSalaryIncRt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClSalaryIncRt.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblClSalaryIncRt.Language = CType(0, Short)
        Me.TitleEx1.SetLanguage(Me.lblClSalaryIncRt, True)
        Me.lblClSalaryIncRt.Location = New System.Drawing.Point(16, 44)
        Me.lblClSalaryIncRt.Name = "lblClSalaryIncRt"
        Me.lblClSalaryIncRt.Size = New System.Drawing.Size(104, 28)
        Me.lblClSalaryIncRt.TabIndex = 73
        Me.lblClSalaryIncRt.Text = "Annual Increase"
        Me.lblClSalaryIncRt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtClProjSal
        '
        Me.txtClProjSal.BackColor = System.Drawing.SystemColors.Info
        Me.txtClProjSal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtClProjSal.Caption = ""
        Me.txtClProjSal.ContainerName = Nothing
        Me.txtClProjSal.ControlType = CType(0, Short)
        Me.txtClProjSal.Description = Nothing
        Me.txtClProjSal.Enabled = False
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.txtClProjSal, True)
        Me.txtClProjSal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClProjSal.Language = CType(0, Short)
        Me.TitleEx1.SetLanguage(Me.txtClProjSal, True)
        Me.txtClProjSal.Location = New System.Drawing.Point(128, 113)
        Me.txtClProjSal.MaxValue = 10000000
        Me.txtClProjSal.MinValue = 0
        Me.txtClProjSal.Name = "txtClProjSal"
        Me.txtClProjSal.NumberType = CType(3, Short)
        Me.txtClProjSal.PromptValues = Nothing
        Me.txtClProjSal.RegularExpression = "[0-9/\b\x20]"
        Me.txtClProjSal.RetainValue = False
        Me.txtClProjSal.Size = New System.Drawing.Size(80, 22)
        Me.txtClProjSal.StatusBarControl = Nothing
        Me.txtClProjSal.TabIndex = 72
        Me.txtClProjSal.TabStop = False
        Me.txtClProjSal.Text = "$ 0"
        Me.txtClProjSal.Value = 0
        Me.txtClProjSal.ValueSlient = 0
        '
        'TitleEx1
        '
        Me.TitleEx1.BehaviorOne = False
        Me.TitleEx1.ConnectionString = Nothing
        Me.TitleEx1.Language = CType(0, Short)
        '
        'btnExit
        '
        Me.btnExit.Caption = ""
        Me.btnExit.ControlType = CType(0, Short)
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.F1HelpMessageEx1.SetF1HelpMessage(Me.btnExit, True)
        Me.TitleEx1.SetLanguage(Me.btnExit, True)
        Me.btnExit.Language = CType(0, Short)
        Me.btnExit.Location = New System.Drawing.Point(80, 156)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.PromptValues = Nothing
        Me.btnExit.Size = New System.Drawing.Size(88, 32)
        Me.btnExit.StatusBarControl = Nothing
        Me.btnExit.TabIndex = 77
        Me.btnExit.Text = "E"
        '
        'F1HelpMessageEx1
        '
        Me.F1HelpMessageEx1.ConnectionString = Nothing
        Me.F1HelpMessageEx1.ControlType = CType(0, Short)
        Me.F1HelpMessageEx1.Language = CType(0, Short)
        '
        'frmProjSal
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(234, 210)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.txtClProjSal)
        Me.Controls.Add(Me.txtClRetAge)
        Me.Controls.Add(Me.txtClSalaryIncRt)
        Me.Controls.Add(Me.txtClSalary)
        Me.Controls.Add(Me.lblClRetAge)
        Me.Controls.Add(Me.lblClProjSal)
        Me.Controls.Add(Me.lblClSalary)
        Me.Controls.Add(Me.lblClSalaryIncRt)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.TitleEx1.SetLanguage(Me, True)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProjSal"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Projected Salary"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
