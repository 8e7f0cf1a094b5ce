/*
 * Reads report data from an OleDb database and returns it as DataSets or as nullable counts. Every
 * query method follows one pattern. It creates a fresh DBConnect, builds the SQL text by pasting
 * in dates, account numbers and caller-supplied fragments, and opens the connection. It then adds
 * maid and jahr as the first two OleDb parameters and copies the reader's result through
 * convertDataReaderToDataSet. The first table is then renamed to the name its report reads, such
 * as Buchungen, Spenden or Konten. The two Salden methods also turn the Saldo column into a
 * running total, and the Count methods read a single count column instead. Nothing is shared
 * between calls; each call opens and closes its own connection.
 */
using System;
using System.Windows.Forms;
using Classes;
using System.Data;
using System.Data.OleDb;

namespace Classes
{
    //Class to create and process DataSets for the reports
    public class ElveNiaDB
	{
		//Buchungen des Kontos im angefragten Zeitraum holen
		public DataSet SelectBuchungen(int maid, int jahr, int konto1, int konto2 , string dvon, string dbis, string order, string projekt, string gebucht, string bkonto ) 
		{
			// Each call gets its own DBConnect. Its conn is opened inside the try block and closed
			// in finally, so no connection outlives the method.
			DBConnect myDB = new DBConnect();
			DataSet ds = new DataSet();

			// A row matches when either Konto1 or Konto2 lies between konto1 and konto2, which are
			// written in as quoted text. projekt, gebucht and bkonto are appended as raw SQL, so
			// each must be empty or a complete condition beginning with a space and AND. order
			// must be a valid ORDER BY list, and storniert is added after it as the last sort key.
			string myCommText = "SELECT * FROM vBuchungenAlle " 
                + " WHERE ( (Buchungen.Konto1 >= '" + konto1 +"'  And Buchungen.Konto1 <= '" + konto2 +"' ) "
                + " OR  (Buchungen.Konto2 >= '" + konto1 +"'  And Buchungen.Konto2 <= '" + konto2 +"')  )"                + " AND CDate(Datum) >= CDate('" + EscapeSql(dvon) + "') AND CDate(Datum) <= CDate('" + EscapeSql(dbis) + "')"
                + projekt + gebucht + bkonto
                + " ORDER BY " + order + ", storniert";
			
			// If opening, binding or reading throws, finally still closes the connection and the
			// exception reaches the caller, so ds is never returned half-filled.
			try
			{
				OleDbCommand myCommand  = new OleDbCommand(myCommText, myDB.conn);
				// The connection is opened after the command exists but before ExecuteReader,
				// which needs an open connection.
				myDB.conn.Open() ;  
		
				// OleDb binds parameters by position, not by name, and this command text has no
				// placeholders of its own. These values therefore feed the parameters the queried
				// view expects, in the order added: parMaID first, parJahr second, both as
				// strings.
				myCommand.Parameters.AddWithValue("parMaID", maid.ToString());
				myCommand.Parameters.AddWithValue("parJahr", jahr.ToString());

				OleDbDataReader myReader = myCommand.ExecuteReader();
			
				// The reader yields one table per result set. Report code finds tables by name, so
				// the first one is renamed here.
				ds = convertDataReaderToDataSet( myReader ); 
                ds.Tables[0].TableName = "Buchungen";

				myReader.Close();
			}
			finally
			{
				myDB.conn.Close();
			}

			// Close on a connection that is already closed has no effect, so this leaves the state
			// as finally left it.
			myDB.conn.Close();
			return(ds);
		}

        /// <summary>
        /// Same flow as SelectBuchungen, but over vProjektjournal. It is filtered only by the date
        /// range and the raw projekt fragment, which must be empty or start with a space and AND.
        /// </summary>
        public DataSet SelectProjektBuchungen(int maid, int jahr, string order, string projekt, string dvon, string dbis)
        {
            DBConnect myDB = new DBConnect();
            DataSet ds = new DataSet();

            // Both sides go through CDate, so Datum is compared as a date, not as text. dvon and
            // dbis must be text CDate can read, and EscapeSql doubles any single quote so the
            // value stays inside its literal.
            string myCommText = "SELECT * FROM vProjektjournal WHERE CDate(Datum) >= CDate('" + EscapeSql(dvon) + "') AND CDate(Datum) <= CDate('" + EscapeSql(dbis) + "')" + projekt
                + " ORDER BY " + order + ", storniert";

            try
            {
                OleDbCommand myCommand = new OleDbCommand(myCommText, myDB.conn);
                myDB.conn.Open();

                // Binding is positional. Swapping these two lines would hand the year to the
                // view's first parameter.
                myCommand.Parameters.AddWithValue("parMaID", maid.ToString());
                myCommand.Parameters.AddWithValue("parJahr", jahr.ToString());

                OleDbDataReader myReader = myCommand.ExecuteReader();

                ds = convertDataReaderToDataSet(myReader);
                ds.Tables[0].TableName = "Buchungen";

                myReader.Close();
            }
            finally
            {
                myDB.conn.Close();
            }

            myDB.conn.Close();
            return (ds);
        }

        /// <summary>
        /// Overload without a date range. It returns every vProjektjournal row that the view's
        /// parameters and the projekt fragment let through.
        /// </summary>
        public DataSet SelectProjektBuchungen(int maid, int jahr, string order, string projekt)
        {
            DBConnect myDB = new DBConnect();
            DataSet ds = new DataSet();

            // WHERE 1=1 is always true and only gives the projekt fragment, which must begin with
            // AND, a clause to attach to. With an empty fragment this line filters nothing.
            string myCommText = "SELECT * FROM vProjektjournal WHERE 1=1" + projekt
                + " ORDER BY " + order + ", storniert";

            try
            {
                OleDbCommand myCommand = new OleDbCommand(myCommText, myDB.conn);
                myDB.conn.Open();

                myCommand.Parameters.AddWithValue("parMaID", maid.ToString());
                myCommand.Parameters.AddWithValue("parJahr", jahr.ToString());

                OleDbDataReader myReader = myCommand.ExecuteReader();

                ds = convertDataReaderToDataSet(myReader);
                // The table gets the same name as in the dated overload, so both results are read
                // the same way.
                ds.Tables[0].TableName = "Buchungen";

                myReader.Close();
            }
            finally
            {
                myDB.conn.Close();
            }

            myDB.conn.Close();
            return (ds);
        }

