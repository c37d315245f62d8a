<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIncomeStartDate
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents rdoChoice1 As MiteTix.Controls.RadioButton
    Friend WithEvents rdoChoice2 As MiteTix.Controls.RadioButton
    Friend WithEvents TitleEx1 As MiteTix.Controls.TitleEx
    Friend WithEvents ISDLabel1 As MiteTix.Controls.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIncomeStartDate))
        Me.ISDLabel1 = New MiteTix.Controls.Label
        Me.rdoChoice1 = New MiteTix.Controls.RadioButton
        Me.rdoChoice2 = New MiteTix.Controls.RadioButton
        Me.btnOK = New MiteTix.Controls.Button
        Me.TitleEx1 = New MiteTix.Controls.TitleEx
        Me.SuspendLayout()
        '
        'ISDLabel1
        '
        Me.ISDLabel1.Caption = ""
        Me.ISDLabel1.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.ISDLabel1, True)
        Me.ISDLabel1.Location = New System.Drawing.Point(16, 8)
        Me.ISDLabel1.Name = "ISDLabel1"
        Me.ISDLabel1.Size = New System.Drawing.Size(364, 32)
        Me.ISDLabel1.TabIndex = 0
        Me.ISDLabel1.Text = "Label1"
        '
        'rdoChoice1
        '
        Me.rdoChoice1.Caption = ""
        Me.rdoChoice1.Checked = True
        Me.rdoChoice1.ControlType = MiteTix.Controls.ControlType.Button
        Me.rdoChoice1.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.rdoChoice1, True)
        Me.rdoChoice1.Location = New System.Drawing.Point(16, 44)
        Me.rdoChoice1.Name = "rdoChoice1"
        Me.rdoChoice1.PromptValues = Nothing
        Me.rdoChoice1.RetainValue = False
        Me.rdoChoice1.Size = New System.Drawing.Size(364, 24)
        Me.rdoChoice1.StatusBarControl = Nothing
        Me.rdoChoice1.TabIndex = 1
        Me.rdoChoice1.TabStop = True
        Me.rdoChoice1.Text = "RadioButton1"
        Me.rdoChoice1.Value = True
        '
        'rdoChoice2
        '
        Me.rdoChoice2.Caption = ""
        Me.rdoChoice2.ControlType = MiteTix.Controls.ControlType.Button
        Me.rdoChoice2.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.rdoChoice2, True)
        Me.rdoChoice2.Location = New System.Drawing.Point(16, 72)
        Me.rdoChoice2.Name = "rdoChoice2"
        Me.rdoChoice2.PromptValues = Nothing
        Me.rdoChoice2.RetainValue = False
        Me.rdoChoice2.Size = New System.Drawing.Size(364, 24)
        Me.rdoChoice2.StatusBarControl = Nothing
        Me.rdoChoice2.TabIndex = 2
        Me.rdoChoice2.Text = "RadioButton2"
        Me.rdoChoice2.Value = False
        '
        'btnOK
        '
        Me.btnOK.Caption = ""
        Me.btnOK.ControlType = MiteTix.Controls.ControlType.Button
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.TitleEx1.SetLanguage(Me.btnOK, True)
        Me.btnOK.Language = MiteTix.Controls.LanguageTypes.English
        Me.btnOK.Location = New System.Drawing.Point(156, 108)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.PromptValues = Nothing
        Me.btnOK.Size = New System.Drawing.Size(84, 32)
        Me.btnOK.StatusBarControl = Nothing
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "Button1"
        '
        'TitleEx1
        '
        Me.TitleEx1.BehaviorOne = False
        Me.TitleEx1.ConnectionString = Nothing
        Me.TitleEx1.Language = MiteTix.Controls.LanguageTypes.English
        '
        'frmIncomeStartDate
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(394, 150)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.rdoChoice2)
        Me.Controls.Add(Me.rdoChoice1)
        Me.Controls.Add(Me.ISDLabel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.TitleEx1.SetLanguage(Me, True)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmIncomeStartDate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmIncomeStartDate"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As MiteTix.Controls.Button
End Class
