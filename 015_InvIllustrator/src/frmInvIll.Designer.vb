Partial Public Class frmInvIll
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    Friend WithEvents rdoDispFuture As MiteTix.Controls.RadioButton
    Friend WithEvents rdoDispToday As MiteTix.Controls.RadioButton
    Friend WithEvents rdoShowTbl As MiteTix.Controls.RadioButton
    Friend WithEvents rdoShowChart As MiteTix.Controls.RadioButton
    Friend WithEvents Label1 As MiteTix.Controls.Label
    Friend WithEvents btnCustPayout As MiteTix.Controls.Button
    Friend WithEvents TabOrderEx1 As MiteTix.Controls.TabOrderEx
    Friend WithEvents txtIncAmt As MiteTix.Controls.TextBoxNumber
    Friend WithEvents Label19 As MiteTix.Controls.Label
    Friend WithEvents HighlightEx1 As MiteTix.Controls.HighlightEx
    Friend WithEvents TitleEx1 As MiteTix.Controls.TitleEx
    Friend WithEvents MessageEx1 As MiteTix.Controls.MessageEx
    Friend WithEvents tbExit As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbGMWB As System.Windows.Forms.ToolBarButton
    Friend WithEvents Label7 As MiteTix.Controls.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents rdoPercent As MiteTix.Controls.RadioButton
    Friend WithEvents rdoDollars As MiteTix.Controls.RadioButton
    Friend WithEvents btnCustDep As MiteTix.Controls.Button
    Friend WithEvents txtSubDepEndAge As MiteTix.Controls.TextBoxNumber
    Friend WithEvents cboSubDepFreq As MiteTix.Controls.ComboBox
    Friend WithEvents txtSubDepAmt As MiteTix.Controls.TextBoxNumber
    Friend WithEvents txtEmplrMax As MiteTix.Controls.TextBoxNumber
    Friend WithEvents cboAccPrd As MiteTix.Controls.ComboBox
    Friend WithEvents Label29 As MiteTix.Controls.Label
    Friend WithEvents Label27 As MiteTix.Controls.Label
    Friend WithEvents Label26 As MiteTix.Controls.Label
    Friend WithEvents Label25 As MiteTix.Controls.Label
    Friend WithEvents Label13 As MiteTix.Controls.Label
    Friend WithEvents Label10 As MiteTix.Controls.Label
    Friend WithEvents pnlAccProduct As System.Windows.Forms.Panel
    Friend WithEvents txtEmplrMaxPercent As MiteTix.Controls.TextBoxNumber
    Friend WithEvents ACEAdHocPremium As MiteTix.Controls.ArrayContainerEx
    Friend WithEvents ACEAdHocPayout As MiteTix.Controls.ArrayContainerEx
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents RequestedTabPage As System.Windows.Forms.TabPage
    Friend WithEvents pctChartFV As System.Windows.Forms.PictureBox
    Friend WithEvents PrimaryTabPage As System.Windows.Forms.TabPage
    Friend WithEvents AlternateTabPage As System.Windows.Forms.TabPage
    Friend WithEvents btnF9 As MiteTix.Controls.Button
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel2 As MiteTix.Controls.StatusBarPanel4IssueDate
    Friend WithEvents F1HelpMessageEx1 As MiteTix.Controls.F1HelpMessageEx
    Friend WithEvents txtInflationRate As MiteTix.Controls.TextBoxNumber
    Friend WithEvents lblInflationRate As MiteTix.Controls.Label
    Friend WithEvents btnProjsalary As MiteTix.Controls.Button
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents pctChartDW As System.Windows.Forms.PictureBox
    Friend WithEvents LogoList As System.Windows.Forms.ImageList
    Friend WithEvents Logo As System.Windows.Forms.PictureBox
    Friend WithEvents mnuNew As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOpen As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSave As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuProcess As System.Windows.Forms.MenuItem
    Friend WithEvents btnMTR As MiteTix.Controls.Button
    Friend WithEvents lblDOB As MiteTix.Controls.Label
    Friend WithEvents lblClAge As MiteTix.Controls.Label
#End Region
End Class
