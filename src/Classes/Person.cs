/*
 * Holds one address for the current client and moves it between its fields and two OleDb tables:
 * Adressen, the master addresses, and BuchungsAdressen, the copies attached to bookings. The
 * property setters check each value as it arrives. A failed check sets the shared error flag and
 * adds a German message to error_msg. SetPerson and SetLotOfPerson insert only while that flag is
 * clear. GetPerson and GetBookingPerson fill the private fields directly, and the Update methods
 * write those fields back, matched either by AID or by Mavis_id. Some setters read other fields,
 * so Type, Country_code and Member must be assigned before First_name/Title, Post_code and
 * Member_code.
 */
using System;
using System.Collections.Generic;
using System.Data;
using OleDb = System.Data.OleDb;

namespace Classes
{
    public class Person
    {
        /// <summary>
        /// Every query in this class goes through this one instance, and each call replaces the
        /// adapter or command stored on it. A Clone shares the same reference.
        /// </summary>
        public DBConnect db = new DBConnect();
        /// <summary>
        /// Supplies Client_number, which fills the MaID filter and column, and Booking_year, which
        /// limits the booking updates.
        /// </summary>
        public Client client = new Client();
        /// <summary>
        /// Holds the AID of the Adressen row. It is concatenated into the WHERE text of the delete,
        /// load and update queries, and it is AdrID in the booking copies.
        /// </summary>
        private long? person_id = null;
        /// <summary>
        /// Set only by SetBookingPerson, from the highest AID in BuchungsAdressen after a copy has
        /// been inserted.
        /// </summary>
        private long? booking_person_id = null;
        private string type = "";
        private string first_name = "";
        private string family_name = "";
        private string title = "";
        private string street = "";
        private string country_code = "";
        private string location = "";
        private string district = "";
        /// <summary>
        /// Unlike the other strings this starts as null, so Post_code returns null until it is
        /// assigned or loaded by GetPerson.
        /// </summary>
        private string post_code;
        private string box="";
        private string member = "";
        private string member_code = "";
        private DateTime? birthday = null;
        /// <summary>
        /// No query in this class reads or stores this flag. CheckPrinted returns the database
        /// value instead of setting it.
        /// </summary>
        private bool printed;
        /// <summary>
        /// Stored in the Mavis column on insert and loaded by GetPerson. GetPersons and Filter show
        /// an 'X' in the Intern column for rows where it is false.
        /// </summary>
        private bool mavis;
        /// <summary>
        /// Key for the Mavis update, lookup and booking methods. It is concatenated into their
        /// WHERE text and never loaded by GetPerson.
        /// </summary>
        private long? mavis_id = null;
        /// <summary>
        /// Sticky: setters only ever set it to true, and nothing in this class resets it. After one
        /// failed check, SetPerson returns true and skips the insert until the caller clears it.
        /// </summary>
        public bool error;
        /// <summary>
        /// Messages accumulate in assignment order. The same message can appear twice if a setter
        /// fails twice.
        /// </summary>
        public List<string> error_msg = new List<string>();
        
        public string Type
        {
            get
            {
                return type;
            }
            set
            {
                // The empty value is still stored after the error is recorded, and this holds for
                // every validating setter.
                if (value == "")
                {
                    error = true;
                    error_msg.Add("Es wurde keine Adressart ausgewählt.");
                }
                type = value;
            }
        }

        public string First_name
        {
            get
            {
                return first_name;
            }
            set
            {
                // The check looks at type as it is when this setter runs. If First_name is set to
                // "" before Type, type is still "" and no error is raised.
                if (value == "" && type == "natürliche Person")
                {
                    error = true;
                    error_msg.Add("Es wurde kein Vorname angegeben.");
                }
                first_name = value;
            }
        }

        public string Family_name
        {
            get
            {
                return family_name;
            }
            set
            {
                // Required for both address types, since the message covers either a surname or a
                // company name.
                if (value == "")
                {
                    error = true;
                    error_msg.Add("Es wurde kein Nachname/ keine Firma angegeben.");
                }
                family_name = value;
            }
        }

        public string Title
        {
            get
            {
                return title;
            }
            set
            {
                // Same dependency on type as First_name. The empty entry from GetTitleList fails
                // here for a natural person.
                if (value == "" && type == "natürliche Person")
                {
                    error = true;
                    error_msg.Add("Es wurde keine Anrede ausgewählt.");
                }
                title = value;
            }
        }

        public string Street
        {
            get
            {
                return street;
            }
            set
            {
                if (value == "")
                {
                    error = true;
                    error_msg.Add("Es wurde keine Straße angegeben.");
                }
                street = value;
            }
        }

        public string Post_code
        {
            get
            {
                return post_code;
            }
            set
            {
                // Checked only when country_code is "D" at the time of assignment. For example,
                // "1234" with "D" fails the length test, while "1234" with any other code is
                // accepted. An empty value already fails the length test.
                if ((value == "" && country_code == "D") || (value.ToString().Length != 5 && country_code == "D"))
                {
                    error = true;
                    error_msg.Add("Es wurde keine korrekte Postleitzahl angegeben.");
                }
                post_code = value;
            }
        }

