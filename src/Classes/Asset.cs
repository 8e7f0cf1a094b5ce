/*
 * Models one fixed asset of the client in `client`, reading and writing its row in the Anlagen
 * table and its depreciation and sale postings in Buchungen through OleDb queries on the shared
 * `db` object. The property setters check their input and, on bad input, set `error` and add a
 * German message to `error_msg`, so a caller can set every field and check `error` once at the
 * end. The asset's ledger account is the four-character `asset_number` followed by the numeric
 * suffix `asset_nr`; GetAsset splits the stored Kontonummer the same way, and most queries match
 * on that joined string. SetAsset inserts a row and then reads its new AnID back; the update,
 * delete and write-off methods need `asset_id` to be set first. BookingAmortisation posts
 * straight-line depreciation at year end, and calculateSale works out the depreciation built up
 * before a sale.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data;
using System.Data.OleDb;

namespace Classes
{
    public class Asset
    {
        /// <summary>
        /// Supplies Client_number, used as the MaID filter in nearly every query, and Booking_year,
        /// used for year filters and booking dates.
        /// </summary>
        public Client client = new Client();

        /// <summary>
        /// Each query method replaces db.da or db.cmd before using it, so these members only hold
        /// the most recent command; read a result before calling another query method.
        /// </summary>
        private DBConnect db = new DBConnect();
        /// <summary>
        /// GetAsset, getCurrentSaleBooking and getCurrentAmortisationBooking fill this instance,
        /// and SetAsset stores its Booking_id in the BID column, or DBNull when it is null.
        /// </summary>
        public Booking booking = new Booking();

        private long? asset_id = null;
        private string asset_name = "";
        private DateTime? purchase_date = null;
        private long? amotisation_years = null;
        private bool written_off;
        private string asset_number = "";
        /// <summary>
        /// Numeric suffix of the account after the first four characters, e.g. Kontonummer "080012"
        /// gives asset_number "0800" and asset_nr 12.
        /// </summary>
        private long? asset_nr = null;
        private double? purchase_figure = null;
        private long asset_year;
        private string account_number = "";
        /// <summary>
        /// The setters only ever set this to true and only ever append to error_msg; nothing in
        /// this class clears either, so messages build up over the object's lifetime.
        /// </summary>
        public bool error;
        public List<string> error_msg = new List<string>();

        public string Account_number
        {
            get { return account_number; }
            set { account_number = value; }
        }
        private double current_amortisation;

        public double Current_amortisation
        {
            get { return current_amortisation; }
            set { current_amortisation = value; }
        }
        public long? Asset_id
        {
            get { return asset_id; }
            set { asset_id = value; }
        }
        public string Asset_name
        {
            get { return asset_name; }
            set
            {
                // The value is stored even when it is rejected, so the field always holds the last
                // value given.
                if (value == null || value == "")
                {
                    error = true;
                    error_msg.Add("Es wurde keine Bezeichnung angegeben.");
                }
                asset_name = value;
            }
        }
        public DateTime? Purchase_date
        {
            get { return purchase_date; }
            set
            {
                if (value == null || value.HasValue == false)
                {
                    error = true;
                    error_msg.Add("Es wurde kein korrektes Anschaffungsdatum angegeben.");
                }
                purchase_date = value;
            }
        }
        public long? Amotisation_years
        {
            get { return amotisation_years; }
            set
            {
                if (value == null || value.HasValue == false)
                {
                    error = true;
                    error_msg.Add("Es wurden keine korrekten Abschreibungsjahre angegeben.");
                }
                amotisation_years = value;
            }
        }
        public bool Written_off
        {
            get { return written_off; }
            set { written_off = value; }
        }
        public string Asset_number
        {
            get { return asset_number; }
            set
            {
                // Only the empty string is reported; null is stored without a message.
                if (value == "")
                {
                    error = true;
                    error_msg.Add("Es wurde kein Hauptkonto ausgewählt.");
                }
                asset_number = value;
            }
        }
        public long? Asset_nr
        {
            get { return asset_nr; }
            set
            {
                // Stored before the checks so that CheckAssetNr, which reads the fields, tests the
                // new suffix; set Asset_number first so the duplicate check uses the right main
                // account.
                asset_nr = value;
                if (value == null || value.HasValue == false)
                {
                    error = true;
                    error_msg.Add("Es wurde keine Zusatzziffer angegeben.");
                    return;
                }
                else
                {
                    // True means another asset of the same client already uses the account
                    // asset_number + asset_nr.
                    if (CheckAssetNr())
                    {
                        error = true;
                        error_msg.Add("ACHTUNG die ausgewählte Ziffer existiert bereits.\r\n");
                        return;
                    }
                    return;
                }

            }
        }
        public double? Purchase_figure
        {
            get { return purchase_figure; }
            set
            {
                if (value == null || value.HasValue == false)
                {
                    error = true;
                    error_msg.Add("Es wurde kein korrekter Anschaffungswert angegeben.");
                }
                purchase_figure = value;
            }
        }

        public long Asset_year
        {
            get { return asset_year; }
            set { asset_year = value; }
        }

        public DataSet GetAssets()
        {
            // Lists all of the client's assets, newest purchase first, in a table named "Anlagen".
            string query1 = "SELECT  AnID, Anlage, Anschaffungsdatum, Anschaffungswert, Abschreibungsjahre, abgeschrieben " +
                "FROM Anlagen " +
                " WHERE MaID = " + client.Client_number + " ORDER BY Anschaffungsdatum DESC";
            db.da = new OleDbDataAdapter(query1, db.conn);
            DataSet dataSet = new DataSet();
            db.da.Fill(dataSet, "Anlagen");
            return dataSet;
        }
        public void GetAsset()
        {
            // The LEFT JOIN keeps assets that have no linked booking; then Konto1 comes back as
            // DBNull.
            string query1 = "SELECT Anlage, Anschaffungsdatum, Abschreibungsjahre, Kontonummer, Anschaffungswert, Konto1, Anlagen.BID, BJahr, abgeschrieben "
                + "FROM Anlagen "
                + "LEFT JOIN Buchungen ON Anlagen.BID = Buchungen.BID "
                + " WHERE AnID = " + asset_id;
            db.da = new OleDbDataAdapter(query1, db.conn);
            DataSet dataSet = new DataSet();
            db.da.Fill(dataSet, "Anlagen");
            DataTable dataTable = dataSet.Tables["Anlagen"];
            // Rows[0] throws IndexOutOfRangeException when no asset has this AnID, so asset_id
            // must name an existing row.
            DataRow dataRow = dataTable.Rows[0];

            asset_name = Convert.ToString(dataRow["Anlage"]);
            purchase_date = Convert.ToDateTime(dataRow["Anschaffungsdatum"]);
            amotisation_years = Convert.ToInt64(dataRow["Abschreibungsjahre"]);
            // Splits the stored account: the first four characters become asset_number, the rest
            // is parsed as the numeric asset_nr.
            asset_number = Convert.ToString(dataRow["Kontonummer"]).Substring(0, 4);
            account_number = Convert.ToString(dataRow["Kontonummer"]);
            asset_nr = Convert.ToInt64(Convert.ToString(dataRow["Kontonummer"]).Substring(4));
            purchase_figure = Convert.ToDouble(dataRow["Anschaffungswert"]);
            asset_year = Convert.ToInt64(dataRow["BJahr"]);
            written_off = Convert.ToBoolean(dataRow["abgeschrieben"]);
            // Convert.ToString turns a DBNull Konto1 from an unmatched join into an empty string.
            booking.Account1 = Convert.ToString(dataRow["Konto1"]);
            // BID is null when the asset has no linked booking, so Booking_id becomes null rather
            // than throwing.
            booking.Booking_id = dataRow["BID"] == System.DBNull.Value ? (long?)null : Convert.ToInt64(dataRow["BID"]);
            // Clears any error flag the booking's setters may have raised while being filled
            // above.
            booking.error = false;
        }
        public void getCurrentSaleBooking()
        {
            // Finds the current booking year's sale posting by account and the exact text "Verkauf
            // " + asset name; only the first match is used, and if none is found `booking` is left
            // unchanged.
            string query1 = "SELECT *  FROM Buchungen  WHERE Buchungen.Konto1 = @kt" +
                            " AND Buchungen.BText = @text AND Buchungen.Jahr = " + client.Booking_year;

            db.da = new OleDbDataAdapter(query1, db.conn);
            db.da.SelectCommand.Parameters.AddWithValue("@kt", asset_number + asset_nr);
            db.da.SelectCommand.Parameters.AddWithValue("@text", "Verkauf " + asset_name);
            DataSet dataSet = new DataSet();
            db.da.Fill(dataSet, "Buchungen");
            DataTable dataTable = dataSet.Tables["Buchungen"];
            if (dataTable.Rows.Count > 0)
            {
                DataRow dataRow = dataTable.Rows[0];
                booking.Booking_id = Convert.ToInt64(dataRow["BID"]);
                booking.Booking_date = Convert.ToDateTime(dataRow["Datum"]);

            }
        }
        public void getCurrentAmortisationBooking()
        {
            // Same lookup as getCurrentSaleBooking but for the text "Abschreibung " + name; on a
            // match it also links the booking to `client` and sets its Account1.
            string query1 = "SELECT *  FROM Buchungen  WHERE Buchungen.Konto1 = @kt" +
                            " AND Buchungen.BText = @text AND Buchungen.Jahr = " + client.Booking_year;

            db.da = new OleDbDataAdapter(query1, db.conn);
            db.da.SelectCommand.Parameters.AddWithValue("@kt", asset_number + asset_nr);
            db.da.SelectCommand.Parameters.AddWithValue("@text", "Abschreibung " + asset_name);
            DataSet dataSet = new DataSet();
            db.da.Fill(dataSet, "Buchungen");
            DataTable dataTable = dataSet.Tables["Buchungen"];
            if (dataTable.Rows.Count > 0)
            {
                DataRow dataRow = dataTable.Rows[0];
                booking.client = client;
                booking.Booking_id = Convert.ToInt64(dataRow["BID"]);
                booking.Booking_date = Convert.ToDateTime(dataRow["Datum"]);
                booking.Account1 = asset_number + asset_nr;
            }
        }
        public Booking getCurrentAmortBooking()
        {
            // Unlike getCurrentAmortisationBooking, this leaves `booking` alone and returns a new
            // Booking, which also carries the amount from Betrag; when no posting matches, the
            // Booking comes back as freshly constructed.
            string query1 = "SELECT *  FROM Buchungen  WHERE Buchungen.Konto1 = @kt" +
                            " AND Buchungen.BText = @text AND Buchungen.Jahr = " + client.Booking_year;

            db.da = new OleDbDataAdapter(query1, db.conn);
            db.da.SelectCommand.Parameters.AddWithValue("@kt", asset_number + asset_nr);
            db.da.SelectCommand.Parameters.AddWithValue("@text", "Abschreibung " + asset_name);
            DataSet dataSet = new DataSet();
            db.da.Fill(dataSet, "Buchungen");
            DataTable dataTable = dataSet.Tables["Buchungen"];


            Booking b = new Booking();
            if (dataTable.Rows.Count > 0)
            {
                DataRow dataRow = dataTable.Rows[0];
                b.client = client;
                b.Booking_id = Convert.ToInt64(dataRow["BID"]);
                b.Booking_date = Convert.ToDateTime(dataRow["Datum"]);
                b.Account1 = asset_number + asset_nr;
                b.Figure = Convert.ToDouble(dataRow["Betrag"]);
            }
            return b;
        }

        public void correctAmortisation()
        {
            // Groups this account's depreciation postings (text containing "Abschreibung " + name,
            // any year) by date, keeping the count and the lowest BID of each group.
            string query1 = "SELECT min(bid) as id, count(*) as c, Datum  FROM Buchungen  WHERE Buchungen.Konto1 = @kt" 
                + " AND Buchungen.BText like @text" 
                + " GROUP BY Datum";

            db.da = new OleDbDataAdapter(query1, db.conn);
            db.da.SelectCommand.Parameters.AddWithValue("@kt", asset_number + asset_nr);
            db.da.SelectCommand.Parameters.AddWithValue("@text", "%Abschreibung " + asset_name + "%");
            DataSet dataSet = new DataSet();
            db.da.Fill(dataSet, "Buchungen");
            DataTable dataTable = dataSet.Tables["Buchungen"];
            if (dataTable.Rows.Count > 0)
            {
                // Only the first group the database returns is examined.
                DataRow dataRow = dataTable.Rows[0];
                // While that group holds more than one posting, its lowest BID is deleted and the
                // method calls itself again. E.g. postings 10, 11 and 12 on one date: 10 is
                // deleted, then 11, leaving 12.
                if (Convert.ToInt16(dataRow["c"]) > 1)
                {
                    string query = "DELETE FROM Buchungen WHERE BID = " + dataRow["id"];
                    db.ExecQ(query);
                    correctAmortisation();
                }
            }
        }

        public DataSet Filter(string select)
        {
            string query1 = "SELECT  AnID, Anlage, Anschaffungsdatum, Anschaffungswert, Abschreibungsjahre, abgeschrieben " +
                "FROM Anlagen " +
                " WHERE MaID = " + client.Client_number + select + " ORDER BY AnID";
            db.da = new OleDbDataAdapter(query1, db.conn);
            DataSet dataSet = new DataSet();
            db.da.Fill(dataSet, "Anlagen");
            return dataSet;
        }
        public void SetAsset()
        {
            // OleDb binds parameters by position, not by name, so the order of the Add calls below
            // must match the order of the placeholders in VALUES.
            string query1 = "INSERT INTO Anlagen (Anlage, Anschaffungsdatum, Abschreibungsjahre, Kontonummer, Anschaffungswert, MaID, BID, BJahr, abgeschrieben) " +
                "VALUES (@name, @datum, @jahre, @kt, @wert, @maid, @bid, @bjahr, @abgsch);";

            db.cmd = new OleDbCommand(query1, db.conn);
            db.cmd.Parameters.Add(new OleDbParameter("@name", asset_name));
            db.cmd.Parameters.Add(new OleDbParameter("@datum", purchase_date));
            db.cmd.Parameters.Add(new OleDbParameter("@jahre", amotisation_years));
            db.cmd.Parameters.Add(new OleDbParameter("@kt", asset_number + asset_nr));
            db.cmd.Parameters.Add(new OleDbParameter("@wert", purchase_figure));
            db.cmd.Parameters.Add(new OleDbParameter("@maid", client.Client_number));
            db.cmd.Parameters.Add(new OleDbParameter("@bid", booking.Booking_id ?? Convert.DBNull));
            db.cmd.Parameters.Add(new OleDbParameter("@bjahr", client.Booking_year));
            db.cmd.Parameters.Add(new OleDbParameter("@abgsch", written_off));
            // The parameterless ExecQ is called after db.cmd has been prepared above.
            db.ExecQ();
            // The new AnID is looked up by account and client, which relies on the account being
            // unique per client, the rule the Asset_nr setter checks.
            GetAssetID();
        }
        private void GetAssetID()
        {
            string query1 = "SELECT AnID FROM Anlagen WHERE Kontonummer = @kt AND MaID = " + client.Client_number;

            db.da = new OleDbDataAdapter(query1, db.conn);
            db.da.SelectCommand.Parameters.AddWithValue("@kt", asset_number + asset_nr);
            DataSet dataSet = new DataSet();
            db.da.Fill(dataSet, "Anlagen");
            DataTable dataTable = dataSet.Tables["Anlagen"];
            // Takes the first matching row and throws if none is found.
            DataRow dataRow = dataTable.Rows[0];

            asset_id = Convert.ToInt64(dataRow["AnID"]);
        }
        public void UpdateAsset()
        {
            // written_off is written into the text via bool.ToString ("True"/"False"), and
            // asset_id is concatenated into the WHERE clause, so it must be set before calling.
            string query1 =
                " UPDATE Anlagen SET " +
            "  Anlage = @name, " +
            "  Anschaffungsdatum = @datum, " +
            "  Abschreibungsjahre = @jahre, " +
            "  Kontonummer = @kt, " +
            "  Anschaffungswert = @wert, " +
            "    abgeschrieben = " + written_off.ToString() +
                " WHERE AnID = " + asset_id;


            db.cmd = new OleDbCommand(query1, db.conn);
            // These five parameters are added in the same order as their placeholders, because
            // OleDb binds by position.
            db.cmd.Parameters.Add(new OleDbParameter("@name", asset_name));
            db.cmd.Parameters.Add(new OleDbParameter("@datum", purchase_date));
            db.cmd.Parameters.Add(new OleDbParameter("@jahre", amotisation_years));
            db.cmd.Parameters.Add(new OleDbParameter("@kt", asset_number + asset_nr));
            db.cmd.Parameters.Add(new OleDbParameter("@wert", purchase_figure));
            db.ExecQ();
        }
        public void deleteAsset()
        {
            // Deletes the asset row first, then every booking of the client that uses the asset
            // account on either side.
            string query = "DELETE FROM Anlagen WHERE AnID = " + asset_id;
            db.ExecQ(query);
            query = "DELETE FROM Buchungen "
                + " WHERE (Konto1 = @kt1 OR Konto2 = @kt2) AND MaID = " + client.Client_number;
            db.cmd = new OleDbCommand(query, db.conn);
            // The same value is added twice because each placeholder needs its own positional
            // parameter.
            db.cmd.Parameters.Add(new OleDbParameter("@kt1", asset_number + asset_nr));
            db.cmd.Parameters.Add(new OleDbParameter("@kt2", asset_number + asset_nr));
            db.ExecQ();
        }
        public void writeOffAsset()
        {
            // Saves only the abgeschrieben flag from written_off; all other fields stay as they
            // are in the database.
            string query1 =
                " UPDATE Anlagen SET " +
            "    abgeschrieben = " + written_off.ToString() +
                " WHERE AnID = " + asset_id;
            db.ExecQ(query1);
        }
        private bool CheckAssetNr()
        {
            string query1;
            // A new asset (no asset_id) matches any row with this account; a saved asset leaves
            // out its own row so that re-saving it does not count as a duplicate.
            if (asset_id == null)
                query1 = "SELECT * FROM Anlagen WHERE Kontonummer = @kt AND MaID = " + client.Client_number + " AND NOT AnID is null";
            else
                query1 = "SELECT * FROM Anlagen WHERE Kontonummer = @kt AND MaID = " + client.Client_number + " AND NOT AnID = " + asset_id;

            db.da = new OleDbDataAdapter(query1, db.conn);
            db.da.SelectCommand.Parameters.AddWithValue("@kt", asset_number + asset_nr);
            DataSet dataSet = new DataSet();
            db.da.Fill(dataSet, "Anlagen");
            DataTable dataTable = dataSet.Tables["Anlagen"];
            if (dataTable.Rows.Count > 0)
            {
                return true;
            }
            return false;
        }
        public long GetAssetNr()
        {
            long next = 0;
            // Finds the highest Kontonummer among the client's assets under the same
            // four-character main account, so the next free suffix can be proposed.
            string query1 = "SELECT max(Kontonummer) as maxanl "
                + " FROM Anlagen "
                + " WHERE MaID = " + client.Client_number + " AND LEFT(Kontonummer, 4) = @nr";

            db.da = new OleDbDataAdapter(query1, db.conn);
            // A null asset_number is sent as an empty string.
            db.da.SelectCommand.Parameters.AddWithValue("@nr", asset_number ?? "");
            DataSet dataSet = new DataSet();
            db.da.Fill(dataSet, "Anlagen");
            DataTable dataTable = dataSet.Tables["Anlagen"];
            DataRow dataRow = dataTable.Rows[0];
            string contents = dataRow["maxanl"].ToString();
            // No matching asset gives an empty maximum, and numbering starts at 1.
            if (contents == "")
            {
                next = 1;
            }
            else
            {
                // Otherwise the suffix after the first four characters is incremented, e.g.
                // maximum "080012" gives 13.
                string next_asset = dataRow["maxanl"].ToString().Substring(4);
                next = Convert.ToInt64(next_asset);
                next++;
            }
            return next;
        }

        public DataSet getAssetTotals(string konto)
        {
            // Uses its own DBConnect, not the shared `db`, and opens and closes its connection
            // here.
            DBConnect db = new DBConnect();
            DataSet dataSet = new DataSet();

            // The account is embedded as a quoted literal, with each single quote doubled; null
            // becomes an empty string.
            string sqlCommand = "SELECT * FROM vAnlagen WHERE Kaufkonto = '" + (konto ?? "").Replace("'", "''") + "'";

            using (db.conn)
            {
                ElveNiaDB torneria = new ElveNiaDB();
                OleDbCommand cmd = new OleDbCommand(sqlCommand, db.conn);
                db.conn.Open();

                // The SQL text has no placeholders, so these two values can only fill parameters
                // that vAnlagen itself declares; they are supplied by position, client number
                // first, then booking year.
                cmd.Parameters.AddWithValue("parMaID", client.Client_number);
                cmd.Parameters.AddWithValue("parJahr", client.Booking_year);

                OleDbDataReader rdr = cmd.ExecuteReader();
                dataSet = torneria.convertDataReaderToDataSet(rdr);
                // Renamed so that callers can read the first table as "Anlagen".
                dataSet.Tables[0].TableName = "Anlagen";
                rdr.Close();
            }
            db.conn.Close();
            return dataSet;
        }

        public bool isWrittenOf(string konto)
        {
            // Adds up the amounts of every posting of the client on the asset account, across all
            // years.
            string query1 = "SELECT Sum(Betrag) as su"
                + " from Buchungen "
                + " WHERE MaID = " + client.Client_number
                + " AND Konto1 = @kt";

            db.da = new OleDbDataAdapter(query1, db.conn);
            db.da.SelectCommand.Parameters.AddWithValue("@kt", asset_number + asset_nr);
            DataSet dataSet = new DataSet();
            db.da.Fill(dataSet, "Anlagen");
            DataTable dataTable = dataSet.Tables["Anlagen"];

            bool written_of = false;
            if (dataTable.Rows.Count > 0)
            {
                DataRow dataRow = dataTable.Rows[0];
                // With no postings the sum is DBNull and the result stays false.
                if (dataRow["su"] != System.DBNull.Value)
                {
                    double sum = Convert.ToDouble(dataRow["su"]);
                    // purchase_figure must be set here, since casting a null nullable throws.
                    double rest = (double)purchase_figure - sum;
                    // Rounding to cents absorbs tiny remainders: purchase 1000 and sum 999.996
                    // give 0.004, which rounds to 0.00 and counts as written off.
                    rest = Convert.ToDouble(Math.Round(rest, 2, MidpointRounding.AwayFromZero));
                    if (rest <= 0)
                    {
                        written_of = true;
                    }
                    else
                    {
                        written_of = false;
                    }
                }
            }
            return written_of;
        }

        public void setWrittenOf(string id)
        {
            // Sets the flag for the row given by `id`, independent of this instance's asset_id.
            string query1 =
                " UPDATE Anlagen SET " +
            "    abgeschrieben = true" +
                " WHERE AnID = @id";

            db.cmd = new OleDbCommand(query1, db.conn);
            db.cmd.Parameters.Add(new OleDbParameter("@id", id));
            db.ExecQ();
        }

        public DataSet GetNoneWrittenOffAssets()
        {
            // Returns the client's assets whose abgeschrieben flag is false; BookingAmortisation
            // works through this list.
            string query1 =
                " SELECT " +
                "   AnID, " +
                "   Anlage, " +
                "   Anschaffungsdatum, " +
                "   Abschreibungsjahre, " +
                "   Kontonummer, " +
                "   BJahr, " +
                "   Anschaffungswert " +
                " FROM Anlagen " +
                " WHERE Anlagen.MaID = " + client.Client_number +
                "  AND abgeschrieben = false";

            db.da = new OleDbDataAdapter(query1, db.conn);
            DataSet dataSet = new DataSet();
            db.da.Fill(dataSet, "Anlagen");
            return dataSet;
        }

        public bool AmortisationBooked(string konto)
        {
            // True if the account has any posting of any text in the client's current booking
            // year.
            string query1 = "SELECT * FROM Buchungen "
                + " WHERE Konto1 = @konto"
                + " AND Jahr = " + client.Booking_year
                + " AND MaID = " + client.Client_number;

            db.da = new OleDbDataAdapter(query1, db.conn);
            db.da.SelectCommand.Parameters.AddWithValue("@konto", konto ?? "");
            DataSet dataSet = new DataSet();

            db.da.Fill(dataSet, "Buchungen");
            DataTable dataTable = dataSet.Tables["Buchungen"];

            if (dataTable.Rows.Count > 0)
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Runs only when Year is later than the current booking year, and posts depreciation for
        /// the year Year - 1 dated 31 December of the booking year.
        /// </summary>
        public void BookingAmortisation(int Year)
        {
            if (Year > client.Booking_year)
            {
                DataSet dataSet = GetNoneWrittenOffAssets();
                DataTable dataTable = dataSet.Tables[0];
                for (int i = 0; i < dataTable.Rows.Count; i++)
                {
                    DataRow dataRow = dataTable.Rows[i];
                    string AnlID = dataRow["AnID"].ToString();
                    string Name = dataRow["Anlage"].ToString();
                    int Jahre = Convert.ToInt16(dataRow["Abschreibungsjahre"]);
                    string Konto = dataRow["Kontonummer"].ToString();
                    double Wert = Convert.ToDouble(dataRow["Anschaffungswert"]);
                    DateTime Datum = Convert.ToDateTime(dataRow["Anschaffungsdatum"]);
                    short Jahr = Convert.ToInt16(dataRow["BJahr"]);

                    bool written_off = false;

                    // Skips assets whose BJahr is later than the current booking year.
                    if (Jahr <= client.Booking_year)
                    {
                        string konto2 = "";
                        // An account that already has a posting this year gets no further
                        // depreciation, so running the pass twice does not post twice.
                        if (!AmortisationBooked(Konto))
                        {
                            // Straight-line monthly rate. E.g. value 1200 over 3 years bought in
                            // March 2020: 33.33 a month; 2020 gets 10 months (333.33), 2021 and
                            // 2022 get 12 months (400), and 2023 gets the remaining 2 months and
                            // is marked as the last year.
                            double monat = Wert / Jahre / 12;
                            int anz_monat = 0;
                            double wert = 0;

                            if (Year - 1 == Datum.Year)
                            {
                                anz_monat = 12 - Datum.Month + 1;
                            }
                            if (Year - 1 < Datum.Year + Jahre && Year - 1 > Datum.Year)
                            {
                                anz_monat = 12;
                            }
                            if (Year - 1 == Datum.Year + Jahre)
                            {
                                // In the year purchase year + Jahre, only the months before the
                                // purchase month remain, which completes exactly Jahre × 12
                                // months.
                                anz_monat = Datum.Month - 1;
                                written_off = true;
                            }

                            // The contra account depends on the client's tier: 4110 for the two
                            // listed tiers, 4100 for all others.
                            if (client.Client_tier == "LV/Bezirk" || client.Client_tier == "UB/KV")
                            {
                                konto2 = "4110";
                            }
                            else
                            {
                                konto2 = "4100";
                            }

                            wert = Math.Round(monat * anz_monat, 2, MidpointRounding.AwayFromZero);
                            // In the last year the amount is set to purchase amount minus
                            // depreciation already booked, taken from vAnlagen, so rounding
                            // leftovers are cleared: 1200 - 1133.33 gives 66.67. If the view
                            // returns several rows, the values of the last row are used.
                            if (written_off)
                            {
                                DataSet ds = getAssetTotals(Konto);
                                double kaufbetrag = 0;
                                double amort = 0;
                                foreach (DataRow row in ds.Tables["Anlagen"].Rows)
                                {
                                    kaufbetrag = Convert.ToDouble(row["Kaufbetrag"]);
                                    amort = Convert.ToDouble(row["Abschreibung"]);
                                }
                                double rest = Math.Round(kaufbetrag - amort - wert, 2, MidpointRounding.AwayFromZero);
                                wert += rest;
                            }
                            Booking b = new Booking();
                            b.client = client;
                            b.Booking_text = "Abschreibung " + Name;
                            b.Figure = wert;
                            b.Account1 = Konto;
                            b.Account2 = konto2;
                            b.Booked = true;
                            // The date text is in day.month.year order, so Convert.ToDateTime
                            // depends on the current culture reading it that way.
                            b.Booking_date = Convert.ToDateTime("31.12." + client.Booking_year);
                            b.SetBooking();
                            // If isWrittenOf returns true, the row's AnID is flagged as written
                            // off.
                            if (isWrittenOf(Konto))
                            {
                                setWrittenOf(AnlID);
                            }
                        }
                    }
                }
            }
        }


        public Asset Clone()
        {
            // A shallow copy: client, db, booking and error_msg are shared with the original, so
            // changes through either object affect both.
            return (Asset) this.MemberwiseClone();
        }
        public double getAmortisationSum(string konto)
        {
            // Returns the Abschreibung value of the last row vAnlagen returns for the account, or
            // 0 when there are no rows.
            DataSet ds = getAssetTotals(konto);
            double amortWert = 0;
            foreach (DataRow row in ds.Tables["Anlagen"].Rows)
            {
                amortWert = Convert.ToDouble(row["Abschreibung"]);
            }
            return amortWert;
        }


        public double calculateSale(double buy, int amortisation_years, int amortisation_year, int year_of_buy, int year_of_sale, int month_of_buy, int month_of_sale)
        {
            // Walks each year from purchase to sale and counts the months charged in it; the first
            // branch that matches wins, so the purchase-year cases come before amortisation_year.
            // E.g. buy 1200 over 2 years, bought April 2020, sold June 2021, amortisation_year
            // 2022: 50 a month, 2020 gets 9 months (450), 2021 gets 6 (300), and the result is
            // 750.
            int i_month = 0;
            double sum_amort = 0;
            double rest = 0;
            for (int i = year_of_buy; i <= year_of_sale; i++)
            {
                if (i == year_of_buy && i != year_of_sale)
                {
                    i_month = 12 - month_of_buy + 1;
                }
                else if (i == year_of_buy && i == year_of_sale)
                {
                    i_month = month_of_sale - month_of_buy + 1;
                }
                else if (i != year_of_buy && i != amortisation_year && i != year_of_sale)
                {
                    i_month = 12;
                }
                else if (i != year_of_buy && i != amortisation_year && i == year_of_sale)
                {
                    i_month = month_of_sale;
                }
                else if (i == amortisation_year)
                {
                    // In amortisation_year the months are capped: up to the month before purchase
                    // if the sale is no earlier in the year, otherwise up to the sale month.
                    if (month_of_sale >= month_of_buy)
                    {
                        i_month = month_of_buy - 1;
                    }
                    else
                    {
                        i_month = month_of_sale;
                    }
                }
                // rest is overwritten in each pass, so after the loop it holds only the last
                // year's share, which becomes current_amortisation (300 in the example above).
                rest = buy / 12 / amortisation_years * (double)i_month;
                sum_amort += rest;
            }
            current_amortisation = Math.Round(rest, 2, MidpointRounding.AwayFromZero);
            sum_amort = Math.Round(sum_amort, 2, MidpointRounding.AwayFromZero);
            return sum_amort;
        }
    }
}
