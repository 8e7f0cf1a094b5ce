/*
 * Loads and numbers the donation bookings of one recipient address for one client and booking
 * year, as the data behind donation receipts. Each public Get and Set method picks a variant from
 * Donation_type and a printable flag. Types containing "Mandatsträger" use no amount limit. Other
 * types split bookings into amounts below 5000 (printable) and 5000 or more. The calls depend on
 * each other through receipt_number: SetReceiptNumber fills it, SetBookingPersonPrinted needs it,
 * and the receipt and enclosure queries switch from unnumbered rows to rows carrying that number
 * once it is set.
 */
using System;
using System.Linq;
using System.Data;
using System.Data.OleDb;
using System.Data.Sql;
using System.Data.SqlClient;
using System.Windows.Forms;

namespace Classes
{
    public class BookingPerson
    {

        public BookingPerson()
        {
        }

        /// <summary>
        /// Shared connection wrapper; every query method replaces db.da with a new adapter before
        /// filling, so db.da only reflects the most recent query.
        /// </summary>
        DBConnect db = new DBConnect();

        /// <summary>
        /// Supplies Client_number and Booking_year, which every statement except GetReceiptNumber
        /// splices into its SQL, so both must be set before calling those methods.
        /// </summary>
        public Client client = new Client();

        private Nullable<long> person_id = null;
        public Nullable<long> Person_id
        {
            get
            {
                return this.person_id;
            }
            set
            {
                this.person_id = value;
            }
        }

        /// <summary>
        /// AdrID of the recipient address; the receipt, enclosure and numbering statements filter
        /// on it, so it must be set before calling them.
        /// </summary>
        private Nullable<long> booking_person_id = null;
        public Nullable<long> Booking_person_id
        {
            get
            {
                return booking_person_id;
            }
            set
            {
                booking_person_id = value;
            }
        }

        private bool printed = false;
        public bool Printed
        {
            get
            {
                return printed;
            }
            set
            {
                printed = value;
            }
        }

        private int countReceipt = 0;
        public int CountReceipt
        {
            get { return countReceipt; }
            set { countReceipt = value; }
        }

        private string type = "";
        public string Type
        {
            get
            {
                return type;
            }
            // Normalises free text to one of two fixed labels, e.g. "Kunde natürliche Person"
            // becomes "natürliche Person". Any other text becomes "", which turns the later LIKE
            // '%%' filter into a match on every non-null Adressart. The value must not be null,
            // because Contains is called on it.
            set
            {
                if (value.Contains("natürlich"))
                {
                    type = "natürliche Person";
                }
                else
                {
                    if (value.Contains("juristisch"))
                    {
                        type = "juristische Person";
                    }
                    else
                    {
                        type = "";
                    }
                }
            }
        }

        private string donation_type = "";
        public string Donation_type
        {
            get
            {
                return donation_type;
            }
            // Any text containing "Geldzuwendung" is reduced to exactly that word, because the
            // queries compare Zuwendungsart with "=". Other values are kept as given. Null is
            // rejected by the Contains call.
            set
            {
                if (value.Contains("Geldzuwendung"))
                {
                    donation_type = "Geldzuwendung";
                }
                else
                {
                    donation_type = value;
                }
            }
        }

        /// <summary>
        /// Null means no number has been assigned yet. In that case the receipt and enclosure
        /// queries select rows whose QuittungsNr is null; otherwise they select rows with this
        /// number.
        /// </summary>
        private Nullable<long> receipt_number = null;
        public Nullable<long> Receipt_number
        {
            get
            {
                return receipt_number;
            }
            set
            {
                receipt_number = value;
            }
        }

        private double total = 0;
        public double Total
        {
            get
            {
                return total;
            }
            set
            {
                total = value;
            }
        }

        /// <summary>
        /// When true, SetReceiptNumber and SetBookingPersonPrinted write nothing and leave
        /// receipt_number unchanged, so the reads can still be run without using up a receipt
        /// number.
        /// </summary>
        private bool test = false;
        public bool Test
        {
            get
            {
                return test;
            }
            set
            {
                test = value;
            }
        }

        /// <summary>
        /// Doubles each single quote so the text can sit inside a '...' SQL literal, e.g. O'Brien
        /// becomes O''Brien. Null is returned as null, which string concatenation then inserts as
        /// empty text.
        /// </summary>
        private static string EscapeSql(string value)
        {
            return value == null ? null : value.Replace("'", "''");
        }

