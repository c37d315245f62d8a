<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSaveQuoteDB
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
    Friend WithEvents TitleEx1 As MiteTix.Controls.TitleEx
    Friend WithEvents TextBoxString1 As MiteTix.Controls.TextBoxString
    Friend WithEvents btnOK As MiteTix.Controls.Button
    Friend WithEvents lblQuoteName As MiteTix.Controls.Label
    Friend WithEvents btnCancel As MiteTix.Controls.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSaveQuoteDB))
        Me.TitleEx1 = New MiteTix.Controls.TitleEx
        Me.TextBoxString1 = New MiteTix.Controls.TextBoxString
        Me.lblQuoteName = New MiteTix.Controls.Label
        Me.btnOK = New MiteTix.Controls.Button
        Me.btnCancel = New MiteTix.Controls.Button
        Me.SuspendLayout()
        '
        'TitleEx1
        '
        Me.TitleEx1.BehaviorOne = False
        Me.TitleEx1.ConnectionString = Nothing
        Me.TitleEx1.Language = 0
        '
        'TextBoxString1
        '
        Me.TextBoxString1.AcceptsReturn = True
        Me.TextBoxString1.Caption = ""
        Me.TextBoxString1.ContainerName = Nothing
        Me.TextBoxString1.ControlType = 0
        Me.TextBoxString1.Description = Nothing
        Me.TextBoxString1.Language = 0
        Me.TitleEx1.SetLanguage(Me.TextBoxString1, True)
        Me.TextBoxString1.Location = New System.Drawing.Point(88, 16)
        Me.TextBoxString1.MaxLength = 50
        Me.TextBoxString1.Name = "TextBoxString1"
        Me.TextBoxString1.PromptValues = Nothing
        Me.TextBoxString1.RetainValue = False
        Me.TextBoxString1.Size = New System.Drawing.Size(184, 20)
        Me.TextBoxString1.StatusBarControl = Nothing
        Me.TextBoxString1.TabIndex = 0
        Me.TextBoxString1.TextBoxType = 4
        Me.TextBoxString1.Value = ""
        Me.TextBoxString1.ValueSlient = ""
        '
        'lblQuoteName
        '
        Me.lblQuoteName.Caption = ""
        Me.lblQuoteName.Language = 0
        Me.TitleEx1.SetLanguage(Me.lblQuoteName, True)
        Me.lblQuoteName.Location = New System.Drawing.Point(8, 16)
        Me.lblQuoteName.Name = "lblQuoteName"
        Me.lblQuoteName.Size = New System.Drawing.Size(72, 24)
        Me.lblQuoteName.TabIndex = 1
        Me.lblQuoteName.Text = "QuoteName"
        '
        'btnOK
        '
        Me.btnOK.Caption = ""
        Me.btnOK.ControlType = 0
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.TitleEx1.SetLanguage(Me.btnOK, True)
        Me.btnOK.Language = 0
        Me.btnOK.Location = New System.Drawing.Point(64, 48)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.PromptValues = Nothing
        Me.btnOK.Size = New System.Drawing.Size(72, 32)
        Me.btnOK.StatusBarControl = Nothing
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "btnOK"
        '
        'btnCancel
        '
        Me.btnCancel.Caption = ""
        Me.btnCancel.ControlType = 0
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.TitleEx1.SetLanguage(Me.btnCancel, True)
        Me.btnCancel.Language = 0
        Me.btnCancel.Location = New System.Drawing.Point(152, 48)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.PromptValues = Nothing
        Me.btnCancel.Size = New System.Drawing.Size(72, 32)
        Me.btnCancel.StatusBarControl = Nothing
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "btnCancel"
        '
        'frmSaveQuoteDB
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(282, 88)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblQuoteName)
        Me.Controls.Add(Me.TextBoxString1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.TitleEx1.SetLanguage(Me, True)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSaveQuoteDB"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmSaveQuoteDB"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