        //Buchungen des Kontos im angefragten Zeitraum und Saldo holen
        public DataSet SelectBuchungenSalden( int maid, int jahr, int konto1, string dvon, string dbis, string order, string projekt )
        {
            // Shares its reading steps with SelectBuchungen, then post-processes the Saldo column
            // before returning a fresh DataSet.
            DBConnect myDB = new DBConnect();
            DataSet ds = new DataSet();
            
            // The fixed ORDER BY Datum, Belegnummer sets the row sequence the running total below
            // is built along. Changing it changes every Saldo after the first row.
            string myCommText = "SELECT * FROM vBuchungenSalden "
                + " WHERE CDate(Datum) >= CDate('" + EscapeSql(dvon) + "') "
                + " AND CDate(Datum) <= CDate('" + EscapeSql(dbis) + "') "
                + " ORDER BY Datum, Belegnummer";
			
			try
			{
				OleDbCommand myCommand  = new OleDbCommand(myCommText, myDB.conn);
				myDB.conn.Open() ;  
		
				myCommand.Parameters.AddWithValue("parMaID", maid.ToString());
				myCommand.Parameters.AddWithValue("parJahr", jahr.ToString());
				// konto1 goes to the view's parKonto as text. It must stay third, after parMaID
				// and parJahr, because binding follows the order added.
				myCommand.Parameters.AddWithValue("parKonto", konto1.ToString());

				OleDbDataReader myReader = myCommand.ExecuteReader();
			
				ds = convertDataReaderToDataSet( myReader ); 
                ds.Tables[0].TableName = "Buchungen";

                myReader.Close();
			}

			finally
			{
				myDB.conn.Close();
			}

            // tab still belongs to ds, and a DataTable can sit in only one DataSet at a time. That
            // is why a copy, not tab itself, is added to ds1 further down.
            DataTable tab = ds.Tables[0];

            //1. Datensatz überspringen, da zu diesem Datensatz der Vorsaldo gehört
            for (int i = 1; i < tab.Rows.Count; i++)
            {
                tab.Rows[i]["Saldo"] = (Convert.ToDouble(tab.Rows[i - 1]["Saldo"]) + Convert.ToDouble(tab.Rows[i]["Saldo"])).ToString();
            }

            DataSet ds1 = new DataSet();
            // Copy duplicates the schema and the rows, including the summed Saldo values, into a
            // table ds1 can own.
            ds1.Tables.Add(tab.Copy());
            ds1.Tables[0].TableName = "Buchungen";

			myDB.conn.Close();
            return ds1;
		}
        //Buchungen des Kontos im angefragten Zeitraum und Saldo holen
        //Vorsaldo löschen bei Beginn eines neuen Wirtschaftsjahres
        public DataSet SelectBuchungenSalden1(int maid, int jahr, int konto1, string dvon, string dbis, string order, string projekt)
        {
            // Same query and parameters as SelectBuchungenSalden. Only the handling of the fetched
            // rows differs, depending on dbis.
            DBConnect myDB = new DBConnect();
            DataSet ds = new DataSet();

            string myCommText = "SELECT * FROM vBuchungenSalden "
                + " WHERE CDate(Datum) >= CDate('" + EscapeSql(dvon) + "') "
                + " AND CDate(Datum) <= CDate('" + EscapeSql(dbis) + "') "
                + " ORDER BY Datum, Belegnummer";

            try
            {
                OleDbCommand myCommand = new OleDbCommand(myCommText, myDB.conn);
                myDB.conn.Open();

                myCommand.Parameters.AddWithValue("parMaID", maid.ToString());
                myCommand.Parameters.AddWithValue("parJahr", jahr.ToString());
                // parKonto is bound third, as in SelectBuchungenSalden.
                myCommand.Parameters.AddWithValue("parKonto", konto1.ToString());

                OleDbDataReader myReader = myCommand.ExecuteReader();

                ds = convertDataReaderToDataSet(myReader);
                ds.Tables[0].TableName = "Buchungen";

                myReader.Close();
            }

            finally
            {
                myDB.conn.Close();
            }

            DataTable tab = ds.Tables[0];
           
            // dbis is read as day.month text: a value beginning 01.01 ends the range on the first
            // day of a year. Substring(0,5) throws if dbis is null or shorter than five
            // characters.
            if (dbis.Substring(0,5) == "01.01")
            {
                //Tabelle leeren
                tab.Clear();
            }
            else
            {
                //1. Datensatz überspringen, da zu diesem Datensatz der Vorsaldo gehört
                for (int i = 1; i < tab.Rows.Count; i++)
                {
                    // The same running total as in SelectBuchungenSalden: row 0 keeps its value
                    // and each later row adds the previous total, so 10, 5 and -3 become 10, 15
                    // and 12.
                    tab.Rows[i]["Saldo"] = (Convert.ToDouble(tab.Rows[i - 1]["Saldo"]) + Convert.ToDouble(tab.Rows[i]["Saldo"])).ToString();
                }
            } 

            DataSet ds1 = new DataSet();
            // A copy is needed here too, since tab is still owned by ds.
            ds1.Tables.Add(tab.Copy());
            ds1.Tables[0].TableName = "Buchungen";

            myDB.conn.Close();
            return ds1;
        }

