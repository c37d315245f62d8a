Partial Class frmAgentPref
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

    Friend WithEvents lblCheckToEnable As MiteTix.Controls.Label
    Friend WithEvents btnCancel As MiteTix.Controls.Button
    Friend WithEvents btnOK As MiteTix.Controls.Button
    Friend WithEvents grpPref As MiteTix.Controls.GroupBox
    Friend WithEvents chkLoadSystemDefault As MiteTix.Controls.CheckBox
    Friend WithEvents chkGoToPDF As MiteTix.Controls.CheckBox
    Friend WithEvents TitleEx1 As MiteTix.Controls.TitleEx
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAgentPref))
        Me.TitleEx1 = New MiteTix.Controls.TitleEx
        Me.lblCheckToEnable = New MiteTix.Controls.Label
        Me.btnCancel = New MiteTix.Controls.Button
        Me.btnOK = New MiteTix.Controls.Button
        Me.grpPref = New MiteTix.Controls.GroupBox
        Me.chkLoadSystemDefault = New MiteTix.Controls.CheckBox
        Me.chkGoToPDF = New MiteTix.Controls.CheckBox
        Me.grpPref.SuspendLayout()
        Me.SuspendLayout()
        '
        'TitleEx1
        '
        Me.TitleEx1.BehaviorOne = False
        Me.TitleEx1.ConnectionString = Nothing
        Me.TitleEx1.Language = CType(0, MiteTix.Controls.LanguageTypes)
        '
        'lblCheckToEnable
        '
        Me.lblCheckToEnable.AutoSize = True
        Me.lblCheckToEnable.Caption = ""
        Me.lblCheckToEnable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCheckToEnable.Language = CType(0, MiteTix.Controls.LanguageTypes)
        Me.TitleEx1.SetLanguage(Me.lblCheckToEnable, True)
        Me.lblCheckToEnable.Location = New System.Drawing.Point(8, 10)
        Me.lblCheckToEnable.Name = "lblCheckToEnable"
        Me.lblCheckToEnable.Size = New System.Drawing.Size(101, 13)
        Me.lblCheckToEnable.TabIndex = 7
        Me.lblCheckToEnable.Text = "Check to Enable"
        '
        'btnCancel
        '
        Me.btnCancel.Caption = ""
        Me.btnCancel.ControlType = CType(0, MiteTix.Controls.ControlType)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.TitleEx1.SetLanguage(Me.btnCancel, True)
        Me.btnCancel.Language = CType(0, MiteTix.Controls.LanguageTypes)
        Me.btnCancel.Location = New System.Drawing.Point(161, 222)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.PromptValues = Nothing
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.StatusBarControl = Nothing
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Caption = ""
        Me.btnOK.ControlType = CType(0, MiteTix.Controls.ControlType)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.TitleEx1.SetLanguage(Me.btnOK, True)
        Me.btnOK.Language = CType(0, MiteTix.Controls.LanguageTypes)
        Me.btnOK.Location = New System.Drawing.Point(66, 222)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.PromptValues = Nothing
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.StatusBarControl = Nothing
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'grpPref
        '
        Me.grpPref.Caption = ""
        Me.grpPref.Controls.Add(Me.chkGoToPDF)
        Me.grpPref.Controls.Add(Me.chkLoadSystemDefault)
        Me.grpPref.ControlType = CType(0, MiteTix.Controls.ControlType)
        Me.TitleEx1.SetLanguage(Me.grpPref, True)
        Me.grpPref.Language = CType(0, MiteTix.Controls.LanguageTypes)
        Me.grpPref.Location = New System.Drawing.Point(11, 35)
        Me.grpPref.Name = "grpPref"
        Me.grpPref.Size = New System.Drawing.Size(307, 181)
        Me.grpPref.TabIndex = 4
        Me.grpPref.TabStop = False
        Me.grpPref.Text = "Preferences"
        '
        'chkLoadSystemDefault
        '
        Me.chkLoadSystemDefault.AutoSize = True
        Me.chkLoadSystemDefault.Caption = ""
        Me.chkLoadSystemDefault.Checked = True
        Me.chkLoadSystemDefault.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLoadSystemDefault.ControlType = CType(0, MiteTix.Controls.ControlType)
        Me.TitleEx1.SetLanguage(Me.chkLoadSystemDefault, True)
        Me.chkLoadSystemDefault.Location = New System.Drawing.Point(7, 21)
        Me.chkLoadSystemDefault.Name = "chkLoadSystemDefault"
        Me.chkLoadSystemDefault.PromptValues = Nothing
        Me.chkLoadSystemDefault.RetainValue = False
        Me.chkLoadSystemDefault.Size = New System.Drawing.Size(95, 17)
        Me.chkLoadSystemDefault.StatusBarControl = Nothing
        Me.chkLoadSystemDefault.TabIndex = 1
        Me.chkLoadSystemDefault.Text = "System default"
        Me.chkLoadSystemDefault.UseVisualStyleBackColor = True
        Me.chkLoadSystemDefault.Value = True
        '
        'chkGoToPDF
        '
        Me.chkGoToPDF.AutoSize = True
        Me.chkGoToPDF.Caption = ""
        Me.chkGoToPDF.ControlType = CType(0, MiteTix.Controls.ControlType)
        Me.TitleEx1.SetLanguage(Me.chkGoToPDF, True)
        Me.chkGoToPDF.Location = New System.Drawing.Point(6, 44)
        Me.chkGoToPDF.Name = "chkGoToPDF"
        Me.chkGoToPDF.PromptValues = Nothing
        Me.chkGoToPDF.RetainValue = False
        Me.chkGoToPDF.Size = New System.Drawing.Size(114, 17)
        Me.chkGoToPDF.StatusBarControl = Nothing
        Me.chkGoToPDF.TabIndex = 2
        Me.chkGoToPDF.Text = "Go to PDF Directly"
        Me.chkGoToPDF.UseVisualStyleBackColor = True
        Me.chkGoToPDF.Value = False
        '
        'frmAgentPref
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(330, 257)
        Me.Controls.Add(Me.lblCheckToEnable)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grpPref)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.TitleEx1.SetLanguage(Me, True)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAgentPref"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmAgentPref"
        Me.grpPref.ResumeLayout(False)
        Me.grpPref.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
