<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSOR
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSOR))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.lblSORName = New MiteTix.Controls.Label
        Me.lblSOR = New MiteTix.Controls.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lblSORAvgRate = New MiteTix.Controls.Label
        Me.lblSORDescription = New MiteTix.Controls.Label
        Me.lblSourceName = New MiteTix.Controls.Label
        Me.lblSource = New MiteTix.Controls.Label
        Me.lblSORYear = New MiteTix.Controls.Label
        Me.lblAvgRateDesc = New MiteTix.Controls.Label
        Me.lblDescription = New MiteTix.Controls.Label
        Me.dgvSOR = New System.Windows.Forms.DataGridView
        Me.TitleEx1 = New MiteTix.Controls.TitleEx
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.dgvSOR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Window
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.dgvSOR)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(768, 340)
        Me.Panel1.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.Panel3.Controls.Add(Me.lblSORName)
        Me.Panel3.Controls.Add(Me.lblSOR)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(768, 30)
        Me.Panel3.TabIndex = 9
        '
        'lblSORName
        '
        Me.lblSORName.AutoSize = True
        Me.lblSORName.Caption = ""
        Me.lblSORName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSORName.ForeColor = System.Drawing.Color.White
        Me.lblSORName.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblSORName, True)
        Me.lblSORName.Location = New System.Drawing.Point(141, 9)
        Me.lblSORName.Name = "lblSORName"
        Me.lblSORName.Size = New System.Drawing.Size(65, 13)
        Me.lblSORName.TabIndex = 0
        Me.lblSORName.Text = "SORName"
        '
        'lblSOR
        '
        Me.lblSOR.AutoSize = True
        Me.lblSOR.Caption = ""
        Me.lblSOR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSOR.ForeColor = System.Drawing.Color.White
        Me.lblSOR.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblSOR, True)
        Me.lblSOR.Location = New System.Drawing.Point(3, 9)
        Me.lblSOR.Name = "lblSOR"
        Me.lblSOR.Size = New System.Drawing.Size(156, 13)
        Me.lblSOR.TabIndex = 0
        Me.lblSOR.Text = "Sequences of Returns for "
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lblSORAvgRate)
        Me.Panel2.Controls.Add(Me.lblSORDescription)
        Me.Panel2.Controls.Add(Me.lblSourceName)
        Me.Panel2.Controls.Add(Me.lblSource)
        Me.Panel2.Controls.Add(Me.lblSORYear)
        Me.Panel2.Controls.Add(Me.lblAvgRateDesc)
        Me.Panel2.Controls.Add(Me.lblDescription)
        Me.Panel2.Location = New System.Drawing.Point(0, 25)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(780, 58)
        Me.Panel2.TabIndex = 8
        '
        'lblSORAvgRate
        '
        Me.lblSORAvgRate.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblSORAvgRate.AutoSize = True
        Me.lblSORAvgRate.Caption = ""
        Me.lblSORAvgRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSORAvgRate.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblSORAvgRate, True)
        Me.lblSORAvgRate.Location = New System.Drawing.Point(128, 34)
        Me.lblSORAvgRate.Name = "lblSORAvgRate"
        Me.lblSORAvgRate.Size = New System.Drawing.Size(36, 13)
        Me.lblSORAvgRate.TabIndex = 8
        Me.lblSORAvgRate.Text = "0.00%"
        '
        'lblSORDescription
        '
        Me.lblSORDescription.AutoSize = True
        Me.lblSORDescription.Caption = ""
        Me.lblSORDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSORDescription.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblSORDescription, True)
        Me.lblSORDescription.Location = New System.Drawing.Point(80, 10)
        Me.lblSORDescription.Name = "lblSORDescription"
        Me.lblSORDescription.Size = New System.Drawing.Size(58, 13)
        Me.lblSORDescription.TabIndex = 8
        Me.lblSORDescription.Text = "SOR Desc"
        '
        'lblSourceName
        '
        Me.lblSourceName.AutoSize = True
        Me.lblSourceName.Caption = ""
        Me.lblSourceName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSourceName.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblSourceName, True)
        Me.lblSourceName.Location = New System.Drawing.Point(637, 41)
        Me.lblSourceName.Name = "lblSourceName"
        Me.lblSourceName.Size = New System.Drawing.Size(57, 13)
        Me.lblSourceName.TabIndex = 8
        Me.lblSourceName.Text = "Src Name "
        Me.lblSourceName.Visible = False
        '
        'lblSource
        '
        Me.lblSource.AutoSize = True
        Me.lblSource.Caption = ""
        Me.lblSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSource.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblSource, True)
        Me.lblSource.Location = New System.Drawing.Point(605, 41)
        Me.lblSource.Name = "lblSource"
        Me.lblSource.Size = New System.Drawing.Size(26, 13)
        Me.lblSource.TabIndex = 8
        Me.lblSource.Text = "Src"
        Me.lblSource.Visible = False
        '
        'lblSORYear
        '
        Me.lblSORYear.AutoSize = True
        Me.lblSORYear.Caption = ""
        Me.lblSORYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSORYear.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblSORYear, True)
        Me.lblSORYear.Location = New System.Drawing.Point(700, 41)
        Me.lblSORYear.Name = "lblSORYear"
        Me.lblSORYear.Size = New System.Drawing.Size(14, 13)
        Me.lblSORYear.TabIndex = 8
        Me.lblSORYear.Text = "0"
        Me.lblSORYear.Visible = False
        '
        'lblAvgRateDesc
        '
        Me.lblAvgRateDesc.AutoSize = True
        Me.lblAvgRateDesc.Caption = ""
        Me.lblAvgRateDesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAvgRateDesc.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblAvgRateDesc, True)
        Me.lblAvgRateDesc.Location = New System.Drawing.Point(6, 34)
        Me.lblAvgRateDesc.Name = "lblAvgRateDesc"
        Me.lblAvgRateDesc.Size = New System.Drawing.Size(90, 13)
        Me.lblAvgRateDesc.TabIndex = 8
        Me.lblAvgRateDesc.Text = "year avg rate: "
        '
        'lblDescription
        '
        Me.lblDescription.AutoSize = True
        Me.lblDescription.Caption = ""
        Me.lblDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.Language = MiteTix.Controls.LanguageTypes.English
        Me.TitleEx1.SetLanguage(Me.lblDescription, True)
        Me.lblDescription.Location = New System.Drawing.Point(7, 10)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(44, 13)
        Me.lblDescription.TabIndex = 8
        Me.lblDescription.Text = "Desc: "
        '
        'dgvSOR
        '
        Me.dgvSOR.AllowUserToAddRows = False
        Me.dgvSOR.AllowUserToDeleteRows = False
        Me.dgvSOR.AllowUserToResizeColumns = False
        Me.dgvSOR.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Format = "N2"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.dgvSOR.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvSOR.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvSOR.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvSOR.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSOR.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvSOR.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.NullValue = Nothing
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvSOR.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvSOR.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvSOR.Enabled = False
        Me.dgvSOR.EnableHeadersVisualStyles = False
        Me.dgvSOR.Location = New System.Drawing.Point(10, 89)
        Me.dgvSOR.MultiSelect = False
        Me.dgvSOR.Name = "dgvSOR"
        Me.dgvSOR.ReadOnly = True
        Me.dgvSOR.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSOR.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvSOR.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvSOR.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dgvSOR.ShowCellErrors = False
        Me.dgvSOR.ShowCellToolTips = False
        Me.dgvSOR.ShowEditingIcon = False
        Me.dgvSOR.Size = New System.Drawing.Size(751, 248)
        Me.dgvSOR.TabIndex = 0
        '
        'TitleEx1
        '
        Me.TitleEx1.BehaviorOne = False
        Me.TitleEx1.ConnectionString = Nothing
        Me.TitleEx1.Language = MiteTix.Controls.LanguageTypes.English
        '
        'frmSOR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(768, 340)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.TitleEx1.SetLanguage(Me, True)
        Me.Name = "frmSOR"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmSOR"
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.dgvSOR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents dgvSOR As System.Windows.Forms.DataGridView
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TitleEx1 As MiteTix.Controls.TitleEx
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lblSOR As MiteTix.Controls.Label
    Friend WithEvents lblSORName As MiteTix.Controls.Label
    Friend WithEvents lblSourceName As MiteTix.Controls.Label
    Friend WithEvents lblSource As MiteTix.Controls.Label
    Friend WithEvents lblAvgRateDesc As MiteTix.Controls.Label
    Friend WithEvents lblDescription As MiteTix.Controls.Label
    Friend WithEvents lblSORAvgRate As MiteTix.Controls.Label
    Friend WithEvents lblSORDescription As MiteTix.Controls.Label
    Friend WithEvents lblSORYear As MiteTix.Controls.Label
End Class
