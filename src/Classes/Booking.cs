/*
 * Models one ledger booking for the current client and booking year, and moves it between the
 * calling form and the Buchungen table through the shared DBConnect instance in db. The property
 * setters check each value as it arrives: a failed check sets error and adds a text to error_msg,
 * while hints go to info_msg. The caller sets the properties first and then calls SetBooking or
 * UpdateBooking, which write only while error is false and return it. Some setters read fields set
 * by others, so Account1 should come before Account2, and both before Figure and Donation. Split
 * bookings share one parentID, and the methods keyed on parent_id read or change that whole group
 * at once.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using System.Windows.Forms;


namespace Classes
{
    /// <summary>
    /// Nothing in this class sets error back to false or empties error_msg or info_msg, so messages
    /// from earlier assignments stay on the instance until the caller clears them or creates a new
    /// Booking.
    /// </summary>
    public class Booking
    {

        /// <summary>
        /// Every method replaces db.da or db.cmd just before it runs, so one Booking instance
        /// should not run two queries at the same time.
        /// </summary>
        DBConnect db = new DBConnect();
        /// <summary>
        /// Donation and CheckCashBoxNegative both reuse this object and copy this.client into it
        /// before each use, so it always works on the current client.
        /// </summary>
        Account account = new Account();
        Global global = new Global();

        /// <summary>
        /// Supplies Client_number and Booking_year to almost every query, so it must be set before
        /// any database method is called.
        /// </summary>
        public Client client = new Client();
        /// <summary>
        /// Holds liProject_id, the list that the Project_id setter indexes, and the PID that
        /// GetBooking parks in project.Project_id.
        /// </summary>
        public Project project = new Project();
        /// <summary>
        /// The selected address; Donation checks its Type, and the save methods read
        /// person.Booking_person_id for the AID column.
        /// </summary>
        public Person person = new Person();

        // Felder Buchung
        private long? booking_id = null;
        private long? booking_number = null;
        /// <summary>
        /// Free text written unchanged to the Belegnummer2 column; no setter checks it.
        /// </summary>
        private string booking_number2 = "";
        private DateTime? booking_date = null;        //"Datum "
        private string booking_text = "";      //"BText"
        private string donation = "";      //"Zuwendungsart"
        private long? parent_id = null;
        private double? figure = null;
        /// <summary>
        /// Written to Gesamt for split bookings; CalculateRemainder subtracts the group's net
        /// amount from it.
        /// </summary>
        private double? total = null;
        private string account1 = "";
        private string account2 = "";
        private string tax = "";
        private int? canceled = null;
        /// <summary>
        /// Written to the gebucht column; read queries use this column to split booked rows from
        /// unbooked ones.
        /// </summary>
        private bool booked;
        /// <summary>
        /// Written to the korrektur column by SetBooking; when true, the Figure setter skips the
        /// cash-box check. Every list query here hides rows with korrektur set.
        /// </summary>
        private bool revision;
        /// <summary>
        /// Set only through Project_id, which turns a list position into a project id.
        /// </summary>
        private int? project_id = null;                    // NULL  wenn nicht gesetzt
        /// <summary>
        /// Used by SetBooking, UpdateBooking and UpdatePrintedBooking when project_id is still
        /// null.
        /// </summary>
        public int? projectid = null;       // Globale Variable zur Vorauswahl des Buchungsprojekts

        /// <summary>
        /// The caller can set this to false to turn off the cash-box check in the Figure setter.
        /// </summary>
        public bool chkNegative = true;

        // öffentlich zugängliche Felder 
        public bool error;
        /// <summary>
        /// Appended to by the setters and never cleared here; the caller reads it after setting
        /// properties.
        /// </summary>
        public List<string> error_msg = new List<string>();
        /// <summary>
        /// Holds hints that do not set error, such as the notice for large donations in the Figure
        /// setter.
        /// </summary>
        public List<string> info_msg = new List<string>();


        /// <summary>
        /// A null value is reported but still stored, and SetBooking then writes DBNull to
        /// Belegnummer.
        /// </summary>
        public long? Booking_number
        {
            set
            {
                // Null is reported as an error, but the value is still stored. SetBooking writes a
                // null date as DBNull.
                if (value == null)
                {
                    error = true;
                    error_msg.Add("Es wurde keine korrekte Belegnummer angegeben.");
                }
                booking_number = value;
            }
            get { return booking_number; }
        }
        public DateTime? Booking_date
        {
            set
            {
                if (value == null)
                {
                    error = true;
                    error_msg.Add("Es wurde kein korrektes Buchungsdatum angegeben.");
                }
                booking_date = value;
            }
            get { return booking_date; }
        }
        public string Booking_text
        {
            set
            {
                // Only an empty string counts as missing; a null value passes this check and is
                // stored as null.
                if (value == "")
                {
                    error = true;
                    error_msg.Add("Es wurde kein Buchungstext angegeben.");
                }
                booking_text = value;
            }
            get { return booking_text; }
        }
        /// <summary>
        /// Zero and null are errors. Any other value leads to one of two checks. First, when
        /// global.isInVPN() is false and account2 starts with 221 or 230, an amount of 5000 or more
        /// adds a hint to info_msg but no error. Second, the cash-box check may run afterwards and
        /// add an error.
        /// </summary>
        public double? Figure
        {
            set
            {
                if (value == 0 || value == null)
                {
                    error = true;
                    error_msg.Add("Es wurde kein korrekter Betrag angegeben.");
                }
                else if (global.isInVPN() == false)
                {
                    // Account2 must already be set for this hint to appear. If account2 is empty
                    // here, no hint is given for a large amount.
                    if (value >= 5000 && value != null && account2 != "")
                    {
                        // Looks only at the first three characters of the counter account.
                        if (account2.Substring(0, 3) == "221" || account2.Substring(0, 3) == "230")
                        {
                            info_msg.Add("Bei Zuwendungen >=5000 € informiere bitte umgehend Deinen LV/BZ! \r\nQuittungen für Spenden >=5000 € dürfen nur vom LV/BZ ausgestellt werden (§ 4 Finanzordnung)!");
                        }
                    }
                }

                // Stored before the cash-box check, because CheckCashBoxNegative reads the figure
                // field and not the value passed to this setter.
                figure = value;

                // Statement: if account is cashbox for cash and value is negative
                if (chkNegative == true && revision == false && value != null && account1 != "" && account1.Substring(0, 3) == "101")
                {
                    // Within the cash-account case, the check runs only when the counter account
                    // starts with 4, 1 or 0. Other prefixes are not checked.
                    if (account2 != "" && (account2.Substring(0, 1) == "4" || account2.Substring(0, 1) == "1" || account2.Substring(0, 1) == "0"))
                    {
                        // Returns true if the account would end below zero. For example, a balance
                        // of 50.00 and an amount of 80.00 give -30.00, so an error is added.
                        if (CheckCashBoxNegative() == true)
                        {
                            error = true;
                            error_msg.Add("ACHTUNG: Kasse enthält nicht den erforderlichen Bestand.\r\nBitte Kasse auffüllen.\r\n");
                        }
                    }
                }
            }
            get { return figure; }
        }
        public double? Total
        {
            set
            {
                if (value == null)
                {
                    error = true;
                    error_msg.Add("Es wurde keine korrekter Gesamtbetrag angegeben.");
                }
                total = Convert.ToDouble(value);
            }
            get { return total; }
        }
        public string Account1
        {
            set
            {
                if (value == "")
                {
                    error = true;
                    error_msg.Add("Es wurde kein Bestandskonto ausgewählt.");
                }
                // Keeps only the text before the first space. For example, a list entry such as
                // "1234 Name" is stored as "1234", and the later prefix checks compare against
                // that number.
                string[] account_array = value.Split(' ');
                account1 = account_array[0];
            }
            get { return account1; }

        }
        public string Account2
        {
            set
            {
                if (value == "")
                {
                    error = true;
                    error_msg.Add("Es wurde kein Einnahme-/Ausgabekonto ausgewählt.");
                }
                // Same trimming as Account1, so the comparison below compares bare account
                // numbers.
                string[] account_array = value.Split(' ');
                account2 = account_array[0];

                // Compares with account1, so Account1 must already be set for this duplicate check
                // to work.
                if(account2 == account1)
                {
                    error = true;
                    error_msg.Add("Es wurde zweimal dasselbe Konto gewählt.");
                }
            }
            get { return account2; }
        }
        /// <summary>
        /// Checks the donation type only when account2 is one of the client's donation accounts, as
        /// returned by account.GetAllDonation. For such an account, the donation type must not be
        /// empty, "Mandatsträgerbeitrag" is allowed only when account2 starts with 21, and an
        /// address must be selected. Accounts starting with 23 require a person whose Type is
        /// "juristische Person"; all other donation accounts require a person whose Type is not.
        /// </summary>
        public string Donation
        {
            set
            {
                account.client = client;    // Mandantendaten

                account.accounts = new List<string>();
                // The list is emptied first and then filled by GetAllDonation for the client set
                // just above; the loop below searches it for account2.
                account.GetAllDonation();

                bool test = false;

                // Only the first entry equal to account2 triggers the checks; each branch ends
                // with a break, so later entries are never looked at.
                foreach (string acc in account.accounts)
                {
                    if (account2 == acc)
                    {
                        test = true;
                        if (value == "")
                        {
                            error = true;
                            error_msg.Add("Es wurde keine Zuwendungsart ausgewählt.");
                        }
                        if (account2.Substring(0, 2) != "21" && value == "Mandatsträgerbeitrag")
                        {
                            error = true;
                            error_msg.Add("Es wurde eine falsche Zuwendungsart ausgewählt.");
                        }
                        // Without an address the two Type checks below cannot run, so the loop
                        // stops here.
                        if (person.Person_id == null)
                        {
                            error = true;
                            error_msg.Add("Es wurde keine Adresse ausgewählt.");
                            break;
                        }
                        if (person.Person_id != null && account2.Substring(0, 2) != "23")
                        {
                            // Loads a separate Person object to read its Type, so the person field
                            // keeps its own loaded state.
                            Person misc = new Person();
                            misc.Person_id = person.Person_id;
                            misc.GetPerson();
                            if (misc.Type == "juristische Person")
                            {
                                error = true;
                                error_msg.Add("Es wurde keine natürliche Person ausgewählt.");
                                break;
                            }
                        }
                        if (person.Person_id != null && account2.Substring(0, 2) == "23")
                        {
                            Person misc = new Person();
                            misc.Person_id = person.Person_id;
                            misc.GetPerson();
                            if (misc.Type != "juristische Person")
                            {
                                error = true;
                                error_msg.Add("Es wurde keine juristische Person ausgewählt.");
                                break;
                            }
                        }
                        break;
                    }
                }

                // For a booking that is not a donation, the donation type and the selected address
                // are both cleared. SetBooking then skips SetBookingPerson because Person_id is
                // null.
                if (test == false)
                {
                    value = "";
                    person.Person_id = null;
                }

                donation = value;
            }
            get { return donation; }
        }
        public long? Booking_id
        {
            set
            {
                booking_id = value;
            }
            get { return booking_id; }
        }
        public long? Parent_id
        {
            set
            {
                parent_id = value;
            }
            get { return parent_id; }
        }
        public bool Booked
        {
            set
            {
                booked = value;
            }
            get { return booked; }
        }
        public string Tax
        {
            set
            {
                // Removes the percent sign, so "19%" is stored as "19". GetBooking adds the sign
                // back when it loads Steuer from the database.
                tax = value.Replace("%", "");
            }
            get { return tax; }
        }
        public int? Canceled
        {
            set
            {
                canceled = value;
            }
            get { return canceled; }
        }
        public bool Revision
        {
            set
            {
                revision = value;
            }
            get { return revision; }
        }
        public string Booking_number2
        {
            set
            {
                booking_number2 = value;
            }
            get { return booking_number2; }
        }
        public int? Project_id
        {
            set
            {
                // The value is a position in project.liProject_id, not a project id. For example,
                // 2 picks the third id in the list. A null value converts to 0 and picks the first
                // entry.
                project_id = project.liProject_id[Convert.ToInt16(value)];   // Aufruf DB über Listview Auswahl            
            }
            get { return project_id; }
        }

        // Methoden
        public DataSet GetBookedBookings()
        {
            // Lists booked rows (gebucht = true) that are not corrections, for this client and
            // year, with the address and project name joined in. Rows are sorted by Belegnummer
            // from highest to lowest, then by BID.
            string db_command = @" SELECT * FROM 
                (SELECT BID, Datum, Belegnummer, Belegnummer2, BText as Buchungstext, Konto1 as Bestandskonto, Konto2 as EA, Betrag, Zuwendungsart, 
                Nachname as Name, Vorname, Ort, Projekt.Name as Projekt, Steuer, storniert FROM ((Buchungen b LEFT JOIN BuchungsAdressen 
                ON b.AID = BuchungsAdressen.AID)   LEFT JOIN Projekt ON b.PID = Projekt.PID)  WHERE b.MaID = " + client.Client_number +
                @" AND gebucht = true " +
                " AND Jahr = " + client.Booking_year +
                @" AND korrektur = false " +
                @" ORDER BY Belegnummer DESC, BID) as Buchungen";


            // A LEFT JOIN keeps bookings that have no address or project; the Name, Vorname, Ort
            // and Projekt columns are then null.
            db.da = new OleDbDataAdapter(db_command, db.conn);

            DataSet ds = new DataSet();
            db.da.Fill(ds, "Buchungen");
            // Placeholders in the Buchungstext column are filled in from each row's date before
            // the DataSet is returned.
            ds = this.replaceWildcards(ds);
            return ds;

        }
        public DataSet GetBookings()
        {
            // Same columns and sort order as GetBookedBookings, but only for rows that are not
            // booked yet.
            string db_command = @" SELECT * FROM 
                (SELECT BID, Datum, Belegnummer, Belegnummer2, BText as Buchungstext, Konto1 as Bestandskonto, Konto2 as EA, 
                Betrag, Zuwendungsart, 
                Nachname as Name, Vorname, Ort, Projekt.Name as Projekt, Steuer, storniert FROM ((Buchungen b LEFT JOIN BuchungsAdressen 
                ON b.AID = BuchungsAdressen.AID)   LEFT JOIN Projekt ON b.PID = Projekt.PID)
                WHERE b.MaID = " + client.Client_number +
                " AND gebucht = false " +
                " AND Jahr = " + client.Booking_year +
                @" AND korrektur = false " +
                @" ORDER BY Belegnummer DESC, BID) as Buchungen";

            db.da = new OleDbDataAdapter(db_command, db.conn);

            DataSet ds = new DataSet();
            db.da.Fill(ds, "Buchungen");
            ds = this.replaceWildcards(ds);
            return ds;
        }

        public DataSet Filter(string select)
        {
            // The select string is inserted unchanged after the fixed conditions, so it must start
            // with " AND". Unlike the two list methods above, this query has no gebucht condition
            // and no placeholder replacement.
            string db_command = @" SELECT * FROM 
                (SELECT BID, Datum, Belegnummer, Belegnummer2, BText as Buchungstext, Konto1 as Bestandskonto, Konto2 as EA, Betrag, Zuwendungsart, 
                Nachname as Name, Vorname, Ort, Projekt.Name as Projekt, Steuer, storniert FROM ((Buchungen b LEFT JOIN BuchungsAdressen 
                ON b.AID = BuchungsAdressen.AID)   LEFT JOIN Projekt ON b.PID = Projekt.PID)  WHERE b.MaID = " + client.Client_number +
                " AND Jahr = " + client.Booking_year +
                " AND korrektur = false " +
                select +
                @" ORDER BY Belegnummer DESC, BID) as Buchungen";


            db.da = new OleDbDataAdapter(db_command, db.conn);

            DataSet ds = new DataSet();
            db.da.Fill(ds, "Buchungen");

            return ds;
        }

        /// <summary>
        /// Reads the split-group rows of parent_id and builds display strings. EAalt joins the
        /// account number and name. Adressealt ends in "#" plus AdrID, and Projektalt ends in " #"
        /// plus PID; each is empty when the joined row is missing. The INNER JOIN on KtMa drops
        /// rows whose Konto2 has no KtMa entry for this client.
        /// </summary>
        public DataSet GetChildBookings()     // GET ALL  parentID != null
        {
            string db_command = @" SELECT * FROM 
                (SELECT BID, BText as Buchungstext, (Konto2 + ' ' + KtMa.Konto) as EAalt, 
                Betrag, Zuwendungsart as Zuwendungalt, 
                iif(AdrID is null, '' ,(Nachname & ', ' & Vorname & ': ' & Strasse & ', ' & PLZ & ' ' & Ort & ', ' & Bezirk & '#' & AdrID)) as Adressealt, 
                iif(Projekt.PID is null, '',(Projekt.Name & ' #' & Projekt.PID)) as Projektalt, Steuer as Steueralt FROM (((Buchungen b LEFT JOIN BuchungsAdressen 
                ON b.AID = BuchungsAdressen.AID)   LEFT JOIN Projekt ON b.PID = Projekt.PID)  INNER JOIN KtMa ON KtMa.Kontonummer = b.Konto2)  WHERE b.MaID = " + client.Client_number +
                " AND KtMa.MaID = " + client.Client_number +
                " AND gebucht = false " +
                " AND Jahr = " + client.Booking_year +
                " AND korrektur = false " +
                " AND parentID = " + parent_id +
                @" ORDER BY BID) as Buchungen";

            db.da = new OleDbDataAdapter(db_command, db.conn);

            DataSet ds = new DataSet();
            db.da.Fill(ds, "Buchungen");

            return ds;
        }
        /// <summary>
        /// Loads the row booking_id of this client straight into the fields, without the setters,
        /// so no messages are added. Rows[0] requires the row to exist. Gesamt and parentID are
        /// assigned only when they are not null, so values already in total and parent_id stay in
        /// that case.
        /// </summary>
        public void GetBooking()
        {
            string db_command =
                "SELECT Belegnummer, Belegnummer2, Konto1, Konto2, Betrag, Steuer, BText, Gesamt, Zuwendungsart, PID, Datum, parentID, AdrID FROM Buchungen" +
                " LEFT JOIN BuchungsAdressen ON Buchungen.AID = BuchungsAdressen.AID" +
                " WHERE Buchungen.MaID = " + client.Client_number +
                " AND Buchungen.BID = " + booking_id;

            db.da = new OleDbDataAdapter(db_command, db.conn);

            DataSet ds = new DataSet();
            db.da.Fill(ds, "Buchungen");

            DataTable dt = ds.Tables["Buchungen"];
            DataRow dr = dt.Rows[0];

            booking_date = Convert.ToDateTime(dr["Datum"]);
            booking_number = dr["Belegnummer"] != DBNull.Value ? Convert.ToInt64(dr["Belegnummer"]) : (long?)null;
            booking_number2 = Convert.ToString(dr["Belegnummer2"]);
            account1 = Convert.ToString(dr["Konto1"]);
            account2 = Convert.ToString(dr["Konto2"]);
            figure = Convert.ToDouble(dr["Betrag"]);
            // Adds the percent sign for display; the Tax setter removes it again when the value
            // comes back from the form.
            tax = Convert.ToString(dr["Steuer"]) == "" ? "" : Convert.ToString(dr["Steuer"]) + "%";
            booking_text = Convert.ToString(dr["BText"]);
            if (dr["Gesamt"] != DBNull.Value)
            {
                total = Convert.ToDouble(dr["Gesamt"]);
            }
            donation = Convert.ToString(dr["Zuwendungsart"]);


            if (dr["parentID"] != DBNull.Value)
            {
                parent_id = Convert.ToInt64(dr["parentID"]);
            }
            if (dr["PID"] != DBNull.Value)
            {
                // Wird an dieser Stelle nur zwischengespeichert für Methode SetBooking() und UpdateBooking(), keine eigentliche Zuweisung der Project.Project_id
                project.Project_id = Convert.ToInt16(dr["PID"]);
            }
            if (dr["AdrID"] != DBNull.Value)
            {
                // Fills the person from its booking-address record, so a later save can write its
                // AID again.
                person.Person_id = Convert.ToInt64(dr["AdrID"]);
                person.GetBookingPerson();
            }
        }
        /// <summary>
        /// Inserts a new row only while error is false and returns error, so a true result means
        /// nothing was written. An explicitly chosen project_id takes precedence over the
        /// preselected projectid.
        /// </summary>
        public bool SetBooking()
        {
            if (error == false)
            {
                // Create projectId
                int? projectId = project_id == null ? projectid : project_id;

                string db_command;

                // Create unique personId
                if (person.Person_id != null && donation != "")
                {
                    // Runs before the parameters are built, so whatever it leaves in
                    // person.Booking_person_id is what the @aid parameter receives. It is skipped
                    // for bookings that are not donations.
                    person.SetBookingPerson();
                }

                db_command =
                    @"INSERT INTO Buchungen 
                    (Belegnummer, Belegnummer2, Datum, BText, Betrag, parentID, Jahr, Konto1, Konto2, MaID, Steuer, Gesamt, Zuwendungsart, AID, PID, gebucht, korrektur) VALUES 
                    (@beleg, @beleg2, @datum, @text, @betr, @parent, @jahr, @kon1, @kon2, @maid, @st, @ges, @zuw, @aid, @pid, @booked, @corr);";


                // OleDb binds parameters by position, not by name, so the Add calls below must
                // keep the exact order of the placeholders in VALUES.
                db.cmd = new OleDbCommand(db_command, db.conn);
                db.cmd.Parameters.Add(new OleDbParameter("@beleg", (object)booking_number ?? DBNull.Value));
                db.cmd.Parameters.Add(new OleDbParameter("@beleg2", (object)booking_number2));
                db.cmd.Parameters.Add(new OleDbParameter("@datum", (object)booking_date ?? DBNull.Value));
                db.cmd.Parameters.Add(new OleDbParameter("@text", (object)booking_text));
                db.cmd.Parameters.Add(new OleDbParameter("@betr", (object)figure));
                db.cmd.Parameters.Add(new OleDbParameter("@parent", (object)parent_id ?? DBNull.Value));
                db.cmd.Parameters.Add(new OleDbParameter("@jahr", (object)client.Booking_year));
                db.cmd.Parameters.Add(new OleDbParameter("@kon1", (object)account1));
                db.cmd.Parameters.Add(new OleDbParameter("@kon2", (object)account2));
                db.cmd.Parameters.Add(new OleDbParameter("@maid", (object)client.Client_number));
                db.cmd.Parameters.Add(new OleDbParameter("@st", (object)tax));
                db.cmd.Parameters.Add(new OleDbParameter("@ges", (object)total ?? DBNull.Value));
                db.cmd.Parameters.Add(new OleDbParameter("@zuw", (object)donation));
                db.cmd.Parameters.Add(new OleDbParameter("@aid", (object)person.Booking_person_id ?? DBNull.Value));
                db.cmd.Parameters.Add(new OleDbParameter("@pid", (object)projectId ?? DBNull.Value));
                db.cmd.Parameters.Add(new OleDbParameter("@booked", (object)booked));
                db.cmd.Parameters.Add(new OleDbParameter("@corr", (object)revision));

                // Runs the command held in db.cmd.
                db.ExecQ();
            }
            return error;
        }
        /// <summary>
        /// Overwrites every column of row booking_id except storniert and korrektur. Unlike
        /// SetBooking, it calls SetBookingPerson whenever an address is set, even when there is no
        /// donation type. The date is passed without a DBNull fallback.
        /// </summary>
        public bool UpdateBooking()
        {
            if (error == false)
            {
                // Create projectId
                int? projectId = project_id == null ? projectid : project_id;

                // Create unique personId
                string db_command;
                if (person.Person_id != null)
                {
                    person.SetBookingPerson();
                }

                db_command =
                    "UPDATE Buchungen SET " +
                    " Belegnummer = @beleg,  " +
                    " Belegnummer2 = @beleg2,  " +
                    " Datum = @datum,  " +
                    " BText = @text,  " +
                    " Betrag = @betr,  " +
                    " parentID = @parent,  " +
                    " Jahr = @jahr,  " +
                    " Konto1 = @kon1,  " +
                    " Konto2 = @kon2,  " +
                    " MaID = @maid,  " +
                    " Steuer = @st,  " +
                    " Gesamt = @ges,  " +
                    " Zuwendungsart = @zuw,  " +
                    " AID = @aid,  " +
                    " PID = @pid, " +
                    "gebucht = @booked" +
                    " WHERE BID = " + booking_id;

                // The parameters are bound by position, so their order must match the order of the
                // SET list.
                db.cmd = new OleDbCommand(db_command, db.conn);
                db.cmd.Parameters.Add(new OleDbParameter("@beleg", (object)booking_number ?? DBNull.Value));
                db.cmd.Parameters.Add(new OleDbParameter("@beleg2", (object)booking_number2));
                db.cmd.Parameters.Add(new OleDbParameter("@datum", (object)booking_date));
                db.cmd.Parameters.Add(new OleDbParameter("@text", (object)booking_text));
                db.cmd.Parameters.Add(new OleDbParameter("@betr", (object)figure));
                db.cmd.Parameters.Add(new OleDbParameter("@parent", (object)parent_id ?? DBNull.Value));
                db.cmd.Parameters.Add(new OleDbParameter("@jahr", (object)client.Booking_year));
                db.cmd.Parameters.Add(new OleDbParameter("@kon1", (object)account1));
                db.cmd.Parameters.Add(new OleDbParameter("@kon2", (object)account2));
                db.cmd.Parameters.Add(new OleDbParameter("@maid", (object)client.Client_number));
                db.cmd.Parameters.Add(new OleDbParameter("@st", (object)tax));
                db.cmd.Parameters.Add(new OleDbParameter("@ges", (object)total ?? DBNull.Value));
                db.cmd.Parameters.Add(new OleDbParameter("@zuw", (object)donation));
                db.cmd.Parameters.Add(new OleDbParameter("@aid", (object)person.Booking_person_id ?? DBNull.Value));
                db.cmd.Parameters.Add(new OleDbParameter("@pid", (object)projectId ?? DBNull.Value));
                db.cmd.Parameters.Add(new OleDbParameter("@booked", (object)booked));

                db.ExecQ();
            }
            return error;
        }
        /// <summary>
        /// Changes only BText and PID of row booking_id; amounts, accounts and numbers stay as
        /// stored.
        /// </summary>
        public bool UpdatePrintedBooking()
        {
            if (error == false)
            {
                // Create projectId
                int? projectId = project_id == null ? projectid : project_id;

                string db_command;

                db_command =
                    @"UPDATE Buchungen SET " +
                    " BText = @text,  " +
                    " PID = @pid " +
                    " WHERE BID = " + booking_id;

                db.cmd = new OleDbCommand(db_command, db.conn);
                db.cmd.Parameters.Add(new OleDbParameter("@text", (object)booking_text));
                db.cmd.Parameters.Add(new OleDbParameter("@pid", (object)projectId ?? DBNull.Value));

                db.ExecQ();
            }
            return error;
        }
        /// <summary>
        /// Sets Betrag on every row of account1 for this client and year whose text contains
        /// "Abschreibung", so all matching rows get the same amount.
        /// </summary>
        public bool UpdateAmortisationBooking()
        {
            if (error == false)
            {
                // Create unique personId
                if (person.Person_id != null)
                {
                    person.SetBookingPerson();
                }

                string db_command;
                db_command =
                    @"UPDATE Buchungen SET " +
                    " Betrag = @betr " +
                    " WHERE Konto1 = @acc1" +
                    " AND Jahr = @year " +
                    " AND MaID = @maid " +
                    " AND (BText like '%Abschreibung%' OR BText like 'Abschreibung%')";

                db.cmd = new OleDbCommand(db_command, db.conn);
                db.cmd.Parameters.Add(new OleDbParameter("@betr", (object)figure));
                db.cmd.Parameters.Add(new OleDbParameter("@acc1", (object)account1));
                db.cmd.Parameters.Add(new OleDbParameter("@year", (object)client.Booking_year));
                db.cmd.Parameters.Add(new OleDbParameter("@maid", (object)client.Client_number));

                db.ExecQ();
            }
            return error;
        }
        /// <summary>
        /// Inserts a minimal row with only amount, account, date, year, client and text. The date
        /// is the first ten characters of booking_date as printed in the current culture, so it
        /// holds only the date when the culture prints the date first in ten characters.
        /// </summary>
        public bool InsertAmortisationBooking()
        {
            if (error == false)
            {
                // Create unique personId
                if (person.Person_id != null)
                {
                    person.SetBookingPerson();
                }

                string db_command;
                db_command =
                    @"INSERT INTO Buchungen (Betrag, Konto1, Datum, Jahr, MaID, BText) " +
                    " VALUES (@betr, @acc1, @date, @year, @maid, @text)";

                db.cmd = new OleDbCommand(db_command, db.conn);
                db.cmd.Parameters.Add(new OleDbParameter("@betr", (object)figure));
                db.cmd.Parameters.Add(new OleDbParameter("@acc1", (object)account1));
                db.cmd.Parameters.Add(new OleDbParameter("@date", (object)this.booking_date.ToString().Substring(0, 10)));
                db.cmd.Parameters.Add(new OleDbParameter("@year", (object)client.Booking_year));
                db.cmd.Parameters.Add(new OleDbParameter("@maid", (object)client.Client_number));
                db.cmd.Parameters.Add(new OleDbParameter("@text", (object)booking_text));

                db.ExecQ();
            }
            return error;
        }
        /// <summary>
        /// Has no year condition, so it deletes the matching "Abschreibung" rows of account1 in
        /// every booking year of this client.
        /// </summary>
        public void DeleteAmortisationBooking()
        {
            string db_command;
            db_command =
                @"DELETE FROM Buchungen " +
                " WHERE Konto1 = @acc1" +
                " AND MaID = @maid " +
                " AND (BText like '%Abschreibung%' OR BText like 'Abschreibung%')";

            db.cmd = new OleDbCommand(db_command, db.conn);
            db.cmd.Parameters.Add(new OleDbParameter("@acc1", (object)account1));
            db.cmd.Parameters.Add(new OleDbParameter("@maid", (object)client.Client_number));

            db.ExecQ();
        }
        /// <summary>
        /// Sets Betrag on rows of account1 on the same date, year and client whose text contains
        /// "Verkauf". The date is passed in the same ten-character form as in
        /// InsertAmortisationBooking.
        /// </summary>
        public bool updateSaleBooking()
        {
            if (error == false)
            {
                // Create unique personId
                if (person.Person_id != null)
                {
                    person.SetBookingPerson();
                }

                string db_command;
                db_command =
                    @"UPDATE Buchungen SET " +
                    " Betrag = @betr " +
                    " WHERE Konto1 = @acc1" +
                    " AND Datum = @date" +
                    " AND Jahr = @year " +
                    " AND MaID = @maid " +
                    " AND BText like '%Verkauf%'";

                db.cmd = new OleDbCommand(db_command, db.conn);
                db.cmd.Parameters.Add(new OleDbParameter("@betr", (object)figure));
                db.cmd.Parameters.Add(new OleDbParameter("@acc1", (object)account1));
                db.cmd.Parameters.Add(new OleDbParameter("@date", (object)this.booking_date.ToString().Substring(0, 10)));
                db.cmd.Parameters.Add(new OleDbParameter("@year", (object)client.Booking_year));
                db.cmd.Parameters.Add(new OleDbParameter("@maid", (object)client.Client_number));

                db.ExecQ();
            }
            return error;
        }
        /// <summary>
        /// Removes row booking_id from its split group by clearing both parentID and Gesamt.
        /// </summary>
        public void UpdateMultipleToSingle()
        {
            string db_command;

            db_command =
                "UPDATE Buchungen SET " +
                " parentID = null, " +
                " Gesamt = null" +
                " WHERE BID = " + booking_id;

            db.cmd = new OleDbCommand(db_command, db.conn);
            db.ExecQ();
        }
        /// <summary>
        /// Deletes every row of the group. There is no client condition; GetNewParentId takes its
        /// value from the table-wide maximum.
        /// </summary>
        public void DeleteMultiple()
        {
            string db_command =
                "DELETE FROM Buchungen WHERE parentId = " + parent_id;

            db.ExecQ(db_command);
        }
        /// <summary>
        /// Deletes only row booking_id.
        /// </summary>
        public void DeleteSingle()
        {
            string db_command =
                "DELETE FROM Buchungen WHERE BID = " + booking_id;
            db.ExecQ(db_command);
        }
        /// <summary>
        /// Marks every unbooked row of this client and year as booked and clears parentID, so split
        /// groups no longer exist once they are booked.
        /// </summary>
        public void BookAll()
        {
            string db_command =
                @"UPDATE Buchungen 
                    SET gebucht = true, 
                    parentID = null 
                    WHERE gebucht = false 
                    AND MaID = " + client.Client_number + " AND Jahr = " + client.Booking_year;
            db.ExecQ(db_command);
        }
        /// <summary>
        /// Same change as BookAll, but only for row booking_id, and only if it is not booked yet.
        /// </summary>
        public void BookSingle()
        {
            string db_command =
                @"UPDATE Buchungen 
                    SET gebucht = true, 
                    parentID = null 
                    WHERE gebucht = false 
                    AND BID = " + booking_id;
            db.ExecQ(db_command);
        }
        public void AnnulBooking()
        {
            // Annulation contains only of negative copy-booking. The original booking is flagged to prevent double canceling.
            string db_command;

            // Original-Buchung als storniert markieren:
            db_command =
                @"UPDATE Buchungen 
                    SET storniert = '1'
                    WHERE BID = " + booking_id;
            // Marks the original row with storniert '1'.
            db.ExecQ(db_command);

            // Negativ-Buchung erstellen
            db_command =
                @"INSERT INTO Buchungen (Belegnummer, Belegnummer2, Datum, BText, Zuwendungsart, Jahr, gebucht, Betrag, Konto1, Konto2, MaID, Steuer, PID, AID, storniert) 
                SELECT Belegnummer, Belegnummer2, Datum, 'Storno ' & BText, Zuwendungsart, Jahr, gebucht, Betrag*(-1), Konto1, Konto2, MaID, Steuer, PID, AID, '2' 
                FROM Buchungen 
                WHERE BID= " + booking_id;
            db.ExecQ(db_command);
        }
        /// <summary>
        /// Returns true for any non-null storniert, so the original rows ('1') and the negative
        /// copies ('2') both count as annulled. Rows[0] requires row booking_id to exist.
        /// </summary>
        public bool CheckAnnulation()
        {
            string db_command = "SELECT storniert FROM Buchungen " +
                "WHERE BID = " + booking_id;
            db.da = new OleDbDataAdapter(db_command, db.conn);

            DataSet ds = new DataSet();
            db.da.Fill(ds, "Buchungen");

            DataTable dt = ds.Tables["Buchungen"];
            DataRow dr = dt.Rows[0];

            if (dr[("storniert")] == DBNull.Value)
            {
                return false;
            }

            return true;
        }
        /// <summary>
        /// Computes the new balance of cash account account1 as sumAll + minus - plus and reports
        /// whether it is negative. When an existing booking is edited, its stored amount is added
        /// back first. For example, a balance of 100 and a change from 30 to 120 give 100 + 30 -
        /// 120 = 10, which is not negative.
        /// </summary>
        public bool CheckCashBoxNegative()  // Methode für Einzel-/Mehrfachbuchungen
        {
            account.client = client;
            account.Account_number = account1;
            double sumAll = account.GetTotalAllPerAccount();

            double plus = Convert.ToDouble(figure);
            double minus = 0;

            if (Booking_id != null)
            {
                // A separate Booking reads the stored row, so this instance keeps the values just
                // entered.
                Booking old = new Booking();
                old.client = client;
                old.Booking_id = Booking_id;
                old.GetBooking();

                // The old amount is added back only if it was booked on the same cash account and
                // its counter account does not start with 2.
                if (old.account2.Substring(0, 1) != "2" && old.account1 == account1)
                {
                    minus = Convert.ToDouble(old.figure);
                }
            }

            double newSum = sumAll + minus - plus;
            // Rounding to two decimals keeps a floating-point remainder such as -0.0000001 from
            // counting as negative.
            newSum = Math.Round(newSum, 2, MidpointRounding.AwayFromZero);

            if (newSum < 0)
            {
                return true;
            }

            return false;
        }
        public bool CheckCashBoxesNegative()    // Methode für Wechsel von unbebucht zu gebucht
        {
            bool test = false;

            // Reads the Summe of every account whose number starts with 101 from the view
            // vRBBestandskonten.
            string db_command = " SELECT Summe FROM vRBBestandskonten WHERE LEFT(Kontonummer,3) = '101'";

            db.da = new OleDbDataAdapter(db_command, db.conn);
            DataSet dataset = new DataSet();

            // The using block disposes db.conn when it ends, and the connection is also closed
            // again below.
            using (var con = db.conn)
            {
                var cmd = new OleDbCommand(db_command, db.conn);

                db.conn.Open();

                // Client number and year are passed as strings, in this order, as the command's
                // parameters.
                cmd.Parameters.AddWithValue("parMaID", client.Client_number.ToString());
                cmd.Parameters.AddWithValue("parJahr", client.Booking_year.ToString());

                var dr = cmd.ExecuteReader();

                dataset = global.convertDataReaderToDataSet(dr);
                dataset.Tables[0].TableName = "Buchungen";

                dr.Close();
            }

            db.conn.Close();

            DataTable dt = dataset.Tables["Buchungen"];

            // One negative Summe is enough to return true; the loop still goes through every row.
            foreach (DataRow dr in dt.Rows)
            {
                if (Convert.ToDouble(dr["Summe"]) < 0)
                {
                    test = true;
                }
            }

            return test;
        }
        /// <summary>
        /// True when the number is already used in this client's year, so a caller can reject
        /// duplicate document numbers.
        /// </summary>
        public bool CheckBookingNumber(long number)
        {
            string db_command =
                "SELECT Belegnummer " +
                " FROM Buchungen " +
                " WHERE MaID =" + client.Client_number +
                " AND Jahr =" + client.Booking_year +
                " AND Belegnummer = " + number;

            db.da = new OleDbDataAdapter(db_command, db.conn);

            DataSet ds = new DataSet();
            db.da.Fill(ds, "Buchungen");
            DataTable dt = ds.Tables["Buchungen"];

            if (dt.Rows.Count > 0)
            {
                return true;
            }
            return false;
        }
        /// <summary>
        /// Returns the highest BID of this client. With no rows, max returns null and
        /// Convert.ToInt64 throws on DBNull.
        /// </summary>
        public long GetLastBookingId()
        {
            long max;

            string db_command =
                "SELECT max(BID) as maxbid " +
                " FROM Buchungen " +
                " WHERE MaID =" + client.Client_number;

            db.da = new OleDbDataAdapter(db_command, db.conn);

            DataSet ds = new DataSet();
            db.da.Fill(ds, "Buchungen");
            DataTable dt = ds.Tables["Buchungen"];
            DataRow dr = dt.Rows[0];

            max = Convert.ToInt64(dr["maxbid"]);

            return max;
        }
        /// <summary>
        /// Returns the highest Belegnummer of this client's year plus one, or 1 when the year has
        /// no numbers yet. For example, a maximum of 41 gives 42.
        /// </summary>
        public long GetBookingNumber()
        {
            long max;
            long next;

            string db_command =
                "SELECT max(Belegnummer) as maxbel " +
                " FROM Buchungen " +
                " WHERE Jahr = " + client.Booking_year +
                " AND MaID = " + client.Client_number;

            db.da = new OleDbDataAdapter(db_command, db.conn);

            DataSet ds = new DataSet();
            db.da.Fill(ds, "Buchungen");
            DataTable dt = ds.Tables["Buchungen"];
            DataRow dr = dt.Rows[0];

            string test = dr["maxbel"].ToString();
            if (test == "")
            {
                next = 1;
            }
            else
            {
                max = Convert.ToInt64(dr["maxbel"]);
                next = max;
                next++;
            }

            return next;
        }
        /// <summary>
        /// Takes the maximum parentID over the whole table, for all clients, and adds one; an empty
        /// column gives 1. Convert.ToInt16 throws once the maximum is above 32767.
        /// </summary>
        public int GetNewParentId()
        {
            int next;

            string db_command =
                "SELECT max(parentID) as maxp " +
                " FROM Buchungen ";


            db.da = new OleDbDataAdapter(db_command, db.conn);

            DataSet ds = new DataSet();
            db.da.Fill(ds, "Buchungen");
            DataTable dt = ds.Tables["Buchungen"];
            DataRow dr = dt.Rows[0];

            string test = dr["maxp"].ToString();
            if (test == "")
            {
                next = 1;
            }
            else
            {
                next = Convert.ToInt16(dr["maxp"]);
                next++;
            }


            return next;
        }
        /// <summary>
        /// Splits the group's amounts by the first digit of Konto2: 1 or 4 goes to ae, anything
        /// else to ea. It takes the absolute difference and subtracts it from total. For example, a
        /// total of 100 with 30 on a 4xxx account and 10 on a 2xxx account gives 100 - 20 = 80.
        /// </summary>
        public double CalculateRemainder()
        {
            double ea = 0; double ae = 0; double zwischenwert;
            double restwert = 0;

            string db_command =
                "SELECT Betrag, Konto2 FROM Buchungen " +
                "WHERE maid=" + client.Client_number +
                " AND parentID = " + parent_id;


            db.da = new OleDbDataAdapter(db_command, db.conn);
            DataSet ds = new DataSet();
            db.da.Fill(ds, "Buchungen");
            DataTable dt = ds.Tables["Buchungen"];

            foreach (DataRow dr in dt.Rows)
            {
                zwischenwert = Convert.ToDouble(dr["Betrag"]);
                string acc = Convert.ToString(dr["Konto2"]);
                if (acc.Substring(0, 1) == "1" || acc.Substring(0, 1) == "4")
                {
                    ae = ae + zwischenwert;
                }
                else
                {
                    ea = ea + zwischenwert;
                }
            }

            if (ea < ae)
            {
                restwert = ae - ea;
            }
            else
            {
                restwert = ea - ae;
            }

            // A null total counts as 0 here, so the result is the negated difference.
            restwert = Convert.ToDouble(this.total) - restwert;
            return Math.Round(restwert, 2, MidpointRounding.AwayFromZero);
        }
        /// <summary>
        /// Returns the highest storniert value of this client's year plus one, or 1 when no row has
        /// one.
        /// </summary>
        public int GetAnnulationNumber()
        {
            int next = 1;

            string db_command =
                "SELECT max(storniert) as str " +
                " FROM Buchungen " +
                " WHERE MaID =" + client.Client_number +
                " AND Jahr = " + client.Booking_year;

            db.da = new OleDbDataAdapter(db_command, db.conn);

            DataSet ds = new DataSet();
            db.da.Fill(ds, "Buchungen");
            DataTable dt = ds.Tables["Buchungen"];
            DataRow dr = dt.Rows[0];

            if (dr["str"] != DBNull.Value)
            {
                next = Convert.ToInt16(dr["str"]) + 1;
            }


            return next;
        }
        /// <summary>
        /// Counts this client's rows in the booking year. Convert.ToInt16 throws if the count is
        /// above 32767.
        /// </summary>
        public int CountBookings()
        {
            int max = 0;

            string db_command =
                "SELECT count(BID) as cbid " +
                " FROM Buchungen " +
                " WHERE MaID =" + client.Client_number +
                " AND Jahr = " + client.Booking_year;

            db.da = new OleDbDataAdapter(db_command, db.conn);

            DataSet ds = new DataSet();

            db.da.Fill(ds, "Buchungen");

            DataTable dt = ds.Tables["Buchungen"];

            DataRow dr = dt.Rows[0];

            if (dr["cbid"] != DBNull.Value)
            {
                max = Convert.ToInt16(dr["cbid"]);
            }

            return max;
        }
        /// <summary>
        /// Writes the date to every row of the group as an Access #month/day/year# literal, which
        /// does not depend on the culture's date format. A null booking_date converts to
        /// DateTime.MinValue.
        /// </summary>
        public void UpdateDate()
        {
            DateTime date = Convert.ToDateTime(booking_date);

            string db_command =
                "UPDATE Buchungen SET " +
                "Datum = #" + date.Month + "/" + date.Day + "/" + date.Year + "# " +
                "WHERE parentID = " + parent_id;
            db.ExecQ(db_command);

        }
        /// <summary>
        /// total is turned into text with the current culture and placed in quotes, so under a
        /// comma culture 12.5 is written as '12,5'.
        /// </summary>
        public void UpdateTotal()
        {
            string db_command =
                "UPDATE Buchungen SET " +
                "Gesamt = '" + total + "' " +
                "WHERE parentID = " + parent_id;
            db.ExecQ(db_command);
        }
        /// <summary>
        /// Sets the same Belegnummer2 on every row of the group.
        /// </summary>
        public void UpdateBookingNumber2()
        {
            string db_command =
                "UPDATE Buchungen SET " +
                "Belegnummer2 = @beleg2" +
                " WHERE parentID = " + parent_id;

            db.cmd = new OleDbCommand(db_command, db.conn);
            db.cmd.Parameters.Add(new OleDbParameter("@beleg2", (object)booking_number2));
            db.ExecQ();
        }
        /// <summary>
        /// Sets the same Belegnummer on every row of the group.
        /// </summary>
        public void UpdateBookingNumber()
        {
            string db_command =
                "UPDATE Buchungen SET " +
                "Belegnummer = " + booking_number +
                " WHERE parentID = " + parent_id;
            db.ExecQ(db_command);
        }
        /// <summary>
        /// Moves every row of the group to cash account account1.
        /// </summary>
        public void UpdateInventory()
        {
            string db_command =
                "UPDATE Buchungen SET " +
                "Konto1 = @kon1 " +
                "WHERE parentID = " + parent_id;

            db.cmd = new OleDbCommand(db_command, db.conn);
            db.cmd.Parameters.Add(new OleDbParameter("@kon1", (object)account1));
            db.ExecQ();
        }
        private DataSet replaceWildcards(DataSet ds)
        {
            Global global = new Global();
            List<string> liWildcards = global.liWildcards;

            // Adjust booking-text to replace wildcards
            DataTable dt = ds.Tables[0];
            foreach (DataRow dr in dt.Rows)
            {
                String bt = dr["Buchungstext"].ToString();
                DateTime date = Convert.ToDateTime(dr["Datum"]);
                // January becomes 12. The year is kept, but only the month is printed from
                // previousMonth, so the year does not matter.
                int monat = date.Month - 1 == 0 ? 12 : date.Month - 1;
                DateTime previousMonth = new DateTime(date.Year, monat, 1, 0, 0, 0);
                foreach (string wildcard in liWildcards)
                {
                    string search = wildcard;
                    string replace = "";
                    switch (wildcard)
                    {
                        case "@BU_MONAT@":
                            replace = date.ToString("MM");
                            break;
                        case "@BU_VORMONAT@":
                            replace = previousMonth.ToString("MM");
                            break;
                        case "@BU_JAHR@":
                            replace = date.ToString("yyyy");
                            break;
                        default:
                            break;
                    }

                    bt = bt.Replace(search, replace);
                }

                // Writes the result back into the row, so the returned DataSet is the same object
                // with its text changed.
                dr["Buchungstext"] = bt;
            }

            return ds;
        }
    }
}