        public string Member
        {
            get
            {
                return member;
            }
            set
            {
                // Required regardless of type; GetMemberList supplies the two accepted values.
                if (value == "")
                {
                    error = true;
                    error_msg.Add("Es wurde keine Mitgliedsart ausgewählt.");
                }
                member = value;
            }
        }

        public string Member_code
        {
            get
            {
                return member_code;
            }
            set
            {
                // Required only when member already holds "Mitglied", so Member must be assigned
                // first.
                if (value == "" && member == "Mitglied")
                {
                    error = true;
                    error_msg.Add("Es wurde keine Mitgliedsnummer angegeben.");
                }
                member_code = value;
            }
        }

        public string Location
        {
            get
            {
                return location;
            }
            set
            {
                // Required for every address; District and Box are not checked.
                if (value == "")
                {
                    error = true;
                    error_msg.Add("Es wurde kein Ort angegeben.");
                }
                location = value;
            }
        }

        public string District
        {
            get
            {
                return district;
            }
            set
            {
                district = value;
            }
        }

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

        public long? Booking_person_id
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

        public long? Person_id
        {
            get
            {
                return person_id;
            }
            set
            {
                person_id = value;
            }
        }

        public string Country_code
        {
            get
            {
                return country_code;
            }
            set
            {
                // Not validated itself. It only affects Post_code checks made after it is set.
                country_code = value;
            }
        }

        public string Box
        {
            get
            {
                return box;
            }
            set
            {
                box = value;
            }
        }

        public DateTime? Birthday
        {
            get
            {
                return birthday;
            }
            set
            {
                birthday = value;
            }
        }

        public bool Mavis
        {
            get
            {
                return mavis;
            }
            set
            {
                mavis = value;
            }
        }

        public long? Mavis_id
        {
            get
            {
                return mavis_id;
            }
            set
            {
                mavis_id = value;
            }
        }

        /// <summary>
        /// No MaID condition is applied, so orphaned booking addresses of every client are removed.
        /// "DELETE *" is the Access form of the statement.
        /// </summary>
        public void DeleteBookingPersons()
        {          
            //Deletes all booking addresses that belong to no booking
            string query = "DELETE *  FROM BuchungsAdressen  WHERE AID in " +
                           " (SELECT BuchungsAdressen.AID FROM BuchungsAdressen LEFT JOIN Buchungen ON BuchungsAdressen.AID = Buchungen.AID " +
                           " WHERE Buchungen.AID " +
                           " is null)";


            db.ExecQ(query);
        }

        /// <summary>
        /// Only the Adressen row is removed. Booking copies in BuchungsAdressen keep their own data
        /// and stay in place.
        /// </summary>
        public void DeletePerson()
        {
            string query = "DELETE *  FROM Adressen  WHERE AID = " + person_id;
            db.ExecQ(query);
        }

        /// <summary>
        /// Joins the booking bid to its booking address and returns that address's gedruckt flag
        /// from the first row. It returns false when no such booking exists.
        /// </summary>
        public bool CheckPrinted(long bid)
        {
            string query = "SELECT gedruckt FROM Buchungen, BuchungsAdressen " +
                           " WHERE Buchungen.AID = BuchungsAdressen.AID " +
                           " AND Buchungen.BID = " + bid;

            db.da = new System.Data.OleDb.OleDbDataAdapter(query, db.conn);
            DataSet ds = new DataSet();
            // DataAdapter.Fill opens and closes the connection itself when it is closed, so no
            // explicit Open is needed here.
            db.da.Fill(ds, "Buchungen");
            DataTable dt = ds.Tables["Buchungen"];
            if (dt.Rows.Count > 0)
            {
                DataRow dr = dt.Rows[0];
                return Convert.ToBoolean(dr["gedruckt"]);
            }
            else
                return false;

        }

        /// <summary>
        /// Returns every Adressen row of the current client in table "Adressen". Nachname is
        /// renamed Name and Bezirk is renamed Ortsteil. Rows are sorted by surname, first name and
        /// then AID.
        /// </summary>
        public DataSet GetPersons()
        {
            string query = "SELECT AID, " +
                         " iif(Mavis=false, 'X','') as Intern, " +
                 #region cols
                         " Anrede, Vorname, Nachname as Name, Adressart, Mitglied, Mitgliedsnummer, Strasse, Bezirk as Ortsteil, PLZ, Ort, LKZ, Postfach, Geburtsdatum" +
                  #endregion
	                     " FROM Adressen WHERE MaID = " + client.Client_number +
                  #region order by
	                     " ORDER BY Nachname, Vorname, AID, Adressart, Anrede, Mitglied, Mitgliedsnummer, Geburtsdatum, Strasse, PLZ, LKZ, Bezirk, Ort, Postfach";
                   #endregion

            db.da = new System.Data.OleDb.OleDbDataAdapter(query, db.conn);
            DataSet ds = new DataSet();
            db.da.Fill(ds, "Adressen");
            return ds;
        }

