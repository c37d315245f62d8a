''' <summary>
''' Lets the user set a province-specific unlocking amount and a receive/transfer choice, then
''' writes the values back into a shared sorted list of control values. The constructor stores the
''' list and settings, and Load fills the controls from the list. Load then caps and defaults
''' txtUnlockAmount based on the stored province and the portfolio allocation chosen on the
''' passed-in form. SetCaptions unpacks a temporary caption database, loads localized captions and
''' deletes the file. OK copies control values back into the list, and Mybutton tells the caller
''' which button closed the form.
''' </summary>
Public Class frmSpecialProv

    Private f As frmInvIll

    ''' <summary>
    ''' Only stores its arguments; nothing is read until Load runs, so every value must be valid
    ''' before the form is shown.
    ''' </summary>
    Public Sub New(ByVal Language As MiteTix.Controls.LanguageTypes, ByVal connectionString As String, ByVal TempFolder As String, ByVal MFSName As String, ByVal IllustrationDate As Date, ByRef specialprov As MiteTix.Utilities.UDTSortedList, ByVal myform As frmInvIll)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.Language = Language
        Me.connectionString = connectionString
        Me.TempFolder = TempFolder
        Me.MFSName = MFSName
        Me.IllustrationDate = IllustrationDate
        Me.specialprov = specialprov
        f = myform

    End Sub

    ''' <summary>
    ''' English is the default only until the constructor overwrites it with the caller's language.
    ''' </summary>
    Friend Language As MiteTix.Controls.LanguageTypes = MiteTix.Controls.LanguageTypes.English
    ''' <summary>
    ''' Default connection string, always replaced by the constructor's argument before SetCaptions
    ''' uses it.
    ''' </summary>
    Friend connectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Application.StartupPath.ToString & "\mfs.tmp; Jet OLEDB:database Password=YOUR_PASSWORD;"
    Friend TempFolder As String
    Friend MFSName As String
    Friend IllustrationDate As Date
    ''' <summary>
    ''' Keyed by control name; Load reads saved values from it and the OK button writes the edited
    ''' values back into it.
    ''' </summary>
    Public specialprov As New MiteTix.Utilities.UDTSortedList
    Public ogList As New MiteTix.Utilities.UDTSortedList
    'MyButton to determine which button was clicked
    Public Mybutton As DialogResult

    Private Sub frmSpecialProv_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Captions are loaded before the controls are filled from the list, so localized item
        ' lists exist when saved selections are applied.
        SetCaptions()
        specialprov.FillControls(Me)
        ' If neither radio button was saved, Transfer becomes the default choice.
        If specialprov("rbReceive") Is Nothing And specialprov("rbTransfer") Is Nothing Then
            rbTransfer.Checked = True
        End If
        ' Without a saved province there is no unlocking rule to apply, so the amount keeps its
        ' designer limits and the status bar explains why.
        If specialprov("cboClProv") Is Nothing Then
            StatusBar1.Panels(0).Text = "Not Available "
            Exit Sub
        End If
        ' Each of the four known province codes follows the same pattern and differs only in the
        ' percentage; any other code falls to the final Else.
        Dim currProv As String = specialprov("cboClProv")
        If currProv = "C_Alberta" Then
            Dim maxUnlockAmount As Integer
            ' Only the immediate-income allocation limits unlocking to a share of current savings.
            ' The product is assigned to an Integer, so it rounds: for 150001 × 0.25 = 37500.25,
            ' the cap becomes 37500.
            If f.cboPortfolioAlloc.SelectedChoiceID = "C_ImmediateIncome" Then

                'Alberta
                'CurrentSavings times 50%
                maxUnlockAmount = specialprov("txtCurrSav") * 0.50
                txtUnlockAmount.MinValue = 0
                txtUnlockAmount.MaxValue = maxUnlockAmount
                ' An absent or "0" saved amount is treated as unset and defaults to the full cap.
                ' For savings of 200000, this gives 100000.
                If specialprov("txtUnlockAmount") Is Nothing Or specialprov("txtUnlockAmount") = "0" Then
                    txtUnlockAmount.Value = maxUnlockAmount
                Else : txtUnlockAmount.Value = specialprov("txtUnlockAmount")
                End If

            Else
                ' Outside immediate income, a fixed ceiling of 10,000,000 applies, and an unset
                ' amount defaults to 0 rather than to the cap.
                maxUnlockAmount = 10000000
                txtUnlockAmount.MinValue = 0
                txtUnlockAmount.MaxValue = maxUnlockAmount
                If specialprov("txtUnlockAmount") Is Nothing Or specialprov("txtUnlockAmount") = "0" Then
                    txtUnlockAmount.Value = 0
                Else : txtUnlockAmount.Value = specialprov("txtUnlockAmount")
                End If
            End If
        ElseIf currProv = "C_Ontario" Then
            Dim maxUnlockAmount As Integer
            If f.cboPortfolioAlloc.SelectedChoiceID = "C_ImmediateIncome" Then
                'Ontario
                'CurrentSavings times 25%
                maxUnlockAmount = specialprov("txtCurrSav") * 0.25
                txtUnlockAmount.MinValue = 0
                txtUnlockAmount.MaxValue = maxUnlockAmount
                If specialprov("txtUnlockAmount") Is Nothing Or specialprov("txtUnlockAmount") = "0" Then
                    txtUnlockAmount.Value = maxUnlockAmount
                Else : txtUnlockAmount.Value = specialprov("txtUnlockAmount")
                End If
            Else
                maxUnlockAmount = 10000000
                txtUnlockAmount.MinValue = 0
                txtUnlockAmount.MaxValue = maxUnlockAmount
                If specialprov("txtUnlockAmount") Is Nothing Or specialprov("txtUnlockAmount") = "0" Then
                    txtUnlockAmount.Value = 0
                Else : txtUnlockAmount.Value = specialprov("txtUnlockAmount")
                End If
            End If

        ElseIf currProv = "C_Manitoba" Then
            Dim maxUnlockAmount As Integer
            If f.cboPortfolioAlloc.SelectedChoiceID = "C_ImmediateIncome" Then
                'Manitoba
                'CurrentSavings times 50%
                maxUnlockAmount = specialprov("txtCurrSav") * 0.5
                txtUnlockAmount.MinValue = 0
                txtUnlockAmount.MaxValue = maxUnlockAmount
                If specialprov("txtUnlockAmount") Is Nothing Or specialprov("txtUnlockAmount") = "0" Then
                    txtUnlockAmount.Value = maxUnlockAmount
                Else : txtUnlockAmount.Value = specialprov("txtUnlockAmount")
                End If
            Else
                maxUnlockAmount = 10000000
                txtUnlockAmount.MinValue = 0
                txtUnlockAmount.MaxValue = maxUnlockAmount
                If specialprov("txtUnlockAmount") Is Nothing Or specialprov("txtUnlockAmount") = "0" Then
                    txtUnlockAmount.Value = 0
                Else : txtUnlockAmount.Value = specialprov("txtUnlockAmount")
                End If
            End If

        ElseIf currProv = "C_NewBrunswick" Then
            Dim maxUnlockAmount As Integer
            If f.cboPortfolioAlloc.SelectedChoiceID = "C_ImmediateIncome" Then
                'New Brunswick
                'CurrentSavings times 25%
                maxUnlockAmount = specialprov("txtCurrSav") * 0.25
                txtUnlockAmount.MinValue = 0
                txtUnlockAmount.MaxValue = maxUnlockAmount
                If specialprov("txtUnlockAmount") Is Nothing Or specialprov("txtUnlockAmount") = "0" Then
                    txtUnlockAmount.Value = maxUnlockAmount
                Else : txtUnlockAmount.Value = specialprov("txtUnlockAmount")
                End If
            Else
                maxUnlockAmount = 10000000
                txtUnlockAmount.MinValue = 0
                txtUnlockAmount.MaxValue = maxUnlockAmount
                If specialprov("txtUnlockAmount") Is Nothing Or specialprov("txtUnlockAmount") = "0" Then
                    txtUnlockAmount.Value = 0
                Else : txtUnlockAmount.Value = specialprov("txtUnlockAmount")
                End If
            End If
        Else
            ' Provinces without a rule leave the amount limits untouched and show the unavailable
            ' message.
            StatusBar1.Panels(0).Text = "Not Available "
            Exit Sub
        End If
    End Sub

    Private Sub SetCaptions()

        ' Decompresses the MFSName archive from the startup folder into TempFolder\mfs.tmp. That
        ' file must exist before the caption calls below query the database.
        Dim myXceed As New MiteTix.Utilities.CMyXCeed
        MiteTix.Utilities.CMyXCeed.XCeedInit()
        MiteTix.Utilities.CMyXCeed.DoDecompress(Application.StartupPath & "\" & MFSName, (TempFolder & "\mfs.tmp"))
        LinkMessageTables(Application.StartupPath, TempFolder)

        TitleEx1.Language = Language
        TitleEx1.ConnectionString = connectionString
        TitleEx1.formName = Me.Name
        ' Loads the caption set for this form's name, then applies it to labels and list items in
        ' that order.
        TitleEx1.GetCaptionSet()
        TitleEx1.RefreshCaptions()
        TitleEx1.RefreshItems()

        Me.Text = TitleEx1.GetFormCaption

        ' Removes the temporary database once captions are in memory; any later caption lookup
        ' would need it unpacked again.
        System.IO.File.Delete(TempFolder & "\mfs.tmp")

    End Sub

    Private Sub btnSPCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSPCancel.Click

        ' Cancel leaves the list unchanged, so the caller can ignore the edits by checking
        ' Mybutton.
        Me.Mybutton = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub btnSPOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSPOk.Click
        ' Copies current control values into the list before closing, so the caller reads the
        ' edited amount and radio choice from it.
        specialprov.FillControlList(Me)
        Mybutton = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub txtUnlockAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUnlockAmount.TextChanged

    End Sub

    Private Sub txtUnlockAmount_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUnlockAmount.GotFocus
        ' Shows on focus the unlocking rule that Load applied for the same province codes, in
        ' English or French depending on Language.
        If specialprov("cboClProv") Is Nothing Then
            StatusBar1.Text = "Not Available "
            Exit Sub
        End If
        Dim currProv As String = specialprov("cboClProv")
        If currProv = "C_Alberta" Then
            If Language = MiteTix.Controls.LanguageTypes.English Then
                StatusBar1.Panels(0).Text = "50% Maximum Unlocking Provision"
            Else
                StatusBar1.Panels(0).Text = "Démobilisatin maximale de 50 %"
            End If
        ElseIf currProv = "C_Ontario" Then
            If Language = MiteTix.Controls.LanguageTypes.English Then
                StatusBar1.Panels(0).Text = "25% Maximum Unlocking Provision"
            Else
                StatusBar1.Panels(0).Text = "Démobilisatin maximale de 25 %"
            End If

        ElseIf currProv = "C_Manitoba" Then
            If Language = MiteTix.Controls.LanguageTypes.English Then
                StatusBar1.Panels(0).Text = "50% Maximum Unlocking Provision"
            Else
                StatusBar1.Panels(0).Text = "Démobilisatin maximale de 50 %"
            End If
        ElseIf currProv = "C_NewBrunswick" Then
            If Language = MiteTix.Controls.LanguageTypes.English Then
                ' New Brunswick's message adds a limit of three times the maximum withdrawal, but
                ' Load enforces only the 25% cap.
                StatusBar1.Panels(0).Text = "3 times the maximum withdrawal up to 25% Maximum Unlocking Provision"
            Else
                StatusBar1.Panels(0).Text = "3 fois le retrait maximum jusqu'à une démobilisatin maximale de 25 %"
            End If
        Else
            StatusBar1.Panels(0).Text = "Not Available "
            Exit Sub
        End If


    End Sub

    Private Sub txtUnlockAmount_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUnlockAmount.LostFocus

    End Sub


End Class