        //Steuerdaten für den angefragten Zeitraum
        public DataSet SelectSteuer(int maid, int jahr, string dvon, string dbis)
        {
            DBConnect myDB = new DBConnect();
            DataSet ds = new DataSet();

            // Only the date range filters vSteuern in the text. maid and jahr reach the view
            // through the two positional parameters.
            string myCommText = "SELECT * FROM vSteuern " 
                + " WHERE CDate(Datum) >= CDate('" + EscapeSql(dvon) + "') AND CDate(Datum) <= CDate('" + EscapeSql(dbis) + "')";
			
			try
			{
				OleDbCommand myCommand  = new OleDbCommand(myCommText, myDB.conn);
				myDB.conn.Open() ;  
		
				myCommand.Parameters.AddWithValue("parMaID", maid.ToString());
				myCommand.Parameters.AddWithValue("parJahr", jahr.ToString());

				OleDbDataReader myReader = myCommand.ExecuteReader();
			
				ds = convertDataReaderToDataSet( myReader ); 
                // The table is named Buchungen, not after the view, so whatever reads this DataSet
                // must use that name.
                ds.Tables[0].TableName = "Buchungen";

                myReader.Close();
			}

			finally
			{
				myDB.conn.Close();
			}

			myDB.conn.Close();
			return(ds);
		}

		//Korrekturbuchungen des Jahres holen
		public DataSet SelectKorrektur( int maid, int jahr) 
		{
			DBConnect myDB = new DBConnect();
			DataSet ds = new DataSet();

			// There is no WHERE clause, so which rows return depends only on the view and the two
			// parameters bound below.
			string myCommText = "SELECT * FROM vKorrekturbuchungen";
			
			try
			{
				OleDbCommand myCommand  = new OleDbCommand( myCommText, myDB.conn);
				myDB.conn.Open() ;  
		
				myCommand.Parameters.AddWithValue("parMaID", maid.ToString());
				myCommand.Parameters.AddWithValue("parJahr", jahr.ToString());

				OleDbDataReader myReader = myCommand.ExecuteReader();
			
				ds = convertDataReaderToDataSet( myReader ); 
                ds.Tables[0].TableName = "Buchungen";

                myReader.Close();
			}

			finally
			{
				myDB.conn.Close();
			}

			myDB.conn.Close();
			return(ds);
		}

        //Anlagenverzeichnis
        public DataSet SelectAnlageVerm(int maid, int jahr)
        {
            DBConnect myDB = new DBConnect();
            DataSet ds = new DataSet();

            // Reads the vAnlagen view that CountAnlagen counts, and returns its rows in a table
            // named Anlagen.
            string myCommText = "SELECT * FROM vAnlagen";

            try
            {
                OleDbCommand myCommand = new OleDbCommand(myCommText, myDB.conn);
                myDB.conn.Open();

                myCommand.Parameters.AddWithValue("parMaID", maid.ToString());
                myCommand.Parameters.AddWithValue("parJahr", jahr.ToString());

                OleDbDataReader myReader = myCommand.ExecuteReader();

                ds = convertDataReaderToDataSet(myReader);
                ds.Tables[0].TableName = "Anlagen";

                myReader.Close();
            }

            finally
            {
                myDB.conn.Close();
            }

            myDB.conn.Close();
            return (ds);
        }

		//Bestanskonten (Kasse, Bank) des Jahres holen
		public DataSet SelectBestand( int maid, int jahr) 
		{
			DBConnect myDB = new DBConnect();
			DataSet ds = new DataSet();

			// Reads the whole view. SelectBestandAnfang below narrows the same view to one
			// account.
			string myCommText = "SELECT * FROM vRBBestandskontenGebucht";
			
			try
			{
				OleDbCommand myCommand  = new OleDbCommand( myCommText, myDB.conn);
				myDB.conn.Open() ;  
		
				myCommand.Parameters.AddWithValue("parMaID", maid.ToString());
				myCommand.Parameters.AddWithValue("parJahr", jahr.ToString());

				OleDbDataReader myReader = myCommand.ExecuteReader();
			
				ds = convertDataReaderToDataSet( myReader ); 
                ds.Tables[0].TableName = "Buchungen";

                myReader.Close();
			}

			finally
			{
				myDB.conn.Close();
			}

			myDB.conn.Close();
			return(ds);
		}

		//Anfangsbestände holen
		public DataSet SelectBestandAnfang( int maid, int jahr, string konto) 
		{
			DBConnect myDB = new DBConnect();
			DataSet ds = new DataSet();

			// konto is quoted and escaped, so a value like a'b becomes a''b inside the literal.
			// The filter keeps only rows whose Kontonummer equals that text exactly.
			string myCommText = "SELECT * FROM vRBBestandskontenGebucht" + " WHERE Kontonummer = '" + EscapeSql(konto) + "'";
			
			try
			{
				OleDbCommand myCommand  = new OleDbCommand( myCommText, myDB.conn);
				myDB.conn.Open() ;  
		
				myCommand.Parameters.AddWithValue("parMaID", maid.ToString());
				myCommand.Parameters.AddWithValue("parJahr", jahr.ToString());

				OleDbDataReader myReader = myCommand.ExecuteReader();
			
				ds = convertDataReaderToDataSet( myReader ); 
                ds.Tables[0].TableName = "Buchungen";

                myReader.Close();
			}

			finally
			{
				myDB.conn.Close();
			}

			myDB.conn.Close();
			return(ds);
		}

        //Anfangsbestände Salden holen
        public DataSet SelectBestandAnfangSalden( int maid, int jahr, string konto) 
		{
			DBConnect myDB = new DBConnect();
			DataSet ds = new DataSet();

			// Same lookup as SelectBestandAnfang, but against vBKonten. Both return a table named
			// Buchungen.
			string myCommText = "SELECT * FROM vBKonten" + " WHERE Kontonummer = '" + EscapeSql(konto) + "'";
			
			try
			{
				OleDbCommand myCommand  = new OleDbCommand( myCommText, myDB.conn);
				myDB.conn.Open() ;  
		
				myCommand.Parameters.AddWithValue("parMaID", maid.ToString());
				myCommand.Parameters.AddWithValue("parJahr", jahr.ToString());

				OleDbDataReader myReader = myCommand.ExecuteReader();
			
				ds = convertDataReaderToDataSet( myReader ); 
                ds.Tables[0].TableName = "Buchungen";

                myReader.Close();
			}

			finally
			{
				myDB.conn.Close();
			}

			myDB.conn.Close();
			return(ds);
		}

