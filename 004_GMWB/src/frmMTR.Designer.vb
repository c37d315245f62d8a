<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMTR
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
    Friend WithEvents lvMTR As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnOK As MiteTix.Controls.Button
    Friend WithEvents btnCancel As MiteTix.Controls.Button
    Friend WithEvents TitleEx1 As MiteTix.Controls.TitleEx

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMTR))
        Me.lvMTR = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.btnOK = New MiteTix.Controls.Button
        Me.btnCancel = New MiteTix.Controls.Button
        Me.TitleEx1 = New MiteTix.Controls.TitleEx
        Me.SuspendLayout()
        '
        'lvMTR
        '
        Me.lvMTR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvMTR.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.lvMTR.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvMTR.FullRowSelect = True
        Me.lvMTR.GridLines = True
        Me.lvMTR.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvMTR.Location = New System.Drawing.Point(8, 8)
        Me.lvMTR.MultiSelect = False
        Me.lvMTR.Name = "lvMTR"
        Me.lvMTR.Size = New System.Drawing.Size(216, 248)
        Me.lvMTR.TabIndex = 3
        Me.lvMTR.UseCompatibleStateImageBehavior = False
        Me.lvMTR.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Province"
        Me.ColumnHeader1.Width = 77
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "MTR"
        Me.ColumnHeader2.Width = 133
        '
        'btnOK
        '
        Me.btnOK.Caption = ""
        Me.btnOK.ControlType = MiteTix.Controls.ControlType.Button
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.TitleEx1.SetLanguage(Me.btnOK, True)
        Me.btnOK.Language = MiteTix.Controls.LanguageTypes.English
        Me.btnOK.Location = New System.Drawing.Point(24, 264)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.PromptValues = Nothing
        Me.btnOK.Size = New System.Drawing.Size(80, 32)
        Me.btnOK.StatusBarControl = Nothing
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "Button1"
        '
        'btnCancel
        '
        Me.btnCancel.Caption = ""
        Me.btnCancel.ControlType = MiteTix.Controls.ControlType.Button
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.TitleEx1.SetLanguage(Me.btnCancel, True)
        Me.btnCancel.Language = MiteTix.Controls.LanguageTypes.English
        Me.btnCancel.Location = New System.Drawing.Point(128, 264)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.PromptValues = Nothing
        Me.btnCancel.Size = New System.Drawing.Size(80, 32)
        Me.btnCancel.StatusBarControl = Nothing
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Button2"
        '
        'TitleEx1
        '
        Me.TitleEx1.BehaviorOne = False
        Me.TitleEx1.ConnectionString = Nothing
        Me.TitleEx1.Language = MiteTix.Controls.LanguageTypes.English
        '
        'frmMTR
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(234, 304)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lvMTR)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.TitleEx1.SetLanguage(Me, True)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMTR"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmMTR"
        Me.ResumeLayout(False)

    End Sub
End Class
