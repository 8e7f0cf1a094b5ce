// Replacement of Jet/OleDb (System.Data.OleDb) written for this project: the OleDb types the
// program calls, working on Mono.Data.Sqlite. An .mdb file is a SQLite database; the Jet SQL the
// program writes is translated by Jet.JetSql, saved queries and linked tables by Jet.JetFile.
using System.Collections.Generic;
using Mono.Data.Sqlite;

namespace System.Data.OleDb
{
    /// <summary>
    /// Runs the program's Jet SQL on the SQLite file held in Db: a command hands only its parameter
    /// values, in list order, to Jet.JetSql, and each query is read whole into a DataTable that the
    /// reader and Fill then work from.
    /// </summary>
    public class OleDbConnection : IDisposable
    {
        internal Jet.JetDb Db;

        public OleDbConnection(string connectionString) { ConnectionString = connectionString; }

        public string ConnectionString { get; set; }

        public string DataSource { get { return Jet.JetFile.Part(ConnectionString, "Data Source"); } }

        public void Open()
        {
            if (Db != null)
                throw new InvalidOperationException("Die Verbindung wurde nicht geschlossen. Der aktuelle Verbindungsstatus ist geöffnet.");
            Db = Jet.JetFile.Open(ConnectionString);
        }

        public void Close()
        {
            if (Db == null) return;
            Db.Dispose();
            Db = null;
        }

        public void Dispose() { Close(); }
    }

    public class OleDbParameter
    {
        public OleDbParameter(string name, object value) { ParameterName = name; Value = value; }

        public string ParameterName { get; set; }

        public object Value { get; set; }
    }

    public class OleDbParameterCollection : List<OleDbParameter>
    {
        public OleDbParameter AddWithValue(string parameterName, object value)
        {
            var p = new OleDbParameter(parameterName, value);
            Add(p);
            return p;
        }
    }

    public class OleDbCommand
    {
        public OleDbCommand() { }

        public OleDbCommand(string commandText, OleDbConnection connection)
        {
            CommandText = commandText;
            Connection = connection;
        }

        public string CommandText { get; set; }

        public OleDbConnection Connection { get; set; }

        public OleDbParameterCollection Parameters { get; } = new OleDbParameterCollection();

        public int ExecuteNonQuery()
        {
            using (var c = Prepare()) return c.ExecuteNonQuery();
        }

        public OleDbDataReader ExecuteReader()
        {
            // Unlike the OleDb reader, which streams rows, this one gets all rows read before it
            // returns.
            return new OleDbDataReader(Read());
        }

        // Runs the query and reads all its rows, typing each column as Jet would: by the column's
        // declared type, else by the values (integers and fractions together give Double).
        internal DataTable Read()
        {
            using (var c = Prepare())
            using (var r = c.ExecuteReader())
                return Jet.JetFile.Load(r);
        }

        SqliteCommand Prepare()
        {
            if (Connection == null || Connection.Db == null)
                throw new InvalidOperationException("ExecuteReader: Die Connection-Eigenschaft wurde nicht initialisiert oder die Verbindung ist geschlossen.");
            var values = new List<object>();
            foreach (var p in Parameters) values.Add(p.Value);
            return Jet.JetSql.Command(Connection.Db, CommandText, values);
        }
    }

    public class OleDbDataReader
    {
        readonly DataTable table;
        readonly DataTableReader reader;

        internal OleDbDataReader(DataTable t)
        {
            table = t;
            reader = t.CreateDataReader();
        }

        public bool Read() { return reader.Read(); }

        public object this[string name] { get { return reader[name]; } }

        public object this[int i] { get { return reader[i]; } }

        public int FieldCount { get { return reader.FieldCount; } }

        public object GetValue(int i) { return reader.GetValue(i); }

        public int RecordsAffected { get { return -1; } }

        public bool NextResult() { return false; }

        public DataTable GetSchemaTable()
        {
            // Only three schema columns here, where OleDb gives many more, such as ColumnSize and
            // IsKey.
            var s = new DataTable("SchemaTable");
            s.Columns.Add("ColumnName", typeof(string));
            s.Columns.Add("ColumnOrdinal", typeof(int));
            s.Columns.Add("DataType", typeof(Type));
            foreach (DataColumn c in table.Columns) s.Rows.Add(c.ColumnName, c.Ordinal, c.DataType);
            return s;
        }

        public void Close() { reader.Close(); }
    }

    public class OleDbDataAdapter
    {
        public OleDbDataAdapter() { }

        public OleDbDataAdapter(string selectCommandText, OleDbConnection selectConnection)
        {
            SelectCommand = new OleDbCommand(selectCommandText, selectConnection);
        }

        public OleDbCommand SelectCommand { get; set; }

        // As OleDb does, Fill opens a closed connection for the time it reads and leaves an open one open.
        public int Fill(DataSet dataSet, string srcTable)
        {
            var conn = SelectCommand.Connection;
            bool open = conn.Db == null;
            if (open) conn.Open();
            try
            {
                DataTable t = SelectCommand.Read();
                if (dataSet.Tables.Contains(srcTable))
                    dataSet.Tables[srcTable].Load(t.CreateDataReader());
                else
                {
                    t.TableName = srcTable;
                    dataSet.Tables.Add(t);
                }
                return t.Rows.Count;
            }
            finally
            {
                if (open) conn.Close();
            }
        }
    }
}
