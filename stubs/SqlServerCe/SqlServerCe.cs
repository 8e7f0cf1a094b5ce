// Replacement of SQL Server Compact (System.Data.SqlServerCe) written for this project: only the
// types and members KassenbuchII calls, on Mono.Data.Sqlite. An .sdf file is a SQLite database.
// The SQL the program writes is run as written, after two rewrites: SELECT TOP n ... becomes
// SELECT ... LIMIT n, and the en-US date literals ('3/5/2024 12:00:00 AM') become ISO text
// ('2024-03-05 00:00:00'), which SQLite compares in date order and Mono.Data.Sqlite reads back
// as DateTime in DATETIME columns. Foreign keys are enforced on every connection.
// The system SQLite has no encryption, so "Encryption Mode" is accepted and ignored: a password
// is kept as a salted PBKDF2 hash in the table SqlCePassword of the file itself and checked on
// Open. It keeps the program (not a reader of the file) from opening it without the password.
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Globalization;
using System.IO;
using System.Security.Cryptography;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace System.Data.SqlServerCe
{
    public class SqlCeException : DbException
    {
        public SqlCeException(string message, Exception inner = null) : base(message, inner) { }
    }

    public class SqlCeParameter
    {
        public SqlCeParameter(string name, object value) { ParameterName = name; Value = value; }
        public string ParameterName { get; set; }
        public object Value { get; set; }
    }

    public class SqlCeConnection : IDisposable
    {
        internal SqliteConnection Sqlite;
        internal readonly string DataSource, Password;

        public SqlCeConnection(string connectionString)
        {
            var b = new DbConnectionStringBuilder { ConnectionString = connectionString };
            DataSource = (Get(b, "Data Source") ?? Get(b, "DataSource") ?? "").Trim();
            if (Path.DirectorySeparatorChar == '/') DataSource = DataSource.Replace('\\', '/');
            Password = Get(b, "Password") ?? "";
        }

        static string Get(DbConnectionStringBuilder b, string key)
        {
            object v;
            return b.TryGetValue(key, out v) ? Convert.ToString(v) : null;
        }

        public void Open()
        {
            Close();
            if (!File.Exists(DataSource)) throw new SqlCeException("The database file cannot be found: " + DataSource);
            Sqlite = new SqliteConnection("Data Source=" + DataSource);
            try
            {
                Sqlite.Open();
                Run("PRAGMA foreign_keys = ON");
                var stored = Query("SELECT name FROM sqlite_master WHERE name = 'SqlCePassword'").Rows.Count > 0
                             ? Query("SELECT Salt, Hash FROM SqlCePassword") : new DataTable();
                if (stored.Rows.Count > 0 && Hash(Password, (string)stored.Rows[0][0]) != (string)stored.Rows[0][1])
                    throw new SqlCeException("The specified password does not match the database password.");
            }
            catch (Exception ex)
            {
                Close();
                if (ex is SqlCeException) throw;
                throw new SqlCeException(ex.Message, ex);
            }
        }

        public void Close()
        {
            if (Sqlite != null) Sqlite.Dispose();
            Sqlite = null;
        }

        public void Dispose() { Close(); }

        internal static string Hash(string password, string salt)
        {
            using (var kdf = new Rfc2898DeriveBytes(password, Convert.FromBase64String(salt), 10000))
                return Convert.ToBase64String(kdf.GetBytes(20));
        }

        // Sets the password kept in the file; an empty one removes it.
        internal void SetPassword(string password)
        {
            Run("DROP TABLE IF EXISTS SqlCePassword");
            if (password == "") return;
            var bytes = new byte[16];
            using (var rng = RandomNumberGenerator.Create()) rng.GetBytes(bytes);
            var salt = Convert.ToBase64String(bytes);
            Run("CREATE TABLE SqlCePassword (Salt TEXT NOT NULL, Hash TEXT NOT NULL)");
            var cmd = new SqlCeCommand { Connection = this, CommandText = "INSERT INTO SqlCePassword VALUES (@s, @h)" };
            cmd.Parameters.AddRange(new[] { new SqlCeParameter("@s", salt), new SqlCeParameter("@h", Hash(password, salt)) });
            cmd.ExecuteNonQuery();
        }

        internal void Run(string sql) { new SqlCeCommand { Connection = this, CommandText = sql }.ExecuteNonQuery(); }

        DataTable Query(string sql)
        {
            var dt = new DataTable();
            new SqlCeDataAdapter(new SqlCeCommand { Connection = this, CommandText = sql }).Fill(dt);
            return dt;
        }
    }

    public class SqlCeCommand : IDisposable
    {
        static readonly Regex Top = new Regex(@"^\s*SELECT\s+TOP\s+(\d+)\s+(.*?)\s*;?\s*$", RegexOptions.IgnoreCase | RegexOptions.Singleline);
        static readonly Regex UsDate = new Regex(@"'(\d{1,2}/\d{1,2}/\d{4} \d{1,2}:\d{2}:\d{2} [AP]M)'");

        public SqlCeConnection Connection { get; set; }
        public string CommandText { get; set; }
        public List<SqlCeParameter> Parameters { get; } = new List<SqlCeParameter>();

        internal SqliteCommand Create()
        {
            if (Connection == null || Connection.Sqlite == null) throw new InvalidOperationException("The connection is not open.");
            var sql = Top.Replace(CommandText, "SELECT $2 LIMIT $1");
            sql = UsDate.Replace(sql, m => DateTime.ParseExact(m.Groups[1].Value, "M/d/yyyy h:mm:ss tt", CultureInfo.InvariantCulture)
                                                    .ToString("\\'yyyy-MM-dd HH:mm:ss\\'", CultureInfo.InvariantCulture));
            var cmd = new SqliteCommand(sql, Connection.Sqlite);
            foreach (var p in Parameters) cmd.Parameters.Add(new SqliteParameter(p.ParameterName, p.Value));
            return cmd;
        }

        // SQL Server Compact gives int where these int columns give SQLite's 64-bit integers.
        internal static object Narrow(object value)
        {
            return value is long && (long)value >= int.MinValue && (long)value <= int.MaxValue ? (object)(int)(long)value : value;
        }

        public int ExecuteNonQuery()
        {
            using (var cmd = Create())
                try { return cmd.ExecuteNonQuery(); }
                catch (SqliteException ex) { throw new SqlCeException(ex.Message, ex); }
        }

        public object ExecuteScalar()
        {
            using (var cmd = Create())
                try { return Narrow(cmd.ExecuteScalar()); }
                catch (SqliteException ex) { throw new SqlCeException(ex.Message, ex); }
        }

        public void Dispose() { }
    }

    public class SqlCeDataAdapter
    {
        readonly SqlCeCommand command;

        public SqlCeDataAdapter(SqlCeCommand selectCommand) { command = selectCommand; }

        // Like a DataAdapter: a repeated column name gets 1, 2, ... appended; rows come unchanged.
        public int Fill(DataTable dataTable)
        {
            try
            {
                using (var cmd = command.Create())
                using (var reader = cmd.ExecuteReader())
                {
                    var n = reader.FieldCount;
                    for (int i = 0; i < n; i++)
                    {
                        string name = reader.GetName(i), unique = name;
                        for (int k = 1; dataTable.Columns.Contains(unique); k++) unique = name + k;
                        var type = reader.GetFieldType(i);
                        dataTable.Columns.Add(unique, type == typeof(long) ? typeof(int) : type);
                    }
                    int rows = 0;
                    dataTable.BeginLoadData();
                    for (; reader.Read(); rows++)
                    {
                        var values = new object[n];
                        reader.GetValues(values);
                        dataTable.LoadDataRow(Array.ConvertAll(values, SqlCeCommand.Narrow), true);
                    }
                    dataTable.EndLoadData();
                    return rows;
                }
            }
            catch (SqliteException ex) { throw new SqlCeException(ex.Message, ex); }
        }
    }

    public class SqlCeEngine : IDisposable
    {
        readonly string source;

        public SqlCeEngine(string connectionString) { source = connectionString; }

        // Compacts the database in place (the program's destination has an empty Data Source) and
        // gives it the destination's password, none if that is empty. The source password must match.
        public void Compact(string destConnectionString)
        {
            var dest = new SqlCeConnection(destConnectionString);
            if (dest.DataSource != "") throw new NotSupportedException("Only compacting in place is replaced.");
            using (var db = new SqlCeConnection(source))
            {
                db.Open();
                db.SetPassword(dest.Password);
                db.Run("VACUUM");
            }
        }

        // Holds no open file between calls, so there is nothing to release.
        public void Dispose() { }
    }
}
