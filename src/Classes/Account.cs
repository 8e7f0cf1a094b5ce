/*
 * Reads and writes one client's accounts in the KtMa table over OleDb, and computes account totals
 * and booking counts from Buchungen and from saved views. Every query filters by
 * client.Client_number, and most totals also filter by client.Booking_year, so the public client
 * must be filled in before any call. The list methods append to the shared accounts and
 * accountnumbers lists without emptying them, and ClearAccounts resets them between loads.
 * Property setters record validation messages in error and error_msg. SetAccount, UpdateAccount,
 * UpdateStartFigure and DeleteAccount then write the current field values, and GetAccount loads
 * them back by account_number.
 */
using Microsoft.Reporting.WinForms;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;


namespace Classes
{
    public class Account
    {
        /// <summary>
        /// Shared connection helper used by most methods. The three methods that wrap db.conn in a
        /// using block dispose it and then assign a new DBConnect, so the next call on this object
        /// still has a connection.
        /// </summary>
        private DBConnect db = new DBConnect();
        /// <summary>
        /// Supplies Client_number, Booking_year and Client_tier_id, which are built into the
        /// queries. It is public so callers can set it before calling any query.
        /// </summary>
        public Client client = new Client();
        private Global global = new Global();

        /// <summary>
        /// KtMaID of the loaded row. GetAccount fills it, and UpdateAccount, UpdateStartFigure and
        /// DeleteAccount use it as their WHERE key.
        /// </summary>
        private long? account_id = null;
        private string account_name = "";
        /// <summary>
        /// Holds the main account number for GetNumber, SetAccount, UpdateAccount and
        /// CheckAccountNr, which combine it with account_nr. Holds the full account number for
        /// GetAccount and for the total and count methods, which compare it directly with
        /// Kontonummer.
        /// </summary>
        private string account_number = "";
        /// <summary>
        /// Numeric suffix appended as text to account_number to form the stored Kontonummer. For
        /// example, "1200" and 3 give "12003". GetNumber proposes the next free value.
        /// </summary>
        private long? account_nr = null;
        private double? start_figure = null;
        private double? figure = null;
        private string indicator = "";
        private bool active;
        private bool list;
        /// <summary>
        /// Gruppierung copied from the main account by GetMainAccountInfo or loaded by GetAccount.
        /// It has no public property, so callers cannot set it directly.
        /// </summary>
        private int? group = null;
        /// <summary>
        /// Mirrors the deaktiviert column. GetAccount loads it, but neither SetAccount nor
        /// UpdateAccount writes that column.
        /// </summary>
        private bool protective;

        /// <summary>
        /// Set to true by any failing setter check and never reset in this class, so one bad value
        /// keeps it true on this instance unless the caller clears it.
        /// </summary>
        public bool error;
        /// <summary>
        /// Receives one message per failed setter check. Assigning the same bad value twice adds
        /// the message twice.
        /// </summary>
        public List<string> error_msg = new List<string>();
        /// <summary>
        /// Filled by the list methods, either as "number name" text or as bare numbers depending on
        /// the method. Entries accumulate across calls until ClearAccounts replaces the list.
        /// </summary>
        public List<string> accounts = new List<string>();
        /// <summary>
        /// Filled only by the income and expense methods that also add "number name" text. When
        /// both lists start empty, accountnumbers[i] is the number behind accounts[i].
        /// </summary>
        public List<string> accountnumbers = new List<string>();

        public long? Account_id { get { return account_id; } set { account_id = value; } }       
        /// <summary>
        /// Only the empty string is flagged; null passes because null == "" is false. The value is
        /// stored even when flagged, so the setter never rejects input.
        /// </summary>
        public string Account_Name { get { return account_name; } set { if (value == "") { error = true; error_msg.Add("Es wurde keine Kontobeschreibung angegeben."); }  account_name = value; } }
        public string Account_number { get { return account_number; } set {
                if (value == "")
                {
                    error = true;
                    error_msg.Add("Es wurde kein Hauptkonto ausgewählt.");
                }
                account_number = value;
            }
        }
        public long? Account_nr { get { return account_nr; } set {
                // Both null and 0 are reported. The value is still assigned, and a null suffix
                // concatenates as nothing when SetAccount or UpdateAccount builds the number.
                if (value == null || value == 0)
                {
                    error = true;
                    error_msg.Add("Es wurde keine korrekte Zusatzziffer angegeben.");
                }
                account_nr = value; } }
        public bool Active { get { return active; } set { active = value; } }
        public bool List { get { return list; } set { list = value; } }
        /// <summary>
        /// Only null is flagged, so 0 is an accepted opening balance.
        /// </summary>
        public double? Start_figure { get { return start_figure; } set { if(value == null) { error = true; error_msg.Add("Es wurde kein Anfangsbestand angegeben."); }  start_figure = value; } }
        public string Indicator { get { return indicator; } set { indicator = value; } }
        public bool Protective { get { return protective; } set { protective = value; } }


        /// <summary>
        /// Loads active, non-deactivated rows with Marker 'B' as "Kontonummer Konto" strings.
        /// FillList receives the table name and clause, and the reader then runs from db.cmd, so
        /// FillList must have prepared that command first. The ordering keeps each main account
        /// ahead of its longer sub numbers, e.g. 1200, 12001, 12002, 1201.
        /// </summary>
        public void GetAktiveInventory()
        {
            db.conn.Open();
            db.FillList("KtMa WHERE KtMa.aktiv = true AND KtMa.deaktiviert = false AND Marker = 'B' AND KtMa.MaID = " + client.Client_number + " ORDER BY LEFT(Kontonummer,4), Kontonummer");
            db.dr = db.cmd.ExecuteReader();
            while (db.dr.Read())
            {
                accounts.Add(Convert.ToString(db.dr["Kontonummer"]) + " " + Convert.ToString(db.dr["Konto"]));
            }
            db.conn.Close();
        }

