' Manages three saved default input sets for this form, plus an external launch of a separate
' illustrator program and change handlers that rerun business rules. Each slot n (1 to 3) has two
' rows in the DefaultQuote table, n000 and n001. GetX001YN reports whether row n001 holds a
' non-null TV value. The open and save handlers choose between the two rows using that result and
' the DefaultCasenY flags. mnuDefaults_Select sets those flags each time the Defaults menu is
' selected, so their values depend on that handler having run first. LaunchInvIllustrator
' serializes the current control values to sessionCP.tmp in TempFolder, starts the other program
' on that file and closes this form.
#Region " Imports "

Imports System.Configuration
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Math
Imports System.Threading
Imports System.IO
Imports System.Xml.XPath
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.IO.IsolatedStorage
Imports MiteTix
Imports MiteTix.Controls
Imports MiteTix.Utilities

#End Region

Partial Public Class frmInvIll
    Inherits System.Windows.Forms.Form

#Region " Instance Variables "

#End Region

#Region " UI Controls "

#End Region

    ''' <summary>
    ''' Maps slot 1/2/3 to row 1001/2001/3001 and returns True only when that row exists and its TV
    ''' column is not DBNull. A missing row leaves the result at False. Any other slot number leaves
    ''' QuoteID at 0, so row 0 is queried. Only the first returned row is read. For example,
    ''' GetX001YN(2) runs "...WHERE QuoteID = 2001".
    ''' </summary>
    Friend Function GetX001YN(ByRef Defaultnumber As Integer) As Boolean
        Dim QuoteID As Integer
        Select Case Defaultnumber
            Case 1
                QuoteID = 1001
            Case 2
                QuoteID = 2001
            Case 3
                QuoteID = 3001
        End Select
        Dim QuoteSql As String = "SELECT * FROM DefaultQuote WHERE QuoteID = " & QuoteID
        Dim Quotecnn As New OleDbConnection(DefaultConnectionString)
        Quotecnn.Open()
        Dim cmd As New OleDbCommand(QuoteSql, Quotecnn)
        Dim dr As OleDbDataReader = cmd.ExecuteReader
        If dr.HasRows Then
            dr.Read()
            If dr("TV") Is DBNull.Value Then
                GetX001YN = False
            Else
                GetX001YN = True
            End If
        End If
        cmd = Nothing
        Quotecnn.Close()
        Quotecnn = Nothing
    End Function

    ''' <summary>
    ''' Returns the menu caption for a slot. Row n001 is tried first and row n000 is the fallback.
    ''' The DescriptionE or DescriptionF column is picked by Language. The result is an empty string
    ''' when neither row exists or Language is neither English nor French.
    ''' </summary>
    Friend Function Getdefaultdesnames(ByRef Defaultnumber As Integer) As String
        Dim QuoteID As Integer
        Dim Defaultdesnames As String = String.Empty
        Dim GMWBDeFaultID As Integer
        Select Case Defaultnumber
            Case 1
                QuoteID = 1000
                GMWBDeFaultID = 1001
            Case 2
                QuoteID = 2000
                GMWBDeFaultID = 2001
            Case 3
                QuoteID = 3000
                GMWBDeFaultID = 3001
        End Select
        Dim QuoteSql As String = "SELECT * FROM DefaultQuote WHERE QuoteID = " & GMWBDeFaultID
        Dim Quotecnn As New OleDbConnection(DefaultConnectionString)
        Quotecnn.Open()
        Dim cmd As New OleDbCommand(QuoteSql, Quotecnn)
        Dim dr As OleDbDataReader = cmd.ExecuteReader
        If dr.HasRows Then
            dr.Read()
            If Language = LanguageTypes.English Then
                Defaultdesnames = dr("DescriptionE")
            ElseIf Language = LanguageTypes.French Then
                Defaultdesnames = dr("DescriptionF")
            End If
        Else
            ' The first reader is closed before the fallback query because an OleDb connection
            ' allows only one open reader at a time.
            dr.Close()
            Dim mastersql As String = "select * from defaultquote where quoteid = " & QuoteID
            Dim mastercmd As New OleDbCommand(mastersql, Quotecnn)
            dr = mastercmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                If Language = LanguageTypes.English Then
                    Defaultdesnames = dr("DescriptionE")
                ElseIf Language = LanguageTypes.French Then
                    Defaultdesnames = dr("DescriptionF")
                End If
                mastercmd = Nothing
            End If
        End If

        cmd = Nothing
        Quotecnn.Close()
        Quotecnn = Nothing
        Return Defaultdesnames
    End Function

    ''' <summary>
    ''' Uses the same n001-then-n000 lookup as Getdefaultdesnames, but against
    ''' mapleConnectionString, and returns the QuoteID of the row found. The value is carried in a
    ''' string and converted to the Integer return type on exit. If row 2001 exists, slot 2 gives
    ''' 2001. If neither row exists, the result is 0.
    ''' </summary>
    Friend Function GetSettingClientID(ByRef Defaultnumber As Integer) As Integer
        Dim QuoteID As Integer
        Dim Defaultdesnames As String = String.Empty
        Dim GMWBDeFaultID As Integer
        Select Case Defaultnumber
            Case 1
                QuoteID = 1000
                GMWBDeFaultID = 1001
            Case 2
                QuoteID = 2000
                GMWBDeFaultID = 2001
            Case 3
                QuoteID = 3000
                GMWBDeFaultID = 3001
        End Select
        Dim QuoteSql As String = "SELECT * FROM DefaultQuote WHERE QuoteID = " & GMWBDeFaultID
        Dim Quotecnn As New OleDbConnection(mapleConnectionString)
        Quotecnn.Open()
        Dim cmd As New OleDbCommand(QuoteSql, Quotecnn)
        Dim dr As OleDbDataReader = cmd.ExecuteReader
        If dr.HasRows Then
            dr.Read()
            Defaultdesnames = dr("QuoteID")
        Else
            dr.Close()
            Dim mastersql As String = "select * from defaultquote where quoteid = " & QuoteID
            Dim mastercmd As New OleDbCommand(mastersql, Quotecnn)
            dr = mastercmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                Defaultdesnames = dr("quoteid")
                mastercmd = Nothing
            End If
        End If
        ' An empty or non-numeric value becomes "0" here, so the implicit conversion to Integer on
        ' return always has a number to convert.
        If IsNumeric(Defaultdesnames) Then
            Dim defaultnumber1 As Integer = Convert.ToInt32(Defaultdesnames)
            Defaultdesnames = defaultnumber1.ToString
        Else
            Defaultdesnames = "0"
        End If
        cmd = Nothing
        Quotecnn.Close()
        Quotecnn = Nothing
        Return Defaultdesnames
    End Function

    ''' <summary>
    ''' Rules are switched off while the stored values are loaded into the controls. They are then
    ''' run once with GeneralRule, followed by a recalculation. Because And does not short-circuit,
    ''' GetX001YN(1) queries the database even when DefaultCase1Y is False. Row 1001 is opened only
    ''' when both conditions hold; otherwise row 1000 is opened.
    ''' </summary>
    Private Sub mnuDefaultOpen1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDefaultOpen1.Click
        myBizRule.isRuleOn = False
        If DefaultCase1Y = True And GetX001YN(1) Then
            OpenDefaultFromDb(1001)
        Else
            OpenDefaultFromDb(1000)
        End If
        myBizRule.isRuleOn = True
        myBizRule.GeneralRule()
        CalculationI()
    End Sub

#Region "Default Menu Items Revision"

#Region "Menu Functions"
    ''' <summary>
    ''' e1 is the DefaultQuote row id. For the base rows 1000/2000/3000, the values are saved under
    ''' the fixed name "a" with no prompt. Any other id first asks for a description through
    ''' frmSaveQuoteDB. In both paths, the control values are gathered by FillControlList and stored
    ''' in ListArray under this form's name before the save call.
    ''' </summary>
    Private Sub SaveDefaultDataToDB(ByVal e1 As Integer)
        Dim GMWBDeFaultID As Integer = e1
        Dim mySaveToDB As New frmSaveQuoteDB(Language, connectionString, TempFolder, MFSName)
        If e1 = 1000 Or e1 = 2000 Or e1 = 3000 Then
            QuoteName = "a"
            Dim defaultSave = New QuoteSave()
            myUDT.FillControlList(Me)
            ControlList = myUDT.ControlList
            ListArray.Clear()
            ListArray.Add(Me.Name, ControlList)
            defaultSave.ListArray = ListArray
            ' Base rows always go through UpdateDefaultQuote, and rows n001 always go through
            ' SaveDefaultToDB in this branch.
            Dim quoteTitle = GetYYYYMMDD_DOB()
            Select Case GMWBDeFaultID
                Case 1000
                    defaultSave.UpdateDefaultQuote(agentConnectionString, DefaultConnectionString, GMWBDeFaultID, QuoteName, Me.txtClFName.Value, Me.txtClLName.Value, quoteTitle)
                Case 1001
                    defaultSave.SaveDefaultToDB(agentConnectionString, DefaultConnectionString, GMWBDeFaultID, QuoteName, Me.txtClFName.Value, Me.txtClLName.Value, quoteTitle)
                Case 2000
                    defaultSave.UpdateDefaultQuote(agentConnectionString, DefaultConnectionString, GMWBDeFaultID, QuoteName, Me.txtClFName.Value, Me.txtClLName.Value, quoteTitle)
                Case 2001
                    defaultSave.SaveDefaultToDB(agentConnectionString, DefaultConnectionString, GMWBDeFaultID, QuoteName, Me.txtClFName.Value, Me.txtClLName.Value, quoteTitle)
                Case 3000
                    defaultSave.UpdateDefaultQuote(agentConnectionString, DefaultConnectionString, GMWBDeFaultID, QuoteName, Me.txtClFName.Value, Me.txtClLName.Value, quoteTitle)
                Case 3001
                    defaultSave.SaveDefaultToDB(agentConnectionString, DefaultConnectionString, GMWBDeFaultID, QuoteName, Me.txtClFName.Value, Me.txtClLName.Value, quoteTitle)
            End Select
            ' After saving, change tracking is cleared and the quote is no longer marked as new.
            ResetChangeFlags()
            isNewedOne = False
            mySaveToDB.Dispose()
        Else
            ' Nothing is saved, and the flags stay unchanged, unless the dialog returns OK with a
            ' description that is not blank after trimming.
            If mySaveToDB.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                If mySaveToDB.Description.Trim.Length > 0 Then
                    QuoteName = mySaveToDB.Description.Trim
                    Dim defaultSave = New QuoteSave()
                    myUDT.FillControlList(Me)
                    ControlList = myUDT.ControlList
                    ListArray.Clear()
                    ListArray.Add(Me.Name, ControlList)
                    defaultSave.ListArray = ListArray
                    Dim quoteTitle = GetYYYYMMDD_DOB()
                    Select Case GMWBDeFaultID
                        Case 1000
                            defaultSave.UpdateDefaultQuote(agentConnectionString, DefaultConnectionString, GMWBDeFaultID, QuoteName, Me.txtClFName.Value, Me.txtClLName.Value, quoteTitle)
                        ' Each case value mixes an Integer and a Boolean, where True is -1 and
                        ' False is 0. If GetX001YN(1) is False, then Not False is -1, 1001 And -1
                        ' is 1001, and this case matches, so the row is saved. If it is True, this
                        ' case value becomes 0 and the next case (1001 And -1 = 1001) matches, so
                        ' the row is updated. The same pattern applies to 2001 and 3001.
                        Case Is = (1001 And Not GetX001YN(1))
                            defaultSave.SaveDefaultToDB(agentConnectionString, DefaultConnectionString, GMWBDeFaultID, QuoteName, Me.txtClFName.Value, Me.txtClLName.Value, quoteTitle)
                        Case 1001 And GetX001YN(1)
                            defaultSave.UpdateDefaultQuote(agentConnectionString, DefaultConnectionString, GMWBDeFaultID, QuoteName, Me.txtClFName.Value, Me.txtClLName.Value, quoteTitle)
                        Case 2000
                            defaultSave.UpdateDefaultQuote(agentConnectionString, DefaultConnectionString, GMWBDeFaultID, QuoteName, Me.txtClFName.Value, Me.txtClLName.Value, quoteTitle)
                        Case Is = (2001 And Not GetX001YN(2))
                            defaultSave.SaveDefaultToDB(agentConnectionString, DefaultConnectionString, GMWBDeFaultID, QuoteName, Me.txtClFName.Value, Me.txtClLName.Value, quoteTitle)
                        Case 2001 And GetX001YN(2)
                            defaultSave.UpdateDefaultQuote(agentConnectionString, DefaultConnectionString, GMWBDeFaultID, QuoteName, Me.txtClFName.Value, Me.txtClLName.Value, quoteTitle)
                        Case 3000
                            defaultSave.UpdateDefaultQuote(agentConnectionString, DefaultConnectionString, GMWBDeFaultID, QuoteName, Me.txtClFName.Value, Me.txtClLName.Value, quoteTitle)
                        Case Is = (3001 And Not GetX001YN(3))
                            defaultSave.SaveDefaultToDB(agentConnectionString, DefaultConnectionString, GMWBDeFaultID, QuoteName, Me.txtClFName.Value, Me.txtClLName.Value, quoteTitle)
                        Case 3001 And GetX001YN(3)
                            defaultSave.UpdateDefaultQuote(agentConnectionString, DefaultConnectionString, GMWBDeFaultID, QuoteName, Me.txtClFName.Value, Me.txtClLName.Value, quoteTitle)

                    End Select
                    ResetChangeFlags()
                    isNewedOne = False
                End If
            End If
            mySaveToDB.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Asks for a description and, when one is given, stores it in QuoteName. It then calls
    ''' SaveDefaultDataToDB with 1 and then SaveUserDataToDB.
    ''' </summary>
    Private Sub SaveDefaultQuoteToDb()
        Dim mySaveToDB As New frmSaveQuoteDB(Language, connectionString, TempFolder, MFSName)
        If mySaveToDB.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            If mySaveToDB.Description.Trim.Length > 0 Then
                QuoteName = mySaveToDB.Description.Trim
                SaveDefaultDataToDB(1)
                SaveUserDataToDB()
            End If
        End If
        mySaveToDB.Dispose()
    End Sub

    ''' <summary>
    ''' Maps slot 1/2/3 to row 1001/2001/3001 and passes that id to DeleteDefaultQuote; any other
    ''' value is passed through unchanged. Row n000 is not touched. Once row n001 is gone, GetX001YN
    ''' returns False and the open handlers fall back to n000.
    ''' </summary>
    Private Sub RestoreFactoryDefault(ByVal quoteid As Integer)
        Dim defaultSave = New QuoteSave()
        Select Case quoteid
            Case 1
                quoteid = 1001
            Case 2
                quoteid = 2001
            Case 3
                quoteid = 3001
        End Select
        defaultSave.DeleteDefaultQuote(DefaultConnectionString, quoteid)
    End Sub