		//Buchungen des Kontos im angefragten Zeitraum holen
		public DataSet SelectBuchungen( int maid, int jahr, int konto1, int konto2, string dvon, string dbis) 
		{
			DBConnect myDB = new DBConnect();
			DataSet ds = new DataSet();
			
			// Buchwert is the signed amount for account konto1: Einnahme minus Ausgabe plus
			// Transfer, with Transfer negated when konto1 is the booking's Konto1. For example,
			// Transfer 50 gives -50 when Konto1 is konto1 and +50 when Konto2 is. Einnahme 100
			// with Ausgabe 0 gives 100. CDbl turns each amount into a number first, and the WHERE
			// keeps bookings where konto1 is on either side.
			string myCommText = "SELECT    Datum, Belegnummer ,Belegnummer2 ,BText ,Konto1 ,Konto2 ,Einnahme ,Ausgabe ,Transfer ,storniert"
				                +" ,(CDbl(Einnahme) - CDbl(Ausgabe) + CDbl((iif(Konto1 = '" + konto1 
				                + "', Transfer*(-1), Transfer)))) as Buchwert " 
				                + " FROM vBuchungen "
				                + " WHERE (Konto1 = '" + konto1 + "' OR Konto2 = '" + konto1 
				                + "') AND CDate(Datum) >= CDate('" + EscapeSql(dvon) + "') AND CDate(Datum) <= CDate('" + EscapeSql(dbis) + "') ORDER BY Datum";
			try
			{
				OleDbCommand myCommand  = new OleDbCommand(myCommText, myDB.conn);
				myDB.conn.Open() ;  
		
				myCommand.Parameters.AddWithValue("parMaID", maid.ToString());
				myCommand.Parameters.AddWithValue("parJahr", jahr.ToString());

				OleDbDataReader myReader = myCommand.ExecuteReader();
			
				ds = convertDataReaderToDataSet( myReader ); 
                // The computed Buchwert arrives as an ordinary column of this table, next to the
                // selected fields.
                ds.Tables[0].TableName = "Buchungen";

                myReader.Close();
			}

			finally
			{
				myDB.conn.Close();
			}

			myDB.conn.Close();
			return(ds);
		}

        //get data for AnlageVerm
        public DataSet SelectAnlage(int maid, int jahr)
        {
            DBConnect myDB = new DBConnect();
            DataSet ds = new DataSet();
            // Reads vRBAnlagenVerdichtet into a table named Anlagen, the same name
            // SelectAnlageVerm uses for vAnlagen.
            string myCommText = "SELECT * FROM vRBAnlagenVerdichtet";

            try
            {
                OleDbCommand myCommand = new OleDbCommand(myCommText, myDB.conn);
                myDB.conn.Open();

                myCommand.Parameters.AddWithValue("parMaID", maid.ToString());
                myCommand.Parameters.AddWithValue("parJahr", jahr.ToString());

                OleDbDataReader myReader = myCommand.ExecuteReader();

                ds = convertDataReaderToDataSet(myReader);
                ds.Tables[0].TableName = "Anlagen";

                myReader.Close();
            }

            finally
            {
                myDB.conn.Close();
            }

            myDB.conn.Close();
            return (ds);
        }
        /// <summary>
        /// Returns vRBEinnahmekonten in a table named Einnahme, with only maid and jahr as inputs.
        /// </summary>
        public DataSet SelectEinnahme(int maid, int jahr)
        {
            DBConnect myDB = new DBConnect();
            DataSet ds = new DataSet();
            string myCommText = "SELECT * FROM vRBEinnahmekonten";

            try
            {
                OleDbCommand myCommand = new OleDbCommand(myCommText, myDB.conn);
                myDB.conn.Open();

                myCommand.Parameters.AddWithValue("parMaID", maid.ToString());
                myCommand.Parameters.AddWithValue("parJahr", jahr.ToString());

                OleDbDataReader myReader = myCommand.ExecuteReader();

                ds = convertDataReaderToDataSet(myReader);
                ds.Tables[0].TableName = "Einnahme";

                myReader.Close();
            }

            finally
            {
                myDB.conn.Close();
            }

            myDB.conn.Close();
            return (ds);
        }

        /// <summary>
        /// Same shape as SelectEinnahme, including the table name Einnahme, but over
        /// vÜbersichtEAKonten.
        /// </summary>
        public DataSet SelectÜberEinnahme(int maid, int jahr)
        {
            DBConnect myDB = new DBConnect();
            DataSet ds = new DataSet();
            string myCommText = "SELECT * FROM vÜbersichtEAKonten";

            try
            {
                OleDbCommand myCommand = new OleDbCommand(myCommText, myDB.conn);
                myDB.conn.Open();

                myCommand.Parameters.AddWithValue("parMaID", maid.ToString());
                myCommand.Parameters.AddWithValue("parJahr", jahr.ToString());

                OleDbDataReader myReader = myCommand.ExecuteReader();

                ds = convertDataReaderToDataSet(myReader);
                ds.Tables[0].TableName = "Einnahme";

                myReader.Close();
            }

            finally
            {
                myDB.conn.Close();
            }

            myDB.conn.Close();
            return (ds);
        }

        /// <summary>
        /// Same shape as SelectEinnahme, over vRBAusgabekonten, with the table named Ausgabe.
        /// </summary>
        public DataSet SelectAusgabe(int maid, int jahr)
        {
            DBConnect myDB = new DBConnect();
            DataSet ds = new DataSet();
            string myCommText = "SELECT * FROM vRBAusgabekonten";

            try
            {
                OleDbCommand myCommand = new OleDbCommand(myCommText, myDB.conn);
                myDB.conn.Open();

                myCommand.Parameters.AddWithValue("parMaID", maid.ToString());
                myCommand.Parameters.AddWithValue("parJahr", jahr.ToString());

                OleDbDataReader myReader = myCommand.ExecuteReader();

                ds = convertDataReaderToDataSet(myReader);
                ds.Tables[0].TableName = "Ausgabe";

                myReader.Close();
            }

            finally
            {
                myDB.conn.Close();
            }

            myDB.conn.Close();
            return (ds);
        }

