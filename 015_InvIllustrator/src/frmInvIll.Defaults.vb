' Manages three numbered default-quote slots kept in a DefaultQuote table, where slot N has a base
' row with QuoteID N000 and a user-saved row with QuoteID N001. mnuDefaults_Select queries both
' rows for each slot to label and enable the Open and Factory menu items and to set the
' DefaultCaseNY flags. The Open, Save and Factory handlers read those flags, so their choice
' between N000 and N001 follows the most recent Select. The same partial class also links Access
' tables through DAO, launches the user guide with index-file arguments and exchanges values with
' the projected-value dialog.
Option Strict Off
Option Explicit On
Imports MiteTix.Utilities
Imports MiteTix.Controls
Imports System.Data.OleDb
Imports System.Threading

Partial Public Class frmInvIll
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Connection used for every DefaultQuote lookup, save and delete here except
    ''' GetSettingClientID; it is read but not assigned in this part of the class.
    ''' </summary>
    Dim DefaultConnectionString As String

    ''' <summary>
    ''' Folder holding the agentclient.csm and maple.csm databases; the user guide handler also
    ''' derives the index-file paths from it.
    ''' </summary>
    Dim PermFolder As String
    ''' <summary>
    ''' Executables started by mnuUserGuide_Click; the English one is used when Language is English,
    ''' the French one for every other language.
    ''' </summary>
    Dim UserGuideENG As String
    Dim UserGuideFR As String
    ''' <summary>
    ''' Passed through unchanged to the constructors of frmOK and frmSaveQuoteDB.
    ''' </summary>
    Dim MFSName As String

    ''' <summary>
    ''' One flag per slot, set by mnuDefaults_Select to True when the slot's N000 row has a non-null
    ''' TV. They stay False until Select first runs, so Save then targets N000 and Open looks only
    ''' at N000.
    ''' </summary>
    Public DefaultCase1Y As Boolean
    Public DefaultCase2Y As Boolean
    Public DefaultCase3Y As Boolean

    ''' <summary>
    ''' Replaces targetTable in the target database with a link to sourceTable in the source
    ''' database. The old definition is deleted first so that appending the new one does not clash
    ''' with an existing name. The new TableDef has no local fields; its SourceTableName and Connect
    ''' string are set before Append, and together they make it a linked table.
    ''' </summary>
    Sub LinkTable(ByVal sourceDBName As String, ByVal sourceTable As String, ByVal sourcePwd As String, ByVal targetDBName As String, ByVal targetTable As String, ByVal tartgetPwd As String)
        Dim db As DAO.Database
        Dim myEngine As New DAO.DBEngineClass()
        Dim table As DAO.TableDef
        Dim ws As DAO.Workspace

        ' Workspace 0 is the engine's default workspace; it is closed after the database.
        ws = myEngine.Workspaces(0)

        db = myEngine.OpenDatabase(targetDBName, False, False, "MS Access;PWD=" & tartgetPwd)
        Try
            ' Any failure is swallowed, which lets the first link succeed when the table is not
            ' yet defined in the target.
            db.TableDefs.Delete(targetTable)
        Catch exp As Exception

        End Try
        table = db.CreateTableDef(targetTable, , , )

        table.SourceTableName = sourceTable
        table.Connect = ";DATABASE=" & sourceDBName & ";PWD=" & sourcePwd
        db.TableDefs.Append(table)
        db.Close()
        ws.Close()
    End Sub

    ''' <summary>
    ''' Runs only when the SaveToDB setting is "ON", in any letter case, because of ToUpper. It then
    ''' links the Agent, Client and LastCase tables from agentclient.csm into maple.csm under the
    ''' same names, each through one LinkTable call.
    ''' </summary>
    Sub RefreshAgentClientTable()
        If ConfigSetting.GetConfigValue("SaveToDB").ToUpper = "ON" Then
            Dim AgentClientDBName As String = PermFolder & "\agentclient.csm"
            Dim DBPwd1 As String
            Dim MapleDBName As String = PermFolder & "\maple.csm"
            Dim DBPwd2 As String

            DBPwd1 = "<agent-client-db-password>"
            DBPwd2 = "<maple-db-password>"

            LinkTable(AgentClientDBName, "Agent", DBPwd1, MapleDBName, "Agent", DBPwd2)
            LinkTable(AgentClientDBName, "Client", DBPwd1, MapleDBName, "Client", DBPwd2)
            LinkTable(AgentClientDBName, "LastCase", DBPwd1, MapleDBName, "LastCase", DBPwd2)
        End If
    End Sub

    Private Sub txtClAge_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtClAge.Load

    End Sub

    Private Sub txtSubDepEndAge_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSubDepEndAge.TextChanged

    End Sub

    ''' <summary>
    ''' Starts the file with the "open" verb so the program registered for its type opens it, in a
    ''' normal window.
    ''' </summary>
    Private Sub OpenSomething(ByVal fileName As String)
        Dim myProcess As New Process
        myProcess.StartInfo.FileName = fileName
        myProcess.StartInfo.Verb = "open"
        myProcess.StartInfo.WindowStyle = ProcessWindowStyle.Normal
        myProcess.Start()
    End Sub

    Private Sub sbar_PanelClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.StatusBarPanelClickEventArgs) Handles sbar.PanelClick
    End Sub

    ''' <summary>
    ''' Each part is formatted as a number rather than through a date pattern, so the result is
    ''' always day/month/year whatever the current culture is. Day 5 and month 9 come out as "05"
    ''' and "09", and the year is padded to four digits.
    ''' </summary>
    Private Function GetDDMMYYYY(ByVal d As DateTime) As String
        Dim myDateText As String
        Dim myYear As String
        Dim myMonth As String
        Dim myDay As String
        myYear = Format(d.Year, "0000")
        myMonth = Format(d.Month, "00")
        myDay = Format(d.Day, "00")
        myDateText = myDay & "/" & myMonth & "/" & myYear
        Return myDateText
    End Function

    ''' <summary>
    ''' Builds the argument string "Lang=0;" for English or "Lang=1;" otherwise, followed by
    ''' "File=&lt;...index.csf&gt;;FileF=&lt;...indexf.csf&gt;;". It then starts the guide matching
    ''' the language and shows an error dialog if the start fails.
    ''' </summary>
    Private Sub mnuUserGuide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUserGuide.Click
        Dim myUserguideProcess As New Process
        Dim mylongTempFolder As String
        Dim mylongPermFolder As String
        Dim mylong As String
        Dim indexFile As String
        Dim tmpFile As String
        mylongPermFolder = FixReadingPath(PermFolder)
        mylongTempFolder = FixReadingPath(TempFolder)
        mylong = String.Empty
        indexFile = String.Empty
        tmpFile = String.Empty

        Dim i As Integer
        Dim myarray() As String

        Dim j As Integer
        Dim myarray2() As String
        ' Keeps every split element up to two below the upper bound, which drops the last two. For
        ' "C:\App\Perm\" the split gives "C:", "App", "Perm" and "", so only "C:" and "App" are
        ' rejoined.
        myarray = mylongPermFolder.Split("\"c)
        For i = 0 To myarray.GetUpperBound(0) - 2
            If i = 0 Then
                mylong = mylong & myarray(i)
            Else
                mylong = mylong & "\" & myarray(i)
            End If

        Next
        ' Repeats the same trimming for the second path; the two differ only in the index file
        ' name appended below.
        myarray2 = mylongPermFolder.Split("\"c)
        For j = 0 To myarray2.GetUpperBound(0) - 2
            If j = 0 Then
                indexFile = indexFile & myarray2(j)
            Else
                indexFile = indexFile & "\" & myarray2(j)
            End If

        Next
        mylong = mylong & "Presentations\Temp\indexf.csf;"
        indexFile = indexFile & "Presentations\Temp\index.csf;"
        ' Both appended names already end in ";", so the pieces concatenate into
        ' semicolon-separated key=value pairs.
        tmpFile = "File=" & indexFile & "FileF=" & mylong

        If Language = LanguageTypes.English Then
            myUserguideProcess.StartInfo.FileName = UserGuideENG
            FixReadingPath(PermFolder)
            FixReadingPath(TempFolder)
            myUserguideProcess.StartInfo.Arguments = "Lang=0;" & tmpFile


        Else
            myUserguideProcess.StartInfo.FileName = UserGuideFR
            myUserguideProcess.StartInfo.Arguments = "Lang=1;" & tmpFile
        End If
        ' Start throws if the executable cannot be found or launched. The exception derives from
        ' SystemException, so this handler catches it.
        Try
            myUserguideProcess.StartInfo.Verb = "open"

            myUserguideProcess.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            myUserguideProcess.Start()

        Catch exp As System.SystemException
            ' The dialog caption is set only for English and French and is otherwise left as frmOK
            ' sets it. The dialog is disposed explicitly because a form shown with ShowDialog is
            ' not disposed when it closes.
            Dim msgBox As New frmOK(Language, connectionString, TempFolder, MFSName, "UserGuideError")


            If Language = LanguageTypes.English Then
                msgBox.Text = "did not find the user guide exe"

            ElseIf Language = LanguageTypes.French Then
                msgBox.Text = "fr:did not find the userguide exe"
            End If

            msgBox.ShowDialog(Me)
            msgBox.Dispose()
        End Try

    End Sub

    Private Sub dpDepositStartDate_DateValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dpDepositStartDate.DateValueChanged
        ' Any change to the deposit start date re-runs the limit rule straight away.
        myBizRule.LimitRule()
    End Sub

    Private Sub dpIncomeStartDate_DateValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dpIncomeStartDate.DateValueChanged
        ' The age is recomputed before LimitRule, so the age field is already current when the
        ' rule runs.
        UpdateIncomeStartAge()
        myBizRule.LimitRule()
    End Sub

    Private Sub dpDepositStartDate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dpDepositStartDate.Load

    End Sub

    Private Sub dpIncomeStartDate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dpIncomeStartDate.Load

    End Sub

    Private Sub dpIncomeStartDate_ValidationSucceeded(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dpIncomeStartDate.ValidationSucceeded
        CheckIncomeStartDate()
    End Sub

    ''' <summary>
    ''' Derives the age at income start by subtracting calendar years only. Month and day are
    ''' ignored, so a start in the year after the birth year yields 1 even if less than twelve
    ''' months separate the two dates. Nothing changes while the date control is hidden.
    ''' </summary>
    Private Sub UpdateIncomeStartAge()

        If dpIncomeStartDate.Visible Then
            Dim IncomeStartAge As Integer
            IncomeStartAge = dpIncomeStartDate.Value.Year - txtClAge.Value.Year

            txtIncAtAge.Value = IncomeStartAge
        End If
    End Sub

    Private Sub txtClAge2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtClAge2.TextChanged


    End Sub

    Private Sub txtIncAtAge_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtIncAtAge.TextChanged
    End Sub

    Private Sub txtEndFdAtAge_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEndFdAtAge.Enter
        ' Debug.WriteLine is conditional on the DEBUG symbol, so in a release build this handler
        ' does nothing.
        Debug.WriteLine(txtEndFdAtAge.Text)
        Debug.WriteLine(txtEndFdAtAge.Value)
    End Sub

    ''' <summary>
    ''' Tells whether slot 1, 2 or 3 has its base N000 row with a non-null TV value. Any other
    ''' number leaves QuoteID at 0, which is then queried as is. Without a matching row the result
    ''' stays at its default of False. The parameter is ByRef but is never written.
    ''' </summary>
    Friend Function GetdefaultYN(ByRef Defaultnumber As Integer) As Boolean

        Dim QuoteID As Integer
        Select Case Defaultnumber
            Case 1
                QuoteID = 1000
            Case 2
                QuoteID = 2000
            Case 3
                QuoteID = 3000
        End Select

        Dim definitionYN As Boolean
        Dim query As String

        Dim cmd As OleDbCommand
        Dim conn As OleDbConnection
        Dim dr As OleDbDataReader


        query = "SELECT * FROM DefaultQuote WHERE QuoteID = " & QuoteID

        conn = New OleDbConnection(DefaultConnectionString)
        conn.Open()

        cmd = New OleDbCommand(query, conn)
        dr = cmd.ExecuteReader()


        ' Only the first row is read; a null TV counts as "no default", just like a missing row.
        If dr.HasRows Then
            dr.Read()
            If dr.Item("TV") Is System.DBNull.Value Then
                definitionYN = False
            Else
                definitionYN = True
            End If
        End If
        cmd = Nothing

        ' Closing the connection also ends the reader that is still open on it.
        conn.Close()
        conn = Nothing

        Return definitionYN


    End Function

    ''' <summary>
    ''' Same lookup as GetdefaultYN, but on the N001 row: it returns True only when a user-saved
    ''' default exists for the slot and its TV is non-null. Open, Save and the Factory menu state
    ''' all branch on this result.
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

        Dim definitionYN As Boolean
        Dim query As String

        Dim cmd As OleDbCommand
        Dim conn As OleDbConnection
        Dim dr As OleDbDataReader


        query = "SELECT * FROM DefaultQuote WHERE QuoteID = " & QuoteID

        conn = New OleDbConnection(DefaultConnectionString)
        conn.Open()

        cmd = New OleDbCommand(query, conn)
        dr = cmd.ExecuteReader()


        If dr.HasRows Then
            dr.Read()
            If dr.Item("TV") Is System.DBNull.Value Then
                definitionYN = False
            Else
                definitionYN = True
            End If
        End If
        cmd = Nothing

        conn.Close()
        conn = Nothing

        Return definitionYN


    End Function

    ''' <summary>
    ''' Returns the menu caption for a slot. It uses the N001 row's description if that row exists
    ''' and falls back to the N000 row otherwise. DescriptionE is used for English and DescriptionF
    ''' for French. Any other language, or no row at all, gives an empty string.
    ''' </summary>
    Friend Function Getdefaultdesnames(ByRef Defaultnumber As Integer) As String

        Dim QuoteID As Integer
        Dim quote As String = String.Empty
        Dim SavedQuoteID As Integer
        Select Case Defaultnumber
            Case 1
                QuoteID = 1000
                SavedQuoteID = 1001
            Case 2
                QuoteID = 2000
                SavedQuoteID = 2001
            Case 3
                QuoteID = 3000
                SavedQuoteID = 3001
        End Select

        Dim query As String

        Dim cmd As OleDbCommand
        Dim conn As OleDbConnection
        Dim dr As OleDbDataReader


        query = "SELECT * FROM DefaultQuote WHERE QuoteID = " & SavedQuoteID

        conn = New OleDbConnection(DefaultConnectionString)
        conn.Open()


        cmd = New OleDbCommand(query, conn)
        dr = cmd.ExecuteReader()

        If dr.HasRows Then
            dr.Read()
            If Language = LanguageTypes.English Then
                quote = dr("DescriptionE")
            ElseIf Language = LanguageTypes.French Then
                quote = dr("DescriptionF")
            End If
        Else
            ' The first reader must be closed before a second command executes on the same
            ' connection, because an OleDb connection allows only one open reader at a time.
            dr.Close()
            query = "select * from defaultquote where quoteid = " & QuoteID
            cmd = New OleDbCommand(query, conn)
            dr = cmd.ExecuteReader()
            If dr.HasRows Then
                dr.Read()
                If Language = LanguageTypes.English Then
                    quote = dr("DescriptionE")
                ElseIf Language = LanguageTypes.French Then
                    quote = dr("DescriptionF")
                End If
                cmd = Nothing
            End If

        End If
        cmd = Nothing

        conn.Close()
        conn = Nothing

        Return quote


    End Function

    ''' <summary>
    ''' Returns the QuoteID of the slot's N001 row if present, else that of its N000 row, else 0.
    ''' For slot 2 with only row 2000 present the second query runs and 2000 is returned. This
    ''' lookup uses mapleConnectionString rather than DefaultConnectionString.
    ''' </summary>
    Friend Function GetSettingClientID(ByRef Defaultnumber As Integer) As Integer

        Dim QuoteID As Integer
        Dim quote As String = String.Empty
        Dim SavedQuoteID As Integer
        Select Case Defaultnumber
            Case 1
                QuoteID = 1000
                SavedQuoteID = 1001
            Case 2
                QuoteID = 2000
                SavedQuoteID = 2001
            Case 3
                QuoteID = 3000
                SavedQuoteID = 3001
        End Select

        Dim query As String

        Dim cmd As OleDbCommand
        Dim conn As OleDbConnection
        Dim dr As OleDbDataReader


        query = "SELECT * FROM DefaultQuote WHERE QuoteID = " & SavedQuoteID

        conn = New OleDbConnection(mapleConnectionString)
        conn.Open()


        cmd = New OleDbCommand(query, conn)
        dr = cmd.ExecuteReader()

        If dr.HasRows Then
            dr.Read()

            quote = dr("QuoteID")

        Else
            dr.Close()
            query = "select * from defaultquote where quoteid = " & QuoteID
            cmd = New OleDbCommand(query, conn)
            dr = cmd.ExecuteReader()
            If dr.HasRows Then
                dr.Read()

                quote = dr("quoteid")

                cmd = Nothing
            End If

        End If

        ' An empty or non-numeric value becomes "0", so CInt below never sees text it cannot
        ' convert.
        If IsNumeric(quote) Then

            Dim myQuoteId As Integer = Convert.ToInt32(quote)
            quote = myQuoteId.ToString
        Else
            quote = "0"
        End If

        cmd = Nothing

        conn.Close()
        conn = Nothing

        Return CInt(quote)


    End Function

    Private Sub mnuDefaultOpen1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDefaultOpen1.Click
        ' Rules are switched off while OpenDefaultFromDb fills the fields. GeneralRule and
        ' CalculationI then run once on the complete set of values. VB's And evaluates both
        ' operands, so GetX001YN queries the database even when the flag is False.
        myBizRule.isRuleOn = False
        If DefaultCase1Y = True And Me.GetX001YN(1) = True Then
            OpenDefaultFromDb(1001)
        Else

            OpenDefaultFromDb(1000)
        End If

        myBizRule.isRuleOn = True
        myBizRule.GeneralRule()
        CalculationI()
    End Sub

    ''' <summary>
    ''' For base ids 1000, 2000 and 3000 the current screen is written through UpdateDefaultQuote
    ''' with no prompt, using the placeholder name "a" and the client's first name, last name and
    ''' birth date. For other ids a description prompt must return OK with non-blank text before
    ''' anything is written. The change flags are reset only after a save path completes.
    ''' </summary>
    Private Sub SaveDefaultDataToDB(ByVal e1 As Integer)
        Dim myFrmSaveQuoteDB As New frmSaveQuoteDB(Language, connectionString, TempFolder, MFSName)
        Dim myQuote As QuoteSave
        Dim dob As Integer
        Dim saveQid As Integer = e1
        Dim effectivedate As Integer

        If (e1 = 1000 Or e1 = 2000 Or e1 = 3000) Then
            QuoteName = "a"
            myQuote = New QuoteSave

            ' FillListArray must run before ListArray is handed to QuoteSave, so that the saved
            ' values reflect the form as it is now.
            FillListArray()
            myQuote.ListArray = ListArray

            dob = GetYYYYMMDD_DOB()


            Select Case saveQid
                Case 1000
                    myQuote.UpdateDefaultQuote(agentConnectionString, DefaultConnectionString, saveQid, QuoteName, txtClFName.Value, txtClLName.Value, dob)
                Case 1001
                    myQuote.SaveDefaultToDB(agentConnectionString, DefaultConnectionString, saveQid, QuoteName, txtClFName.Value, txtClLName.Value, dob)
                Case 2000
                    myQuote.UpdateDefaultQuote(agentConnectionString, DefaultConnectionString, saveQid, QuoteName, txtClFName.Value, txtClLName.Value, dob)
                Case 2001
                    myQuote.SaveDefaultToDB(agentConnectionString, DefaultConnectionString, saveQid, QuoteName, txtClFName.Value, txtClLName.Value, dob)
                Case 3000
                    myQuote.UpdateDefaultQuote(agentConnectionString, DefaultConnectionString, saveQid, QuoteName, txtClFName.Value, txtClLName.Value, dob)
                Case 3001
                    myQuote.SaveDefaultToDB(agentConnectionString, DefaultConnectionString, saveQid, QuoteName, txtClFName.Value, txtClLName.Value, dob)
            End Select

            Me.ResetChangeFlags()
            Me.isNewedOne = False
            myFrmSaveQuoteDB.Dispose()
        Else

            ' Cancel or a blank description skips the save and leaves the change flags as they
            ' are.
            If myFrmSaveQuoteDB.ShowDialog(Me) = DialogResult.OK Then
                If myFrmSaveQuoteDB.Description.Trim().Length > 0 Then

                    QuoteName = myFrmSaveQuoteDB.Description.Trim()
                    myQuote = New QuoteSave
                    FillListArray()
                    myQuote.ListArray = ListArray

                    effectivedate = GetYYYYMMDD_DOB()


                    Select Case saveQid
                        Case 1000
                            myQuote.UpdateDefaultQuote(agentConnectionString, DefaultConnectionString, saveQid, QuoteName, txtClFName.Value, txtClLName.Value, effectivedate)
                        ' Each Case value is an Integer And-ed with a Boolean, which converts to
                        ' -1 or 0. If GetX001YN(1) is False, 1001 And -1 is 1001 and matches, so
                        ' SaveDefaultToDB runs. If it is True, this value becomes 0 and the next
                        ' Case (1001 And -1) matches, so UpdateDefaultQuote runs. Every Case up to
                        ' the match is evaluated, and each one queries the database.
                        Case 1001 And Not Me.GetX001YN(1)
                            myQuote.SaveDefaultToDB(agentConnectionString, DefaultConnectionString, saveQid, QuoteName, txtClFName.Value, txtClLName.Value, effectivedate)
                        Case 1001 And Me.GetX001YN(1)
                            myQuote.UpdateDefaultQuote(agentConnectionString, DefaultConnectionString, saveQid, QuoteName, txtClFName.Value, txtClLName.Value, effectivedate)
                        Case 2000
                            myQuote.UpdateDefaultQuote(agentConnectionString, DefaultConnectionString, saveQid, QuoteName, txtClFName.Value, txtClLName.Value, effectivedate)
                        Case 2001 And Not Me.GetX001YN(2)
                            myQuote.SaveDefaultToDB(agentConnectionString, DefaultConnectionString, saveQid, QuoteName, txtClFName.Value, txtClLName.Value, effectivedate)
                        Case 2001 And Me.GetX001YN(2)
                            myQuote.UpdateDefaultQuote(agentConnectionString, DefaultConnectionString, saveQid, QuoteName, txtClFName.Value, txtClLName.Value, effectivedate)
                        Case 3000
                            myQuote.UpdateDefaultQuote(agentConnectionString, DefaultConnectionString, saveQid, QuoteName, txtClFName.Value, txtClLName.Value, effectivedate)

                        Case 3001 And Not Me.GetX001YN(3)
                            myQuote.SaveDefaultToDB(agentConnectionString, DefaultConnectionString, saveQid, QuoteName, txtClFName.Value, txtClLName.Value, effectivedate)
                        Case 3001 And Me.GetX001YN(3)
                            myQuote.UpdateDefaultQuote(agentConnectionString, DefaultConnectionString, saveQid, QuoteName, txtClFName.Value, txtClLName.Value, effectivedate)
                    End Select

                    Me.ResetChangeFlags()
                    Me.isNewedOne = False


                End If
            End If

            myFrmSaveQuoteDB.Dispose()
        End If

    End Sub
    ''' <summary>
    ''' Prompts for a description and stores it in QuoteName before calling SaveDefaultDataToDB and
    ''' then SaveUserDataToDB.
    ''' </summary>
    Private Sub SaveDefaultQuoteToDb()
        Dim myFrmSaveQuoteDB As New frmSaveQuoteDB(Language, connectionString, TempFolder, MFSName)

        If myFrmSaveQuoteDB.ShowDialog(Me) = DialogResult.OK Then
            If myFrmSaveQuoteDB.Description.Trim().Length > 0 Then
                QuoteName = myFrmSaveQuoteDB.Description.Trim()
                SaveDefaultDataToDB(1)

                SaveUserDataToDB()

            End If
        End If
        myFrmSaveQuoteDB.Dispose()
    End Sub
    ''' <summary>
    ''' Maps slot 1, 2 or 3 to its N001 id and hands that id to DeleteDefaultQuote; other values
    ''' pass through unchanged. The base N000 row is not touched, so Open and the caption fall back
    ''' to it once GetX001YN reports no N001 row.
    ''' </summary>
    Private Sub RestoreFactoryDefault(ByVal quoteid As Integer)

        Dim myQuote As QuoteSave

        myQuote = New QuoteSave
        Select Case quoteid
            Case 1
                quoteid = 1001
            Case 2
                quoteid = 2001
            Case 3
                quoteid = 3001
        End Select
        myQuote.DeleteDefaultQuote(DefaultConnectionString, quoteid)

    End Sub

    ''' <summary>
    ''' With the flag False, slot 1's base row 1000 is overwritten without a prompt. With it True,
    ''' the prompted path writes row 1001.
    ''' </summary>
    Private Sub mnuDefaultSave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDefaultSave1.Click
        If DefaultCase1Y = False Then
            SaveDefaultDataToDB(1000)
        ElseIf DefaultCase1Y = True Then
            SaveDefaultDataToDB(1001)
        End If
    End Sub

    Private Sub mnuFactory1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFactory1.Click
        Me.RestoreFactoryDefault(1)
    End Sub

    ''' <summary>
    ''' Same sequence as slot 1: rules are off during the load, and the N001 row is used only when
    ''' both the flag and the database confirm that it exists.
    ''' </summary>
    Private Sub mnuDefaultOpen2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDefaultOpen2.Click
        myBizRule.isRuleOn = False
        If DefaultCase2Y = True And Me.GetX001YN(2) = True Then
            OpenDefaultFromDb(2001)
        Else
            OpenDefaultFromDb(2000)
        End If
        myBizRule.isRuleOn = True
        myBizRule.GeneralRule()
        CalculationI()
    End Sub

    Private Sub mnuDefaultOpen3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDefaultOpen3.Click
        myBizRule.isRuleOn = False
        If DefaultCase3Y = True And Me.GetX001YN(3) = True Then
            OpenDefaultFromDb(3001)
        Else
            OpenDefaultFromDb(3000)
        End If
        myBizRule.isRuleOn = True
        myBizRule.GeneralRule()
        CalculationI()
    End Sub

    Private Sub mnuDefaultSave2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDefaultSave2.Click
        If DefaultCase2Y = False Then
            SaveDefaultDataToDB(2000)
        ElseIf DefaultCase2Y = True Then
            SaveDefaultDataToDB(2001)
        End If
    End Sub

    Private Sub mnuDefaultSave3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDefaultSave3.Click
        If DefaultCase3Y = False Then
            SaveDefaultDataToDB(3000)
        ElseIf DefaultCase3Y = True Then
            SaveDefaultDataToDB(3001)
        End If
    End Sub

    Private Sub mnuFactory2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFactory2.Click
        Me.RestoreFactoryDefault(2)
    End Sub

    Private Sub mnuFactory3_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFactory3.Disposed

    End Sub

    Private Sub mnuFactory3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFactory3.Click
        Me.RestoreFactoryDefault(3)
    End Sub
    ''' <summary>
    ''' Disables the Open item of each slot whose base row has a TV value. mnuDefaults_Select sets
    ''' Enabled for the same items from the same test, so whichever handler runs last decides their
    ''' state.
    ''' </summary>
    Private Sub mnuDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDefaults.Click


        If Me.GetdefaultYN(1) Then
            mnuDefaultOpen1.Enabled = False

        End If
        If Me.GetdefaultYN(2) Then
            mnuDefaultOpen2.Enabled = False

        End If
        If Me.GetdefaultYN(3) Then
            mnuDefaultOpen3.Enabled = False

        End If
    End Sub
    ''' <summary>
    ''' Refreshes all three slots: the Open item and its DefaultCaseNY flag follow GetdefaultYN, and
    ''' the caption follows Getdefaultdesnames. Each Get call opens its own connection, so one
    ''' Select runs about fifteen queries.
    ''' </summary>
    Private Sub mnuDefaults_Select(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDefaults.Select
        If Me.GetdefaultYN(1) = False Then

            mnuDefaultOpen1.Enabled = False
            mnuDefaultOpen1.Text = Me.Getdefaultdesnames(1)
            DefaultCase1Y = False
        Else

            mnuDefaultOpen1.Enabled = True
            mnuDefaultOpen1.Text = Me.Getdefaultdesnames(1)
            DefaultCase1Y = True

        End If

        If Me.GetdefaultYN(2) = False Then

            mnuDefaultOpen2.Enabled = False
            mnuDefaultOpen2.Text = Me.Getdefaultdesnames(2)
            DefaultCase2Y = False

        Else
            mnuDefaultOpen2.Enabled = True
            mnuDefaultOpen2.Text = Me.Getdefaultdesnames(2)
            DefaultCase2Y = True

        End If

        If Me.GetdefaultYN(3) = False Then

            mnuDefaultOpen3.Enabled = False
            mnuDefaultOpen3.Text = Me.Getdefaultdesnames(3)
            DefaultCase3Y = False

        Else
            mnuDefaultOpen3.Enabled = True
            mnuDefaultOpen3.Text = Me.Getdefaultdesnames(3)
            DefaultCase3Y = True

        End If

        ' These Factory settings are overwritten by the GetX001YN checks below. In the end each
        ' Factory item is enabled only when a user-saved N001 row exists, which is the row that
        ' RestoreFactoryDefault passes to DeleteDefaultQuote.
        If Me.GetdefaultYN(1) = False Then

            mnuFactory1.Enabled = False
        Else
            mnuFactory1.Enabled = True
        End If
        If Me.GetdefaultYN(2) = False Then

            mnuFactory2.Enabled = False

        Else
            mnuFactory2.Enabled = True

        End If
        If Me.GetdefaultYN(3) = False Then

            mnuFactory3.Enabled = False
        Else
            mnuFactory3.Enabled = True
        End If
        If Me.GetX001YN(1) = True Then
            mnuFactory1.Enabled = True
        Else
            mnuFactory1.Enabled = False
        End If
        If Me.GetX001YN(2) = True Then
            mnuFactory2.Enabled = True
        Else
            mnuFactory2.Enabled = False
        End If
        If Me.GetX001YN(3) = True Then
            mnuFactory3.Enabled = True
        Else
            mnuFactory3.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Refreshes the purchase date, current savings and required rate in projvalueudt before
    ''' opening the projected-value dialog. An existing entry is removed and re-added so that it
    ''' holds the control's current value. The collection the dialog returns replaces projvalueudt
    ''' even when the dialog is cancelled.
    ''' </summary>
    Private Sub btnProjValue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProjValue.Click

        If projvalueudt("dpPurchaseDate") Is Nothing Then
            ' Failures while adding or replacing the purchase date are ignored, and the dialog
            ' still opens.
            Try
                projvalueudt.AddItem2(dpPurchaseDate)

            Catch ex As Exception

            End Try


        Else
            Try
                projvalueudt.RemoveItem(dpPurchaseDate)
                projvalueudt.AddItem2(dpPurchaseDate)
            Catch ex As Exception

            End Try

        End If


        If projvalueudt("txtCurrSav") Is Nothing Then
            projvalueudt.AddItem2(txtCurrSav)
        Else
            projvalueudt.RemoveItem(txtCurrSav)
            projvalueudt.AddItem2(txtCurrSav)
        End If
        If projvalueudt("txtPOReqRt") Is Nothing Then
            projvalueudt.AddItem2(txtPOReqRt)
        Else
            projvalueudt.RemoveItem(txtPOReqRt)
            projvalueudt.AddItem2(txtPOReqRt)
        End If


        Dim frmProjValue As New frmProjValue(Language, connectionString, TempFolder, MFSName, IllustrationDate, dpPurchaseDate.Value, projvalueudt)

        frmProjValue.Language = Language
        frmProjValue.ShowDialog(Me)

        projvalueudt = frmProjValue.projValueUDT

        ' Only OK copies values back to the form; after any other result only projvalueudt has
        ' changed.
        If frmProjValue.MyButton = DialogResult.OK Then
            dpPurchaseDate.Value = frmProjValue.dpPurchasedDate.Value
            Dim oldCulture As System.Globalization.CultureInfo = Thread.CurrentThread.CurrentCulture
            ' Parsing runs under en-CA so that numeric text from the dialog is read with the same
            ' decimal separator whatever the user's culture is. The Option Strict Off conversions
            ' of txtPOReqRt and of the comparison below happen inside the same window.
            Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-CA", False)
            txtCurrSav.Value = Double.Parse(frmProjValue.projValueUDT.Item("txtPDValue"))
            txtPOReqRt.Value = frmProjValue.projValueUDT.Item("txtPOReqRt")
            ' The lock is reset only when the newly parsed value differs from the txtCurrSav entry
            ' stored in the collection.
            If txtCurrSav.Value <> frmProjValue.projValueUDT.Item("txtCurrSav") Then
                Me.ResetLockProv()
            End If

            ' The user's culture is restored before OnpurchasedateChangeCOOP runs, so the business
            ' rule sees the normal formatting.
            Thread.CurrentThread.CurrentCulture = oldCulture
            oldCulture = Nothing
            myBizRule.OnpurchasedateChangeCOOP()

        End If

    End Sub

End Class
