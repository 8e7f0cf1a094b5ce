/*
 * Reads and writes the projects of one client in the Projekt table through one shared DBConnect.
 * List queries are filtered by the client's number, and single-row queries by Project_id. Callers
 * set client and the properties, then call SetProject, UpdateProject or DeleteProject; GetProject
 * loads one row back into the properties. FillProjekt and FillProjektId fill two parallel lists
 * from the same filter and order, so one index points to the same project in both. An empty name
 * is recorded in error and error_msg instead of being thrown.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;

namespace Classes
{
    // Projekte eines Mandanten (Tabelle Projekt)
    public class Project
    {
        /// <summary>
        /// Each query method replaces db.cmd or db.da on this one instance before it runs, so one
        /// Project object runs one statement at a time.
        /// </summary>
        private DBConnect db = new DBConnect();
        public Client client = new Client();
        // Parallele Listen für die Auswahlfelder; Eintrag 0 ("" / null) legen die Aufrufer an
        public List<string> liProject = new List<string>();
        /// <summary>
        /// Filled in step with liProject: index i here is the PID of the name at index i there.
        /// </summary>
        public List<int?> liProject_id = new List<int?>();
        /// <summary>
        /// Stays true once set; nothing in this class sets it back to false or clears error_msg.
        /// </summary>
        public bool error = false;
        public List<string> error_msg = new List<string>();

        private string project_name = "";

        public int? Project_id { get; set; }
        public string Description { get; set; }
        public bool Active { get; set; }
        public bool Mehrjaehrig { get; set; }
        /// <summary>
        /// The setter stores even an empty or null value. For example, assigning "" sets error,
        /// adds one message and still makes project_name "".
        /// </summary>
        public string Project_name
        {
            get { return project_name; }
            set
            {
                if (value == null || value == "")
                {
                    error = true;
                    error_msg.Add("Es wurde kein Projektname angegeben.");
                }
                project_name = value;
            }
        }

        /// <summary>
        /// Shared by FillProjekt and FillProjektId so that both lists come in the same order; PID
        /// breaks ties between projects with the same name.
        /// </summary>
        private const string active_projects = "FROM Projekt WHERE MaID = @maid AND aktiv = true ORDER BY Name, PID";

        // Namen der aktiven Projekte
        public void FillProjekt()
        {
            // Appends to liProject without clearing it, so a second call adds every name again.
            foreach (DataRow row in Fill("SELECT Name " + active_projects).Tables["Projekt"].Rows)
                liProject.Add(Convert.ToString(row["Name"]));
        }

        // IDs der aktiven Projekte, in derselben Reihenfolge wie FillProjekt
        public void FillProjektId()
        {
            // Appends to liProject_id without clearing it; call it exactly as often as FillProjekt
            // so that the lists stay parallel.
            foreach (DataRow row in Fill("SELECT PID " + active_projects).Tables["Projekt"].Rows)
                liProject_id.Add(Convert.ToInt32(row["PID"]));
        }

        /// <summary>
        /// Loads the project given by Project_id. If no row matches, the properties keep their
        /// previous values.
        /// </summary>
        public void GetProject()
        {
            DataTable dt = Fill("SELECT Name, Beschreibung, aktiv, mehrjaehrig FROM Projekt WHERE PID = @pid", "@pid", Project_id).Tables["Projekt"];
            if (dt.Rows.Count == 0) return;
            DataRow row = dt.Rows[0];
            // Writes the field directly, so a stored empty name does not raise the setter's error.
            project_name = Convert.ToString(row["Name"]);
            Description = Convert.ToString(row["Beschreibung"]);
            Active = Convert.ToBoolean(row["aktiv"]);
            Mehrjaehrig = Convert.ToBoolean(row["mehrjaehrig"]);
        }

        // Alle Projekte für die Projektverwaltung
        public DataSet GetProjects()
        {
            return Fill("SELECT PID, Name, Beschreibung, aktiv as Aktiv, mehrjaehrig as Mehrjährig FROM Projekt WHERE MaID = @maid ORDER BY Name, PID");
        }

        // Alle Projekte als "Name #PID" für die Auswahlspalte der Splittbuchung
        public DataSet GetProjectsForList()
        {
            // Access joins text with &, so a project "Zeltlager" with PID 12 appears as "Zeltlager
            // #12".
            return Fill("SELECT Name & ' #' & PID as Project FROM Projekt WHERE MaID = @maid ORDER BY Name, PID");
        }

        public void SetProject()
        {
            // OLE DB binds parameters by position, not by name: @maid is added first here and
            // AddValues adds @name, @desc, @aktiv and @mj, matching the VALUES order.
            db.cmd = new OleDbCommand("INSERT INTO Projekt (MaID, Name, Beschreibung, aktiv, mehrjaehrig) VALUES (@maid, @name, @desc, @aktiv, @mj)", db.conn);
            db.cmd.Parameters.Add(new OleDbParameter("@maid", client.Client_number));
            AddValues();
            db.ExecQ();
        }

        public void UpdateProject()
        {
            db.cmd = new OleDbCommand("UPDATE Projekt SET Name = @name, Beschreibung = @desc, aktiv = @aktiv, mehrjaehrig = @mj WHERE PID = @pid", db.conn);
            // The SET values come first and @pid is added last, matching their order in the
            // statement; swapping these two lines would bind the values wrongly.
            AddValues();
            db.cmd.Parameters.Add(new OleDbParameter("@pid", Project_id));
            db.ExecQ();
        }

        public void DeleteProject()
        {
            db.cmd = new OleDbCommand("DELETE FROM Projekt WHERE PID = @pid", db.conn);
            db.cmd.Parameters.Add(new OleDbParameter("@pid", Project_id));
            db.ExecQ();
        }

        private void AddValues()
        {
            db.cmd.Parameters.Add(new OleDbParameter("@name", project_name));
            // A null description is stored as an empty string.
            db.cmd.Parameters.Add(new OleDbParameter("@desc", Description ?? ""));
            db.cmd.Parameters.Add(new OleDbParameter("@aktiv", Active));
            db.cmd.Parameters.Add(new OleDbParameter("@mj", Mehrjaehrig));
        }

        private DataSet Fill(string query)
        {
            return Fill(query, "@maid", client.Client_number);
        }

        /// <summary>
        /// Fills the result into a table named "Projekt", which the callers read through
        /// Tables["Projekt"].
        /// </summary>
        private DataSet Fill(string query, string name, object value)
        {
            DataSet ds = new DataSet();
            db.da = new OleDbDataAdapter(query, db.conn);
            db.da.SelectCommand.Parameters.Add(new OleDbParameter(name, value));
            db.da.Fill(ds, "Projekt");
            return ds;
        }
    }
}
