// Stand-in for ADODB (Microsoft ActiveX Data Objects, COM): the Connection and Recordset members that
// 001_CryptoImplement uses, handing on to Mono.Data.Sqlite. The Jet "Data Source" becomes the SQLite file;
// the Provider and the Jet password property are kept but not used (SQLite files have no password).
using System;
using System.Collections.Generic;
using System.Data;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace ADODB
{
    public enum CursorTypeEnum { adOpenUnspecified = -1, adOpenForwardOnly = 0, adOpenKeyset = 1, adOpenDynamic = 2, adOpenStatic = 3 }
    public enum LockTypeEnum { adLockUnspecified = -1, adLockReadOnly = 1, adLockPessimistic = 2, adLockOptimistic = 3, adLockBatchOptimistic = 4 }

    public class Property { public object Value { get; set; } }

    public class Properties
    {
        readonly Dictionary<string, Property> items = new Dictionary<string, Property>(StringComparer.OrdinalIgnoreCase);
        public Property this[object name]
        {
            // An unknown name adds an empty property here, where ADO raises an error for a
            // property the provider does not have.
            get { Property p; if (!items.TryGetValue(name.ToString(), out p)) items[name.ToString()] = p = new Property(); return p; }
        }
    }

    public class Connection
    {
        public string ConnectionString { get; set; }
        public Properties Properties { get; } = new Properties();
        internal SqliteConnection Sqlite;

        public void Open()
        {
            Match m = Regex.Match(ConnectionString ?? "", @"Data Source\s*=\s*([^;]+)", RegexOptions.IgnoreCase);
            if (!m.Success) throw new ArgumentException("Data Source missing in the connection string");
            string file = m.Groups[1].Value.Trim().Replace('\\', '/');
            if (!System.IO.File.Exists(file)) throw new System.IO.FileNotFoundException("Database not found", file);
            Sqlite = new SqliteConnection("Data Source=" + file);
            Sqlite.Open();
        }

    }

    public class Field { public object Value { get; internal set; } }

    public class Recordset
    {
        DataTable table;
        int pos;

        public void Open(object Source, object ActiveConnection, CursorTypeEnum CursorType = CursorTypeEnum.adOpenUnspecified, LockTypeEnum LockType = LockTypeEnum.adLockUnspecified, int Options = -1)
        {
            var conn = ((Connection)ActiveConnection).Sqlite;
            if (conn == null) throw new InvalidOperationException("The connection is not open");
            table = new DataTable();
            using (var da = new SqliteDataAdapter(Source.ToString(), conn)) da.Fill(table);
            pos = 0;
        }

        public bool BOF { get { return table.Rows.Count == 0 || pos < 0; } }
        public bool EOF { get { return pos >= table.Rows.Count; } }
        public void MoveFirst() { pos = 0; }
        /// <summary>
        /// Each call gives a new read-only copy of the value at the current row, while ADO's
        /// Field.Value can be written on an updatable recordset.
        /// </summary>
        public Field Fields(object name) { return new Field { Value = table.Rows[pos][name.ToString()] }; }
        public void Close() { table = null; }
    }
}