        /// <summary>
        /// Same as GetAktiveInventory without the aktiv and deaktiviert filters, so inactive and
        /// deactivated 'B' rows are included.
        /// </summary>
        public void GetAllInventory()
        {
            db.conn.Open();
            db.FillList("KtMa WHERE Marker = 'B' AND KtMa.MaID = " + client.Client_number + " ORDER BY LEFT(Kontonummer,4), Kontonummer");
            db.dr = db.cmd.ExecuteReader();
            while (db.dr.Read())
            {
                accounts.Add(Convert.ToString(db.dr["Kontonummer"]) + " " + Convert.ToString(db.dr["Konto"]));
            }
            db.conn.Close();
        }

        /// <summary>
        /// Same filter as GetAktiveInventory, but adds only the number to accounts and leaves
        /// accountnumbers untouched.
        /// </summary>
        public void GetAktiveInventoryNumber()
        {
            db.conn.Open();
            db.FillList("KtMa WHERE KtMa.aktiv = true AND KtMa.deaktiviert = false AND Marker = 'B' AND KtMa.MaID = " + client.Client_number + " ORDER BY LEFT(Kontonummer,4), Kontonummer");
            db.dr = db.cmd.ExecuteReader();
            while (db.dr.Read())
            {
                accounts.Add(Convert.ToString(db.dr["Kontonummer"]));
            }
            db.conn.Close();
        }

        /// <summary>
        /// Every 'B' row of the client, numbers only, whatever its aktiv or deaktiviert state.
        /// </summary>
        public void GetAllInventoryNumber()
        {
            db.conn.Open();
            db.FillList("KtMa WHERE Marker = 'B' AND KtMa.MaID = " + client.Client_number + " ORDER BY LEFT(Kontonummer,4), Kontonummer");
            db.dr = db.cmd.ExecuteReader();
            while (db.dr.Read())
            {
                accounts.Add(Convert.ToString(db.dr["Kontonummer"]));
            }
            db.conn.Close();
        }

        /// <summary>
        /// Selects 'B' rows that are deactivated or match a fixed number: exactly '1010', or at
        /// most four characters starting with '102' or '103'. For example, '1025' matches but
        /// '10251' does not unless it is deactivated.
        /// </summary>
        public void GetInAktiveInventory()
        {
            db.conn.Open();
            db.FillList("KtMa WHERE (KtMa.deaktiviert = true OR Kontonummer = '1010' OR (LEFT(Kontonummer,3) = '102' AND LEN(Kontonummer) <= 4) OR (LEFT(Kontonummer,3) = '103' AND LEN(Kontonummer) <= 4)) AND Marker = 'B' AND KtMa.MaID = " + client.Client_number + " ORDER BY LEFT(Kontonummer,4), Kontonummer");
            db.dr = db.cmd.ExecuteReader();
            while (db.dr.Read())
            {
                accounts.Add(Convert.ToString(db.dr["Kontonummer"]) + " " + Convert.ToString(db.dr["Konto"]));
            }
            db.conn.Close();
        }

        /// <summary>
        /// Numbers-only variant of GetInAktiveInventory with the identical filter.
        /// </summary>
        public void GetInAktiveInventoryNumber()
        {
            db.conn.Open();
            db.FillList("KtMa WHERE (KtMa.deaktiviert = true OR Kontonummer = '1010' OR (LEFT(Kontonummer,3) = '102' AND LEN(Kontonummer) <= 4) OR (LEFT(Kontonummer,3) = '103' AND LEN(Kontonummer) <= 4)) AND Marker = 'B' AND KtMa.MaID = " + client.Client_number + " ORDER BY LEFT(Kontonummer,4), Kontonummer");
            db.dr = db.cmd.ExecuteReader();
            while (db.dr.Read())
            {
                accounts.Add(Convert.ToString(db.dr["Kontonummer"]));
            }
            db.conn.Close();
        }

        /// <summary>
        /// Builds a DataSet from the view vSummenBKontenFormatiert, limited to rows with liste =
        /// true, with its table renamed "Bestandskonten". A private DBConnect is used because the
        /// using block disposes that connection, which leaves the shared db usable.
        /// </summary>
        public DataSet GetAllInventoryForAccountList()
        {
            ElveNiaDB kasseClass = new ElveNiaDB();
            DataSet ZM11result = new DataSet();
            DBConnect con = new DBConnect();

            string sql = @"SELECT Kontonummer, Konto, aktiv, CStr(Anfangsbestand) as Anfangsbestand,CStr(Summe) as Summe,Anzahl,deaktiviert,liste 
                           FROM vSummenBKontenFormatiert
                           WHERE liste = true";

            using (OleDbConnection ZM11conn = con.conn)
            {
                OleDbCommand ZM11Command = new OleDbCommand(sql, con.conn);
                con.conn.Open();
                // The SQL text has no placeholders; these two values feed the parameters the view
                // itself declares. OleDb binds them by position, so the client number must stay
                // ahead of the year.
                ZM11Command.Parameters.AddWithValue("parMaID", client.Client_number);
                ZM11Command.Parameters.AddWithValue("parJahr", client.Booking_year);
                OleDbDataReader ZM11dataReader = ZM11Command.ExecuteReader();
                ZM11result = kasseClass.convertDataReaderToDataSet(ZM11dataReader);
                // Gives the table a fixed name that callers can look it up by.
                ZM11result.Tables[0].TableName = "Bestandskonten";
                ZM11dataReader.Close();
            }

            con.conn.Close();
            return ZM11result;
        }