        public void GetBookingPerson()
        {
        }

        /// <summary>
        /// Dispatches on the donation type only. Mandatsträger types get one ungrouped amount band;
        /// every other type gets both amount bands in one result, told apart by the druckbar
        /// column.
        /// </summary>
        public DataSet GetBookingPersonsDS()
        {
            if (donation_type.Contains("Mandatsträger"))
            {
                return GetBookingPersonsDSManb();
            }
            return GetBookingPersonsDSNatsJursVerzicht();
        }

        /// <summary>
        /// Lists one row per recipient grouping with the booking sum and count for the client and
        /// year. Only booked, non-cancelled bookings whose type matches count. The 5000 limit is
        /// tested per booking, not on the sum. For example, bookings of 3000 and 6000 for one AdrID
        /// give two rows: Summe 3000 with druckbar 1, and Summe 6000 with druckbar 0. Because
        /// QuittungsNr and gedruckt are in the GROUP BY, one AdrID can also yield several rows if
        /// its address rows differ in those columns.
        /// </summary>
        private DataSet GetBookingPersonsDSNatsJursVerzicht()
        {
            string strSQL = " SELECT   Mitgliedsnummer, Vorname, Nachname, gedruckt, QuittungsNr, Adressart, Strasse, PLZ, Bezirk, Ort, sum(b.Betrag) as Summe,  count(AdrID) as Anzahl, AdrID,  max(a.AID) as AID,  1 as druckbar" +
                " FROM BuchungsAdressen as a, Buchungen as b" +
                " WHERE a.AID = b.AID AND a.MaID = " + client.Client_number + " AND b.MaID = " + client.Client_number +
                " AND b.Jahr = " + client.Booking_year + " AND b.gebucht = true " +
                " AND b.Zuwendungsart = '" + EscapeSql(donation_type) + "' AND a.Adressart like '%" + type + "%' AND (b.storniert is null) "+
                " AND b.Betrag < 5000 "+
                " GROUP BY  Vorname,  Nachname, Strasse, PLZ, Bezirk, Ort, Adressart, Mitgliedsnummer, gedruckt, QuittungsNr, Zuwendungsart, AdrID ";

            // The second branch marks the bookings of 5000 or more with druckbar 0. UNION keeps
            // both bands apart because their druckbar values differ. The trailing ORDER BY sorts
            // the combined result.
            strSQL = strSQL + " UNION SELECT   Mitgliedsnummer, Vorname, Nachname, gedruckt, QuittungsNr, Adressart, Strasse, PLZ, Bezirk, Ort, sum(b.Betrag) as Summe,  count(AdrID) as Anzahl, AdrID,  max(a.AID) as AID,  0 as druckbar" +
                " FROM BuchungsAdressen as a, Buchungen as b" +
                " WHERE a.AID = b.AID AND a.MaID = " + client.Client_number + " AND b.MaID = " + client.Client_number +
                " AND b.Jahr = " + client.Booking_year + " AND b.gebucht = true " +
                " AND b.Zuwendungsart = '" + EscapeSql(donation_type) + "' AND a.Adressart like '%" + type + "%' AND (b.storniert is null) " +
                " AND b.Betrag >= 5000 " +
                " GROUP BY  Vorname,  Nachname, Strasse, PLZ, Bezirk, Ort, Adressart, Mitgliedsnummer, gedruckt, QuittungsNr, Zuwendungsart, AdrID " +
                " ORDER BY Nachname, Vorname, AdrID";

            // The result is filled into a table named BuchungsAdressen, which is the name callers
            // read it from.
            db.da = new OleDbDataAdapter(strSQL, db.conn);
            DataSet dsBookingPersons = new DataSet();
            db.da.Fill(dsBookingPersons, "BuchungsAdressen");
            return dsBookingPersons;
        }

