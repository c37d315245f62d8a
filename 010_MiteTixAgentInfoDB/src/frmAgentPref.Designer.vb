<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAgentPref
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpPreferences = New MiteTix.Controls.GroupBox
        Me.chkGoToPDF = New MiteTix.Controls.CheckBox
        Me.btnOK = New MiteTix.Controls.Button
        Me.btnCancel = New MiteTix.Controls.Button
        Me.lblCheckToEnable = New MiteTix.Controls.Label
        Me.grpPreferences.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpPreferences
        '
        Me.grpPreferences.Caption = ""
        Me.grpPreferences.Controls.Add(Me.chkGoToPDF)
        Me.grpPreferences.ControlType = MiteTix.Controls.ControlType.Standard
        Me.grpPreferences.Language = MiteTix.Controls.LanguageTypes.English
        Me.grpPreferences.Location = New System.Drawing.Point(15, 34)
        Me.grpPreferences.Name = "grpPreferences"
        Me.grpPreferences.Size = New System.Drawing.Size(237, 142)
        Me.grpPreferences.TabIndex = 0
        Me.grpPreferences.TabStop = False
        Me.grpPreferences.Text = "Report"
        '
        'chkGoToPDF
        '
        Me.chkGoToPDF.AutoSize = True
        Me.chkGoToPDF.Caption = ""
        Me.chkGoToPDF.ControlType = MiteTix.Controls.ControlType.Standard
        Me.chkGoToPDF.Location = New System.Drawing.Point(6, 19)
        Me.chkGoToPDF.Name = "chkGoToPDF"
        Me.chkGoToPDF.PromptValues = Nothing
        Me.chkGoToPDF.RetainValue = False
        Me.chkGoToPDF.Size = New System.Drawing.Size(114, 17)
        Me.chkGoToPDF.StatusBarControl = Nothing
        Me.chkGoToPDF.TabIndex = 0
        Me.chkGoToPDF.Text = "Go to PFD Directly"
        Me.chkGoToPDF.UseVisualStyleBackColor = True
        Me.chkGoToPDF.Value = False
        '
        'btnOK
        '
        Me.btnOK.Caption = ""
        Me.btnOK.ControlType = MiteTix.Controls.ControlType.Standard
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Language = MiteTix.Controls.LanguageTypes.English
        Me.btnOK.Location = New System.Drawing.Point(38, 239)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.PromptValues = Nothing
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.StatusBarControl = Nothing
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Caption = ""
        Me.btnCancel.ControlType = MiteTix.Controls.ControlType.Standard
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Language = MiteTix.Controls.LanguageTypes.English
        Me.btnCancel.Location = New System.Drawing.Point(141, 239)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.PromptValues = Nothing
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.StatusBarControl = Nothing
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblCheckToEnable
        '
        Me.lblCheckToEnable.AutoSize = True
        Me.lblCheckToEnable.Caption = ""
        Me.lblCheckToEnable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCheckToEnable.Language = MiteTix.Controls.LanguageTypes.English
        Me.lblCheckToEnable.Location = New System.Drawing.Point(12, 9)
        Me.lblCheckToEnable.Name = "lblCheckToEnable"
        Me.lblCheckToEnable.Size = New System.Drawing.Size(101, 13)
        Me.lblCheckToEnable.TabIndex = 3
        Me.lblCheckToEnable.Text = "Check to Enable"
        '
        'frmAgentPref
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(314, 282)
        Me.Controls.Add(Me.lblCheckToEnable)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grpPreferences)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmAgentPref"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Agent Preferences"
        Me.grpPreferences.ResumeLayout(False)
        Me.grpPreferences.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpPreferences As MiteTix.Controls.GroupBox
    Friend WithEvents btnOK As MiteTix.Controls.Button
    Friend WithEvents btnCancel As MiteTix.Controls.Button
    Friend WithEvents lblCheckToEnable As MiteTix.Controls.Label
    Friend WithEvents chkGoToPDF As MiteTix.Controls.CheckBox
End Class
