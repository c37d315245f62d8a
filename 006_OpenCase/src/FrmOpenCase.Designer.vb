<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOpenCase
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
    Friend WithEvents tabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabCase As System.Windows.Forms.TabPage
    Friend WithEvents listClient As System.Windows.Forms.ListView
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lblClientList As System.Windows.Forms.Label
    Friend WithEvents lblAgentList As System.Windows.Forms.Label
    Friend WithEvents cboAgent As System.Windows.Forms.ComboBox
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents lblCaseList As System.Windows.Forms.Label
    Friend WithEvents trCaseTree As System.Windows.Forms.TreeView
    Friend WithEvents Clients As System.Windows.Forms.ColumnHeader

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmOpenCase))
        Me.tabControl1 = New System.Windows.Forms.TabControl()
        Me.tabCase = New System.Windows.Forms.TabPage()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.listClient = New System.Windows.Forms.ListView()
        Me.trCaseTree = New System.Windows.Forms.TreeView()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.lblCaseList = New System.Windows.Forms.Label()
        Me.lblClientList = New System.Windows.Forms.Label()
        Me.lblAgentList = New System.Windows.Forms.Label()
        Me.cboAgent = New System.Windows.Forms.ComboBox()
        Me.Clients = New System.Windows.Forms.ColumnHeader()
        Me.tabControl1.SuspendLayout()
        Me.tabCase.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabControl1
        '
        Me.tabControl1.Alignment = System.Windows.Forms.TabAlignment.Right
        Me.tabControl1.Controls.Add(Me.tabCase)
        Me.tabControl1.Location = New System.Drawing.Point(8, 8)
        Me.tabControl1.Multiline = True
        Me.tabControl1.Name = "tabControl1"
        Me.tabControl1.SelectedIndex = 0
        Me.tabControl1.Size = New System.Drawing.Size(496, 408)
        Me.tabControl1.TabIndex = 4
        '
        'tabCase
        '
        Me.tabCase.Controls.Add(Me.cmdDelete)
        Me.tabCase.Controls.Add(Me.listClient)
        Me.tabCase.Controls.Add(Me.trCaseTree)
        Me.tabCase.Controls.Add(Me.cmdExit)
        Me.tabCase.Controls.Add(Me.cmdOK)
        Me.tabCase.Controls.Add(Me.lblCaseList)
        Me.tabCase.Controls.Add(Me.lblClientList)
        Me.tabCase.Controls.Add(Me.lblAgentList)
        Me.tabCase.Controls.Add(Me.cboAgent)
        Me.tabCase.Location = New System.Drawing.Point(4, 4)
        Me.tabCase.Name = "tabCase"
        Me.tabCase.Size = New System.Drawing.Size(469, 400)
        Me.tabCase.TabIndex = 0
        Me.tabCase.Tag = "Case"
        Me.tabCase.Text = "Case"
        '
        'cmdDelete
        '
        Me.cmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDelete.Location = New System.Drawing.Point(240, 364)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(64, 24)
        Me.cmdDelete.TabIndex = 6
        Me.cmdDelete.Text = "&Delete"
        '
        'listClient
        '
        Me.listClient.AutoArrange = False
        Me.listClient.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Clients})
        Me.listClient.FullRowSelect = True
        Me.listClient.HideSelection = False
        Me.listClient.Location = New System.Drawing.Point(24, 96)
        Me.listClient.MultiSelect = False
        Me.listClient.Name = "listClient"
        Me.listClient.Size = New System.Drawing.Size(200, 256)
        Me.listClient.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.listClient.TabIndex = 2
        Me.listClient.View = System.Windows.Forms.View.Details
        '
        'trCaseTree
        '
        Me.trCaseTree.ImageIndex = -1
        Me.trCaseTree.Location = New System.Drawing.Point(240, 96)
        Me.trCaseTree.Name = "trCaseTree"
        Me.trCaseTree.SelectedImageIndex = -1
        Me.trCaseTree.Size = New System.Drawing.Size(208, 256)
        Me.trCaseTree.TabIndex = 3
        '
        'cmdExit
        '
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.Location = New System.Drawing.Point(384, 364)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(64, 24)
        Me.cmdExit.TabIndex = 5
        Me.cmdExit.Text = "E&xit"
        '
        'cmdOK
        '
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.Location = New System.Drawing.Point(312, 364)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(64, 24)
        Me.cmdOK.TabIndex = 4
        Me.cmdOK.Text = "&OK"
        '
        'lblCaseList
        '
        Me.lblCaseList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaseList.Location = New System.Drawing.Point(248, 72)
        Me.lblCaseList.Name = "lblCaseList"
        Me.lblCaseList.Size = New System.Drawing.Size(216, 16)
        Me.lblCaseList.TabIndex = 0
        Me.lblCaseList.Text = "Illustrations"
        '
        'lblClientList
        '
        Me.lblClientList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClientList.Location = New System.Drawing.Point(24, 72)
        Me.lblClientList.Name = "lblClientList"
        Me.lblClientList.Size = New System.Drawing.Size(208, 16)
        Me.lblClientList.TabIndex = 0
        Me.lblClientList.Text = "Clients"
        '
        'lblAgentList
        '
        Me.lblAgentList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAgentList.Location = New System.Drawing.Point(24, 16)
        Me.lblAgentList.Name = "lblAgentList"
        Me.lblAgentList.Size = New System.Drawing.Size(208, 16)
        Me.lblAgentList.TabIndex = 0
        Me.lblAgentList.Text = "Agents"
        '
        'cboAgent
        '
        Me.cboAgent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAgent.Location = New System.Drawing.Point(24, 40)
        Me.cboAgent.Name = "cboAgent"
        Me.cboAgent.Size = New System.Drawing.Size(208, 21)
        Me.cboAgent.TabIndex = 1
        '
        'Clients
        '
        Me.Clients.Text = "Clients"
        Me.Clients.Width = 180
        '
        'FrmOpenCase
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(512, 430)
        Me.Controls.Add(Me.tabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(520, 464)
        Me.MinimizeBox = False
        Me.Name = "FrmOpenCase"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FrmOpenCase"
        Me.tabControl1.ResumeLayout(False)
        Me.tabCase.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
