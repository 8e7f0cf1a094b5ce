using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;
using System.Data;
using Classes;

namespace Kassenbuch
{
    public class Booked : Form
    {
        private TextBox boxDatum;
        private System.ComponentModel.IContainer components = null;
        private MonthCalendar clDatum;
        private TextBox tbxDatum;
        private Button btnAlleAnzeigen;
        private Button btnFiltern;
        private ComboBox cbxZuwendung;
        private TextBox tbxText;
        private TextBox tbxBeleg2;
        private ComboBox cbxEA;
        private TabControl tabGebucht;
        private TabPage tabFilter;
        private TextBox tbxBeleg;
        private ComboBox cbxProjekt;
        private ComboBox cbxSteuer;
        private ComboBox cbxBestand;
        private TextBox tbxBetrag;
        private Label lblProjekt;
        private Label lblEA;
        private Label lblText;
        private Label lblBeleg2;
        private Label lblBeleg;
        private Label lblSteuer;
        private Label lblBetrag;
        private Label lblZuwendung;
        private Label lblBestand;
        private Label lblDatum;
        private DataGridView dgvGebucht;
        private Label label1;
        private Label lblHeader;

        public Client client = new Client(); // Client-Instanz wird erzeugt    
        Classes.Booking booking = new Classes.Booking();
        Project project = new Project();
        Account account = new Account();     // Verbindung zum Kassenbuch (mit ADO.NET)
        Tax tax = new Tax();
        Donation donation = new Donation();
        string select = "";
        DataView dv = new DataView();
        string sort = "";

        MonthCalendar calendarKalender = new MonthCalendar(); // Erzeugung Kalender-Steuerelement als Kalender 1
        
        public Booked()
        {
            InitializeComponent();
        }
        
        

        private void Booked_Load(object sender, EventArgs e)
        {
               CreateBooking();                // Instanzierung einer neuen Buchung
               CreateAccount();                // Instanzierung Kassenbuch-Zugriff
               CreateProject();                // Instanzierung Projekt-Liste & Füllung

               DataSource_BestandNr(cbxBestand, e);    // Füllung ComboBox "cbxBestand"
               DataSource_EANr(cbxEA, e);              // Füllung ComboBox "cbxEA"
               cbxBestand.SelectedIndex = 0;
               cbxEA.SelectedIndex = 0;                // setzt Auswahl im Combobox aufs erste Element

               DateTime tmpDatum = DateTime.Today.AddYears(client.Booking_year - DateTime.Today.Year); // Datum auf aktuelle Jahreszahl aus DB setzen (29.02. wird ohne Schalttag zum 28.02.)
               clDatum.SetDate(tmpDatum);

               cbxProjekt.DataSource = project.liProject;                            // Instanzierung Projektfeld mit Projekten aus der Datenbank
               cbxSteuer.DataSource = tax.GetTaxList();                              // Instanzierung Steuerfeld mit Steuersätzen aus der Datenbank
               cbxZuwendung.DataSource = donation.GetDonationList();                 // Instanzierung Zuwendungsfeld mit Zuwendungsarten aus der Datenbank
        }

        private void Booked_Activated(object sender, EventArgs e)
        {
                FillTable();                            // Tabelle links
                CreateAccount();                        // Instanzierung Kassenbuch-Zugriff
                object projekt = cbxProjekt.SelectedItem; // die Projektauswahl bleibt erhalten
                CreateProject();                        // Instanzierung Projekt-Liste & Füllung
                cbxProjekt.DataSource = project.liProject;
                cbxProjekt.SelectedItem = projekt;
                tbxDatum.Focus();                       // Fokus für Tastatureingabe auf Steuerelement 1 setzen
        }


        private void CreateBooking() // neue Buchung erzeugen
        {
            booking.client = client;
        }
        private void CreateAccount() // neuen KassenbuchZugriff erzeugen
        {
            account.client = client;
        }
        private void CreateProject() // neues Projekt erzeugen
        {
            project.client = client;            // Projektliste der Main-Klasse erzeugen + Projekte ohne IDs füllen

            project.liProject = new List<String>();
            project.liProject_id = new List<int?>();   // Erzeugt Liste für Projekte
            project.liProject.Add("");          // Lehrzeile
            project.liProject_id.Add(null);
            project.FillProjekt();              // Füllt das Feld in der DataTable-Form "gebucht" und der Klasse Kassenbuch
            project.FillProjektId();            // selbe wie über - nur mit Projekt-IDs
        }
        private void FillTable() // Tabelle Links füllen (Buchungsanzeige) 
        {
            if (select == "")
            {
                dv = new DataView(booking.GetBookedBookings().Tables[0]);
            }
            else
            {
                dv = new DataView( booking.Filter(select).Tables[0] ); // Anzeige der gefilterten Datensätze
            }
            dv.Sort = sort;
            dgvGebucht.DataSource = dv;

            dgvGebucht.Columns["BID"].Width = 5; // Buchungsnummer-Spalte soll leer sein (aber trozdem da)
            dgvGebucht.Columns["storniert"].Width = 5; // storniert-Spalte soll auch leer sein

            dgvGebucht.Columns["Betrag"].DefaultCellStyle.Alignment = 
                DataGridViewContentAlignment.MiddleRight; // Alignment auf Right
            dgvGebucht.Columns["Betrag"].DefaultCellStyle.Format = "##,##0.00"; // Währungsformat

            dgvGebucht.Columns["Buchungstext"].Width = 250;
            dgvGebucht.Columns["Betrag"].Width = 80;
            dgvGebucht.Columns["Bestandskonto"].Width = 80;
            dgvGebucht.Columns["EA"].Width = 80;
        }

        

