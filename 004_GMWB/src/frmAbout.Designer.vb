<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmAbout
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

    Friend WithEvents LogoList As System.Windows.Forms.ImageList
    Friend WithEvents Logo As System.Windows.Forms.PictureBox
    Friend WithEvents line1 As MiteTix.Controls.Label
    Friend WithEvents line2 As MiteTix.Controls.Label
    Friend WithEvents line3 As MiteTix.Controls.Label
    Friend WithEvents line4 As MiteTix.Controls.Label
    Friend WithEvents line6 As MiteTix.Controls.Label
    Friend WithEvents line7 As MiteTix.Controls.Label
    Friend WithEvents incLogo As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents line5 As MiteTix.Controls.Label
    Friend WithEvents TitleEx1 As MiteTix.Controls.TitleEx

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbout))
        Me.LogoList = New System.Windows.Forms.ImageList(Me.components)
        Me.Logo = New System.Windows.Forms.PictureBox
        Me.line1 = New MiteTix.Controls.Label
        Me.line2 = New MiteTix.Controls.Label
        Me.line3 = New MiteTix.Controls.Label
        Me.line4 = New MiteTix.Controls.Label
        Me.line7 = New MiteTix.Controls.Label
        Me.incLogo = New System.Windows.Forms.PictureBox
        Me.line6 = New MiteTix.Controls.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.TitleEx1 = New MiteTix.Controls.TitleEx
        Me.line5 = New MiteTix.Controls.Label
        CType(Me.Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.incLogo, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.Logo.Location = New System.Drawing.Point(16, 16)
        Me.Logo.Name = "Logo"
        Me.Logo.Size = New System.Drawing.Size(200, 45)
        Me.Logo.TabIndex = 0
        Me.Logo.TabStop = False
        '
        'line1
        '
        Me.line1.AutoSize = True
        Me.line1.Caption = ""
        Me.line1.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.line1, True)
        Me.line1.Location = New System.Drawing.Point(16, 72)
        Me.line1.Name = "line1"
        Me.line1.Size = New System.Drawing.Size(39, 13)
        Me.line1.TabIndex = 1
        Me.line1.Text = "Label1"
        '
        'line2
        '
        Me.line2.AutoSize = True
        Me.line2.Caption = ""
        Me.line2.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.line2, True)
        Me.line2.Location = New System.Drawing.Point(16, 96)
        Me.line2.Name = "line2"
        Me.line2.Size = New System.Drawing.Size(39, 13)
        Me.line2.TabIndex = 2
        Me.line2.Text = "Label2"
        '
        'line3
        '
        Me.line3.AutoSize = True
        Me.line3.Caption = ""
        Me.line3.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.line3, True)
        Me.line3.Location = New System.Drawing.Point(16, 120)
        Me.line3.Name = "line3"
        Me.line3.Size = New System.Drawing.Size(39, 13)
        Me.line3.TabIndex = 3
        Me.line3.Text = "Label3"
        '
        'line4
        '
        Me.line4.AutoSize = True
        Me.line4.Caption = ""
        Me.line4.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.line4, True)
        Me.line4.Location = New System.Drawing.Point(16, 144)
        Me.line4.Name = "line4"
        Me.line4.Size = New System.Drawing.Size(39, 13)
        Me.line4.TabIndex = 4
        Me.line4.Text = "Label4"
        '
        'line7
        '
        Me.line7.AutoSize = True
        Me.line7.Caption = ""
        Me.line7.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.line7, True)
        Me.line7.Location = New System.Drawing.Point(16, 72)
        Me.line7.Name = "line7"
        Me.line7.Size = New System.Drawing.Size(39, 13)
        Me.line7.TabIndex = 4
        Me.line7.Text = "Label7"
        '
        'incLogo
        '
        Me.incLogo.Image = CType(resources.GetObject("incLogo.Image"), System.Drawing.Image)
        Me.incLogo.Location = New System.Drawing.Point(16, 192)
        Me.incLogo.Name = "incLogo"
        Me.incLogo.Size = New System.Drawing.Size(164, 23)
        Me.incLogo.TabIndex = 5
        Me.incLogo.TabStop = False
        '
        'line6
        '
        Me.line6.AutoSize = True
        Me.line6.Caption = ""
        Me.line6.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.line6, True)
        Me.line6.Location = New System.Drawing.Point(16, 224)
        Me.line6.Name = "line6"
        Me.line6.Size = New System.Drawing.Size(39, 13)
        Me.line6.TabIndex = 6
        Me.line6.Text = "Label6"
        '
        'GroupBox1
        '
        Me.TitleEx1.SetLanguage(Me.GroupBox1, True)
        Me.GroupBox1.Location = New System.Drawing.Point(24, 256)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(400, 8)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(168, 272)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(104, 40)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'TitleEx1
        '
        Me.TitleEx1.BehaviorOne = False
        Me.TitleEx1.ConnectionString = Nothing
        Me.TitleEx1.Language = MiteTix.Controls.LanguageTypes.English
        '
        'line5
        '
        Me.line5.AutoSize = True
        Me.line5.Caption = ""
        Me.line5.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.line5, True)
        Me.line5.Location = New System.Drawing.Point(16, 168)
        Me.line5.Name = "line5"
        Me.line5.Size = New System.Drawing.Size(39, 13)
        Me.line5.TabIndex = 9
        Me.line5.Text = "Label5"
        '
        'frmAbout
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(450, 320)
        Me.Controls.Add(Me.line5)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.line6)
        Me.Controls.Add(Me.incLogo)
        Me.Controls.Add(Me.line4)
        Me.Controls.Add(Me.line3)
        Me.Controls.Add(Me.line2)
        Me.Controls.Add(Me.line1)
        Me.Controls.Add(Me.line7)
        Me.Controls.Add(Me.Logo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.TitleEx1.SetLanguage(Me, True)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmAbout"
        CType(Me.Logo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.incLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