		//get data for Mandant
		public DataSet SelectMandant( int maid, int jahr) 
		{					
			DBConnect myDB = new DBConnect();
			DataSet ds = new DataSet();
			// Reads vRBMandant. Which rows come back depends only on the view and the two
			// parameters.
			string myCommText = "SELECT * FROM vRBMandant";
			
			try
			{
				OleDbCommand myCommand  = new OleDbCommand(myCommText, myDB.conn);
				myDB.conn.Open() ;  
		
				myCommand.Parameters.AddWithValue("parMaID", maid.ToString());
				myCommand.Parameters.AddWithValue("parJahr", jahr.ToString());

				OleDbDataReader myReader = myCommand.ExecuteReader();
			
				ds = convertDataReaderToDataSet( myReader ); 
                ds.Tables[0].TableName = "Mandant";

                myReader.Close();
			}

			finally
			{
				myDB.conn.Close();
			}

			myDB.conn.Close();
			return(ds);
		}

		//Spendenverzeichnis 
		public DataSet SelectNatPersonen(int maid, int jahr) {
			DBConnect myDB = new DBConnect();
			DataSet ds = new DataSet();
			
			// Sorted by Datum then Belegnummer in SQL. The copy step reads rows in sequence, so
			// the Spenden table keeps that order.
			string myCommText = "SELECT * FROM vSpendenNatPersonen ORDER BY Datum, Belegnummer";

		try
		{
			OleDbCommand myCommand  = new OleDbCommand(myCommText, myDB.conn);
			myDB.conn.Open() ;  
		
			myCommand.Parameters.AddWithValue("parMaID", maid.ToString());
			myCommand.Parameters.AddWithValue("parJahr", jahr.ToString());

			OleDbDataReader myReader = myCommand.ExecuteReader();
			
			ds = convertDataReaderToDataSet( myReader ); 
            ds.Tables[0].TableName = "Spenden";

            myReader.Close();
		}

		finally
		{
			myDB.conn.Close();
		}

		myDB.conn.Close();
		return(ds);
        }

        //Spendenverzeichnis 
        public DataSet SelectJurPersonen(int maid, int jahr)
        {
            DBConnect myDB = new DBConnect();
            DataSet ds = new DataSet();

            // Same shape as SelectNatPersonen, over vSpendenJurPersonen, with the same table name
            // Spenden.
            string myCommText = "SELECT * FROM vSpendenJurPersonen ORDER BY Datum, Belegnummer";

            try
            {
                OleDbCommand myCommand = new OleDbCommand(myCommText, myDB.conn);
                myDB.conn.Open();

                myCommand.Parameters.AddWithValue("parMaID", maid.ToString());
                myCommand.Parameters.AddWithValue("parJahr", jahr.ToString());

                OleDbDataReader myReader = myCommand.ExecuteReader();

                ds = convertDataReaderToDataSet(myReader);
                ds.Tables[0].TableName = "Spenden";

                myReader.Close();
            }

            finally
            {
                myDB.conn.Close();
            }

            myDB.conn.Close();
            return (ds);
        }

        //Spendenverzeichnis 
        public DataSet SelectSammlung(int maid, int jahr)
        {
            DBConnect myDB = new DBConnect();
            DataSet ds = new DataSet();

            // Same shape again, over vSpendensammlung, with the table named Spenden.
            string myCommText = "SELECT * FROM vSpendensammlung ORDER BY Datum, Belegnummer";

            try
            {
                OleDbCommand myCommand = new OleDbCommand(myCommText, myDB.conn);
                myDB.conn.Open();

                myCommand.Parameters.AddWithValue("parMaID", maid.ToString());
                myCommand.Parameters.AddWithValue("parJahr", jahr.ToString());

                OleDbDataReader myReader = myCommand.ExecuteReader();

                ds = convertDataReaderToDataSet(myReader);
                ds.Tables[0].TableName = "Spenden";

                myReader.Close();
            }

            finally
            {
                myDB.conn.Close();
            }

            myDB.conn.Close();
            return (ds);
        }

		//Spendenverzeichnis 
		public DataSet SelectBeiträge(int maid, int jahr) {
			DBConnect myDB = new DBConnect();
			DataSet ds = new DataSet();
			
			// Same shape again, over vMandatsträgerbeiträge, with the table named Spenden.
			string myCommText = "SELECT * FROM vMandatsträgerbeiträge ORDER BY Datum, Belegnummer";

		try
		{
			OleDbCommand myCommand  = new OleDbCommand(myCommText, myDB.conn);
			myDB.conn.Open() ;  
		
			myCommand.Parameters.AddWithValue("parMaID", maid.ToString());
			myCommand.Parameters.AddWithValue("parJahr", jahr.ToString());

			OleDbDataReader myReader = myCommand.ExecuteReader();
			
			ds = convertDataReaderToDataSet( myReader ); 
            ds.Tables[0].TableName = "Spenden";

            myReader.Close();
		}

		finally
		{
			myDB.conn.Close();
		}

		myDB.conn.Close();
		return(ds);
        }

		//Konten (Einnahmekonten, Ausgabekonten) des Jahres holen
		public DataSet SelectEAKonten( int maid, int jahr) 
		{
			DBConnect myDB = new DBConnect();
			DataSet ds = new DataSet();

			// Reads the view that CountEA counts, so for the same maid and jahr at the same moment
			// the row count matches that number.
			string myCommText = "SELECT * FROM vRBBuchungenEAKonten";

			
			try
			{
				OleDbCommand myCommand  = new OleDbCommand(myCommText, myDB.conn);
				myDB.conn.Open() ;  
		
				myCommand.Parameters.AddWithValue("parMaID", maid.ToString());
				myCommand.Parameters.AddWithValue("parJahr", jahr.ToString());

				OleDbDataReader myReader = myCommand.ExecuteReader();
			
				ds = convertDataReaderToDataSet( myReader ); 
                ds.Tables[0].TableName = "Konten";

                myReader.Close();
			}

			finally
			{
				myDB.conn.Close();
			}

			myDB.conn.Close();
			return(ds);
		}