        /// <summary>
        /// Same as GetAllInventoryForAccountList but reads vSummenBKonten with no liste filter, so
        /// every row the view returns for the client and year is included.
        /// </summary>
        public DataSet GetAllInventoryForManagement()
        {
            ElveNiaDB kasseClass = new ElveNiaDB();
            DataSet ZM11result = new DataSet();
            DBConnect con = new DBConnect();

            string sql = @"SELECT Kontonummer, Konto, aktiv, CStr(Anfangsbestand) as Anfangsbestand,CStr(Summe) as Summe,Anzahl,deaktiviert,liste 
                           FROM vSummenBKonten";

            using (OleDbConnection ZM11conn = con.conn)
            {
                OleDbCommand ZM11Command = new OleDbCommand(sql, con.conn);
                con.conn.Open();
                ZM11Command.Parameters.AddWithValue("parMaID", client.Client_number);
                ZM11Command.Parameters.AddWithValue("parJahr", client.Booking_year);
                OleDbDataReader ZM11dataReader = ZM11Command.ExecuteReader();
                ZM11result = kasseClass.convertDataReaderToDataSet(ZM11dataReader);
                ZM11result.Tables[0].TableName = "Bestandskonten";
                ZM11dataReader.Close();
            }

            con.conn.Close();
            return ZM11result;
        }

        /// <summary>
        /// Active, non-deactivated rows with Marker 'E' or 'Z' whose number is exactly four
        /// characters long, so suffixed sub accounts are left out. Fills both lists in step.
        /// </summary>
        public void GetAktiveMainIncome()
        {
            db.conn.Open();
            db.FillList("KtMa WHERE KtMa.aktiv = true AND KtMa.deaktiviert = false AND (Marker = 'E' OR Marker = 'Z') AND KtMa.MaID = " + client.Client_number + " AND LEN(Kontonummer) = 4 ORDER BY LEFT(Kontonummer,4), Kontonummer");
            db.dr = db.cmd.ExecuteReader();
            while (db.dr.Read())
            {
                accounts.Add(Convert.ToString(db.dr["Kontonummer"]) + " " + Convert.ToString(db.dr["Konto"]));
                accountnumbers.Add(Convert.ToString(db.dr["Kontonummer"]));
            }
            db.conn.Close();
        }

        /// <summary>
        /// Like GetAktiveMainIncome without the length test, so sub accounts such as 12003 are
        /// included.
        /// </summary>
        public void GetAktiveIncome()
        {
            db.conn.Open();
            db.FillList("KtMa WHERE KtMa.aktiv = true AND KtMa.deaktiviert = false AND (Marker = 'E' OR Marker = 'Z') AND KtMa.MaID = " + client.Client_number + " ORDER BY LEFT(Kontonummer,4), Kontonummer");
            db.dr = db.cmd.ExecuteReader();
            while (db.dr.Read())
            {
                accounts.Add(Convert.ToString(db.dr["Kontonummer"]) + " " + Convert.ToString(db.dr["Konto"]));
                accountnumbers.Add(Convert.ToString(db.dr["Kontonummer"]));
            }
            db.conn.Close();
        }

        /// <summary>
        /// Every 'E' or 'Z' row of the client regardless of aktiv or deaktiviert, added to both
        /// lists.
        /// </summary>
        public void GetAllIncome()
        {
            db.conn.Open();
            db.FillList("KtMa WHERE (Marker = 'E' OR Marker = 'Z') AND KtMa.MaID = " + client.Client_number + " ORDER BY LEFT(Kontonummer,4), Kontonummer");
            db.dr = db.cmd.ExecuteReader();
            while (db.dr.Read())
            {
                accounts.Add(Convert.ToString(db.dr["Kontonummer"]) + " " + Convert.ToString(db.dr["Konto"]));
                accountnumbers.Add(Convert.ToString(db.dr["Kontonummer"]));
            }
            db.conn.Close();
        }

        /// <summary>
        /// Numbers-only form of GetAktiveMainIncome: four-character, active 'E' or 'Z' numbers,
        /// accounts list only.
        /// </summary>
        public void GetAktiveMainIncomeNumber()
        {
            db.conn.Open();
            db.FillList("KtMa WHERE KtMa.aktiv = true AND KtMa.deaktiviert = false AND (Marker = 'E' OR Marker = 'Z') AND KtMa.MaID = " + client.Client_number + " AND LEN(Kontonummer) = 4 ORDER BY LEFT(Kontonummer,4), Kontonummer");
            db.dr = db.cmd.ExecuteReader();
            while (db.dr.Read())
            {
                accounts.Add(Convert.ToString(db.dr["Kontonummer"]));
            }
            db.conn.Close();
        }

        /// <summary>
        /// Numbers-only form of GetAktiveIncome, including sub accounts.
        /// </summary>
        public void GetAktiveIncomeNumber()
        {
            db.conn.Open();
            db.FillList("KtMa WHERE KtMa.aktiv = true AND KtMa.deaktiviert = false AND (Marker = 'E' OR Marker = 'Z') AND KtMa.MaID = " + client.Client_number + " ORDER BY LEFT(Kontonummer,4), Kontonummer");
            db.dr = db.cmd.ExecuteReader();
            while (db.dr.Read())
            {
                accounts.Add(Convert.ToString(db.dr["Kontonummer"]));
            }
            db.conn.Close();
        }

        /// <summary>
        /// Numbers of every 'E' or 'Z' row, with no activity filter.
        /// </summary>
        public void GetAllIncomeNumber()
        {
            db.conn.Open();
            db.FillList("KtMa WHERE (Marker = 'E' OR Marker = 'Z')" + "AND KtMa.MaID = " + client.Client_number + " ORDER BY LEFT(Kontonummer,4), Kontonummer");
            db.dr = db.cmd.ExecuteReader();
            while (db.dr.Read())
            {
                accounts.Add(Convert.ToString(db.dr["Kontonummer"]));
            }
            db.conn.Close();
        }

        /// <summary>
        /// Expense counterpart of GetAktiveMainIncome, using Marker 'A' and the four-character
        /// length test. Fills both lists.
        /// </summary>
        public void GetAktiveMainExpense()
        {
            db.conn.Open();
            db.FillList("KtMa WHERE KtMa.aktiv = true AND KtMa.deaktiviert = false AND (Marker = 'A') AND KtMa.MaID = " + client.Client_number + " AND LEN(Kontonummer) = 4 ORDER BY LEFT(Kontonummer,4), Kontonummer");
            db.dr = db.cmd.ExecuteReader();
            while (db.dr.Read())
            {
                accounts.Add(Convert.ToString(db.dr["Kontonummer"]) + " " + Convert.ToString(db.dr["Konto"]));
                accountnumbers.Add(Convert.ToString(db.dr["Kontonummer"]));
            }
            db.conn.Close();
        }