        /// <summary>
        /// Same columns as the split query but with no amount filter, so every row gets druckbar 1
        /// and a recipient gets one row per grouping.
        /// </summary>
        private DataSet GetBookingPersonsDSManb()
        {
            string strSQL = " SELECT   Mitgliedsnummer, Vorname, Nachname, gedruckt, QuittungsNr, Adressart, Strasse, PLZ, Bezirk, Ort, sum(b.Betrag) as Summe,  count(AdrID) as Anzahl, AdrID,  max(a.AID) as AID,  1 as druckbar" +
                " FROM BuchungsAdressen as a, Buchungen as b" +
                " WHERE a.AID = b.AID AND a.MaID = " + client.Client_number + " AND b.MaID = " + client.Client_number +
                " AND b.Jahr = " + client.Booking_year + " AND b.gebucht = true " +
                " AND b.Zuwendungsart = '" + EscapeSql(donation_type) + "' AND a.Adressart like '%" + type + "%' AND (b.storniert is null) " +
                " GROUP BY  Vorname,  Nachname, Strasse, PLZ, Bezirk, Ort, Adressart, Mitgliedsnummer, gedruckt, QuittungsNr, Zuwendungsart, AdrID " +
                " ORDER BY Nachname, Vorname, AdrID";

            db.da = new OleDbDataAdapter(strSQL, db.conn);
            DataSet dsBookingPersons = new DataSet();
            db.da.Fill(dsBookingPersons, "BuchungsAdressen");
            return dsBookingPersons;
        }

        /// <summary>
        /// The printable flag picks the band: true selects bookings below 5000, false selects 5000
        /// or more. Mandatsträger types ignore the flag. Pass the same flag as to SetReceiptNumber,
        /// so that the receipt covers the rows that received the number.
        /// </summary>
        public DataSet GetReceiptDS(bool printable)
        {
            if (donation_type.Contains("Mandatsträger"))
            {
                return GetReceiptDSManb();
            }
            if(printable)
            {
                return GetReceiptDSNatsJursVerzicht();
            }
            return GetReceiptDSNatsJursVerzicht5000();
        }

        /// <summary>
        /// Aggregates the recipient's matching bookings into one row per distinct name, address,
        /// QuittungsNr and gedruckt combination. Each row gives the earliest and latest Datum, the
        /// booking count and the amount sum.
        /// </summary>
        private DataSet GetReceiptDSManb()
        {
            // Without an assigned number, only rows not yet numbered are summed. After
            // SetReceiptNumber, exactly the rows stamped with that number are summed.
            string strW = " AND QuittungsNr is null";
            if (receipt_number != null)
            {
                strW = " AND QuittungsNr = " + receipt_number;
            }
            string strSQL = "SELECT  Vorname, Nachname,  Strasse,  PLZ,  Bezirk,  Ort, Zuwendungsart,  QuittungsNr,  max(Datum) as MaxDatum,  min(Datum) as MinDatum,  count(BuchungsAdressen.AID) as Anzahl,  Sum(Betrag) as SumBetrag, gedruckt" +
            " FROM Buchungen, BuchungsAdressen" +
            " WHERE Buchungen.AID = BuchungsAdressen.AID AND Buchungen.MaID =  " + client.Client_number + " AND Buchungen.Jahr = " + client.Booking_year +
            " AND BuchungsAdressen.AdrID = " + booking_person_id + strW + " AND Buchungen.Zuwendungsart = '" + EscapeSql(donation_type) +
            "' AND BuchungsAdressen.Adressart like '%" + type + "%' AND (Buchungen.storniert is null) " +
            " GROUP BY Vorname, Nachname,  Strasse,  PLZ,  Bezirk,  Ort, Zuwendungsart,  QuittungsNr,  gedruckt";
            db.da = new OleDbDataAdapter(strSQL, db.conn);
            DataSet dsReceipt = new DataSet();
            db.da.Fill(dsReceipt, "BuchungsAdressen");
            return dsReceipt;
        }

