' Declares the instance state of a Windows Forms form: connection strings, Double arrays for
' calculation results, folder and file path strings, version strings, case flags, and the
' controls, menu items and components the form holds. The controls are declared WithEvents, so
' methods of the class can bind to their events with Handles clauses. Fields declared with Dim are
' private to the class, Friend fields are visible across the assembly, and Public fields are
' visible to any code holding the form. No field is given an initial value here, so references
' start as Nothing, numbers as zero and Booleans as False until other code sets them.
Imports System.IO
Imports System.Resources
Imports System.Threading
Imports System.Security.Permissions
Imports iiXceed.XceedZipLib
Imports OpenCase
Imports MiteTix.Controls
Imports MiteTix.Utilities
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Runtime.Serialization.Formatters.Soap
Imports AgentInfo
Imports AgentInfoDB
Imports CalcBridge
Imports ReportBridge

Partial Public Class frmInvIll
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Dim at class level declares a private field, and these three connection strings start as
    ''' Nothing, so any connection opened with them depends on their being assigned first.
    ''' </summary>
    Dim agentConnectionString As String
    Dim mapleConnectionString As String
    Dim DefaultConnectionString As String
    Dim MapleFlag As structFlag

    ''' <summary>
    ''' title is an ordinary field, separate from the form's Text property, so setting it alone does
    ''' not change the window caption.
    ''' </summary>
    Dim title As String
    ''' <summary>
    ''' This three-dimensional array is declared without bounds, so it is Nothing until it is
    ''' created with ReDim or assigned; ReDim can later change its bounds but never its rank of
    ''' three.
    ''' </summary>
    Dim CalcResult(,,) As Double
    ''' <summary>
    ''' The two-dimensional arrays behave the same way: each stays Nothing until sized, and ReDim
    ''' Preserve can only resize the last dimension while keeping existing contents.
    ''' </summary>
    Dim CalcResult1(,) As Double
    Dim CalcResult2(,) As Double
    Dim CalcResult3(,) As Double
    Dim CalcResult2D1(,) As Double
    Dim AgentDatFile As String
    Dim agentPrefFile As String
    ''' <summary>
    ''' These Int32 arrays are unbounded and Nothing until assigned, so indexing any of them before
    ''' that throws NullReferenceException; the furture and today arrays are declared as two
    ''' separate pairs.
    ''' </summary>
    Dim furtureColumns() As Int32
    Dim todayColumns() As Int32
    Dim furtureColumns2() As Int32
    Dim todayColumns2() As Int32

    Private m_wndRep As Integer
    ''' <summary>
    ''' Both of these fields are typed as Object, so reaching their members needs either a cast or
    ''' late binding, and a wrong member name surfaces only at run time.
    ''' </summary>
    Private objReportInstance As Object
    Private objRepSelector As Object
    Private PBValue As Integer
    '********changes for progress bar
    Public fStartup As frmStartup
    Private fProgress2 As frmProgress2

    ''' <summary>
    ''' The folder path strings start as Nothing, and passing one to Path.Combine before it is
    ''' assigned throws ArgumentNullException.
    ''' </summary>
    Private TempFolder As String
    Private PermFolder As String
    Private Reports_Folder As String
    Private ReportImages_Folder As String
    Private PDF_Folder As String
    Private RB_Folder As String
    Private Quotesave_Folder As String
    Private Agent_Folder As String
    Private InputXML_Folder As String
    Private ProcessedXML_Folder As String
    Private XMLOutputPDF_Folder As String
    Private XMLFileName As String
    ''' <summary>
    ''' Company is Public while the neighbouring settings are Private, so it can be read or changed
    ''' from outside the form.
    ''' </summary>
    Public Company As String
    ''' <summary>
    ''' LegAge defaults to zero, and a zero value looks the same as a value that was never set.
    ''' </summary>
    Private LegAge As Integer
    Private UserGuideENG As String
    Private UserGuideFR As String
    Private RBName As String
    Private HelpMessagesDBName As String
    Private OSBitVersion As Integer

#Region " Version Info "
    '****************** Version *****************
    'August 25, 2003    - Bugs 972 - 975, 978, 1024, 1028
    'August 27, 2003    - Bugs 968 - 971, 979, 984 - 986, 992, 994, 1010
    'August 29, 2003   - 110-4 - 116-2
    'September 15, 2003 - 120-0
    'September 23, 2003 - 120-7 - Re-arranged the controls;Changed in InvDtl table
    'September 29, 2003 - 121-0
    'October 3, 2003    - 121-4 - Link to Maple Engine
    'October 16, 2003   - 121-7 - Changed Projections tab;Bug fixes
    'October 22, 2003   - 122-1 - Added F1 help files
    'December 17, 2003  - Changed to the latest version of Maple;
    '                     Client vs. Spouse Based Income
    '                     Save and Retrieve functionality is NOT FULLY fixed
    'Feburary 4, 2004   - Progress Bar for XML Import
    '                     Fixed Regression Bugs - 1906, 1907
    'March 18, 2004     - Changes for Cashvalue PDF report
    '****************** Version *****************
    Private myCompanyName As String
    Private mycompanynamef As String
    ''' <summary>
    ''' The version and build strings are instance fields rather than constants, so each form
    ''' instance holds its own values, and they are Nothing until assigned.
    ''' </summary>
    Private version As String
    Private versionCP As String
    Private BuildNo As String
    ''' <summary>
    ''' Const fixes the file name when the code is built, so it cannot be changed at run time; using
    ''' a different name means editing this line and rebuilding.
    ''' </summary>
    Private Const versionFileName As String = "verscont.dat" 'Changes for version cont file compatibility
    '****************** Version *****************
#End Region

    ''' <summary>
    ''' Friend fields are reachable from anywhere in the same assembly, and isGMWB starts as False
    ''' until it is set.
    ''' </summary>
    Friend isGMWB As Boolean
    ''' <summary>
    ''' These two private Boolean flags start as False and stay that way until code sets them.
    ''' </summary>
    Private isClDOBValid As Boolean
    Private isSpDOBValid As Boolean
    Friend iiReport_Engine As String
    Friend EndFdAtAge As String
    ''' <summary>
    ''' The three DefaultCase flags are Public fields, not properties, so writes from outside the
    ''' form run no code and raise no change notification.
    ''' </summary>
    Public DefaultCase1Y As Boolean
    Public DefaultCase2Y As Boolean
    Public DefaultCase3Y As Boolean
    ''' <summary>
    ''' myval is Public, while mycurval just below is Private, even though both are Strings.
    ''' </summary>
    Public myval As String
    Private mycurval As String
    ''' <summary>
    ''' mycommandline is a Public String that stays Nothing until it is assigned.
    ''' </summary>
    Public mycommandline As String
    'used to differentiate between opening case thru' toolbar/menus and XML;
    'this is required as top part has different order for panel and hence a different
    'routine gets invoked


    Friend WithEvents lblClLName As MiteTix.Controls.Label
    Friend WithEvents txtClFName As MiteTix.Controls.TextBoxString
    Friend WithEvents txtClLName As MiteTix.Controls.TextBoxString
    Friend WithEvents lblClFName As MiteTix.Controls.Label
    Friend WithEvents lblClDOB As MiteTix.Controls.Label
    Friend WithEvents lblClAge As MiteTix.Controls.Label
    ''' <summary>
    ''' txtClAge2 is a TextBoxNumber, whereas txtClAge further down is a DatePicker despite its
    ''' prefix; txtSpAge and txtSpAge2 follow the same pattern.
    ''' </summary>
    Friend WithEvents txtClAge2 As MiteTix.Controls.TextBoxNumber
    Friend WithEvents grpClInfo As MiteTix.Controls.GroupBox
    Friend WithEvents pnlAccProduct As System.Windows.Forms.Panel
    Friend WithEvents grpSbsqtDpsts As MiteTix.Controls.GroupBox
    Friend WithEvents chkSbsqtDpsts As MiteTix.Controls.CheckBox
    Friend WithEvents cboDpstEndAt As MiteTix.Controls.ComboBox
    Friend WithEvents lblAccuProd As MiteTix.Controls.Label
    Friend WithEvents dpDepositStartDate As MiteTix.Controls.DatePicker2
    Friend WithEvents lblDpstStartDate As MiteTix.Controls.Label
    Friend WithEvents btnDpstStartDateHelp As MiteTix.Controls.Button
    Friend WithEvents btnLumpSumDpst As MiteTix.Controls.Button
    Friend WithEvents txtSubDepEndAge As MiteTix.Controls.TextBoxNumber
    Friend WithEvents cboAccPrd As MiteTix.Controls.ComboBox
    Friend WithEvents lblDpstEndAt As MiteTix.Controls.Label
    Friend WithEvents grpAccuDpstDetails As MiteTix.Controls.GroupBox
    Friend WithEvents cboClProv As MiteTix.Controls.ComboBox
    Friend WithEvents lblWthTaxPct As MiteTix.Controls.Label
    Friend WithEvents txtWthTaxPct As MiteTix.Controls.TextBoxNumber
    Friend WithEvents txtClMTR As MiteTix.Controls.TextBoxNumber
    Friend WithEvents grbClProvTax As MiteTix.Controls.GroupBox
    Friend WithEvents txtCurrSav As MiteTix.Controls.TextBoxNumber
    Friend WithEvents dpIPDDpstStartDate As MiteTix.Controls.DatePicker2
    Friend WithEvents lblIPDDpstStartDate As MiteTix.Controls.Label
    Friend WithEvents rdoAccumPayout As MiteTix.Controls.RadioButton
    Friend WithEvents rdoPayoutOnly As MiteTix.Controls.RadioButton
    Friend WithEvents btnIPDHelp As MiteTix.Controls.Button
    Friend WithEvents grpInitPlanDpst As MiteTix.Controls.GroupBox
    Friend WithEvents cboPortfolioAlloc As MiteTix.Controls.ComboBox
    Friend WithEvents lblPortfolioAlloc As MiteTix.Controls.Label
    Friend WithEvents btnPortfolioAllocHelp As MiteTix.Controls.Button
    Friend WithEvents btnSqnsOfReturnsHelp As MiteTix.Controls.Button
    Friend WithEvents btnReturnsHelp As MiteTix.Controls.Button
    Friend WithEvents lblSqnsOfReturns As MiteTix.Controls.Label
    Friend WithEvents lblReturns As MiteTix.Controls.Label
    Friend WithEvents lblAvgRate As MiteTix.Controls.Label
    Friend WithEvents btnHistory As MiteTix.Controls.Button
    Friend WithEvents txtAccReqRt As MiteTix.Controls.TextBoxNumber
    Friend WithEvents cboSqnsOfReturns As MiteTix.Controls.ComboBox
    Friend WithEvents grpPlanDetails As MiteTix.Controls.GroupBox
    Friend WithEvents pnlPayout As System.Windows.Forms.Panel
    Friend WithEvents btnLumpSumPayout As MiteTix.Controls.Button
    Friend WithEvents grpSchdldWithdrwl As MiteTix.Controls.GroupBox
    Friend WithEvents cboInitInc As MiteTix.Controls.ComboBox
    Friend WithEvents lblWithdrawalMethod As MiteTix.Controls.Label
    Friend WithEvents chkSpDOB As MiteTix.Controls.CheckBox
    Friend WithEvents txtIncAmt As MiteTix.Controls.TextBoxNumber
    Friend WithEvents lblPayoutAmt As MiteTix.Controls.Label
    Friend WithEvents cboPOFreq As MiteTix.Controls.ComboBox
    Friend WithEvents lblPayoutFreq As MiteTix.Controls.Label
    Friend WithEvents lblPayoutIndexAt As MiteTix.Controls.Label
    Friend WithEvents txtIncIndRt As MiteTix.Controls.TextBoxNumber
    Friend WithEvents grpIncomeStartAge As MiteTix.Controls.GroupBox
    Friend WithEvents lblIncmStartAge As MiteTix.Controls.Label
    Friend WithEvents txtIncAtAge As MiteTix.Controls.TextBoxNumber
    Friend WithEvents cboPOPrd As MiteTix.Controls.ComboBox
    Friend WithEvents lblPayoutProd As MiteTix.Controls.Label
    Friend WithEvents grpPayout As MiteTix.Controls.GroupBox
    Friend WithEvents grpSpousalInfo As MiteTix.Controls.GroupBox
    ''' <summary>
    ''' StatusBarPanel and ToolBarButton are the older Windows Forms status bar and toolbar types,
    ''' separate from StatusStrip and ToolStrip.
    ''' </summary>
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel2 As MiteTix.Controls.StatusBarPanel4IssueDate
    Friend WithEvents tbInvIll As System.Windows.Forms.ToolBarButton
    Friend WithEvents dpIncomeStartDate As MiteTix.Controls.DatePicker2
    Friend WithEvents lblIncomeStartDate As MiteTix.Controls.Label
    ''' <summary>
    ''' lblAgeFootNote is a standard Windows Forms Label rather than a MiteTix Label like the
    ''' others, so MiteTix-specific members are not available on it.
    ''' </summary>
    Friend WithEvents lblAgeFootNote As System.Windows.Forms.Label
    Friend WithEvents ACEAdHocPayout As MiteTix.Controls.ArrayContainerEx
    Friend WithEvents ACEAdHocPremium As MiteTix.Controls.ArrayContainerEx
    Friend WithEvents txtEmplrMaxPercent As MiteTix.Controls.TextBoxNumber
    Friend WithEvents txtEmplrMax As MiteTix.Controls.TextBoxNumber
    Friend WithEvents lblEmplrMaxPercent As MiteTix.Controls.Label
    Friend WithEvents dpIllustrationDate As MiteTix.Controls.DatePicker2
    Friend WithEvents txtLumpSumDepositMonth As MiteTix.Controls.TextBoxNumber
    Friend WithEvents txtLumpSumPayoutMonth As MiteTix.Controls.TextBoxNumber
    Friend WithEvents txtIncAtAgeForCalc As MiteTix.Controls.TextBoxNumber
    Friend WithEvents dpPurchaseDate As MiteTix.Controls.DatePicker2
    Friend WithEvents btnSpecialProv As MiteTix.Controls.Button
    Friend WithEvents btnProjValue As MiteTix.Controls.Button
    Friend WithEvents lblPurchaseDate As MiteTix.Controls.Label
    Friend WithEvents mnuAgentPref As System.Windows.Forms.MenuItem
    Friend WithEvents pnlSpousesInfo As System.Windows.Forms.Panel
    Friend WithEvents txtSpsLName As MiteTix.Controls.TextBoxString
    Friend WithEvents lblSpsLName As MiteTix.Controls.Label
    Friend WithEvents lblSpsFName As MiteTix.Controls.Label
    Friend WithEvents txtSpsFName As MiteTix.Controls.TextBoxString
    Friend WithEvents lblSpsAge As MiteTix.Controls.Label
    Friend WithEvents lblSpsDOB As MiteTix.Controls.Label
    Friend WithEvents txtSpAge2 As MiteTix.Controls.TextBoxNumber
    ''' <summary>
    ''' txtSpAge is declared as a DatePicker, not as a text box, so code that treats it as a text
    ''' field must go by its actual type.
    ''' </summary>
    Friend WithEvents txtSpAge As MiteTix.Controls.DatePicker
    Friend WithEvents lblIncmStartYear As MiteTix.Controls.Label
    Friend WithEvents pnlSbsqtDpsts As System.Windows.Forms.Panel
    Friend WithEvents lblDpstIndexAt As MiteTix.Controls.Label
    Friend WithEvents lblDpstFreq As MiteTix.Controls.Label
    Friend WithEvents cboSubDepFreq As MiteTix.Controls.ComboBox
    Friend WithEvents lblDpstAmount As MiteTix.Controls.Label
    Friend WithEvents txtSubDepAmt As MiteTix.Controls.TextBoxNumber
    Friend WithEvents HighlightEx2 As MiteTix.Controls.HighlightEx
    Friend WithEvents cboSORDesc As MiteTix.Controls.ComboBox
    Friend WithEvents txtIncAtYear As MiteTix.Controls.TextBoxNumber
    Friend WithEvents txtSubDepEndYear As MiteTix.Controls.TextBoxNumber
    Friend WithEvents cboCalcWhat As MiteTix.Controls.ComboBox
    Friend WithEvents txtSubDepIndRt As MiteTix.Controls.TextBoxNumber
    Friend WithEvents txtClAge As MiteTix.Controls.DatePicker
    Friend WithEvents btnIncmStartAgeHelp As MiteTix.Controls.Button
    Friend WithEvents btnProjsalary As MiteTix.Controls.Button
    ''' <summary>
    ''' The InvCol columns are DataGridViewTextBoxColumn objects, and a column can belong to only
    ''' one DataGridView at a time, so adding one that is already in a grid to another grid throws
    ''' InvalidOperationException.
    ''' </summary>
    Friend WithEvents dgvGMWB As System.Windows.Forms.DataGridView
    Friend WithEvents dgvInv As System.Windows.Forms.DataGridView
    Friend WithEvents InvCol1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InvCol2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InvCol3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InvCol4 As System.Windows.Forms.DataGridViewTextBoxColumn


#Region "Windows Form Designer generated code"
    Friend WithEvents pctChartFV As System.Windows.Forms.PictureBox
    Friend WithEvents tpPrimaryTabPage As System.Windows.Forms.TabPage
    Friend WithEvents tpAlternateTabPage As System.Windows.Forms.TabPage
    Friend WithEvents btnF9 As MiteTix.Controls.Button
    Friend WithEvents F1HelpMessageEx1 As MiteTix.Controls.F1HelpMessageEx
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents pctChartDW As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' ImageList2 and LogoList are separate ImageList components, so an index or key into one has
    ''' no meaning in the other.
    ''' </summary>
    Friend WithEvents LogoList As System.Windows.Forms.ImageList
    Friend WithEvents Logo As System.Windows.Forms.PictureBox
    Friend WithEvents mnuNew As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOpen As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSave As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuProcess As System.Windows.Forms.MenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents mnuCut As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAgentInfo As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' mnuLangauge keeps its spelling as declared, and renaming the field would break every Handles
    ''' clause and reference that uses it.
    ''' </summary>
    Friend WithEvents mnuLangauge As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPaste As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptions As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCalculation As System.Windows.Forms.MenuItem
    Friend WithEvents mnuImport As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExport As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileSep2 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' OpenCase2 is typed by the OpenCase class from the OpenCase namespace imported at the top.
    ''' </summary>
    Friend WithEvents OpenCase2 As OpenCase.OpenCase
    ''' <summary>
    ''' A System.Windows.Forms.Timer raises Tick on the UI thread, so its handler can touch controls
    ''' directly but blocks the form while it runs.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents mnuUserGuide As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDefaults As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The default open, default save and factory items each come as a set numbered 1 to 3, the
    ''' same numbering as the DefaultCase1Y to DefaultCase3Y fields.
    ''' </summary>
    Friend WithEvents mnuDefaultOpen1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDefaultOpen2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDefaultOpen3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDefaultSave1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDefaultSave2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDefaultSave3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFactory1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFactory2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFactory3 As System.Windows.Forms.MenuItem


#End Region
End Class