        private void btnFiltern_Click(object sender, EventArgs e)
        {
            try
            {
                select = "AND gebucht = true ";
                if (tbxBeleg.Text != "")                // Wenn etwas in Belegnummer eingegeben wurde,
                {
                    select = select + " AND Belegnummer = " + Convert.ToInt64(tbxBeleg.Text).ToString(CultureInfo.InvariantCulture);  // selektiere "Belegnummer"
                }
                if (tbxBeleg2.Text != "")               // Wenn etwas in Belegnummer2 eingegeben wurde, 
                {                              
                    select = select + " AND Belegnummer2 like '%" + tbxBeleg2.Text.Replace("'", "''") + "%'"; // selektiere Belegnummer2
                }
                if (cbxBestand.SelectedIndex != 0 && cbxBestand.SelectedIndex != -1) // Wenn nicht die erste/Lehrzeile in der Combobox ausgewählt ist
                {
                    select = select + " AND Konto1 = '" + cbxBestand.SelectedItem + "'"; // selektiere Konto1
                }
                if (cbxEA.SelectedIndex != 0 && cbxEA.SelectedIndex != -1) // Wenn nicht die erste/Lehrzeile in der Combobox ausgewählt ist
                {                       
                    select = select + " AND Konto2 = '" + cbxEA.SelectedItem + "'"; // selektiere Konto2
                }
                if (tbxText.Text != "")                 // Wenn etwas in Buchungstext eingegeben wurde
                {
                    select = select + " AND BText like ('%" + tbxText.Text.Replace("'", "''") + "%') "; // suche im TextFeld (man muss nicht den ganzen Text schreiben)
                }
                if (cbxZuwendung.SelectedIndex != 0)    // Wenn nicht die erste Zeile in der Combobox ausgewählt ist
                {
                    select = select + " AND Zuwendungsart = '" + Convert.ToString(cbxZuwendung.SelectedItem) + "'"; // suche in Zuwendungsart
                }
                if (tbxBetrag.Text != "")               // Wenn etwas im Betrag eingegeben wurde
                {
                    select = select + " AND Betrag = " + decimal.Parse(tbxBetrag.Text.Replace(",", "."), CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture); // suche in Betrag (Dezimalkomma wird zum Punkt)
                }
                if (cbxSteuer.SelectedIndex != 0)       // Wenn nicht die erste Zeile in der Combobox ausgewählt ist
                {
                    select = select + " AND Steuer = '" + Convert.ToString(cbxSteuer.SelectedItem).Replace("%", "") + "'"; // suche in Steuer
                }
                if (cbxProjekt.SelectedIndex != 0)      // Wenn nicht die erste Zeile in der Combobox ausgewählt ist
                {
                    select = select + " AND Projekt.PID = '" + Convert.ToInt16(project.liProject_id[cbxProjekt.SelectedIndex]) + "'"; // suche in Projekt
                }
                if (tbxDatum.Text != "")                // Wenn etwas im Datum eingegeben wurde
                {
                    DateTime datum = Convert.ToDateTime(tbxDatum.Text);
                    select = select + " AND Datum  = #" + datum.Month + "/" + datum.Day + "/" + datum.Year + "# "; // suche in Datum
                }
                FillTable();                            // Tabelle links (Buchungsanzeige)
                btnAlleAnzeigen.Visible = true;         // Alle Anzeigen wird geöffnet

            }
            catch (Exception ex) // Meldung bei Syntaxfehler
            {
                MessageBox.Show(ex.Message);
                MessageBox.Show("Bitte auf das Eingabeformat achten.", "Falsche Eingabe", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            
        }
        

        private void btnAlleAnzeigen_Click(object sender, EventArgs e)
        {
            select = "";                 // Filter löschen
            FillTable();                 // Tabelle links setzen
            btnAlleAnzeigen.Visible = false; // AlleAnzeigen button ausblenden
            RefreshInput();              // Inputfelder leeren/Bestand und EA auf erste Zeile ohne '-'
        }

        private void RefreshInput() // leert InputFeld, außer Bestand und EA
        {
            cbxBestand.SelectedIndex = 0;
            cbxEA.SelectedIndex = 0;
            tbxBeleg.Text = "";
            tbxBeleg2.Text = "";
            tbxBetrag.Text = "";
            tbxDatum.Text = "";
            tbxText.Text = "";
            cbxProjekt.SelectedIndex = 0;
            cbxSteuer.SelectedIndex = 0;
            cbxZuwendung.SelectedIndex = 0;
            
        }
        

        void DataSource_Bestand(object sender, EventArgs e)
        {
            int selIndex = ((ComboBox)sender).SelectedIndex;
            ((ComboBox)sender).Items.Clear();
            account.ClearAccounts();
            account.accounts.Add("");
            account.GetAktiveInventory();
                                
            for (int i = 0; i < account.accounts.Count; i++)
            {
                ((ComboBox)sender).Items.Add(account.accounts[i]);
            }
            ((ComboBox)sender).SelectedIndex = selIndex;
        }
        void DataSource_BestandNr(object sender, EventArgs e)
        {
            int selIndex = ((ComboBox)sender).SelectedIndex;
            ((ComboBox)sender).Items.Clear();
            account.ClearAccounts();
            account.accounts.Add("");
            account.GetAktiveInventoryNumber();

            for (int i = 0; i < account.accounts.Count; i++)
            {
                ((ComboBox)sender).Items.Add(account.accounts[i]);
            }
            ((ComboBox)sender).SelectedIndex = selIndex;
        }
        void DataSource_EA(object sender, EventArgs e)
        {
            int selIndex = ((ComboBox)sender).SelectedIndex;
            ((ComboBox)sender).Items.Clear();
            account.ClearAccounts();
            account.accounts.Add("");
            account.GetAktiveIncome();
            account.GetAktiveExpense();
            account.GetAktiveInventory();

            for (int i = 0; i < account.accounts.Count; i++)
            {
                ((ComboBox)sender).Items.Add(account.accounts[i]);
            }
            ((ComboBox)sender).SelectedIndex = selIndex;
        }
        void DataSource_EANr(object sender, EventArgs e)
        {
            int selIndex = ((ComboBox)sender).SelectedIndex;
            ((ComboBox)sender).Items.Clear();
            account.ClearAccounts();
            account.accounts.Add("");
            account.GetAktiveIncomeNumber();
            account.GetAktiveExpenseNumber();
            account.GetAktiveInventoryNumber();

            for (int i = 0; i < account.accounts.Count; i++)
            {
                ((ComboBox)sender).Items.Add(account.accounts[i]);
            }
            ((ComboBox)sender).SelectedIndex = selIndex;
        }

        private void Datum_DoubleClick(object sender, EventArgs e) //Besonderheiten beim Doppelklick auf dem Steuerelement "Datum" 
        {
            calendarKalender = clDatum; //Kalender-Steuerelement wird zum Kalender 1
            clDatum.Visible = true;    //Kalender 1 wird visible
            boxDatum = (TextBox)sender;        //der Sender von dem Doppelklick wird zur Inputbox
        }

        private void clKalender_DateSelected(object sender, DateRangeEventArgs e) //"Konvertieren" des men Kalendersteuerelment-Datums in ein Textfeld-Datum
        {
            String tagTmp, monatTmp;
            
            int monat = calendarKalender.SelectionStart.Month;
            monatTmp = monat.ToString();           
            if(monatTmp.Length < 2) //Bei einstelligen Monaten fügt man vor den Monat eine 0 hinzu
	        {
                monatTmp = "0" + monatTmp;
	        }
            int day = calendarKalender.SelectionStart.Day;
            tagTmp = day.ToString();
            if (tagTmp.Length < 2) //Bei einstelligen Tagen fügt man vor den Tag eine 0 hinzu
            {
                tagTmp = "0" + tagTmp;
            }
            boxDatum.Text = tagTmp + "." + monatTmp + "." + calendarKalender.SelectionStart.Year.ToString(); //letztendlich fügt man alle Stücke zu dem Datum zusammen und fügt es in die Inputbox ein.
            calendarKalender.Visible = false; //Man macht nochmal den Kalender 2 unvisible
        }

        private void Datum_Click(object sender, EventArgs e)
        {
            calendarKalender.Visible = false; //Beim Klicken verschwindet der Kalender 2
        }

        private void Datum_Leave(object sender, EventArgs e)
        {
            boxDatum = (TextBox)sender; //Lokale Variable zum Sender, die jetzt aber auf den Namen "boxDatum" hört und Inputboxzugriff besitzt
            String datum = boxDatum.Text;
            String tag = "";
            String monat = "";
            String jahr = "";

            if (datum.Contains('.')) //falls der Benutzer mit Punkten arbeitet
            {
                String[] datum_chg;  //String-Array erzeugen für die einzelnen Datumszahlen
                
                datum_chg = datum.Split('.');
                if (datum_chg.Length == 3) // falls das Leerzeichen der letzten Eingabezahlenen von rechts gezählt wieder nachgefügt wird, dann ist durchlauf 3; ansonsten 2
                {
                    tag = datum_chg[0];
                    monat  = datum_chg[1];
                    jahr = datum_chg[2];
                    if (tag.Length == 1) //führende Null wird links vorne dazugefügt -> wichtig für SQL-Queries
                    {
                        tag = 0 + tag;
                    }
                    if (monat.Length == 1)
                    {
                        monat = 0 + monat;
                    }
                    if (jahr.Length == 2)
                    {
                        int jahrzahl = client.Booking_year;
                        jahr = jahrzahl.ToString().Substring(0, 2) + jahr;
                    }
                }
                boxDatum.Text = tag + "." + monat + "." + jahr; //Jetzt soll der Punkt erscheinen, falls man schnell benutzt
            }
            else if (datum.Length == 6 || datum.Length == 8) //falls man mit der Datumseingabe variabel arbeitet
            {
                tag = datum.Substring(0, 2) + ".";
                monat = datum.Substring(2, 2) + ".";
                if (datum.Length == 6) //falls nur 6 Stellen eingegeben werden, dann soll das aktuelle Jahr eingefügt werden.
                {
                    int jahrzahl = client.Booking_year;
                    jahr = jahrzahl.ToString().Substring(0, 2) + datum.Substring(4, 2);
                }
                if (datum.Length == 8)
                {
                    jahr = datum.Substring(4, 4);
                }
                boxDatum.Text = tag + monat + jahr; //Jetzt soll der Punkt erscheinen, falls man schnell benutzt
            }

            try
            {
                if (boxDatum.Text != "") //Falls man mit dem falschen Jahr arbeitet kann dieser nicht die Inputbox erreichen
                {
                    Convert.ToDateTime(boxDatum.Text);
                }
                if (jahr != "")
                {
                    if (jahr != client.Booking_year.ToString())
                    {
                        MessageBox.Show("Das Jahr muss dem aktuellem Buchungsjahr " + client.Booking_year.ToString() + " entsprechen!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        boxDatum.Focus();
                    }
                }
            }
            catch (Exception)
            {
                MessageBox.Show("Das Datum hat ein falsches Format.", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error);
                boxDatum.Focus();
            }
        }

        private void Datum_KeyDown(object sender, KeyEventArgs e)
        {
            calendarKalender.Visible = false; //Mit den Pfeiltasten verschwindet der Kalender 2
        }

        private void Booked_FormClosing(object sender, FormClosingEventArgs e)
        {
            var mdi = MdiParent;
            Main mdiTMP = (Main)mdi;
            mdiTMP.CloseForm(this, e);
        }

        private void dgvGebucht_CellMouseDoubleClick(object sender, DataGridViewCellMouseEventArgs e) // öffnet Datensatz, worauf man mit der Maus Doppelgeklickt hat
        {
                         
            if (dgvGebucht.Rows.Count > 0 && client.Closed == false) // öffnet sich natürlich nur, wenn Datensätze in der Tabelle vorhanden sind und nicht geschlossen ist
            { 
                    var mdi = MdiParent;                 // Parent Form "Main" holen
                    Main mdiTMP = (Main)mdi;

                    mdiTMP.edit_booking = new EditBooking(); // EditBooking-Form erzeugen

                    int index = dgvGebucht.CurrentCell.RowIndex; // Index der aktuellen Zelle (Reihennr) bekommen

                    dgvGebucht.CurrentCell = dgvGebucht["BID", index]; // Zelle wird auf bestimmte Zelle gesetzt mit Index
                    mdiTMP.edit_booking.booking.Booking_id = Convert.ToInt64(dgvGebucht.CurrentCell.Value); // Bekommt die BID (Buchungs-Nr) der Zelle

                    dgvGebucht.CurrentCell = dgvGebucht["Bestandskonto", index];
                    string checkAsset = Convert.ToString(dgvGebucht.CurrentCell.Value).Substring(0, 1); // Checkt die erste Zahl vom Konto1 (Bestandskonto)
                    dgvGebucht.CurrentCell = dgvGebucht["EA", index];
                    string checkAsset2 = Convert.ToString(dgvGebucht.CurrentCell.Value).Substring(0, 1); // Checkt die erste Zahl vom Konto2 (EA-Konto)

                    bool checkTmp = true; //Boolean, ob Bearbeitung erlaubt oder nicht zur Messagebox

                    // Ausschlusskriterien (nur checkTmp = false wird gesetzt)
                    if (checkAsset == "0" || checkAsset2 == "0") // wenn eins der Konten mit einer "0" anfängt, Meldung anzeigen
                    {
                        MessageBox.Show("Buchungen zu Vermögensgegenständen können nicht bearbeitet werden.", "Bearbeitung nicht möglich",
                            MessageBoxButtons.OK, MessageBoxIcon.Information);
                        checkTmp = false;                    // Datensatz darf nicht editiert werden
                    }
                    if (mdiTMP.edit_booking.booking.CheckAnnulation()) // prüft den Boolean, ob gestorniert wurde oder Stornobuchung ist
                    {
                        MessageBox.Show("Stornierte Buchungen sowie deren Stornobuchungen können nicht bearbeitet werden.", "Bearbeitung nicht möglich",
                            MessageBoxButtons.OK, MessageBoxIcon.Information);
                        checkTmp = false;
                    }

                    if (checkTmp) // wenn Bearbeitung nicht erlaubt ist -> false
                    {                                    // ansonsten wird die Klasse mit den Informationen gefüllt + andere Klassen werden instanziert und übernommen
                        mdiTMP.DisableAllChilds();
                        
                        mdiTMP.edit_booking.client = client;
                        mdiTMP.edit_booking.form = this;
                        mdiTMP.edit_booking.booked = true;
                        mdiTMP.DisableAllChilds();
                        mdiTMP.OpenForm(mdiTMP.edit_booking);
                    }
            }
        }
        private void cbx_KeyUp(object sender, KeyEventArgs e)
        {
            if(Convert.ToString(e.KeyCode) == "Tab")
	        {
		         ((ComboBox)sender).DroppedDown = true;
	        }
        }

        private void dgvGebucht_Sorted(object sender, EventArgs e)
        {
            sort = dv.Sort.ToString();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.clDatum = new MonthCalendar();
            this.tbxDatum = new TextBox();
            this.btnAlleAnzeigen = new Button();
            this.btnFiltern = new Button();
            this.cbxZuwendung = new ComboBox();
            this.tbxText = new TextBox();
            this.tbxBeleg2 = new TextBox();
            this.cbxEA = new ComboBox();
            this.tabGebucht = new TabControl();
            this.tabFilter = new TabPage();
            this.tbxBeleg = new TextBox();
            this.cbxProjekt = new ComboBox();
            this.cbxSteuer = new ComboBox();
            this.cbxBestand = new ComboBox();
            this.tbxBetrag = new TextBox();
            this.lblProjekt = new Label();
            this.lblEA = new Label();
            this.lblText = new Label();
            this.lblBeleg2 = new Label();
            this.lblBeleg = new Label();
            this.lblSteuer = new Label();
            this.lblBetrag = new Label();
            this.lblZuwendung = new Label();
            this.lblBestand = new Label();
            this.lblDatum = new Label();
            this.dgvGebucht = new DataGridView();
            this.label1 = new Label();
            this.lblHeader = new Label();
            this.tabGebucht.SuspendLayout();
            this.tabFilter.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvGebucht)).BeginInit();
            this.SuspendLayout();
            // 
            // clDatum
            // 
            this.clDatum.Location = new Point(196, 14);
            this.clDatum.Name = "clDatum";
            this.clDatum.TabIndex = 33;
            this.clDatum.Visible = false;
            this.clDatum.DateSelected += new DateRangeEventHandler(this.clKalender_DateSelected);
            // 
            // tbxDatum
            // 
            this.tbxDatum.Location = new Point(97, 14);
            this.tbxDatum.Name = "tbxDatum";
            this.tbxDatum.Size = new Size(100, 20);
            this.tbxDatum.TabIndex = 1;
            this.tbxDatum.DoubleClick += new EventHandler(this.Datum_DoubleClick);
            this.tbxDatum.Click += new EventHandler(this.Datum_Click);
            this.tbxDatum.KeyDown += new KeyEventHandler(this.Datum_KeyDown);
            this.tbxDatum.Leave += new EventHandler(this.Datum_Leave);
            // 
            // btnAlleAnzeigen
            // 
            this.btnAlleAnzeigen.Location = new Point(98, 184);
            this.btnAlleAnzeigen.Name = "btnAlleAnzeigen";
            this.btnAlleAnzeigen.Size = new Size(85, 40);
            this.btnAlleAnzeigen.TabIndex = 12;
            this.btnAlleAnzeigen.Text = "Alle Anzeigen";
            this.btnAlleAnzeigen.UseVisualStyleBackColor = true;
            this.btnAlleAnzeigen.Visible = false;
            this.btnAlleAnzeigen.Click += new EventHandler(this.btnAlleAnzeigen_Click);
            // 
            // btnFiltern
            // 
            this.btnFiltern.Location = new Point(7, 184);
            this.btnFiltern.Name = "btnFiltern";
            this.btnFiltern.Size = new Size(85, 40);
            this.btnFiltern.TabIndex = 11;
            this.btnFiltern.Text = "Suchen";
            this.btnFiltern.UseVisualStyleBackColor = true;
            this.btnFiltern.Click += new EventHandler(this.btnFiltern_Click);
            // 
            // cbxZuwendung
            // 
            this.cbxZuwendung.AutoCompleteMode = AutoCompleteMode.Append;
            this.cbxZuwendung.AutoCompleteSource = AutoCompleteSource.ListItems;
            this.cbxZuwendung.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cbxZuwendung.DropDownWidth = 250;
            this.cbxZuwendung.FormattingEnabled = true;
            this.cbxZuwendung.Location = new Point(97, 67);
            this.cbxZuwendung.Name = "cbxZuwendung";
            this.cbxZuwendung.Size = new Size(100, 21);
            this.cbxZuwendung.TabIndex = 6;
            // 
            // tbxText
            // 
            this.tbxText.Location = new Point(346, 67);
            this.tbxText.Multiline = true;
            this.tbxText.Name = "tbxText";
            this.tbxText.Size = new Size(270, 21);
            this.tbxText.TabIndex = 7;
            this.tbxText.WordWrap = false;
            // 
            // tbxBeleg2
            // 
            this.tbxBeleg2.Location = new Point(516, 14);
            this.tbxBeleg2.Name = "tbxBeleg2";
            this.tbxBeleg2.Size = new Size(100, 20);
            this.tbxBeleg2.TabIndex = 3;
            // 
            // cbxEA
            // 
            this.cbxEA.AutoCompleteMode = AutoCompleteMode.Append;
            this.cbxEA.AutoCompleteSource = AutoCompleteSource.ListItems;
            this.cbxEA.DropDownHeight = 400;
            this.cbxEA.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cbxEA.DropDownWidth = 250;
            this.cbxEA.FormattingEnabled = true;
            this.cbxEA.IntegralHeight = false;
            this.cbxEA.Location = new Point(346, 40);
            this.cbxEA.Name = "cbxEA";
            this.cbxEA.Size = new Size(100, 21);
            this.cbxEA.TabIndex = 5;
            this.cbxEA.KeyUp += new KeyEventHandler(this.cbx_KeyUp);
            this.cbxEA.DropDownClosed += new EventHandler(this.DataSource_EANr);
            this.cbxEA.DropDown += new EventHandler(this.DataSource_EA);
            // 
            // tabGebucht
            // 
            this.tabGebucht.Controls.Add(this.tabFilter);
            this.tabGebucht.Location = new Point(12, 51);
            this.tabGebucht.Name = "tabGebucht";
            this.tabGebucht.SelectedIndex = 0;
            this.tabGebucht.Size = new Size(649, 256);
            this.tabGebucht.TabIndex = 20;
            // 
            // tabFilter
            // 
            this.tabFilter.BackColor = Color.White;
            this.tabFilter.Controls.Add(this.clDatum);
            this.tabFilter.Controls.Add(this.tbxDatum);
            this.tabFilter.Controls.Add(this.btnAlleAnzeigen);
            this.tabFilter.Controls.Add(this.btnFiltern);
            this.tabFilter.Controls.Add(this.cbxZuwendung);
            this.tabFilter.Controls.Add(this.tbxText);
            this.tabFilter.Controls.Add(this.cbxEA);
            this.tabFilter.Controls.Add(this.tbxBeleg2);
            this.tabFilter.Controls.Add(this.tbxBeleg);
            this.tabFilter.Controls.Add(this.cbxProjekt);
            this.tabFilter.Controls.Add(this.cbxSteuer);
            this.tabFilter.Controls.Add(this.cbxBestand);
            this.tabFilter.Controls.Add(this.tbxBetrag);
            this.tabFilter.Controls.Add(this.lblProjekt);
            this.tabFilter.Controls.Add(this.lblEA);
            this.tabFilter.Controls.Add(this.lblText);
            this.tabFilter.Controls.Add(this.lblBeleg2);
            this.tabFilter.Controls.Add(this.lblBeleg);
            this.tabFilter.Controls.Add(this.lblSteuer);
            this.tabFilter.Controls.Add(this.lblBetrag);
            this.tabFilter.Controls.Add(this.lblZuwendung);
            this.tabFilter.Controls.Add(this.lblBestand);
            this.tabFilter.Controls.Add(this.lblDatum);
            this.tabFilter.Location = new Point(4, 22);
            this.tabFilter.Name = "tabFilter";
            this.tabFilter.Padding = new Padding(3);
            this.tabFilter.Size = new Size(641, 230);
            this.tabFilter.TabIndex = 0;
            this.tabFilter.Text = "Suchen";
            // 
            // tbxBeleg
            // 
            this.tbxBeleg.Location = new Point(346, 14);
            this.tbxBeleg.Name = "tbxBeleg";
            this.tbxBeleg.Size = new Size(100, 20);
            this.tbxBeleg.TabIndex = 2;
            // 
            // cbxProjekt
            // 
            this.cbxProjekt.AutoCompleteMode = AutoCompleteMode.Append;
            this.cbxProjekt.AutoCompleteSource = AutoCompleteSource.ListItems;
            this.cbxProjekt.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cbxProjekt.DropDownWidth = 250;
            this.cbxProjekt.FormattingEnabled = true;
            this.cbxProjekt.Location = new Point(97, 147);
            this.cbxProjekt.Name = "cbxProjekt";
            this.cbxProjekt.Size = new Size(100, 21);
            this.cbxProjekt.TabIndex = 10;
            // 
            // cbxSteuer
            // 
            this.cbxSteuer.AutoCompleteMode = AutoCompleteMode.Append;
            this.cbxSteuer.AutoCompleteSource = AutoCompleteSource.ListItems;
            this.cbxSteuer.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cbxSteuer.FormattingEnabled = true;
            this.cbxSteuer.Location = new Point(97, 120);
            this.cbxSteuer.Name = "cbxSteuer";
            this.cbxSteuer.Size = new Size(100, 21);
            this.cbxSteuer.TabIndex = 9;
            // 
            // cbxBestand
            // 
            this.cbxBestand.AutoCompleteMode = AutoCompleteMode.Append;
            this.cbxBestand.AutoCompleteSource = AutoCompleteSource.ListItems;
            this.cbxBestand.DropDownHeight = 400;
            this.cbxBestand.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cbxBestand.DropDownWidth = 250;
            this.cbxBestand.FormattingEnabled = true;
            this.cbxBestand.IntegralHeight = false;
            this.cbxBestand.Location = new Point(97, 40);
            this.cbxBestand.Name = "cbxBestand";
            this.cbxBestand.Size = new Size(100, 21);
            this.cbxBestand.TabIndex = 4;
            this.cbxBestand.KeyUp += new KeyEventHandler(this.cbx_KeyUp);
            this.cbxBestand.DropDownClosed += new EventHandler(this.DataSource_BestandNr);
            this.cbxBestand.DropDown += new EventHandler(this.DataSource_Bestand);
            // 
            // tbxBetrag
            // 
            this.tbxBetrag.Location = new Point(97, 94);
            this.tbxBetrag.Name = "tbxBetrag";
            this.tbxBetrag.Size = new Size(100, 20);
            this.tbxBetrag.TabIndex = 8;
            // 
            // lblProjekt
            // 
            this.lblProjekt.AutoSize = true;
            this.lblProjekt.Location = new Point(4, 150);
            this.lblProjekt.Name = "lblProjekt";
            this.lblProjekt.Size = new Size(43, 13);
            this.lblProjekt.TabIndex = 31;
            this.lblProjekt.Text = "Projekt:";
            // 
            // lblEA
            // 
            this.lblEA.AutoSize = true;
            this.lblEA.Location = new Point(203, 43);
            this.lblEA.Name = "lblEA";
            this.lblEA.Size = new Size(130, 13);
            this.lblEA.TabIndex = 30;
            this.lblEA.Text = "E/A- oder Bestandskonto:";
            // 
            // lblText
            // 
            this.lblText.AutoSize = true;
            this.lblText.Location = new Point(203, 70);
            this.lblText.Name = "lblText";
            this.lblText.Size = new Size(75, 13);
            this.lblText.TabIndex = 27;
            this.lblText.Text = "Buchungstext:";
            // 
            // lblBeleg2
            // 
            this.lblBeleg2.AutoSize = true;
            this.lblBeleg2.Location = new Point(452, 17);
            this.lblBeleg2.Name = "lblBeleg2";
            this.lblBeleg2.Size = new Size(58, 13);
            this.lblBeleg2.TabIndex = 25;
            this.lblBeleg2.Text = "Belegnr. 2:";
            // 
            // lblBeleg
            // 
            this.lblBeleg.AutoSize = true;
            this.lblBeleg.Location = new Point(203, 17);
            this.lblBeleg.Name = "lblBeleg";
            this.lblBeleg.Size = new Size(49, 13);
            this.lblBeleg.TabIndex = 23;
            this.lblBeleg.Text = "Belegnr.:";
            // 
            // lblSteuer
            // 
            this.lblSteuer.AutoSize = true;
            this.lblSteuer.Location = new Point(4, 123);
            this.lblSteuer.Name = "lblSteuer";
            this.lblSteuer.Size = new Size(65, 13);
            this.lblSteuer.TabIndex = 22;
            this.lblSteuer.Text = "Steuercode:";
            // 
            // lblBetrag
            // 
            this.lblBetrag.AutoSize = true;
            this.lblBetrag.Location = new Point(4, 97);
            this.lblBetrag.Name = "lblBetrag";
            this.lblBetrag.Size = new Size(41, 13);
            this.lblBetrag.TabIndex = 20;
            this.lblBetrag.Text = "Betrag:";
            // 
            // lblZuwendung
            // 
            this.lblZuwendung.AutoSize = true;
            this.lblZuwendung.Location = new Point(4, 70);
            this.lblZuwendung.Name = "lblZuwendung";
            this.lblZuwendung.Size = new Size(84, 13);
            this.lblZuwendung.TabIndex = 18;
            this.lblZuwendung.Text = "Zuwendungsart:";
            // 
            // lblBestand
            // 
            this.lblBestand.AutoSize = true;
            this.lblBestand.Location = new Point(4, 43);
            this.lblBestand.Name = "lblBestand";
            this.lblBestand.Size = new Size(81, 13);
            this.lblBestand.TabIndex = 16;
            this.lblBestand.Text = "Bestandskonto:";
            // 
            // lblDatum
            // 
            this.lblDatum.AutoSize = true;
            this.lblDatum.Location = new Point(4, 17);
            this.lblDatum.Name = "lblDatum";
            this.lblDatum.Size = new Size(41, 13);
            this.lblDatum.TabIndex = 14;
            this.lblDatum.Text = "Datum:";
            // 
            // dgvGebucht
            // 
            this.dgvGebucht.AllowUserToAddRows = false;
            this.dgvGebucht.AllowUserToDeleteRows = false;
            this.dgvGebucht.Anchor = ((AnchorStyles)((((AnchorStyles.Top | AnchorStyles.Bottom) 
            | AnchorStyles.Left) 
            | AnchorStyles.Right)));
            this.dgvGebucht.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dgvGebucht.Location = new Point(12, 334);
            this.dgvGebucht.Name = "dgvGebucht";
            this.dgvGebucht.ReadOnly = true;
            this.dgvGebucht.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            this.dgvGebucht.Size = new Size(648, 166);
            this.dgvGebucht.TabIndex = 21;
            this.dgvGebucht.Sorted += new EventHandler(this.dgvGebucht_Sorted);
            this.dgvGebucht.CellMouseDoubleClick += new DataGridViewCellMouseEventHandler(this.dgvGebucht_CellMouseDoubleClick);
            // 
            // label1
            // 
            this.label1.AccessibleRole = AccessibleRole.None;
            this.label1.Font = new Font("Microsoft Sans Serif", 9F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(0)));
            this.label1.ForeColor = Color.Black;
            this.label1.Location = new Point(12, 310);
            this.label1.Name = "label1";
            this.label1.Size = new Size(649, 21);
            this.label1.TabIndex = 22;
            this.label1.Text = "Zum Öffnen/Bearbeiten Doppelklick auf die gewünschte Buchung";
            // 
            // lblHeader
            // 
            this.lblHeader.AutoSize = true;
            this.lblHeader.Font = new Font("Microsoft Sans Serif", 16F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(0)));
            this.lblHeader.Location = new Point(7, 9);
            this.lblHeader.Name = "lblHeader";
            this.lblHeader.Size = new Size(222, 26);
            this.lblHeader.TabIndex = 23;
            this.lblHeader.Text = "Gebuchte Datensätze";
            // 
            // Booked
            // 
            this.AcceptButton = this.btnFiltern;
            this.AutoScaleDimensions = new SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(672, 512);
            this.Controls.Add(this.lblHeader);
            this.Controls.Add(this.tabGebucht);
            this.Controls.Add(this.dgvGebucht);
            this.Controls.Add(this.label1);
            this.Location = new Point(200, 0);
            this.Name = "Booked";
            this.StartPosition = FormStartPosition.Manual;
            this.Text = "Gebucht";
            this.Load += new EventHandler(this.Booked_Load);
            this.Activated += new EventHandler(this.Booked_Activated);
            this.FormClosing += new FormClosingEventHandler(this.Booked_FormClosing);
            this.tabGebucht.ResumeLayout(false);
            this.tabFilter.ResumeLayout(false);
            this.tabFilter.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvGebucht)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
