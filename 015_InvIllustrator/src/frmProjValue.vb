Imports MiteTix.Controls
Imports MiteTix.Utilities

''' <summary>
''' Projected value of a contract bought before the illustration date: the amount at purchase
''' grown at the rate of return, compounded yearly, up to the illustration date. The main form's
''' entries travel in projValueUDT under their own names; the result is txtPDValue.
''' </summary>
Public Class frmProjValue

    ''' <summary>
    ''' Any value other than English gives the French captions in SetCaptions.
    ''' </summary>
    Public Language As LanguageTypes = LanguageTypes.English
    Friend connectionString As String
    Friend TempFolder As String
    Friend MFSName As String
    Friend IllustrationDate As Date
    Friend PurchaseDate As Date
    ''' <summary>
    ''' The constructor replaces this list with the caller's list. Load reads only the keys
    ''' txtCurrSav and txtPOReqRt from it. btnOK_Click writes four keys back through ControlList.
    ''' </summary>
    Public projValueUDT As New UDTSortedList
    ''' <summary>
    ''' Which button closed the dialog.
    ''' </summary>
    Public MyButton As DialogResult = DialogResult.Cancel

    ''' <summary>
    ''' The constructor only stores its arguments. The controls are filled and the first projection
    ''' is run in frmProjValue_Load.
    ''' </summary>
    Public Sub New(ByVal language As LanguageTypes, ByVal connectionString As String, ByVal TempFolder As String, ByVal MFSName As String, ByVal IllustrationDate As Date, ByVal PurchaseDate As Date, ByVal projValueUDT As UDTSortedList)
        MyBase.New()
        InitializeComponent()
        Me.Language = language
        Me.connectionString = connectionString
        Me.TempFolder = TempFolder
        Me.MFSName = MFSName
        Me.IllustrationDate = IllustrationDate
        Me.PurchaseDate = PurchaseDate
        Me.projValueUDT = projValueUDT
    End Sub

    Private Sub frmProjValue_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetCaptions()
        dpPurchasedDate.MaxDate = IllustrationDate
        dpPurchasedDate.Value = PurchaseDate
        ' A key that is absent leaves the control at its designer value. A key that is present
        ' must hold en-CA number text, or GetNumber throws.
        If projValueUDT("txtCurrSav") IsNot Nothing Then txtCurrSav.Value = GetNumber("txtCurrSav")
        If projValueUDT("txtPOReqRt") IsNot Nothing Then txtPOReqRt.Value = GetNumber("txtPOReqRt")
        ' This runs once so the result shows as soon as the form opens, before the user changes
        ' any entry.
        Project()
    End Sub

    Private Function GetNumber(ByVal key As String) As Double
        ' GetNumber uses en-CA with user overrides turned off, so the text parses the same way
        ' whatever the machine's regional settings are. It matches the culture that btnOK_Click
        ' writes with, so values round-trip through projValueUDT. Double.Parse throws
        ' FormatException on text that is not a number.
        Return Double.Parse(projValueUDT(key).ToString, New System.Globalization.CultureInfo("en-CA", False))
    End Function

    Private Sub SetCaptions()
        ' Only English is tested here, so every other language gets the French captions. btnOK
        ' takes no caption here.
        If Language = LanguageTypes.English Then
            Me.Text = "Projected Value"
            lblPurchasedDate.Text = "Purchase date"
            lblCurrSav.Text = "Amount at purchase"
            lblPOReqRt.Text = "Rate of return"
            lblPDValue.Text = "Projected value"
            btnCancel.Text = "Cancel"
        Else
            Me.Text = "Valeur projetée"
            lblPurchasedDate.Text = "Date d'achat"
            lblCurrSav.Text = "Montant à l'achat"
            lblPOReqRt.Text = "Taux de rendement"
            lblPDValue.Text = "Valeur projetée"
            btnCancel.Text = "Annuler"
        End If
    End Sub

    ''' <summary>
    ''' Whole and part years from purchase to illustration date: 10,000 at 5 % over two years give
    ''' 11,025.
    ''' </summary>
    Friend Sub Project()
        ' Dividing by 365.25 averages out leap years. For example, 548 days give about 1.5003
        ' years, so 10,000 at 5 % projects to about 10,759.
        Dim years As Double = (IllustrationDate - dpPurchasedDate.Value).TotalDays / 365.25
        ' A purchase date after the illustration date would make the span negative and shrink the
        ' amount. Clamping to zero makes the projected value equal the amount at purchase instead.
        If years < 0 Then years = 0
        ' The rate is entered in percent, so 5 means a factor of 1.05 a year. Math.Round to 2
        ' places rounds exact half cents to the even cent.
        txtPDValue.Value = Math.Round(txtCurrSav.Value * Math.Pow(1 + txtPOReqRt.Value / 100, years), 2)
    End Sub

    ''' <summary>
    ''' Validated fires only when focus leaves a valid entry. Typing alone does not refresh
    ''' txtPDValue until the focus moves.
    ''' </summary>
    Private Sub Entry_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCurrSav.Validated, txtPOReqRt.Validated, dpPurchasedDate.DateValueChanged
        Project()
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Project is run again so the txtPDValue written back matches the entries saved next to
        ' it.
        Project()
        ' This is the same culture and override setting as GetNumber, so the numbers written here
        ' parse again the next time the form loads.
        Dim ci As New System.Globalization.CultureInfo("en-CA", False)
        projValueUDT.ControlList("txtCurrSav") = txtCurrSav.Value.ToString(ci)
        projValueUDT.ControlList("txtPOReqRt") = txtPOReqRt.Value.ToString(ci)
        projValueUDT.ControlList("txtPDValue") = txtPDValue.Value.ToString(ci)
        ' The purchase date goes back as en-CA date text under the key dpPurchaseDate. This form
        ' takes its own starting date from the PurchaseDate argument, not from this key.
        projValueUDT.ControlList("dpPurchaseDate") = dpPurchasedDate.Value.ToString(ci)
        MyButton = DialogResult.OK
        ' Setting DialogResult on a modal form closes it and returns OK from ShowDialog. MyButton
        ' carries the same value for callers that read the field instead.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Nothing is written to projValueUDT here, so the caller's list keeps the values it had
        ' before the dialog opened.
        MyButton = DialogResult.Cancel
    End Sub

End Class