#End Region


    ''' <summary>
    ''' DefaultCase1Y is set by mnuDefaults_Select. False targets base row 1000 and True targets row
    ''' 1001.
    ''' </summary>
    Private Sub mnuDefaultSave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDefaultSave1.Click
        If DefaultCase1Y = False Then
            SaveDefaultDataToDB(1000)
        ElseIf DefaultCase1Y = True Then
            SaveDefaultDataToDB(1001)
        End If
    End Sub

    Private Sub mnuFactory1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFactory1.Click
        RestoreFactoryDefault(1)
    End Sub

    ''' <summary>
    ''' Works the same way as slot 1, using rows 2001/2000 and DefaultCase2Y.
    ''' </summary>
    Private Sub mnuDefaultOpen2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDefaultOpen2.Click
        myBizRule.isRuleOn = False
        If DefaultCase2Y = True And GetX001YN(2) Then
            OpenDefaultFromDb(2001)
        Else
            OpenDefaultFromDb(2000)
        End If
        myBizRule.isRuleOn = True
        myBizRule.GeneralRule()
        CalculationI()
    End Sub

    ''' <summary>
    ''' Works the same way as slot 1, using rows 3001/3000 and DefaultCase3Y.
    ''' </summary>
    Private Sub mnuDefaultOpen3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDefaultOpen3.Click
        myBizRule.isRuleOn = False
        If DefaultCase3Y = True And GetX001YN(3) Then
            OpenDefaultFromDb(3001)
        Else
            OpenDefaultFromDb(3000)
        End If
        myBizRule.isRuleOn = True
        myBizRule.GeneralRule()
        CalculationI()
    End Sub

    ''' <summary>
    ''' Works the same way as mnuDefaultSave1_Click, using rows 2000/2001.
    ''' </summary>
    Private Sub mnuDefaultSave2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDefaultSave2.Click
        If DefaultCase2Y = False Then
            SaveDefaultDataToDB(2000)
        ElseIf DefaultCase2Y = True Then
            SaveDefaultDataToDB(2001)
        End If
    End Sub

    ''' <summary>
    ''' Works the same way as mnuDefaultSave1_Click, using rows 3000/3001.
    ''' </summary>
    Private Sub mnuDefaultSave3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDefaultSave3.Click
        If DefaultCase3Y = False Then
            SaveDefaultDataToDB(3000)
        ElseIf DefaultCase3Y = True Then
            SaveDefaultDataToDB(3001)
        End If
    End Sub

    Private Sub mnuFactory2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFactory2.Click
        RestoreFactoryDefault(2)
    End Sub

    Private Sub mnuFactory3_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFactory3.Disposed

    End Sub

    Private Sub mnuFactory3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFactory3.Click
        RestoreFactoryDefault(3)
    End Sub

    ''' <summary>
    ''' Only disables open items whose slot passes GetdefaultYN; nothing is re-enabled here.
    ''' </summary>
    Private Sub mnuDefaults_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDefaults.Click
        If GetdefaultYN(1) Then
            mnuDefaultOpen1.Enabled = False
        End If
        If GetdefaultYN(2) Then
            mnuDefaultOpen2.Enabled = False
        End If
        If GetdefaultYN(3) Then
            mnuDefaultOpen3.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Runs whenever the Defaults menu is selected. For each slot it sets the open item's enabled
    ''' state and its DefaultCasenY flag from GetdefaultYN. The caption comes from
    ''' Getdefaultdesnames whichever way the check goes. Every check opens its own database
    ''' connection.
    ''' </summary>
    Private Sub mnuDefaults_Select(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDefaults.Select
        If Not GetdefaultYN(1) Then
            mnuDefaultOpen1.Enabled = False
            mnuDefaultOpen1.Text = Me.Getdefaultdesnames(1)
            DefaultCase1Y = False
        Else
            mnuDefaultOpen1.Enabled = True
            mnuDefaultOpen1.Text = Me.Getdefaultdesnames(1)
            DefaultCase1Y = True
        End If
        If Not GetdefaultYN(2) Then
            mnuDefaultOpen2.Enabled = False
            mnuDefaultOpen2.Text = Me.Getdefaultdesnames(2)
            DefaultCase2Y = False
        Else
            mnuDefaultOpen2.Enabled = True
            mnuDefaultOpen2.Text = Me.Getdefaultdesnames(2)
            DefaultCase2Y = True
        End If
        If Not GetdefaultYN(3) Then
            mnuDefaultOpen3.Enabled = False
            mnuDefaultOpen3.Text = Me.Getdefaultdesnames(3)
            DefaultCase3Y = False
        Else
            mnuDefaultOpen3.Enabled = True
            mnuDefaultOpen3.Text = Me.Getdefaultdesnames(3)
            DefaultCase3Y = True
        End If
        ' These factory-item settings are overwritten by the GetX001YN block below.
        If Not GetdefaultYN(1) Then
            mnuFactory1.Enabled = False
        Else
            mnuFactory1.Enabled = True
        End If
        If Not GetdefaultYN(2) Then
            mnuFactory2.Enabled = False
        Else
            mnuFactory2.Enabled = True
        End If
        If Not GetdefaultYN(3) Then
            mnuFactory3.Enabled = False
        Else
            mnuFactory3.Enabled = True
        End If

        ' These assignments run last, so the factory items end up enabled exactly when row n001
        ' has a non-null TV value, that is, when there is a stored variant to delete.
        If GetX001YN(1) Then
            mnuFactory1.Enabled = True
        Else
            mnuFactory1.Enabled = False
        End If
        If GetX001YN(2) Then
            mnuFactory2.Enabled = True
        Else
            mnuFactory2.Enabled = False
        End If
        If GetX001YN(3) Then
            mnuFactory3.Enabled = True
        Else
            mnuFactory3.Enabled = False
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Before the dialog opens, the current cboClProv and txtCurrSav entries in specialprov are
    ''' refreshed by removing any existing entry and adding it again. This way the dialog sees the
    ''' controls' present values rather than earlier ones.
    ''' </summary>
    Private Sub btnSpecialProv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpecialProv.Click
        Dim specialfrm As frmSpecialProv
        If specialprov.ControlList Is Nothing Then
            Dim tempudt As New UDTSortedList
            specialprov.AddItem2(cboClProv)
            specialprov.AddItem2(txtCurrSav)
        Else
            If specialprov("cboClProv") Is Nothing Then
                specialprov.AddItem2(cboClProv)
            Else
                specialprov.RemoveItem(cboClProv)
                specialprov.AddItem2(cboClProv)
            End If
            If specialprov("txtCurrSav") Is Nothing Then
                specialprov.AddItem2(txtCurrSav)
            Else
                specialprov.RemoveItem(txtCurrSav)
                specialprov.AddItem2(txtCurrSav)
            End If
        End If

        ' The dialog receives specialprov and this form. After it closes, its specialprov replaces
        ' the form's own copy.
        specialfrm = New frmSpecialProv(Language, connectionString, TempFolder, MFSName, IllustrationDate, specialprov, Me)
        specialfrm.Language = Language
        specialfrm.ShowDialog(Me)

        ' The button shows the first ImageList2 image only when the unlock amount is nonzero.
        ' Otherwise the image is cleared, which is the same state ResetLockProv sets.
        If specialfrm.specialprov("txtUnlockAmount") = 0 Or specialfrm.specialprov("txtUnlockAmount") Is Nothing Then
            btnSpecialProv.Image = Nothing
        ElseIf specialfrm.specialprov("txtUnlockAmount") <> 0 Then
            btnSpecialProv.Image = ImageList2.Images(0)
        End If

        specialprov = specialfrm.specialprov
        specialfrm.Dispose()
    End Sub

    ''' <summary>
    ''' A purchase date change reruns the general rules first, then the purchase-date handler named
    ''' for COOP.
    ''' </summary>
    Private Sub dpPurchaseDate_DateValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dpPurchaseDate.DateValueChanged
        myBizRule.GeneralRule()
        myBizRule.OnpurchasedateChangeCOOP()

    End Sub

    ''' <summary>
    ''' Enter stores the value on arrival in myval, and TextChanged keeps mycurval current.
    ''' LostFocus compares the two to tell whether the amount was edited during this visit to the
    ''' box.
    ''' </summary>
    Private Sub txtCurrSav_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCurrSav.TextChanged
        mycurval = txtCurrSav.Text
    End Sub

    ''' <summary>
    ''' The unlock provision is reset only for company COOP, while rules are on, when the value
    ''' changed, and when the portfolio choice is C_ImmediateIncome.
    ''' </summary>
    Private Sub txtCurrSav_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCurrSav.LostFocus
        If Company = "COOP" Then
            If myBizRule.isRuleOn = True And mycurval <> myval Then
                If cboPortfolioAlloc.SelectedChoiceID = "C_ImmediateIncome" Then
                    ResetLockProv()
                End If
            End If

        End If
    End Sub

    Private Sub txtCurrSav_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCurrSav.Enter
        myval = txtCurrSav.Text
    End Sub

    ''' <summary>
    ''' Drops the stored unlock amount from specialprov and clears the button image. If no unlock
    ''' amount is stored, it does nothing.
    ''' </summary>
    Private Sub ResetLockProv()
        If specialprov("txtUnlockAmount") Is Nothing Then
            Exit Sub
        Else
            ' A temporary control is built with only its Name set so that it can be passed to
            ' RemoveItem for the txtUnlockAmount entry.
            Dim txtUnlockAmount As New TextBoxNumber
            txtUnlockAmount.Name = "txtUnlockAmount"
            specialprov.RemoveItem(txtUnlockAmount)

            btnSpecialProv.Image = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Reads the program path from the InvIllustratorPath app setting. Three outcomes show an error
    ''' and stop: a missing file, an already running process named InvIllustrator, or a failure when
    ''' starting it.
    ''' </summary>
    Private Sub LaunchInvIllustrator()
        Dim invIllPath As String = System.Configuration.ConfigurationManager.AppSettings("InvIllustratorPath").ToString
        ' A path starting with ".." is resolved against the startup folder. For example,
        ' "..\x.exe" becomes StartupPath\..\x.exe, with backslashes replaced by the platform's
        ' separator.
        If invIllPath.Substring(0, 2) = ".." Then
            invIllPath = (Application.StartupPath & "\" & invIllPath).Replace("\"c, IO.Path.DirectorySeparatorChar)
        End If
        If File.Exists(invIllPath) Then
            Dim invIllProcess = New Process
            Dim n = Process.GetProcessesByName("InvIllustrator")
            If n.GetUpperBound(0) <> -1 Then
                ShowRule6Error()
                Exit Sub
            End If
            isLaunchingInvIll = True

            myUDT.FillControlList(Me)

            ' Only when there are unsaved changes is the Yes/No/Cancel prompt shown. Yes saves
            ' either to the database or to a file, depending on the SaveToDB config value. No
            ' continues without saving. Cancel, or any exception while prompting, stops the
            ' launch. When nothing changed, isLaunchCancelled keeps the value it already had.
            CheckChanges()
            If isChanged = True Then
                Dim myFrm As Form = New frmYesNoSwitch(Language, connectionString, TempFolder, MFSName)
                Try

                    Select Case myFrm.ShowDialog(Me)
                        Case Windows.Forms.DialogResult.Yes
                            If ConfigSetting.GetConfigValue("SaveToDB").ToUpper = "ON" Then
                                SaveAsQuoteToDB()
                            Else
                                SaveAsQuote()
                            End If
                            isLaunchCancelled = False
                        Case Windows.Forms.DialogResult.No
                            isLaunchCancelled = False
                        Case Windows.Forms.DialogResult.Cancel
                            isLaunchCancelled = True
                    End Select
                Catch ex As Exception
                    Debug.WriteLine("frmInvIll_Closing")
                    isLaunchCancelled = True
                End Try

                myFrm.Dispose()
            End If

            ' Session data is saved whether or not the launch goes ahead.
            SaveSessionData()
            If isLaunchCancelled = False Then
                Dim myProcess As Process = Nothing
                ' The shuffle file has to be written before the process starts, because the
                ' process is handed sessionCP.tmp as its first argument. The second argument is 1
                ' for English and 2 otherwise.
                SaveShuffleData()
                Try
                    myProcess = New Process
                    myProcess.StartInfo.FileName = invIllPath
                    If Language = LanguageTypes.English Then
                        myProcess.StartInfo.Arguments = "sessionCP.tmp 1"
                    Else
                        myProcess.StartInfo.Arguments = "sessionCP.tmp 2"
                    End If
                    myProcess.Start()
                    Thread.Sleep(3000)
                    ResetChangeFlags()
                    Me.Close()
                Catch ex As Exception
                    ' If the start fails, an error is shown and this form stays open.
                    ShowRule9Error()
                End Try
            End If

        Else
            ShowRule7Error()
        End If
    End Sub

    Private Sub SaveShuffleData()
        SerializeShuffleData(TempFolder & "\sessionCP.tmp")
    End Sub

    ''' <summary>
    ''' Collects the control values, remaps some of them with MapGMWBControls, and writes the list
    ''' in binary form to filename. Change tracking is then cleared.
    ''' </summary>
    Private Sub SerializeShuffleData(ByVal filename As String)
        Dim shuffleSave = New QuoteSave()
        myUDT.FillControlList(Me)

        MapGMWBControls()
        ControlList = myUDT.ControlList
        ListArray.Clear()
        ListArray.Add(Me.Name, ControlList)
        shuffleSave.ListArray = ListArray
        shuffleSave.SaveToFile(filename, SerializeFileType.Binary)
        ResetChangeFlags()
        isNewedOne = False
    End Sub

    ''' <summary>
    ''' Rewrites the collected values into the form the other program reads. The payout radio
    ''' buttons become a cboCalcWhat choice, year-based deposit ends become ages, and the lifetime
    ''' income choice becomes C_Calculate.
    ''' </summary>
    Private Sub MapGMWBControls()
        If myUDT.ControlList("rdoPayoutOnly").ToString.ToUpper = "TRUE" Then
            myUDT.ControlList.Add(cboCalcWhat.Name, "C_ImmediateIncome")
        ElseIf myUDT.ControlList("rdoAccumPayout").ToString.ToUpper = "TRUE" Then
            myUDT.ControlList.Add(cboCalcWhat.Name, "C_FutureIncome")
        End If

        If myUDT.ControlList(cboDpstEndAt.Name).ToString = "C_Year" Then
            ' When deposits end by year, the age is the start-date year minus the year of
            ' txtClAge's value, plus the years, minus 1. For example, a gap of 60 with 10 years
            ' gives "70" - 1 = 69; VB converts the string back to a number for the subtraction.
            myUDT.ControlList(txtSubDepEndAge.Name) = (CDbl(dpIPDDpstStartDate.Value.Year - txtClAge.Value.Year) + txtSubDepEndYear.Value).ToString - 1
            myUDT.ControlList(txtIncAtAge.Name) = (CDbl(dpIPDDpstStartDate.Value.Year - txtClAge.Value.Year) + txtIncAtYear.Value).ToString - 1
        End If
        'Map because shuffle doesn't have lifetime
        If myUDT.ControlList(cboInitInc.Name).ToString = "C_WM_LifeTimeAmt" Then
            myUDT.ControlList(cboInitInc.Name) = "C_Calculate"
        End If
    End Sub

    ''' <summary>
    ''' Each of these selection changes reruns the general business rules so that dependent controls
    ''' stay consistent.
    ''' </summary>
    Private Sub rdoAccumPayout_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoAccumPayout.CheckedChanged
        myBizRule.GeneralRule()
    End Sub

    Private Sub rdoPayoutOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoPayoutOnly.CheckedChanged
        myBizRule.GeneralRule()

    End Sub

    Private Sub cboDpstEndAt_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDpstEndAt.SelectedIndexChanged
        myBizRule.GeneralRule()
    End Sub

    Private Sub chkSbsqtDpsts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSbsqtDpsts.CheckedChanged

        myBizRule.GeneralRule()
    End Sub

    ''' <summary>
    ''' Despite its name, this handler is wired to cboInitInc through its Handles clause.
    ''' </summary>
    Private Sub cboWithdrawalMethod_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboInitInc.SelectedIndexChanged
        myBizRule.GeneralRule()
    End Sub

    Private Sub cboSqnsOfReturns_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSqnsOfReturns.SelectedIndexChanged
        myBizRule.GeneralRule()

    End Sub

    Private Sub btnHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHistory.Click
        CollectGarbage()
        Dim returns As Integer = 0
        ' Index 0 and no selection (-1) both map to 0. A later index k maps to k - 1; for example,
        ' index 3 gives 2.
        If cboSqnsOfReturns.SelectedIndex > 0 Then
            returns = cboSqnsOfReturns.SelectedIndex - 1
        End If
        Dim ieFrm As frmSOR
        ' Opens the returns history dialog with the SOR.CSD source, the current sequence and
        ' description texts, iSORYear and the portfolio index.
        ieFrm = New frmSOR(Language, connectionString, TempFolder, MFSName, "SOR.CSD", cboSqnsOfReturns.Text, cboSORDesc.Text, iSORYear, "Source name", returns, cboPortfolioAlloc.SelectedIndex)
        ieFrm.ShowDialog(Me)
        ieFrm.Dispose()
        ieFrm = Nothing
        CollectGarbage()
    End Sub

    Private Sub GetCSDClassType(ByVal PortfolioAlloc As String, ByVal SOR As String)
    End Sub

End Class
