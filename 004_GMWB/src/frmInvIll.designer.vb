Partial Public Class frmInvIll
    Inherits System.Windows.Forms.Form

    Friend myUDT As MiteTix.Utilities.UDTSortedList = New MiteTix.Utilities.UDTSortedList()
    Friend agentUDT As MiteTix.Utilities.UDTSortedList = New MiteTix.Utilities.UDTSortedList()
    Friend agentPrefUDT As MiteTix.Utilities.UDTSortedList = New MiteTix.Utilities.UDTSortedList()
    Friend projSalUDT As MiteTix.Utilities.UDTSortedList = New MiteTix.Utilities.UDTSortedList()
    Friend ControlList As System.Collections.SortedList = New System.Collections.SortedList()
    Friend ControlListTmp As System.Collections.SortedList = New System.Collections.SortedList()
    Friend ListArray As System.Collections.SortedList = New System.Collections.SortedList()
    Friend ProjectedSalaryControlList As System.Collections.SortedList = New System.Collections.SortedList()
    Friend AdhocPremiumDTTmp As System.Data.DataTable = New System.Data.DataTable()
    Friend AdhocPayoutDTTmp As System.Data.DataTable = New System.Data.DataTable()
    Friend myBizRule As BizRules = New BizRules(Me)
    Friend connectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & My.Computer.FileSystem.SpecialDirectories.Temp & "\mfs.tmp; Jet OLEDB:database Password=YOUR_DB_PASSWORD;"
    Friend QuoteFileName As String = ""
    Friend QuoteName As String = ""
    Friend QuoteID As Integer = 0
    Friend saveFileDialog1 As System.Windows.Forms.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
    Friend openFileDialog1 As System.Windows.Forms.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
    Friend defaultInflationRate As Double = 5
    Friend SoftLandingErrors As System.Collections.Hashtable = New System.Collections.Hashtable()
    Friend ReportList As System.Collections.SortedList = New System.Collections.SortedList()
    Friend projvalueudt As MiteTix.Utilities.UDTSortedList = New MiteTix.Utilities.UDTSortedList()
    Friend specialprov As MiteTix.Utilities.UDTSortedList = New MiteTix.Utilities.UDTSortedList()
    Friend GridDataTableGMWB As System.Data.DataTable = New System.Data.DataTable("ResultGridGMWB")
    Friend GridDataTableInv As System.Data.DataTable = New System.Data.DataTable("ResultGridInv")
    Friend bDumpXML As Boolean = False
    Friend isProjValue As Boolean = False
    Friend isSpecialProvision As Boolean = False
    Friend MFSName As String = "mfs.tmp"
    Friend DefaultCase1 As Boolean = False
    Friend defaultcase2 As Boolean = False
    Friend defaultcase3 As Boolean = False
    Friend isNewedOne As Boolean = True
    Friend isChanged As Boolean = False
    Friend iscalc As Boolean = False
    Friend isLaunchingInvIll As Boolean = False
    Friend isLaunchCancelled As Boolean = False
    Friend isChangedAfterCalc As Boolean = False
    Friend isCalcable As Boolean = False
    Friend isRecalcable As Boolean = False
    Friend isRedrawReport As Boolean = False
    Friend isCalcResultUpdatedForChart As Boolean = True
    Friend isNewReportForChart As Boolean = True
    Friend CalcFlag As Boolean = False
    Friend ShowIncomeStartDate As Boolean = False
    Friend IllustrationDate As Date = Today
    Friend mytoday As Date = Today
    Friend isRetrievingCase As Boolean = False
    Friend isRegression As Boolean = False
    Friend isLoadingSessionData As Boolean = False
    Friend isImporingXML As Boolean = False
    Friend isStartDatesValid As Boolean = True
    Friend isLastDayOfMonthValid As Boolean = True
    Friend iSORYear As Integer = 0
    Friend AdHocPremiumDT As MiteTix.Controls.ArrayContainerEx = New MiteTix.Controls.ArrayContainerEx()
    Friend AdHocPayOutDT As MiteTix.Controls.ArrayContainerEx = New MiteTix.Controls.ArrayContainerEx()

#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
            MyBase.Dispose(disposing)
        Catch ex As System.Exception
            System.Diagnostics.Debug.WriteLine("Dispose")
        End Try
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents grpShow As MiteTix.Controls.GroupBox
    Friend WithEvents grpDisplayIn As MiteTix.Controls.GroupBox
    Friend WithEvents tbMainTB As System.Windows.Forms.ToolBar
    Friend WithEvents tbNew As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbOpen As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSave As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbAgent As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbReport As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbCalculate As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbLanguage As System.Windows.Forms.ToolBarButton
    Friend WithEvents sbar As System.Windows.Forms.StatusBar
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents mnuMain As System.Windows.Forms.MainMenu
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileSep1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuView As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpAbout As System.Windows.Forms.MenuItem
    Friend WithEvents rdoDispFuture As MiteTix.Controls.RadioButton
    Friend WithEvents rdoDispToday As MiteTix.Controls.RadioButton
    Friend WithEvents rdoShowTbl As MiteTix.Controls.RadioButton
    Friend WithEvents rdoShowChart As MiteTix.Controls.RadioButton
    Friend WithEvents TabOrderEx1 As MiteTix.Controls.TabOrderEx
    Friend WithEvents HighlightEx1 As MiteTix.Controls.HighlightEx
    Friend WithEvents TitleEx1 As MiteTix.Controls.TitleEx
    Friend WithEvents MessageEx1 As MiteTix.Controls.MessageEx
    Friend WithEvents tbExit As System.Windows.Forms.ToolBarButton
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tpRequestedTabPage As System.Windows.Forms.TabPage
    Friend WithEvents InvCol5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InvCol6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InvCol7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InvCol8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GMWBCol1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GMWBCol2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GMWBCol3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GMWBCol4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GMWBCol5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GMWBCol6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GMWBCol7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GMWBCol8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GMWBCol9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GMWBCol10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GMWBCol11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GMWBCol12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GMWBCol13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GMWBCol14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GMWBCol15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GMWBCol16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GMWBCol17 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnClDOBHelp As MiteTix.Controls.Button
    Friend WithEvents txtEndFdAtAge As MiteTix.Controls.TextBoxNumber
    Friend WithEvents lblInitialDeposit As MiteTix.Controls.Label
    Friend WithEvents btnIPDDepositStartDateHelp As MiteTix.Controls.Button
    Friend WithEvents lblF1SystemHelp As MiteTix.Controls.Label
    Friend WithEvents lblZmChartHelp As MiteTix.Controls.Label
    Friend WithEvents tbXML As System.Windows.Forms.ToolBarButton
    Friend WithEvents cboLWAType As MiteTix.Controls.ComboBox
    Friend WithEvents lblLWAType As MiteTix.Controls.Label
    Friend WithEvents btnLWAHelp As MiteTix.Controls.Button
#End Region

End Class
