/*
 * Manages two password-protected Jet databases: a front-end file under the install folder's mdb
 * directory that holds linked tables, and a back-end file whose location comes from the
 * BackEndConnect setting or defaults to MDB/BackEnd.mdb. init builds the connection strings that
 * all other methods rely on, so it runs in the constructor and again after the back end is
 * switched. The ADOX-based methods create or repoint the front-end links, the JRO-based methods
 * compact and back up the files, and ExportClient and ImportClient move one client's rows between
 * the back end and a standalone .export file. The query helpers share the public conn and cmd
 * fields, so one call can prepare a command and another can run it.
 */
using System;
using System.Collections.Generic;
using System.Data.OleDb;
using System.IO;
using System.Runtime.InteropServices;
using System.Security.Cryptography;
using System.Text;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using System.Data;
using System.DirectoryServices;
using System.Linq;
using System.Windows;
using ADODB;
using ADOX;
using Classes;
using Column = ADOX.Column;
using Type = System.Type;
using Table = ADOX.Table;
using Kassenbuch.GUI;

namespace Classes
{
    /// <summary>
    /// Connection strings and paths are static and shared by every instance, and each constructor
    /// call reruns init, so a new instance always reflects the current BackEndConnect setting.
    /// </summary>
    public class DBConnect
    {
        /// <summary>
        /// Used in every connection string, in the link provider string, and for compacted and
        /// backup copies, so all files produced here open with the same database password.
        /// </summary>
        private static string passwd = "DB_PASSWORD_PLACEHOLDER";
        
        /// <summary>
        /// Provider prefix ending in the install folder; init appends the front-end file name to it
        /// to form connStr.
        /// </summary>
        private static string path;
        /// <summary>
        /// Complete connection string for the back-end file as returned by getPath; it becomes
        /// connStr1.
        /// </summary>
        private static string mdb_path;
        private static string connStr;
        private static string connStr1;
        private static string tempPath;
        private static string install_path;
        /// <summary>
        /// When set from outside, this replaces the executable's folder as install_path; init reads
        /// it on every call.
        /// </summary>
        internal static string InstallPath;
        /// <summary>
        /// Back-end tables that carry a MaID column; ExportClient filters them by client, in this
        /// order.
        /// </summary>
        private List<string> tables = new List<string>();
        /// <summary>
        /// Front-end tables that UpdateLinkTables deletes before it repoints the remaining links.
        /// </summary>
        private List<string> newTables = new List<string>();
        private static Kassenbuch.Properties.Settings setting;
        private string backendconnect;
        /// <summary>
        /// Field initializers run before the constructor body, so these first connections use
        /// whatever the static strings hold at that moment (null before any init has run); init
        /// then replaces both.
        /// </summary>
        public OleDbConnection conn = new OleDbConnection(connStr);
        public OleDbConnection conn1 = new OleDbConnection(connStr1);
        /// <summary>
        /// cmd is shared state: FillList, ExecQ(string) and ImportClient assign it, while ExecQ()
        /// and ExecQuery run whatever it currently holds.
        /// </summary>
        public OleDbDataAdapter da;
        public OleDbCommand cmd;
        public OleDbDataReader dr;
        public DBConnect()
        {
            // init runs first because it does not depend on the table lists, and the lists are
            // only read later by export and relinking.
            init();
            tables.Add("Adressen");
            tables.Add("Anlagen");
            tables.Add("Buchungen");
            tables.Add("BuchungsAdressen");
            tables.Add("KtMa");
            tables.Add("Mandant");
            tables.Add("Projekt");
            tables.Add("StandardBuchungen");
            newTables.Add("Login");
        }

        public void init()
        {
            // install_path must be resolved before getPath is called below, because getPath builds
            // the default back-end path from it.
            install_path = InstallPath ?? Path.GetDirectoryName(Application.ExecutablePath);
            tempPath = Path.GetTempPath();
            // Example: with install folder X and an empty setting, connStr points to
            // X\mdb\TelnoLix.mdb and connStr1 points to X/MDB/BackEnd.mdb.
            path = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=" + passwd + ";Data Source=" + install_path;
            mdb_path = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=" + passwd + ";Data Source=" + getPath();
            
            connStr = path + "\\mdb\\TelnoLix.mdb";
            connStr1 = mdb_path;
            // Both connections are rebuilt so that later queries use the new strings; any
            // reference taken before this call still points at the old connection objects.
            conn = new OleDbConnection(connStr);
            conn1 = new OleDbConnection(connStr1);
        }