        /// <summary>
        /// Builds one text column per row in the form "Surname, First: Street, PLZ Ort,
        /// Bezirk#AID". For example, a row with AID 42 ends in "#42", so the id can be recovered
        /// after the last '#'.
        /// </summary>
        public DataSet GetPersonForList()
        {
            string query = "SELECT (Nachname & ', ' & Vorname & ': ' & Strasse & ', ' & PLZ & ' ' & Ort & ', ' & Bezirk & '#' & AID) as Adresse FROM Adressen WHERE MaID = " + client.Client_number +
                           " ORDER BY Nachname, Vorname";

            db.da = new System.Data.OleDb.OleDbDataAdapter(query, db.conn);
            DataSet ds = new DataSet();
            db.da.Fill(ds, "Adressen");
            return ds;
        }

        /// <summary>
        /// The select text is appended right after the MaID condition, so it has to start with its
        /// own connector, such as " AND Ort = 'X'". An empty string returns the same rows as
        /// GetPersons, except that Bezirk is missing from the sort.
        /// </summary>
        public DataSet Filter (string select)
        {
            string query = "SELECT AID, " +
                         " iif(Mavis=false, 'X','') as Intern, " +
                #region cols
                         " Anrede, Vorname, Nachname as Name, Adressart, Mitglied, Mitgliedsnummer, Strasse, Bezirk as Ortsteil, PLZ, Ort, LKZ, Postfach, Geburtsdatum" +
                 #endregion
	                     " FROM Adressen WHERE MaID = " + client.Client_number + select +
                #region order by
	                     " ORDER BY Nachname, Vorname, AID, Adressart, Anrede, Mitglied, Mitgliedsnummer, Geburtsdatum, Strasse, PLZ, LKZ, Ort, Postfach";
                 #endregion

            db.da = new System.Data.OleDb.OleDbDataAdapter(query, db.conn);
            DataSet ds = new DataSet();
            db.da.Fill(ds, "Adressen");
            return ds;
        }

        /// <summary>
        /// Returns the error flag: true means nothing was inserted. The new row's AID is not read
        /// back into person_id.
        /// </summary>
        public bool SetPerson()
        {
            if (!error)
            {
                string query = "INSERT INTO Adressen (Anrede, Vorname, Nachname, Geburtsdatum, Mitglied, Mitgliedsnummer, " +
                              "Adressart, LKZ, Strasse, Ort, PLZ, Postfach, MaID, Mavis, MavisID, Bezirk) " +
                              "VALUES (@an, @vor, @nach, @geb, @mitg, @mitnr, @art, @lkz, @str, @ort, @plz, @post, @maid, @mavis, @mavisid, @bezirk);";
                #region SQLCommands
                // OleDb binds parameters by position, not by name. The Add calls below must follow
                // the order of the VALUES list, and reordering either one shifts values into the
                // wrong columns.
                db.cmd = new OleDb.OleDbCommand(query, db.conn);

                //Commands
                db.cmd.Parameters.Add(new OleDb.OleDbParameter("@an", title));
                db.cmd.Parameters.Add(new OleDb.OleDbParameter("@vor", first_name));
                db.cmd.Parameters.Add(new OleDb.OleDbParameter("@nach", family_name));
                // A null birthday becomes DBNull, so the column stores Null instead of failing the
                // conversion.
                db.cmd.Parameters.Add(new OleDb.OleDbParameter("@geb", birthday ?? Convert.DBNull));
                db.cmd.Parameters.Add(new OleDb.OleDbParameter("@mitg", member));
                db.cmd.Parameters.Add(new OleDb.OleDbParameter("@mitnr", member_code));
                db.cmd.Parameters.Add(new OleDb.OleDbParameter("@art", type));
                db.cmd.Parameters.Add(new OleDb.OleDbParameter("@lkz", country_code));
                db.cmd.Parameters.Add(new OleDb.OleDbParameter("@str", street));
                db.cmd.Parameters.Add(new OleDb.OleDbParameter("@ort", location));
                db.cmd.Parameters.Add(new OleDb.OleDbParameter("@plz", post_code));
                db.cmd.Parameters.Add(new OleDb.OleDbParameter("@post", box));
                // Ties the new row to the current client, which is what the MaID filters in
                // GetPersons and Filter select on.
                db.cmd.Parameters.Add(new OleDb.OleDbParameter("@maid", client.Client_number));
                db.cmd.Parameters.Add(new OleDb.OleDbParameter("@mavis", mavis));
                // A missing Mavis_id is stored as Null, the same way as birthday.
                db.cmd.Parameters.Add(new OleDb.OleDbParameter("@mavisid", mavis_id ?? Convert.DBNull));
                db.cmd.Parameters.Add(new OleDb.OleDbParameter("@bezirk", district));
                
                #endregion

                // The parameterless ExecQ is called after db.cmd has been prepared. The string
                // overload is used for the plain queries elsewhere.
                db.ExecQ();
            }
            return error;  //Returns true if the input was not valid
        }
         