		//Konten (Einnahmekonten, Ausgabekonten) des Zeitraumes einzeln holen
		public DataSet SelectEAEinzeln( int maid, int jahr, string von, string bis, string dvon, string dbis, string bkonto ) 
		{
			DBConnect myDB = new DBConnect();
			DataSet ds = new DataSet();

			// bkonto is appended right after the view name, so it must be empty or a complete
			// clause beginning with a space, such as a WHERE condition. The sort keys follow it.
			string myCommText = "SELECT * FROM vBuchungenEAKontenEinzeln"  + bkonto + " ORDER BY Datum, Belegnummer";
				
			try
			{
				OleDbCommand myCommand  = new OleDbCommand(myCommText, myDB.conn);
				myDB.conn.Open() ;  
		
				// Six positional values, all strings: parMaID, parJahr, the account range von and
				// bis, then the date range dvon and dbis. Here the dates are bound as parameters,
				// not pasted into the text, so they do not go through EscapeSql. The order must
				// match the view's parameter order.
				myCommand.Parameters.AddWithValue("parMaID", maid.ToString());
				myCommand.Parameters.AddWithValue("parJahr", jahr.ToString());
				myCommand.Parameters.AddWithValue("parKontoVon", von);
				myCommand.Parameters.AddWithValue("parKontoBis", bis);
				myCommand.Parameters.AddWithValue("parDatumVon", dvon);
				myCommand.Parameters.AddWithValue("parDatumBis", dbis);

				OleDbDataReader myReader = myCommand.ExecuteReader();
			
				ds = convertDataReaderToDataSet( myReader ); 
                ds.Tables[0].TableName = "Konten";

                myReader.Close();
			}

			finally
			{
				myDB.conn.Close();
			}

			myDB.conn.Close();
			return(ds);
		}

		//Einnahme Bankkonten und Kasssenkonten holen
		public DataSet SelectBKontenÜbersicht( int maid, int jahr) 
		{
			DBConnect myDB = new DBConnect();
			DataSet ds = new DataSet();

			// Reads vÜbersichtBKontenGebucht into a table named Konten.
			string myCommText = "SELECT * FROM vÜbersichtBKontenGebucht";
			
			try
			{
				OleDbCommand myCommand  = new OleDbCommand( myCommText, myDB.conn);
				myDB.conn.Open() ;  
		
				myCommand.Parameters.AddWithValue("parMaID", maid.ToString());
				myCommand.Parameters.AddWithValue("parJahr", jahr.ToString());

				OleDbDataReader myReader = myCommand.ExecuteReader();
			
				ds = convertDataReaderToDataSet( myReader ); 
                ds.Tables[0].TableName = "Konten";

                myReader.Close();
			}

			finally
			{
				myDB.conn.Close();
			}

			myDB.conn.Close();
			return(ds);
		}

        //Bestand Bankkonten und Kasssenkonten holen
        public DataSet SelectBKonten(int maid, int jahr)
        {
            DBConnect myDB = new DBConnect();
            DataSet ds = new DataSet();

            // Reads the view that CountB counts, so for the same maid and jahr at the same moment
            // the row count matches that number.
            string myCommText = "SELECT * FROM vRBBuchungenBKonten";

            try
            {
                OleDbCommand myCommand = new OleDbCommand(myCommText, myDB.conn);
                myDB.conn.Open();

                myCommand.Parameters.AddWithValue("parMaID", maid.ToString());
                myCommand.Parameters.AddWithValue("parJahr", jahr.ToString());

                OleDbDataReader myReader = myCommand.ExecuteReader();

                ds = convertDataReaderToDataSet(myReader);
                ds.Tables[0].TableName = "Konten";

                myReader.Close();
            }

            finally
            {
                myDB.conn.Close();
            }

            myDB.conn.Close();
            return (ds);
        }

        //get data for Bescheinigungen
        public DataSet SelectZuwendungen(int maid, int jahr, string dvon, string dbis, string tabelle)
        {
            DBConnect myDB = new DBConnect();
            DataSet ds = new DataSet();
            // tabelle names the view or table to read and is inserted as it is, so it must be an
            // existing object name. The result table is always named Spenden, whichever source was
            // read.
            string myCommText = "SELECT * FROM " + tabelle + " WHERE CDate(Datum) >= CDate('" + EscapeSql(dvon) + "') AND CDate(Datum) <= CDate('" + EscapeSql(dbis) + "')";

            try
            {
                OleDbCommand myCommand = new OleDbCommand(myCommText, myDB.conn);
                myDB.conn.Open();

                myCommand.Parameters.AddWithValue("parMaID", maid.ToString());
                myCommand.Parameters.AddWithValue("parJahr", jahr.ToString());
                OleDbDataReader myReader = myCommand.ExecuteReader();

                ds = convertDataReaderToDataSet(myReader);
                ds.Tables[0].TableName = "Spenden";

                myReader.Close();
            }

            finally
            {
                myDB.conn.Close();
            }

            myDB.conn.Close();
            return (ds);
        }