        /// <summary>
        /// Same aggregation as the Mandatsträger variant, restricted to bookings of 5000 or more
        /// each.
        /// </summary>
        private DataSet GetReceiptDSNatsJursVerzicht5000()
        {
            string strW = " AND QuittungsNr is null";
            if (receipt_number != null)
            {
                strW = " AND QuittungsNr = " + receipt_number;
            }
            string strSQL = "SELECT  Vorname, Nachname,  Strasse,  PLZ,  Bezirk,  Ort, Zuwendungsart,  QuittungsNr,  max(Datum) as MaxDatum,  min(Datum) as MinDatum,  count(BuchungsAdressen.AID) as Anzahl,  Sum(Betrag) as SumBetrag, gedruckt" +
            " FROM Buchungen, BuchungsAdressen" +
            " WHERE Buchungen.AID = BuchungsAdressen.AID AND Buchungen.MaID =  " + client.Client_number + " AND Buchungen.Jahr = " + client.Booking_year +
            " AND BuchungsAdressen.AdrID = " + booking_person_id + strW + " AND Buchungen.Zuwendungsart = '" + EscapeSql(donation_type) +
            "' AND BuchungsAdressen.Adressart like '%" + type + "%' AND (Buchungen.storniert is null) "+
            " AND Buchungen.Betrag >= 5000 "+
            " GROUP BY Vorname, Nachname,  Strasse,  PLZ,  Bezirk,  Ort, Zuwendungsart,  QuittungsNr,  gedruckt";
            db.da = new OleDbDataAdapter(strSQL, db.conn);
            DataSet dsReceipt = new DataSet();
            db.da.Fill(dsReceipt, "BuchungsAdressen");
            return dsReceipt;
        }

        /// <summary>
        /// Same aggregation, restricted to bookings below 5000 each. For example, bookings of 100
        /// and 250 give SumBetrag 350 and Anzahl 2, with MinDatum and MaxDatum spanning their two
        /// dates.
        /// </summary>
        private DataSet GetReceiptDSNatsJursVerzicht()
        {
            string strW = " AND QuittungsNr is null";
            if (receipt_number != null)
            {
                strW = " AND QuittungsNr = " + receipt_number;
            }
            string strSQL = "SELECT  Vorname, Nachname,  Strasse,  PLZ,  Bezirk,  Ort, Zuwendungsart,  QuittungsNr,  max(Datum) as MaxDatum,  min(Datum) as MinDatum,  count(BuchungsAdressen.AID) as Anzahl,  Sum(Betrag) as SumBetrag, gedruckt" +
            " FROM Buchungen, BuchungsAdressen" +
            " WHERE Buchungen.AID = BuchungsAdressen.AID AND Buchungen.MaID =  " + client.Client_number + " AND Buchungen.Jahr = " + client.Booking_year +
            " AND BuchungsAdressen.AdrID = " + booking_person_id + strW + " AND Buchungen.Zuwendungsart = '" + EscapeSql(donation_type) +
            "' AND BuchungsAdressen.Adressart like '%" + type + "%' AND (Buchungen.storniert is null) "+
            " AND Buchungen.Betrag < 5000 "+
            " GROUP BY Vorname, Nachname,  Strasse,  PLZ,  Bezirk,  Ort, Zuwendungsart,  QuittungsNr,  gedruckt";
            db.da = new OleDbDataAdapter(strSQL, db.conn);
            DataSet dsReceipt = new DataSet();
            db.da.Fill(dsReceipt, "BuchungsAdressen");
            return dsReceipt;
        }

        /// <summary>
        /// Chooses the same variant as GetReceiptDS for the same flag and type, so the itemised
        /// list matches the totals on the receipt.
        /// </summary>
        public DataSet GetEnclosureInformationDS(bool printable)
        {
            if (donation_type.Contains("Mandatsträger"))
            {
                return GetEnclosureInformationDSManb();
            }
            if(printable)
            { 
                return GetEnclosureInformationDSNatsJursVerzicht();
            }
            return GetEnclosureInformationDSNatsJursVerzicht5000();
        }

        /// <summary>
        /// Returns the individual bookings behind a receipt, ungrouped and sorted by ascending
        /// Datum, using the same number and address filters as the receipt query.
        /// </summary>
        private DataSet GetEnclosureInformationDSManb()
        {
            string strW = " AND QuittungsNr is null";
            if (receipt_number != null)
            {
                strW = " AND QuittungsNr = " + receipt_number;
            }
            string strSQL = "SELECT  Vorname, Nachname,  Strasse,  PLZ,  Bezirk,  Ort, Zuwendungsart,  Adressart,  QuittungsNr,  Betrag,  Datum  FROM Buchungen, BuchungsAdressen"+
            " WHERE Buchungen.AID = BuchungsAdressen.AID AND Buchungen.MaID =  " + client.Client_number + " AND Buchungen.Jahr = " + client.Booking_year +
                " AND BuchungsAdressen.AdrID = " + booking_person_id + strW + " AND Buchungen.Zuwendungsart = '" + EscapeSql(donation_type) + 
                "' AND BuchungsAdressen.Adressart like '%" + type + "%' AND (Buchungen.storniert is null) ORDER BY Datum "; 
            db.da = new OleDbDataAdapter(strSQL, db.conn);
            DataSet dsEnclosureInformation = new DataSet();
            db.da.Fill(dsEnclosureInformation, "BuchungsAdressen");
            return dsEnclosureInformation;
        }



