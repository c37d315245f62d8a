// Stand-in for System.Data.OleDb with the Jet 4.0 provider (Mono's System.Data.OleDb throws on every
// member). C# twin of OleDb.vb, compiled as source into the C# projects that set UsesOleDb.
// Only the members the callers use, on SQLite through Mono.Data.Sqlite: "Data Source" of the Jet
// connection string names the SQLite file, passwords are ignored. On open, the files of the tables
// linked by the DAO stand-in (rows of MSysLinks) are attached, so their tables are found by name,
// and the file's views are made again as TEMP views, which can join them.
// The Jet-only syntax of the given SQL is translated: DELETE * FROM, SELECT TOP n, = yes / = no,
// and a column named Order after a table name (ChoiceSet.Order), which Jet takes and SQLite does not.
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace System.Data.OleDb
{
    internal static class JetSql
    {
        internal static string Translate(string sql)
        {
            if (sql == null) return null;
            sql = Regex.Replace(sql, @"^\s*DELETE\s+\*\s+FROM\b", "DELETE FROM", RegexOptions.IgnoreCase);
            Match top = Regex.Match(sql, @"^\s*SELECT\s+TOP\s+(\d+)\s", RegexOptions.IgnoreCase);
            if (top.Success) sql = "SELECT " + sql.Substring(top.Length).TrimEnd(' ', ';') + " LIMIT " + top.Groups[1].Value;
            sql = Regex.Replace(sql, @"(?<=\w)\.Order\b", ".[Order]", RegexOptions.IgnoreCase);
            sql = Regex.Replace(sql, @"=\s*yes\b", "=1", RegexOptions.IgnoreCase);
            return Regex.Replace(sql, @"=\s*no\b", "=0", RegexOptions.IgnoreCase);
        }

        internal static void AttachLinks(SqliteConnection cn)
        {
            SqliteCommand cmd = cn.CreateCommand();
            cmd.CommandText = "SELECT count(*) FROM sqlite_master WHERE name='MSysLinks'";
            if (Convert.ToInt32(cmd.ExecuteScalar()) == 0) return;
            cmd.CommandText = "SELECT DISTINCT Connect FROM MSysLinks";
            DataTable links = new DataTable();
            links.Load(cmd.ExecuteReader());
            for (int i = 0; i < links.Rows.Count; i++)
            {
                cmd.CommandText = "ATTACH DATABASE ? AS link" + i;
                cmd.Parameters.AddWithValue(null, Regex.Match(links.Rows[i][0].ToString(), "DATABASE=([^;]*)", RegexOptions.IgnoreCase).Groups[1].Value.Replace('\\', '/'));
                cmd.ExecuteNonQuery();
                cmd.Parameters.Clear();
            }
            // A view of the file cannot see the attached tables; the same view made as TEMP can.
            cmd.CommandText = "SELECT sql FROM sqlite_master WHERE type='view'";
            DataTable views = new DataTable();
            views.Load(cmd.ExecuteReader());
            foreach (DataRow view in views.Rows)
            {
                cmd.CommandText = Regex.Replace(view[0].ToString(), @"^CREATE\s+VIEW", "CREATE TEMP VIEW", RegexOptions.IgnoreCase);
                cmd.ExecuteNonQuery();
            }
        }
    }

    internal class OleDbConnection
    {
        internal SqliteConnection Inner = new SqliteConnection();

        public OleDbConnection(string connectionString)
        {
            Match file = Regex.Match(connectionString, @"Data Source\s*=\s*([^;]*)", RegexOptions.IgnoreCase);
            Inner.ConnectionString = "Data Source=" + file.Groups[1].Value.Trim().Replace('\\', '/') + ";FailIfMissing=True";
        }

        public void Open()
        {
            Inner.Open();
            JetSql.AttachLinks(Inner);
        }

        // An adapter opens a closed connection for its work and closes it again, as OleDb's does.
        internal int Use(Func<int> work)
        {
            bool closed = Inner.State == ConnectionState.Closed;
            if (closed) Open();
            try { return work(); }
            finally { if (closed) Close(); }
        }

        public void Close() { Inner.Close(); }
        public void Dispose() { Inner.Dispose(); }
    }

    internal class OleDbCommand
    {
        internal SqliteCommand Inner = new SqliteCommand();
        internal OleDbConnection Connection;
        private string commandText;

        public OleDbCommand() { }

        public OleDbCommand(string cmdText, OleDbConnection connection)
        {
            CommandText = cmdText;
            Connection = connection;
            Inner.Connection = connection.Inner;
        }

        public string CommandText
        {
            get { return commandText; }
            set { commandText = value; Inner.CommandText = JetSql.Translate(value); }
        }

        public CommandType CommandType
        {
            get { return Inner.CommandType; }
            set { Inner.CommandType = value; }
        }

        // OLE DB binds ? by position: SQLite binds parameters whose names are not in the SQL the same way
        // (a name given twice replaces the first; the callers give each name once).
        public SqliteParameterCollection Parameters { get { return Inner.Parameters; } }

        public OleDbDataReader ExecuteReader() { return new OleDbDataReader(Inner.ExecuteReader()); }
        public int ExecuteNonQuery() { return Inner.ExecuteNonQuery(); }
        public object ExecuteScalar() { return Inner.ExecuteScalar(); }
        public void Dispose() { Inner.Dispose(); }
    }

    // Jet lets another connection write while a reader is open; an open SQLite reader keeps the file
    // locked, so the rows are read when the reader opens and the SQLite reader is closed at once.
    internal class OleDbDataReader
    {
        private string[] names;
        private Collections.Generic.List<object[]> rows = new Collections.Generic.List<object[]>();
        private int row = -1;

        internal OleDbDataReader(SqliteDataReader inner)
        {
            names = new string[inner.FieldCount];
            for (int i = 0; i < names.Length; i++) names[i] = inner.GetName(i);
            while (inner.Read()) { object[] values = new object[names.Length]; inner.GetValues(values); rows.Add(values); }
            inner.Close();
        }

        public object this[string name] { get { return rows[row][Array.FindIndex(names, n => string.Equals(n, name, StringComparison.OrdinalIgnoreCase))]; } }
        public bool HasRows { get { return rows.Count > 0; } }
        public bool Read() { return ++row < rows.Count; }
        public string GetString(int i) { return (string)rows[row][i]; }
        public short GetInt16(int i) { return Convert.ToInt16(rows[row][i]); }
        public void Close() { }
    }

    internal class OleDbDataAdapter
    {
        internal SqliteDataAdapter Inner = new SqliteDataAdapter();
        private OleDbConnection connection;

        public OleDbDataAdapter(OleDbCommand selectCommand)
        {
            Inner.SelectCommand = selectCommand.Inner;
            connection = selectCommand.Connection;
        }

        public int Fill(DataTable dataTable) { return connection.Use(() => Inner.Fill(dataTable)); }
        public int Update(DataTable dataTable) { return connection.Use(() => Inner.Update(dataTable)); }
    }

    internal class OleDbCommandBuilder
    {
        private SqliteCommandBuilder inner;

        // Rows are found by their key alone: SQLite keeps dates as the text it was given, so comparing
        // every original value, as Jet's builder does, would miss rows.
        public OleDbCommandBuilder(OleDbDataAdapter adapter)
        {
            inner = new SqliteCommandBuilder(adapter.Inner);
            inner.ConflictOption = ConflictOption.OverwriteChanges;
        }
    }
}
