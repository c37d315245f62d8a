' A form that shows one agent's GoToPDF preference as a checkbox and saves it back to an OLE DB
' database. On Load it sets the captions, then fills myAgentPrefTable with that agent's
' AgentPreferences rows through myDataAdapter, which is kept in a field. Clicking OK adds or edits
' a row in that table and writes it back through a command builder on the same adapter, so the
' table must be loaded before a save. Each successful add or edit also stores the agent id under
' the key "AgentID" in the LastCase table. Other helpers read the LastCase and Agent tables to
' find an agent id.
Option Explicit On 

Imports System.Data.OleDb
Imports System.Configuration
Imports Microsoft.VisualBasic

Public Class frmAgentPref
    Public Language As MiteTix.Controls.LanguageTypes
    Public TempFolder As String
    Public MFSName As String
    Public AgentPrefConnectionString As String
    ''' <summary>
    ''' Holds the rows from the last GetAgentPrefDataTable call; the Save methods edit it in memory
    ''' until SaveAgentPref pushes it to the database.
    ''' </summary>
    Dim myAgentPrefTable As DataTable
    Dim myConnection As OleDbConnection
    Dim myCommand As OleDbCommand
    ''' <summary>
    ''' Kept from the last GetAgentPrefDataTable call so that SaveAgentPref can build insert and
    ''' update commands from its select command.
    ''' </summary>
    Dim myDataAdapter As OleDbDataAdapter
    Dim myCommdBuild As OleDbCommandBuilder
    Dim AgentID As Integer
    ''' <summary>
    ''' True when the agent had no preference row at load, so OK inserts a row instead of updating
    ''' one.
    ''' </summary>
    Dim isNew As Boolean = False
    Dim isChanged As Boolean = False

    ''' <summary>
    ''' Only stores the arguments; nothing is read from the database until the form's Load event.
    ''' </summary>
    Sub New(ByVal language As MiteTix.Controls.LanguageTypes, ByVal agentPrefConnectionString As String, ByVal agenID As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Language = language
        Me.AgentPrefConnectionString = agentPrefConnectionString
        Me.AgentID = agenID

        Me.isChanged = False
    End Sub

    Private Sub frmAgentPref_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        InitGui()
        GetAgentPrefDataTable(CStr(Me.AgentID))
        ' Must follow the query, so an agent without a row gets a new one on save.
        isNew = (myAgentPrefTable.Rows.Count = 0)
        FillPrefValue(Me.chkGoToPDF, "GoToPDF")

    End Sub
    ''' <summary>
    ''' Expects an appSettings entry with the same name as the column. The checkbox shows only when
    ''' that setting is "O" in any case, and is then checked when the first row's column reads "YES"
    ''' in any case. With no row loaded, the control keeps its designer state.
    ''' </summary>
    Private Sub FillPrefValue(ByRef chkControl As MiteTix.Controls.CheckBox, ByVal Pref As String)
        If myAgentPrefTable.Rows.Count > 0 Then
            Dim isOn As String
            isOn = System.Configuration.ConfigurationManager.AppSettings(Pref).ToUpper
            If isOn = "O" Then
                chkControl.Visible = True
                If myAgentPrefTable.Rows(0).Item(Pref).ToString.ToUpper = "YES" Then
                    chkControl.Checked = True
                Else
                    chkControl.Checked = False
                End If
            Else
                chkControl.Visible = False
            End If

        End If
    End Sub
    Private Sub InitGui()
        ' Any language other than English gets the French captions.
        If Me.Language = MiteTix.Controls.LanguageTypes.English Then
            Me.Text = "Agent Preferences"
            Me.grpPreferences.Text = "Preferences"
            Me.chkGoToPDF.Text = "Generate"
            Me.btnCancel.Text = "&Cancel"
            Me.btnOK.Text = "&OK"
        Else
            Me.Text = "Préférences du conseiller"
            Me.grpPreferences.Text = "Préférences"
            Me.chkGoToPDF.Text = "Fr_Go to PDF Directly"
            Me.btnCancel.Text = "Fr_&Cancel"
            Me.btnOK.Text = "Fr_&OK"
        End If


    End Sub
    ''' <summary>
    ''' Loads every agent's preferences ordered by AgentID and replaces the table and adapter
    ''' fields, so a save after this call works against the all-agents query.
    ''' </summary>
    Friend Sub GetAgentPrefDataTable()
        Dim sqlstr As String = ""
        myConnection = New OleDbConnection(Me.AgentPrefConnectionString)
        myConnection.Open()
        sqlstr = "SELECT * FROM AgentPreferences"
        sqlstr = sqlstr & " order by AgentID asc"
        myCommand = New OleDbCommand(sqlstr, myConnection)
        myDataAdapter = New OleDbDataAdapter(myCommand)

        Me.myAgentPrefTable = New DataTable("AgentPreferences")
        Me.myAgentPrefTable.Clear()
        myDataAdapter.Fill(Me.myAgentPrefTable)

        myConnection.Close()
    End Sub
    Friend Sub GetAgentPrefDataTable(ByVal agentID As String)
        Dim sqlstr As String = ""
        myConnection = New OleDbConnection(Me.AgentPrefConnectionString)
        myConnection.Open()
        sqlstr = "SELECT * FROM AgentPreferences"
        sqlstr = sqlstr & " where AgentID= ?"
        myCommand = New OleDbCommand(sqlstr, myConnection)
        myCommand.Parameters.AddWithValue("@AgentID", If(agentID, ""))
        myDataAdapter = New OleDbDataAdapter(myCommand)

        Me.myAgentPrefTable = New DataTable("AgentPreferences")
        Me.myAgentPrefTable.Clear()
        myDataAdapter.Fill(Me.myAgentPrefTable)

        myConnection.Close()
    End Sub
    ''' <summary>
    ''' Returns the agent id stored under LastCase's "AgentID" key and repairs that entry. A
    ''' non-numeric value is replaced by the highest id in Agent. A missing entry is inserted unless
    ''' that highest id is 0. For example, a stored "abc" with a highest id of 17 is replaced by
    ''' '17', and "17" is returned.
    ''' </summary>
    Friend Function GetAgentID() As String
        Dim sqlstr As String
        Dim agentConn As OleDbConnection
        Dim agentCommand As OleDbCommand
        Dim agentReader As OleDbDataReader
        Dim tempAgentID As String = ""

        sqlstr = "SELECT MyValue FROM LastCase WHERE MyKey ='AgentID'"
        agentConn = New OleDbConnection(AgentPrefConnectionString)
        agentConn.Open()
        agentCommand = New OleDbCommand(sqlstr, agentConn)
        agentReader = agentCommand.ExecuteReader

        If agentReader.HasRows Then
            agentReader.Read()
            tempAgentID = agentReader.Item("MyValue").ToString
            ' The reader is closed before the same command and connection run the delete and
            ' insert.
            agentReader.Close()


            If Not IsNumeric(tempAgentID) Then
                sqlstr = "delete * from LastCase where myKey='AgentID'"
                agentCommand.CommandText = sqlstr
                agentCommand.ExecuteNonQuery()
                Dim tempID As String = GetLastAgentID().ToString
                sqlstr = "insert into LastCase (myKey, myValue) values ('AgentID','" & tempID & "')"
                agentCommand.CommandText = sqlstr
                agentCommand.ExecuteNonQuery()

                tempAgentID = tempID
            End If
        Else
            agentReader.Close()

            Dim sd As String = GetLastAgentID().ToString
            If sd <> "0" Then
                sqlstr = "insert into LastCase (myKey, myValue) values ('AgentID','" & sd & "')"
                agentCommand.CommandText = sqlstr
                agentCommand.ExecuteNonQuery()
            End If
            tempAgentID = sd

        End If
        agentCommand = Nothing
        agentConn.Close()
        agentConn = Nothing

        Return tempAgentID

    End Function
    ''' <summary>
    ''' Returns the highest positive AgentID in Agent, or 0 when there are no such rows.
    ''' </summary>
    Public Function GetLastAgentID() As Integer

        Dim sqlstr As String
        Dim agentConn As OleDbConnection
        Dim agentCommand As OleDbCommand
        Dim agentReader As OleDbDataReader
        Dim tempAgentID As Integer = 0
        sqlstr = "SELECT TOP 1 * FROM Agent Where AgentID > 0 order by AgentID desc"
        agentConn = New OleDbConnection(AgentPrefConnectionString)
        agentConn.Open()
        agentCommand = New OleDbCommand(sqlstr, agentConn)
        agentReader = agentCommand.ExecuteReader

        If agentReader.HasRows Then
            agentReader.Read()
            ' With Option Strict Off, the string is converted to Integer on assignment, so the
            ' IsNumeric test below sees a number.
            tempAgentID = agentReader.Item("AgentID").ToString
        Else
            tempAgentID = "0"
        End If

        If IsNumeric(tempAgentID) Then
            tempAgentID = Convert.ToInt32(tempAgentID)
        Else
            tempAgentID = 0
        End If

        agentCommand = Nothing
        agentConn.Close()
        agentConn = Nothing
        Return tempAgentID
    End Function
    ''' <summary>
    ''' Unlike GetLastAgentID, this does not filter out ids of zero or below. It also replaces the
    ''' form's myConnection and myCommand fields.
    ''' </summary>
    Friend Function GetLastAgentIDFromAgentTable() As Integer
        Dim sqlstr As String
        Dim myReader As OleDbDataReader
        Dim tmpID As Integer

        sqlstr = "SELECT Top 1 AgentID FROM Agent Order by AgentID DESC"
        Me.myConnection = New OleDbConnection(AgentPrefConnectionString)
        Me.myConnection.Open()
        myCommand = New OleDbCommand(sqlstr, myConnection)
        myReader = myCommand.ExecuteReader

        If myReader.HasRows Then
            myReader.Read()
            tmpID = myReader.Item("AgentID")
        Else
            tmpID = 0
        End If
        myConnection.Close()
        Return tmpID

    End Function
    ''' <summary>
    ''' A new row is added when the agent had none at load or when AgentID is not positive. For
    ''' example, AgentID 0 with an existing row still takes the insert path. LastCase is written
    ''' inside these calls, before the adapter update below.
    ''' </summary>
    Private Sub SaveAgentPref()
        If Me.isNew Then
            SaveAgentPrefNew()
        Else
            If Convert.ToInt32(Me.AgentID) > 0 Then
                SaveAgentPrefUpdate()
            Else
                SaveAgentPrefNew()
            End If
        End If
        ' The builder attaches to the adapter and derives insert and update commands from its
        ' select. Update then writes only rows whose state is Added or Modified.
        myCommdBuild = New OleDbCommandBuilder(myDataAdapter)
        myDataAdapter.Update(Me.myAgentPrefTable)

    End Sub
    Private Sub SaveAgentPrefNew()
        Dim tmpAgentPrefRow As DataRow

        tmpAgentPrefRow = myAgentPrefTable.NewRow
        tmpAgentPrefRow("AgentID") = Me.AgentID
        ' Stored as "Yes" or "No", which matches FillPrefValue's upper-cased "YES" comparison.
        tmpAgentPrefRow("GoToPDF") = IIf(Me.chkGoToPDF.Checked, "Yes", "No")
        myAgentPrefTable.Rows.Add(tmpAgentPrefRow)

        UpDateLastCase("AgentID", Me.AgentID.ToString)
    End Sub
    Private Sub SaveAgentPrefUpdate()
        Dim tmpAgentPrefRows() As DataRow
        Dim tmpAgentPrefRow As DataRow

        ' For AgentID 42 the filter is "AgentID='42'". With no match, nothing is changed and
        ' LastCase is left alone, so the later Update writes nothing.
        tmpAgentPrefRows = myAgentPrefTable.Select("AgentID='" & Me.AgentID.ToString & "'")

        If tmpAgentPrefRows.Length > 0 Then
            tmpAgentPrefRow = tmpAgentPrefRows(0)
            tmpAgentPrefRow("AgentID") = Me.AgentID
            tmpAgentPrefRow("GoToPDF") = IIf(Me.chkGoToPDF.Checked, "Yes", "No")

            UpDateLastCase("AgentID", Me.AgentID.ToString)
        End If
    End Sub
    ''' <summary>
    ''' Updates the LastCase row for myKey, or inserts one if none exists. Because the parameters
    ''' are positional, their order must follow the ? order: value then key for the update, key then
    ''' value for the insert. The Finally block closes the connection even when a command fails.
    ''' </summary>
    Public Sub UpDateLastCase(ByVal myKey As String, ByVal myValue As String)
        Dim sqlstr As String
        Dim agentReader As OleDbDataReader
        Dim isUpdate As Boolean

        sqlstr = "SELECT * FROM LastCase Where MyKey=?"
        myConnection = New OleDbConnection(AgentPrefConnectionString)
        myConnection.Open()
        Try

            myCommand = New OleDbCommand(sqlstr, myConnection)
            myCommand.Parameters.AddWithValue("@MyKey", If(myKey, ""))
            agentReader = myCommand.ExecuteReader
            isUpdate = agentReader.HasRows
            If isUpdate Then
                sqlstr = "UPDATE LastCase SET MyValue = ? WHERE MyKey=?"
            Else
                sqlstr = "Insert into LastCase (myKey,myValue) Values (?, ?)"
            End If
            agentReader.Close()

            myCommand = New OleDbCommand(sqlstr, myConnection)
            If isUpdate Then
                myCommand.Parameters.AddWithValue("@MyValue", If(myValue, ""))
                myCommand.Parameters.AddWithValue("@MyKey", If(myKey, ""))
            Else
                myCommand.Parameters.AddWithValue("@MyKey", If(myKey, ""))
                myCommand.Parameters.AddWithValue("@MyValue", If(myValue, ""))
            End If
            myCommand.ExecuteNonQuery()
        Finally
            myConnection.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Turns Nothing and DBNull into an empty string, and converts any other value with
    ''' Convert.ToString.
    ''' </summary>
    Private Function SafeString(ByVal o As Object) As String
        Dim s As String = ""
        If o Is Nothing Then
            s = ""
        ElseIf IsDBNull(o) Then
            s = ""
        Else
            s = Convert.ToString(o)
        End If
        Return s
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        SaveAgentPref()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel writes nothing to the database; it only clears isNew.
        Me.isNew = False
    End Sub
End Class
