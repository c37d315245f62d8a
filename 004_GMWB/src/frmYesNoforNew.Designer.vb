<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmYesNoforNew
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

    Friend WithEvents btnNo As MiteTix.Controls.Button
    Friend WithEvents btnYes As MiteTix.Controls.Button
    Friend WithEvents Label1 As MiteTix.Controls.Label
    Friend WithEvents TitleEx1 As MiteTix.Controls.TitleEx

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmYesNoforNew))
        Me.btnNo = New MiteTix.Controls.Button
        Me.btnYes = New MiteTix.Controls.Button
        Me.Label1 = New MiteTix.Controls.Label
        Me.TitleEx1 = New MiteTix.Controls.TitleEx
        Me.SuspendLayout()
        '
        'btnNo
        '
        Me.btnNo.Caption = ""
        Me.btnNo.ControlType = MiteTix.Controls.ControlType.HtmlButton
        Me.btnNo.DialogResult = System.Windows.Forms.DialogResult.No
        Me.TitleEx1.SetLanguage(Me.btnNo, True)
        Me.btnNo.Language = MiteTix.Controls.LanguageTypes.English
        Me.btnNo.Location = New System.Drawing.Point(168, 64)
        Me.btnNo.Name = "btnNo"
        Me.btnNo.PromptValues = Nothing
        Me.btnNo.Size = New System.Drawing.Size(96, 32)
        Me.btnNo.StatusBarControl = Nothing
        Me.btnNo.TabIndex = 6
        Me.btnNo.Text = "Button1"
        '
        'btnYes
        '
        Me.btnYes.Caption = ""
        Me.btnYes.ControlType = MiteTix.Controls.ControlType.HtmlButton
        Me.btnYes.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.TitleEx1.SetLanguage(Me.btnYes, True)
        Me.btnYes.Language = MiteTix.Controls.LanguageTypes.English
        Me.btnYes.Location = New System.Drawing.Point(64, 64)
        Me.btnYes.Name = "btnYes"
        Me.btnYes.PromptValues = Nothing
        Me.btnYes.Size = New System.Drawing.Size(96, 32)
        Me.btnYes.StatusBarControl = Nothing
        Me.btnYes.TabIndex = 5
        Me.btnYes.Text = "btnYes"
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
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Label1"
        '
        'TitleEx1
        '
        Me.TitleEx1.BehaviorOne = False
        Me.TitleEx1.ConnectionString = Nothing
        Me.TitleEx1.Language = MiteTix.Controls.LanguageTypes.English
        '
        'frmYesNoforNew
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(336, 102)
        Me.Controls.Add(Me.btnNo)
        Me.Controls.Add(Me.btnYes)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.TitleEx1.SetLanguage(Me, True)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmYesNoforNew"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmYesNoforNew"
        Me.ResumeLayout(False)

    End Sub

End Class