        /// <summary>
        /// Active, non-deactivated 'A' rows including sub accounts, added to both lists.
        /// </summary>
        public void GetAktiveExpense()
        {
            db.conn.Open();
            db.FillList("KtMa WHERE KtMa.aktiv = true AND KtMa.deaktiviert = false AND (Marker = 'A') AND KtMa.MaID = " + client.Client_number + " ORDER BY LEFT(Kontonummer,4), Kontonummer");
            db.dr = db.cmd.ExecuteReader();
            while (db.dr.Read())
            {
                accounts.Add(Convert.ToString(db.dr["Kontonummer"]) + " " + Convert.ToString(db.dr["Konto"]));
                accountnumbers.Add(Convert.ToString(db.dr["Kontonummer"]));
            }
            db.conn.Close();
        }

        /// <summary>
        /// Every 'A' row of the client regardless of state, added to both lists.
        /// </summary>
        public void GetAllExpense()
        {
            db.conn.Open();
            db.FillList("KtMa WHERE (Marker = 'A') AND KtMa.MaID = " + client.Client_number + " ORDER BY LEFT(Kontonummer,4), Kontonummer");
            db.dr = db.cmd.ExecuteReader();
            while (db.dr.Read())
            {
                accounts.Add(Convert.ToString(db.dr["Kontonummer"]) + " " + Convert.ToString(db.dr["Konto"]));
                accountnumbers.Add(Convert.ToString(db.dr["Kontonummer"]));
            }
            db.conn.Close();
        }

        /// <summary>
        /// Numbers of active four-character 'A' accounts only.
        /// </summary>
        public void GetAktiveMainExpenseNumber()
        {
            db.conn.Open();
            db.FillList("KtMa WHERE KtMa.aktiv = true AND KtMa.deaktiviert = false AND (Marker = 'A') AND KtMa.MaID = " + client.Client_number + " AND LEN(Kontonummer) = 4 ORDER BY LEFT(Kontonummer,4), Kontonummer");
            db.dr = db.cmd.ExecuteReader();
            while (db.dr.Read())
            {
                accounts.Add(Convert.ToString(db.dr["Kontonummer"]));
            }
            db.conn.Close();
        }

        /// <summary>
        /// Numbers of active 'A' accounts including sub accounts.
        /// </summary>
        public void GetAktiveExpenseNumber()
        {
            db.conn.Open();
            db.FillList("KtMa WHERE KtMa.aktiv = true AND KtMa.deaktiviert = false AND (Marker = 'A') AND KtMa.MaID = " + client.Client_number + " ORDER BY LEFT(Kontonummer,4), Kontonummer");
            db.dr = db.cmd.ExecuteReader();
            while (db.dr.Read())
            {
                accounts.Add(Convert.ToString(db.dr["Kontonummer"]));
            }
            db.conn.Close();
        }

        /// <summary>
        /// Numbers of every 'A' row, with no activity filter.
        /// </summary>
        public void GetAllExpenseNumber()
        {
            db.conn.Open();
            db.FillList("KtMa WHERE (Marker = 'A')" + "AND KtMa.MaID = " + client.Client_number + " ORDER BY LEFT(Kontonummer,4), Kontonummer");
            db.dr = db.cmd.ExecuteReader();
            while (db.dr.Read())
            {
                accounts.Add(Convert.ToString(db.dr["Kontonummer"]));
            }
            db.conn.Close();
        }


        /// <summary>
        /// Numbers of every 'Z' row except those whose first four characters are '2220'. This
        /// leaves out both that main account and all of its sub accounts, with no aktiv or
        /// deaktiviert filter.
        /// </summary>
        public void GetAllDonation()
        {
            db.conn.Open();
            db.FillList("KtMa WHERE (Marker = 'Z') AND NOT LEFT(Kontonummer,4) = '2220' AND KtMa.MaID = " + client.Client_number + " ORDER BY LEFT(Kontonummer,4), Kontonummer");
            db.dr = db.cmd.ExecuteReader();
            while (db.dr.Read())
            {
                accounts.Add(Convert.ToString(db.dr["Kontonummer"]));
            }
            db.conn.Close();
        }

        /// <summary>
        /// Returns the view vÜbersichtEAKonten for the client and year as a single table named
        /// "Einnahme".
        /// </summary>
        public DataSet GetAllIncomeExpenseForManagement()
        {
            DataSet IncomeResult = new DataSet();

            string sqlIncoming = @"SELECT * FROM vÜbersichtEAKonten ";

            using (OleDbConnection IncomeConn = db.conn)
            {
                OleDbCommand IncomeCommand = new OleDbCommand(sqlIncoming, db.conn);
                db.conn.Open();
                // Unlike the inventory report methods, these values are passed as strings. They
                // still bind by position to the view's parameters.
                IncomeCommand.Parameters.AddWithValue("parMaID", client.Client_number.ToString());
                IncomeCommand.Parameters.AddWithValue("parJahr", client.Booking_year.ToString());
                OleDbDataReader dataReaderIncoming = IncomeCommand.ExecuteReader();
                IncomeResult = global.convertDataReaderToDataSet(dataReaderIncoming);
                IncomeResult.Tables[0].TableName = "Einnahme";                

                dataReaderIncoming.Close();
            }
            db.conn.Close();
            // The using block disposed db.conn, so a fresh DBConnect is assigned. Without it, the
            // next method on this object would try to open a disposed connection.
            db = new DBConnect();


            return IncomeResult;
        }

