<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOK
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

    Friend WithEvents Label1 As MiteTix.Controls.Label
    Friend WithEvents TitleEx1 As MiteTix.Controls.TitleEx
    Friend WithEvents btnOK As MiteTix.Controls.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOK))
        Me.Label1 = New MiteTix.Controls.Label
        Me.btnOK = New MiteTix.Controls.Button
        Me.TitleEx1 = New MiteTix.Controls.TitleEx
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Caption = ""
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleEx1.SetLanguage(Me.Label1, True)
        Me.Label1.Language = MiteTix.Controls.LanguageTypes.English
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(320, 48)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Label1"
        '
        'btnOK
        '
        Me.btnOK.Caption = ""
        Me.btnOK.ControlType = MiteTix.Controls.ControlType.Button
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.TitleEx1.SetLanguage(Me.btnOK, True)
        Me.btnOK.Language = MiteTix.Controls.LanguageTypes.English
        Me.btnOK.Location = New System.Drawing.Point(124, 72)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.PromptValues = Nothing
        Me.btnOK.Size = New System.Drawing.Size(96, 32)
        Me.btnOK.StatusBarControl = Nothing
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "btnOK"
        '
        'TitleEx1
        '
        Me.TitleEx1.BehaviorOne = False
        Me.TitleEx1.ConnectionString = Nothing
        Me.TitleEx1.Language = MiteTix.Controls.LanguageTypes.English
        '
        'frmOK
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(344, 110)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.TitleEx1.SetLanguage(Me, True)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOK"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmOK"
        Me.ResumeLayout(False)

    End Sub

End Class
