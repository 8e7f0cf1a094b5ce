// Replacement of Jet/OleDb written for this project: the ADODB, ADOX and JRO members DBConnect
// calls, on the replacement's files. A linked table is a row of the front end's MSysLinks
// (Name, Database, Connect, ForeignName); opening the front end attaches the linked files.
// JRO's CompactDatabase writes a compacted copy (VACUUM INTO) with the target's password.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using Jet;

namespace ADODB
{
    public class Connection
    {
        internal string ConnectionString;

        /// <summary>
        /// UserID, Password and Options are ignored, and only the connection string counts; the
        /// file is opened once to check it and closed at once, so no connection stays open between
        /// Open and Close, unlike ADO, where Open keeps the connection until Close.
        /// </summary>
        public void Open(string ConnectionString, string UserID, string Password, int Options)
        {
            JetFile.OpenFile(ConnectionString).Dispose();
            this.ConnectionString = ConnectionString;
        }

        public void Close() { }
    }
}

namespace ADOX
{
    public class Column { }

    public class Property
    {
        internal Table Owner;
        internal string Name;
        object value;

        public object Value
        {
            get { return value; }
            set
            {
                // Only the link datasource of a linked table that is already in a catalog is
                // written back to MSysLinks; the link provider string and every other property are
                // kept in memory only, whereas ADOX applies them to the table.
                this.value = value;
                // Repointing an existing linked table takes effect at once, as in ADOX
                if (Owner.ParentCatalog != null && Owner.Type == "LINK" && Name == "Jet OLEDB:Link Datasource")
                    using (JetDb db = Owner.ParentCatalog.Open())
                        db.Exec("UPDATE MSysLinks SET Database = @p0 WHERE Name = @p1", Convert.ToString(value), Owner.Name);
            }
        }
    }

    public class Properties
    {
        readonly Table owner;
        readonly Dictionary<string, Property> items = new Dictionary<string, Property>();

        internal Properties(Table owner) { this.owner = owner; }

        public Property this[string name]
        {
            get
            {
                Property p;
                // Any name gives a property here, created empty on first use, while ADOX raises an
                // error for a name the object does not have.
                if (!items.TryGetValue(name, out p)) items[name] = p = new Property { Owner = owner, Name = name };
                return p;
            }
        }
    }

    public class Table
    {
        public Table() { Properties = new Properties(this); Type = "TABLE"; }

        public string Name { get; set; }

        // "TABLE", "LINK", "VIEW", "SYSTEM TABLE"
        public string Type { get; internal set; }

        public Catalog ParentCatalog { get; set; }

        public Properties Properties { get; private set; }

        internal object Get(string name) { return Properties[name].Value; }
    }

    public class Tables : IEnumerable
    {
        readonly Catalog cat;
        readonly List<Table> list = new List<Table>();

        internal Tables(Catalog cat)
        {
            this.cat = cat;
            using (JetDb db = cat.Open())
            {
                foreach (string[] r in db.Rows("SELECT name, type FROM sqlite_master WHERE type IN ('table', 'view') AND name NOT LIKE 'sqlite%' ORDER BY name"))
                    list.Add(new Table { Name = r[0], Type = r[1] == "view" ? "VIEW" : r[0].StartsWith("MSys") ? "SYSTEM TABLE" : "TABLE", ParentCatalog = cat });
                if (db.HasTable("main", "MSysLinks"))
                    foreach (string[] r in db.Rows("SELECT Name, Database, Connect, ForeignName FROM MSysLinks ORDER BY Name"))
                    {
                        var t = new Table { Name = r[0], Type = "LINK" };
                        t.Properties["Jet OLEDB:Link Datasource"].Value = r[1];
                        t.Properties["Jet OLEDB:Link Provider String"].Value = r[2];
                        t.Properties["Jet OLEDB:Remote Table Name"].Value = r[3];
                        t.ParentCatalog = cat;
                        list.Add(t);
                    }
            }
        }

        public int Count { get { return list.Count; } }

        public IEnumerator GetEnumerator() { return list.GetEnumerator(); }

        // Creates a linked table (Jet OLEDB:Create Link) after checking that the linked file opens
        // with the given password and holds the remote table.
        public void Append(object item)
        {
            var t = (Table)item;
            // Only linked tables can be appended; ADOX can also append ordinary tables with their
            // columns, and here those fail with NotSupportedException.
            if (!Convert.ToBoolean(t.Get("Jet OLEDB:Create Link") ?? false))
                throw new NotSupportedException("Nur verknüpfte Tabellen können angefügt werden.");
            string file = Convert.ToString(t.Get("Jet OLEDB:Link Datasource"));
            string connect = Convert.ToString(t.Get("Jet OLEDB:Link Provider String"));
            string remote = Convert.ToString(t.Get("Jet OLEDB:Remote Table Name") ?? t.Name);
            using (JetDb linked = JetFile.OpenFile("Data Source=" + file + ";Jet OLEDB:Database Password=" + JetFile.Part(connect, "Pwd")))
                if (!linked.HasTable("main", remote))
                    throw new InvalidOperationException("Die Tabelle '" + remote + "' ist in '" + file + "' nicht vorhanden.");
            using (JetDb db = cat.Open())
            {
                db.Exec("CREATE TABLE IF NOT EXISTS MSysLinks (Name TEXT PRIMARY KEY, Database TEXT, Connect TEXT, ForeignName TEXT)");
                db.Exec("INSERT INTO MSysLinks VALUES (@p0, @p1, @p2, @p3)", t.Name, file, connect, remote);
            }
            t.Type = "LINK";
            t.ParentCatalog = cat;
            list.Add(t);
        }

        public void Delete(object item)
        {
            // The item is matched by name only, so an ordinal position, which ADOX also takes, is
            // treated as a table name and fails unless a table has that name.
            Table t = list.Find(x => x.Name == Convert.ToString(item));
            if (t == null) throw new ArgumentException("Das Objekt '" + item + "' ist nicht in der Auflistung vorhanden.");
            using (JetDb db = cat.Open())
                db.Exec(t.Type == "LINK" ? "DELETE FROM MSysLinks WHERE Name = @p0" : t.Type == "VIEW" ? "DROP VIEW \"" + t.Name + "\"" : "DROP TABLE \"" + t.Name + "\"", t.Name);
            list.Remove(t);
        }
    }

    public class Catalog
    {
        ADODB.Connection conn;

        public object ActiveConnection { get { return conn; } set { conn = (ADODB.Connection)value; } }

        public Tables Tables { get { return new Tables(this); } }

        internal JetDb Open() { return JetFile.OpenFile(conn.ConnectionString); }
    }
}

namespace JRO
{
    public class JetEngine
    {
        // Compacts the source database into a new file with the password of the target string.
        public void CompactDatabase(string SourceConnection, string Destconnection)
        {
            string target = JetFile.PathOf(JetFile.Part(Destconnection, "Data Source"));
            if (File.Exists(target)) throw new IOException("Die Datenbank '" + target + "' ist bereits vorhanden.");
            using (JetDb db = JetFile.OpenFile(SourceConnection))
                db.Exec("VACUUM INTO @p0", target);
            using (JetDb db = JetFile.OpenFile("Data Source=" + target, false))
                JetFile.SetPassword(db, JetFile.Part(Destconnection, "Jet OLEDB:Database Password"));
        }
    }
}