        /// <summary>
        /// Itemised bookings below 5000, matching GetReceiptDSNatsJursVerzicht.
        /// </summary>
        private DataSet GetEnclosureInformationDSNatsJursVerzicht()
        {
            string strW = " AND QuittungsNr is null";
            if (receipt_number != null)
            {
                strW = " AND QuittungsNr = " + receipt_number;
            }
            string strSQL = "SELECT  Vorname, Nachname,  Strasse,  PLZ,  Bezirk,  Ort, Zuwendungsart,  Adressart,  QuittungsNr,  Betrag,  Datum  FROM Buchungen, BuchungsAdressen" +
            " WHERE Buchungen.AID = BuchungsAdressen.AID AND Buchungen.MaID =  " + client.Client_number + " AND Buchungen.Jahr = " + client.Booking_year +
                " AND BuchungsAdressen.AdrID = " + booking_person_id + strW + " AND Buchungen.Zuwendungsart = '" + EscapeSql(donation_type) +
                "' AND BuchungsAdressen.Adressart like '%" + type + "%' AND (Buchungen.storniert is null) AND Buchungen.Betrag < 5000 ORDER BY Datum ";
            db.da = new OleDbDataAdapter(strSQL, db.conn);
            DataSet dsEnclosureInformation = new DataSet();
            db.da.Fill(dsEnclosureInformation, "BuchungsAdressen");
            return dsEnclosureInformation;
        }

        /// <summary>
        /// Itemised bookings of 5000 or more, matching GetReceiptDSNatsJursVerzicht5000.
        /// </summary>
        private DataSet GetEnclosureInformationDSNatsJursVerzicht5000()
        {
            string strW = " AND QuittungsNr is null";
            if (receipt_number != null)
            {
                strW = " AND QuittungsNr = " + receipt_number;
            }
            string strSQL = "SELECT  Vorname, Nachname,  Strasse,  PLZ,  Bezirk,  Ort, Zuwendungsart,  Adressart,  QuittungsNr,  Betrag,  Datum  FROM Buchungen, BuchungsAdressen" +
            " WHERE Buchungen.AID = BuchungsAdressen.AID AND Buchungen.MaID =  " + client.Client_number + " AND Buchungen.Jahr = " + client.Booking_year +
                " AND BuchungsAdressen.AdrID = " + booking_person_id + strW + " AND Buchungen.Zuwendungsart = '" + EscapeSql(donation_type) +
                "' AND BuchungsAdressen.Adressart like '%" + type + "%' AND (Buchungen.storniert is null) AND Buchungen.Betrag >= 5000 ORDER BY Datum ";
            db.da = new OleDbDataAdapter(strSQL, db.conn);
            DataSet dsEnclosureInformation = new DataSet();
            db.da.Fill(dsEnclosureInformation, "BuchungsAdressen");
            return dsEnclosureInformation;
        }

        /// <summary>
        /// Marks every booked, unprinted address row carrying receipt_number as printed, for this
        /// client and year. It does nothing in test mode or before a number is assigned. It filters
        /// only on the number, not on AdrID or donation type.
        /// </summary>
        public void SetBookingPersonPrinted()
        {
            if (test == false && receipt_number != null)
            {
                string strU = "UPDATE BuchungsAdressen as a, Buchungen as b SET " +
                    " gedruckt = true " +
                    " WHERE a.MaID = " + this.client.Client_number + " AND b.MaID = " + this.client.Client_number + " AND b.Jahr = " + this.client.Booking_year + " AND b.AID = a.AID " +
                    " AND a.QuittungsNr = " + receipt_number + " AND b.gebucht = true AND a.gedruckt = false";
                db.ExecQ(strU);
            }
        }

        /// <summary>
        /// Assigns a receipt number to the recipient's unnumbered rows in the band chosen like
        /// GetReceiptDS. Each variant acts only once per instance, because it requires
        /// receipt_number to be null.
        /// </summary>
        public void SetReceiptNumber(bool printable)
        {
            if (donation_type.Contains("Mandatsträger"))
            {
                SetReceiptNumberManb();
                return;
            }
            if(printable)
            {
                SetReceiptNumberNatsJursVerzicht();
                return;
            }
            SetReceiptNumberNatsJursVerzicht5000();
        }