        /// <summary>
        /// Copies the Adressen row person_id into BuchungsAdressen, keeping the source AID in
        /// AdrID. It then takes the highest AID in BuchungsAdressen as the id of the new copy.
        /// </summary>
        public void SetBookingPerson()
        {
            long id = 0;
            string query = "INSERT INTO BuchungsAdressen (Mitgliedsnummer,Adressart,Anrede,Vorname,Nachname,Firma,Strasse,LKZ,PLZ,Ort,Postfach,Mitglied,Geburtsdatum,Mavis,PPLZ,MaID, MavisID, AdrID, Bezirk) " +
                            "SELECT Mitgliedsnummer,Adressart,Anrede,Vorname,Nachname,Firma,Strasse,LKZ,PLZ,Ort,Postfach,Mitglied,Geburtsdatum,Mavis,PPLZ,MaID, MavisID, AID, Bezirk " +
                            "FROM Adressen  WHERE AID = " + person_id;
            

            // The copy is made with INSERT ... SELECT, so all values come from the stored row, not
            // from this object's fields.
            db.ExecQ(query);

            string selectquery = "SELECT max(AID) as maxaid " + 
                                 " FROM BuchungsAdressen ";
            db.da = new System.Data.OleDb.OleDbDataAdapter(selectquery, db.conn);
            DataSet ds = new DataSet();
            db.da.Fill(ds, "BuchungsAdressen");
            DataTable dt = ds.Tables["BuchungsAdressen"];
            DataRow dr = dt.Rows[0];

            // max over an empty table yields Null, and its ToString is "". That case maps to id 1;
            // otherwise the number is converted.
            string test = dr["maxaid"].ToString();
            if (test == "")
                id = 1;
            else
                id = Convert.ToInt64(dr["maxaid"]);

           
            booking_person_id = id;
        }
 
        /// <summary>
        /// Writes the editable fields to the Adressen row person_id. MaID, Mavis and MavisID are
        /// left unchanged, and the error flag is not consulted.
        /// </summary>
        public void UpdatePerson()
        {
            
            string query = "UPDATE Adressen SET "+
                            " Anrede = @an, " +
                            " Vorname =  @vor, "+
                            " Nachname =  @nach, "+
                            " Geburtsdatum =  @geb, "+
                            " Mitglied =  @mitg, " +
                            " Mitgliedsnummer =  @mitnr, "+
                            " Adressart =  @art, "+
                            " LKZ =  @lkz, "+
                            " Strasse =  @str, "+
                            " Ort =  @ort, "+
                            " Bezirk =  @bezirk, " +
                            " PLZ = @plz, " +
                            " Postfach = @post " +
                            "WHERE AID = " + person_id;

             #region SQLCommands
             // The parameters are bound by position, so they follow the SET order here: @bezirk
             // comes before @plz, unlike in the insert.
             db.cmd = new OleDb.OleDbCommand(query, db.conn);

             //Commands
             db.cmd.Parameters.Add(new OleDb.OleDbParameter("@an", title));
             db.cmd.Parameters.Add(new OleDb.OleDbParameter("@vor", first_name));
             db.cmd.Parameters.Add(new OleDb.OleDbParameter("@nach", family_name));
             db.cmd.Parameters.Add(new OleDb.OleDbParameter("@geb", birthday??Convert.DBNull));
             db.cmd.Parameters.Add(new OleDb.OleDbParameter("@mitg", member));
             db.cmd.Parameters.Add(new OleDb.OleDbParameter("@mitnr", member_code));
             db.cmd.Parameters.Add(new OleDb.OleDbParameter("@art", type));
             db.cmd.Parameters.Add(new OleDb.OleDbParameter("@lkz", country_code));
             db.cmd.Parameters.Add(new OleDb.OleDbParameter("@str", street));
             db.cmd.Parameters.Add(new OleDb.OleDbParameter("@ort", location));
             // Must stay between @ort and @plz to match the SET list above.
             db.cmd.Parameters.Add(new OleDb.OleDbParameter("@bezirk", district));
             db.cmd.Parameters.Add(new OleDb.OleDbParameter("@plz", post_code));
             db.cmd.Parameters.Add(new OleDb.OleDbParameter("@post", box));

             #endregion
            
             db.ExecQ();

        }

