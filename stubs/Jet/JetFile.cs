// Replacement of Jet/OleDb written for this project: opens an .mdb file, which here is a SQLite
// database, through Mono.Data.Sqlite. It checks the database password, attaches the databases the
// file's linked tables point to, and reads rows typed as Jet types them.
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Security.Cryptography;
using System.Text;
using Mono.Data.Sqlite;

namespace Jet
{
    internal class JetDb : IDisposable
    {
        internal SqliteConnection Conn;
        // Column names declared as dates or as fractional numbers in any table the file sees; Jet
        // converts text compared with or written to such a column by the current culture.
        internal HashSet<string> DateColumns = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
        internal HashSet<string> NumberColumns = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
        // Saved queries: name -> (parameter names, SQL)
        internal Dictionary<string, KeyValuePair<string[], string>> Queries = new Dictionary<string, KeyValuePair<string[], string>>(StringComparer.OrdinalIgnoreCase);

        public void Dispose() { Conn.Dispose(); }

        internal object Scalar(string sql, params object[] values)
        {
            using (var c = Conn.CreateCommand())
            {
                c.CommandText = sql;
                for (int i = 0; i < values.Length; i++) c.Parameters.AddWithValue("@p" + i, values[i]);
                return c.ExecuteScalar();
            }
        }

        internal void Exec(string sql, params object[] values)
        {
            using (var c = Conn.CreateCommand())
            {
                c.CommandText = sql;
                for (int i = 0; i < values.Length; i++) c.Parameters.AddWithValue("@p" + i, values[i]);
                c.ExecuteNonQuery();
            }
        }

        internal List<string[]> Rows(string sql)
        {
            var l = new List<string[]>();
            using (var c = Conn.CreateCommand())
            {
                c.CommandText = sql;
                using (var r = c.ExecuteReader())
                    while (r.Read())
                    {
                        var a = new string[r.FieldCount];
                        for (int i = 0; i < a.Length; i++) a[i] = Convert.ToString(r.GetValue(i));
                        l.Add(a);
                    }
            }
            return l;
        }

        internal bool HasTable(string schema, string name)
        {
            return Convert.ToInt64(Scalar("SELECT count(*) FROM " + schema + ".sqlite_master WHERE type = 'table' AND name = @p0", name)) > 0;
        }
    }

    internal static class JetFile
    {
        static JetFile() { JetSql.Register(); }

        // A part of a connection string: "Data Source", "Jet OLEDB:Database Password", "Pwd", ...
        internal static string Part(string connStr, string key)
        {
            foreach (string p in (connStr ?? "").Split(';'))
            {
                int i = p.IndexOf('=');
                if (i > 0 && string.Equals(p.Substring(0, i).Trim(), key, StringComparison.OrdinalIgnoreCase))
                    return p.Substring(i + 1).Trim();
            }
            return "";
        }

        // A Windows path as the program builds it ("<dir>\MDB\BackEnd.mdb"), found on this file
        // system: backslashes are separators, and a part that does not exist as written is
        // looked up ignoring case, as Windows does.
        internal static string PathOf(string path)
        {
            string[] parts = path.Replace('\\', '/').Split('/');
            string p = parts[0] == "" ? "/" : parts[0];
            for (int i = 1; i < parts.Length; i++)
            {
                if (parts[i] == "") continue;
                string next = Path.Combine(p, parts[i]);
                if (!File.Exists(next) && !Directory.Exists(next) && Directory.Exists(p))
                    foreach (string e in Directory.GetFileSystemEntries(p))
                        if (string.Equals(Path.GetFileName(e), parts[i], StringComparison.OrdinalIgnoreCase)) { next = e; break; }
                p = next;
            }
            return p;
        }

        static string Hash(string password)
        {
            using (var sha = SHA256.Create())
                return BitConverter.ToString(sha.ComputeHash(Encoding.UTF8.GetBytes(password))).Replace("-", "");
        }

        // A database with a password (kept as its hash in MSysDb) opens only with that password.
        static void CheckPassword(JetDb db, string schema, string password, string file)
        {
            if (!db.HasTable(schema, "MSysDb")) return;
            object stored = db.Scalar("SELECT Pwd FROM " + schema + ".MSysDb");
            if (stored is string && (string)stored != "" && (string)stored != Hash(password ?? ""))
                throw new UnauthorizedAccessException("Ungültiges Kennwort. (" + file + ")");
        }

        internal static void SetPassword(JetDb db, string password)
        {
            db.Exec("CREATE TABLE IF NOT EXISTS MSysDb (Pwd TEXT)");
            db.Exec("DELETE FROM MSysDb");
            if (!string.IsNullOrEmpty(password)) db.Exec("INSERT INTO MSysDb VALUES (@p0)", Hash(password));
        }

        // Opens the file of a Jet connection string with its password, without its links.
        internal static JetDb OpenFile(string connStr, bool checkPassword = true)
        {
            string file = PathOf(Part(connStr, "Data Source"));
            if (!File.Exists(file))
                throw new FileNotFoundException("Die Datei '" + file + "' wurde nicht gefunden.", file);
            var db = new JetDb { Conn = new SqliteConnection("Data Source=" + file) };
            db.Conn.Open();
            try
            {
                if (checkPassword) CheckPassword(db, "main", Part(connStr, "Jet OLEDB:Database Password"), file);
            }
            catch
            {
                db.Dispose();
                throw;
            }
            return db;
        }

