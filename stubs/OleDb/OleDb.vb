' Stand-in for System.Data.OleDb with the Jet 4.0 provider (Mono's System.Data.OleDb throws on every
' member). VB twin of OleDb.cs, compiled as source into the VB projects that set UsesOleDb.
' Only the members the callers use, on SQLite through Mono.Data.Sqlite: "Data Source" of the Jet
' connection string names the SQLite file, passwords are ignored. On open, the files of the tables
' linked by the DAO stand-in (rows of MSysLinks) are attached, so their tables are found by name,
' and the file's views are made again as TEMP views, which can join them.
' The Jet-only syntax of the given SQL is translated: DELETE * FROM, SELECT TOP n, = yes / = no,
' and a column named Order after a table name (ChoiceSet.Order), which Jet takes and SQLite does not.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend Module JetSql

        Friend Function Translate(ByVal sql As String) As String
            If sql Is Nothing Then Return Nothing
            sql = Regex.Replace(sql, "^\s*DELETE\s+\*\s+FROM\b", "DELETE FROM", RegexOptions.IgnoreCase)
            Dim top As Match = Regex.Match(sql, "^\s*SELECT\s+TOP\s+(\d+)\s", RegexOptions.IgnoreCase)
            If top.Success Then sql = "SELECT " & sql.Substring(top.Length).TrimEnd(" "c, ";"c) & " LIMIT " & top.Groups(1).Value
            sql = Regex.Replace(sql, "(?<=\w)\.Order\b", ".[Order]", RegexOptions.IgnoreCase)
            sql = Regex.Replace(sql, "=\s*yes\b", "=1", RegexOptions.IgnoreCase)
            Return Regex.Replace(sql, "=\s*no\b", "=0", RegexOptions.IgnoreCase)
        End Function

        Friend Sub AttachLinks(ByVal cn As SqliteConnection)
            Dim cmd As SqliteCommand = cn.CreateCommand()
            cmd.CommandText = "SELECT count(*) FROM sqlite_master WHERE name='MSysLinks'"
            If CInt(cmd.ExecuteScalar()) = 0 Then Return
            cmd.CommandText = "SELECT DISTINCT Connect FROM MSysLinks"
            Dim links As New DataTable()
            links.Load(cmd.ExecuteReader())
            For i As Integer = 0 To links.Rows.Count - 1
                cmd.CommandText = "ATTACH DATABASE ? AS link" & i
                cmd.Parameters.AddWithValue(Nothing, Regex.Match(links.Rows(i)(0).ToString(), "DATABASE=([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value.Replace("\"c, "/"c))
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            Next
            ' A view of the file cannot see the attached tables; the same view made as TEMP can.
            cmd.CommandText = "SELECT sql FROM sqlite_master WHERE type='view'"
            Dim views As New DataTable()
            views.Load(cmd.ExecuteReader())
            For Each view As DataRow In views.Rows
                cmd.CommandText = Regex.Replace(view(0).ToString(), "^CREATE\s+VIEW", "CREATE TEMP VIEW", RegexOptions.IgnoreCase)
                cmd.ExecuteNonQuery()
            Next
        End Sub

    End Module

    Friend Class OleDbConnection
        Friend Inner As New SqliteConnection()
        Private m_connectionString As String

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Property ConnectionString() As String
            Get
                Return m_connectionString
            End Get
            Set(ByVal value As String)
                m_connectionString = value
                Dim file As Match = Regex.Match(value, "Data Source\s*=\s*([^;]*)", RegexOptions.IgnoreCase)
                Inner.ConnectionString = "Data Source=" & file.Groups(1).Value.Trim().Replace("\"c, "/"c) & ";FailIfMissing=True"
            End Set
        End Property

        Public Sub Open()
            Inner.Open()
            AttachLinks(Inner)
        End Sub

        ' An adapter opens a closed connection for its work and closes it again, as OleDb's does.
        Friend Function Use(ByVal work As Func(Of Integer)) As Integer
            Dim closed As Boolean = Inner.State = ConnectionState.Closed
            If closed Then Open()
            Try
                Return work()
            Finally
                If closed Then Close()
            End Try
        End Function

        Public Sub Close()
            Inner.Close()
        End Sub

        Public Sub Dispose()
            Inner.Dispose()
        End Sub
    End Class

    Friend Class OleDbCommand
        Friend Inner As New SqliteCommand()
        Friend Connection As OleDbConnection
        Private m_commandText As String

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            CommandText = cmdText
            Me.Connection = connection
            Inner.Connection = connection.Inner
        End Sub

        Public Property CommandText() As String
            Get
                Return m_commandText
            End Get
            Set(ByVal value As String)
                m_commandText = value
                Inner.CommandText = Translate(value)
            End Set
        End Property

        Public Property CommandType() As CommandType
            Get
                Return Inner.CommandType
            End Get
            Set(ByVal value As CommandType)
                Inner.CommandType = value
            End Set
        End Property

        ' OLE DB binds ? by position: SQLite binds parameters whose names are not in the SQL the same way
        ' (a name given twice replaces the first; the callers give each name once).
        Public ReadOnly Property Parameters() As SqliteParameterCollection
            Get
                Return Inner.Parameters
            End Get
        End Property

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(Inner.ExecuteReader())
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return Inner.ExecuteNonQuery()
        End Function

        Public Function ExecuteScalar() As Object
            Return Inner.ExecuteScalar()
        End Function

        Public Sub Dispose()
            Inner.Dispose()
        End Sub
    End Class

    ' Jet lets another connection write while a reader is open; an open SQLite reader keeps the file
    ' locked, so the rows are read when the reader opens and the SQLite reader is closed at once.
    Friend Class OleDbDataReader
        Private names() As String
        Private rows As New Collections.Generic.List(Of Object())
        Private row As Integer = -1

        Friend Sub New(ByVal inner As SqliteDataReader)
            ReDim names(inner.FieldCount - 1)
            For i As Integer = 0 To names.Length - 1
                names(i) = inner.GetName(i)
            Next
            While inner.Read()
                Dim values(names.Length - 1) As Object
                inner.GetValues(values)
                rows.Add(values)
            End While
            inner.Close()
        End Sub

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return rows(row)(GetOrdinal(name))
            End Get
        End Property

        Public ReadOnly Property HasRows() As Boolean
            Get
                Return rows.Count > 0
            End Get
        End Property

        Public ReadOnly Property FieldCount() As Integer
            Get
                Return names.Length
            End Get
        End Property

        Public Function Read() As Boolean
            row += 1
            Return row < rows.Count
        End Function

        Public Function GetName(ByVal i As Integer) As String
            Return names(i)
        End Function

        Public Function GetOrdinal(ByVal name As String) As Integer
            Return Array.FindIndex(names, Function(n) String.Equals(n, name, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Function GetValue(ByVal i As Integer) As Object
            Return rows(row)(i)
        End Function

        Public Sub Close()
        End Sub
    End Class

    Friend Class OleDbDataAdapter
        Friend Inner As New SqliteDataAdapter()
        Private m_selectCommand As OleDbCommand

        Public Sub New(ByVal selectCommand As OleDbCommand)
            m_selectCommand = selectCommand
            Inner.SelectCommand = selectCommand.Inner
        End Sub

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnectionString As String)
            Me.New(New OleDbCommand(selectCommandText, New OleDbConnection(selectConnectionString)))
        End Sub

        Public ReadOnly Property SelectCommand() As OleDbCommand
            Get
                Return m_selectCommand
            End Get
        End Property

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Return m_selectCommand.Connection.Use(Function() Inner.Fill(dataTable))
        End Function

        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Return m_selectCommand.Connection.Use(Function() Inner.Fill(dataSet))
        End Function

        Public Function Update(ByVal dataTable As DataTable) As Integer
            Return m_selectCommand.Connection.Use(Function() Inner.Update(dataTable))
        End Function

        Public Sub Dispose()
            Inner.Dispose()
        End Sub
    End Class

    Friend Class OleDbCommandBuilder
        Private inner As SqliteCommandBuilder

        ' Rows are found by their key alone: SQLite keeps dates as the text it was given, so comparing
        ' every original value, as Jet's builder does, would miss rows.
        Public Sub New(ByVal adapter As OleDbDataAdapter)
            inner = New SqliteCommandBuilder(adapter.Inner)
            inner.ConflictOption = ConflictOption.OverwriteChanges
        End Sub

        Public Sub Dispose()
            inner.Dispose()
        End Sub
    End Class

End Namespace