        /// <summary>
        /// Updates the booking copies of this address (AdrID = person_id) whose booking is in the
        /// client's booking year and whose gedruckt flag is false. Copies already printed keep
        /// their old data.
        /// </summary>
        public void UpdateBookingPerson()
        {
           
            string query = "UPDATE BuchungsAdressen as a, Buchungen as b SET "+
                            " a.Anrede = @an, "+
                            " a.Vorname =  @vor, "+
                            " a.Nachname =  @nach, "+
                            " a.Geburtsdatum =  @geb, "+
                            " a.Mitglied =  @mitg, " +
                            " a.Mitgliedsnummer =  @mitnr, "+
                            " a.Adressart =  @art, "+
                            " a.LKZ =  @lkz, "+
                            " a.Strasse =  @str, "+
                            " a.Ort =  @ort, "+
                            " a.Bezirk =  @bezirk, " +
                            " a.PLZ = @plz, " +
                            " a.Postfach = @post " +
                            "WHERE b.AID = a.AID " +
                            " AND b.Jahr = " + client.Booking_year +
                            " AND a.AdrID = " + person_id +
                            " AND a.gedruckt = false";
             #region SQLCommands
             // Same positional order as the SET list: Bezirk, then PLZ, then Postfach.
             db.cmd = new OleDb.OleDbCommand(query, db.conn);

             //Commands
             db.cmd.Parameters.Add(new OleDb.OleDbParameter("@an", title));
             db.cmd.Parameters.Add(new OleDb.OleDbParameter("@vor", first_name));
             db.cmd.Parameters.Add(new OleDb.OleDbParameter("@nach", family_name));
             db.cmd.Parameters.Add(new OleDb.OleDbParameter("@geb", birthday ?? Convert.DBNull));
             db.cmd.Parameters.Add(new OleDb.OleDbParameter("@mitg", member));
             db.cmd.Parameters.Add(new OleDb.OleDbParameter("@mitnr", member_code));
             db.cmd.Parameters.Add(new OleDb.OleDbParameter("@art", type));
             db.cmd.Parameters.Add(new OleDb.OleDbParameter("@lkz", country_code));
             db.cmd.Parameters.Add(new OleDb.OleDbParameter("@str", street));
             db.cmd.Parameters.Add(new OleDb.OleDbParameter("@ort", location));
             db.cmd.Parameters.Add(new OleDb.OleDbParameter("@bezirk", district));
             db.cmd.Parameters.Add(new OleDb.OleDbParameter("@plz", post_code));
             db.cmd.Parameters.Add(new OleDb.OleDbParameter("@post", box));

             #endregion

             db.ExecQ();


        }	

        /// <summary>
        /// Builds the same insert with the same validation gate as SetPerson, but runs it through
        /// db.ExecQuery instead of db.ExecQ.
        /// </summary>
        public bool SetLotOfPerson()
        {
            if (!error)
            {
                string query = "INSERT INTO Adressen (Anrede, Vorname, Nachname, Geburtsdatum, Mitglied, Mitgliedsnummer, " +
                              "Adressart, LKZ, Strasse, Ort, PLZ, Postfach, MaID, Mavis, MavisID, Bezirk) " +
                              "VALUES (@an, @vor, @nach, @geb, @mitg, @mitnr, @art, @lkz, @str, @ort, @plz, @post, @maid, @mavis, @mavisid, @bezirk);";
                #region SQLCommands
                // The parameter order must match the VALUES list, which is the same one SetPerson
                // uses.
                db.cmd = new OleDb.OleDbCommand(query, db.conn);

                //Commands
                db.cmd.Parameters.Add(new OleDb.OleDbParameter("@an", title));
                db.cmd.Parameters.Add(new OleDb.OleDbParameter("@vor", first_name));
                db.cmd.Parameters.Add(new OleDb.OleDbParameter("@nach", family_name));
                db.cmd.Parameters.Add(new OleDb.OleDbParameter("@geb", birthday ?? Convert.DBNull));
                db.cmd.Parameters.Add(new OleDb.OleDbParameter("@mitg", member));
                db.cmd.Parameters.Add(new OleDb.OleDbParameter("@mitnr", member_code));
                db.cmd.Parameters.Add(new OleDb.OleDbParameter("@art", type));
                db.cmd.Parameters.Add(new OleDb.OleDbParameter("@lkz", country_code));
                db.cmd.Parameters.Add(new OleDb.OleDbParameter("@str", street));
                db.cmd.Parameters.Add(new OleDb.OleDbParameter("@ort", location));
                db.cmd.Parameters.Add(new OleDb.OleDbParameter("@plz", post_code));
                db.cmd.Parameters.Add(new OleDb.OleDbParameter("@post", box));
                db.cmd.Parameters.Add(new OleDb.OleDbParameter("@maid", client.Client_number));
                db.cmd.Parameters.Add(new OleDb.OleDbParameter("@mavis", mavis));
                db.cmd.Parameters.Add(new OleDb.OleDbParameter("@mavisid", mavis_id ?? Convert.DBNull));
                db.cmd.Parameters.Add(new OleDb.OleDbParameter("@bezirk", district));

                #endregion

                // The result is returned the same way as in SetPerson: true means the insert was
                // skipped.
                db.ExecQuery();
            }
            return error;  //Returns true if the input was not valid
        }

