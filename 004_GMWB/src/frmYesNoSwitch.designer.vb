Partial Class frmYesNoSwitch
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
    Friend WithEvents Label1 As MiteTix.Controls.Label
    Friend WithEvents btnYes As MiteTix.Controls.Button
    Friend WithEvents btnNo As MiteTix.Controls.Button
    Friend WithEvents btnCancel As MiteTix.Controls.Button
    Friend WithEvents TitleEx1 As MiteTix.Controls.TitleEx

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmYesNoSwitch))
      Me.Label1 = New MiteTix.Controls.Label
      Me.btnYes = New MiteTix.Controls.Button
      Me.btnNo = New MiteTix.Controls.Button
      Me.btnCancel = New MiteTix.Controls.Button
      Me.TitleEx1 = New MiteTix.Controls.TitleEx
      Me.SuspendLayout()
      '
      'Label1
      '
      Me.Label1.Caption = ""
      Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Label1.Language = MiteTix.Controls.LanguageTypes.English
      Me.TitleEx1.SetLanguage(Me.Label1, True)
      Me.Label1.Location = New System.Drawing.Point(8, 8)
      Me.Label1.Name = "Label1"
      Me.Label1.Size = New System.Drawing.Size(320, 48)
      Me.Label1.TabIndex = 0
      Me.Label1.Text = "Label1"
      '
      'btnYes
      '
      Me.btnYes.Caption = ""
      Me.btnYes.ControlType = MiteTix.Controls.ControlType.Button
      Me.btnYes.DialogResult = System.Windows.Forms.DialogResult.Yes
      Me.TitleEx1.SetLanguage(Me.btnYes, True)
      Me.btnYes.Language = MiteTix.Controls.LanguageTypes.English
      Me.btnYes.Location = New System.Drawing.Point(16, 64)
      Me.btnYes.Name = "btnYes"
      Me.btnYes.PromptValues = Nothing
      Me.btnYes.Size = New System.Drawing.Size(96, 32)
      Me.btnYes.StatusBarControl = Nothing
      Me.btnYes.TabIndex = 1
      Me.btnYes.Text = "btnYes"
      '
      'btnNo
      '
      Me.btnNo.Caption = ""
      Me.btnNo.ControlType = MiteTix.Controls.ControlType.Button
      Me.btnNo.DialogResult = System.Windows.Forms.DialogResult.No
      Me.TitleEx1.SetLanguage(Me.btnNo, True)
      Me.btnNo.Language = MiteTix.Controls.LanguageTypes.English
      Me.btnNo.Location = New System.Drawing.Point(120, 64)
      Me.btnNo.Name = "btnNo"
      Me.btnNo.PromptValues = Nothing
      Me.btnNo.Size = New System.Drawing.Size(96, 32)
      Me.btnNo.StatusBarControl = Nothing
      Me.btnNo.TabIndex = 2
      Me.btnNo.Text = "Button1"
      '
      'btnCancel
      '
      Me.btnCancel.Caption = ""
      Me.btnCancel.ControlType = MiteTix.Controls.ControlType.Button
      Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
      Me.TitleEx1.SetLanguage(Me.btnCancel, True)
      Me.btnCancel.Language = MiteTix.Controls.LanguageTypes.English
      Me.btnCancel.Location = New System.Drawing.Point(224, 64)
      Me.btnCancel.Name = "btnCancel"
      Me.btnCancel.PromptValues = Nothing
      Me.btnCancel.Size = New System.Drawing.Size(96, 32)
      Me.btnCancel.StatusBarControl = Nothing
      Me.btnCancel.TabIndex = 3
      Me.btnCancel.Text = "Button2"
      '
      'TitleEx1
      '
      Me.TitleEx1.BehaviorOne = False
      Me.TitleEx1.ConnectionString = Nothing
      Me.TitleEx1.Language = MiteTix.Controls.LanguageTypes.English
      '
      'frmYesNoSwitch
      '
      Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
      Me.ClientSize = New System.Drawing.Size(338, 104)
      Me.Controls.Add(Me.btnCancel)
      Me.Controls.Add(Me.btnNo)
      Me.Controls.Add(Me.btnYes)
      Me.Controls.Add(Me.Label1)
      Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
      Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
      Me.TitleEx1.SetLanguage(Me, True)
      Me.MaximizeBox = False
      Me.MinimizeBox = False
      Me.Name = "frmYesNoSwitch"
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
      Me.Text = "frmYesNo"
      Me.ResumeLayout(False)

    End Sub

End Class