        /// <summary>
        /// Active 'V' rows except the number '0100' itself. Numbers that merely start with 0100 are
        /// still listed, because the test is an exact match.
        /// </summary>
        public void GetAktiveAsset()
        {
            db.conn.Open();
            db.FillList("KtMa WHERE KtMa.aktiv = true AND KtMa.deaktiviert = false AND (Marker = 'V') AND NOT Kontonummer = '0100' AND KtMa.MaID = " + client.Client_number + " ORDER BY LEFT(Kontonummer,4), Kontonummer");
            db.dr = db.cmd.ExecuteReader();
            while (db.dr.Read())
            {
                accounts.Add(Convert.ToString(db.dr["Kontonummer"]) + " " + Convert.ToString(db.dr["Konto"]));
            }
            db.conn.Close();
        }

        /// <summary>
        /// Numbers-only form of GetAktiveAsset with the same filter.
        /// </summary>
        public void GetAktiveAssetNr()
        {
            db.conn.Open();
            db.FillList("KtMa WHERE KtMa.aktiv = true AND KtMa.deaktiviert = false AND (Marker = 'V') AND NOT Kontonummer = '0100' AND KtMa.MaID = " + client.Client_number + " ORDER BY LEFT(Kontonummer,4), Kontonummer");
            db.dr = db.cmd.ExecuteReader();
            while (db.dr.Read())
            {
                accounts.Add(Convert.ToString(db.dr["Kontonummer"]));
            }
            db.conn.Close();
        }

        /// <summary>
        /// Proposes the next suffix for the main account in account_number. It takes the
        /// numerically largest Kontonummer starting with those four characters and returns the part
        /// after them plus one, or 1 when no suffixed number exists yet.
        /// </summary>
        public int GetNumber()
        {
            int accNumber;
            // CDbl turns the stored text into numbers so that max compares numerically. The text
            // form of that maximum is split below.
            string sqlNr = "SELECT max(CDbl(Kontonummer)) as maxk " +
                " FROM KtMa " +
                " WHERE KtMa.MaID = " + client.Client_number + " AND LEFT(Kontonummer,4) =  @nr";
            db.da = new OleDbDataAdapter(sqlNr, db.conn);
            db.da.SelectCommand.Parameters.AddWithValue("@nr", account_number);
            DataSet DSn = new DataSet();
            db.da.Fill(DSn, "KtMa");
            DataTable DT0n = DSn.Tables["KtMa"];
            DataRow DR0n = DT0n.Rows[0];
            // When no row matches, max yields NULL, whose ToString is an empty string, and that
            // falls into the length check below.
            string maxConNr = DR0n["maxk"].ToString();

            // Fewer than five characters means only the main account itself exists, or nothing, so
            // numbering starts at 1.
            if (maxConNr.Length < 5)
            {
                accNumber = 1;
            }
            else
            {
                // Everything after the first four characters is the suffix. A maximum of 12004
                // gives "4" and the result 5. Convert.ToInt16 throws OverflowException once the
                // suffix exceeds 32767.
                int length = maxConNr.Length - 4;
                string maxConNr1 = maxConNr.Substring(4, length);
                accNumber = Convert.ToInt16(maxConNr1) + 1;
            }
            return accNumber;
        }

        /// <summary>
        /// Inserts a new sub account under the main account named by account_number.
        /// GetMainAccountInfo runs first and overwrites indicator and group with the main account's
        /// Marker and Gruppierung, so a value set through Indicator beforehand is replaced. The
        /// stored number is account_number followed by account_nr.
        /// </summary>
        public void SetAccount()
        {
            GetMainAccountInfo();

            string sql = @"INSERT INTO KtMa(Konto, Kontonummer, MaID, Anfangsbestand, aktiv, Marker, liste, Gruppierung) VALUES (@konto, @nr, @maid, @anfang, @aktiv, @marker, @liste, @grupp);";

            // OleDb binds parameters by position, not by their @names, so the Add calls must stay
            // in the order of the VALUES list.
            db.cmd = new OleDbCommand(sql, db.conn);
            db.cmd.Parameters.Add(new OleDbParameter("@konto", account_name));
            db.cmd.Parameters.Add(new OleDbParameter("@nr", account_number + account_nr));
            db.cmd.Parameters.Add(new OleDbParameter("@maid", client.Client_number));
            // A null start_figure is sent as DBNull, so Anfangsbestand becomes NULL.
            db.cmd.Parameters.Add(new OleDbParameter("@anfang", start_figure ?? (object)DBNull.Value));
            db.cmd.Parameters.Add(new OleDbParameter("@aktiv", active));
            db.cmd.Parameters.Add(new OleDbParameter("@marker", indicator));
            db.cmd.Parameters.Add(new OleDbParameter("@liste", list));
            db.cmd.Parameters.Add(new OleDbParameter("@grupp", group));
            db.ExecQ();
        }

        /// <summary>
        /// Reads Marker and Gruppierung of the row whose Kontonummer equals account_number exactly.
        /// Rows[0] throws if the client has no such row, which stops the calling insert, update or
        /// delete before its own statement runs.
        /// </summary>
        private void GetMainAccountInfo()
        {
            string sql = "SELECT Marker, Gruppierung FROM KtMa WHERE KtMa.MaID = " + client.Client_number + " AND Kontonummer = @nr";
            db.da = new OleDbDataAdapter(sql, db.conn);
            db.da.SelectCommand.Parameters.AddWithValue("@nr", account_number);
            DataSet myDataSet = new DataSet();
            db.da.Fill(myDataSet, "KtMa");
            DataTable myDt = myDataSet.Tables["KtMa"];
            DataRow myDr = myDt.Rows[0];

            indicator = Convert.ToString(myDr["Marker"]);
            group = Convert.ToInt16(myDr["Gruppierung"]);
        }

