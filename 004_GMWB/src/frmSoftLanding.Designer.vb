Partial Class frmSoftLanding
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
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TitleEx1 As MiteTix.Controls.TitleEx
    Friend WithEvents lblInstruction As MiteTix.Controls.Label
    Friend WithEvents btnExit As MiteTix.Controls.Button
    Friend WithEvents btnGoToError As MiteTix.Controls.Button
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSoftLanding))
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.TitleEx1 = New MiteTix.Controls.TitleEx
        Me.lblInstruction = New MiteTix.Controls.Label
        Me.btnGoToError = New MiteTix.Controls.Button
        Me.btnExit = New MiteTix.Controls.Button
        Me.SuspendLayout()
        '
        'ListView1
        '
        Me.ListView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListView1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader4, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader5})
        Me.ListView1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListView1.ForeColor = System.Drawing.Color.Red
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(8, 72)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(848, 312)
        Me.ListView1.TabIndex = 1
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Input Field"
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Input Field"
        Me.ColumnHeader4.Width = 162
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Entered Value"
        Me.ColumnHeader2.Width = 124
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Description"
        Me.ColumnHeader3.Width = 557
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Width = 0
        '
        'TitleEx1
        '
        Me.TitleEx1.BehaviorOne = False
        Me.TitleEx1.ConnectionString = Nothing
        Me.TitleEx1.Language = MiteTix.Controls.LanguageTypes.English
        '
        'lblInstruction
        '
        Me.lblInstruction.Caption = ""
        Me.lblInstruction.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblInstruction, True)
        Me.lblInstruction.Location = New System.Drawing.Point(8, 8)
        Me.lblInstruction.Name = "lblInstruction"
        Me.lblInstruction.Size = New System.Drawing.Size(688, 56)
        Me.lblInstruction.TabIndex = 2
        '
        'btnGoToError
        '
        Me.btnGoToError.Caption = ""
        Me.btnGoToError.ControlType = MiteTix.Controls.ControlType.None
        Me.btnGoToError.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.TitleEx1.SetLanguage(Me.btnGoToError, True)
        Me.btnGoToError.Language = MiteTix.Controls.LanguageTypes.English
        Me.btnGoToError.Location = New System.Drawing.Point(88, 392)
        Me.btnGoToError.Name = "btnGoToError"
        Me.btnGoToError.PromptValues = Nothing
        Me.btnGoToError.Size = New System.Drawing.Size(96, 40)
        Me.btnGoToError.StatusBarControl = Nothing
        Me.btnGoToError.TabIndex = 3
        Me.btnGoToError.Text = "Button1"
        '
        'btnExit
        '
        Me.btnExit.Caption = ""
        Me.btnExit.ControlType = MiteTix.Controls.ControlType.None
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.TitleEx1.SetLanguage(Me.btnExit, True)
        Me.btnExit.Language = MiteTix.Controls.LanguageTypes.English
        Me.btnExit.Location = New System.Drawing.Point(208, 392)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.PromptValues = Nothing
        Me.btnExit.Size = New System.Drawing.Size(96, 40)
        Me.btnExit.StatusBarControl = Nothing
        Me.btnExit.TabIndex = 4
        Me.btnExit.Text = "Button1"
        '
        'frmSoftLanding
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(864, 446)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnGoToError)
        Me.Controls.Add(Me.lblInstruction)
        Me.Controls.Add(Me.ListView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.TitleEx1.SetLanguage(Me, True)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSoftLanding"
        Me.ShowInTaskbar = False
        Me.Text = "Input Error"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

End Class
