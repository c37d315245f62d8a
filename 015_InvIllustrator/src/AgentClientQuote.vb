' Reads and writes a quoting database through OleDb. Each method opens its own connection from the
' shared connectionString field and closes it in a Finally block. GetDataTable loads a whole
' table, and DeleteQuote removes a quote's rows. The LastCase table works as a key/value store.
' GetNumberOfAgents calls GetAgentID, which calls GetLastAgentID, so counting agents also ensures
' LastCase holds an AgentID row taken from the highest AgentID in Agent. UpDateLastCase updates or
' inserts any LastCase key.
Imports System.Data.OleDb
Imports iiUtils
Public Class AgentClientQuote


    ''' <summary>
    ''' Every method opens a fresh connection with this string, so it must be set before any of them
    ''' is called.
    ''' </summary>
    Friend connectionString As String


    ''' <summary>
    ''' Returns every row of the named table in a DataTable carrying that name. The name is
    ''' concatenated into the SQL text, so it must be an existing table. The table is also added to
    ''' a local DataSet that is not returned.
    ''' </summary>
    Friend Function GetDataTable(ByVal tableName As String) As DataTable
        Dim sql As String = "SELECT * FROM " & tableName
        Dim mySelectCommand As OleDbCommand
        Dim myConnection As New OleDbConnection(connectionString)
        Dim myDataAdapter As OleDbDataAdapter
        Dim myDataSet As DataSet
        Dim myDataTable As DataTable

        ' The connection is opened before Try, so a failed open leaves nothing for Finally to
        ' close.
        myConnection.Open()
        Try
            mySelectCommand = New OleDbCommand(sql, myConnection)
            myDataAdapter = New OleDbDataAdapter(mySelectCommand)
            myDataSet = New DataSet("myDataSet")
            myDataTable = New DataTable(tableName)
            myDataAdapter.Fill(myDataTable)
            myDataSet.Tables.Add(myDataTable)
            mySelectCommand = Nothing
            myDataAdapter = Nothing
        Finally
            myConnection.Close()
        End Try
        myConnection = Nothing
        Return myDataTable
    End Function
    Friend Sub DeleteQuote(ByVal QuoteID As Integer, ByVal tableName As String)

        ' Removes every row of the given table whose QuoteID matches; matching no rows is not an
        ' error.
        Dim sql As String = "Delete * From " & tableName & " Where QuoteID=" & QuoteID.ToString
        Dim myCommand As OleDbCommand
        Dim myConnection As New OleDbConnection(connectionString)
        myConnection.Open()
        Try
            myCommand = New OleDbCommand(sql, myConnection)
            myCommand.ExecuteNonQuery()
            myCommand = Nothing
        Finally
            myConnection.Close()
        End Try
        myConnection = Nothing
    End Sub
    ''' <summary>
    ''' Returns the AgentID text stored in LastCase, or an empty string when no such row exists.
    ''' </summary>
    Friend Function GetAgentID() As String
        Dim sAgentID As String = String.Empty
        Dim sql As String = "SELECT MyValue FROM LastCase WHERE MyKey ='AgentID'"
        Dim mySelectCommand As OleDbCommand
        Dim myConnection As New OleDbConnection(connectionString)
        Dim rdr As OleDbDataReader

        myConnection.Open()
        Try
            mySelectCommand = New OleDbCommand(sql, myConnection)
            rdr = mySelectCommand.ExecuteReader()
            If rdr.HasRows Then
                rdr.Read()
                sAgentID = rdr("MyValue").ToString
                rdr.Close()
                ' A non-numeric stored value is deleted and rewritten from GetLastAgentID, which
                ' opens a second connection while this one is still open.
                If Not IsNumeric(sAgentID) Then
                    sql = "delete * from LastCase where myKey='AgentID'"
                    mySelectCommand.CommandText = sql
                    mySelectCommand.ExecuteNonQuery()
                    Dim newAgentID As String = GetLastAgentID()
                    sql = "insert into LastCase (myKey, myValue) values ('AgentID','" & newAgentID & "')"
                    mySelectCommand.CommandText = sql
                    mySelectCommand.ExecuteNonQuery()
                End If
            Else
                rdr.Close()
                Dim sLastAgentID As String = GetLastAgentID()
                ' When Agent has no AgentID above zero, GetLastAgentID gives 0, no row is written
                ' and the method returns an empty string.
                If sLastAgentID <> "0" Then
                    sql = "insert into LastCase (myKey, myValue) values ('AgentID','" & sLastAgentID & "')"
                    mySelectCommand.CommandText = sql
                    mySelectCommand.ExecuteNonQuery()
                End If
            End If
            mySelectCommand = Nothing
        Finally
            myConnection.Close()
        End Try
        myConnection = Nothing

        Return sAgentID
    End Function
    ''' <summary>
    ''' Returns the number of Agent rows with a non-null AgentID, since Count of a column skips
    ''' nulls.
    ''' </summary>
    Friend Function GetNumberOfAgents() As Integer
        Dim NumberOfAgents As Integer = 0
        Dim sql As String = "SELECT Count(AgentID) as CountOfAgentID FROM Agent"
        Dim mySelectCommand As OleDbCommand
        Dim myConnection As New OleDbConnection(connectionString)

        myConnection.Open()
        Try
            mySelectCommand = New OleDbCommand(sql, myConnection)
            NumberOfAgents = mySelectCommand.ExecuteScalar

            ' The result is discarded; the call runs only so that LastCase ends up with an AgentID
            ' row.
            If NumberOfAgents > 0 Then
                GetAgentID()
            End If
            mySelectCommand = Nothing
        Finally
            myConnection.Close()
        End Try
        myConnection = Nothing

        Return NumberOfAgents
    End Function

    ''' <summary>
    ''' Returns the largest AgentID above zero, or 0 when there is none; for IDs 0, 3 and 7 it
    ''' returns 7.
    ''' </summary>
    Friend Function GetLastAgentID() As Integer
        Dim LastAgentID As Integer = 0
        Dim sql As String = "SELECT TOP 1 * FROM Agent Where AgentID > 0 order by AgentID desc"
        Dim mySelectCommand As OleDbCommand
        Dim myConnection As New OleDbConnection(connectionString)
        Dim rdr As OleDbDataReader

        myConnection.Open()
        Try
            mySelectCommand = New OleDbCommand(sql, myConnection)
            rdr = mySelectCommand.ExecuteReader()
            If rdr.HasRows Then
                rdr.Read()
                LastAgentID = rdr("AgentID").ToString
            Else
                LastAgentID = CInt("0")
            End If

            If IsNumeric(LastAgentID) Then

                LastAgentID = Convert.ToInt32(LastAgentID)

            Else
                LastAgentID = 0
            End If

            mySelectCommand = Nothing
        Finally
            myConnection.Close()
        End Try
        myConnection = Nothing

        Return LastAgentID
    End Function


    ''' <summary>
    ''' Updates the LastCase row for myKey to hold myValue, or inserts the row if it is missing.
    ''' Null arguments are stored as empty strings.
    ''' </summary>
    Public Sub UpDateLastCase(ByVal myKey As String, ByVal myValue As String)

        Dim sql As String
        Dim cmd As OleDbCommand
        Dim myConnection As New OleDbConnection(connectionString)
        Dim rdr As OleDbDataReader = Nothing
        sql = "SELECT * FROM LastCase Where MyKey=?"
        myConnection.Open()
        Try
            cmd = New OleDbCommand(sql, myConnection)
            cmd.Parameters.AddWithValue("@MyKey", If(myKey, String.Empty))
            rdr = cmd.ExecuteReader()
            Dim hasRows As Boolean = rdr.HasRows
            If hasRows Then
                ' OleDb binds ? placeholders by position, not by parameter name. The parameters
                ' below are therefore added in placeholder order: value then key for UPDATE, key
                ' then value for INSERT.
                sql = "UPDATE LastCase SET MyValue = ? WHERE MyKey=?"
            Else
                sql = "Insert into LastCase (myKey,myValue) Values (?, ?)"
            End If
            ' The reader is closed before the second command runs on the same connection.
            rdr.Close()

            cmd = New OleDbCommand(sql, myConnection)
            If hasRows Then
                cmd.Parameters.AddWithValue("@MyValue", If(myValue, String.Empty))
                cmd.Parameters.AddWithValue("@MyKey", If(myKey, String.Empty))
            Else
                cmd.Parameters.AddWithValue("@MyKey", If(myKey, String.Empty))
                cmd.Parameters.AddWithValue("@MyValue", If(myValue, String.Empty))
            End If
            cmd.ExecuteNonQuery()
        Finally
            ' If the lookup throws, the reader is still closed here before the connection.
            If rdr IsNot Nothing Then rdr.Close()
            myConnection.Close()
        End Try

    End Sub

End Class
