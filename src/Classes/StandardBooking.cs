/*
 * Reads, validates and writes the client's standard-booking rows in the StandardBuchungen table,
 * each query filtered by client.Client_number through MaID. Property setters check the input and
 * collect messages in error and error_msg. SetBooking and UpdateBooking write only while error is
 * false, and they return that flag. Rows that belong together share one parentID. GetNewParentId
 * hands out the next parentID, and the group methods near the end rewrite a field on every row of
 * that group. Set Account1 before Account2, and set Account2 before Donation or Figure, because
 * those later setters read account2.
 */
using System;
using System.Collections.Generic;
using System.Data.OleDb;
using System.Data;
using Microsoft.Win32;

namespace Classes
{
    public class StandardBooking
    {
        //Attribute  
        private DBConnect db = new DBConnect();
        /// <summary>
        /// Used only by the Donation setter, which refills its account list on each call.
        /// </summary>
        private Account account = new Account();
        private Global global = new Global();

        /// <summary>
        /// Must be set before any query: its Client_number is pasted straight into the WHERE
        /// clauses and written as MaID.
        /// </summary>
        public Client client = new Client();
        /// <summary>
        /// Project_id reads this object's liProject_id list, and GetBooking stores the loaded PID
        /// here.
        /// </summary>
        public Project project = new Project();
        /// <summary>
        /// Its Person_id is written as AID and is checked by the Donation setter.
        /// </summary>
        public Person person = new Person();

        long? booking_id = null;
        string booking_number2 = "";
        string booking_text = "";
        string donation = "";
        long? parent_id = null;
        double? figure = null;
        double? total = null;
        string account1 = "";
        string account2 = "";
        string tax = "";
        /// <summary>
        /// Filled through the Project_id setter; when it is null, SetBooking and UpdateBooking fall
        /// back to projectid.
        /// </summary>
        int? project_id = null;
        public int? projectid = null;
        string booking_name = "";

        /// <summary>
        /// No member of this class sets this back to false, so one failed setter blocks every later
        /// save on this instance.
        /// </summary>
        public bool error = false;
        public List<string> error_msg = new List<string>();
        public List<string> info_msg = new List<string>();

        //Properties