        /// <summary>
        /// Same column updates as UpdatePerson, but rows are matched by MavisID within the current
        /// client instead of by AID. Every row sharing that MavisID is changed.
        /// </summary>
        public void UpdateMavisPerson()
        {

            string query = "UPDATE Adressen SET " +
                            " Anrede = @an, " +
                            " Vorname =  @vor, " +
                            " Nachname =  @nach, " +
                            " Geburtsdatum =  @geb, " +
                            " Mitglied =  @mitg, " +
                            " Mitgliedsnummer =  @mitnr, " +
                            " Adressart =  @art, " +
                            " LKZ =  @lkz, " +
                            " Strasse =  @str, " +
                            " Ort =  @ort, " +
                            " Bezirk =  @bezirk, " +
                            " PLZ = @plz, " +
                            " Postfach = @post " +
                            "WHERE MavisID = " + mavis_id +
                            " AND MaID = " + client.Client_number;

            #region SQLCommands
            // The parameters are in SET order, with @bezirk before @plz.
            db.cmd = new OleDb.OleDbCommand(query, db.conn);

            //Commands
            db.cmd.Parameters.Add(new OleDb.OleDbParameter("@an", title));
            db.cmd.Parameters.Add(new OleDb.OleDbParameter("@vor", first_name));
            db.cmd.Parameters.Add(new OleDb.OleDbParameter("@nach", family_name));
            db.cmd.Parameters.Add(new OleDb.OleDbParameter("@geb", birthday ?? Convert.DBNull));
            db.cmd.Parameters.Add(new OleDb.OleDbParameter("@mitg", member));
            db.cmd.Parameters.Add(new OleDb.OleDbParameter("@mitnr", member_code));
            db.cmd.Parameters.Add(new OleDb.OleDbParameter("@art", type));
            db.cmd.Parameters.Add(new OleDb.OleDbParameter("@lkz", country_code));
            db.cmd.Parameters.Add(new OleDb.OleDbParameter("@str", street));
            db.cmd.Parameters.Add(new OleDb.OleDbParameter("@ort", location));
            db.cmd.Parameters.Add(new OleDb.OleDbParameter("@bezirk", district));
            db.cmd.Parameters.Add(new OleDb.OleDbParameter("@plz", post_code));
            db.cmd.Parameters.Add(new OleDb.OleDbParameter("@post", box));

            #endregion

            db.ExecQuery();

        }

        /// <summary>
        /// The booking counterpart of UpdateMavisPerson. It matches copies by MavisID and client,
        /// limited to the current booking year and to unprinted copies.
        /// </summary>
        public void UpdateBookingMavisPerson()
        {

            string query = "UPDATE BuchungsAdressen as a, Buchungen as b SET " +
                            " a.Anrede = @an, " +
                            " a.Vorname =  @vor, " +
                            " a.Nachname =  @nach, " +
                            " a.Geburtsdatum =  @geb, " +
                            " a.Mitglied =  @mitg, " +
                            " a.Mitgliedsnummer =  @mitnr, " +
                            " a.Adressart =  @art, " +
                            " a.LKZ =  @lkz, " +
                            " a.Strasse =  @str, " +
                            " a.Ort =  @ort, " +
                            " a.Bezirk =  @bezirk, " +
                            " a.PLZ = @plz, " +
                            " a.Postfach = @post " +
                            "WHERE a.AID = b.AID " +
                            " AND b.Jahr = " + client.Booking_year +
                            " AND a.MavisID = " + mavis_id +
                            " AND a.gedruckt = false" +
                            " AND a.MaID = " + client.Client_number;
            #region SQLCommands
            // Positional binding again, following the SET order of the query above.
            db.cmd = new OleDb.OleDbCommand(query, db.conn);

            //Commands
            db.cmd.Parameters.Add(new OleDb.OleDbParameter("@an", title));
            db.cmd.Parameters.Add(new OleDb.OleDbParameter("@vor", first_name));
            db.cmd.Parameters.Add(new OleDb.OleDbParameter("@nach", family_name));
            db.cmd.Parameters.Add(new OleDb.OleDbParameter("@geb", birthday ?? Convert.DBNull));
            db.cmd.Parameters.Add(new OleDb.OleDbParameter("@mitg", member));
            db.cmd.Parameters.Add(new OleDb.OleDbParameter("@mitnr", member_code));
            db.cmd.Parameters.Add(new OleDb.OleDbParameter("@art", type));
            db.cmd.Parameters.Add(new OleDb.OleDbParameter("@lkz", country_code));
            db.cmd.Parameters.Add(new OleDb.OleDbParameter("@str", street));
            db.cmd.Parameters.Add(new OleDb.OleDbParameter("@ort", location));
            db.cmd.Parameters.Add(new OleDb.OleDbParameter("@bezirk", district));
            db.cmd.Parameters.Add(new OleDb.OleDbParameter("@plz", post_code));
            db.cmd.Parameters.Add(new OleDb.OleDbParameter("@post", box));

            #endregion

            db.ExecQuery();

        }

