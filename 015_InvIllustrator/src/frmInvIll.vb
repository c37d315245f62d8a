' Holds the form-level state of a Windows Forms window, shared by every method of this partial
' class: several sorted lists, two scratch DataTables, a BizRules object built around the form
' itself, a Jet OLEDB connection string, the current quote's identity and reusable file dialogs.
' Construction runs in a fixed order. MyBase.New runs first, then these field initializers, then
' InitializeComponent creates the controls. Dispose releases the designer's component container
' before handing off to the base form.
Imports System.Data.Odbc
Imports iiXceed
Imports MiteTix.Utilities

Partial Public Class frmInvIll
    Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' These lists are created once per form instance and kept for its lifetime, so every method
  ''' works on the same objects rather than fresh copies.
  ''' </summary>
  Dim myUDT As New UDTSortedList
  Dim agentUDT As New UDTSortedList
  Dim agentPrefUDT As New UDTSortedList
  Dim projSalUDT As New UDTSortedList
  Dim ControlList As New SortedList
  Dim ControlListTmp As New SortedList

  Dim ListArray As New SortedList
  Dim ProjectedSalaryControlList As New SortedList
  Dim AdhocPremiumDTTmp As New DataTable
  Dim AdhocPayoutDTTmp As New DataTable
  ''' <summary>
  ''' Field initializers run before InitializeComponent in the constructor, so BizRules receives the
  ''' form while all its control fields are still Nothing.
  ''' </summary>
  Dim myBizRule As New BizRules(Me)

  ''' <summary>
  ''' The path is built from Application.StartupPath when the form is constructed, so mfs.tmp is
  ''' looked for in the executable's folder, not the current working directory.
  ''' </summary>
  Dim connectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Application.StartupPath.ToString & "\mfs.tmp; Jet OLEDB:database Password=<db-password>;"
    
  ''' <summary>
  ''' These quote fields are Public so callers outside the form can read or set which quote the form
  ''' represents.
  ''' </summary>
  Public QuoteFileName As String = ""
    Public QuoteName As String = ""
    Public QuoteID As Integer = 0
    
    'Commonly used save file dialog 
    Dim saveFileDialog1 As New SaveFileDialog
    ''' <summary>
    ''' A single dialog instance is reused for every open, so properties set on it, such as a
    ''' filter, carry over to later uses.
    ''' </summary>
    Dim openFileDialog1 As New OpenFileDialog

    Dim defaultInflationRate As Double = 5
    Dim SoftLandingErrors As New Hashtable

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Any setup that touches controls has to go after InitializeComponent, because the controls do
    ''' not exist before that call.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container is released only on the managed path (disposing = True), since a
            ' finalizer call must not touch other managed objects.
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If

            MyBase.Dispose(disposing)
        Catch Ex As Exception
            ' Any exception raised while disposing is caught here and only reported on debug
            ' output, so closing the form does not throw from this method.
            System.Diagnostics.Debug.WriteLine("Dispose")
        End Try

    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses stay attached to whatever control instance is
    ''' later assigned to each field.
    ''' </summary>
    Friend WithEvents grpShow As mitetix.Controls.GroupBox
    Friend WithEvents grpDisplayIn As mitetix.Controls.GroupBox
    Friend WithEvents grpPrdDetails As mitetix.Controls.GroupBox
    Friend WithEvents pnlPayout As System.Windows.Forms.Panel
    Friend WithEvents Label30 As mitetix.Controls.Label
    Friend WithEvents Label28 As mitetix.Controls.Label
    Friend WithEvents Label21 As mitetix.Controls.Label
    Friend WithEvents Label17 As mitetix.Controls.Label
    Friend WithEvents Label20 As mitetix.Controls.Label
    Friend WithEvents Label14 As mitetix.Controls.Label
    Friend WithEvents Label8 As mitetix.Controls.Label
    Friend WithEvents Label18 As mitetix.Controls.Label
    Friend WithEvents Label3 As mitetix.Controls.Label
    Friend WithEvents Label5 As mitetix.Controls.Label
    Friend WithEvents Label24 As mitetix.Controls.Label
    Friend WithEvents Label9 As mitetix.Controls.Label
    Friend WithEvents grpClInfo As mitetix.Controls.GroupBox
    Friend WithEvents Label23 As mitetix.Controls.Label
    Friend WithEvents Label4 As mitetix.Controls.Label
    Friend WithEvents Label2 As mitetix.Controls.Label
    Friend WithEvents tbMainTB As System.Windows.Forms.ToolBar
    Friend WithEvents tbNew As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbOpen As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSave As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbAgent As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbCalculate As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbLanguage As System.Windows.Forms.ToolBarButton
    Friend WithEvents sbar As System.Windows.Forms.StatusBar
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents mnuMain As System.Windows.Forms.MainMenu
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileSep2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuView As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpAbout As System.Windows.Forms.MenuItem
    Friend WithEvents txtClFName As mitetix.Controls.TextBoxString
    Friend WithEvents txtClLName As mitetix.Controls.TextBoxString
    Friend WithEvents txtClMTR As mitetix.Controls.TextBoxNumber
    Friend WithEvents cboClProv As mitetix.Controls.ComboBox
    Friend WithEvents cboCalcWhat As mitetix.Controls.ComboBox
    Friend WithEvents cboCalcKnow As mitetix.Controls.ComboBox
    Friend WithEvents txtSavGoal As mitetix.Controls.TextBoxNumber
    Friend WithEvents txtSavGoalAge As mitetix.Controls.TextBoxNumber
    Friend WithEvents txtCurrSav As mitetix.Controls.TextBoxNumber
    Friend WithEvents txtSubDepIndRt As mitetix.Controls.TextBoxNumber
    Friend WithEvents txtAccReqRt As mitetix.Controls.TextBoxNumber
    Friend WithEvents cboPOPrd As mitetix.Controls.ComboBox
    Friend WithEvents cboInitInc As mitetix.Controls.ComboBox
    Friend WithEvents cboPOFreq As mitetix.Controls.ComboBox
    Friend WithEvents txtIncAtAge As mitetix.Controls.TextBoxNumber
    Friend WithEvents txtIncIndRt As mitetix.Controls.TextBoxNumber
    Friend WithEvents txtPOReqRt As mitetix.Controls.TextBoxNumber
    Friend WithEvents txtEndFdVal As mitetix.Controls.TextBoxNumber
    Friend WithEvents txtEndFdAtAge As mitetix.Controls.TextBoxNumber

#End Region

End Class
