Partial Public Class frmAdHocPayout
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents DataGrid1 As System.Windows.Forms.DataGrid
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents TitleEx1 As MiteTix.Controls.TitleEx
    Friend WithEvents btnClear As MiteTix.Controls.Button
    Friend WithEvents btnRepeatDown As MiteTix.Controls.Button
    Friend WithEvents btnCancel As MiteTix.Controls.Button
    Friend WithEvents btnOK As MiteTix.Controls.Button
    Friend WithEvents cmbMonth As MiteTix.Controls.ComboBox
    Friend WithEvents lblMonth As MiteTix.Controls.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAdHocPayout))
        Me.DataGrid1 = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.TitleEx1 = New MiteTix.Controls.TitleEx
        Me.btnClear = New MiteTix.Controls.Button
        Me.btnRepeatDown = New MiteTix.Controls.Button
        Me.btnCancel = New MiteTix.Controls.Button
        Me.btnOK = New MiteTix.Controls.Button
        Me.cmbMonth = New MiteTix.Controls.ComboBox
        Me.lblMonth = New MiteTix.Controls.Label
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGrid1
        '
        Me.DataGrid1.AllowSorting = False
        Me.DataGrid1.CaptionVisible = False
        Me.DataGrid1.DataMember = ""
        Me.DataGrid1.GridLineColor = System.Drawing.SystemColors.ControlText
        Me.DataGrid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGrid1.Location = New System.Drawing.Point(8, 8)
        Me.DataGrid1.Name = "DataGrid1"
        Me.DataGrid1.Size = New System.Drawing.Size(208, 336)
        Me.DataGrid1.TabIndex = 10
        Me.DataGrid1.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.DataGrid = Me.DataGrid1
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle1.MappingName = "LumpSumXXX"
        Me.DataGridTableStyle1.RowHeadersVisible = False
        '
        'TitleEx1
        '
        Me.TitleEx1.BehaviorOne = False
        Me.TitleEx1.ConnectionString = Nothing
        Me.TitleEx1.Language = MiteTix.Controls.LanguageTypes.English
        '
        'btnClear
        '
        Me.btnClear.Caption = ""
        Me.btnClear.ControlType = MiteTix.Controls.ControlType.Detail
        Me.TitleEx1.SetLanguage(Me.btnClear, True)
        Me.btnClear.Language = MiteTix.Controls.LanguageTypes.English
        Me.btnClear.Location = New System.Drawing.Point(224, 144)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.PromptValues = Nothing
        Me.btnClear.Size = New System.Drawing.Size(88, 32)
        Me.btnClear.StatusBarControl = Nothing
        Me.btnClear.TabIndex = 14
        Me.btnClear.Text = "C&lear"
        '
        'btnRepeatDown
        '
        Me.btnRepeatDown.Caption = ""
        Me.btnRepeatDown.ControlType = MiteTix.Controls.ControlType.Detail
        Me.TitleEx1.SetLanguage(Me.btnRepeatDown, True)
        Me.btnRepeatDown.Language = MiteTix.Controls.LanguageTypes.English
        Me.btnRepeatDown.Location = New System.Drawing.Point(224, 315)
        Me.btnRepeatDown.Name = "btnRepeatDown"
        Me.btnRepeatDown.PromptValues = Nothing
        Me.btnRepeatDown.Size = New System.Drawing.Size(88, 32)
        Me.btnRepeatDown.StatusBarControl = Nothing
        Me.btnRepeatDown.TabIndex = 13
        Me.btnRepeatDown.Text = "&Repeat Down"
        '
        'btnCancel
        '
        Me.btnCancel.Caption = ""
        Me.btnCancel.ControlType = MiteTix.Controls.ControlType.Detail
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.TitleEx1.SetLanguage(Me.btnCancel, True)
        Me.btnCancel.Language = MiteTix.Controls.LanguageTypes.English
        Me.btnCancel.Location = New System.Drawing.Point(224, 96)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.PromptValues = Nothing
        Me.btnCancel.Size = New System.Drawing.Size(88, 32)
        Me.btnCancel.StatusBarControl = Nothing
        Me.btnCancel.TabIndex = 12
        Me.btnCancel.Text = "&Cancel"
        '
        'btnOK
        '
        Me.btnOK.Caption = ""
        Me.btnOK.ControlType = MiteTix.Controls.ControlType.Detail
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.TitleEx1.SetLanguage(Me.btnOK, True)
        Me.btnOK.Language = MiteTix.Controls.LanguageTypes.English
        Me.btnOK.Location = New System.Drawing.Point(224, 56)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.PromptValues = Nothing
        Me.btnOK.Size = New System.Drawing.Size(88, 32)
        Me.btnOK.StatusBarControl = Nothing
        Me.btnOK.TabIndex = 11
        Me.btnOK.Text = "&OK"
        '
        'cmbMonth
        '
        Me.cmbMonth.Caption = ""
        Me.cmbMonth.ContainerName = Nothing
        Me.cmbMonth.ControlType = MiteTix.Controls.ControlType.Detail
        Me.cmbMonth.Description = Nothing
        Me.cmbMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TitleEx1.SetLanguage(Me.cmbMonth, True)
        Me.cmbMonth.Language = MiteTix.Controls.LanguageTypes.English
        Me.cmbMonth.Location = New System.Drawing.Point(224, 24)
        Me.cmbMonth.Name = "cmbMonth"
        Me.cmbMonth.PromptValues = Nothing
        Me.cmbMonth.RetainValue = False
        Me.cmbMonth.SelectedChoiceID = ""
        Me.cmbMonth.Size = New System.Drawing.Size(88, 21)
        Me.cmbMonth.StatusBarControl = Nothing
        Me.cmbMonth.TabIndex = 15
        '
        'lblMonth
        '
        Me.lblMonth.Caption = ""
        Me.lblMonth.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblMonth, True)
        Me.lblMonth.Location = New System.Drawing.Point(224, 8)
        Me.lblMonth.Name = "lblMonth"
        Me.lblMonth.Size = New System.Drawing.Size(80, 16)
        Me.lblMonth.TabIndex = 16
        Me.lblMonth.Text = "Label1"
        '
        'frmAdHocPayout
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(322, 358)
        Me.Controls.Add(Me.lblMonth)
        Me.Controls.Add(Me.cmbMonth)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnRepeatDown)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.DataGrid1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.TitleEx1.SetLanguage(Me, True)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAdHocPayout"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Lump Sum Payout"
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