        /// <summary>
        /// Each call creates a fresh settings object and stores it in the static setting field,
        /// which SetDatabase writes to later; it also updates backendconnect as a side effect.
        /// </summary>
        public string getPath()
        {
            setting = new Kassenbuch.Properties.Settings();
            backendconnect = setting.BackEndConnect;
            // An empty setting means no back end has been chosen, so the default file in the
            // install folder's MDB directory is used.
            if (backendconnect == "")
            {
                return install_path + "/MDB/BackEnd.mdb";
            }
            else
            {
                return backendconnect;
            }
        }
        /// <summary>
        /// changePath only chooses the file filter: true allows only files named BackEnd.mdb, false
        /// allows .export files. In both cases the chosen file becomes the new back end. Returns
        /// true when the dialog is confirmed and false when it is cancelled.
        /// </summary>
        public bool SetDatabase(bool changePath)
        {
            var ofd = new OpenFileDialog();
            ofd.Title = "Datenbank auswählen";
            ofd.Filter = changePath ? "Access (BackEnd.mdb)|BackEnd.mdb" : "Exportdatei(*.export)|*.export";
            ofd.InitialDirectory = @install_path + "/MDB";
            if (ofd.ShowDialog() == DialogResult.OK)
            {
                string pfad = ofd.FileName;
                if (pfad != "")
                {
                    // The setting is saved before relinking. If the front end has no tables,
                    // UpdateLinkTables falls back to LinkTables, which reads getPath and must
                    // already see the new file.
                    setting.BackEndConnect = pfad;
                    setting.Save();
                    this.UpdateLinkTables(pfad);
                    // init runs last so that conn1 and connStr1 point at the newly chosen back
                    // end; UpdateLinkTables itself still uses the unchanged front-end connStr.
                    this.init();
                }
                return true;
            }
            else
            {
                return false;
            }
        }
        /// <summary>
        /// Returns false only when the back-end file does not exist. Otherwise it checks for an
        /// Adressen table in the front end as the marker that links already exist. Only when that
        /// marker is missing does it link every ordinary back-end table.
        /// </summary>
        public bool LinkTables()
        {
            this.getPath();
            if (File.Exists(getPath()))
            {
                Catalog cat = new Catalog();
                ADODB.Connection conn = new ADODB.Connection();
                conn.Open(connStr, "", "", -1);
                cat.ActiveConnection = conn;
                bool exist = false;
                foreach (Table table in cat.Tables)
                {
                    if (table.Name == "Adressen")
                    {
                        exist = true;
                        break;
                    }
                }
                conn.Close();
                if (!exist)
                {
                    // The message is shown before the per-table linking starts, because that loop
                    // opens a catalog connection for each table.
                    MessageBox.Show("Die Datenbank wird eingerichtet.\r\nDauer ca. 30 Sekunden.", "Hinweis", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    var cat1 = new ADOX.Catalog();
                    ADODB.Connection conn1 = new ADODB.Connection();
                    conn1.Open(connStr1, "", "", -1);
                    cat1.ActiveConnection = conn1;
                    foreach (Table table in cat1.Tables)
                    {
                        // Only objects of type TABLE are linked, so views, system tables and links
                        // that exist inside the back end are left out.
                        if (table.Type == "TABLE")
                        {
                            this.LinkTable(table.Name);
                        }
                    }
                    conn1.Close();
                }
                return true;
            }
            return false;
        }
        /// <summary>
        /// Creates a front-end link with the same name as the back-end table, pointing at the file
        /// getPath currently returns. When a table with that name already exists, nothing is
        /// changed.
        /// </summary>
        public void LinkTable(string backEndTab)
        {
            Catalog cat = new Catalog();
            Table newTable = new Table();
            ADODB.Connection conn = new ADODB.Connection();
            conn.Open(connStr, "", "", -1);
            cat.ActiveConnection = conn;

            bool tableExist = false;
            foreach (Table table in cat.Tables)
            {
                // The loop does not stop at a match; it only records whether any table name equals
                // backEndTab.
                if (table.Name == backEndTab)
                {
                    tableExist = true;
                }
            }
            if (!tableExist)
            {
                newTable.Name = backEndTab;
                newTable.ParentCatalog = cat;
                newTable.Properties["Jet OLEDB:Link Datasource"].Value = this.getPath();
                newTable.Properties["Jet OLEDB:Link Provider String"].Value = "MS Access;Pwd=" + passwd;
                newTable.Properties["Jet OLEDB:Remote Table Name"].Value = backEndTab;
                // Setting Create Link together with the datasource, provider string and remote
                // name makes Append create a linked table instead of a local one.
                newTable.Properties["Jet OLEDB:Create Link"].Value = true;
                cat.Tables.Append(newTable);
            }
            conn.Close();
        }
        /// <summary>
        /// Points every front-end link at pfad. An empty front-end catalog is treated as a first
        /// setup and delegated to LinkTables, which relies on the setting having been saved
        /// already, as SetDatabase does.
        /// </summary>
        public void UpdateLinkTables(string pfad)
        {
            Catalog cat = new Catalog();
            ADODB.Connection conn = new ADODB.Connection();
            conn.Open(connStr, "", "", -1);
            cat.ActiveConnection = conn;
            if (cat.Tables.Count <= 0)
            {
                this.LinkTables();
                return;
            }
            foreach (Table table in cat.Tables)
            {
                // Tables named in newTables are removed before the repointing pass; this pass only
                // deletes them and does not recreate them.
                if (newTables.Contains(table.Name))
                {
                    cat.Tables.Delete(table.Name);
                }
            }
            foreach (Table table in cat.Tables)
            {
                // Access and system objects and names containing a tilde are skipped, so only user
                // tables are examined and only those of type LINK are changed.
                if (table.Type.Contains("ACCESS") || table.Type.Contains("SYSTEM") || table.Name.Contains("~"))
                {
                    continue;
                }
                if (table.Type == "LINK")
                {
                    // Only the datasource is rewritten; the remote table name and password in the
                    // provider string stay as they were when the link was created.
                    table.Properties["Jet OLEDB:Link Datasource"].Value = pfad;
                }
            }
            conn.Close();
        }

        /// <summary>
        /// Compacts the front end and then the back end. Each one is compacted into a tmp file in
        /// the install folder's MDB directory, the original is deleted, and the tmp file is moved
        /// into its place. Compaction needs exclusive access, so conn and conn1 must be closed. Any
        /// failure shows a message and is not rethrown; message only controls the success notice.
        /// </summary>
        public void CompactAccess(bool message)
        {
            try
            {
                String SourcePath = install_path + "/MDB/TelnoLix.mdb";
                String BackEndPath = this.getPath();
                // JRO is created through reflection and late binding, so no compile-time reference
                // to the JRO type library is needed.
                var JRO = Activator.CreateInstance(Type.GetType("JRO.JetEngine"));
                object[] Parms = { connStr, 
                                         @"Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password="+passwd+";Data Source=" + @install_path +  
                                       @"\MDB\" +
                                         "tmpTelnoLix.mdb;" +
                                         "Jet OLEDB:Engine Type=5",
                };
                Type objClassType = JRO.GetType();
                objClassType.InvokeMember("CompactDatabase",
                             System.Reflection.BindingFlags.InvokeMethod,
                             null,
                             JRO,
                             Parms);

                // Delete the old database.

                File.Delete(SourcePath);

                // Move the new database.

                File.Move(@install_path +"/MDB/tmpTelnoLix.mdb", SourcePath);

                // Release objects.

                if (Marshal.IsComObject(JRO)) Marshal.ReleaseComObject(JRO);
                
                var JROBack = Activator.CreateInstance(Type.GetType("JRO.JetEngine"));
                // The back-end tmp file is always created in the install folder's MDB directory,
                // even when the back end itself lives elsewhere; File.Move then carries it to
                // BackEndPath.
                object[] ParmsBackend = { connStr1,
                                         @"Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password="+passwd+";Data Source=" + @install_path +
                                       @"\MDB\" +
                                         "tmpBackEnd.mdb;" +
                                         "Jet OLEDB:Engine Type=5",
                };
                Type objClassTypeBack = JROBack.GetType();
                objClassTypeBack.InvokeMember("CompactDatabase",
                             System.Reflection.BindingFlags.InvokeMethod,
                             null,
                             JROBack,
                             ParmsBackend);

                // Delete the old database.

                File.Delete(BackEndPath);

                // Move the new database.

                File.Move(@install_path + "/MDB/tmpBackEnd.mdb", BackEndPath);

                // Release objects.

                if (Marshal.IsComObject(JROBack)) Marshal.ReleaseComObject(JROBack);
                if (message)
                {
                    MessageBox.Show("Die Datenbank wurde erfolgreich komprimiert.", "Komprimierung abgeschlossen", MessageBoxButtons.OK, MessageBoxIcon.Information);
                }
            }
            catch (Exception ex)
            {
                // Reflection wraps COM errors in a TargetInvocationException, so the inner
                // exception carries the useful message when there is one.
                MessageBox.Show((ex.InnerException ?? ex).Message);
            }
        }

        /// <summary>
        /// Compacts both databases without a notice, then compacts the back end a second time into
        /// backupPath under a temporary name and renames the result to a dated .backup file.
        /// Returns false and shows the error when any step throws. A failure inside CompactAccess
        /// shows its own message and does not stop the backup.
        /// </summary>
        public Boolean CreateBackup(String backupPath)
        {
            try
            {
                String datestr;
                String backupname;
                this.CompactAccess(false);
                // hh is the 12-hour clock with no AM/PM marker; this string only forms the visible
                // backup file name.
                datestr = System.DateTime.Now.ToString( "yyyy-MM-dd hhmm");
                //	Join paths for source and target files 					
                String SourcePath = this.getPath();
                String NewPathFile = backupPath + "/" + datestr + "BackEnd.backup";
                // The temporary name goes down to ten-thousandths of a second, so repeated backups
                // do not reuse a temp file that CompactDatabase would refuse to overwrite.
                backupname = System.DateTime.Now.ToString("yyyyMMddHHmmssffff");

                var JRO = Activator.CreateInstance(Type.GetType("JRO.JetEngine"));
                object[] Parms = { connStr1, 
                                         @"Provider=Microsoft.Jet.OLEDB.4.0;;Jet OLEDB:Database Password=" + passwd + ";Data Source=" + backupPath +
                                       "\\" +
                                         backupname +
                                         ".mdb;" +
                                         "Jet OLEDB:Engine Type=5",
                };
                Type objClassType = JRO.GetType();
                objClassType.InvokeMember("CompactDatabase",
                             System.Reflection.BindingFlags.InvokeMethod,
                             null,
                             JRO,
                             Parms);

                // Move the new database.

                File.Move(backupPath + "/" + backupname + ".mdb", NewPathFile);

                // Release objects.

                if (Marshal.IsComObject(JRO)) Marshal.ReleaseComObject(JRO);


                FileInfo fiNewPath = new FileInfo(NewPathFile);
                FileInfo fiSource = new FileInfo(SourcePath);
                MessageBox.Show("Die Sicherung wurde erfolgreich durchgeführt.", "Sicherung erfolgreich", MessageBoxButtons.OK, MessageBoxIcon.Information);
                return true;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message);
                return false;
            }
        }
        /// <summary>
        /// Restores by copying the chosen backup file directly over the current back-end file. The
        /// back-end path does not change, so the front-end links stay valid without relinking.
        /// Returns false and shows the error if the copy fails.
        /// </summary>
        public Boolean ResetBackup(String backupPath)
        {
            try
            {
                //	Join paths for source and target files 					
                String SourcePath = this.getPath();

                var JRO = Activator.CreateInstance(Type.GetType("JRO.JetEngine"));
                // Copy the database from selected backup file over the old one, which stays
                // as it was if the backup cannot be read.
                File.Copy(backupPath, SourcePath, true);

                // Release objects.
                if (Marshal.IsComObject(JRO)) Marshal.ReleaseComObject(JRO);

                // No compaction or check of the backup's format happens here; the file is restored
                // as it is.
                MessageBox.Show("Die Sicherung wurde erfolgreich zurückgespielt.", "Wiederherstellung erfolgreich", MessageBoxButtons.OK, MessageBoxIcon.Information);
                return true;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message);
                return false;
            }
        }