        /// <summary>
        /// Keeps only the client's Mavis addresses whose MavisID is in list_mid. For example,
        /// stored ids 5, 7 and 9 with list {5, 9} delete the rows with 7. An empty list deletes
        /// every Mavis row of the client, and rows with Mavis false are never touched.
        /// </summary>
        public void DeleteMavisPersons(List<long> list_mid)
        {
            string query = "SELECT MavisID FROM Adressen WHERE MaID = " + client.Client_number + " AND Mavis = true ";
            
            db.da = new System.Data.OleDb.OleDbDataAdapter(query, db.conn);
            DataSet ds = new DataSet();
            db.da.Fill(ds, "Adressen");
            // The rows are a disconnected copy, so deleting in the database while looping over
            // them does not change the loop.
            DataTable dt = ds.Tables[0];

            // Each stored id is compared against the whole list, so the work grows with the number
            // of rows times the list length.
            foreach (DataRow dr in dt.Rows)
            {
                bool test = false;
                
                foreach (long l in list_mid)
                {

                    if (l == Convert.ToInt64(dr["MavisID"]))
                        test = true;
                }

                if (!test)
                {
                    string quer = "DELETE FROM Adressen " +
                           " WHERE MavisID = " + dr["MavisID"] +
                           " AND MaID = " + client.Client_number;

                    // The delete also filters on MaID, so equal MavisIDs of other clients are
                    // kept.
                    db.ExecQ(quer);
                }
            }
         }

        public bool existPerson()
        {
            // A null id becomes the SQL literal null. "AID = null" matches no row, so the method
            // returns false instead of failing.
            string aid = person_id != null ? person_id.ToString() : "null";
            string query = "SELECT * FROM Adressen WHERE AID = "+aid;

            db.da = new System.Data.OleDb.OleDbDataAdapter(query, db.conn);
            DataSet ds = new DataSet();
            db.da.Fill(ds, "Adressen");
            DataTable dt = ds.Tables["Adressen"];

            if (dt.Rows.Count > 0)
                return true;
            else
                return false;
        }

        /// <summary>
        /// Loads the Adressen row person_id into the private fields, bypassing the setters, so
        /// error and error_msg are unaffected. If no row matches, all fields keep their previous
        /// values.
        /// </summary>
        public void GetPerson()
        {

            string query = "SELECT  Mitgliedsnummer, Adressart, Anrede, Vorname,  Nachname, Strasse, LKZ, PLZ, Ort, "+
                "Postfach,  Mitglied, Geburtsdatum, Mavis, Bezirk " +
                           "FROM Adressen WHERE AID = " + person_id;

            db.da = new System.Data.OleDb.OleDbDataAdapter(query, db.conn);
            DataSet ds = new DataSet();
            db.da.Fill(ds, "Adressen");
            DataTable dt = ds.Tables["Adressen"];
            if (dt.Rows.Count > 0)
            {
                DataRow dr = dt.Rows[0];
                // Convert.ToString turns a Null column into "", so empty database fields load as
                // empty strings.
                member_code = Convert.ToString(dr["Mitgliedsnummer"]);
                type = Convert.ToString(dr["Adressart"]);
                title = Convert.ToString(dr["Anrede"]);
                first_name = Convert.ToString(dr["Vorname"]);
                family_name = Convert.ToString(dr["Nachname"]);
                street = Convert.ToString(dr["Strasse"]);
                country_code = Convert.ToString(dr["LKZ"]);
                post_code = Convert.ToString(dr["PLZ"]);
                location = Convert.ToString(dr["Ort"]);
                box = Convert.ToString(dr["Postfach"]);
                member = Convert.ToString(dr["Mitglied"]);
                district = Convert.ToString(dr["Bezirk"]);
                // The DBNull check is needed because Convert.ToDateTime throws on DBNull.
                if(dr["Geburtsdatum"] != System.DBNull.Value)
                birthday = Convert.ToDateTime(dr["Geburtsdatum"]);
                else birthday = null;
                mavis = Convert.ToBoolean(dr["Mavis"]);
            }
        }