        /// <summary>
        /// Fetches the next number and stamps it on every booked, not yet printed address row of
        /// this recipient, type and client year, with no amount limit.
        /// </summary>
        private void SetReceiptNumberManb()
        {
            if (test == false && receipt_number == null)
            {
                // The field is set before the update runs and keeps the number whatever the update
                // matches, so the later reads and SetBookingPersonPrinted use this value.
                receipt_number = GetReceiptNumber();
                // The a.gedruckt = false condition leaves already printed rows with their previous
                // number.
                string strU = "UPDATE BuchungsAdressen as a, Buchungen as b SET " +
                    " a.QuittungsNr = " + receipt_number +
                    " WHERE a.MaID = " + this.client.Client_number + " AND b.MaID = " + this.client.Client_number + " AND b.Jahr = " + this.client.Booking_year + " AND b.AID = a.AID " +
                    " AND a.AdrID = " + booking_person_id + " AND b.Zuwendungsart = '" + EscapeSql(donation_type) + "' AND a.Adressart like '%" + type + "%'" +
                    " AND b.gebucht = true AND a.gedruckt = false";
                db.ExecQ(strU);
            }
        }

        /// <summary>
        /// Like the Mandatsträger numbering, but only rows joined to bookings below 5000 get the
        /// number.
        /// </summary>
        private void SetReceiptNumberNatsJursVerzicht()
        {
            if (test == false && receipt_number == null)
            {
                receipt_number = GetReceiptNumber();
                string strU = "UPDATE BuchungsAdressen as a, Buchungen as b SET " +
                    " a.QuittungsNr = " + receipt_number +
                    " WHERE a.MaID = " + this.client.Client_number + " AND b.MaID = " + this.client.Client_number + " AND b.Jahr = " + this.client.Booking_year + " AND b.AID = a.AID " +
                    " AND a.AdrID = " + booking_person_id + " AND b.Zuwendungsart = '" + EscapeSql(donation_type) + "' AND a.Adressart like '%" + type + "%'" +
                    " AND b.gebucht = true AND a.gedruckt = false AND b.Betrag < 5000 ";
                db.ExecQ(strU);
            }
        }

        /// <summary>
        /// Like the Mandatsträger numbering, but only rows joined to bookings of 5000 or more get
        /// the number.
        /// </summary>
        private void SetReceiptNumberNatsJursVerzicht5000()
        {
            if (test == false && receipt_number == null)
            {
                receipt_number = GetReceiptNumber();
                string strU = "UPDATE BuchungsAdressen as a, Buchungen as b SET " +
                    " a.QuittungsNr = " + receipt_number +
                    " WHERE a.MaID = " + this.client.Client_number + " AND b.MaID = " + this.client.Client_number + " AND b.Jahr = " + this.client.Booking_year + " AND b.AID = a.AID " +
                    " AND a.AdrID = " + booking_person_id + " AND b.Zuwendungsart = '" + EscapeSql(donation_type) + "' AND a.Adressart like '%" + type + "%'" +
                    " AND b.gebucht = true AND a.gedruckt = false AND b.Betrag >= 5000 ";
                db.ExecQ(strU);
            }
        }

        /// <summary>
        /// Returns one more than the highest QuittungsNr in the whole BuchungsAdressen table,
        /// across all clients. For example, a maximum of 41 yields 42. It reads the table only and
        /// writes nothing.
        /// </summary>
        private long GetReceiptNumber()
        {
            string strMax = "SELECT max(QuittungsNr) as QNr " +
            " FROM BuchungsAdressen";
            db.da = new OleDbDataAdapter(strMax, db.conn);
            DataSet dsMax = new DataSet();
            db.da.Fill(dsMax, "BuchungsAdressen");
            DataTable dtMax = dsMax.Tables[0];
            DataRow drMax = dtMax.Rows[0];
            long QNr = 0;
            // max over an empty table, or over only null numbers, still returns one row holding
            // DBNull, so numbering starts at 1.
            if (drMax["QNr"] != Convert.DBNull)
            {
                QNr = Convert.ToInt64(drMax["QNr"]) + 1;
            }
            else
            {
                QNr = 1;
            }
            return QNr;
        }

    }

}