        /// <summary>
        /// Builds cmd on the front-end connection, then opens, runs and closes it. Errors are shown
        /// instead of thrown, and Close runs after the catch, so the connection is closed even when
        /// Open or the command fails.
        /// </summary>
        public void ExecQ(String cmdText)
        {
            cmd = new OleDbCommand(cmdText, conn);
            try
            {
                conn.Open();
                cmd.ExecuteNonQuery();
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message);
            }
            conn.Close();
        }

        /// <summary>
        /// Runs the cmd that a caller prepared earlier (for example with parameters) against conn,
        /// opening and closing the connection around it.
        /// </summary>
        public void ExecQ()
        {
            try
            {
                conn.Open();
                cmd.ExecuteNonQuery();
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message);
            }
            conn.Close();
        }
        /// <summary>
        /// Neither opens nor closes a connection, so cmd.Connection must already be open.
        /// ImportClient opens conn before its insert loop for this reason. Errors are shown and do
        /// not stop the caller.
        /// </summary>
        public void ExecQuery()
        {
            try
            {
                cmd.ExecuteNonQuery();
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message);
            }

        }

        /// <summary>
        /// Imports a client from an .export file. It checks the Login password hash when one is
        /// stored, refuses the import when the client number and year already exist locally, and
        /// shifts all IDs above the local maximum. Each imported row gets a new MaID, and the rows
        /// are inserted through the front end's linked tables.
        /// </summary>
        public void ImportClient()
        {
            var ofd = new OpenFileDialog();
            ofd.Title = "Datenbank auswählen";
            ofd.Filter = "Exportdatei (*.export)|*.export";
            ofd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop);
            // The dialog result is ignored; a cancel leaves FileName empty, and the check below
            // then ends the method.
            ofd.ShowDialog();
            string pfad = ofd.FileName;
            if (pfad != "")
            {
                string STRcon = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=" + passwd + ";Data Source=" + pfad;

                OleDbConnection connExp = new OleDbConnection(STRcon);
                // connLocal is the same object as conn1, so every Open and Close on it acts on the
                // back-end connection.
                OleDbConnection connLocal = conn1;
                //Abfrage auf Passwort

                string password = "";
                string sqlStr = "SELECT Passwort FROM Login";
                OleDbDataAdapter da = new OleDbDataAdapter(sqlStr, connExp);
                DataSet dsLogin = new DataSet();
                DataTable dt = new DataTable();
                try
                {
                    // Fill opens and closes connExp by itself, so the connection is still closed
                    // when the explicit Open below runs.
                    da.Fill(dsLogin, "Login");

                    if (dsLogin.Tables.Count > 0)
                    {
                        dt = dsLogin.Tables["Login"];
                    }

                    if (dt.Rows.Count > 0)
                    {
                        DataRow dr = dt.Rows[0];
                        string psw = dr["Passwort"].ToString();
                        password = psw;
                    }
                    else
                    {
                        password = "";
                    }
                }
                catch (Exception e)
                {
                    // Any failure while reading Login, such as a missing table, is turned into
                    // this sentinel so that no password is asked for; a file that cannot be opened
                    // at all is caught again at connExp.Open.
                    password = "Table not exists";
                }
                // A password is requested only when the first Login row has a non-empty Passwort;
                // an empty Login table or an empty value skips the check.
                if (password != "" && password != "Table not exists")
                {
                    var passwordimport = new Kassenbuch.GUI.PasswordImport();
                    if (passwordimport.ShowDialog() == DialogResult.OK)
                    {
                        // The stored value must match the exact text form GetMD5Hash produces:
                        // uppercase hex bytes separated by hyphens.
                        if (GetMD5Hash(passwordimport.tbxPassword.Text) != password)
                        {
                            MessageBox.Show("Die eingebene Passwort ist falsch.", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error);
                            return;
                        }
                    }
                    else
                    {
                        return;
                    }
                }
                try
                {
                    connExp.Open();
                }
                catch (Exception ex)
                {
                    MessageBox.Show(ex.Message);
                    return;
                }

                OleDbCommand command = new OleDbCommand("Select * FROM Mandant", connExp);
                OleDbDataReader reader = command.ExecuteReader();
                string existingClient = "";
                // With several Mandant rows, only the last row builds the key; Gliederungsnummer A
                // and Jahr B give the key "A B".
                while (reader.Read())
                {
                    existingClient = reader["Gliederungsnummer"].ToString() + " " + reader["Jahr"].ToString(); 
                    string name = reader["Gliederungsname"].ToString();
                    string year = reader["Jahr"].ToString();
                    string gliederungsnummer = reader["Gliederungsnummer"].ToString();
                }
                reader.Close();
                connExp.Close();

                connLocal.Open();
                Dictionary<string,long> existingTargetClient = new Dictionary<string,long>();
                // GROUP BY returns distinct MaID, number and year combinations; when one key has
                // several MaIDs, the first MaID read is kept.
                var cmdInsert = new OleDbCommand("Select MaId, Gliederungsnummer, Jahr FROM Mandant GROUP BY MaID, Gliederungsnummer, Jahr", connLocal);
                OleDbDataReader readerInsert = cmdInsert.ExecuteReader();
                while (readerInsert.Read())
                {
                    if (!existingTargetClient.ContainsKey(readerInsert["Gliederungsnummer"].ToString() + " " + readerInsert["Jahr"].ToString()))
                    {
                        existingTargetClient.Add(readerInsert["Gliederungsnummer"].ToString() + " " + readerInsert["Jahr"].ToString(), Convert.ToInt64(readerInsert["MaID"]));
                    }
                }
                readerInsert.Close();
                connLocal.Close();
                bool targetIsExistingClient = false;
                long existingClientMaId = 0;
                // A matching number and year ends the import before anything has been written.
                if (existingTargetClient.ContainsKey(existingClient))
                {
                    existingClientMaId = existingTargetClient[existingClient];      
                    MessageBox.Show("Der Mandant ist bereist vorhanden.\r\nImport nicht möglich.", "Mandant schon vorhanden", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return;
                }
                // These maxima feed one shared offset. numberToAdd becomes the largest value
                // across all eight ID queries, not a per-table value. Tables with no rows return
                // DBNull and are skipped.
                List<string> querys = new List<string>();
                querys.Add("SELECT Max(PID) as mx FROM Projekt");
                querys.Add("SELECT Max(AnID) as mx FROM Anlagen");
                querys.Add("SELECT Max(AID) as mx FROM Adressen");
                querys.Add("SELECT Max(AID) as mx FROM BuchungsAdressen");
                querys.Add("SELECT Max(BID) as mx FROM Buchungen");
                querys.Add("SELECT Max(BID) as mx FROM StandardBuchungen");
                querys.Add("SELECT Max(MandantID) as mx, Max(MaID) as mxMaID FROM Mandant");
                querys.Add("SELECT Max(KtMaID) as mx FROM KtMa");
                long numberToAdd = 0;
                long numberClientToAdd = 0;
                foreach (string query in querys)
                {
                    cmdInsert = new OleDbCommand(query, connLocal);
                    connLocal.Open();
                    readerInsert = cmdInsert.ExecuteReader();
                    while (readerInsert.Read()) 
                    {
                        if (readerInsert["mx"] != DBNull.Value && Convert.ToInt64(readerInsert["mx"]) > numberToAdd)
                        {
                            numberToAdd = Convert.ToInt64(readerInsert["mx"]);
                        }
                        // Only the Mandant query returns a second field, so FieldCount tells it
                        // apart. Its max MaID becomes the base for the new client number.
                        if (readerInsert.FieldCount > 1 && readerInsert["mxMaID"] != DBNull.Value)
                        {
                            numberClientToAdd = Convert.ToInt64(readerInsert["mxMaID"]);
                        }
                    }
                    readerInsert.Close();
                    connLocal.Close();
                }
                // Example: local maxima PID 40 and BID 900 give an offset of 1900, so an imported
                // BID 5 becomes 1905; a local max MaID of 3 makes the imported client 4.
                numberToAdd += 1000;
                numberClientToAdd++;
                if (targetIsExistingClient)
                {
                    numberClientToAdd = existingClientMaId;
                }

                OleDbCommand cmd = new OleDbCommand("SELECT * FROM Projekt", connExp);
                OleDbCommand cmdAnlagen = new OleDbCommand("SELECT * FROM Anlagen", connExp);
                OleDbCommand cmdAd = new OleDbCommand("SELECT * FROM Adressen", connExp);
                OleDbCommand cmdBAd = new OleDbCommand("SELECT * FROM BuchungsAdressen", connExp);
                // Buchungen is filled in descending BID order, so its rows are later inserted
                // starting with the highest BID.
                OleDbCommand cmdInter = new OleDbCommand("SELECT * FROM Buchungen ORDER BY BID DESC", connExp);
                OleDbCommand cmdStan = new OleDbCommand("SELECT * FROM StandardBuchungen", connExp);
                OleDbCommand cmdMa = new OleDbCommand("SELECT * FROM Mandant", connExp);
                OleDbCommand cmdKOM = new OleDbCommand("SELECT * FROM KtMa", connExp);

                OleDbDataAdapter daP = new OleDbDataAdapter();
                OleDbDataAdapter daA = new OleDbDataAdapter();
                OleDbDataAdapter daBC = new OleDbDataAdapter();
                OleDbDataAdapter daSB = new OleDbDataAdapter();
                OleDbDataAdapter daAd = new OleDbDataAdapter();
                OleDbDataAdapter daBAd = new OleDbDataAdapter();
                OleDbDataAdapter daMa = new OleDbDataAdapter();
                OleDbDataAdapter daKom = new OleDbDataAdapter();

                daP.SelectCommand = cmd;
                daA.SelectCommand = cmdAnlagen;
                daAd.SelectCommand = cmdAd;
                daBAd.SelectCommand = cmdBAd;
                daBC.SelectCommand = cmdInter;
                daSB.SelectCommand = cmdStan;
                daMa.SelectCommand = cmdMa;
                daKom.SelectCommand = cmdKOM;

                DataSet ds = new DataSet();
                daP.Fill(ds, "Projekt");
                daA.Fill(ds, "Anlagen");
                daBC.Fill(ds, "Buchungen");
                daSB.Fill(ds, "StandardBuchungen");
                daAd.Fill(ds, "Adressen");
                daBAd.Fill(ds, "BuchungsAdressen");
                daMa.Fill(ds, "Mandant");
                daKom.Fill(ds, "KtMa");

                // Each table lists the columns that are shifted by the offset. Foreign keys get
                // the same shift as the keys they reference, so links between imported rows
                // survive: Projekt PID 3 and a Buchungen row with PID 3 both become 1903.
                List<string> AdIncrements = new List<string>();
                List<string> BAdIncrements = new List<string>();
                List<string> BIncrements = new List<string>();
                List<string> SBIncrements = new List<string>();
                List<string> PIncrements = new List<string>();
                List<string> AnIncrements = new List<string>();
                List<string> MaIncrements = new List<string>();
                List<string> KtMaIncrements = new List<string>();

                AdIncrements.Add("AID");

                BAdIncrements.Add("AID");
                BAdIncrements.Add("AdrID");

                BIncrements.Add("PID");
                BIncrements.Add("BID");
                BIncrements.Add("AID");

                SBIncrements.Add("PID");
                SBIncrements.Add("BID");
                SBIncrements.Add("AID");

                PIncrements.Add("PID");
                // Anlagen shifts BID as well, so each asset still points at its shifted Buchungen
                // row.
                AnIncrements.Add("BID");
                AnIncrements.Add("AnID");

                MaIncrements.Add("MandantID");

                KtMaIncrements.Add("KtMaID");

                Dictionary<string, List<string>> dict = new Dictionary<string, List<string>>();
                dict.Add("Adressen", AdIncrements);
                dict.Add("BuchungsAdressen", BAdIncrements);
                dict.Add("Buchungen", BIncrements);
                dict.Add("StandardBuchungen", SBIncrements);
                dict.Add("Projekt", PIncrements);
                dict.Add("Anlagen", AnIncrements);
                dict.Add("KtMa", KtMaIncrements);
                dict.Add("Mandant", MaIncrements);
                
                string tableString;
                foreach (DataTable table in ds.Tables)
                {
                    tableString = table.TableName;
                    foreach (DataRow row in table.Rows)
                    {
                        // Every one of the eight tables needs a MaID column; otherwise this
                        // assignment throws, and it is outside any try block.
                        row["MaID"] = numberClientToAdd;
                        if (dict.Keys.Contains(tableString))
                        {
                            foreach (string idString in dict[tableString])
                            {
                                // Null IDs stay null, so optional references such as a booking
                                // without an address are kept empty.
                                if (row[idString] != DBNull.Value)
                                {
                                    row[idString] = (Convert.ToInt64(row[idString]) + numberToAdd);
                                }
                            }
                        }
                    }
                }

                // Rows are written through the front-end connection, and its linked tables forward
                // them to the back end. conn stays open for the whole loop because ExecQuery does
                // not open it.
                conn.Open();
                foreach (DataTable table in ds.Tables)
                {
                    // The column list is built once per table. Example: columns AID and Name give
                    // " ([AID],[Name],stamp) ". When a stamp column already exists, Trim removes
                    // only the trailing comma, giving " ([AID],[stamp]) ".
                    string names = " (";
                    int columCount = 0;
                    foreach (DataColumn column in table.Columns)
                    {
                        names += QuoteIdentifier(column.ColumnName) + ",";
                        columCount++;
                    }
                    bool addStamp = false;
                    // This is a case-sensitive substring test on the bracketed column list.
                    if (!names.Contains("stamp"))
                    {
                        addStamp = true;
                        names += "stamp";
                    }
                    names = names.Trim(',');
                    names += ") ";
                    foreach (DataRow row in table.Rows)
                    {
                        this.cmd = new OleDbCommand();
                        this.cmd.Connection = conn;
                        string values = "VALUES (";
                        string type, value;
                        // Jet binds OleDb parameters by position, so each placeholder is appended
                        // in the same order as its parameter is added.
                        for (int i = 0; i < columCount; i++)
                        {
                            if (table.Columns[i].ColumnName == "stamp")
                            {
                                // Any existing stamp column is overwritten with today's date as a
                                // yyyy-MM-dd string, replacing the exported value.
                                value = DateTime.Now.ToString("yyyy-MM-dd");
                                type = DateTime.Now.ToString("yyyy-MM-dd").GetType().ToString();
                            }
                            else
                            {
                                type = row[i].GetType().ToString();
                                value = row[i].ToString();
                            }
                            
                            // Strings and DateTime values are passed as text, so a DateTime
                            // arrives in the parameter as its ToString form rather than as a date
                            // object.
                            if (type.Contains("String") || type.Contains("DateTime"))
                            {
                                values += "@" + table.Columns[i].ColumnName + ",";
                                this.cmd.Parameters.Add(new OleDbParameter("@" + table.Columns[i].ColumnName, value));
                            }
                            else if (type.Contains("DBNull"))
                            {
                                // DBNull values are written as a literal null and get no
                                // parameter, which keeps the positional binding aligned.
                                values += "null,";
                            }
                            else
                            {
                                values += "@" + table.Columns[i].ColumnName + ",";
                                this.cmd.Parameters.Add(new OleDbParameter("@" + table.Columns[i].ColumnName, row[i]));
                            }
                        }
                        if (addStamp)
                        {
                            // This literal fills the stamp column that was appended to the column
                            // list when the table had none.
                            values += "'" + DateTime.Now.ToString("yyyy-MM-dd") + "'";
                        }
                        values = values.Trim(',');
                        values += ") ";
                        // Column names are bracketed, but the table name is used as it stands.
                        string query = "INSERT INTO " + table.TableName + names + values;
                        this.cmd.CommandText = query;
                        // A failing row only shows a message, and the loop continues with the next
                        // row.
                        ExecQuery();
                    }
                }
                conn.Close();
                conn1.Close();
                connExp.Close();
                connLocal.Close();
            }
        }

        /// <summary>
        /// Wraps a column name in square brackets. A name that already contains a bracket would end
        /// the quoting early, so such names are rejected with an exception. Example: Jahr becomes
        /// [Jahr].
        /// </summary>
        private static string QuoteIdentifier(string name)
        {
            if (name.IndexOfAny(new[] { '[', ']' }) >= 0)
            {
                throw new ArgumentException("Ungültiger Spaltenname: " + name);
            }
            return "[" + name + "]";
        }

        /// <summary>
        /// Resets each table's autonumber seed to its current maximum ID plus one, so new rows
        /// continue above IDs that were inserted explicitly, as ImportClient does. Example: a max
        /// BID of 1905 gives COUNTER(1906,1); an empty table gives COUNTER(1,1). It runs on conn1
        /// against the back end directly, and exceptions propagate to the caller.
        /// </summary>
        public void repairAutoIncrement()
        {
            Dictionary<string, string> dict = new Dictionary<string, string>();
            dict.Add("Adressen", "AID");
            dict.Add("BuchungsAdressen", "AID");
            dict.Add("Buchungen", "BID");
            dict.Add("StandardBuchungen", "BID");
            dict.Add("Projekt", "PID");
            dict.Add("Anlagen", "AnID");
            dict.Add("Mandant", "MandantID");
            dict.Add("KtMa", "KtMaID");
            conn1.Open();
            foreach (KeyValuePair<string, string> items in dict)
            {
                string table = items.Key.ToString();
                string id = items.Value.ToString();
                string sql = "Select max("+id+") as mx from "+table;
                da = new OleDbDataAdapter(sql, conn1);
                DataSet ds = new DataSet();
                da.Fill(ds, table);
                DataTable dt = ds.Tables[table];
                long idnum = 0;
                if (dt.Rows.Count > 0)
                {
                    DataRow dr = dt.Rows[0];
                    if (dr["mx"] != DBNull.Value)
                    {
                        idnum = Convert.ToInt64(dr["mx"]);
                    }
                }
                idnum++;
                string cql = "ALTER TABLE " + table + " ALTER COLUMN " + id + " COUNTER(" + idnum + ",1)";
                cmd = new OleDbCommand(cql, conn1);
                cmd.ExecuteNonQuery();
                
            }
            conn1.Close();
        }

        /// <summary>
        /// Exports one client to a copy of the back end. It first compacts both files, then copies
        /// the back end to a timestamped .export file and deletes every other client's rows from
        /// that copy. When onlyDonations is set, it also strips data that is not related to
        /// donations. Errors are shown, not thrown; a cancelled dialog does nothing.
        /// </summary>
        public void ExportClient(Client client, bool onlyDonations)
        {
            var fbd = new FolderBrowserDialog();
            fbd.Description = "Exportpfad auswählen";
            fbd.SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.Desktop);
            DialogResult result = fbd.ShowDialog();
            string pfad = "";
            if ( result == DialogResult.OK ) {
                pfad = fbd.SelectedPath;
            }
            
            if (pfad != "")
            {
                try
                {
                    this.CompactAccess(false);
                    string path1 = this.getPath();
                    string destination;
                    string zyklus = DateTime.Now.ToString("yyyy-MM-dd_HHmm_");
                    // Characters that Windows forbids in file names are removed from the client
                    // name; a name A/B becomes AB, giving a file name such as
                    // <yyyy-MM-dd_HHmm_>AB.export.
                    string maxFileNormal = zyklus + Regex.Replace(client.Client_name, @"[\\/:*?""<>|]", string.Empty);
                    if (onlyDonations)
                    {
                        destination = pfad + "/" + maxFileNormal + "_Zuwendungen.export";
                    }
                    else
                    {
                        destination = pfad + "/" + maxFileNormal + ".export";
                    }
                    // The copy is taken after compaction, and overwrite is true, so an existing
                    // file with the same name is replaced.
                    File.Copy(path1, destination, true);
                    string STRcon = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=" + passwd + ";Data Source=" + destination;
                    OleDbConnection connExp = new OleDbConnection(STRcon);
                    OleDbCommand cmd = new OleDbCommand();
                    cmd.Connection = connExp;

                    connExp.Open();
                    foreach (string table in tables)
                    {
                        // Login is not in tables, so its rows stay in the export; ImportClient
                        // reads that table for its password check. Mandant is filtered like the
                        // others, so only this client's row remains.
                        cmd.CommandText = "DELETE FROM " + table + " WHERE NOT MaID = " + client.Client_number;
                        cmd.ExecuteNonQuery();
                    }
                    if (onlyDonations)
                    {
                        foreach (string table in tables)
                        {
                            // In donations mode, addresses, projects, standard bookings and assets
                            // are emptied completely. Buchungen keeps only rows that have an AID.
                            // BuchungsAdressen, KtMa and Mandant are left as they are.
                            if (table == "Adressen" || table == "Projekt" || table == "StandardBuchungen" || table == "Anlagen")
                            {
                                cmd.CommandText = "DELETE FROM " + table;
                            }
                            else if (table == "Buchungen")
                            {
                                cmd.CommandText = "DELETE FROM " + table + " WHERE AID is null";
                            }
                            else
                            {
                                continue;
                            }
                            cmd.ExecuteNonQuery();
                        }
                    }
                    connExp.Close();
                    MessageBox.Show("Der Export wurde erfolgreich durchgeführt.", "Export erfolgreich", MessageBoxButtons.OK, MessageBoxIcon.Information);
                }
                catch (Exception e)
                {
                    MessageBox.Show(e.Message);
                }
            }
        }

        /// <summary>
        /// Returns an empty string for null or empty input. The result is BitConverter's form of
        /// the 16 hash bytes: 32 uppercase hex digits joined by 15 hyphens, 47 characters in total.
        /// </summary>
        public string GetMD5Hash(string TextToHash)
        {
            //Prüfen ob Daten übergeben wurden.
            if ((TextToHash == null) || (TextToHash.Length == 0))
            {
                return string.Empty;
            }

            //MD5 Hash aus dem String berechnen. Dazu muss der string in ein Byte[] 
            //umgewandelt werden. Danach muss das Resultat wieder zurück in ein string.
            MD5 md5 = new MD5CryptoServiceProvider();
            // Encoding.Default is the system's ANSI code page on .NET Framework, so the same text
            // with non-ASCII characters can give different bytes, and therefore a different hash,
            // on machines with other code pages.
            byte[] textToHash = Encoding.Default.GetBytes(TextToHash);
            byte[] result = md5.ComputeHash(textToHash);
            return System.BitConverter.ToString(result);
        }

        /// <summary>
        /// Only prepares cmd on the front-end connection and does not run it. Example: select
        /// Projekt gives SELECT * FROM Projekt. The caller then executes cmd, or passes it to an
        /// adapter, while the connection is open.
        /// </summary>
        public void FillList(String select)
        {
            try
            {
                String SQL1 = "SELECT * FROM " + select;
                cmd = new OleDbCommand(SQL1, conn);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message);
            }
        }
    }
}
