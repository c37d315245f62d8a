' Two status-bar classes that show today's date. StatusBarPanel4IssueDate is a single centred
' panel that holds the date as day/month/four-digit year; the date is set at construction and
' refreshed by ShowLabel. StatusBar builds its own pair of panels in Init: a springing text panel
' on the left and a right-aligned panel with the short date in the current culture's format.
Imports System.Windows.Forms
Imports System.ComponentModel


<Serializable()> Public Class StatusBarPanel4IssueDate
    Inherits System.Windows.Forms.StatusBarPanel
    'Property variables
    Protected ControlTypeValue As ControlType
    Public Sub New()
        MyBase.New()
        Init()
    End Sub
    Public Sub Init()
        Me.Alignment = HorizontalAlignment.Center
        Me.Text = GetDDMMYYYY(Today)
    End Sub
    Public Sub ShowLabel()
        ' Rereads Today, so calling this after midnight moves the panel to the new day.
        Me.Text = GetDDMMYYYY(Today)
    End Sub
    ''' <summary>
    ''' Each part is zero-padded and the order is fixed, so day 5 of month 3 gives "05/03/" followed
    ''' by the four-digit year, whatever the culture.
    ''' </summary>
    Private Function GetDDMMYYYY(ByVal d As Date) As String
        Dim strY, strM, strD, strDate As String
        strY = Format(d.Year(), "0000")
        strM = Format(d.Month(), "00")
        strD = Format(d.Day(), "00")
        strDate = strD + "/" + strM + "/" + strY
        GetDDMMYYYY = strDate
    End Function
    <DefaultValue(0), Description(""), _
     Category("MiteTix"), Browsable(True)> _
    Public Property ControlType() As ControlType
        Get
            ControlType = ControlTypeValue
        End Get
        Set(ByVal value As ControlType)
            ControlTypeValue = value
        End Set
    End Property

End Class

<Serializable()> Public Class StatusBar
    Inherits System.Windows.Forms.StatusBar

    Public WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Public WithEvents StatusBarPanel2 As System.Windows.Forms.StatusBarPanel

    Public Sub New()
        MyBase.New()
        ' An empty context menu is attached before Init adds the panels.
        Me.ContextMenu = New System.Windows.Forms.ContextMenu
        Init()
    End Sub
    ''' <summary>
    ''' Panels.AddRange appends, so each further call to Init adds two more panels after the earlier
    ''' ones, and the fields then point to the newest pair.
    ''' </summary>
    Public Sub Init()
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel

        ' BeginInit and EndInit bracket the panel settings so each panel applies them as one
        ' batch.
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'StatusBar
        '
        Me.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1, Me.StatusBarPanel2})

        Me.ShowPanels = True
        ' 
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPanel1.Text = "StatusBarPanel1"
        '
        'StatusBarPanel2
        '
        Me.StatusBarPanel2.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.StatusBarPanel2.Text = Today.ToShortDateString
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        'StatusBar.Property
        Me.StatusBarPanel2.Text = Today.ToShortDateString
    End Sub

End Class