        /// <summary>
        /// Loads a booking copy by AdrID. An address can have one copy per booking, and with no
        /// ORDER BY the first row returned is the one used.
        /// </summary>
        public void GetBookingPerson()
        {

            string query = "SELECT  Mitgliedsnummer, Adressart, Anrede, Vorname,  Nachname, Strasse, LKZ, PLZ, Ort, " +
                "Postfach,  Mitglied, Geburtsdatum, Mavis, Bezirk " +
                           "FROM BuchungsAdressen WHERE AdrID = " + person_id;

            db.da = new System.Data.OleDb.OleDbDataAdapter(query, db.conn);
            DataSet ds = new DataSet();
            db.da.Fill(ds, "Adressen");
            DataTable dt = ds.Tables["Adressen"];
            if (dt.Rows.Count > 0)
            {
                DataRow dr = dt.Rows[0];
                member_code = Convert.ToString(dr["Mitgliedsnummer"]);
                type = Convert.ToString(dr["Adressart"]);
                title = Convert.ToString(dr["Anrede"]);
                first_name = Convert.ToString(dr["Vorname"]);
                family_name = Convert.ToString(dr["Nachname"]);
                street = Convert.ToString(dr["Strasse"]);
                country_code = Convert.ToString(dr["LKZ"]);
                post_code = Convert.ToString(dr["PLZ"]);
                location = Convert.ToString(dr["Ort"]);
                box = Convert.ToString(dr["Postfach"]);
                member = Convert.ToString(dr["Mitglied"]);
                district = Convert.ToString(dr["Bezirk"]);
                if (dr["Geburtsdatum"] != System.DBNull.Value)
                    birthday = Convert.ToDateTime(dr["Geburtsdatum"]);
                else birthday = null;
                mavis = Convert.ToBoolean(dr["Mavis"]);
            }
        }

        /// <summary>
        /// Returns the Mavis_id back when this client has a row with it, and otherwise 0. The
        /// result is never null, so a caller tests for 0.
        /// </summary>
        public long? GetMavisPerson()
        {
            string query = "SELECT * FROM Adressen " +
                           " WHERE MavisID = " + mavis_id +
                           " AND MaID = " + client.Client_number;

            db.da = new System.Data.OleDb.OleDbDataAdapter(query, db.conn);
            DataSet ds = new DataSet();
            db.da.Fill(ds, "Adressen");
            DataTable dt = ds.Tables["Adressen"];
            if (dt.Rows.Count > 0)
            {
                DataRow dr = dt.Rows[0];
                return Convert.ToInt64(dr["MavisID"]);
            }
            return 0;
        }

        /// <summary>
        /// Same check as the parameterless existPerson, but for the given id instead of person_id.
        /// </summary>
        public bool existPerson(long? aid)
        {   string id = aid != null ? aid.ToString() : "null";
            string query = "SELECT * FROM Adressen WHERE AID = " + id;

            db.da = new System.Data.OleDb.OleDbDataAdapter(query, db.conn);
            DataSet ds = new DataSet();
            db.da.Fill(ds, "Adressen");
            DataTable dt = ds.Tables["Adressen"];

            if (dt.Rows.Count > 0)
                return true;
            else
                return false;
        }

        /// <summary>
        /// The first entry is the exact text the First_name and Title setters compare against to
        /// require those fields.
        /// </summary>
        public List<string> GetTypeList()
        {
            List<string> list = new List<string>();

            //Typenliste befüllen
            list.Add("natürliche Person");
            list.Add("juristische Person");
            return list;
        }

        /// <summary>
        /// Starts with an empty entry, which the Title setter rejects for a natural person.
        /// </summary>
        public List<string> GetTitleList()
        {
            List<string> list = new List<string>();

            //Anredeliste befüllen
            list.Add("");
            list.Add("Frau");
            list.Add("Herr");            

            return list;
        }

        /// <summary>
        /// "Mitglied" is the value that makes Member_code required.
        /// </summary>
        public List<string> GetMemberList()
        {
            List<string> list = new List<string>();

            //Mitgliedsliste befüllen
            list.Add("Mitglied");
            list.Add("Kein Mitglied");

            return list;
        }

        /// <summary>
        /// Opens the connection explicitly because a data reader needs an open connection.
        /// db.FillList is expected to leave db.cmd set up for the reader. Each entry is the LKZ
        /// code, a space and the Land name.
        /// </summary>
        public List<string> GetCountryList()
        {
            List<string> list = new List<string>();

            //Mapping of countries values
            db.conn.Open();
            db.FillList("Länder");
            db.dr = db.cmd.ExecuteReader();

            while (db.dr.Read())
            {
                list.Add(Convert.ToString(db.dr["LKZ"]) + " " + Convert.ToString(db.dr["Land"]));
            }

            // The connection is closed again here, so the next Fill call finds it in the state it
            // expects.
            db.conn.Close();

            return list;
        }

        /// <summary>
        /// Same reader sequence as GetCountryList, but each entry holds only the LKZ code, the form
        /// compared with "D" in the Post_code check.
        /// </summary>
        public List<string> GetCountryListToken()
        {
            List<string> list = new List<string>();

            //Mapping of countries values
            db.conn.Open();
            db.FillList("Länder");
            db.dr = db.cmd.ExecuteReader();

            while (db.dr.Read())
            {
                list.Add(Convert.ToString(db.dr["LKZ"]));
            }

            db.conn.Close();

            return list;
        }

        /// <summary>
        /// MemberwiseClone is shallow: the value fields are copied, but db, client and error_msg
        /// are shared. A message added through the clone therefore also appears in the original,
        /// while each copy keeps its own error flag.
        /// </summary>
        public Person Clone()
        {
            return (Person)this.MemberwiseClone();
        }

    }
}