        public string Account1
        {
            get { return account1; }
            set
            {
                // An empty value is recorded as an error but still stored: splitting "" gives one
                // empty part, so account1 becomes "".
                if (value == "")
                {
                    error = true;
                    error_msg.Add("Es wurde kein Bestandskonto ausgewählt."); 
                }
                // Only the text before the first space is kept, e.g. "1200 Kasse" stores "1200".
                string[] parts1 = value.Split(' ');
                account1 = parts1[0];
            }
        }
        public string Account2
        {
            get { return account2; }
            set
            {
                if (value == "")
                {
                    error = true;
                    error_msg.Add("Es wurde kein Einnahme-/Ausgabekonto ausgewählt.");
                }  
                string[] parts2 = value.Split(' ');
                account2 = parts2[0];
                // This compares against account1, so Account1 must be assigned first or the
                // duplicate check sees the old value.
                if (account2 == account1)
                {
                    error = true; error_msg.Add("Es wurde zweimal dasselbe Konto gewählt.");
                }
            }
        }
        public string Donation
        {
            get { return donation; }
            set
            {
                // The list of donation accounts is rebuilt for the current client on every
                // assignment.
                account.client = client;
                account.accounts = new List<string>();
                account.GetAllDonation();
                foreach (string s in account.accounts)
                {
                    // All of the checks below run only when account2 is one of the donation
                    // accounts; for any other account the value is stored unchecked.
                    if (account2 == s)
                    {
                        if (value == ""){ error = true; error_msg.Add("Es wurde keine Zuwendungsart ausgewählt."); }
                        // Mandatsträgerbeitrag is accepted only for accounts whose number starts
                        // with 21.
                        if (account2.Substring(0, 2) != "21" && value == "Mandatsträgerbeitrag")
                        { error = true; error_msg.Add("Es wurde eine falsche Zuwendungsart ausgewählt."); }

                        // For donation accounts outside 23, the chosen person must not have the
                        // type juristische Person. The person is loaded into a new object, so the
                        // shared person keeps its own fields.
                        if (person.Person_id != null)
                            if (account2.Substring(0, 2) != "23")
                            {
                                Person p = new Person();
                                p.Person_id = person.Person_id;
                                p.GetPerson();
                                if (p.Type == "juristische Person")
                                {
                                    error = true; error_msg.Add("Es wurde keine natürliche Person ausgewählt.");
                                }
                            }

                        // Accounts starting with 23 need the opposite: the person's type must be
                        // juristische Person.
                        if (person.Person_id != null && account2.Substring(0, 2) == "23")
                        {
                            Person p = new Person();
                            p.Person_id = person.Person_id;
                            p.GetPerson();
                            if (p.Type != "juristische Person")
                            {
                                error = true; error_msg.Add("Es wurde keine juristische Person ausgewählt.");
                            }
                        }
                        break;
                    }
                }
                // The value is stored even when errors were recorded above.
                donation = value;
            }
        }
        public string Booking_text
        {
            get { return booking_text; }
            set { booking_text = value; }
        }
        public double? Figure
        {
            get { return figure; }
            // A null amount is stored as 0. A negative amount is rejected only for accounts
            // starting with 21, 22 or 23. account2 must already hold at least two characters, or
            // Substring throws.
            set
           {
                //if value is null set to 0
                if (value == null) value = 0;
                else
                //check if value is negative
                if (value < 0 && value != null)
                {
                    //check if account2 is a donation account (21, 22, 23)
                    if (account2.Substring(0, 2) == "21" || account2.Substring(0, 2) == "22" || account2.Substring(0, 2) == "23")
                    { error = true; error_msg.Add("Bei Zuwendungen ist ein negativer Betrag nicht gestattet."); }
                }
                figure = value;
            }
        }
        public double? Total
        {
            get { return total; }
            set 
            {                
                // Null becomes 0, so after this setter runs SetBooking writes 0 for Gesamt, not
                // DBNull; DBNull is written only if Total was never set.
                if (value == null) value = 0;
                total = value;
            }
        }
        public long? Booking_id
        {
            get { return booking_id; }
            set { booking_id = value; }
        }
        public long? Parent_id
        {
            get { return parent_id; }
            set { parent_id = value;}
        }
        public string Tax
        {
            get { return tax; }
            // Strips the percent sign, e.g. "19%" becomes "19"; GetBooking adds it back when it
            // reads the row.
            set { tax = value.Replace("%", ""); }
        }
        public string Booking_number2
        {
            get { return booking_number2; }
            set { booking_number2 = value; }
        }
        public int? Project_id
        {
            get { return project_id; }
            set
            {                
                // The value is an index into project.liProject_id, not an id. A null converts to
                // index 0, so it picks the first entry.
                project_id = project.liProject_id[Convert.ToInt16(value)];
            }
        }
        public string Booking_name
        {
            get { return booking_name; }
            set { booking_name = value; }
        }
        //Methoden StandardBooking
        public DataSet GetBookings()
        { //get all standard bookings of the client
                // Returns every standard booking of the client, with names taken from Adressen and
                // Projekt through left joins, so bookings without an address or project still
                // appear. Rows are sorted by parentID so that group members sit together.
                string select = " SELECT * FROM (SELECT BID, Belegnummer2, BText as Buchungstext, Gesamt as Gesamtbetrag, Konto1 as Bestandskonto, Konto2 as EA, Betrag, Zuwendungsart, " +
                " Nachname as Name, Vorname, Ort, Projekt.Name as Projekt, Steuer, parentID, StdName FROM ((StandardBuchungen b LEFT JOIN Adressen " +
                " ON b.AID = Adressen.AID)   LEFT JOIN Projekt ON b.PID = Projekt.PID)" +
               " WHERE b.MaID = " + client.Client_number + " ORDER BY parentID) as Buchungen";
            db.da = new OleDbDataAdapter(select, db.conn);
            DataSet dataset = new DataSet();
            db.da.Fill(dataset, "Buchungen");
            return dataset;
        }
        public DataSet GetChildBookings()
        { //get the bookings of the selected multi-booking
            // Lists the rows of the group given by parent_id. The inner join with KtMa keeps only
            // rows whose Konto2 has an account entry for the same client. The address and project
            // columns are built as display text ending in "#AID" or " #PID", and they are empty
            // when no address or project is linked.
            string select = " SELECT * FROM (SELECT BID, BText as Buchungstext, (Konto2 + ' ' + KtMa.Konto) as EAalt, " +
            " Betrag, Zuwendungsart as Zuwendungalt, " +
            " iif(Adressen.AID is null, '' ,(Nachname & ', ' & Vorname & ': ' & Strasse & ', ' & PLZ & ' ' & Ort & ', ' & Bezirk & '#' & Adressen.AID)) as Adressealt, " +
            " iif(Projekt.PID is null, '',(Projekt.Name & ' #' & Projekt.PID)) as Projektalt, Steuer as Steueralt FROM (((StandardBuchungen b LEFT JOIN Adressen " +
            " ON b.AID = Adressen.AID)   LEFT JOIN Projekt ON b.PID = Projekt.PID)  INNER JOIN KtMa ON KtMa.Kontonummer = b.Konto2) " +
            " WHERE b.MaID = " + client.Client_number + " AND KtMa.MaID = " + client.Client_number + " AND parentID = " + parent_id + " ORDER BY BID) as Buchungen";
            db.da = new OleDbDataAdapter(select, db.conn);
            DataSet dataset = new DataSet();
            db.da.Fill(dataset, "Buchungen");
            return dataset;
        }
        public void GetBooking()
        { //get booking selected by user
            // The row is found by client and BID, so Booking_id must be set first.
            string select = "SELECT Belegnummer2, Konto1, Konto2, Betrag, Steuer, BText, Gesamt, Zuwendungsart, AID, PID, parentID, StdName" +
                      " FROM StandardBuchungen WHERE StandardBuchungen.MaID = " + client.Client_number + " AND BID = " + booking_id;
            db.da = new OleDbDataAdapter(select, db.conn);
            DataSet dataset = new DataSet();
            db.da.Fill(dataset, "Buchungen");
            DataTable table;
            table = dataset.Tables["Buchungen"];
            DataRow row;
            // Throws if no row matches.
            row = table.Rows[0];
            // Fields are set directly, bypassing the setters, so no validation runs and error
            // stays unchanged. Null columns leave the field's earlier value in place.
            booking_name = Convert.ToString(row["StdName"]);
            booking_number2 = Convert.ToString(row["Belegnummer2"]);
            account1 = Convert.ToString(row["Konto1"]);
            account2 = Convert.ToString(row["Konto2"]);
            if (row["Betrag"] != System.DBNull.Value) { figure = Convert.ToDouble(row["Betrag"]); }
            tax = (Convert.ToString(row["Steuer"])) == "" ? "" : Convert.ToString(row["Steuer"]) + "%";
            booking_text = Convert.ToString(row["BText"]);
            if (row["Gesamt"] != System.DBNull.Value) { total = Convert.ToDouble(row["Gesamt"]); }
            donation = Convert.ToString(row["Zuwendungsart"]);
            if (row["parentID"] != System.DBNull.Value) { parent_id = Convert.ToInt64(row["parentID"]); }
            if (row["PID"] != System.DBNull.Value) { project.Project_id = Convert.ToInt16(row["PID"]); }
            if (row["AID"] != System.DBNull.Value) { person.Person_id = Convert.ToInt64(row["AID"]); }
        }
        public DataSet Filter(string select)
        {
            // The caller's text is appended right after the MaID condition, so it must begin with
            // a connector, e.g. " AND Konto2 = '4000'"; an empty string returns the same rows as
            // GetBookings.
            string sel = " SELECT * FROM (SELECT BID, Belegnummer2, BText as Buchungstext, Gesamt as Gesamtbetrag, Konto1 as Bestandskonto, Konto2 as EA, Betrag, Zuwendungsart, " +
             " Nachname as Name, Vorname, Ort, Projekt.Name as Projekt, Steuer, parentID, StdName FROM ((StandardBuchungen b LEFT JOIN Adressen " +
             " ON b.AID = Adressen.AID)   LEFT JOIN Projekt ON b.PID = Projekt.PID)" +
            " WHERE b.MaID = " + client.Client_number + select + " ORDER BY parentID) as Buchungen";
            db.da = new OleDbDataAdapter(sel, db.conn);
            DataSet dataset = new DataSet();
            db.da.Fill(dataset, "Buchungen");
            return dataset;
        }
        public bool SetBooking()
        { //save a new single booking
            if (error == false)
            {
                // An id chosen through Project_id takes precedence over a projectid assigned
                // directly.
                int? pid = (project_id == null) ? projectid : project_id;
                string insert = "INSERT INTO " +
                    "StandardBuchungen (Belegnummer2, BText, Betrag, parentID, Konto1, Konto2, MaID, Steuer, Gesamt, Zuwendungsart, AID, PID, StdName) " +
                    "VALUES (@beleg2, @text, @betr, @parent, @kon1, @kon2, @maid, @st, @ges, @zuw, @aid, @pid, @stdname);";
                            
                // OleDb binds parameters by position, not by name, so the Add calls must stay in
                // the same order as the placeholders in the column list.
                db.cmd = new OleDbCommand(insert, db.conn);
                db.cmd.Parameters.Add(new OleDbParameter("@beleg2", booking_number2));
                db.cmd.Parameters.Add(new OleDbParameter("@text", booking_text));
                db.cmd.Parameters.Add(new OleDbParameter("@betr", figure));                            
                // A null parentID is written as DBNull, which marks a single booking; rows of a
                // group share the same non-null value.
                db.cmd.Parameters.Add(new OleDbParameter("@parent", parent_id ?? Convert.DBNull));
                db.cmd.Parameters.Add(new OleDbParameter("@kon1", account1));
                db.cmd.Parameters.Add(new OleDbParameter("@kon2", account2));
                db.cmd.Parameters.Add(new OleDbParameter("@maid", client.Client_number));
                db.cmd.Parameters.Add(new OleDbParameter("@st", tax));                            
                db.cmd.Parameters.Add(new OleDbParameter("@ges", total ?? Convert.DBNull));
                db.cmd.Parameters.Add(new OleDbParameter("@zuw", donation));
                db.cmd.Parameters.Add(new OleDbParameter("@aid", person.Person_id ?? Convert.DBNull));
                db.cmd.Parameters.Add(new OleDbParameter("@pid", pid ?? Convert.DBNull));
                db.cmd.Parameters.Add(new OleDbParameter("@stdname", booking_name));
                db.ExecQ();
            }
            return error;
        }
        public bool UpdateBooking()
        { //update a single booking
            if (error == false)
            {
                int? pid = (project_id == null) ? projectid : project_id;
                    // The row is chosen by BID alone. The parameters below follow the order of the
                    // SET list, because OleDb binds by position.
                    string ins = "UPDATE StandardBuchungen " +
                    "SET " +
                    " Belegnummer2 = @beleg2, " +
                    " BText = @text, " +
                    " StdName = @stdname, " +
                    " Betrag = @betr, " +
                    " parentID = @parent, " +
                    " Konto1 = @kon1, " +
                    " Konto2 = @kon2, " +
                    " MaID = @maid, " +
                    " Steuer = @st, " +
                    " Gesamt = @ges, " +
                    " Zuwendungsart = @zuw, " +
                    " AID = @aid, " +
                    " PID = @pid " +
                    " WHERE BID = " + booking_id;
                db.cmd = new OleDbCommand(ins, db.conn);
                db.cmd.Parameters.Add(new OleDbParameter("@beleg2", booking_number2));
                db.cmd.Parameters.Add(new OleDbParameter("@text", booking_text));
                db.cmd.Parameters.Add(new OleDbParameter("@stdname", booking_name));
                db.cmd.Parameters.Add(new OleDbParameter("@betr", figure));
                db.cmd.Parameters.Add(new OleDbParameter("@parent", parent_id ?? Convert.DBNull));
                db.cmd.Parameters.Add(new OleDbParameter("@kon1", account1));
                db.cmd.Parameters.Add(new OleDbParameter("@kon2", account2));
                db.cmd.Parameters.Add(new OleDbParameter("@maid", client.Client_number));
                db.cmd.Parameters.Add(new OleDbParameter("@st", tax));
                db.cmd.Parameters.Add(new OleDbParameter("@ges", total ?? Convert.DBNull));
                db.cmd.Parameters.Add(new OleDbParameter("@zuw", donation));
                db.cmd.Parameters.Add(new OleDbParameter("@aid", person.Person_id ?? Convert.DBNull));
                db.cmd.Parameters.Add(new OleDbParameter("@pid", pid ?? Convert.DBNull));
                db.ExecQ();
            }
            return error;
        }
        public void UpdateMultipleToSingle()
        { //update a multirecord booking To a single booking
             // Detaches one row from its group by clearing parentID, the group name and the group
             // total; its other fields stay as they were.
             string upd = "UPDATE StandardBuchungen " +
             "SET " +
             " parentID = null, " +
             " StdName = '', " +
             " Gesamt = null " +
             " WHERE BID = " + booking_id;
            db.cmd = new OleDbCommand(upd, db.conn);
            db.ExecQ();
        }
        public void DeleteMultiple()
        { //delete a Multi-Booking
            // Removes every row that carries this parentID, i.e. the whole group.
            string del = "DELETE FROM StandardBuchungen WHERE parentId = " + parent_id;
            db.ExecQ(del);
        }
        public void DeleteSingle()
        { //delete a Single-Booking
            string del = "DELETE FROM StandardBuchungen WHERE BID = " + booking_id;
            db.ExecQ(del);
        }       
        public int GetNewParentId()
        { //get a new parent id
            int newParentId;
            // The maximum is taken over the whole table, not per client, so a new parentID differs
            // from every existing group.
            string select = "SELECT max(parentID) as maxp " +
                " FROM StandardBuchungen ";
            db.da = new OleDbDataAdapter(select, db.conn);
            DataSet dataset = new DataSet();
            db.da.Fill(dataset, "StandardBuchungen");
            DataTable table;
            table = dataset.Tables["StandardBuchungen"];
            DataRow row;
            row = table.Rows[0];
            string sid = row["maxp"].ToString();
            // An empty table gives DBNull, which turns into "", so the first id is 1; otherwise
            // max plus one, e.g. 7 gives 8. Convert.ToInt16 throws OverflowException once the
            // maximum is above 32767.
            if (sid == "") { newParentId = 1; } else { newParentId = Convert.ToInt16(row["maxp"]); newParentId++; }
            return newParentId;
        }
        public double CalculateRemainder()              
        { //Calculate and return the remainder pennies
            double incomes = 0;
            double debits = 0;            
            double add;
            string acc;
            double sum = 0;
            string select;

            // Reads the amounts and counter accounts of every row in the group given by parent_id.
            select = "SELECT Betrag, Konto2 FROM StandardBuchungen WHERE maid = " + client.Client_number +
                " AND parentID = " + parent_id;
            db.da = new OleDbDataAdapter(select, db.conn);
            DataSet dataset = new DataSet();
            db.da.Fill(dataset, "StandardBuchungen");
            DataTable table;
            table = dataset.Tables["StandardBuchungen"];
            foreach (DataRow row in table.Rows)
            {
                add = Convert.ToDouble(row["Betrag"]);
                acc = Convert.ToString(row["Konto2"]);
                // Accounts whose first digit is 1 or 4 add to debits, and all others add to
                // incomes.
                if (acc.Substring(0, 1) == "1" || acc.Substring(0, 1) == "4")
                {
                    debits = debits + add;
                }
                else
                {
                    incomes = incomes + add;
                }
            }
            // The absolute difference is subtracted from the group total and rounded to cents,
            // e.g. total 100 with debits 30 and incomes 50 gives 100 - 20 = 80.
            if (incomes < debits) { sum = debits - incomes; } else { sum = incomes - debits; };           
            sum = Convert.ToDouble(total) - sum;
            return Math.Round(sum, 2, MidpointRounding.AwayFromZero);
        }
        public void UpdateTotal()
        { //update total  
            // The total is stored on every row of the group, so all rows carry the same Gesamt.
            string upd = "UPDATE StandardBuchungen Set Gesamt = '" + total + "' WHERE parentID = " + parent_id;
            db.ExecQ(upd);
        }
        public void UpdateBookingName()
        { //update booking name
            // The group name, like the inventory account and Belegnummer2 below, is written to
            // every row with this parentID so that group rows stay consistent.
            string upd = "UPDATE StandardBuchungen Set StdName = @stdname WHERE parentID = " + parent_id;
            db.cmd = new OleDbCommand(upd, db.conn);
            db.cmd.Parameters.Add(new OleDbParameter("@stdname", booking_name));
            db.ExecQ();
        }
        public void UpdateInventory()
        { //update inventory
            // Moves the whole group to the inventory account now held in account1.
            string upd = "UPDATE StandardBuchungen Set Konto1 = @kon1 WHERE parentID = " + parent_id;
            db.cmd = new OleDbCommand(upd, db.conn);
            db.cmd.Parameters.Add(new OleDbParameter("@kon1", account1));
            db.ExecQ();
        }
        public void UpdateBookingNumber2()
        { //update booking number 2
            // Sets Belegnummer2 on every row of the group to the value in booking_number2.
            string upd = "UPDATE StandardBuchungen Set Belegnummer2 = @beleg2 WHERE parentID = " + parent_id;
            db.cmd = new OleDbCommand(upd, db.conn);
            db.cmd.Parameters.Add(new OleDbParameter("@beleg2", booking_number2));
            db.ExecQ();
        }
    }
}
