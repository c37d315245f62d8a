<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmStartup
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
    Friend WithEvents LogoList As System.Windows.Forms.ImageList
    Friend WithEvents Logo As System.Windows.Forms.PictureBox
    Friend WithEvents line1 As MiteTix.Controls.Label
    Friend WithEvents line2 As MiteTix.Controls.Label
    Friend WithEvents line3 As MiteTix.Controls.Label
    Friend WithEvents line4 As MiteTix.Controls.Label
    Friend WithEvents line6 As MiteTix.Controls.Label
    Friend WithEvents line7 As MiteTix.Controls.Label
    Friend WithEvents incLogo As System.Windows.Forms.PictureBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStartup))
        Me.LogoList = New System.Windows.Forms.ImageList(Me.components)
        Me.Logo = New System.Windows.Forms.PictureBox
        Me.line1 = New MiteTix.Controls.Label
        Me.line2 = New MiteTix.Controls.Label
        Me.line3 = New MiteTix.Controls.Label
        Me.line4 = New MiteTix.Controls.Label
        Me.line7 = New MiteTix.Controls.Label
        Me.incLogo = New System.Windows.Forms.PictureBox
        Me.line6 = New MiteTix.Controls.Label
        Me.TitleEx1 = New MiteTix.Controls.TitleEx
        Me.line5 = New MiteTix.Controls.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        CType(Me.Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.incLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LogoList
        '
        Me.LogoList.ImageStream = CType(resources.GetObject("LogoList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.LogoList.Images.AddStrip(New System.Drawing.Bitmap(16 * 2, 16)) 'blank images in place of the icons not in the repo
        Me.LogoList.TransparentColor = System.Drawing.Color.Transparent
        Me.LogoList.Images.SetKeyName(0, "")
        Me.LogoList.Images.SetKeyName(1, "")
        '
        'Logo
        '
        Me.Logo.Location = New System.Drawing.Point(14, 16)
        Me.Logo.Name = "Logo"
        Me.Logo.Size = New System.Drawing.Size(200, 45)
        Me.Logo.TabIndex = 0
        Me.Logo.TabStop = False
        '
        'line1
        '
        Me.line1.AutoSize = True
        Me.line1.Caption = ""
        Me.line1.Language = 0
        Me.TitleEx1.SetLanguage(Me.line1, True)
        Me.line1.Location = New System.Drawing.Point(14, 72)
        Me.line1.Name = "line1"
        Me.line1.Size = New System.Drawing.Size(39, 13)
        Me.line1.TabIndex = 1
        Me.line1.Text = "Label1"
        '
        'line2
        '
        Me.line2.AutoSize = True
        Me.line2.Caption = ""
        Me.line2.Language = 0
        Me.TitleEx1.SetLanguage(Me.line2, True)
        Me.line2.Location = New System.Drawing.Point(14, 96)
        Me.line2.Name = "line2"
        Me.line2.Size = New System.Drawing.Size(39, 13)
        Me.line2.TabIndex = 2
        Me.line2.Text = "Label2"
        '
        'line3
        '
        Me.line3.AutoSize = True
        Me.line3.Caption = ""
        Me.line3.Language = 0
        Me.TitleEx1.SetLanguage(Me.line3, True)
        Me.line3.Location = New System.Drawing.Point(14, 120)
        Me.line3.Name = "line3"
        Me.line3.Size = New System.Drawing.Size(39, 13)
        Me.line3.TabIndex = 3
        Me.line3.Text = "Label3"
        '
        'line4
        '
        Me.line4.AutoSize = True
        Me.line4.Caption = ""
        Me.line4.Language = 0
        Me.TitleEx1.SetLanguage(Me.line4, True)
        Me.line4.Location = New System.Drawing.Point(14, 144)
        Me.line4.Name = "line4"
        Me.line4.Size = New System.Drawing.Size(39, 13)
        Me.line4.TabIndex = 4
        Me.line4.Text = "Label4"
        '
        'line7
        '
        Me.line7.AutoSize = True
        Me.line7.Caption = ""
        Me.line7.Language = 0
        Me.TitleEx1.SetLanguage(Me.line7, True)
        Me.line7.Location = New System.Drawing.Point(14, 72)
        Me.line7.Name = "line7"
        Me.line7.Size = New System.Drawing.Size(39, 13)
        Me.line7.TabIndex = 4
        Me.line7.Text = "Label7"
        '
        'incLogo
        '
        Me.incLogo.Image = CType(resources.GetObject("incLogo.Image"), System.Drawing.Image)
        Me.incLogo.Location = New System.Drawing.Point(14, 192)
        Me.incLogo.Name = "incLogo"
        Me.incLogo.Size = New System.Drawing.Size(164, 23)
        Me.incLogo.TabIndex = 5
        Me.incLogo.TabStop = False
        '
        'line6
        '
        Me.line6.AutoSize = True
        Me.line6.Caption = ""
        Me.line6.Language = 0
        Me.TitleEx1.SetLanguage(Me.line6, True)
        Me.line6.Location = New System.Drawing.Point(14, 224)
        Me.line6.Name = "line6"
        Me.line6.Size = New System.Drawing.Size(39, 13)
        Me.line6.TabIndex = 6
        Me.line6.Text = "Label6"
        '
        'TitleEx1
        '
        Me.TitleEx1.BehaviorOne = False
        Me.TitleEx1.ConnectionString = Nothing
        Me.TitleEx1.Language = 0
        '
        'line5
        '
        Me.line5.AutoSize = True
        Me.line5.Caption = ""
        Me.line5.Language = 0
        Me.TitleEx1.SetLanguage(Me.line5, True)
        Me.line5.Location = New System.Drawing.Point(14, 168)
        Me.line5.Name = "line5"
        Me.line5.Size = New System.Drawing.Size(39, 13)
        Me.line5.TabIndex = 9
        Me.line5.Text = "Label5"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Logo)
        Me.Panel1.Controls.Add(Me.line5)
        Me.Panel1.Controls.Add(Me.line1)
        Me.Panel1.Controls.Add(Me.line6)
        Me.Panel1.Controls.Add(Me.line2)
        Me.Panel1.Controls.Add(Me.incLogo)
        Me.Panel1.Controls.Add(Me.line3)
        Me.Panel1.Controls.Add(Me.line4)
        Me.Panel1.Controls.Add(Me.line7)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(454, 294)
        Me.Panel1.TabIndex = 10
        '
        'frmStartup
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(454, 294)
        Me.Controls.Add(Me.Panel1)
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.TitleEx1.SetLanguage(Me, True)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStartup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmAbout"
        CType(Me.Logo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.incLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents line5 As MiteTix.Controls.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TitleEx1 As MiteTix.Controls.TitleEx
End Class