        /// <summary>
        /// Loads the row whose Kontonummer equals account_number into the fields, including the key
        /// needed by the update and delete methods. Anfangsbestand and the suffix are not read, so
        /// start_figure and account_nr keep their earlier values. Rows[0] throws when no row
        /// matches.
        /// </summary>
        public void GetAccount()
        {
            string sql = "SELECT * FROM KtMa " +
                " WHERE Kontonummer = @nr AND MaID = " + client.Client_number;
            db.da = new OleDbDataAdapter(sql, db.conn);
            db.da.SelectCommand.Parameters.AddWithValue("@nr", account_number);
            DataSet myDataSet = new DataSet();
            db.da.Fill(myDataSet, "KtMa");
            DataTable myDt = myDataSet.Tables["KtMa"];
            DataRow myDr = myDt.Rows[0];

            account_name = Convert.ToString(myDr["Konto"]);
            account_id = Convert.ToInt64(myDr["KtMaID"]);
            active = Convert.ToBoolean(myDr["aktiv"]);
            indicator = Convert.ToString(myDr["Marker"]);
            list = Convert.ToBoolean(myDr["liste"]);
            group = Convert.ToInt16(myDr["Gruppierung"]);
            protective = Convert.ToBoolean(myDr["deaktiviert"]);
        }

        /// <summary>
        /// Rewrites the row keyed by account_id. GetMainAccountInfo looks up account_number as it
        /// stands, so account_number must hold an existing main number here. Kontonummer is rebuilt
        /// from it plus account_nr, and Anfangsbestand is left to UpdateStartFigure.
        /// </summary>
        public void UpdateAccount()
        {
            GetMainAccountInfo();
            string sql = @"UPDATE KtMa SET Konto = @konto, Kontonummer = @nr, MaID = @maid, aktiv = @aktiv, Marker = @marker, liste = @liste, Gruppierung = @grupp WHERE KtMaID = " + account_id;

            // Parameters are added in the order of the SET list because OleDb matches them by
            // position. account_id is concatenated into the text instead.
            db.cmd = new OleDbCommand(sql, db.conn);
            db.cmd.Parameters.Add(new OleDbParameter("@konto", account_name));
            db.cmd.Parameters.Add(new OleDbParameter("@nr", account_number + account_nr));
            db.cmd.Parameters.Add(new OleDbParameter("@maid", client.Client_number));
            db.cmd.Parameters.Add(new OleDbParameter("@aktiv", active));
            db.cmd.Parameters.Add(new OleDbParameter("@marker", indicator));
            db.cmd.Parameters.Add(new OleDbParameter("@liste", list));
            db.cmd.Parameters.Add(new OleDbParameter("@grupp", group));

            db.ExecQ();
        }

        /// <summary>
        /// Writes only Anfangsbestand of the row keyed by account_id, so account_id must be set
        /// first, for example by GetAccount or Account_id.
        /// </summary>
        public void UpdateStartFigure()
        {
            string sql = @"UPDATE KtMa SET Anfangsbestand = @anfang WHERE KtMaID = " + account_id;

            db.cmd = new OleDbCommand(sql, db.conn);
            db.cmd.Parameters.Add(new OleDbParameter("@anfang", start_figure));
            

            db.ExecQ();
        }

        /// <summary>
        /// Deletes by account_id. Because GetMainAccountInfo runs first, the delete is reached only
        /// when a row with Kontonummer equal to account_number exists for the client.
        /// </summary>
        public void DeleteAccount()
        {
            GetMainAccountInfo();
            string sql = "DELETE FROM KtMa WHERE KtMaID = " + account_id;

            db.cmd = new OleDbCommand(sql, db.conn);

            db.ExecQ();
        }

        /// <summary>
        /// Returns active, non-deactivated accounts of every Marker except 'V' as one text column
        /// named Account. Access's &amp; operator builds it as "Kontonummer Konto", ordered like
        /// the list methods.
        /// </summary>
        public DataSet GetAccountsForList()
        {
            string sql = "SELECT (Kontonummer & ' ' & Konto) as Account " +
                " FROM KtMa" +
                " WHERE MaID = " + client.Client_number + " AND aktiv = true " +
                " AND deaktiviert = false " +
                " AND NOT Marker = 'V' ORDER BY Left(Kontonummer, 4), Kontonummer";
            db.da = new OleDbDataAdapter(sql, db.conn);
            DataSet myDataSet = new DataSet();
            db.da.Fill(myDataSet, "KtMa");

            return myDataSet;
        }

        /// <summary>
        /// Reports whether the number formed from account_number and account_nr already exists for
        /// the client. The DataSet table name "Buchungen" is only a local label; the query reads
        /// KtMa.
        /// </summary>
        public bool CheckAccountNr()
        {
            string sql = "SELECT Kontonummer " +
                " FROM KtMa " +
                " WHERE Kontonummer = @nr AND MaID = " + client.Client_number;
            db.da = new OleDbDataAdapter(sql, db.conn);
            db.da.SelectCommand.Parameters.AddWithValue("@nr", account_number + account_nr);
            DataSet myDataSet = new DataSet();
            db.da.Fill(myDataSet, "Buchungen");
            DataTable myDt = myDataSet.Tables["Buchungen"];

            if (myDt.Rows.Count > 0)
            { return true; }
            return false;
        }

        public double GetTotalPerAccount()
        {
            DataSet ds = new DataSet();

            string sql = "SELECT Summe" +
                " FROM vRBBestandskontenGebucht " +
                " WHERE Kontonummer = @nr";

            using (OleDbConnection conn = db.conn)
            {
                OleDbCommand mycom = new OleDbCommand(sql, db.conn);
                db.conn.Open();
                mycom.Parameters.AddWithValue("parMaID", client.Client_number.ToString());
                mycom.Parameters.AddWithValue("parJahr", client.Booking_year.ToString());
                mycom.Parameters.AddWithValue("@nr", account_number);
                OleDbDataReader dataReader = mycom.ExecuteReader();
                ds = global.convertDataReaderToDataSet(dataReader);
                ds.Tables[0].TableName = "Buchungen";
                dataReader.Close();
            }
            db.conn.Close();
            // db.conn was disposed by the using block, so it is replaced for later calls.
            db = new DBConnect();

            DataTable DT0n = ds.Tables["Buchungen"];
            DataRow DR0n = DT0n.Rows[0];

            return Convert.ToDouble(DR0n["Summe"]);
        }

