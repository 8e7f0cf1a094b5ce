/*
 * Holds one client (Mandant) booking-year row in fields and moves it to and from the database.
 * Property setters check each value as it is assigned and record problems in error and error_msg
 * instead of throwing, so callers assign everything and then inspect the flag. After that they
 * call SetClient for a new row or UpdateClient for an existing one, or load a row by setting
 * client_id and calling GetClient. A client spans several rows, one per booking year, that share
 * MaID (client_number), while MandantID (client_id) names a single year row. Each query goes
 * through the one DBConnect instance, whose da or cmd field a method replaces before using it.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data;
using System.Data.OleDb;
using System.Windows.Forms;

namespace Classes
{
    // einen Mandant anlegen, bearbeiten etc
    public class Client
    {
        /// <summary>
        /// Used only by the Client_ident setter, for its IsNumber64 check.
        /// </summary>
        private Global global = new Global();
        /// <summary>
        /// Shared by every method here and copied by reference into clones made with Clone, so a
        /// clone talks to the same connection object.
        /// </summary>
        private DBConnect db = new DBConnect();
        /// <summary>
        /// Both idents skip the duplicate check in the Booking_year setter. The training ident also
        /// forces print_receipts on in the Client_tier_id setter.
        /// </summary>
        public string test_client = "123456789123";                 // Id für Testmandant   
        public string training_client = "456123456789";				// Id für Schulungsmandant
        /// <summary>
        /// Key of one year row. It stays null for a new client, and that is the only case in which
        /// the Booking_year setter runs its existence check. Single-row methods append it to their
        /// WHERE clause, so it must be set before they are called.
        /// </summary>
        public long? client_id = null;
        private string client_name = "";
        private string client_ident = "";
        private string client_tier = "";
        /// <summary>
        /// MaID shared by all year rows of one client. When SetClient sees 0, it asks
        /// GetClientNumber for the next free number.
        /// </summary>
        private int client_number;
        private string cashier = "";
        private string chairperson = "";
        private string controller1 = "";
        private string controller2 = "";
        private string controller3 = "";
        private string street = "";
        private string location = "";
        private string post_code;
        private int? client_tier_id = null;
        private int booking_year;
        private bool closed;
        private bool print_receipts;
        private string subscriber = "";

        /// <summary>
        /// Only grows: no method in this class clears it or resets error. A reused instance keeps
        /// earlier messages.
        /// </summary>
        public List<string> error_msg = new List<string>();
        public bool error = false;
        /// <summary>
        /// Filled by GetClientTiers with an empty string first, then every Ebene value in reader
        /// order. Each further call appends the whole set again.
        /// </summary>
        public List<string> client_tiers = new List<string>();     // Gliederungsebenen

        // ---------------- properties ------------------------

        public string Subscriber
        {
            get { return subscriber; }
            set { subscriber = value; }
        }
        /// <summary>
        /// A null value records an error but is still stored. A value of 1 or the training ident
        /// turns print_receipts on, and nothing here turns it off. Client_ident must be assigned
        /// before this property for the training check to see it.
        /// </summary>
        public int? Client_tier_id
        {
            get { return client_tier_id; }
            set
            {
                if (value == null)
                {
                    error = true;
                    error_msg.Add("Es wurde keine Gliederungsebene ausgewählt.");
                }
                if (value == 1 || client_ident == training_client)  // Oberbezirk
                    print_receipts = true;
                client_tier_id = value;
            }
        }
        /// <summary>
        /// The value is stored even when empty, so the object can hold data that the error flag
        /// marks as invalid. Location, Client_name, Cashier and Chairperson follow the same
        /// pattern.
        /// </summary>
        public string Street
        {
            set 
            {
                if (value == null || value == "")
                {
                    error = true;
                    error_msg.Add("Es wurde keine Strasse angegeben.");
                }
                street = value;
            }
            get { return street; }
        }
        public string Location
        {
            set
            {
                if (value == null || value == "")
                {
                    error = true;
                    error_msg.Add("Es wurde kein Ort angegeben.");
                }
                location = value;
            }
            get { return location; }
        }
        /// <summary>
        /// Only the length is checked. "12345" passes, while "1234" or "123456" records an error,
        /// and letters are not rejected.
        /// </summary>
        public string Post_code
        {
            set 
            {
                if (value == "" || value.ToString().Length != 5)
                {
                    error = true;
                    error_msg.Add("Es wurde keine korrekte PLZ angegeben.");
                }
                post_code = value;
            }
            get { return post_code; }
        }
        public string Client_name
        {
            set
            {
                if (value == null || value == "" )
                {
                    error = true;
                    error_msg.Add("Es wurde kein Gliederungsname angegeben.");
                }
                client_name = value;
            }
            get { return client_name; }
        }
        public int Client_number
        {
            set { client_number = value; }
            get { return client_number; }
        }
        /// <summary>
        /// Valid only when the value is exactly 12 characters long and IsNumber64 accepts it, for
        /// example a 12-digit string like test_client.
        /// </summary>
        public string Client_ident
        {
            set 
            {
                if (value == null || value == "" || value.Length != 12 ||!global.IsNumber64(value))
                {
                    error = true;
                    error_msg.Add("Es wurde keine korrekte Gliederungsnummer angegeben.");
                }
                client_ident = value;
            }
            get { return client_ident; }
        }
        public string Client_tier
        {
            set { client_tier = value; }
            get { return client_tier; }
        }
        /// <summary>
        /// 0 records a missing year. Otherwise, for an unsaved client (client_id null) that is
        /// neither the test nor the training ident, CheckClient looks in the database for any row
        /// with the same ident, in any year. A hit records the existing-client error. Client_ident
        /// must be assigned first, or the check searches for the previous ident.
        /// </summary>
        public int Booking_year
        {
            set 
            {
                if (value == 0)
                {
                    error = true;
                    error_msg.Add("Es wurde kein Buchungsjahr angegeben.");
                }
                else  if (client_id == null && 
                          client_ident != test_client && 
                          client_ident != training_client && 
                          CheckClient())
                    {
                        error = true;
                        error_msg.Add("ACHTUNG der Mandant existiert schon.\r\nUm ein neues Buchungsjahr anzulegen bitte den Mandant öffnen und im Menü 'Neues Buchungsjahr' wählen.");
                    }

                booking_year = value;
            }
            get { return booking_year; }
        }
        public bool Closed
        {
            set { closed = value; }
            get { return closed; }
        }
        public bool Print_receipts
        {
            set { print_receipts = value; }
            get { return print_receipts; }
        }
        public string Cashier
        {
            set 
            {
                if (value == null || value == "")
                {
                    error = true;
                    error_msg.Add("Es wurde kein Kassierer angegeben.");
                }
                cashier = value;
            }
            get { return cashier; }
        }
        public string Chairperson
        {
            set
            {
                if (value == null || value == "")
                {
                    error = true;
                    error_msg.Add("Es wurde kein Vorsitzender angegeben.");
                }
                chairperson = value;
            }
            get { return chairperson; }
        }
        public string Controller1
        {
            set { controller1 = value; }
            get { return controller1; }
        }
        public string Controller2
        {
            set { controller2 = value; }
            get { return controller2; }
        }
        public string Controller3
        {
            set { controller3 = value; }
            get { return controller3; }
        }

        // ---------------- methods ------------------------

        // get all open clients as dataset
        public DataSet GetOpenClients()
        {
            // Returns a new DataSet with a table named "Mandant" that holds only rows whose
            // abgeschlossen is false, ordered by name. A client with several open years appears
            // once per year.
            DataSet ds = new DataSet();
            string query = "SELECT " +
                           "MandantID, " +
                           "Gliederungsname, " +
                           "Gliederungsnummer, " +
                           "Jahr, " +
                           "abgeschlossen " +
                           " FROM Mandant " +
                           " WHERE abgeschlossen = false " +
                           " ORDER BY Gliederungsname ";
            db.da = new OleDbDataAdapter(query, db.conn);
            db.da.Fill(ds, "Mandant");
            return ds;
        }

        // get all clients as dataset
        public DataSet GetAllClients()
        {
            // Like GetOpenClients but without the filter, so closed years are included.
            DataSet ds = new DataSet();
            string query = "SELECT " +
                           "MandantID, " +
                           "Gliederungsname, " +
                           "Gliederungsnummer, " +
                           "Jahr, " +
                           "abgeschlossen " +
                           "FROM Mandant " +
                           "ORDER BY Gliederungsname";
            db.da = new OleDbDataAdapter(query, db.conn);
            db.da.Fill(ds, "Mandant");
            return ds;
        }

        // all client tiers into list
        public void GetClientTiers()
        {
            // Opened explicitly because ExecuteReader needs an open connection, unlike
            // DataAdapter.Fill, which opens and closes it itself. The reader then runs whatever
            // db.cmd holds after FillList.
            db.conn.Open();
            db.FillList("Gliederungsebenen");
            db.dr = db.cmd.ExecuteReader();
            client_tiers.Add("");
            while (db.dr.Read())
            {
                client_tiers.Add(Convert.ToString(db.dr["Ebene"]));
            }
            db.conn.Close();
        }

        // set client into db
        public void SetClient()
        {
            // Inserts a new year row from the current fields. OleDb binds parameters by position,
            // not by name, so the Parameters.Add calls below must stay in the same order as the
            // placeholders. client_id is not updated after the insert.
            string query = "INSERT INTO " +
                    "Mandant (" +
                    "Gliederungsname, " +
                    "EbeneID, " +
                    "Gliederungsnummer, " +
                    "Jahr, " +
                    "Strasse, " +
                    "PLZ, " +
                    "Ort, " +
                    "Kassierer, " +
                    "Vorsitzender, " +
                    "Revisor1, " +
                    "Revisor2, " +
                    "Revisor3, " +
                    "MaID, " +
                    "Quittungsdruck, " +
                    "Unterzeichner" +
                    ") " +
                    "VALUES (" +
                    "@name, " +
                    "@id, " +
                    "@nr, " +
                    "@jahr, " +
                    "@str, " +
                    "@plz, " +
                    "@ort, " +
                    "@kass, " +
                    "@vors, " +
                    "@rev1, " +
                    "@rev2, " +
                    "@rev3, " +
                    "@maid, " +
                    "@quittung, " +
                    "@unter);";
                db.cmd = new OleDbCommand(query, db.conn);
                db.cmd.Parameters.Add(new OleDbParameter("@name", client_name));
                db.cmd.Parameters.Add(new OleDbParameter("@id", client_tier_id));
                db.cmd.Parameters.Add(new OleDbParameter("@nr", client_ident));
                db.cmd.Parameters.Add(new OleDbParameter("@jahr", booking_year));
                db.cmd.Parameters.Add(new OleDbParameter("@str", street));
                db.cmd.Parameters.Add(new OleDbParameter("@plz", post_code));
                db.cmd.Parameters.Add(new OleDbParameter("@ort", location));
                db.cmd.Parameters.Add(new OleDbParameter("@kass", cashier));
                db.cmd.Parameters.Add(new OleDbParameter("@vors", chairperson));
                db.cmd.Parameters.Add(new OleDbParameter("@rev1", controller1));
                db.cmd.Parameters.Add(new OleDbParameter("@rev2", controller2));
                db.cmd.Parameters.Add(new OleDbParameter("@rev3", controller3));
                // A client_number of 0 means a brand-new client and takes max(MaID)+1. Any other
                // value reuses the existing MaID, which links this row to the client's other
                // years.
                db.cmd.Parameters.Add(new OleDbParameter("@maid", client_number == 0 ? GetClientNumber() : client_number));
                db.cmd.Parameters.Add(new OleDbParameter("@quittung", print_receipts));
                db.cmd.Parameters.Add(new OleDbParameter("@unter", subscriber));
                db.ExecQ();
        }

        //update client in db
        public void UpdateClient()
        {
            // Rewrites the row named by client_id. MaID, abgeschlossen and Unterzeichner are left
            // alone; SetSubscriber saves the signer separately.
            string query = " UPDATE Mandant SET " +
                            " Gliederungsname = @name, " +
                            "  EbeneID = @id, " +
                            "  Gliederungsnummer = @nr, " +
                            "  Jahr = @jahr, " +
                            "  Strasse = @str, " +
                            "  PLZ = @plz, " +
                            "  Ort = @ort, " +
                            "  Kassierer = @kass, " +
                            " Vorsitzender = @vors,  " +
                            " Revisor1 = @rev1,  " +
                            " Revisor2 = @rev2, " +
                            " Revisor3 = @rev3,  " +
                            " Quittungsdruck = @print " +
                            " WHERE MandantID = " + client_id;

            db.cmd = new OleDbCommand(query, db.conn);
            db.cmd.Parameters.Add(new OleDbParameter("@name", client_name));
            db.cmd.Parameters.Add(new OleDbParameter("@id", client_tier_id));
            db.cmd.Parameters.Add(new OleDbParameter("@nr", client_ident));
            db.cmd.Parameters.Add(new OleDbParameter("@jahr", booking_year));
            db.cmd.Parameters.Add(new OleDbParameter("@str", street));
            db.cmd.Parameters.Add(new OleDbParameter("@plz", post_code));
            db.cmd.Parameters.Add(new OleDbParameter("@ort", location));
            db.cmd.Parameters.Add(new OleDbParameter("@kass", cashier));
            db.cmd.Parameters.Add(new OleDbParameter("@vors", chairperson));
            db.cmd.Parameters.Add(new OleDbParameter("@rev1", controller1));
            db.cmd.Parameters.Add(new OleDbParameter("@rev2", controller2));
            db.cmd.Parameters.Add(new OleDbParameter("@rev3", controller3));
            // Added last to match the position of @print in the SET list.
            db.cmd.Parameters.Add(new OleDbParameter("@print", print_receipts));
            db.ExecQ();
        }

        // show client from database
        public void GetClient()
        {
            // The join with Gliederungsebenen supplies the tier name (Ebene). If no row matches
            // client_id, Rows[0] throws IndexOutOfRangeException.
            DataSet ds = new DataSet();
            string query = "SELECT * FROM Mandant, Gliederungsebenen " +
                            " WHERE Mandant.EbeneID = Gliederungsebenen.EbeneID " +
                            " AND MandantID = " + client_id;

            db.da = new OleDbDataAdapter(query, db.conn);
            db.da.Fill(ds, "Mandant");

            DataTable dt = ds.Tables["Mandant"];
            DataRow dr = dt.Rows[0];

            // Assigns fields directly instead of going through the setters, so loading neither
            // adds validation errors nor triggers the existence check.
            client_name = dr["Gliederungsname"].ToString();
            client_ident = dr["Gliederungsnummer"].ToString();
            client_number = Convert.ToInt16(dr["MaID"]);
            booking_year = Convert.ToInt16(dr["Jahr"]);
            closed = Convert.ToBoolean(dr["abgeschlossen"]);
            client_tier = Convert.ToString(dr["Ebene"]);
            // Both joined tables have an EbeneID column, so the result names this one with its
            // table prefix.
            client_tier_id = Convert.ToInt16(dr["Mandant.EbeneID"]);
            print_receipts = Convert.ToBoolean(dr["Quittungsdruck"]);
            street = Convert.ToString(dr["Strasse"]);
            location = Convert.ToString(dr["Ort"]);
            post_code = Convert.ToString(dr["PLZ"]);
            cashier = Convert.ToString(dr["Kassierer"]);
            chairperson = Convert.ToString(dr["Vorsitzender"]);
            controller1 = Convert.ToString(dr["Revisor1"]);
            controller2 = Convert.ToString(dr["Revisor2"]);
            controller3 = Convert.ToString(dr["Revisor3"]);
            subscriber = Convert.ToString(dr["Unterzeichner"]);
        }

        // set subscriber in db
        public void SetSubscriber()
        {
            // Saves only the signer for the row named by client_id. UpdateClient does not write
            // this column.
            string query = " UPDATE Mandant SET " +
                            " Unterzeichner = @unt " +
                            " WHERE MandantID = " + client_id;
            db.cmd = new OleDbCommand(query, db.conn);
            db.cmd.Parameters.Add(new OleDbParameter("@unt", subscriber));
            db.ExecQ();
        }

        // get first booking year
        public int GetFirstYear()
        {
            // Lowest Jahr over all rows with this client's MaID. With no such rows, min returns
            // DBNull and Convert.ToInt32 throws InvalidCastException.
            string query = "SELECT min(Jahr) as y FROM Mandant WHERE MaID = " + client_number;
            db.da = new OleDbDataAdapter(query, db.conn);
            DataSet ds = new DataSet();
            db.da.Fill(ds, "Mandant");

            DataTable dt = ds.Tables["Mandant"];
            DataRow dr = dt.Rows[0];
            int year = Convert.ToInt32(dr["y"]);

            return year;
        }

        // get last booking year
        public int GetLastYear()
        {
            // Highest Jahr over the client's rows, with the same DBNull behaviour as GetFirstYear
            // when none exist. DisableClient uses it to find the newest year.
            string query = "SELECT max(Jahr) as y FROM Mandant WHERE MaID = " + client_number;
            db.da = new OleDbDataAdapter(query, db.conn);
            DataSet ds = new DataSet();
            db.da.Fill(ds, "Mandant");

            DataTable dt = ds.Tables["Mandant"];
            DataRow dr = dt.Rows[0];
            int year = Convert.ToInt32(dr["y"]);

            return year;
        }

        // get ClientNumber
        private long GetClientNumber()
        {
            // Next MaID for a new client.
            long iMaid;

            string query = "SELECT max(MaID) as maxid FROM Mandant";
            db.da = new OleDbDataAdapter(query, db.conn);
            DataSet ds = new DataSet();
            db.da.Fill(ds, "Mandant");

            DataTable dt = ds.Tables["Mandant"];
            DataRow dr = dt.Rows[0];
            string maid= dr["maxid"].ToString();
            // An empty table makes max return DBNull, whose ToString is "", so numbering starts at
            // 1. If the largest MaID is 7, the result is 8.
            if (maid == "")
                iMaid = 1;
            else
                iMaid = Convert.ToInt64(dr["maxid"]) + 1;
            return iMaid;
        }

        // Check if a client already exists
        private bool CheckClient()
        {
            // True when any row, in any year, carries the current ident. It backs the Booking_year
            // setter's check for new clients.
            string query = "SELECT * FROM Mandant " +
                              " WHERE Gliederungsnummer = @nr"; 
            DataSet ds = new DataSet();
            db.da = new OleDbDataAdapter(query, db.conn);
            db.da.SelectCommand.Parameters.Add(new OleDbParameter("@nr", client_ident));
            db.da.Fill(ds, "Mandant");

            DataTable dt = ds.Tables["Mandant"];
            if (dt.Rows.Count > 0)
                return true;

            return false;
        }

        // Check if the booking year already exists
        public bool CheckYear()
        {
            // True when a row already exists for this ident, this booking_year and this MaID.
            // Callers can use it before CopyClient or SetClient to avoid a second row for the same
            // year.
            string query = "SELECT * FROM Mandant " +
                          " WHERE Gliederungsnummer = @nr" +
                          " AND Jahr = " + booking_year +
                          " AND MaID = " + client_number;
            DataSet ds = new DataSet();
            db.da = new OleDbDataAdapter(query, db.conn);
            db.da.SelectCommand.Parameters.Add(new OleDbParameter("@nr", client_ident));
            db.da.Fill(ds, "Mandant");

            DataTable dt = ds.Tables["Mandant"];
            if (dt.Rows.Count > 0)
                return true;

            return false;
        }

        // is booking year closed?
        public bool CheckClosed()
        {
            // Reads the flag fresh from the database. The local variable hides the closed field,
            // which this method leaves unchanged.
            string query = "SELECT abgeschlossen FROM Mandant WHERE MandantID = " + client_id;
            DataSet ds = new DataSet();
            db.da = new OleDbDataAdapter(query, db.conn);
            db.da.Fill(ds, "Mandant");

            DataTable dt = ds.Tables["Mandant"];
            DataRow dr = dt.Rows[0];
            bool closed = Convert.ToBoolean(dr["abgeschlossen"]);
            
            return closed;
        }

        // Close client
        public void CloseClient()
        {
            // The field is updated only after ExecQ returns, so the object matches the row it just
            // changed.
            string query = "UPDATE Mandant SET abgeschlossen = true WHERE MandantID = " + client_id;
            db.ExecQ(query);
            closed = true;
        }

        // Copy client
        // wie setclient aber jahr + 1
        public void CopyClient()
        {
            // Copies the row named by client_id into a new row with Jahr+1 and the same MaID, so a
            // row for year N yields one for N+1 under the same client. abgeschlossen and
            // Unterzeichner are not copied, and no check for an existing N+1 row is made here.
            string query = "INSERT INTO Mandant " +
             "(MaID, Gliederungsname, EbeneID, Gliederungsnummer, Jahr, strasse, PLZ, Ort, Kassierer, Vorsitzender, Quittungsdruck, Revisor1, Revisor2, Revisor3) " +
             " SELECT " +
            "MaID, Gliederungsname, EbeneID, Gliederungsnummer, Jahr+1, strasse, PLZ, Ort, Kassierer, Vorsitzender, Quittungsdruck, Revisor1, Revisor2, Revisor3 " +
            " FROM Mandant WHERE MandantID = " + client_id; 
            db.ExecQ(query);
        }

        // Set print Flag
        public void SetPrint()
        {
            string query = "UPDATE Mandant SET Quittungsdruck = true WHERE MandantID = " + client_id;
            db.ExecQ(query);
            print_receipts = true;
        }

        // delete client
        public void DeleteClient()
        {
            // Removes every year row of the client and then the rows in each listed table that
            // carry the same MaID, one statement at a time in this order.
            string query = "DELETE FROM Mandant WHERE MaID = " + client_number;
            db.ExecQ(query);
            query = "DELETE FROM KtMa WHERE MaID = " + client_number;
            db.ExecQ(query);
            query = "DELETE FROM Anlagen WHERE MaID = " + client_number;
            db.ExecQ(query);
            query = "DELETE FROM Buchungen WHERE MaID = " + client_number;
            db.ExecQ(query);
            query = "DELETE FROM StandardBuchungen WHERE MaID = " + client_number;
            db.ExecQ(query);
            query = "DELETE FROM BuchungsAdressen WHERE MaID = " + client_number;
            db.ExecQ(query);
            query = "DELETE FROM Adressen WHERE MaID = " + client_number;
            db.ExecQ(query);
            query = "DELETE FROM Projekt WHERE MaID = " + client_number;
            db.ExecQ(query);
        }

        // delete client with booking year
        public void DeleteBookingYear()
        {
            // Removes only the row with this MaID and booking_year, leaving the other years and
            // related tables untouched.
            string query = "DELETE FROM Mandant " +
                            " WHERE MaID = " + client_number +
                            " AND Jahr = " + booking_year;
            db.ExecQ(query);
        }

        // delete client if no bookings exists
        public bool DisableClient()
        {
            // The clone takes the last year, so this instance keeps its own booking_year. Because
            // MemberwiseClone is shallow, the clone shares db, error_msg and client_tiers with
            // this instance.
            Client client = this.Clone();
            client.booking_year = this.GetLastYear();
            Booking booking = new Booking();
            // The Booking is bound to this instance, not to the clone, so the count uses this
            // object's fields.
            booking.client = this ;
            int count = booking.CountBookings();
            // With no bookings counted, only the newest year row is deleted through the clone and
            // true is returned. For years 3, 4 and 5, the row for year 5 goes. Otherwise a message
            // box is shown and false is returned.
            if (count <= 0)
            {
                client.DeleteBookingYear();
                return true;
            }
            MessageBox.Show("Der Mandant kann nicht deaktiviert werden. Es sind noch nicht abgeschlossene Buchungsjahre inklusive Buchungen vorhanden.", "Deaktivierung fehlgeschlagen", MessageBoxButtons.OK, MessageBoxIcon.Stop);
            return false;
        }

        // klone this instance
        public Client Clone()
        {
            // Shallow copy: value fields are duplicated, reference fields still point to the same
            // objects.
            return (Client)this.MemberwiseClone();
        }

    }
}