        /// <summary>
        /// Like SelectZuwendungen, plus a filter on one AdrID. person_id is written as plain
        /// digits, and a null value adds nothing after AdrID =, so callers pass a value.
        /// </summary>
        public DataSet SelectZuwendungenViaPerson(int maid, int jahr,
                                                    string dvon, string dbis,
                                                    string tabelle, long? person_id)
        {
            DBConnect myDB = new DBConnect();
            DataSet ds = new DataSet();
            string myCommText = "SELECT * FROM " + tabelle +
                                 " WHERE CDate(Datum) >= CDate('" + EscapeSql(dvon) +
                                  "') AND CDate(Datum) <= CDate('" + EscapeSql(dbis) +
                                  "')  AND AdrID = " + person_id;

            try
            {
                OleDbCommand myCommand = new OleDbCommand(myCommText, myDB.conn);
                myDB.conn.Open();

                myCommand.Parameters.AddWithValue("parMaID", maid.ToString());
                myCommand.Parameters.AddWithValue("parJahr", jahr.ToString());

                OleDbDataReader myReader = myCommand.ExecuteReader();

                ds = convertDataReaderToDataSet(myReader);
                ds.Tables[0].TableName = "Spenden";

                myReader.Close();
            }

            finally
            {
                myDB.conn.Close();
            }

            myDB.conn.Close();
            return (ds);
        }

        //DataTable
        public DataSet convertDataReaderToDataSet(OleDbDataReader reader)
        {

            // Builds the DataSet by hand from the reader's schema, one DataTable per result set,
            // in the order the provider returns them.
            DataSet objDataSet = new DataSet();// Datenbank
            // do-while runs the body for the current result set before asking NextResult, so the
            // first result is never skipped.
            do
            {
                // GetSchemaTable describes the columns of the current result. It returns null when
                // that result carries no rows, which the else branch handles.
                DataTable objDataTable = reader.GetSchemaTable(); //Tabelle
                DataTable objDataTableNew = new DataTable();
                if ((objDataTable != null))
                {
                    // Add Columns
                    for (int i = 0; (i < objDataTable.Rows.Count); i++)
                    {
                        DataRow dr = objDataTable.Rows[i];
                        string strColumnName = (string)dr["ColumnName"];
                        // Each schema row supplies a column name and a .NET type. The new column
                        // copies only these two. Two result columns with the same name make
                        // Columns.Add throw DuplicateNameException.
                        DataColumn objDataColumn = new DataColumn(strColumnName, (Type)dr["DataType"]);
                        objDataTableNew.Columns.Add(objDataColumn);	// Datenspalte
                    };
                    // The table is added with no name, so the DataSet names it Table1, Table2 and
                    // so on. This is why every caller renames Tables[0].
                    objDataSet.Tables.Add(objDataTableNew);// Datenbank

                    // Get all Records
                    while (reader.Read())
                    {
                        DataRow dr = objDataTableNew.NewRow();
                        for (int i = 0; (i < reader.FieldCount); i++)
                        {
                            // Values are placed by ordinal, so reader column i fills table column
                            // i. Null fields arrive as DBNull.Value and are stored as such.
                            dr[i] = reader.GetValue(i);	// Zeile
                        }
                        objDataTableNew.Rows.Add(dr);	// Zeile
                    }
                }
                else
                {
                    // For a result without a schema, the table gets a single RowsAffected column
                    // holding one row with the count the provider reports.
                    DataColumn objDataColumn = new DataColumn("RowsAffected");
                    objDataTableNew.Columns.Add(objDataColumn);	// Datenspalte
                    objDataSet.Tables.Add(objDataTableNew);//Datenbank
                    DataRow dr = objDataTableNew.NewRow();
                    dr[0] = reader.RecordsAffected;
                    objDataTableNew.Rows.Add(dr);	// Zeile
                }
            } while (reader.NextResult());

            // Each loop pass adds one table in either branch, so the DataSet has at least one
            // table and callers can index Tables[0] directly.
            return (objDataSet);
        }

        //Anzahl Einnahmen und Ausgaben im angefragten Zeitraum holen
        public int? CountEA(int maid, int jahr)
        {
            // Same connection handling as the Select methods, but the single count is read
            // straight from the reader instead of through convertDataReaderToDataSet.
            DBConnect myDB = new DBConnect();

            string myCommText = "SELECT count(*) as anz FROM vRBBuchungenEAKonten ";
            // count(*) without GROUP BY yields exactly one row, so after a successful read this
            // holds the count. null is returned only if no row is read.
            int? anzEA = null;

            try
            {
                OleDbCommand myCommand = new OleDbCommand(myCommText, myDB.conn);
                myDB.conn.Open();

                myCommand.Parameters.AddWithValue("parMaID", maid.ToString());
                myCommand.Parameters.AddWithValue("parJahr", jahr.ToString());

                OleDbDataReader myReader = myCommand.ExecuteReader();

                while (myReader.Read())
                {
                    // Convert.ToInt16 limits the count to 32767, and a larger count throws
                    // OverflowException. The short is widened to int? on assignment.
                    anzEA = Convert.ToInt16(myReader["anz"]);
                }
                myReader.Close();
            }
            finally
            {
                myDB.conn.Close();
            }
            myDB.conn.Close();
            return anzEA;
        }
        //Anzahl Buchungen der Bankkonten und Kassenkonten holen
        public int? CountB(int maid, int jahr)
        {
            DBConnect myDB = new DBConnect();

            // Counts the view SelectBKonten reads, with the same two parameters.
            string myCommText = "SELECT count(*) as anz FROM vRBBuchungenBKonten";
            int? anzB = null;

            try
            {
                OleDbCommand myCommand = new OleDbCommand(myCommText, myDB.conn);
                myDB.conn.Open();

                myCommand.Parameters.AddWithValue("parMaID", maid.ToString());
                myCommand.Parameters.AddWithValue("parJahr", jahr.ToString());

                OleDbDataReader myReader = myCommand.ExecuteReader();

                while (myReader.Read())
                {
                    // Same Int16 conversion as CountEA, with the same 32767 limit.
                    anzB = Convert.ToInt16(myReader["anz"]);
                }
                myReader.Close();
            }
            finally
            {
                myDB.conn.Close();
            }
            myDB.conn.Close();
            return anzB;
        }