        /// <summary>
        /// Same as GetTotalPerAccount but reads the view vRBBestandskonten.
        /// </summary>
        public double GetTotalAllPerAccount()
        {
            DataSet ds = new DataSet();

            string sql = "SELECT Summe" +
                " FROM vRBBestandskonten " +
                " WHERE Kontonummer = @nr";

            using (OleDbConnection conn = db.conn)
            {
                OleDbCommand mycom = new OleDbCommand(sql, db.conn);
                db.conn.Open();
                mycom.Parameters.AddWithValue("parMaID", client.Client_number.ToString());
                mycom.Parameters.AddWithValue("parJahr", client.Booking_year.ToString());
                mycom.Parameters.AddWithValue("@nr", account_number);
                OleDbDataReader dataReader = mycom.ExecuteReader();
                ds = global.convertDataReaderToDataSet(dataReader);
                ds.Tables[0].TableName = "Buchungen";
                dataReader.Close();
            }
            db.conn.Close();
            db = new DBConnect();

            DataTable DT0n = ds.Tables["Buchungen"];
            DataRow DR0n = DT0n.Rows[0];

            return Convert.ToDouble(DR0n["Summe"]);
        }

        /// <summary>
        /// Sums Betrag of the year's unbooked bookings (gebucht = false) with this account as
        /// Konto1. Konto2 must be an 'A' or 'B' account or start with '0'.
        /// </summary>
        public double GetTotalExpensePerAccount()
        {
            DataSet ds = new DataSet();
            double xx = 0;
            // With the LEFT JOIN, a booking whose Konto2 has no KtMa row gets a NULL Marker, so it
            // counts only through the test on the first character of Konto2.
            string sql = "SELECT SUM(Betrag) as Summe FROM " +
             " (SELECT Betrag FROM Buchungen LEFT JOIN KtMa " +
             " ON Buchungen.Konto2 = KtMa.Kontonummer AND Buchungen.MaID = KtMa.MaID " +
             " WHERE (KtMa.Marker = 'A' OR KtMa.Marker = 'B' OR Left(Buchungen.Konto2,1) = '0' ) " +
             " AND Buchungen.Konto1 = @nr" +
             " AND Buchungen.MaID = " + client.Client_number + " AND Buchungen.Jahr = " + client.Booking_year + " AND gebucht = false) as ex";

            db.da = new OleDbDataAdapter(sql, db.conn);
            db.da.SelectCommand.Parameters.AddWithValue("@nr", account_number);
            db.da.Fill(ds, "ex");
            DataTable DT0n = ds.Tables["ex"];
            DataRow DR0n = DT0n.Rows[0];

            // SUM over no rows yields NULL, so 0 is returned when nothing matches.
            if (DR0n["Summe"] != DBNull.Value) { xx = Convert.ToDouble(DR0n["Summe"]); }
            return xx;
        }


        /// <summary>
        /// Sums unbooked Betrag for the year where this account is Konto2, or where it is Konto1
        /// and Konto2 is an 'E' or 'Z' account. A booking meeting both conditions is still counted
        /// once.
        /// </summary>
        public double GetTotalIncomePerAccount()
        {
            DataSet ds = new DataSet();
            double xx = 0;
                        
            string sql = " SELECT SUM(Betrag) as Summe FROM " +
                " (SELECT Betrag FROM Buchungen LEFT JOIN KtMa   " +
                " ON Buchungen.Konto2 = KtMa.Kontonummer AND Buchungen.MaID = KtMa.MaID   " +
                " WHERE (((KtMa.Marker = 'E'  OR KtMa.Marker = 'Z' )  " +
                " AND Buchungen.Konto1 = @nr1)  OR Buchungen.Konto2 = @nr2) " +
                " AND Buchungen.MaID = " + client.Client_number + " AND Buchungen.Jahr = " + client.Booking_year + " AND gebucht = false ) as income";

            db.da = new OleDbDataAdapter(sql, db.conn);
            // The same number is added twice because OleDb binds each placeholder positionally and
            // needs one value per marker.
            db.da.SelectCommand.Parameters.AddWithValue("@nr1", account_number);
            db.da.SelectCommand.Parameters.AddWithValue("@nr2", account_number);
            db.da.Fill(ds, "ex");
            DataTable DT0n = ds.Tables["ex"];
            DataRow DR0n = DT0n.Rows[0];

            if (DR0n["Summe"] != DBNull.Value) { xx = Convert.ToDouble(DR0n["Summe"]); }
            return xx;
        }

        /// <summary>
        /// Same sum as the parameterless overload, but the booking whose BID equals bid is left out
        /// of the total.
        /// </summary>
        public double GetTotalIncomePerAccount(long? bid)
        {
            DataSet ds = new DataSet();
            double xx = 0;

            string sql = " SELECT SUM(Betrag) as Summe FROM " +
                " (SELECT Betrag FROM Buchungen LEFT JOIN KtMa   " +
                " ON Buchungen.Konto2 = KtMa.Kontonummer AND Buchungen.MaID = KtMa.MaID   " +
                " WHERE (((KtMa.Marker = 'E'  OR KtMa.Marker = 'Z' )  " +
                " AND Buchungen.Konto1 = @nr1)  OR Buchungen.Konto2 = @nr2) " +
                " AND Buchungen.MaID = " + client.Client_number + " AND Buchungen.Jahr = " +
                client.Booking_year + " AND NOT BID = " + bid + " AND gebucht = false) as income";

            db.da = new OleDbDataAdapter(sql, db.conn);
            db.da.SelectCommand.Parameters.AddWithValue("@nr1", account_number);
            db.da.SelectCommand.Parameters.AddWithValue("@nr2", account_number);
            db.da.Fill(ds, "ex");
            DataTable DT0n = ds.Tables["ex"];
            DataRow DR0n = DT0n.Rows[0];

            if (DR0n["Summe"] != DBNull.Value) { xx = Convert.ToDouble(DR0n["Summe"]); }
            return xx;
        }