        // Opens the file, attaches the files its linked tables (MSysLinks) point to, so that the
        // linked tables are read and written by their names, and reads the saved queries and the
        // column types the SQL translation needs.
        internal static JetDb Open(string connStr)
        {
            JetDb db = OpenFile(connStr);
            try
            {
                var schemas = new List<string> { "main" };
                if (db.HasTable("main", "MSysLinks"))
                {
                    var attached = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
                    foreach (string[] link in db.Rows("SELECT Database, Connect FROM MSysLinks"))
                    {
                        string file = PathOf(link[0]);
                        if (attached.ContainsKey(file) || !File.Exists(file)) continue;
                        string schema = "link" + attached.Count;
                        db.Exec("ATTACH DATABASE @p0 AS " + schema, file);
                        attached[file] = schema;
                        schemas.Add(schema);
                        CheckPassword(db, schema, Part(link[1], "Pwd"), file);
                    }
                }
                foreach (string schema in schemas)
                    foreach (string[] t in db.Rows("SELECT name, type, sql FROM " + schema + ".sqlite_master WHERE type IN ('table', 'view')"))
                    {
                        if (t[1] == "view")
                        {
                            if (schema == "main") db.Queries[t[0]] = JetSql.SavedQuery(t[2]);
                            continue;
                        }
                        foreach (string[] col in db.Rows("PRAGMA " + schema + ".table_info(\"" + t[0] + "\")"))
                        {
                            string type = col[2].ToUpperInvariant();
                            if (type.Contains("DATE") || type.Contains("TIME")) db.DateColumns.Add(col[1]);
                            else if (type.Contains("DOUB") || type.Contains("REAL") || type.Contains("FLOA") || type.Contains("CURR")) db.NumberColumns.Add(col[1]);
                        }
                    }
            }
            catch
            {
                db.Dispose();
                throw;
            }
            return db;
        }

        // Reads all rows. A column takes the Jet type of its declared type (Long, Double, Yes/No,
        // Date/Time, Text); a computed column takes the type of its values, Double where whole
        // and fractional numbers mix, Long for whole numbers that fit.
        internal static DataTable Load(SqliteDataReader r)
        {
            var t = new DataTable();
            int n = r.FieldCount;
            var types = new Type[n];
            for (int i = 0; i < n; i++)
            {
                string d = (r.GetDataTypeName(i) ?? "").ToUpperInvariant();
                types[i] = d.Contains("BOOL") || d.Contains("BIT") ? typeof(bool)
                    : d.Contains("DATE") || d.Contains("TIME") ? typeof(DateTime)
                    : d.Contains("INT") || d.Contains("COUNTER") ? typeof(int)
                    : d.Contains("DOUB") || d.Contains("REAL") || d.Contains("FLOA") || d.Contains("CURR") ? typeof(double)
                    : d.Contains("CHAR") || d.Contains("TEXT") || d.Contains("MEMO") ? typeof(string)
                    : null;
            }
            // A name that more than one column has is qualified by its table, as Jet names
            // the columns of SELECT * over a join ("Mandant.EbeneID").
            var names = new string[n];
            DataTable schema = r.GetSchemaTable();
            for (int i = 0; i < n; i++)
            {
                names[i] = r.GetName(i);
                for (int k = 0; k < n; k++)
                    if (k != i && string.Equals(r.GetName(k), names[i], StringComparison.OrdinalIgnoreCase))
                        names[i] = schema.Rows[i]["BaseTableName"] + "." + r.GetName(i);
            }
            var rows = new List<object[]>();
            while (r.Read())
            {
                var v = new object[n];
                for (int i = 0; i < n; i++) v[i] = r.GetValue(i);
                rows.Add(v);
            }
            for (int i = 0; i < n; i++)
            {
                Type type = types[i];
                // Jet types CDate and date expressions as Date/Time: here ISO text
                if (type == null && rows.Exists(v => v[i] is string) && rows.TrueForAll(v => v[i] is DBNull || JetSql.IsIsoDate(v[i])))
                {
                    type = typeof(DateTime);
                    foreach (object[] v in rows) if (!(v[i] is DBNull)) v[i] = JetSql.ToDate(v[i]).Value;
                }
                if (type == null)
                    foreach (object[] v in rows)
                    {
                        object x = v[i];
                        if (x == null || x is DBNull) continue;
                        Type vt = x is long ? ((long)x >= int.MinValue && (long)x <= int.MaxValue ? typeof(int) : typeof(long)) : x.GetType();
                        type = type == null || type == vt ? vt
                            : (type == typeof(int) || type == typeof(long) || type == typeof(double)) && (vt == typeof(int) || vt == typeof(long) || vt == typeof(double))
                                ? (type == typeof(double) || vt == typeof(double) ? typeof(double) : typeof(long))
                                : typeof(object);
                    }
                t.Columns.Add(names[i], type ?? typeof(string));
            }
            t.BeginLoadData();
            foreach (object[] v in rows) t.LoadDataRow(v, true);
            t.EndLoadData();
            return t;
        }
    }
}
