// Stand-in for the DAO 3.6 COM library (namespace DAO of its interop assembly), on the same SQLite
// files as the Jet OLE DB stand-in (stubs/OleDb). Only the members the callers use (004 and 015
// LinkTable / RemoveLinkTable, 013 BizRules.GetMessage, DataTypeEnum in UpdateACForSource).
// A linked table (TableDef.Connect ";DATABASE=<file>", SourceTableName) is recorded as a row of
// MSysLinks in the target file; the OleDb stand-in attaches the linked files when it opens it.
// A QueryDef runs Jet's "PARAMETERS p Type, ...; SELECT ... [p]" with its parameters bound by name.
using System;
using System.Collections.Generic;
using System.Data;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace DAO
{
    public enum DataTypeEnum { dbText = 10 }

    public enum RecordsetTypeEnum { dbOpenForwardOnly = 8 }

    public enum RecordsetOptionEnum { dbReadOnly = 4 }

    public class DBEngineClass
    {
        public Workspaces Workspaces = new Workspaces();

        // Options, ReadOnly and Connect (the password) have no meaning for a SQLite file.
        public Database OpenDatabase(string Name, object Options = null, object ReadOnly = null, object Connect = null)
        {
            return new Database(Name);
        }
    }

    public class Workspaces
    {
        private Workspace workspace = new Workspace();

        public Workspace this[object Item] { get { return workspace; } }
    }

    public class Workspace
    {
        public void Close() { }
    }

    public class Database
    {
        internal SqliteConnection Connection;
        public TableDefs TableDefs;

        internal Database(string name)
        {
            Connection = new SqliteConnection("Data Source=" + name.Replace('\\', '/') + ";FailIfMissing=True");
            Connection.Open();
            TableDefs = new TableDefs(this);
        }

        internal int Execute(string sql, params object[] values)
        {
            SqliteCommand cmd = Connection.CreateCommand();
            cmd.CommandText = sql;
            foreach (object value in values) cmd.Parameters.AddWithValue(null, value);
            return cmd.ExecuteNonQuery();
        }

        public TableDef CreateTableDef(object Name = null, object Attributes = null, object SourceTableName = null, object Connect = null)
        {
            TableDef table = new TableDef();
            table.Name = (string)Name;
            return table;
        }

        public QueryDef CreateQueryDef(object Name = null, object SQLText = null)
        {
            return new QueryDef(this, (string)SQLText);
        }

        public void Close() { Connection.Close(); }
    }

    public class TableDefs
    {
        private Database db;

        internal TableDefs(Database db)
        {
            this.db = db;
        }

        private void MakeLinks()
        {
            db.Execute("CREATE TABLE IF NOT EXISTS MSysLinks (Name TEXT PRIMARY KEY COLLATE NOCASE, SourceTableName TEXT, Connect TEXT)");
        }

        // Removes the link, or else the table, of that name; neither there throws as Jet does.
        public void Delete(string Name)
        {
            MakeLinks();
            if (db.Execute("DELETE FROM MSysLinks WHERE Name = ?", Name) > 0) return;
            SqliteCommand cmd = db.Connection.CreateCommand();
            cmd.CommandText = "SELECT count(*) FROM sqlite_master WHERE type = 'table' AND name = ? COLLATE NOCASE";
            cmd.Parameters.AddWithValue(null, Name);
            if (Convert.ToInt32(cmd.ExecuteScalar()) == 0) throw new Exception("Item not found in this collection.");
            db.Execute("DROP TABLE [" + Name + "]");
        }

        public void Append(TableDef Object)
        {
            MakeLinks();
            // Passwords are ignored, so none is kept.
            string connect = Regex.Replace(Object.Connect, @";PWD=[^;]*", "", RegexOptions.IgnoreCase);
            db.Execute("INSERT INTO MSysLinks (Name, SourceTableName, Connect) VALUES (?, ?, ?)", Object.Name, Object.SourceTableName, connect);
        }
    }

    public class TableDef
    {
        public string Name;
        public string SourceTableName;
        public string Connect;
    }

    public class QueryDef
    {
        private Database db;
        private string sql;
        public Parameters Parameters = new Parameters();

        // "PARAMETERS a Text ( 255 ), b Long; SELECT ... [a] ..." becomes "SELECT ... @a ...".
        internal QueryDef(Database db, string sqlText)
        {
            this.db = db;
            Match declaration = Regex.Match(sqlText, @"^\s*PARAMETERS\s+([^;]*);", RegexOptions.IgnoreCase);
            sql = sqlText.Substring(declaration.Length);
            foreach (string parameter in declaration.Groups[1].Value.Split(','))
            {
                string name = parameter.Trim().Split(' ')[0];
                if (name == "") continue;
                Parameters.Items[name] = new Parameter();
                sql = Regex.Replace(sql, @"\[" + Regex.Escape(name) + @"\]", "@" + name, RegexOptions.IgnoreCase);
            }
        }

        public Recordset OpenRecordset(object Type = null, object Options = null, object LockEdit = null)
        {
            SqliteCommand cmd = db.Connection.CreateCommand();
            cmd.CommandText = sql;
            foreach (KeyValuePair<string, Parameter> parameter in Parameters.Items)
                cmd.Parameters.AddWithValue("@" + parameter.Key, parameter.Value.Value);
            DataTable rows = new DataTable();
            rows.Load(cmd.ExecuteReader());
            return new Recordset(rows);
        }

        public void Close() { }
    }

    public class Parameters
    {
        internal Dictionary<string, Parameter> Items = new Dictionary<string, Parameter>(StringComparer.OrdinalIgnoreCase);

        public Parameter this[object Item] { get { return Items[(string)Item]; } }
    }

    public class Parameter
    {
        public object Value;
    }

    // The rows are read when the recordset opens; it stands on the first one.
    public class Recordset
    {
        private DataTable rows;

        internal Recordset(DataTable rows)
        {
            this.rows = rows;
        }

        public bool EOF { get { return rows.Rows.Count == 0; } }
        public bool BOF { get { return rows.Rows.Count == 0; } }
        public Fields Fields { get { return new Fields(rows.Rows[0]); } }

        public void Close() { }
    }

    public class Fields
    {
        private DataRow row;

        internal Fields(DataRow row)
        {
            this.row = row;
        }

        public Field this[object Item] { get { return new Field(row[(int)Item]); } }
    }

    public class Field
    {
        public object Value;

        internal Field(object value)
        {
            Value = value;
        }
    }
}