        /// <summary>
        /// Counts the year's bookings with this account on either side, booked or not, and returns
        /// the count as a double.
        /// </summary>
        public double GetCountBookingsPerAccount()
        {
            string sql = " SELECT count(bid) as anz FROM Buchungen " +
                         " WHERE (Konto1 = @nr1   " +
                         " OR Konto2 = @nr2) " +
                         " AND MaID = " + client.Client_number + " AND Jahr = " + client.Booking_year;

            db.da = new OleDbDataAdapter(sql, db.conn);
            db.da.SelectCommand.Parameters.AddWithValue("@nr1", account_number);
            db.da.SelectCommand.Parameters.AddWithValue("@nr2", account_number);
            DataSet myDataSet = new DataSet();
            db.da.Fill(myDataSet, "Buchungen");
            DataTable myDt = myDataSet.Tables["Buchungen"];
            DataRow myDr = myDt.Rows[0];

            if (myDr["anz"] != DBNull.Value) { return Convert.ToDouble(myDr["anz"]); }
            return 0;
        }
        /// <summary>
        /// Same count as GetCountBookingsPerAccount across all booking years of the client.
        /// </summary>
        public double GetTotalCountBookingsPerAccount()
        {
            string sql = " SELECT count(bid) as anz FROM Buchungen " +
                         " WHERE (Konto1 = @nr1   " +
                         " OR Konto2 = @nr2) " +
                         " AND MaID = " + client.Client_number;
            db.da = new OleDbDataAdapter(sql, db.conn);
            db.da.SelectCommand.Parameters.AddWithValue("@nr1", account_number);
            db.da.SelectCommand.Parameters.AddWithValue("@nr2", account_number);
            DataSet myDataSet = new DataSet();
            db.da.Fill(myDataSet, "Buchungen");
            DataTable myDt = myDataSet.Tables["Buchungen"];
            DataRow myDr = myDt.Rows[0];

            if (myDr["anz"] != DBNull.Value) { return Convert.ToDouble(myDr["anz"]); }
            return 0;
        }

        /// <summary>
        /// Sums unbooked Betrag of the year's bookings whose parentID equals parent_id and whose
        /// Konto2 is an 'A' or 'B' account or starts with '0'. Unlike GetTotalExpensePerAccount, no
        /// account filter applies.
        /// </summary>
        public double GetTotalExpensePerBooking(long parent_id)
        {
            DataSet ds = new DataSet();
            double xx = 0;
            string sql = "SELECT SUM(Betrag) as Summe FROM " +
             " (SELECT Betrag FROM Buchungen LEFT JOIN KtMa " +
             " ON Buchungen.Konto2 = KtMa.Kontonummer AND Buchungen.MaID = KtMa.MaID " +
             " WHERE (KtMa.Marker = 'A' OR KtMa.Marker = 'B' OR Left(Buchungen.Konto2,1) = '0' ) " +
             " AND Buchungen.MaID = " + client.Client_number + " AND Buchungen.Jahr = " + client.Booking_year + " AND gebucht = false " +
             " AND parentID = " + parent_id + " ) as ex";

            db.da = new OleDbDataAdapter(sql, db.conn);
            db.da.Fill(ds, "ex");
            DataTable DT0n = ds.Tables["ex"];
            DataRow DR0n = DT0n.Rows[0];

            if (DR0n["Summe"] != DBNull.Value) { xx = Convert.ToDouble(DR0n["Summe"]); }
            return xx;
        }

        /// <summary>
        /// Sums unbooked Betrag of the year's bookings under parent_id whose Konto2 is an 'E' or
        /// 'Z' account or starts with '1'. It returns 0 when nothing matches.
        /// </summary>
        public double GetTotalIncomePerBooking(long parent_id)
        {
            DataSet ds = new DataSet();
            double xx = 0;

            string sql = " SELECT SUM(Betrag) as Summe FROM " +
                " (SELECT Betrag FROM Buchungen LEFT JOIN KtMa   " +
                " ON Buchungen.Konto2 = KtMa.Kontonummer AND Buchungen.MaID = KtMa.MaID   " +
                " WHERE ((KtMa.Marker = 'E'  OR KtMa.Marker = 'Z' ) OR LEFT(Konto2,1) = '1') " +
                " AND Buchungen.MaID = " + client.Client_number + " AND Buchungen.Jahr = " + client.Booking_year + " AND gebucht = false " +
                 " AND parentID = " + parent_id + " ) as income";

            db.da = new OleDbDataAdapter(sql, db.conn);
            db.da.Fill(ds, "ex");
            DataTable DT0n = ds.Tables["ex"];
            DataRow DR0n = DT0n.Rows[0];

            if (DR0n["Summe"] != DBNull.Value) { xx = Convert.ToDouble(DR0n["Summe"]); }
            return xx;
        }

        /// <summary>
        /// Copies the account templates of KtGl joined with Konten for client.Client_tier_id into
        /// KtMa. Each copied row gets the highest MaID in Mandant, not client.Client_number, and
        /// Anfangsbestand is left unset.
        /// </summary>
        public void CopyAccounts()
        {
            string sql = "INSERT INTO KtMa (aktiv,deaktiviert, MaID, Konto, Kontonummer, Marker, liste, Gruppierung) " +
                "SELECT aktiv, deaktiviert, " +
                "(SELECT max(MaID) From Mandant), Konto, Kontonummer, Marker, liste, Gruppierung " +
                " From KtGl, Konten WHERE Konten.KtID = KtGl.KtID AND EbeneID = " + client.Client_tier_id;

            db.ExecQ(sql);
        }

        /// <summary>
        /// Replaces both lists with new empty ones rather than clearing them, so a reference a
        /// caller took earlier keeps its old entries.
        /// </summary>
        public void ClearAccounts()
        {
            accounts = new List<string>();
            accountnumbers = new List<string>();
        }

    }
}