        //Anzahl Anlagen im aktuellen Jahr
        public int? CountAnlagen(int maid, int jahr)
        {
            DBConnect myDB = new DBConnect();

            // Counts vAnlagen, the view SelectAnlageVerm returns.
            string myCommText = "SELECT count(*) as anz FROM vAnlagen";
            int? anzA = null;

            try
            {
                OleDbCommand myCommand = new OleDbCommand(myCommText, myDB.conn);
                myDB.conn.Open();

                myCommand.Parameters.AddWithValue("parMaID", maid.ToString());
                myCommand.Parameters.AddWithValue("parJahr", jahr.ToString());

                OleDbDataReader myReader = myCommand.ExecuteReader();

                while (myReader.Read())
                {
                    // The while loop keeps the value of the last row read, and that row is the
                    // only one a count query returns.
                    anzA = Convert.ToInt16(myReader["anz"]);
                }
                myReader.Close();
            }
            finally
            {
                myDB.conn.Close();
            }
            myDB.conn.Close();
            return anzA;
        }

        //Anzahl Spendenverzeichnis 
        public int? CountSpendenNat(int maid, int jahr)
        {
            DBConnect myDB = new DBConnect();

            // Counts the view SelectNatPersonen reads. The ORDER BY there does not affect the
            // number.
            string myCommText = "SELECT count(*) as anz FROM vSpendenNatPersonen";
            int? anzS = null;

            try
            {
                OleDbCommand myCommand = new OleDbCommand(myCommText, myDB.conn);
                myDB.conn.Open();

                myCommand.Parameters.AddWithValue("parMaID", maid.ToString());
                myCommand.Parameters.AddWithValue("parJahr", jahr.ToString());

                OleDbDataReader myReader = myCommand.ExecuteReader();

                while (myReader.Read())
                {
                    anzS = Convert.ToInt16(myReader["anz"]);
                }
                myReader.Close();
            }
            finally
            {
                myDB.conn.Close();
            }
            myDB.conn.Close();
            return anzS;
        }

        //Anzahl Spendenverzeichnis 
        public int? CountSpendenJur(int maid, int jahr)
        {
            DBConnect myDB = new DBConnect();

            // Counts the view SelectJurPersonen reads, with the same two parameters.
            string myCommText = "SELECT count(*) as anz FROM vSpendenJurPersonen";
            int? anzS = null;

            try
            {
                OleDbCommand myCommand = new OleDbCommand(myCommText, myDB.conn);
                myDB.conn.Open();

                myCommand.Parameters.AddWithValue("parMaID", maid.ToString());
                myCommand.Parameters.AddWithValue("parJahr", jahr.ToString());

                OleDbDataReader myReader = myCommand.ExecuteReader();

                while (myReader.Read())
                {
                    anzS = Convert.ToInt16(myReader["anz"]);
                }
                myReader.Close();
            }
            finally
            {
                myDB.conn.Close();
            }
            myDB.conn.Close();
            return anzS;
        }

        //Anzahl Spendenverzeichnis 
        public int? CountSpendenSamm(int maid, int jahr)
        {
            DBConnect myDB = new DBConnect();

            // Counts the view SelectSammlung reads, with the same two parameters.
            string myCommText = "SELECT count(*) as anz FROM vSpendensammlung";
            int? anzS = null;

            try
            {
                OleDbCommand myCommand = new OleDbCommand(myCommText, myDB.conn);
                myDB.conn.Open();

                myCommand.Parameters.AddWithValue("parMaID", maid.ToString());
                myCommand.Parameters.AddWithValue("parJahr", jahr.ToString());

                OleDbDataReader myReader = myCommand.ExecuteReader();

                while (myReader.Read())
                {
                    anzS = Convert.ToInt16(myReader["anz"]);
                }
                myReader.Close();
            }
            finally
            {
                myDB.conn.Close();
            }
            myDB.conn.Close();
            return anzS;
        }

        //Anzahl Spendenverzeichnis 
        public int? CountBeiträge(int maid, int jahr)
        {
            DBConnect myDB = new DBConnect();

            // Counts the view SelectBeiträge reads, with the same two parameters.
            string myCommText = "SELECT count(*) as anz FROM vMandatsträgerbeiträge";
            int? anzS = null;

            try
            {
                OleDbCommand myCommand = new OleDbCommand(myCommText, myDB.conn);
                myDB.conn.Open();

                myCommand.Parameters.AddWithValue("parMaID", maid.ToString());
                myCommand.Parameters.AddWithValue("parJahr", jahr.ToString());

                OleDbDataReader myReader = myCommand.ExecuteReader();

                while (myReader.Read())
                {
                    anzS = Convert.ToInt16(myReader["anz"]);
                }
                myReader.Close();
            }
            finally
            {
                myDB.conn.Close();
            }
            myDB.conn.Close();
            return anzS;
        }

        //Anzahl Korrektunbuchungen im angefragten Zeitraum holen
        public int? CountKorrekturen(int maid, int jahr)
        {
            DBConnect myDB = new DBConnect();

            // Counts vKorrekturbuchungen, the view SelectKorrektur returns, under the same maid
            // and jahr.
            string myCommText = "SELECT count(*) as anz FROM vKorrekturbuchungen";
            int? anzK = null;

            try
            {
                OleDbCommand myCommand = new OleDbCommand(myCommText, myDB.conn);
                myDB.conn.Open();

                myCommand.Parameters.AddWithValue("parMaID", maid.ToString());
                myCommand.Parameters.AddWithValue("parJahr", jahr.ToString());

                OleDbDataReader myReader = myCommand.ExecuteReader();

                while (myReader.Read())
                {
                    // Same Int16 conversion and null-on-no-row behaviour as the other Count
                    // methods.
                    anzK = Convert.ToInt16(myReader["anz"]);
                }
                myReader.Close();
            }
            finally
            {
                myDB.conn.Close();
            }
            myDB.conn.Close();
            return anzK;
        }

        //Hochkommas in Textwerten für SQL verdoppeln
        private static string EscapeSql(string value)
        {
            // Doubling each single quote keeps text inside a '...' literal, so a'b becomes a''b. A
            // null value stays null, and concatenating null into the command text adds nothing.
            return value == null ? null : value.Replace("'", "''");
        }
	}
}
