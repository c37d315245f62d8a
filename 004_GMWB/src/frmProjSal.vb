' Projects a salary forward to a chosen retirement age by compound annual growth. On load the form
' decompresses the message database into the temp folder, reads its localized captions and F1 help
' from it, deletes the temporary copy, and then fills the controls from the sorted list it was
' given. Each input field reruns the projection once it is validated, and closing the form writes
' the control values back into the same list.
Option Explicit On 

Imports System.IO
Imports MiteTix.Controls
Imports MiteTix.Utilities
Imports MiteTix.Utilities.CommonForm

Imports IOpenCase
Imports IStatutory
Imports MiteTix.Utilities.FileIO

Public Class frmProjSal
    Inherits System.Windows.Forms.Form

#Region "Dimensions"
    Public Age As Integer
    Public AgeMonth As Integer
    Public projSalUDT As New UDTSortedList

    Public Language As LanguageTypes
    Friend connectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Application.StartupPath.ToString & "\mfs.tmp; Jet OLEDB:database Password=YOUR_DB_PASSWORD;"
    Friend TempFolder As String
    Friend MFSName As String
#End Region

#Region "Init code"
    Sub New()
        MyBase.New()

        'This call is required by the Win Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Age becomes the lower bound for the retirement age field in ProjectedSalary.
    ''' </summary>
    Sub New(ByVal language As LanguageTypes, ByVal connectionString As String, ByVal TempFolder As String, ByVal MFSName As String, ByVal Age As Integer, ByVal AgeMonth As Integer, ByVal projSalUDT As UDTSortedList)
        MyBase.New()

        'This call is required by the Win Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.language = language
        Me.connectionString = connectionString
        Me.TempFolder = TempFolder
        Me.MFSName = MFSName

        Me.Age = Age
        Me.AgeMonth = AgeMonth
        Me.projSalUDT = projSalUDT
    End Sub

    Private Sub frmProjSal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call InitGui()
    End Sub

    Sub InitGui()

        Dim xceedZip As MiteTix.Utilities.CMyXCeed
        xceedZip = New MiteTix.Utilities.CMyXCeed

        Call MiteTix.Utilities.CMyXCeed.XCeedInit()

        ' The decompressed mfs.tmp must exist before the message tables are linked and the
        ' captions and help are read, and it is deleted only after all those reads.
        Call MiteTix.Utilities.CMyXCeed.DoDecompress(Application.StartupPath + "\" + MFSName, TempFolder + "\mfs.tmp")

        Call LinkMessageTables(Application.StartupPath, TempFolder)

        TitleEx1.Language = Language
        TitleEx1.ConnectionString = connectionString
        TitleEx1.formName = Me.Name
        Call TitleEx1.GetCaptionSet()
        TitleEx1.RefreshCaptions()
        TitleEx1.RefreshItems()
        Me.Text = TitleEx1.GetFormCaption()
        F1HelpMessageEx1.Language = Language
        F1HelpMessageEx1.ConnectionString = connectionString
        F1HelpMessageEx1.formName = Me.Name
        Call F1HelpMessageEx1.GetF1HelpMessageSets()
        F1HelpMessageEx1.RefreshF1HelpMessages()

        File.Delete(TempFolder + "\mfs.tmp")

        ' Saved values are loaded last, after the captions have been set.
        projSalUDT.FillControls(Me)
    End Sub

#End Region

    Sub ProjectedSalary()
        Dim years As Integer                            ' years left to retirement age from current age
        Dim Pow As Double

        SetMinMax(txtClSalary, 0, 1000000)
        SetMinMax(txtClSalaryIncRt, 0, 10)
        ' The retirement age cannot be set below the current age and is capped at 70.
        SetMinMax(txtClRetAge, Age, 70)

        If txtClRetAge.Value > 0 And Age >= 0 Then
            Dim ProjSal As Double
            ' For example, Age 60, retirement age 65, rate 3 and salary 50000 give years 5 and Pow
            ' 1.03^5 ≈ 1.159274, so ProjSal ≈ 57963.70, which displays as 57964.
            years = CInt(txtClRetAge.Value - Age)
            Pow = System.Math.Pow((1 + (txtClSalaryIncRt.Value / 100)), years)
            ProjSal = txtClSalary.Value * Pow
            ' Math.Round with 0 digits rounds exact halves to the nearest even number.
            txtClProjSal.Value = System.Math.Round(ProjSal, 0)
        End If
        txtClRetAge.ValidateMinMax2()
    End Sub

    ''' <summary>
    ''' Turns on both limits and then validates, so the current value is checked against the new
    ''' range right away.
    ''' </summary>
    Sub SetMinMax(ByVal a As TextBoxNumber, ByVal min As Double, ByVal max As Double)
        a.HasMax = True
        a.HasMin = True

        a.MinValue = min
        a.MaxValue = max

        a.ValidateMinMax2()
    End Sub

    Private Sub txtClSalary_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClSalary.Validated
        ProjectedSalary()
    End Sub

    Private Sub txtClSalaryIncRt_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClSalaryIncRt.Validated
        ProjectedSalary()
    End Sub

    Private Sub txtClRetAge_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClRetAge.Validated
        ProjectedSalary()
    End Sub


    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
    End Sub

    Private Sub frmProjSal_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Stores the current control values in projSalUDT as the form closes.
        projSalUDT.FillControlList(Me)
    End Sub

End Class
