/*
 * Edits one booking or standard template, either as a single entry or as a split entry whose parts
 * share a Parent_id and fill dgvBuchen. EditBooking_Load reads the record through booking or
 * std_booking, fills the lists and removes the tab that does not apply; the booked, standard and
 * annulation flags then pick the active buttons and the save method. Each save rebuilds
 * save_booking or save_std_booking from the controls and stops on its error flag. Split parts go
 * to SetBooking when added; bid keeps their ids so closing without saving passes them to
 * DeleteSingle, and RefreshRemainder tracks the rest against the total.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Classes;
using System.Data.Odbc;
using System.Resources;
using Kassenbuch.GUI;

namespace Kassenbuch
{
    /// <summary>
    /// Edits go into save_booking or save_std_booking, which CreateBooking and
    /// CreateStandardBooking rebuild with the loaded Booking_id, while booking and std_booking hold
    /// the record read at load. The public fields client, booked, standard, form, booking and
    /// std_booking are read in EditBooking_Load, so they have to be set before the form is shown.
    /// </summary>
    public class EditBooking : Form
    {
        /// <summary>
        /// BIDs of split parts added with the Hinzufügen button in this session. btnAbbrechen_Click
        /// passes each one to DeleteSingle, and a successful update save replaces the list with an
        /// empty one so the saved parts are kept.
        /// </summary>
        private List<long> bid = new List<long>();
        private List<long> del_bid = new List<long>();
        Global global = new Global();
        /// <summary>
        /// Form that gets focus when this form closes; it stays a blank Form unless the caller
        /// replaces it.
        /// </summary>
        public Form form = new Form();
        /// <summary>
        /// Client context handed to every data object here; its Booking_year sets the calendar
        /// start, the century of short years and the year check in CheckDate.
        /// </summary>
        public Client client = new Client();
        /// <summary>
        /// Person chosen for the current entry. Activated reads it whenever the form regains focus,
        /// CheckDonation drops it when the selected account is no donation account, and
        /// RefreshMultipleBooking replaces it after each added split part.
        /// </summary>
        public Person person = new Person();
        public Classes.Booking booking = new Classes.Booking();
        public Classes.StandardBooking std_booking = new Classes.StandardBooking();
        Project project = new Project();
        Donation donation = new Donation();
        Account account = new Account();
        Tax tax = new Tax();
        /// <summary>
        /// True when the loaded record is already booked: most fields lock, Delete cancels through
        /// a correction entry instead of deleting, and the value is copied into save_booking.Booked
        /// on save. btnBuchen_Click sets it just before saving.
        /// </summary>
        public bool booked;
        /// <summary>
        /// True when a standard template is edited instead of a booking; it chooses std_booking
        /// over booking in the load, fill, save and delete paths.
        /// </summary>
        public bool standard;
        bool firstOpen = true;
        /// <summary>
        /// Set by AnnulBooking: Save then inserts a correction entry through
        /// SaveSingleBooking(false), and the close button only asks whether to discard it.
        /// </summary>
        bool annulation;
        /// <summary>
        /// Set by btnNew_Click before a template is stored as a booking; EditBooking_FormClosing
        /// reads it.
        /// </summary>
        bool openBooking = false;
        /// <summary>
        /// Set when the template's stored person no longer exists, so btnNew_Click checks the
        /// address again before booking.
        /// </summary>
        bool isDonation;
        /// <summary>
        /// Both save objects start as placeholders and are replaced before every save;
        /// btnAbbrechen_Click, btnSave_Click and btnBuchen_Click read their error flags afterwards.
        /// </summary>
        Classes.Booking save_booking = new Classes.Booking();
        Classes.StandardBooking save_std_booking = new Classes.StandardBooking();
        /// <summary>
        /// Calendar opened by the last double-click on a date box; the calendar and date-box
        /// handlers use it to know which one is showing.
        /// </summary>
        MonthCalendar calendarKalender = new MonthCalendar();        
        /// <summary>
        /// Date box that receives the picked date and that CheckDate reformats.
        /// </summary>
        TextBox boxDatum;
        /// <summary>
        /// Caret start and selection length of the booking-text box left last, recorded by
        /// setSelection so a wildcard can be inserted there after the wildcard box took focus.
        /// </summary>
        int selectStart;
        int selectLength;
        /// <summary>
        /// The text box those positions belong to.
        /// </summary>
        TextBox tbx;

        public EditBooking()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Loads the record, shows the fitting tab and sets the buttons by mode. Order matters:
        /// client is set on booking and std_booking before GetBooking, CreateProject takes the
        /// project of the loaded record, and the account boxes get their items from
        /// DataSource_BestandNr and DataSource_EANr before the Fill methods set SelectedItem, which
        /// needs those items to exist.
        /// </summary>
        private void EditBooking_Load(object sender, EventArgs e)
        {
            // Donation type stays locked until a donation account or a stored person opens it.
            this.cbxZuwendung.Enabled = false;
            this.cbxZuwendungSplitt.Enabled = false;

            booking.client = client;
            std_booking.client = client;

            if (!standard)
            {
                booking.GetBooking();

                CreateAccount();
                CreateProject();

                btnBuchen.Visible = true;

                // A null Parent_id marks a single entry; any other value marks a part of a split
                // entry, which uses the split tab and the grid instead.
                if (booking.Parent_id == null)
                {
                    DataSource_BestandNr(cbxBestand, e);
                    DataSource_EANr(cbxEA, e);

                    // The stored person becomes the form's person so Activated shows the name and
                    // later saves keep the address.
                    person = booking.person;

                    FillSingleBooking();
                }
                else
                {
                    DataSource_BestandNr(cbxBestandSplitt, e);
                    DataSource_EANr(cbxEASplitt, e);

                    FillMultipleBooking();

                    // The split name field belongs to templates only, so it is hidden for
                    // bookings.
                    lblStdName.Visible = false;
                    tbxStdName.Visible = false;
                }
            }

            if (standard)
            {
                lblHeader.Text = "Standard bearbeiten";

                std_booking.GetBooking();

                CreateAccount();
                CreateProject();              

                // In template mode the buttons change meaning: Save updates the template and New
                // turns it into a booking (see btnNew_Click).
                this.btnSave.Text = "Standard speichern";
                this.btnNew.Text = "Buchung erfassen";
                this.btnAbbrechen.Text = "Standard " + this.btnAbbrechen.Text;

                if (std_booking.Parent_id == null)
                {
                    DataSource_BestandNr(cbxBestand, e);
                    DataSource_EANr(cbxEA, e);

                    person = std_booking.person;

                    FillStandardSingleBooking();
                }
                else
                {
                    DataSource_BestandNr(cbxBestandSplitt, e);
                    DataSource_EANr(cbxEASplitt, e);

                    FillStandardMultipleBooking();
                }
            }            
            // Runs the Belegnummer check once for both boxes, so an empty or non-numeric number is
            // filled through RefreshBookingNumber before the user types.
            Leave_Beleg(this.tbxBeleg, e);
            Leave_Beleg(this.tbxBelegSplitt, e);

            // For booked records only the project and booking text stay editable on the single
            // tab, and the booking button is hidden.
            if (booked)
            {
                this.btnDelete.Text = "Buchung stornieren";
                this.btnBuchen.Visible = false;

                this.tbxDatum.Enabled = false;
                this.tbxBeleg.Enabled = false;
                this.tbxBeleg2.Enabled = false;
                this.cbxBestand.Enabled = false;
                this.cbxEA.Enabled = false;
                this.cbxZuwendung.Enabled = false;
                this.tbxBetrag.Enabled = false;
                this.cbxSteuer.Enabled = false;
            }

            // Enter triggers the close button, which asks about saving; templates use the New
            // button instead. No button is tied to Escape.
            this.AcceptButton = btnAbbrechen;
            this.CancelButton = null;

            if (standard)
            {
                this.AcceptButton = btnNew;
            }

            // Today's day and month in the booking year, e.g. 15.03. and 2023 give 15.03.2023, so
            // the calendars open inside the booking year. AddYears turns 29 February into the 28th
            // when the booking year has no leap day.
            DateTime calenderDateTime = DateTime.Today.AddYears(client.Booking_year - DateTime.Today.Year);

            clDatum.SetDate(calenderDateTime);
            clDatumSplitt.SetDate(calenderDateTime);
            
            // Both wildcard boxes share global.liWildcards; cbxPlatzhalter_DropDownClosed ignores
            // index 0 and inserts the chosen value.
            this.cbxPlatzhalter.DataSource = global.liWildcards;
            this.cbxPlatzhalterSplitt.DataSource = global.liWildcards;
        }

        /// <summary>
        /// Runs each time the form gets focus, including on return from the address form. firstOpen
        /// skips the first activation, so loading does not append the name to the booking text.
        /// Later activations append the name only if it is not in the text yet.
        /// </summary>
        private void EditBooking_Activated(object sender, EventArgs e)
        {
            if (person.Person_id != null)
            {
                if (tabBuchen.SelectedTab == tabBuchenEinzel)
                {
                    if (!firstOpen && !tbxText.Text.Contains(person.First_name + " " + person.Family_name))
                    {
                        tbxText.Text = tbxText.Text + person.First_name + " " + person.Family_name;
                    }

                    btnAdressen.Text = "Adresse ändern";

                    tbxPerson.Visible = true;
                    tbxPersonName.Visible = true;
                    tbxPersonName.Text = person.First_name + " " + person.Family_name;
                }
                if (tabBuchen.SelectedTab == tabBuchenSplitt)
                {                    
                    if (!firstOpen && !tbxTextSplitt.Text.Contains(person.First_name + " " + person.Family_name))
                    {
                        tbxTextSplitt.Text = tbxTextSplitt.Text + person.First_name + " " + person.Family_name;
                    }
                    btnAdressenSplitt.Text = "Adresse ändern";
                }
            }
            firstOpen = false;
        }        

        #region create objects for sql-queries
        /// <summary>
        /// Rebuilds save_booking for a new save attempt from the shared client, person and project
        /// objects; copying the loaded Booking_id lets update paths address the stored record.
        /// save_booking.person is the same object as the form's person until a save path assigns a
        /// new one.
        /// </summary>
        private void CreateBooking()
        {
            save_booking = new Classes.Booking();
            save_booking.client = client;
            save_booking.person = person;
            save_booking.project = project;

            save_booking.Booking_id = booking.Booking_id;
        }

        /// <summary>
        /// Template counterpart of CreateBooking, taking std_booking's Booking_id.
        /// </summary>
        private void CreateStandardBooking()
        {
            save_std_booking = new Classes.StandardBooking();
            save_std_booking.client = client;
            save_std_booking.person = person;
            save_std_booking.project = project;

            save_std_booking.Booking_id = std_booking.Booking_id;
        }

        /// <summary>
        /// The account object only needs the client here; CheckCashBoxNegative sets its number
        /// later and the DataSource methods fill its lists.
        /// </summary>
        private void CreateAccount()
        {
            this.account.client = client;
        }

        /// <summary>
        /// Takes the project object of the loaded record rather than a new one, gives it the client
        /// and only queries it when an id is set, so the Fill methods fall back to the blank
        /// project entry when Project_id is null.
        /// </summary>
        private void CreateProject()
        {
            if (!standard)
            {
                this.project = this.booking.project;
            }
            else
            {
                this.project = this.std_booking.project;
            }

            this.project.client = this.client;

            if (this.project.Project_id != null)
            {
                project.GetProject();
            }
        }        
        #endregion

        #region fill forms with objects
        /// <summary>
        /// Shows a split booking: drops the single tab, fills the entry-area lists and the header
        /// fields, then loads the grid, swaps its columns for combo boxes and computes the rest.
        /// AddComboxes must follow FillTable, since it reads the bound "alt" columns.
        /// </summary>
        private void FillMultipleBooking()
        {
            tabBuchen.SelectedTab = tabBuchenSplitt;
            tabBuchen.TabPages.Remove(tabBuchenEinzel);

            // The blank entry goes in before FillProjekt appends the projects, so index 0 of
            // cbxProjektSplitt means no project, which AddMultipleBooking relies on.
            project.liProject.Add("");
            project.liProject_id.Add(null);

            project.FillProjekt();
            project.FillProjektId();
            cbxProjektSplitt.DataSource = project.liProject;
            cbxSteuerSplitt.DataSource = tax.GetTaxList();
            cbxZuwendungSplitt.DataSource = donation.GetDonationList();

            // Keeps the first ten characters of the date text, e.g. "15.03.2023 00:00:00" gives
            // "15.03.2023".
            tbxDatumSplitt.Text = booking.Booking_date.ToString().Substring(0, 10);
            tbxBelegSplitt.Text = booking.Booking_number.ToString();
            tbxBeleg2Splitt.Text = booking.Booking_number2;
            tbxGesamtBetragSplitt.Text = booking.Total.ToString();
            cbxBestandSplitt.SelectedItem = booking.Account1;
            // Index 0 is the blank account, so the entry area for a new part starts empty.
            cbxEASplitt.SelectedIndex = 0;

            FillTable();
            AddComboxes();

            // tbxRestSplitt is still empty at this point, so RefreshRemainder shows no warning on
            // load.
            RefreshRemainder();
        }

        /// <summary>
        /// Same steps as FillMultipleBooking for a template, without date or Belegnummer, and with
        /// the split name put into tbxStdName.
        /// </summary>
        private void FillStandardMultipleBooking()
        {
            tabBuchen.SelectedTab = tabBuchenSplitt;
            tabBuchen.TabPages.Remove(tabBuchenEinzel);

            project.liProject.Add("");
            project.liProject_id.Add(null);

            project.FillProjekt();
            project.FillProjektId();
            cbxProjektSplitt.DataSource = project.liProject;
            cbxSteuerSplitt.DataSource = tax.GetTaxList();
            cbxZuwendungSplitt.DataSource = donation.GetDonationList();

            tbxBeleg2Splitt.Text = std_booking.Booking_number2;
            tbxGesamtBetragSplitt.Text = std_booking.Total.ToString();
            cbxBestandSplitt.SelectedItem = std_booking.Account1;
            cbxEASplitt.SelectedIndex = 0;
            tbxStdName.Text = std_booking.Booking_name;

            FillTable();
            AddComboxes();

            RefreshRemainder();
        }

        /// <summary>
        /// Binds the grid to the child rows of the loaded booking or template, using the
        /// "Buchungen" table of the returned source. BID stays as a narrow column because adding,
        /// deleting, saving and closing all read it.
        /// </summary>
        private void FillTable()
        {
            if (!standard)
            {
                dgvBuchen.DataSource = booking.GetChildBookings();
            }
            if (standard)
            {
                dgvBuchen.DataSource = std_booking.GetChildBookings();
            }
            dgvBuchen.DataMember = "Buchungen";

            dgvBuchen.Columns["BID"].Width = 5;
        }

        /// <summary>
        /// Replaces five bound columns (EAalt, Zuwendungalt, Adressealt, Projektalt, Steueralt)
        /// with combo-box columns bound to the same data properties and placed at the same
        /// DisplayIndex. Each old DisplayIndex is read before any old column is removed. The save
        /// methods then read the new names EA, Zuwendungsart, Adresse, Projekt and Steuer.
        /// </summary>
        private void AddComboxes()
        {
            this.person.client = this.client;

            #region EA list
            // create combobox for ea and replace old column with new
            int ea_index = dgvBuchen.Columns["EAalt"].DisplayIndex;
            DataTable dtEA = account.GetAccountsForList().Tables["KtMa"];

            // The EA items start without a blank entry, while the other four lists begin with ""
            // so empty cells match an item.
            DataGridViewComboBoxColumn cboColumn_EA = new DataGridViewComboBoxColumn();

            for (int i = 0; i < dtEA.Rows.Count; i++)
            {
                DataRow row_ea = dtEA.Rows[i];
                cboColumn_EA.Items.Add(row_ea["Account"].ToString());                
            }

            cboColumn_EA.Name = "EA";
            cboColumn_EA.HeaderText = "EA";
            cboColumn_EA.ValueMember = "EAalt";
            cboColumn_EA.DisplayIndex = ea_index;
            cboColumn_EA.DropDownWidth = 250;

            // DataPropertyName ties the new column to the same field as the column it replaces, so
            // the cells keep the stored values.
            cboColumn_EA.DataPropertyName = "EAalt";
            dgvBuchen.Columns.Add(cboColumn_EA);
            #endregion

            #region donation list
            // create combobox for donation and replace old column with new
            int donation_index = dgvBuchen.Columns["Zuwendungalt"].DisplayIndex;

            Donation donation = new Donation();
            DataTable dtDonation = donation.GetDonationForList().Tables["Zuwendung"];

            DataGridViewComboBoxColumn cboColumn_donation = new DataGridViewComboBoxColumn();

            cboColumn_donation.Items.Add("");
            for (int i = 0; i < dtDonation.Rows.Count; i++)
            {
                DataRow row_donation = dtDonation.Rows[i];
                cboColumn_donation.Items.Add(row_donation["Donation"].ToString());                
            }

            cboColumn_donation.Name = "Zuwendungsart";
            cboColumn_donation.HeaderText = "Zuwendungsart";
            cboColumn_donation.ValueMember = "Zuwendungalt";
            cboColumn_donation.DisplayIndex = donation_index;
            cboColumn_donation.DropDownWidth = 250;

            cboColumn_donation.DataPropertyName = "Zuwendungalt";
            dgvBuchen.Columns.Add(cboColumn_donation);
            #endregion

            #region send data
            // create combobox for sender and replace old column with new
            int sender_index = dgvBuchen.Columns["Adressealt"].DisplayIndex;
            
            DataTable dtPerson = person.GetPersonForList().Tables["Adressen"];

            DataGridViewComboBoxColumn cboColumn_person = new DataGridViewComboBoxColumn();

            // The address items are the Adresse texts of GetPersonForList; the save methods split
            // a chosen value at '#' and read the id after it.
            cboColumn_person.Items.Add("");
            for (int i = 0; i < dtPerson.Rows.Count; i++)
            {
                DataRow row_Person = dtPerson.Rows[i];
                cboColumn_person.Items.Add(row_Person["Adresse"].ToString());                
            }

            cboColumn_person.Name = "Adresse";
            cboColumn_person.HeaderText = "Adresse";
            cboColumn_person.ValueMember = "Adressealt";
            cboColumn_person.DisplayIndex = sender_index;
            cboColumn_person.DropDownWidth = 250;

            cboColumn_person.DataPropertyName = "Adressealt";
            dgvBuchen.Columns.Add(cboColumn_person);
            #endregion

            #region project list
            // create combobox for project and replace old column with new
            int project_index = dgvBuchen.Columns["Projektalt"].DisplayIndex;

            DataTable dtProject = project.GetProjectsForList().Tables["Projekt"];

            DataGridViewComboBoxColumn cboColumn_project = new DataGridViewComboBoxColumn();
            
            cboColumn_project.Items.Add("");
            for (int i = 0; i < dtProject.Rows.Count; i++)
            {
                DataRow row_project = dtProject.Rows[i];
                cboColumn_project.Items.Add(row_project["Project"].ToString());                
            }

            cboColumn_project.Name = "Projekt";
            cboColumn_project.HeaderText = "Projekt";
            cboColumn_project.ValueMember = "Projektalt";
            cboColumn_project.DisplayIndex = project_index;
            cboColumn_project.DropDownWidth = 250;

            cboColumn_project.DataPropertyName = "Projektalt";
            dgvBuchen.Columns.Add(cboColumn_project);
            #endregion

            #region tax list
            // create combobox for tax and replace old column with new
            int tax_index = dgvBuchen.Columns["Steueralt"].DisplayIndex;

            Tax tax = new Tax();
            DataTable dtTax = tax.GetDonationForList().Tables["Steuer"];

            DataGridViewComboBoxColumn cboColumn_tax = new DataGridViewComboBoxColumn();

            cboColumn_tax.Items.Add("");
            for (int i = 0; i < dtTax.Rows.Count; i++)
            {
                DataRow row_tax = dtTax.Rows[i];
                // The "%" sign is removed from each tax entry, e.g. "7%" becomes "7".
                cboColumn_tax.Items.Add(row_tax["Tax"].ToString().Replace("%", ""));                
            }

            cboColumn_tax.Name = "Steuer";
            cboColumn_tax.HeaderText = "Steuer";
            cboColumn_tax.ValueMember = "Steueralt";
            cboColumn_tax.DisplayIndex = tax_index;
            cboColumn_tax.DropDownWidth = 250;

            cboColumn_tax.DataPropertyName = "Steueralt";
            dgvBuchen.Columns.Add(cboColumn_tax);
            #endregion

            // The old columns are removed only now, after every DisplayIndex was read.
            dgvBuchen.Columns.Remove(dgvBuchen.Columns["EAalt"]);
            dgvBuchen.Columns.Remove(dgvBuchen.Columns["Zuwendungalt"]);
            dgvBuchen.Columns.Remove(dgvBuchen.Columns["Projektalt"]);
            dgvBuchen.Columns.Remove(dgvBuchen.Columns["Steueralt"]);
            dgvBuchen.Columns.Remove(dgvBuchen.Columns["Adressealt"]);
        }

        /// <summary>
        /// Rebuilds only the Adresse column, so addresses added since load appear in its list. The
        /// current column is renamed to Adressealt first, so Columns["Adresse"] afterwards finds
        /// the new column and the final Remove hits the old one; the new column takes the old
        /// display position.
        /// </summary>
        private void RefreshComboboxes()
        {
            #region person list
            // refresh combobox for person and replace old column with new
            int sender_index = dgvBuchen.Columns["Adresse"].DisplayIndex;

            dgvBuchen.Columns["Adresse"].Name = "Adressealt";

            DataTable dtPerson = person.GetPersonForList().Tables["Adressen"];

            DataGridViewComboBoxColumn cboColumn_person = new DataGridViewComboBoxColumn();

            cboColumn_person.Items.Add("");
            for (int i = 0; i < dtPerson.Rows.Count; i++)
            {
                DataRow row_Person = dtPerson.Rows[i];
                cboColumn_person.Items.Add(row_Person["Adresse"].ToString());                
            }

            cboColumn_person.Name = "Adresse";
            cboColumn_person.HeaderText = "Adresse";
            cboColumn_person.ValueMember = "Adressealt";
            cboColumn_person.DisplayIndex = sender_index;
            cboColumn_person.DropDownWidth = 250;

            cboColumn_person.DataPropertyName = "Adressealt";
            dgvBuchen.Columns.Add(cboColumn_person);

            dgvBuchen.Columns.Remove(dgvBuchen.Columns["Adressealt"]);
            #endregion
        }
        
        /// <summary>
        /// Sums the grid parts by side and shows Gesamtbetrag minus their difference. A part whose
        /// EA starts with 1 or 4 counts as expense, any other as income, and the difference is
        /// taken as a positive value. Example: total 100 with parts of 60 on a 2 account and 30 on
        /// a 4 account gives incomes 60, expenses 30, difference 30 and a shown rest of 70.00.
        /// </summary>
        private void RefreshRemainder()
        {
            double incomes = 0;
            double expenses = 0;
            double sum = 0;
            string search_ea;
            double remainder = 0;
            double gesamt = 0;

            for(int i = 0; i < dgvBuchen.Rows.Count; i++)
            {
                sum = 0;
                // An empty Betrag counts as 0.
                if (dgvBuchen.Rows[i].Cells["Betrag"].Value.ToString() != "")
                {
                    sum = Convert.ToDouble(dgvBuchen.Rows[i].Cells["Betrag"].Value); 
                }
                search_ea = Convert.ToString(dgvBuchen.Rows[i].Cells["EA"].Value);                
                // The first character of the account decides the side, so each row needs a
                // non-empty EA value here.
                if (search_ea.Substring(0, 1)  == "1"|| search_ea.Substring(0, 1) == "4")
                {
                    expenses += sum;
                }
                else
                {
                    incomes += sum;
                }
            }

            if (incomes < expenses)
            {
                remainder = expenses - incomes;
            }
            else
            {
                remainder = incomes - expenses;
            }

            // Rounded to cents away from zero, so a result like 69.99999999999999 is shown and
            // compared as 70.00.
            gesamt = Math.Round((Convert.ToDouble(tbxGesamtBetragSplitt.Text) - remainder), 2, MidpointRounding.AwayFromZero);
            
            // Warnings appear only when a rest was shown before and changes, so the first
            // computation after load stays quiet and an unchanged rest is not reported again.
            if (tbxRestSplitt.Text != "" && gesamt != Convert.ToDouble(tbxRestSplitt.Text))
            {
                if (gesamt < 0)
                {
                    MessageBox.Show("Achtung der Gesamtbetrag wurde überschritten",
                        "Achtung", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
                if (gesamt == 0)
                {
                    MessageBox.Show("Achtung der Gesamtbetrag wurde erreicht",
                        "Achtung", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            }

            // "##,##0.00" groups thousands and keeps two decimals, e.g. 1234.5 gives 1,234.50 or
            // 1.234,50 depending on the culture. CheckCompleteConsistence and btnAbbrechen_Click
            // parse this text back.
            tbxRestSplitt.Text = gesamt.ToString("##,##0.00");
        }
        #endregion

        #region Events 
        /// <summary>
        /// An invalid total clears booking.Total and puts focus back into the box; a valid one
        /// updates the rest at once.
        /// </summary>
        private void tbxGesamtBetragSplitt_Leave(object sender, EventArgs e)
        {
            if (!global.IsDouble(tbxGesamtBetragSplitt.Text))
            {
                booking.Total = null;

                MessageBox.Show("Es wurde kein korrekter Gesamtbetrag angegeben.", "Unvollständig",
                    MessageBoxButtons.OK, MessageBoxIcon.Error);

                tbxGesamtBetragSplitt.Focus();
            }
            else
            {
                RefreshRemainder();
            }
        }

        private void btnAdressenSplitt_Click(object sender, EventArgs e)
        {
            OpenAdressManagement();
        }
        #endregion

        #region booking methods
        /// <summary>
        /// Hands the whole split to DeleteMultiple, confirms and closes; btnDelete_Click asks twice
        /// before calling it.
        /// </summary>
        private void DeleteMultipleBooking()
        {
            this.booking.DeleteMultiple();            
            MessageBox.Show("Die Datensätze wurden erfolgreich gelöscht.", "Gelöscht",MessageBoxButtons.OK, MessageBoxIcon.Information);
            this.Close();
        }

        private void DeleteStandardMultipleBooking()
        {
            this.std_booking.DeleteMultiple();            
            MessageBox.Show("Die Datensätze wurden erfolgreich gelöscht.", "Gelöscht", MessageBoxButtons.OK, MessageBoxIcon.Information);
            this.Close();
        }

        /// <summary>
        /// Checks a split booking before saving: rebuilds save_booking from the header and assigns
        /// each grid row's cells to the same properties, stopping at the first row after which the
        /// error flag is set. Then the rest must be exactly 0, and a stock account starting with
        /// 101 must not go negative. Returns true on any error; the cash-box case returns before
        /// MissedInfoMultiple, since CheckCashBoxNegative shows its own message.
        /// </summary>
        private bool CheckCompleteConsistence()
        {
            this.CreateBooking();
            save_booking.chkNegative = false;

            #region create object
            if (global.IsDate(tbxDatumSplitt.Text))
            {
                save_booking.Booking_date = Convert.ToDateTime(tbxDatumSplitt.Text);
            }
            else
            {
                save_booking.Booking_date = null;
            }
            if (global.IsNumber64(tbxBelegSplitt.Text))
            {
                save_booking.Booking_number = Convert.ToInt64(tbxBelegSplitt.Text);
            }
            else
            {
                save_booking.Booking_number = null;
            }
            save_booking.Booking_number2 = tbxBeleg2Splitt.Text;
            save_booking.Account1 = cbxBestandSplitt.SelectedItem.ToString();           

            if (global.IsDouble(tbxGesamtBetragSplitt.Text))
            {
                save_booking.Total = Convert.ToDouble(tbxGesamtBetragSplitt.Text);
            }
            else
            {
                save_booking.Total = null;
            }

            for (int i = 0; i < dgvBuchen.Rows.Count; i++)
            {               
                save_booking.Account2 = dgvBuchen.Rows[i].Cells["EA"].Value.ToString();

                if (dgvBuchen.Rows[i].Cells["Adresse"].Value.ToString() != "")
                {
                    // Address values carry the person id after '#', e.g. "text#42" gives Person_id
                    // 42.
                    string[] person_data = dgvBuchen.Rows[i].Cells["Adresse"].Value.ToString().Split('#');
                    save_booking.person.Person_id = Convert.ToInt64(person_data[1]);
                }
                else
                {
                    save_booking.person.Person_id = null;
                }

                save_booking.Donation = dgvBuchen.Rows[i].Cells["Zuwendungsart"].Value.ToString();                
                save_booking.Booking_text = dgvBuchen.Rows[i].Cells["Buchungstext"].Value.ToString();


                if (global.IsDouble(dgvBuchen.Rows[i].Cells["Betrag"].Value.ToString()))
                {
                    save_booking.Figure = Convert.ToDouble(dgvBuchen.Rows[i].Cells["Betrag"].Value.ToString());
                }
                else
                {
                    save_booking.Figure = null;
                }

                if (dgvBuchen.Rows[i].Cells["Steuer"].Value.ToString() != "")
                {
                    save_booking.Tax = dgvBuchen.Rows[i].Cells["Steuer"].Value.ToString();
                }


                if (save_booking.error)
                {
                    break;
                }
            }

            // Example: total 100 with parts adding to 120 gives a rest of -20 and the
            // "überschritten" message; parts adding to 80 give 20 and "nicht erreicht".
            if (Convert.ToDouble(tbxRestSplitt.Text) < 0)
            {
                save_booking.error = true;
                save_booking.error_msg.Add("Der Gesamtbetrag wurde überschritten.");
            }
            #endregion

            if (Convert.ToDouble(tbxRestSplitt.Text) > 0)
            {
                save_booking.error = true;
                save_booking.error_msg.Add("Der Gesamtbetrag wurde nicht erreicht.");
            }
           
            // Account1 is tested against "" first, so Substring(0, 3) only runs on a selected
            // account.
            if (save_booking.Account1 != "" && save_booking.Account1.Substring(0, 3) == "101")
            { 
                if (CheckCashBoxNegative())
                {                    
                    save_booking.error = true;
                    return true;
                }
            }
            if (save_booking.error == true)
            {
                MissedInfoMultiple();
            }

            return save_booking.error;
        }
        
        /// <summary>
        /// Template version of the check: the same row loop, but without the date, Belegnummer,
        /// rest and cash-box checks.
        /// </summary>
        private bool CheckStandardCompleteConsistence()
        {
            this.CreateStandardBooking();

            #region create object
            save_std_booking.Booking_number2 = tbxBeleg2Splitt.Text;
            save_std_booking.Account1 = cbxBestandSplitt.SelectedItem.ToString();

            if (global.IsDouble(tbxGesamtBetragSplitt.Text))
            {
                save_std_booking.Total = Convert.ToDouble(tbxGesamtBetragSplitt.Text);
            }
            else
            {
                save_std_booking.Total = null;
            }

            for (int i = 0; i < dgvBuchen.Rows.Count; i++)
            {               
                save_std_booking.Account2 = dgvBuchen.Rows[i].Cells["EA"].Value.ToString();

                if (dgvBuchen.Rows[i].Cells["Adresse"].Value.ToString() != "")
                {
                    string[] person_data = dgvBuchen.Rows[i].Cells["Adresse"].Value.ToString().Split('#');
                    save_std_booking.person.Person_id = Convert.ToInt64(person_data[1]);
                }
                else
                {
                    save_std_booking.person.Person_id = null;
                }               

                save_std_booking.Donation = dgvBuchen.Rows[i].Cells["Zuwendungsart"].Value.ToString();
                save_std_booking.Booking_text = dgvBuchen.Rows[i].Cells["Buchungstext"].Value.ToString();

                if (global.IsDouble(dgvBuchen.Rows[i].Cells["Betrag"].Value.ToString()))
                {
                    save_std_booking.Figure = Convert.ToDouble(dgvBuchen.Rows[i].Cells["Betrag"].Value.ToString());
                }
                else
                {
                    save_std_booking.Figure = null;
                }

                if (dgvBuchen.Rows[i].Cells["Steuer"].Value.ToString() != "")
                {
                    save_std_booking.Tax = dgvBuchen.Rows[i].Cells["Steuer"].Value.ToString();
                }


                if (save_std_booking.error)
                {
                    break;
                }
            }
            #endregion

            if (save_std_booking.error == true)
            {
                MissedInfoStandardMultiple();
            }
            return save_std_booking.error;
        }

        /// <summary>
        /// Saves a split booking once CheckCompleteConsistence passes. It rebuilds save_booking,
        /// sets the Parent_id (kept on update, new from GetNewParentId on insert, null when booked)
        /// and passes every grid row with its own BID to UpdateBooking or SetBooking.
        /// </summary>
        private void SaveMultipleBooking(bool update)
        {
            if (!CheckCompleteConsistence())
            {

                // The object used by the check is replaced by a new one, so values from the check
                // loop, such as the last row's Account2, do not carry over.
                CreateBooking();
                save_booking.chkNegative = false;
                save_booking.Booked = booked;

                if (update == true)
                {
                    save_booking.Parent_id = booking.Parent_id;
                }
                else
                {
                    save_booking.Parent_id = save_booking.GetNewParentId();
                }

                // A booked save clears Parent_id after it was chosen, so booked parts are passed
                // on without a parent id.
                if (save_booking.Booked == true)
                {
                    save_booking.Parent_id = null;                    
                }

                #region create object
                if (global.IsDate(tbxDatumSplitt.Text))
                {
                    save_booking.Booking_date = Convert.ToDateTime(tbxDatumSplitt.Text);
                }
                else
                {
                    save_booking.Booking_date = null;
                }
                if (global.IsNumber64(tbxBelegSplitt.Text))
                {
                    save_booking.Booking_number = Convert.ToInt64(tbxBelegSplitt.Text);
                }
                else
                {
                    save_booking.Booking_number = null;
                }
                save_booking.Booking_number2 = tbxBeleg2Splitt.Text;
                save_booking.Account1 = cbxBestandSplitt.SelectedItem.ToString();               

                if (global.IsDouble(tbxGesamtBetragSplitt.Text))
                {
                    save_booking.Total = Convert.ToDouble(tbxGesamtBetragSplitt.Text);
                }
                else
                {
                    save_booking.Total = null;
                }

                for (int i = 0; i < dgvBuchen.Rows.Count; i++)
                {
                    save_booking.Booking_id = Convert.ToInt64(dgvBuchen.Rows[i].Cells["BID"].Value);
                    save_booking.Account2 = dgvBuchen.Rows[i].Cells["EA"].Value.ToString();

                    // A new Person per row keeps one row's address id from reaching the next row
                    // and leaves the form's person untouched.
                    save_booking.person = new Person();
                    if (dgvBuchen.Rows[i].Cells["Adresse"].Value.ToString() != "")
                    {
                        string[] person_data = dgvBuchen.Rows[i].Cells["Adresse"].Value.ToString().Split('#');                        
                        save_booking.person.Person_id = Convert.ToInt64(person_data[1]);
                    }
                    else
                    {
                        save_booking.person.Person_id = null;
                    }   

                    save_booking.Donation = dgvBuchen.Rows[i].Cells["Zuwendungsart"].Value.ToString();
                    save_booking.Booking_text = dgvBuchen.Rows[i].Cells["Buchungstext"].Value.ToString();

                    if (global.IsDouble(dgvBuchen.Rows[i].Cells["Betrag"].Value.ToString()))
                    {
                        save_booking.Figure = Convert.ToDouble(dgvBuchen.Rows[i].Cells["Betrag"].Value.ToString());
                    }
                    else
                    {
                        save_booking.Figure = null;
                    }

                    if (dgvBuchen.Rows[i].Cells["Steuer"].Value.ToString() != "")
                    {
                        save_booking.Tax = dgvBuchen.Rows[i].Cells["Steuer"].Value.ToString();
                    }

                    // Project values carry the project id after '#', read as a 16-bit number.
                    if (dgvBuchen.Rows[i].Cells["Projekt"].Value.ToString() != "")
                    {
                        string[] project_data = dgvBuchen.Rows[i].Cells["Projekt"].Value.ToString().Split('#');
                        save_booking.projectid = Convert.ToInt16(project_data[1]);
                    }
                    else
                    {
                        save_booking.projectid = null;
                    }

                    // Updates also call DeleteBookingPersons on the form's person after each row;
                    // inserts refresh both Belegnummer boxes after each SetBooking.
                    if (update == true)
                    {
                        save_booking.UpdateBooking();
                        person.DeleteBookingPersons();
                    }
                    else
                    {
                        save_booking.SetBooking();

                        this.RefreshBookingNumber();                        
                    }
                }
                #endregion 

                if (save_booking.info_msg.Count > 0)
                {
                    this.ShowInfo(save_booking);
                }

                // After an update the form stays open: the grid reloads, booking.Account1 follows
                // the saved stock account so CheckCashBoxNegative compares against it next time,
                // and bid is emptied so closing keeps the parts just saved. An insert closes the
                // form.
                if (update == true)
                {
                    FillTable();
                    this.UpdateSuccesfully();

                    booking.Account1 = save_booking.Account1;
                    bid = new List<long>();
                    
                }
                else
                {
                    this.SaveBookingSuccessfully();
                    this.Close();
                }
            }
        }

        /// <summary>
        /// Template version of SaveMultipleBooking: no date, Belegnummer or booked handling, the
        /// split name comes from tbxStdName, and a new parent id comes from
        /// std_booking.GetNewParentId.
        /// </summary>
        private void SaveStandardMultipleBooking(bool update)
        {
            if (!CheckStandardCompleteConsistence())
            {
                CreateStandardBooking();

                if (update == true)
                {
                    save_std_booking.Parent_id = std_booking.Parent_id;
                }
                else
                {
                    save_std_booking.Parent_id = std_booking.GetNewParentId();
                }

                #region create object
                save_std_booking.Booking_name = tbxStdName.Text;
                save_std_booking.Booking_number2 = tbxBeleg2Splitt.Text;
                save_std_booking.Account1 = cbxBestandSplitt.SelectedItem.ToString();
                                
                if (global.IsDouble(tbxGesamtBetragSplitt.Text))
                {
                    save_std_booking.Total = Convert.ToDouble(tbxGesamtBetragSplitt.Text);
                }
                else
                {
                    save_std_booking.Total = null;
                }

                for (int i = 0; i < dgvBuchen.Rows.Count; i++)
                {
                    save_std_booking.Booking_id = Convert.ToInt64(dgvBuchen.Rows[i].Cells["BID"].Value);
                    save_std_booking.Account2 = dgvBuchen.Rows[i].Cells["EA"].Value.ToString();

                    save_std_booking.person = new Person();
                    if (dgvBuchen.Rows[i].Cells["Adresse"].Value.ToString() != "")
                    {
                        string[] person_data = dgvBuchen.Rows[i].Cells["Adresse"].Value.ToString().Split('#');                        
                        save_std_booking.person.Person_id = Convert.ToInt64(person_data[1]);
                    }
                    else
                    {
                        save_std_booking.person.Person_id = null;
                    }                                      

                    save_std_booking.Donation = dgvBuchen.Rows[i].Cells["Zuwendungsart"].Value.ToString();
                    save_std_booking.Booking_text = dgvBuchen.Rows[i].Cells["Buchungstext"].Value.ToString();

                    if (global.IsDouble(dgvBuchen.Rows[i].Cells["Betrag"].Value.ToString()))
                    {
                        save_std_booking.Figure = Convert.ToDouble(dgvBuchen.Rows[i].Cells["Betrag"].Value.ToString());
                    }
                    else
                    {
                        save_std_booking.Figure = null;
                    }

                    if (dgvBuchen.Rows[i].Cells["Steuer"].Value.ToString() != "")
                    {
                        save_std_booking.Tax = dgvBuchen.Rows[i].Cells["Steuer"].Value.ToString();
                    }

                    if (dgvBuchen.Rows[i].Cells["Projekt"].Value.ToString() != "")
                    {
                        if (dgvBuchen.Rows[i].Cells["Projekt"].Value.ToString() != "")
                        {
                            string[] project_data = dgvBuchen.Rows[i].Cells["Projekt"].Value.ToString().Split('#');
                            save_std_booking.projectid = Convert.ToInt16(project_data[1]);
                        }
                    }
                    else
                    {
                        save_std_booking.projectid = null;
                    }

                    if (update == true)
                    {
                        save_std_booking.UpdateBooking();
                    }
                    else
                    {
                        save_std_booking.SetBooking();
                    }
                }
                #endregion               

                if (save_std_booking.info_msg.Count > 0)
                {
                    this.ShowInfo(save_std_booking);
                }

                if (update == true)
                {
                    FillTable();
                    this.UpdateSuccesfully();
                    bid = new List<long>();
                }
                else
                {
                    this.SaveStandardSuccessfully();
                    this.Close();
                }
            }
        }
        #endregion

        #region button events
        /// <summary>
        /// Inserts the entry-field row into the database at once; when a row was inserted, selects
        /// the last grid row and records its BID in bid. This relies on the new row being the last
        /// row after FillTable (ordered by BID).
        /// </summary>
        private void btnHinzufügen_Click(object sender, EventArgs e)
        {
            if (!standard)
            {
                // The booking limit applies to bookings only; templates skip it.
                if (this.MoreThanMaxBookings(1))
                {
                    return;
                }
                else
                {
                    // An unchanged row count afterwards means the add stopped on an error flag or
                    // an exception.
                    int rows = dgvBuchen.Rows.Count;
                    this.AddMultipleBooking();
                    if (dgvBuchen.Rows.Count == rows)
                    {
                        return;
                    }

                    dgvBuchen.Rows[dgvBuchen.Rows.Count - 1].Selected = true;
                    int index = dgvBuchen.Rows.Count - 1;
                    dgvBuchen.CurrentCell = dgvBuchen["BID", index];

                    bid.Add(Convert.ToInt64(dgvBuchen.CurrentCell.Value));
                }
            }
            if (standard)
            {
                int rows = dgvBuchen.Rows.Count;
                this.AddStandardMultipleBooking();
                if (dgvBuchen.Rows.Count == rows)
                {
                    return;
                }

                dgvBuchen.Rows[dgvBuchen.Rows.Count - 1].Selected = true;
                int index = dgvBuchen.Rows.Count - 1;
                dgvBuchen.CurrentCell = dgvBuchen["BID", index];

                bid.Add(Convert.ToInt64(dgvBuchen.CurrentCell.Value));
            }
        }

        /// <summary>
        /// Builds one template part from the entry area and passes it to SetBooking when no error
        /// is flagged. Afterwards the entry fields are cleared, the address column rebuilt, the
        /// grid reloaded and the rest recomputed, in that order. An exception shows its message and
        /// the input-format hint and marks the fields.
        /// </summary>
        private void AddStandardMultipleBooking()
        {
            try
            {
                CreateStandardBooking();

                // The new part joins the loaded template's split through its Parent_id.
                save_std_booking.Parent_id = std_booking.Parent_id;
                save_std_booking.Booking_number2 = tbxBeleg2Splitt.Text;
                save_std_booking.Account1 = cbxBestandSplitt.SelectedItem.ToString();
                save_std_booking.Account2 = cbxEASplitt.SelectedItem.ToString();

                if (global.IsDouble(tbxGesamtBetragSplitt.Text))
                {
                    save_std_booking.Total = Convert.ToDouble(tbxGesamtBetragSplitt.Text);
                }
                else
                {
                    save_std_booking.Total = null;
                }

                save_std_booking.Donation = cbxZuwendungSplitt.SelectedItem.ToString();
                save_std_booking.Booking_text = tbxTextSplitt.Text;

                if (global.IsDouble(tbxBetragSplitt.Text))
                {
                    save_std_booking.Figure = Convert.ToDouble(tbxBetragSplitt.Text);
                }
                else
                {
                    save_std_booking.Figure = null;
                }

                // Index 0 of both boxes is the blank entry, so only a real choice sets Tax or
                // Project_id; Project_id takes the list position itself.
                if (cbxSteuerSplitt.SelectedIndex != 0)
                {
                    save_std_booking.Tax = cbxSteuerSplitt.SelectedItem.ToString();
                }

                if (cbxProjektSplitt.SelectedIndex != 0)
                {
                    save_std_booking.Project_id = Convert.ToInt16(cbxProjektSplitt.SelectedIndex);
                }

                // An error flag set while filling shows the messages, and nothing is passed to
                // SetBooking.
                if (save_std_booking.error)
                {
                    MissedInfoStandardMultiple();
                }
                else
                {
                    save_std_booking.SetBooking();
                    this.RefreshMultipleBooking();
                    this.RefreshComboboxes();
                    this.FillTable();
                    this.RefreshRemainder();
                }
                   
            }
            catch(Exception ex)
            {
                MessageBox.Show(ex.Message);
                MessageBox.Show("Bitte auf das Eingabeformat achten!", "Eingabefehler",
                    MessageBoxButtons.OK, MessageBoxIcon.Error);

                MissedInfoStandardMultiple();                
            }
            
        }

        /// <summary>
        /// Booking version of adding a part: it also carries the header's date and Belegnummer, so
        /// each new part takes them over.
        /// </summary>
        private void AddMultipleBooking()
        {
            try
            {
                CreateBooking();

                save_booking.Parent_id = booking.Parent_id;
                if (global.IsDate(tbxDatumSplitt.Text))
                {
                    save_booking.Booking_date = Convert.ToDateTime(tbxDatumSplitt.Text);
                }
                else
                {
                    save_booking.Booking_date = null;
                }
                if (global.IsNumber64(tbxBelegSplitt.Text))
                {
                    save_booking.Booking_number = Convert.ToInt64(tbxBelegSplitt.Text);
                }
                else
                {
                    save_booking.Booking_number = null;
                }
                save_booking.Booking_number2 = tbxBeleg2Splitt.Text;
                save_booking.Account1 = cbxBestandSplitt.SelectedItem.ToString();
                save_booking.Account2 = cbxEASplitt.SelectedItem.ToString();

                if (global.IsDouble(tbxGesamtBetragSplitt.Text))
                {
                    save_booking.Total = Convert.ToDouble(tbxGesamtBetragSplitt.Text);
                }
                else
                {
                    save_booking.Total = null;
                }

                save_booking.Donation = cbxZuwendungSplitt.SelectedItem.ToString();
                save_booking.Booking_text = tbxTextSplitt.Text;

                if (global.IsDouble(tbxBetragSplitt.Text))
                {
                    save_booking.Figure = Convert.ToDouble(tbxBetragSplitt.Text);
                }
                else
                {
                    save_booking.Figure = null;
                }
                
                if (cbxSteuerSplitt.SelectedIndex != 0)
                {
                    save_booking.Tax = cbxSteuerSplitt.SelectedItem.ToString();
                }

                if (cbxProjektSplitt.SelectedIndex != 0)
                {
                    save_booking.Project_id = Convert.ToInt16(cbxProjektSplitt.SelectedIndex);
                }                

                if (save_booking.error)
                {
                    MissedInfoMultiple();
                }
                else
                {
                    save_booking.SetBooking();
                    this.RefreshMultipleBooking();
                    this.RefreshComboboxes();
                    this.FillTable();
                    this.RefreshRemainder();
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message);
                MessageBox.Show("Bitte auf das Eingabeformat achten!", "Eingabefehler",
                    MessageBoxButtons.OK, MessageBoxIcon.Error);

                MissedInfoMultiple();               
            }
        }  
  
        /// <summary>
        /// Marks the split header fields and the Buchungstext, Betrag and EA grid columns, then
        /// lists save_booking's messages numbered, e.g. two messages give a "[1] ..." and a "[2]
        /// ..." line.
        /// </summary>
        private void MissedInfoMultiple()
        {
            tbxDatumSplitt.BackColor = global.alertColor;
            tbxBelegSplitt.BackColor = global.alertColor;
            cbxBestandSplitt.BackColor = global.alertColor;
            tbxGesamtBetragSplitt.BackColor = global.alertColor;

            dgvBuchen.Columns["Buchungstext"].DefaultCellStyle.BackColor = global.alertColor;
            dgvBuchen.Columns["Betrag"].DefaultCellStyle.BackColor = global.alertColor;
            dgvBuchen.Columns["EA"].DefaultCellStyle.BackColor = global.alertColor;

            string error_msg = "Angaben für Buchung unvollständig!\r\n\r\n";
            int _count = 0;

            foreach (var msg in save_booking.error_msg)
            {
                _count++;
                error_msg = error_msg + "[" + _count + "] " + msg + "\r\n";
            }
            MessageBox.Show(error_msg, "Unvollständig",
                MessageBoxButtons.OK, MessageBoxIcon.Error); 
        }

        /// <summary>
        /// Template version: marks only the stock and EA entry boxes and the Betrag and EA columns.
        /// </summary>
        private void MissedInfoStandardMultiple()
        {
            cbxBestandSplitt.BackColor = global.alertColor;
            cbxEASplitt.BackColor = global.alertColor;

            dgvBuchen.Columns["Betrag"].DefaultCellStyle.BackColor = global.alertColor;
            dgvBuchen.Columns["EA"].DefaultCellStyle.BackColor = global.alertColor;

            string error_msg = "Angaben für Standard unvollständig!\r\n\r\n";
            int _count = 0;

            foreach (var msg in save_std_booking.error_msg)
            {
                _count++;
                error_msg = error_msg + "[" + _count + "] " + msg + "\r\n";
            }
            MessageBox.Show(error_msg, "Unvollständig",
                MessageBoxButtons.OK, MessageBoxIcon.Error);
        }

        /// <summary>
        /// Clears the entry area after a part was added, restores the standard colours of the
        /// marked fields and starts a new Person with the client, so the next part does not inherit
        /// the address; date, Belegnummer and stock account stay as header values.
        /// </summary>
        private void RefreshMultipleBooking()
        {
            this.tbxBeleg2Splitt.Text = "";
            this.tbxTextSplitt.Text = "";
            this.tbxBetragSplitt.Text = "";

            this.tbxDatumSplitt.BackColor = global.stdColor;
            this.tbxBelegSplitt.BackColor = global.stdColor;
            this.cbxBestandSplitt.BackColor = global.stdColor;
            this.cbxEASplitt.BackColor = global.stdColor;
            this.tbxBetragSplitt.BackColor = global.stdColor;
            this.tbxTextSplitt.BackColor = global.stdColor;

            cbxEASplitt.SelectedIndex = 0;
            cbxZuwendungSplitt.Enabled = false;

            this.person = new Person();
            this.person.client = this.client;
        }

        /// <summary>
        /// Returns true and warns when the selected stock account would end below zero. The end
        /// value is the account's old stock plus its income total minus its expense total, plus
        /// GetTotalExpensePerBooking minus GetTotalIncomePerBooking for the loaded split, plus
        /// incoming grid parts minus outgoing ones. Example: old stock 100, incomes 50, expenses
        /// 80, split totals 0 and outgoing parts 90 give -20, so it warns.
        /// </summary>
        private bool CheckCashBoxNegative()
        {
            account.Account_number = cbxBestandSplitt.SelectedItem.ToString();
            double oldstock = account.GetTotalPerAccount();
            double incomes = 0;
            double expenses = 0;
            double incomeBookings = 0;
            double expensesBookings = 0;
            double cashTransactionChange = account.GetTotalExpensePerBooking(Convert.ToInt64(booking.Parent_id));
            double cashTransactionChangeExpenses = account.GetTotalIncomePerBooking(Convert.ToInt64(booking.Parent_id));

            // The per-split totals count only while the selected account is still
            // booking.Account1; after a switch they are set to 0.
            if (booking.Account1 != (cbxBestandSplitt.SelectedItem.ToString()))
            {
                cashTransactionChange = 0;
                cashTransactionChangeExpenses = 0;
            }

            double totalincomes = account.GetTotalIncomePerAccount();
            double totalexpenses = account.GetTotalExpensePerAccount();

            // Here a part counts as outgoing for an EA starting with 1 or 4, as incoming only for
            // 2, and not at all for other first digits, unlike RefreshRemainder, which counts
            // every other part as income.
            for (int i = 0; i < dgvBuchen.Rows.Count; i++)
            {
                if (dgvBuchen.Rows[i].Cells["EA"].Value.ToString().Substring(0, 1) == "4" ||
                    dgvBuchen.Rows[i].Cells["EA"].Value.ToString().Substring(0, 1) == "1")
                {
                    expenses = expenses + Convert.ToDouble(dgvBuchen.Rows[i].Cells["Betrag"].Value);
                }
                if (dgvBuchen.Rows[i].Cells["EA"].Value.ToString().Substring(0, 1) == "2")
                {
                    incomes = incomes + Convert.ToDouble(dgvBuchen.Rows[i].Cells["Betrag"].Value);
                }
            }

            double chkYear = oldstock + totalincomes - totalexpenses +
                cashTransactionChange - cashTransactionChangeExpenses + incomes - expenses;

            if (chkYear < 0)
            {
                MessageBox.Show("ACHTUNG: Kasse enthält nicht den erforderlichen Bestand.\r\n" +
                    "Bitte Kasse auffüllen.\r\n", "Kassenbestand zu gering",
                    MessageBoxButtons.OK, MessageBoxIcon.Error);
                
                return true;
            }
            return false;
        }

        /// <summary>
        /// Any finished cell edit, such as a changed Betrag or EA, recomputes the rest.
        /// </summary>
        private void dgvBuchen_CellEndEdit(object sender, DataGridViewCellEventArgs e)
        {
            this.RefreshRemainder();
        }

        /// <summary>
        /// Runs before the grid drops a row the user deletes, also when btnDelete_Click sends
        /// {DELETE}. The current row's BID goes to DeleteSingle on a new Booking or StandardBooking
        /// object, so the deletion is passed on at once without waiting for a save.
        /// </summary>
        private void dgvBuchen_UserDeletingRow(object sender, DataGridViewRowCancelEventArgs e)
        {
            if (dgvBuchen.Rows.Count > 0)
            {
                int index = dgvBuchen.CurrentCell.RowIndex;
                dgvBuchen.CurrentCell = dgvBuchen["BID", index];

                if (!standard)
                {
                    Classes.Booking delete = new Classes.Booking();

                    delete.Booking_id = Convert.ToInt64(dgvBuchen.CurrentCell.Value);
                    delete.DeleteSingle();
                    person.DeleteBookingPersons();
                }
                else
                {
                    Classes.StandardBooking delete = new Classes.StandardBooking();

                    delete.Booking_id = Convert.ToInt64(dgvBuchen.CurrentCell.Value);
                    delete.DeleteSingle();
                    person.DeleteBookingPersons();
                }
            }
        }

        /// <summary>
        /// Once the row is gone the rest is recomputed without it.
        /// </summary>
        private void dgvBuchen_UserDeletedRow(object sender, DataGridViewRowEventArgs e)
        {
            this.RefreshRemainder();
        }
        #endregion

        #region save / information methods        
        /// <summary>
        /// Shows the save object's hints numbered in one warning box; the overload below does the
        /// same for templates.
        /// </summary>
        private void ShowInfo(Classes.Booking booking)
        {
             string info_msg = "Hinweis\r\n\r\n";
            int _count = 0;

            foreach (var msg in booking.info_msg)
            {
                _count++;
                info_msg = info_msg + "[" + _count + "] " + msg + "\r\n";
            }
            MessageBox.Show(info_msg, "Achtung",
                MessageBoxButtons.OK, MessageBoxIcon.Warning); 
        }

        private void ShowInfo(Classes.StandardBooking booking)
        {
             string info_msg = "Hinweis\r\n\r\n";
            int _count = 0;

            foreach (var msg in booking.info_msg)
            {
                _count++;
                info_msg = info_msg + "[" + _count + "] " + msg + "\r\n";
            }
            MessageBox.Show(info_msg, "Achtung",
                MessageBoxButtons.OK, MessageBoxIcon.Warning);
        }
        #endregion

        #region methods for deleting and editing
        /// <summary>
        /// Fills the single tab from booking. The address button and donation type open only when a
        /// person is stored and CheckPrinted reports the booking as not printed, so printed
        /// bookings keep their address. The form shrinks to 900 by 395 because the grid below the
        /// tabs is not used.
        /// </summary>
        private void FillSingleBooking()
        {
            if (person.Person_id != null)
            {
                if (!person.CheckPrinted(Convert.ToInt64(booking.Booking_id)))
                {
                    this.btnAdressen.Visible = true;
                    this.btnAdressen.Text = "Adresse ändern";

                    this.cbxZuwendung.Enabled = true;
                }               
            }

            tabBuchen.SelectedTab = tabBuchenEinzel;
            // Removing the other tab leaves one page, so the two modes cannot be mixed by
            // switching tabs.
            tabBuchen.TabPages.Remove(tabBuchenSplitt);

            this.Size = new System.Drawing.Size(900, 395);

            project.liProject.Add("");
            project.liProject_id.Add(null);

            project.FillProjekt();
            project.FillProjektId();

            this.cbxProjekt.DataSource = project.liProject;
            this.cbxSteuer.DataSource = tax.GetTaxList();
            this.cbxZuwendung.DataSource = donation.GetDonationList();

            this.tbxDatum.Text = booking.Booking_date.ToString().Substring(0, 10);
            this.tbxBeleg.Text = booking.Booking_number.ToString();
            this.tbxBeleg2.Text = booking.Booking_number2;
            this.cbxBestand.SelectedItem = booking.Account1;
            this.cbxEA.SelectedItem = booking.Account2;
            this.cbxZuwendung.SelectedItem = booking.Donation;           
            this.tbxBetrag.Text = booking.Figure.ToString();
            // The project is chosen by name; without a Project_id the blank entry at index 0 is
            // chosen instead.
            this.cbxProjekt.SelectedItem = project.Project_name;
            if (project.Project_id == null)
            {
                cbxProjekt.SelectedIndex = 0;
            }
            this.cbxSteuer.SelectedItem = booking.Tax;
            this.tbxText.Text = booking.Booking_text;
        }

        /// <summary>
        /// Template version of FillSingleBooking, opening the address fields without a printed
        /// check. If existPerson reports the stored person as gone, the id is cleared and
        /// isDonation set, so btnNew_Click asks for a new address.
        /// </summary>
        private void FillStandardSingleBooking()
        {
            if (person.Person_id != null)
            {
                this.btnAdressen.Visible = true;
                this.btnAdressen.Text = "Adresse ändern";

                this.cbxZuwendung.Enabled = true;
            }
            if (person.Person_id != null)
            {
                if (!person.existPerson())
                {
                    person.Person_id = null;
                    isDonation = true;
                }
            }

            tabBuchen.SelectedTab = tabBuchenEinzel;
            tabBuchen.TabPages.Remove(tabBuchenSplitt);

            this.Size = new System.Drawing.Size(900, 395);


            project.liProject.Add("");
            project.liProject_id.Add(null);

            project.FillProjekt();
            project.FillProjektId();

            this.cbxProjekt.DataSource = project.liProject;
            this.cbxSteuer.DataSource = tax.GetTaxList();
            this.cbxZuwendung.DataSource = donation.GetDonationList();

            this.tbxBeleg2.Text = std_booking.Booking_number2;
            this.cbxBestand.SelectedItem = std_booking.Account1;
            this.cbxEA.SelectedItem = std_booking.Account2;
            this.cbxZuwendung.SelectedItem = std_booking.Donation;           
            this.tbxBetrag.Text = std_booking.Figure.ToString();
            this.cbxProjekt.SelectedItem = project.Project_name;
            if (project.Project_id == null)
            {
                cbxProjekt.SelectedIndex = 0;
            }
            this.cbxSteuer.SelectedItem = std_booking.Tax;
            this.tbxText.Text = std_booking.Booking_text;
        }

        private void btnAdressen_Click(object sender, EventArgs e)
        {
            OpenAdressManagement();   
        }

        /// <summary>
        /// Saves the single entry: fills a new save_booking from the controls and writes only while
        /// its error flag stays false, showing hints first. An update on a printed booking goes to
        /// UpdatePrintedBooking, otherwise to UpdateBooking plus DeleteBookingPersons; an insert
        /// calls SetBooking and DeleteBookingPersons and closes the form. Any exception sets the
        /// error flag, which btnSave_Click, btnBuchen_Click and btnAbbrechen_Click read to keep the
        /// form open.
        /// </summary>
        private void SaveSingleBooking(bool update)
        {
            try
            {
                CreateBooking();

                save_booking.Booked = booked;

                #region create object
                if (global.IsDate(tbxDatum.Text))
                {
                    save_booking.Booking_date = Convert.ToDateTime(tbxDatum.Text);
                }
                else
                {
                    save_booking.Booking_date = null;
                }

                if (global.IsNumber64(tbxBeleg.Text))
                {
                    save_booking.Booking_number = Convert.ToInt64(tbxBeleg.Text);
                }
                else
                {
                    save_booking.Booking_number = null;
                }
                save_booking.Booking_number2 = tbxBeleg2.Text;
                save_booking.Account1 = cbxBestand.SelectedItem.ToString();
                save_booking.Account2 = cbxEA.SelectedItem.ToString();
                save_booking.Donation = cbxZuwendung.SelectedItem.ToString();
                save_booking.Booking_text = tbxText.Text;

                if (global.IsDouble(tbxBetrag.Text))
                {
                    save_booking.Figure = Convert.ToDouble(tbxBetrag.Text);
                }
                else
                {
                    save_booking.Figure = null;
                }

                // Index 0 is the blank entry, so Tax and Project_id stay unset without a choice;
                // Project_id is the list position, not a looked-up id.
                if (cbxSteuer.SelectedIndex != 0)
                {
                    save_booking.Tax = cbxSteuer.SelectedItem.ToString();
                }

                if (cbxProjekt.SelectedIndex != 0)
                {
                    save_booking.Project_id = Convert.ToInt16(cbxProjekt.SelectedIndex);
                }
                #endregion

                if (save_booking.error)
                {
                    MissedInfoSingle();
                }
                else
                {
                    if (save_booking.info_msg.Count > 0)
                    {
                       ShowInfo(save_booking);
                    }

                    if (update == true)
                    {
                        if (!person.CheckPrinted(Convert.ToInt64(booking.Booking_id)))
                        {
                            save_booking.UpdateBooking();
                            person.DeleteBookingPersons();
                            this.UpdateSuccesfully();
                        }
                        else
                        {
                            save_booking.UpdatePrintedBooking();
                            this.UpdateSuccesfully();
                        }
                    }
                    else
                    {
                        save_booking.SetBooking();
                        person.DeleteBookingPersons();
                        this.SaveBookingSuccessfully();
                        this.Close();
                    }
                }
            }
            catch(Exception)
            {
                save_booking.error = true;
                MessageBox.Show("Bitte auf das Eingabeformat achten!", "Eingabefehler",
                    MessageBoxButtons.OK, MessageBoxIcon.Error);

                MissedInfoSingle();
            }
        }

        /// <summary>
        /// Saves the single template. The person is the form's person if set, else the template's
        /// stored person, else the empty form person, so a template keeps its address when none was
        /// picked.
        /// </summary>
        private void SaveStandardSingleBooking(bool update)
        {
            CreateStandardBooking();

            #region create object
            if (person.Person_id == null)
            {
                if (std_booking.person.Person_id != null)
                {
                    save_std_booking.person = std_booking.person;
                }
                else
                {
                    save_std_booking.person = person;
                }
            }
            else
            {
                save_std_booking.person = person;
            }

            save_std_booking.Booking_number2 = tbxBeleg2.Text;
            save_std_booking.Account1 = cbxBestand.SelectedItem.ToString();
            save_std_booking.Account2 = cbxEA.SelectedItem.ToString();
            save_std_booking.Donation = cbxZuwendung.SelectedItem.ToString();
            save_std_booking.Booking_text = tbxText.Text;

            if (global.IsDouble(tbxBetrag.Text))
            {
                save_std_booking.Figure = Convert.ToDouble(tbxBetrag.Text);
            }
            else
            {
                save_std_booking.Figure = null;
            }

            if (cbxSteuer.SelectedIndex != 0)
            {
                save_std_booking.Tax = cbxSteuer.SelectedItem.ToString();
            }

            if (cbxProjekt.SelectedIndex != 0)
            {
                save_std_booking.Project_id = Convert.ToInt16(cbxProjekt.SelectedIndex);
            }
            #endregion

            if (save_std_booking.error)
            {
                MissedInfoStandardSingle();
            }
            else
            {
                if (save_std_booking.info_msg.Count > 0)
                {
                    this.ShowInfo(save_std_booking);
                }

                if (update == true)
                {
                    save_std_booking.UpdateBooking();                    
                    this.UpdateSuccesfully();
                }
                else
                {
                    save_std_booking.SetBooking();
                    this.SaveStandardSuccessfully();
                }
            }
        }
        
        /// <summary>
        /// Marks the template's stock and EA boxes and lists save_std_booking's messages numbered.
        /// </summary>
        private void MissedInfoStandardSingle()
        {
            cbxBestand.BackColor = global.alertColor;
            cbxEA.BackColor = global.alertColor;

            string error_msg = "Angaben für Standard unvollständig!\r\n\r\n";
            int _count = 0;

            foreach (var msg in save_std_booking.error_msg)
            {
                _count++;
                error_msg = error_msg + "[" + _count + "] " + msg + "\r\n";
            }
            MessageBox.Show(error_msg, "Unvollständig",
                MessageBoxButtons.OK, MessageBoxIcon.Error);
        }

        /// <summary>
        /// Marks all required single-entry fields and lists save_booking's messages numbered.
        /// </summary>
        private void MissedInfoSingle()
        {
            tbxDatum.BackColor = global.alertColor;
            tbxBeleg.BackColor = global.alertColor;
            cbxBestand.BackColor = global.alertColor;
            cbxEA.BackColor = global.alertColor;
            tbxBetrag.BackColor = global.alertColor;
            tbxText.BackColor = global.alertColor;

            string error_msg = "Angaben für Buchung unvollständig!\r\n\r\n";
            int _count = 0;

            foreach (var msg in save_booking.error_msg)
            {
                _count++;
                error_msg = error_msg + "[" + _count + "] " + msg + "\r\n";
            }
            MessageBox.Show(error_msg, "Unvollständig",
                MessageBoxButtons.OK, MessageBoxIcon.Error);
        }

        /// <summary>
        /// Deletes the loaded single record, confirms and closes; btnDelete_Click asks first.
        /// </summary>
        private void DeleteSingleBooking()
        {
            booking.DeleteSingle();
            MessageBox.Show("Der Datensatz wurde erfolgreich gelöscht.", "Gelöscht",
                MessageBoxButtons.OK, MessageBoxIcon.Information);
            this.Close();
        }

        private void DeleteStandardSingleBooking()
        {
            std_booking.DeleteSingle();
            MessageBox.Show("Der Datensatz wurde erfolgreich gelöscht.", "Gelöscht",
                MessageBoxButtons.OK, MessageBoxIcon.Information);
            this.Close();
        }

        /// <summary>
        /// Cancels a booked single entry and offers a correction entry. The fields unlock and
        /// annulation is set, so Save later inserts a new entry and the close button only asks
        /// about discarding it. If the stored address no longer exists, person is reset and the
        /// user is told. FillSingleBooking runs before booking.AnnulBooking, so the fields hold the
        /// values read at load.
        /// </summary>
        private void AnnulBooking()
        {
            this.btnSave.Visible = true;
            this.btnSave.Text = "Korrekturbuchung speichern";
            this.btnAbbrechen.Text = "Keine Korrekturbuchung anlegen";
            this.btnNew.Visible = false;
            this.btnDelete.Visible = false;
            this.annulation = true;
            this.tbxDatum.Enabled = true;
            this.tbxBeleg.Enabled = true;
            this.tbxBeleg2.Enabled = true;
            this.cbxBestand.Enabled = true;
            this.cbxEA.Enabled = true;
            this.tbxBetrag.Enabled = true;
            this.cbxProjekt.Enabled = true;
            this.cbxSteuer.Enabled = true;

            if (booking.person.Person_id != null)
            {
                if (!person.existPerson(booking.person.Person_id))
                {
                    person = new Person();
                    MessageBox.Show("Die Ursprungsadresse ist nicht mehr vorhanden. Für eine Korrekturbuchung" +
                        " muss bei Bedarf eine neue Adresse ausgewählt werden.", "Adresse nicht mehr vorhanden",
                        MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            }
            
            FillSingleBooking();
            booking.AnnulBooking();

            OrInformationDialog _or = new OrInformationDialog();
            _or.Icon = this.Icon;
            _or.Text = "Korrekturbuchung";
            _or.lblInformation.Text = "Buchung wurde erfolgreich storniert.";
            _or.lblHeader.Text = "Möchten Sie eine Korrekturbuchung mit\r\nähnlichen Angaben anlegen?";
            _or.btnOr1.Text = "Ja";
            _or.btnOr2.Text = "Nein";
            _or.ShowDialog(this);

            // Any dialog result other than No keeps the form open for the correction.
            if (_or.DialogResult == DialogResult.No)
            {
                this.Close();
            }
        }

        /// <summary>
        /// Opens the calendar of the current tab and remembers it and the double-clicked box, so
        /// DateSelected knows where to write.
        /// </summary>
        private void Datum_DoubleClick(object sender, EventArgs e)
        {
            if (tabBuchen.SelectedTab == tabBuchenEinzel)
            {
                calendarKalender = clDatum;
                clDatum.Visible = true;
            }
            if (tabBuchen.SelectedTab == tabBuchenSplitt)
            {
                calendarKalender = clDatumSplitt;
                clDatumSplitt.Visible = true;
            }            
            boxDatum = (TextBox)sender;
        }
        
        /// <summary>
        /// Writes the picked date as day.month.year with two-digit day and month, e.g. 5 March 2023
        /// gives "05.03.2023", hides the calendar and runs CheckDate on the box.
        /// </summary>
        private void clKalender_DateSelected(object sender, DateRangeEventArgs e)
        {
            string monat = calendarKalender.SelectionStart.Month.ToString();
            if (monat.Length < 2)
            {
                monat = "0" + monat;
            }
            string tag = calendarKalender.SelectionStart.Day.ToString();
            if (tag.Length < 2)
            {
                tag = "0" + tag;
            }
            boxDatum.Text = tag + "." + monat + "." + calendarKalender.SelectionStart.Year.ToString();
            calendarKalender.Visible = false;
            CheckDate(boxDatum);
        }

        /// <summary>
        /// A click or a key press in a date box hides the calendar again.
        /// </summary>
        private void Datum_Click(object sender, EventArgs e)
        {
            calendarKalender.Visible = false;
        }

        /// <summary>
        /// While the calendar is open the check is skipped, since focus moves to the calendar and
        /// DateSelected runs CheckDate itself.
        /// </summary>
        private void Datum_Leave(object sender, EventArgs e)
        {
            if (!calendarKalender.Visible)
            {
                CheckDate(sender);
            }
        }

        /// <summary>
        /// Normalises a typed date and checks it. With dots, three parts are padded and a two-digit
        /// year gets the booking year's century: "1.3.23" with booking year 2023 gives
        /// "01.03.2023". Without dots, six or eight digits are cut: "010323" and "01032023" both
        /// give "01.03.2023". The text must then parse as a date and the year must equal the
        /// booking year; either failure shows a message and returns focus.
        /// </summary>
        private void CheckDate(object sender)
        {            
            boxDatum = (TextBox)sender;
            string content = boxDatum.Text;
            string day = "";
            string month = "";
            string year = "";
            if (content.Contains('.'))
            {
                string[] array = content.Split('.');
                // A dotted text without exactly three parts leaves day, month and year empty, so
                // the box becomes ".." and fails the parse below.
                if (array.Length == 3)
                {
                    day = array[0];
                    month = array[1];
                    year = array[2];
                    if (day.Length == 1)
                    {
                        day = "0" + day;
                    }
                    if (month.Length == 1)
                    {
                        month = "0" + month;
                    }
                    if (year.Length == 2)
                    {
                        year = client.Booking_year.ToString().Substring(0, 2) + year;
                    }
                }
                boxDatum.Text = day + "." + month + "." + year;
            }
            else
            {
                // Other lengths without dots stay unchanged and only the parse below checks them;
                // year stays empty, so the year test is skipped.
                if (content.Length == 6 || content.Length == 8)
                {
                    day = content.Substring(0, 2) + ".";
                    month = content.Substring(2, 2) + ".";
                    if (content.Length == 6)
                    {
                        year = client.Booking_year.ToString().Substring(0, 2) + content.Substring(4, 2);
                    }
                    if (content.Length == 8)
                    {
                        year = content.Substring(4, 4);
                    }
                    boxDatum.Text = day + month + year;
                }
            }
            try
            {
                // An empty box passes without a message.
                if (boxDatum.Text != "")
                {
                    Convert.ToDateTime(boxDatum.Text);
                }
                if (year != "")
                {
                    // The year is compared as text, e.g. "2022" against booking year 2023 fails.
                    if (year != client.Booking_year.ToString())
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
            calendarKalender.Visible = false;
        }
        #endregion

        #region datasource
        /// <summary>
        /// DropDown handler of the stock boxes: shows the long account texts while the list is
        /// open, and DataSource_BestandNr swaps back to numbers when it closes. Keeping
        /// SelectedIndex across the refill assumes both lists hold the same accounts in the same
        /// order, each after the blank item.
        /// </summary>
        private void DataSource_Bestand(object sender, EventArgs e)
        {
            int cbIndex = ((ComboBox)sender).SelectedIndex;

            ((ComboBox)sender).Items.Clear();
            account.ClearAccounts();
            account.accounts.Add("");

            account.GetAktiveInventory();
            for (int i = 0; i < account.accounts.Count; i++)
            {
                ((ComboBox)sender).Items.Add(account.accounts[i]);
            }

            ((ComboBox)sender).SelectedIndex = cbIndex;
        }

        /// <summary>
        /// DropDownClosed handler and load-time filler: refills with account numbers and restores
        /// the index. For split bookings, choosing an account that starts with 101 runs
        /// CheckCashBoxNegative at once, as a warning only.
        /// </summary>
        private void DataSource_BestandNr(object sender, EventArgs e)
        {
            int cbIndex = ((ComboBox)sender).SelectedIndex;

            ((ComboBox)sender).Items.Clear();
            account.ClearAccounts();
            account.accounts.Add("");

            account.GetAktiveInventoryNumber();
            for (int i = 0; i < account.accounts.Count; i++)
            {
                ((ComboBox)sender).Items.Add(account.accounts[i]);
            }

            ((ComboBox)sender).SelectedIndex = cbIndex;

            // -1 (nothing selected, as at load) and 0 (the blank item) skip the check.
            if (cbIndex != -1 && cbIndex != 0)
            {
                if (booking.Parent_id != null)
                {
                    if (((ComboBox)sender).SelectedItem.ToString().Substring(0,3) == "101")
                    {                        
                        this.CheckCashBoxNegative();
                    }
                }
            }
            
        }

        /// <summary>
        /// DropDown handler of the EA boxes: income, expense and stock accounts in long form,
        /// appended in that order after the blank item.
        /// </summary>
        private void DataSource_EA(object sender, EventArgs e)
        {
            int cbIndex = ((ComboBox)sender).SelectedIndex;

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

            ((ComboBox)sender).SelectedIndex = cbIndex;
        }

        /// <summary>
        /// DropDownClosed handler of the EA boxes and load-time filler. The long text still
        /// selected is copied to the tab's label, then the list switches to numbers in the same
        /// order as DataSource_EA with the index kept. CheckDonation then sets the donation fields,
        /// and an account whose first four characters are 2220 puts "Tellersammlung" into the
        /// booking text of the current tab.
        /// </summary>
        private void DataSource_EANr(object sender, EventArgs e)
        {
            int cbIndex = ((ComboBox)sender).SelectedIndex;

            // This must run before Items.Clear, which drops the long text.
            if (cbIndex > 0 && tabBuchen.SelectedTab == tabBuchenEinzel)
            {
                lblEALang.Text = cbxEA.SelectedItem.ToString();
            }
            if (cbIndex > 0 && tabBuchen.SelectedTab == tabBuchenSplitt)
            {
                lblEALangSplitt.Text = cbxEASplitt.SelectedItem.ToString();
            }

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
            
            ((ComboBox)sender).SelectedIndex = cbIndex;

            CheckDonation(sender, cbIndex);

            if (cbIndex > 0 && ((ComboBox)sender).SelectedItem.ToString().Substring(0, 4) == "2220" )
            {
                if (tabBuchen.SelectedTab == tabBuchenEinzel)
                {
                    tbxText.Text = "Tellersammlung";
                }
                if (tabBuchen.SelectedTab == tabBuchenSplitt)
                {
                    tbxTextSplitt.Text = "Tellersammlung";
                }
            }
        }

        /// <summary>
        /// A Tab key-up reaching a combo box opens its list, so tabbing into it shows the choices.
        /// </summary>
        private void cbx_KeyUp(object sender, KeyEventArgs e)
        {
            if (e.KeyCode.ToString() == "Tab")
            {
                ((ComboBox)sender).DroppedDown = true;
            }
        }

        /// <summary>
        /// Sets the donation fields for the selected EA account. ResetDonationElements first locks
        /// everything, and GetAllDonation fills a fresh account.accounts with donation account
        /// numbers. If the first four characters of the selection match one, the donation type
        /// becomes required, the address form opens when no person is chosen, and the donation type
        /// and an empty booking text are preset. Without a match, or with index -1 or 0, any chosen
        /// person is dropped.
        /// </summary>
        private void CheckDonation(object sender, int id)
        {
            bool isEA = false;

            this.ResetDonationElements();
            account.accounts = new List<string>();

            account.GetAllDonation();

            foreach (string listEntry in account.accounts)
            {
                if (id != -1 && id != 0)
                {
                    string selected_account = ((ComboBox)sender).SelectedItem.ToString().Substring(0, 4);

                    if (selected_account == listEntry)
                    {
                       isEA = true;
                       if (person.Person_id == null)
                       {
                            this.OpenAdressManagement();
                       }

                        if(tabBuchen.SelectedTab == tabBuchenEinzel)
                        {                            
                            lblZuwendung.Text = "Zuwendungsart:*";
                            // Example: account 2150 lies from 2100 to 2199 and selects donation
                            // item 2, which stays locked; 2200 to 2300 selects item 1 and unlocks
                            // the box.
                            if(Convert.ToInt32(selected_account) >= 2100 && Convert.ToInt32(selected_account) < 2200)
                            {
                                cbxZuwendung.SelectedIndex = 2;
                            }
                            if(Convert.ToInt32(selected_account) >= 2200 && Convert.ToInt32(selected_account) <= 2300)
                            {
                                cbxZuwendung.SelectedIndex = 1;
                                cbxZuwendung.Enabled = true;
                            }
                        
                            // Only an empty text is seeded, with the chosen item and a space, or
                            // "Spende " for "Geldzuwendung", so typed text is kept.
                            if (tbxText.Text == "")
                            {
                                tbxText.Text = cbxZuwendung.SelectedItem.ToString() + " ";
                                if (cbxZuwendung.SelectedItem.ToString() == "Geldzuwendung")
                                {
                                    tbxText.Text = "Spende ";
                                }
                            }                            
                            
                            btnAdressen.Visible = true;

                            tbxPerson.Visible = true;
                            tbxPersonName.Visible = true;
                        }

                        if (tabBuchen.SelectedTab == tabBuchenSplitt)
                        {
                            lblZuwendungSplitt.Text = "Zuwendungsart:*";
                            if(Convert.ToInt32(selected_account) >= 2100 && Convert.ToInt32(selected_account) < 2200)
                            {
                                cbxZuwendungSplitt.SelectedIndex = 2;
                            }
                            if(Convert.ToInt32(selected_account) >= 2200 && Convert.ToInt32(selected_account) <= 2300)
                            {
                                cbxZuwendungSplitt.SelectedIndex = 1;
                                cbxZuwendungSplitt.Enabled = true;
                            }
                        
                            if (tbxTextSplitt.Text == "")
                            {
                                tbxTextSplitt.Text = cbxZuwendungSplitt.SelectedItem.ToString() + " ";
                                if(cbxZuwendungSplitt.SelectedItem.ToString() == "Geldzuwendung")
                                {
                                    tbxTextSplitt.Text = "Spende ";
                                }
                            }
                            btnAdressenSplitt.Visible = true;
                        }
                        // The first match ends the loop.
                        break;                        
                    }                     
                }
            }
            if (!isEA)
            {
                if (person.Person_id != null)
                {
                    person = new Person();
                }
            }
          }

        /// <summary>
        /// Opens the address form on the MDI parent in "edit" mode for this client and disables the
        /// other child forms; the parent has to be Main for the cast. When this form is active
        /// again, Activated shows any person that is set.
        /// </summary>
        private void OpenAdressManagement()
        {
            MessageBox.Show("Bitte eine Adresse per Doppelklick auswählen.");

            Form mdiForm = this.MdiParent;

            Main main = (Main)mdiForm;
            main.adress.client = client;
            main.adress.form = "edit";
            main.DisableAllChilds();
            main.OpenForm(main.adress);
        }
        
        /// <summary>
        /// Locks and clears the donation fields and hides the address controls on both tabs, so
        /// only CheckDonation opens them again.
        /// </summary>
        private void ResetDonationElements()
        {
            lblZuwendung.Text = "Zuwendungsart:";
            cbxZuwendung.Enabled = false;
            cbxZuwendung.SelectedIndex = 0;
            btnAdressen.Visible = false;
            tbxPersonName.Visible = false;
            tbxPerson.Visible = false;
            btnAdressen.Text = "Adresse hinzufügen";

            lblZuwendungSplitt.Text = "Zuwendungsart:";
            cbxZuwendungSplitt.Enabled = false;
            cbxZuwendungSplitt.SelectedIndex = 0;
            btnAdressenSplitt.Visible = false;
            btnAdressenSplitt.Text = "Adresse hinzufügen";
        }
        #endregion

        #region booking number and helpers
        /// <summary>
        /// Leave handler of both Belegnummer boxes, also run at load. An empty or non-numeric entry
        /// is replaced through RefreshBookingNumber. A number other than the loaded one that
        /// CheckBookingNumber reports as taken asks whether to correct it; Yes restores the
        /// suggested number, No keeps the entry.
        /// </summary>
        private void Leave_Beleg(object sender, EventArgs e)
        {
            TextBox tbx = (TextBox)sender;
            if (tbx.Text == "")
            {
                this.RefreshBookingNumber();
            }
            if (!global.IsNumber64(tbx.Text))
            {
                this.RefreshBookingNumber();
            }
            // With no loaded number, Booking_number prints as "", so any filled number is checked.
            if (tbx.Text != booking.Booking_number.ToString())
            {
                if (booking.CheckBookingNumber(Convert.ToInt64(tbx.Text)) == true)
                {
                    DialogResult answer = MessageBox.Show("Die gewählte Belegnummer exisitiert bereits. Soll die Eingabe korrigiert werden?",
                        "Achtung", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1);
                    if (answer == DialogResult.Yes)
                    {
                        this.RefreshBookingNumber();
                    }
                }
            }
        }

        /// <summary>
        /// Both boxes get the same number: one from GetBookingNumber when the loaded record has
        /// none, otherwise the loaded number.
        /// </summary>
        private void RefreshBookingNumber()
        {
            if (booking.Booking_number == null)
            {
                tbxBeleg.Text = booking.GetBookingNumber().ToString();
                tbxBelegSplitt.Text = booking.GetBookingNumber().ToString();
            }
            else
            {
                tbxBeleg.Text = booking.Booking_number.ToString();
                tbxBelegSplitt.Text = booking.Booking_number.ToString();
            }
        }

        /// <summary>
        /// Asks the MDI parent Main to refresh its account list; runs when the form closes.
        /// </summary>
        private void RefreshAccountList()
        {
            Form mdiForm = this.MdiParent;

            Main main = (Main)mdiForm;

            main.SetAccountList();
        }

        /// <summary>
        /// Limits test and training clients to 50 bookings: CountBookings plus the entries about to
        /// be added may not exceed 50, e.g. 49 + 1 passes and 50 + 1 is refused. Other clients are
        /// not limited here.
        /// </summary>
        private bool MoreThanMaxBookings(int count)
        {
            if (booking.CountBookings() + count > 50)
            {
                if (client.Client_ident == client.test_client ||
                    client.Client_ident == client.training_client)
                {
                    MessageBox.Show("Die maximale Anzahl an Buchungen würde überschritten werden.\r\n" +
                                        " Es können keine weiteren Buchungen hinzugefügt werden.", "Maximale Buchungsanzahl erreicht",
                                        MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    return true;
                }
            }

            return false;
        }
        #endregion

        private void UpdateSuccesfully()
        {
            MessageBox.Show("Die Änderungen wurden erfolgreich gespeichert.", "Gespeichert",
                MessageBoxButtons.OK, MessageBoxIcon.Information);
        }

        private void SaveStandardSuccessfully()
        {
            MessageBox.Show("Die Standardbuchung wurde erfolgreich angelegt.", "Gespeichert",
                MessageBoxButtons.OK, MessageBoxIcon.Information);
        }

        private void SaveBookingSuccessfully()
        {
            MessageBox.Show("Die Buchung wurde erfolgreich angelegt.", "Gespeichert",
                MessageBoxButtons.OK, MessageBoxIcon.Information);
        }
       
        /// <summary>
        /// Leave handler of both booking texts: remembers where the caret was.
        /// </summary>
        private void tbxText_Leave(object sender, EventArgs e)
        {
            setSelection(sender);
        }
        
        private void setSelection(object sender)
        {
            tbx = (TextBox)sender;

            selectStart = tbx.SelectionStart;            
            selectLength = tbx.SelectionLength;            
        }

        /// <summary>
        /// Inserts the chosen wildcard into the booking text of the current tab at the remembered
        /// caret, replacing any selected text. The start falls back to 0 and the length is clamped
        /// when the text has shrunk, e.g. start 3, length 10 and 8 characters left give a length of
        /// 5. The caret moves behind the inserted value, and the box returns to index 0 so the same
        /// item can be chosen again.
        /// </summary>
        private void cbxPlatzhalter_DropDownClosed(object sender, EventArgs e)
        {
            ComboBox cbx = (ComboBox)sender;
            if (cbx.SelectedIndex > 0)
            {
                if (tabBuchen.SelectedTab == tabBuchenEinzel)
                {
                    tbx = tbxText;
                }
                else
                {
                    tbx = tbxTextSplitt;
                }

                if (tbx.Text.Length < selectStart)
                {
                    selectStart = 0;
                }
                selectLength = Math.Min(selectLength, tbx.Text.Length - selectStart);
                
                tbx.Focus();
                tbx.Text = tbx.Text.Remove(selectStart, selectLength);
                tbx.Text = tbx.Text.Insert(selectStart, cbx.SelectedValue.ToString());                

                tbx.Select(selectStart + cbx.SelectedValue.ToString().Length, 0);

                cbx.SelectedIndex = 0;
            }
        }        

        /// <summary>
        /// Saves the current tab. Templates update the template; bookings update the record, except
        /// in correction mode, where a new entry is inserted and the form closes when no error was
        /// flagged.
        /// </summary>
        private void btnSave_Click(object sender, EventArgs e)
        {
            if (standard)
            {
                if (tabBuchen.SelectedTab == tabBuchenEinzel)
                {
                    this.SaveStandardSingleBooking(true);                    
                }
                else
                {
                    this.SaveStandardMultipleBooking(true);
                }
            }

            if (!standard)
            {
                if (tabBuchen.SelectedTab == tabBuchenEinzel)
                {
                    if (!annulation)
                    {
                        this.SaveSingleBooking(true);
                    }
                    
                    if (annulation)
                    {
                        this.SaveSingleBooking(false);
                        if (!save_booking.error)
                        {
                            this.Close();
                        }
                    }
                }
                else
                {
                    this.SaveMultipleBooking(true);
                }
            }
        }       

        /// <summary>
        /// In template mode this button turns the template into a booking, after the booking limit
        /// and, for single entries, an address check; openBooking is set for
        /// EditBooking_FormClosing. For bookings the same button stores the entry as a new
        /// template.
        /// </summary>
        private void btnNew_Click(object sender, EventArgs e)
        {
            if (standard)
            {
                if (tabBuchen.SelectedTab == tabBuchenEinzel)
                {
                    if (MoreThanMaxBookings(1))
                    {
                        return;
                    }
                    else
                    {
                        if (isDonation == true && !person.existPerson(person.Person_id))
                        {
                            person = new Person();
                            MessageBox.Show("Die Ursprungsadresse ist nicht mehr vorhanden. Es muss eine neue" +
                                " Adresse ausgewählt werden.", "Adresse nicht mehr vorhanden",
                                MessageBoxButtons.OK, MessageBoxIcon.Warning);

                            return;
                        }
                        openBooking = true;
                        this.SaveSingleBooking(false);
                    }
                }
                else
                {
                    // A split booking counts all its grid rows against the limit.
                    if (this.MoreThanMaxBookings(dgvBuchen.Rows.Count))
                    {
                        return;
                    }
                    else
                    {
                        openBooking = true;
                        this.SaveMultipleBooking(false);
                    }
                }
            }
            else
            {
                if (tabBuchen.SelectedTab == tabBuchenEinzel)
                {
                    this.SaveStandardSingleBooking(false);
                }
                else
                {
                    this.SaveStandardMultipleBooking(false);
                }
            }
        }

        /// <summary>
        /// Close button. Outside correction mode it offers to save, then passes each part added in
        /// this session (bid) to DeleteSingle and reloads the grid; after an update save bid is
        /// already empty. A split booking closes only with a rest of exactly 0, and a save error
        /// also keeps the form open. In correction mode it only asks whether to discard the
        /// correction.
        /// </summary>
        private void btnAbbrechen_Click(object sender, EventArgs e)
        {
            if (!this.annulation)
            {
                bool check = true;

                DialogResult result = MessageBox.Show("Achtung nicht gespeicherte Informationen gehen verloren.\r\n" +
                    "Änderungen speichern?", "Speichern",
                    MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1);

                if (result == DialogResult.Yes)
                {
                    btnSave_Click(this.btnSave, e);
                    // Both flags are read because either save object may have been used.
                    if (save_std_booking.error == true || save_booking.error == true)
                    {
                        check = false;
                    }
                }

                for (int i = 0; i < bid.Count; i++)
                {
                    if (standard)
                    {
                        save_std_booking.Booking_id = bid[i];
                        save_std_booking.DeleteSingle();
                    }
                    else
                    {
                        save_booking.Booking_id = bid[i];
                        save_booking.DeleteSingle();
                    }
                    FillTable();
                    this.RefreshRemainder();
                }

                if (tabBuchen.SelectedTab == tabBuchenSplitt && !standard)
                {
                    if (Convert.ToDouble(tbxRestSplitt.Text) < 0)
                    {
                        MessageBox.Show("Achtung der Gesamtbetrag wurde überschritten.\r\n",
                            "Achtung", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        check = false;
                    }
                    if (Convert.ToDouble(tbxRestSplitt.Text) > 0)
                    {
                        MessageBox.Show("Achtung der Gesamtbetrag wurde nicht erreicht.\r\n",
                            "Achtung", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        check = false;
                    }
                }

                if (check)
                {
                    this.Close();
                }
            }
            if (this.annulation)
            {
                DialogResult result = MessageBox.Show("Soll die Korrekturbuchung wirklich verworfen werden?", "Verwerfen",
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1);

                if (result == DialogResult.Yes)
                {                   
                    this.Close();
                }
            }
        }

        /// <summary>
        /// Booked records are cancelled through a correction. Otherwise a single record is deleted
        /// after one question; for a split, Yes deletes all parts after a second question, No
        /// deletes only the current grid row by sending {DELETE} to the grid, which fires
        /// dgvBuchen_UserDeletingRow, and Cancel does nothing.
        /// </summary>
        private void btnDelete_Click(object sender, EventArgs e)
        {
            if (booked)
            {
                DialogResult answer = MessageBox.Show("Die Buchung wirklich stornieren", "Stornieren",
                    MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2);

                if (answer == DialogResult.Yes)
                {
                    AnnulBooking();
                }
            }
            else
            {               
                if (!standard)
                {
                    if (booking.Parent_id == null)
                    {
                        DialogResult answer_del = MessageBox.Show("Den Datensatz wirklich löschen?", "Löschen",
                            MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2);

                        if (answer_del == DialogResult.Yes)
                        {
                            DeleteSingleBooking();
                        }
                    }
                    if (booking.Parent_id != null)
                    {
                        DialogResult answerSplitt = MessageBox.Show("Gesamte Splittbuchung löschen?", "Löschen",
                            MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2);

                        if (answerSplitt == DialogResult.Yes)
                        {
                            DialogResult answerSplittDel = MessageBox.Show("Die Splittbuchung wirklich löschen?", "Löschen",
                                MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2);

                            if (answerSplittDel == DialogResult.Yes)
                            {
                                DeleteMultipleBooking();
                            }
                        }
                        if (answerSplitt == DialogResult.No)
                        {
                            DialogResult answerSplittDel = MessageBox.Show("Die Teilbuchung wirklich löschen?", "Löschen",
                               MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2);

                            if (answerSplittDel == DialogResult.Yes)
                            {
                                dgvBuchen.Focus();
                                SendKeys.Send("{DELETE}"); 
                            }
                        }
                    }
                }                    
                else
                {
                    if (std_booking.Parent_id == null)
                    {
                        DialogResult answer_del = MessageBox.Show("Den Datensatz wirklich löschen?", "Löschen",
                            MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2);

                        if (answer_del == DialogResult.Yes)
                        {
                            DeleteStandardSingleBooking();
                        }
                    }

                    if (std_booking.Parent_id != null)
                    {
                        DialogResult answerSplitt = MessageBox.Show("Gesamte Splittbuchung löschen?", "Löschen",
                            MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2);

                        if (answerSplitt == DialogResult.Yes)
                        {
                            DialogResult answerSplittDel = MessageBox.Show("Die Splittbuchung wirklich löschen?", "Löschen",
                                MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2);

                            if (answerSplittDel == DialogResult.Yes)
                            {
                                DeleteStandardMultipleBooking();
                            }
                        }
                        if (answerSplitt == DialogResult.No)
                        {
                            DialogResult answerSplittDel = MessageBox.Show("Die Teilbuchung wirklich löschen?", "Löschen",
                               MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2);

                            if (answerSplittDel == DialogResult.Yes)
                            {
                                dgvBuchen.Focus();
                                SendKeys.Send("{DELETE}");
                            }
                        }
                    }
                }               
            }
        }

        /// <summary>
        /// Handler of the combined button, hidden by default: updates the template first, then
        /// stores the same values as a new booking.
        /// </summary>
        private void btnBeides_Click(object sender, EventArgs e)
        {
            if (tabBuchen.SelectedTab == tabBuchenEinzel)
            {
                this.SaveStandardSingleBooking(true);
                this.SaveSingleBooking(false);
            }
            else
            {
                this.SaveStandardMultipleBooking(true);
                this.SaveMultipleBooking(false);
            }
        }

        /// <summary>
        /// Books the entry: booked is set before saving, so save_booking.Booked carries it into the
        /// update, and the form closes with a notice only when no error was flagged.
        /// </summary>
        private void btnBuchen_Click(object sender, EventArgs e)
        {
            if (tabBuchen.SelectedTab == tabBuchenEinzel)
            {
                this.booked = true;
                this.SaveSingleBooking(true);
                if (!save_booking.error)
                {
                    MessageBox.Show("Der Datensatz wurde gebucht. Die Buchungen sind im Menü 'Gebucht' zu finden.", 
                        "Gebucht", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    this.Close();
                }
            }
            else
            {
                this.booked = true;
                this.SaveMultipleBooking(true);
                if (!save_booking.error)
                {
                    MessageBox.Show("Der Datensatz wurde gebucht. Die Buchungen sind im Menü 'Gebucht' zu finden.", 
                        "Gebucht", MessageBoxButtons.OK, MessageBoxIcon.Information);

                    this.Close();
                }
            }
        }

        /// <summary>
        /// On close, a split left with one part is passed to UpdateMultipleToSingle, the MDI
        /// parent's account list is refreshed and its child forms are enabled again.
        /// </summary>
        private void EditBooking_FormClosing(object sender, FormClosingEventArgs e)
        {
            if(tabBuchen.SelectedTab == tabBuchenSplitt && dgvBuchen.Rows.Count == 1)
            {
                int index = dgvBuchen.CurrentCell.RowIndex;
                dgvBuchen.CurrentCell = dgvBuchen["BID", index];
                if (!standard)
                {
                    booking.Booking_id = Convert.ToInt64(dgvBuchen.Rows[0].Cells["BID"].Value);
                    booking.UpdateMultipleToSingle();
                }
                else
                {
                    std_booking.Booking_id = Convert.ToInt64(dgvBuchen.Rows[0].Cells["BID"].Value);
                    std_booking.UpdateMultipleToSingle();
                }
            }
            this.RefreshAccountList();

            Form mdiForm = this.MdiParent;

            Main main = (Main)mdiForm;
            main.EnableAllChilds();
            if (this.standard = openBooking)
            {
                main.booking.client = this.client;
                main.OpenForm(main.booking);
            }
            else
            {
                form.Focus();
            }
        }

        private void dgvBuchen_Sorted(object sender, EventArgs e)
        {
        }

        #region Windows Form Designer generated code
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Disposes the designer components, then the base form.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the controls. The wiring matters for behaviour: each account box shows long texts
        /// on DropDown and numbers on DropDownClosed, both date boxes share the Datum handlers,
        /// both Belegnummer boxes use Leave_Beleg, and the grid does not let users add rows, so
        /// parts come only through btnAdd.
        /// </summary>
        private void InitializeComponent()
        {
            this.lblBeleg2 = new System.Windows.Forms.Label();
            this.btnDelete = new System.Windows.Forms.Button();
            this.lblBeleg = new System.Windows.Forms.Label();
            this.lblSteuer = new System.Windows.Forms.Label();
            this.lblBetrag = new System.Windows.Forms.Label();
            this.lblZuwendung = new System.Windows.Forms.Label();
            this.tabBuchenSplitt = new System.Windows.Forms.TabPage();
            this.lblStdName = new System.Windows.Forms.Label();
            this.tbxStdName = new System.Windows.Forms.TextBox();
            this.clDatumSplitt = new System.Windows.Forms.MonthCalendar();
            this.cbxPlatzhalterSplitt = new System.Windows.Forms.ComboBox();
            this.lblEALangSplitt = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.tbxDatumSplitt = new System.Windows.Forms.TextBox();
            this.btnAdressenSplitt = new System.Windows.Forms.Button();
            this.tbxRestSplitt = new System.Windows.Forms.TextBox();
            this.tbxGesamtBetragSplitt = new System.Windows.Forms.TextBox();
            this.lblRestSplitt = new System.Windows.Forms.Label();
            this.lblGesamtBetragSplitt = new System.Windows.Forms.Label();
            this.btnAdd = new System.Windows.Forms.Button();
            this.cbxZuwendungSplitt = new System.Windows.Forms.ComboBox();
            this.tbxTextSplitt = new System.Windows.Forms.TextBox();
            this.cbxEASplitt = new System.Windows.Forms.ComboBox();
            this.tbxBeleg2Splitt = new System.Windows.Forms.TextBox();
            this.tbxBelegSplitt = new System.Windows.Forms.TextBox();
            this.cbxProjektSplitt = new System.Windows.Forms.ComboBox();
            this.cbxSteuerSplitt = new System.Windows.Forms.ComboBox();
            this.cbxBestandSplitt = new System.Windows.Forms.ComboBox();
            this.tbxBetragSplitt = new System.Windows.Forms.TextBox();
            this.lblProjektSplitt = new System.Windows.Forms.Label();
            this.lblEASplitt = new System.Windows.Forms.Label();
            this.lblTextSplitt = new System.Windows.Forms.Label();
            this.lblBeleg2Splitt = new System.Windows.Forms.Label();
            this.lblBelegSplitt = new System.Windows.Forms.Label();
            this.lblSteuerSplitt = new System.Windows.Forms.Label();
            this.lblBetragSplitt = new System.Windows.Forms.Label();
            this.lblZuwendungSplitt = new System.Windows.Forms.Label();
            this.lblBestandSplitt = new System.Windows.Forms.Label();
            this.lblDatumSplit = new System.Windows.Forms.Label();
            this.lblBestand = new System.Windows.Forms.Label();
            this.lblDatum = new System.Windows.Forms.Label();
            this.btnNew = new System.Windows.Forms.Button();
            this.btnBuchen = new System.Windows.Forms.Button();
            this.btnBeides = new System.Windows.Forms.Button();
            this.btnSave = new System.Windows.Forms.Button();
            this.lblText = new System.Windows.Forms.Label();
            this.lblEA = new System.Windows.Forms.Label();
            this.tabBuchen = new System.Windows.Forms.TabControl();
            this.tabBuchenEinzel = new System.Windows.Forms.TabPage();
            this.cbxPlatzhalter = new System.Windows.Forms.ComboBox();
            this.lblEALang = new System.Windows.Forms.Label();
            this.clDatum = new System.Windows.Forms.MonthCalendar();
            this.tbxDatum = new System.Windows.Forms.TextBox();
            this.btnAdressen = new System.Windows.Forms.Button();
            this.cbxZuwendung = new System.Windows.Forms.ComboBox();
            this.tbxText = new System.Windows.Forms.TextBox();
            this.cbxEA = new System.Windows.Forms.ComboBox();
            this.tbxBeleg2 = new System.Windows.Forms.TextBox();
            this.tbxBeleg = new System.Windows.Forms.TextBox();
            this.cbxProjekt = new System.Windows.Forms.ComboBox();
            this.cbxSteuer = new System.Windows.Forms.ComboBox();
            this.cbxBestand = new System.Windows.Forms.ComboBox();
            this.tbxBetrag = new System.Windows.Forms.TextBox();
            this.lblProjekt = new System.Windows.Forms.Label();
            this.tbxPerson = new System.Windows.Forms.Label();
            this.tbxPersonName = new System.Windows.Forms.Label();
            this.dgvBuchen = new System.Windows.Forms.DataGridView();
            this.btnAbbrechen = new System.Windows.Forms.Button();
            this.lblHeader = new System.Windows.Forms.Label();
            this.flowLayoutPanel1 = new System.Windows.Forms.FlowLayoutPanel();
            this.tabBuchenSplitt.SuspendLayout();
            this.tabBuchen.SuspendLayout();
            this.tabBuchenEinzel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvBuchen)).BeginInit();
            this.flowLayoutPanel1.SuspendLayout();
            this.SuspendLayout();

            this.lblBeleg2.AutoSize = true;
            this.lblBeleg2.Location = new System.Drawing.Point(444, 27);
            this.lblBeleg2.Name = "lblBeleg2";
            this.lblBeleg2.Size = new System.Drawing.Size(58, 13);
            this.lblBeleg2.TabIndex = 6;
            this.lblBeleg2.Text = "Belegnr. 2:";

            this.btnDelete.Location = new System.Drawing.Point(427, 3);
            this.btnDelete.Name = "btnDelete";
            this.btnDelete.Size = new System.Drawing.Size(100, 50);
            this.btnDelete.TabIndex = 21;
            this.btnDelete.Text = "Datensatz löschen";
            this.btnDelete.UseVisualStyleBackColor = true;
            this.btnDelete.Click += new System.EventHandler(this.btnDelete_Click);

            this.lblBeleg.AutoSize = true;
            this.lblBeleg.Location = new System.Drawing.Point(202, 27);
            this.lblBeleg.Name = "lblBeleg";
            this.lblBeleg.Size = new System.Drawing.Size(53, 13);
            this.lblBeleg.TabIndex = 5;
            this.lblBeleg.Text = "Belegnr.:*";

            this.lblSteuer.AutoSize = true;
            this.lblSteuer.Location = new System.Drawing.Point(3, 130);
            this.lblSteuer.Name = "lblSteuer";
            this.lblSteuer.Size = new System.Drawing.Size(41, 13);
            this.lblSteuer.TabIndex = 4;
            this.lblSteuer.Text = "Steuer:";

            this.lblBetrag.AutoSize = true;
            this.lblBetrag.Location = new System.Drawing.Point(3, 104);
            this.lblBetrag.Name = "lblBetrag";
            this.lblBetrag.Size = new System.Drawing.Size(45, 13);
            this.lblBetrag.TabIndex = 3;
            this.lblBetrag.Text = "Betrag:*";

            this.lblZuwendung.AutoSize = true;
            this.lblZuwendung.Location = new System.Drawing.Point(3, 77);
            this.lblZuwendung.Name = "lblZuwendung";
            this.lblZuwendung.Size = new System.Drawing.Size(84, 13);
            this.lblZuwendung.TabIndex = 2;
            this.lblZuwendung.Text = "Zuwendungsart:";

            this.tabBuchenSplitt.BackColor = System.Drawing.Color.White;
            this.tabBuchenSplitt.Controls.Add(this.lblStdName);
            this.tabBuchenSplitt.Controls.Add(this.tbxStdName);
            this.tabBuchenSplitt.Controls.Add(this.clDatumSplitt);
            this.tabBuchenSplitt.Controls.Add(this.cbxPlatzhalterSplitt);
            this.tabBuchenSplitt.Controls.Add(this.lblEALangSplitt);
            this.tabBuchenSplitt.Controls.Add(this.label1);
            this.tabBuchenSplitt.Controls.Add(this.tbxDatumSplitt);
            this.tabBuchenSplitt.Controls.Add(this.btnAdressenSplitt);
            this.tabBuchenSplitt.Controls.Add(this.tbxRestSplitt);
            this.tabBuchenSplitt.Controls.Add(this.tbxGesamtBetragSplitt);
            this.tabBuchenSplitt.Controls.Add(this.lblRestSplitt);
            this.tabBuchenSplitt.Controls.Add(this.lblGesamtBetragSplitt);
            this.tabBuchenSplitt.Controls.Add(this.btnAdd);
            this.tabBuchenSplitt.Controls.Add(this.cbxZuwendungSplitt);
            this.tabBuchenSplitt.Controls.Add(this.tbxTextSplitt);
            this.tabBuchenSplitt.Controls.Add(this.cbxEASplitt);
            this.tabBuchenSplitt.Controls.Add(this.tbxBeleg2Splitt);
            this.tabBuchenSplitt.Controls.Add(this.tbxBelegSplitt);
            this.tabBuchenSplitt.Controls.Add(this.cbxProjektSplitt);
            this.tabBuchenSplitt.Controls.Add(this.cbxSteuerSplitt);
            this.tabBuchenSplitt.Controls.Add(this.cbxBestandSplitt);
            this.tabBuchenSplitt.Controls.Add(this.tbxBetragSplitt);
            this.tabBuchenSplitt.Controls.Add(this.lblProjektSplitt);
            this.tabBuchenSplitt.Controls.Add(this.lblEASplitt);
            this.tabBuchenSplitt.Controls.Add(this.lblTextSplitt);
            this.tabBuchenSplitt.Controls.Add(this.lblBeleg2Splitt);
            this.tabBuchenSplitt.Controls.Add(this.lblBelegSplitt);
            this.tabBuchenSplitt.Controls.Add(this.lblSteuerSplitt);
            this.tabBuchenSplitt.Controls.Add(this.lblBetragSplitt);
            this.tabBuchenSplitt.Controls.Add(this.lblZuwendungSplitt);
            this.tabBuchenSplitt.Controls.Add(this.lblBestandSplitt);
            this.tabBuchenSplitt.Controls.Add(this.lblDatumSplit);
            this.tabBuchenSplitt.Location = new System.Drawing.Point(4, 22);
            this.tabBuchenSplitt.Name = "tabBuchenSplitt";
            this.tabBuchenSplitt.Padding = new System.Windows.Forms.Padding(3);
            this.tabBuchenSplitt.Size = new System.Drawing.Size(708, 315);
            this.tabBuchenSplitt.TabIndex = 1;
            this.tabBuchenSplitt.Text = "Splittbuchung";

            this.lblStdName.AutoSize = true;
            this.lblStdName.Location = new System.Drawing.Point(3, 9);
            this.lblStdName.Name = "lblStdName";
            this.lblStdName.Size = new System.Drawing.Size(89, 13);
            this.lblStdName.TabIndex = 51;
            this.lblStdName.Text = "Name des Splitts:";

            this.tbxStdName.Location = new System.Drawing.Point(139, 6);
            this.tbxStdName.Name = "tbxStdName";
            this.tbxStdName.Size = new System.Drawing.Size(100, 20);
            this.tbxStdName.TabIndex = 50;

            this.clDatumSplitt.Location = new System.Drawing.Point(239, 32);
            this.clDatumSplitt.Name = "clDatumSplitt";
            this.clDatumSplitt.TabIndex = 2;
            this.clDatumSplitt.Visible = false;
            this.clDatumSplitt.DateSelected += new System.Windows.Forms.DateRangeEventHandler(this.clKalender_DateSelected);

            this.cbxPlatzhalterSplitt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxPlatzhalterSplitt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxPlatzhalterSplitt.DropDownHeight = 400;
            this.cbxPlatzhalterSplitt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxPlatzhalterSplitt.DropDownWidth = 250;
            this.cbxPlatzhalterSplitt.FormattingEnabled = true;
            this.cbxPlatzhalterSplitt.IntegralHeight = false;
            this.cbxPlatzhalterSplitt.Items.AddRange(new object[] {
            "---Platzhalter---"});
            this.cbxPlatzhalterSplitt.Location = new System.Drawing.Point(564, 158);
            this.cbxPlatzhalterSplitt.Name = "cbxPlatzhalterSplitt";
            this.cbxPlatzhalterSplitt.Size = new System.Drawing.Size(138, 21);
            this.cbxPlatzhalterSplitt.TabIndex = 15;
            this.cbxPlatzhalterSplitt.DropDownClosed += new System.EventHandler(this.cbxPlatzhalter_DropDownClosed);

            this.lblEALangSplitt.AutoSize = true;
            this.lblEALangSplitt.Location = new System.Drawing.Point(248, 134);
            this.lblEALangSplitt.Name = "lblEALangSplitt";
            this.lblEALangSplitt.Size = new System.Drawing.Size(0, 13);
            this.lblEALangSplitt.TabIndex = 49;

            this.label1.AutoSize = true;
            this.label1.Font = new System.Drawing.Font("Microsoft Sans Serif", 10F, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label1.Location = new System.Drawing.Point(2, 100);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(431, 17);
            this.label1.TabIndex = 47;
            this.label1.Text = "Nur ausfüllen wenn eine neue Teilbuchung hinzugefügt werden soll";

            this.tbxDatumSplitt.Location = new System.Drawing.Point(139, 32);
            this.tbxDatumSplitt.Name = "tbxDatumSplitt";
            this.tbxDatumSplitt.Size = new System.Drawing.Size(100, 20);
            this.tbxDatumSplitt.TabIndex = 1;
            this.tbxDatumSplitt.DoubleClick += new System.EventHandler(this.Datum_DoubleClick);
            this.tbxDatumSplitt.Click += new System.EventHandler(this.Datum_Click);
            this.tbxDatumSplitt.KeyDown += new System.Windows.Forms.KeyEventHandler(this.Datum_KeyDown);
            this.tbxDatumSplitt.Leave += new System.EventHandler(this.Datum_Leave);

            this.btnAdressenSplitt.Location = new System.Drawing.Point(97, 269);
            this.btnAdressenSplitt.Name = "btnAdressenSplitt";
            this.btnAdressenSplitt.Size = new System.Drawing.Size(85, 40);
            this.btnAdressenSplitt.TabIndex = 14;
            this.btnAdressenSplitt.Text = "Adresse hinzufügen*";
            this.btnAdressenSplitt.UseVisualStyleBackColor = true;
            this.btnAdressenSplitt.Visible = false;
            this.btnAdressenSplitt.Click += new System.EventHandler(this.btnAdressenSplitt_Click);

            this.tbxRestSplitt.Location = new System.Drawing.Point(514, 58);
            this.tbxRestSplitt.Name = "tbxRestSplitt";
            this.tbxRestSplitt.ReadOnly = true;
            this.tbxRestSplitt.Size = new System.Drawing.Size(100, 20);
            this.tbxRestSplitt.TabIndex = 16;

            this.tbxGesamtBetragSplitt.Location = new System.Drawing.Point(329, 58);
            this.tbxGesamtBetragSplitt.Name = "tbxGesamtBetragSplitt";
            this.tbxGesamtBetragSplitt.Size = new System.Drawing.Size(100, 20);
            this.tbxGesamtBetragSplitt.TabIndex = 6;
            this.tbxGesamtBetragSplitt.Leave += new System.EventHandler(this.tbxGesamtBetragSplitt_Leave);

            this.lblRestSplitt.AutoSize = true;
            this.lblRestSplitt.Location = new System.Drawing.Point(435, 61);
            this.lblRestSplitt.Name = "lblRestSplitt";
            this.lblRestSplitt.Size = new System.Drawing.Size(62, 13);
            this.lblRestSplitt.TabIndex = 38;
            this.lblRestSplitt.Text = "Restbetrag:";

            this.lblGesamtBetragSplitt.AutoSize = true;
            this.lblGesamtBetragSplitt.Location = new System.Drawing.Point(248, 61);
            this.lblGesamtBetragSplitt.Name = "lblGesamtBetragSplitt";
            this.lblGesamtBetragSplitt.Size = new System.Drawing.Size(80, 13);
            this.lblGesamtBetragSplitt.TabIndex = 37;
            this.lblGesamtBetragSplitt.Text = "Gesamtbetrag:*";

            this.btnAdd.Location = new System.Drawing.Point(6, 269);
            this.btnAdd.Name = "btnAdd";
            this.btnAdd.Size = new System.Drawing.Size(85, 40);
            this.btnAdd.TabIndex = 13;
            this.btnAdd.Text = "Hinzufügen";
            this.btnAdd.UseVisualStyleBackColor = true;
            this.btnAdd.Click += new System.EventHandler(this.btnHinzufügen_Click);

            this.cbxZuwendungSplitt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxZuwendungSplitt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxZuwendungSplitt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxZuwendungSplitt.DropDownWidth = 250;
            this.cbxZuwendungSplitt.FormattingEnabled = true;
            this.cbxZuwendungSplitt.Items.AddRange(new object[] {
            "Mandatsträgerbeitrag"});
            this.cbxZuwendungSplitt.Location = new System.Drawing.Point(139, 158);
            this.cbxZuwendungSplitt.Name = "cbxZuwendungSplitt";
            this.cbxZuwendungSplitt.Size = new System.Drawing.Size(100, 21);
            this.cbxZuwendungSplitt.TabIndex = 8;

            this.tbxTextSplitt.Location = new System.Drawing.Point(333, 158);
            this.tbxTextSplitt.Multiline = true;
            this.tbxTextSplitt.Name = "tbxTextSplitt";
            this.tbxTextSplitt.Size = new System.Drawing.Size(225, 21);
            this.tbxTextSplitt.TabIndex = 9;
            this.tbxTextSplitt.WordWrap = false;
            this.tbxTextSplitt.Leave += new System.EventHandler(this.tbxText_Leave);

            this.cbxEASplitt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxEASplitt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxEASplitt.DropDownHeight = 400;
            this.cbxEASplitt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxEASplitt.DropDownWidth = 250;
            this.cbxEASplitt.FormattingEnabled = true;
            this.cbxEASplitt.IntegralHeight = false;
            this.cbxEASplitt.Items.AddRange(new object[] {
            "2100",
            "2220",
            "2400"});
            this.cbxEASplitt.Location = new System.Drawing.Point(139, 131);
            this.cbxEASplitt.Name = "cbxEASplitt";
            this.cbxEASplitt.Size = new System.Drawing.Size(100, 21);
            this.cbxEASplitt.TabIndex = 7;
            this.cbxEASplitt.KeyUp += new System.Windows.Forms.KeyEventHandler(this.cbx_KeyUp);
            this.cbxEASplitt.DropDownClosed += new System.EventHandler(this.DataSource_EANr);
            this.cbxEASplitt.DropDown += new System.EventHandler(this.DataSource_EA);

            this.tbxBeleg2Splitt.Location = new System.Drawing.Point(514, 32);
            this.tbxBeleg2Splitt.Name = "tbxBeleg2Splitt";
            this.tbxBeleg2Splitt.Size = new System.Drawing.Size(100, 20);
            this.tbxBeleg2Splitt.TabIndex = 4;

            this.tbxBelegSplitt.Location = new System.Drawing.Point(329, 32);
            this.tbxBelegSplitt.Name = "tbxBelegSplitt";
            this.tbxBelegSplitt.Size = new System.Drawing.Size(100, 20);
            this.tbxBelegSplitt.TabIndex = 3;
            this.tbxBelegSplitt.Leave += new System.EventHandler(this.Leave_Beleg);

            this.cbxProjektSplitt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxProjektSplitt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxProjektSplitt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxProjektSplitt.DropDownWidth = 250;
            this.cbxProjektSplitt.FormattingEnabled = true;
            this.cbxProjektSplitt.Location = new System.Drawing.Point(139, 238);
            this.cbxProjektSplitt.Name = "cbxProjektSplitt";
            this.cbxProjektSplitt.Size = new System.Drawing.Size(100, 21);
            this.cbxProjektSplitt.TabIndex = 12;

            this.cbxSteuerSplitt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxSteuerSplitt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxSteuerSplitt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxSteuerSplitt.FormattingEnabled = true;
            this.cbxSteuerSplitt.Location = new System.Drawing.Point(139, 211);
            this.cbxSteuerSplitt.Name = "cbxSteuerSplitt";
            this.cbxSteuerSplitt.Size = new System.Drawing.Size(100, 21);
            this.cbxSteuerSplitt.TabIndex = 11;

            this.cbxBestandSplitt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxBestandSplitt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxBestandSplitt.DropDownHeight = 400;
            this.cbxBestandSplitt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxBestandSplitt.DropDownWidth = 250;
            this.cbxBestandSplitt.FormattingEnabled = true;
            this.cbxBestandSplitt.IntegralHeight = false;
            this.cbxBestandSplitt.Items.AddRange(new object[] {
            "1230"});
            this.cbxBestandSplitt.Location = new System.Drawing.Point(139, 58);
            this.cbxBestandSplitt.Name = "cbxBestandSplitt";
            this.cbxBestandSplitt.Size = new System.Drawing.Size(100, 21);
            this.cbxBestandSplitt.TabIndex = 5;
            this.cbxBestandSplitt.KeyUp += new System.Windows.Forms.KeyEventHandler(this.cbx_KeyUp);
            this.cbxBestandSplitt.DropDownClosed += new System.EventHandler(this.DataSource_BestandNr);
            this.cbxBestandSplitt.DropDown += new System.EventHandler(this.DataSource_Bestand);

            this.tbxBetragSplitt.Location = new System.Drawing.Point(139, 185);
            this.tbxBetragSplitt.Name = "tbxBetragSplitt";
            this.tbxBetragSplitt.Size = new System.Drawing.Size(100, 20);
            this.tbxBetragSplitt.TabIndex = 10;

            this.lblProjektSplitt.AutoSize = true;
            this.lblProjektSplitt.Location = new System.Drawing.Point(3, 238);
            this.lblProjektSplitt.Name = "lblProjektSplitt";
            this.lblProjektSplitt.Size = new System.Drawing.Size(43, 13);
            this.lblProjektSplitt.TabIndex = 31;
            this.lblProjektSplitt.Text = "Projekt:";

            this.lblEASplitt.AutoSize = true;
            this.lblEASplitt.Location = new System.Drawing.Point(3, 131);
            this.lblEASplitt.Name = "lblEASplitt";
            this.lblEASplitt.Size = new System.Drawing.Size(134, 13);
            this.lblEASplitt.TabIndex = 30;
            this.lblEASplitt.Text = "E/A- oder Bestandskonto:*";

            this.lblTextSplitt.AutoSize = true;
            this.lblTextSplitt.Location = new System.Drawing.Point(248, 158);
            this.lblTextSplitt.Name = "lblTextSplitt";
            this.lblTextSplitt.Size = new System.Drawing.Size(79, 13);
            this.lblTextSplitt.TabIndex = 27;
            this.lblTextSplitt.Text = "Buchungstext:*";

            this.lblBeleg2Splitt.AutoSize = true;
            this.lblBeleg2Splitt.Location = new System.Drawing.Point(435, 35);
            this.lblBeleg2Splitt.Name = "lblBeleg2Splitt";
            this.lblBeleg2Splitt.Size = new System.Drawing.Size(58, 13);
            this.lblBeleg2Splitt.TabIndex = 25;
            this.lblBeleg2Splitt.Text = "Belegnr. 2:";

            this.lblBelegSplitt.AutoSize = true;
            this.lblBelegSplitt.Location = new System.Drawing.Point(248, 35);
            this.lblBelegSplitt.Name = "lblBelegSplitt";
            this.lblBelegSplitt.Size = new System.Drawing.Size(53, 13);
            this.lblBelegSplitt.TabIndex = 23;
            this.lblBelegSplitt.Text = "Belegnr.:*";

            this.lblSteuerSplitt.AutoSize = true;
            this.lblSteuerSplitt.Location = new System.Drawing.Point(3, 211);
            this.lblSteuerSplitt.Name = "lblSteuerSplitt";
            this.lblSteuerSplitt.Size = new System.Drawing.Size(65, 13);
            this.lblSteuerSplitt.TabIndex = 22;
            this.lblSteuerSplitt.Text = "Steuercode:";

            this.lblBetragSplitt.AutoSize = true;
            this.lblBetragSplitt.Location = new System.Drawing.Point(3, 185);
            this.lblBetragSplitt.Name = "lblBetragSplitt";
            this.lblBetragSplitt.Size = new System.Drawing.Size(45, 13);
            this.lblBetragSplitt.TabIndex = 20;
            this.lblBetragSplitt.Text = "Betrag:*";

            this.lblZuwendungSplitt.AutoSize = true;
            this.lblZuwendungSplitt.Location = new System.Drawing.Point(3, 158);
            this.lblZuwendungSplitt.Name = "lblZuwendungSplitt";
            this.lblZuwendungSplitt.Size = new System.Drawing.Size(84, 13);
            this.lblZuwendungSplitt.TabIndex = 18;
            this.lblZuwendungSplitt.Text = "Zuwendungsart:";

            this.lblBestandSplitt.AutoSize = true;
            this.lblBestandSplitt.Location = new System.Drawing.Point(3, 61);
            this.lblBestandSplitt.Name = "lblBestandSplitt";
            this.lblBestandSplitt.Size = new System.Drawing.Size(85, 13);
            this.lblBestandSplitt.TabIndex = 16;
            this.lblBestandSplitt.Text = "Bestandskonto:*";

            this.lblDatumSplit.AutoSize = true;
            this.lblDatumSplit.Location = new System.Drawing.Point(3, 35);
            this.lblDatumSplit.Name = "lblDatumSplit";
            this.lblDatumSplit.Size = new System.Drawing.Size(45, 13);
            this.lblDatumSplit.TabIndex = 14;
            this.lblDatumSplit.Text = "Datum:*";

            this.lblBestand.AutoSize = true;
            this.lblBestand.Location = new System.Drawing.Point(3, 53);
            this.lblBestand.Name = "lblBestand";
            this.lblBestand.Size = new System.Drawing.Size(85, 13);
            this.lblBestand.TabIndex = 1;
            this.lblBestand.Text = "Bestandskonto:*";

            this.lblDatum.AutoSize = true;
            this.lblDatum.Location = new System.Drawing.Point(3, 27);
            this.lblDatum.Name = "lblDatum";
            this.lblDatum.Size = new System.Drawing.Size(45, 13);
            this.lblDatum.TabIndex = 0;
            this.lblDatum.Text = "Datum:*";

            this.btnNew.Font = new System.Drawing.Font("Microsoft Sans Serif", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnNew.Location = new System.Drawing.Point(215, 3);
            this.btnNew.Name = "btnNew";
            this.btnNew.Size = new System.Drawing.Size(100, 50);
            this.btnNew.TabIndex = 22;
            this.btnNew.Text = "Standardbuchung anlegen";
            this.btnNew.UseVisualStyleBackColor = true;
            this.btnNew.Click += new System.EventHandler(this.btnNew_Click);

            this.btnBuchen.Font = new System.Drawing.Font("Microsoft Sans Serif", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnBuchen.Location = new System.Drawing.Point(109, 3);
            this.btnBuchen.Name = "btnBuchen";
            this.btnBuchen.Size = new System.Drawing.Size(100, 50);
            this.btnBuchen.TabIndex = 23;
            this.btnBuchen.Text = "Datensatz buchen";
            this.btnBuchen.UseVisualStyleBackColor = true;
            this.btnBuchen.Visible = false;
            this.btnBuchen.Click += new System.EventHandler(this.btnBuchen_Click);

            this.btnBeides.Font = new System.Drawing.Font("Microsoft Sans Serif", 7F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnBeides.Location = new System.Drawing.Point(321, 3);
            this.btnBeides.Name = "btnBeides";
            this.btnBeides.Size = new System.Drawing.Size(100, 50);
            this.btnBeides.TabIndex = 33;
            this.btnBeides.Text = "Buchung erfassen + Standard speichern";
            this.btnBeides.UseVisualStyleBackColor = true;
            this.btnBeides.Visible = false;
            this.btnBeides.Click += new System.EventHandler(this.btnBeides_Click);

            this.btnSave.Font = new System.Drawing.Font("Microsoft Sans Serif", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnSave.Location = new System.Drawing.Point(3, 3);
            this.btnSave.Name = "btnSave";
            this.btnSave.Size = new System.Drawing.Size(100, 50);
            this.btnSave.TabIndex = 29;
            this.btnSave.Text = "Datensatz speichern";
            this.btnSave.UseVisualStyleBackColor = true;
            this.btnSave.Visible = false;
            this.btnSave.Click += new System.EventHandler(this.btnSave_Click);

            this.lblText.AutoSize = true;
            this.lblText.Location = new System.Drawing.Point(202, 77);
            this.lblText.Name = "lblText";
            this.lblText.Size = new System.Drawing.Size(79, 13);
            this.lblText.TabIndex = 7;
            this.lblText.Text = "Buchungstext:*";

            this.lblEA.AutoSize = true;
            this.lblEA.Location = new System.Drawing.Point(202, 49);
            this.lblEA.Name = "lblEA";
            this.lblEA.Size = new System.Drawing.Size(134, 13);
            this.lblEA.TabIndex = 8;
            this.lblEA.Text = "E/A- oder Bestandskonto:*";

            this.tabBuchen.Controls.Add(this.tabBuchenEinzel);
            this.tabBuchen.Controls.Add(this.tabBuchenSplitt);
            this.tabBuchen.Location = new System.Drawing.Point(12, 109);
            this.tabBuchen.Name = "tabBuchen";
            this.tabBuchen.SelectedIndex = 0;
            this.tabBuchen.Size = new System.Drawing.Size(716, 341);
            this.tabBuchen.TabIndex = 31;

            this.tabBuchenEinzel.BackColor = System.Drawing.Color.White;
            this.tabBuchenEinzel.Controls.Add(this.cbxPlatzhalter);
            this.tabBuchenEinzel.Controls.Add(this.lblEALang);
            this.tabBuchenEinzel.Controls.Add(this.clDatum);
            this.tabBuchenEinzel.Controls.Add(this.tbxDatum);
            this.tabBuchenEinzel.Controls.Add(this.btnAdressen);
            this.tabBuchenEinzel.Controls.Add(this.cbxZuwendung);
            this.tabBuchenEinzel.Controls.Add(this.tbxText);
            this.tabBuchenEinzel.Controls.Add(this.cbxEA);
            this.tabBuchenEinzel.Controls.Add(this.tbxBeleg2);
            this.tabBuchenEinzel.Controls.Add(this.tbxBeleg);
            this.tabBuchenEinzel.Controls.Add(this.cbxProjekt);
            this.tabBuchenEinzel.Controls.Add(this.cbxSteuer);
            this.tabBuchenEinzel.Controls.Add(this.cbxBestand);
            this.tabBuchenEinzel.Controls.Add(this.tbxBetrag);
            this.tabBuchenEinzel.Controls.Add(this.lblProjekt);
            this.tabBuchenEinzel.Controls.Add(this.lblEA);
            this.tabBuchenEinzel.Controls.Add(this.lblText);
            this.tabBuchenEinzel.Controls.Add(this.lblBeleg2);
            this.tabBuchenEinzel.Controls.Add(this.lblBeleg);
            this.tabBuchenEinzel.Controls.Add(this.lblSteuer);
            this.tabBuchenEinzel.Controls.Add(this.lblBetrag);
            this.tabBuchenEinzel.Controls.Add(this.lblZuwendung);
            this.tabBuchenEinzel.Controls.Add(this.lblBestand);
            this.tabBuchenEinzel.Controls.Add(this.lblDatum);
            this.tabBuchenEinzel.Controls.Add(this.tbxPerson);
            this.tabBuchenEinzel.Controls.Add(this.tbxPersonName);
            this.tabBuchenEinzel.Location = new System.Drawing.Point(4, 22);
            this.tabBuchenEinzel.Name = "tabBuchenEinzel";
            this.tabBuchenEinzel.Padding = new System.Windows.Forms.Padding(3);
            this.tabBuchenEinzel.Size = new System.Drawing.Size(708, 315);
            this.tabBuchenEinzel.TabIndex = 0;
            this.tabBuchenEinzel.Text = "Einzelbuchung";

            this.cbxPlatzhalter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxPlatzhalter.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxPlatzhalter.DropDownHeight = 400;
            this.cbxPlatzhalter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxPlatzhalter.DropDownWidth = 250;
            this.cbxPlatzhalter.FormattingEnabled = true;
            this.cbxPlatzhalter.IntegralHeight = false;
            this.cbxPlatzhalter.Items.AddRange(new object[] {
            "---Platzhalter---"});
            this.cbxPlatzhalter.Location = new System.Drawing.Point(558, 77);
            this.cbxPlatzhalter.Name = "cbxPlatzhalter";
            this.cbxPlatzhalter.Size = new System.Drawing.Size(144, 21);
            this.cbxPlatzhalter.TabIndex = 13;
            this.cbxPlatzhalter.DropDownClosed += new System.EventHandler(this.cbxPlatzhalter_DropDownClosed);

            this.lblEALang.AutoSize = true;
            this.lblEALang.Location = new System.Drawing.Point(444, 52);
            this.lblEALang.Name = "lblEALang";
            this.lblEALang.Size = new System.Drawing.Size(0, 13);
            this.lblEALang.TabIndex = 36;

            this.clDatum.Location = new System.Drawing.Point(191, 23);
            this.clDatum.Name = "clDatum";
            this.clDatum.TabIndex = 2;
            this.clDatum.Visible = false;
            this.clDatum.DateSelected += new System.Windows.Forms.DateRangeEventHandler(this.clKalender_DateSelected);

            this.tbxDatum.Location = new System.Drawing.Point(93, 24);
            this.tbxDatum.Name = "tbxDatum";
            this.tbxDatum.Size = new System.Drawing.Size(100, 20);
            this.tbxDatum.TabIndex = 1;
            this.tbxDatum.DoubleClick += new System.EventHandler(this.Datum_DoubleClick);
            this.tbxDatum.Click += new System.EventHandler(this.Datum_Click);
            this.tbxDatum.KeyDown += new System.Windows.Forms.KeyEventHandler(this.Datum_KeyDown);
            this.tbxDatum.Leave += new System.EventHandler(this.Datum_Leave);

            this.btnAdressen.Location = new System.Drawing.Point(6, 269);
            this.btnAdressen.Name = "btnAdressen";
            this.btnAdressen.Size = new System.Drawing.Size(84, 40);
            this.btnAdressen.TabIndex = 12;
            this.btnAdressen.Text = "Adresse hinzufügen*";
            this.btnAdressen.UseVisualStyleBackColor = true;
            this.btnAdressen.Visible = false;
            this.btnAdressen.Click += new System.EventHandler(this.btnAdressen_Click);

            this.cbxZuwendung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxZuwendung.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxZuwendung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxZuwendung.DropDownWidth = 250;
            this.cbxZuwendung.FormattingEnabled = true;
            this.cbxZuwendung.Items.AddRange(new object[] {
            "Mandatsträgerbeitrag"});
            this.cbxZuwendung.Location = new System.Drawing.Point(93, 77);
            this.cbxZuwendung.Name = "cbxZuwendung";
            this.cbxZuwendung.Size = new System.Drawing.Size(100, 21);
            this.cbxZuwendung.TabIndex = 7;

            this.tbxText.Location = new System.Drawing.Point(338, 77);
            this.tbxText.Multiline = true;
            this.tbxText.Name = "tbxText";
            this.tbxText.Size = new System.Drawing.Size(214, 21);
            this.tbxText.TabIndex = 8;
            this.tbxText.WordWrap = false;
            this.tbxText.Leave += new System.EventHandler(this.tbxText_Leave);

            this.cbxEA.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxEA.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxEA.DropDownHeight = 400;
            this.cbxEA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxEA.DropDownWidth = 250;
            this.cbxEA.FormattingEnabled = true;
            this.cbxEA.IntegralHeight = false;
            this.cbxEA.Items.AddRange(new object[] {
            "2100",
            "2210",
            "2220",
            "2400"});
            this.cbxEA.Location = new System.Drawing.Point(338, 49);
            this.cbxEA.Name = "cbxEA";
            this.cbxEA.Size = new System.Drawing.Size(100, 21);
            this.cbxEA.TabIndex = 6;
            this.cbxEA.KeyUp += new System.Windows.Forms.KeyEventHandler(this.cbx_KeyUp);
            this.cbxEA.DropDownClosed += new System.EventHandler(this.DataSource_EANr);
            this.cbxEA.DropDown += new System.EventHandler(this.DataSource_EA);

            this.tbxBeleg2.Location = new System.Drawing.Point(508, 24);
            this.tbxBeleg2.Name = "tbxBeleg2";
            this.tbxBeleg2.Size = new System.Drawing.Size(100, 20);
            this.tbxBeleg2.TabIndex = 4;

            this.tbxBeleg.ForeColor = System.Drawing.SystemColors.WindowText;
            this.tbxBeleg.Location = new System.Drawing.Point(338, 24);
            this.tbxBeleg.Name = "tbxBeleg";
            this.tbxBeleg.Size = new System.Drawing.Size(100, 20);
            this.tbxBeleg.TabIndex = 3;
            this.tbxBeleg.Leave += new System.EventHandler(this.Leave_Beleg);

            this.cbxProjekt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxProjekt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxProjekt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxProjekt.DropDownWidth = 250;
            this.cbxProjekt.FormattingEnabled = true;
            this.cbxProjekt.Location = new System.Drawing.Point(93, 157);
            this.cbxProjekt.Name = "cbxProjekt";
            this.cbxProjekt.Size = new System.Drawing.Size(100, 21);
            this.cbxProjekt.TabIndex = 11;

            this.cbxSteuer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxSteuer.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxSteuer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxSteuer.FormattingEnabled = true;
            this.cbxSteuer.Location = new System.Drawing.Point(93, 130);
            this.cbxSteuer.Name = "cbxSteuer";
            this.cbxSteuer.Size = new System.Drawing.Size(100, 21);
            this.cbxSteuer.TabIndex = 10;

            this.cbxBestand.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxBestand.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxBestand.BackColor = System.Drawing.SystemColors.Window;
            this.cbxBestand.DropDownHeight = 400;
            this.cbxBestand.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxBestand.DropDownWidth = 250;
            this.cbxBestand.FormattingEnabled = true;
            this.cbxBestand.IntegralHeight = false;
            this.cbxBestand.Location = new System.Drawing.Point(93, 50);
            this.cbxBestand.Name = "cbxBestand";
            this.cbxBestand.Size = new System.Drawing.Size(100, 21);
            this.cbxBestand.TabIndex = 5;
            this.cbxBestand.KeyUp += new System.Windows.Forms.KeyEventHandler(this.cbx_KeyUp);
            this.cbxBestand.DropDownClosed += new System.EventHandler(this.DataSource_BestandNr);
            this.cbxBestand.DropDown += new System.EventHandler(this.DataSource_Bestand);

            this.tbxBetrag.Location = new System.Drawing.Point(93, 104);
            this.tbxBetrag.Name = "tbxBetrag";
            this.tbxBetrag.Size = new System.Drawing.Size(100, 20);
            this.tbxBetrag.TabIndex = 9;

            this.lblProjekt.AutoSize = true;
            this.lblProjekt.Location = new System.Drawing.Point(3, 157);
            this.lblProjekt.Name = "lblProjekt";
            this.lblProjekt.Size = new System.Drawing.Size(43, 13);
            this.lblProjekt.TabIndex = 9;
            this.lblProjekt.Text = "Projekt:";

            this.tbxPerson.AutoSize = true;
            this.tbxPerson.Location = new System.Drawing.Point(202, 104);
            this.tbxPerson.Name = "tbxPerson";
            this.tbxPerson.Size = new System.Drawing.Size(89, 13);
            this.tbxPerson.TabIndex = 37;
            this.tbxPerson.Text = "gewählte Person:";
            this.tbxPerson.Visible = false;

            this.tbxPersonName.AutoSize = true;
            this.tbxPersonName.Location = new System.Drawing.Point(335, 104);
            this.tbxPersonName.Name = "tbxPersonName";
            this.tbxPersonName.Size = new System.Drawing.Size(35, 13);
            this.tbxPersonName.TabIndex = 38;
            this.tbxPersonName.Text = "label3";
            this.tbxPersonName.Visible = false;

            this.dgvBuchen.AllowUserToAddRows = false;
            this.dgvBuchen.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom
                | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            this.dgvBuchen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dgvBuchen.Location = new System.Drawing.Point(12, 456);
            this.dgvBuchen.Name = "dgvBuchen";
            this.dgvBuchen.Size = new System.Drawing.Size(716, 203);
            this.dgvBuchen.TabIndex = 30;
            this.dgvBuchen.UserDeletingRow += new System.Windows.Forms.DataGridViewRowCancelEventHandler(this.dgvBuchen_UserDeletingRow);
            this.dgvBuchen.Sorted += new System.EventHandler(this.dgvBuchen_Sorted);
            this.dgvBuchen.UserDeletedRow += new System.Windows.Forms.DataGridViewRowEventHandler(this.dgvBuchen_UserDeletedRow);
            this.dgvBuchen.CellEndEdit += new System.Windows.Forms.DataGridViewCellEventHandler(this.dgvBuchen_CellEndEdit);

            this.btnAbbrechen.Font = new System.Drawing.Font("Microsoft Sans Serif", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnAbbrechen.Location = new System.Drawing.Point(533, 3);
            this.btnAbbrechen.Name = "btnAbbrechen";
            this.btnAbbrechen.Size = new System.Drawing.Size(100, 50);
            this.btnAbbrechen.TabIndex = 20;
            this.btnAbbrechen.Text = "Schließen (Speichern)";
            this.btnAbbrechen.UseVisualStyleBackColor = true;
            this.btnAbbrechen.Click += new System.EventHandler(this.btnAbbrechen_Click);

            this.lblHeader.AutoSize = true;
            this.lblHeader.Font = new System.Drawing.Font("Microsoft Sans Serif", 16F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblHeader.Location = new System.Drawing.Point(7, 9);
            this.lblHeader.Name = "lblHeader";
            this.lblHeader.Size = new System.Drawing.Size(218, 26);
            this.lblHeader.TabIndex = 37;
            this.lblHeader.Text = "Datensatz bearbeiten";

            this.flowLayoutPanel1.Controls.Add(this.btnSave);
            this.flowLayoutPanel1.Controls.Add(this.btnBuchen);
            this.flowLayoutPanel1.Controls.Add(this.btnNew);
            this.flowLayoutPanel1.Controls.Add(this.btnBeides);
            this.flowLayoutPanel1.Controls.Add(this.btnDelete);
            this.flowLayoutPanel1.Controls.Add(this.btnAbbrechen);
            this.flowLayoutPanel1.Location = new System.Drawing.Point(12, 38);
            this.flowLayoutPanel1.Name = "flowLayoutPanel1";
            this.flowLayoutPanel1.Size = new System.Drawing.Size(706, 65);
            this.flowLayoutPanel1.TabIndex = 38;

            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(740, 671);
            this.ControlBox = false;
            this.Controls.Add(this.flowLayoutPanel1);
            this.Controls.Add(this.lblHeader);
            this.Controls.Add(this.tabBuchen);
            this.Controls.Add(this.dgvBuchen);
            this.Name = "EditBooking";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Datensatz bearbeiten";
            this.Load += new System.EventHandler(this.EditBooking_Load);
            this.Activated += new System.EventHandler(this.EditBooking_Activated);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.EditBooking_FormClosing);
            this.tabBuchenSplitt.ResumeLayout(false);
            this.tabBuchenSplitt.PerformLayout();
            this.tabBuchen.ResumeLayout(false);
            this.tabBuchenEinzel.ResumeLayout(false);
            this.tabBuchenEinzel.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvBuchen)).EndInit();
            this.flowLayoutPanel1.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        private System.Windows.Forms.Label lblBeleg2;
        private System.Windows.Forms.Button btnDelete;
        private System.Windows.Forms.Label lblBeleg;
        private System.Windows.Forms.Label lblSteuer;
        private System.Windows.Forms.Label lblBetrag;
        private System.Windows.Forms.Label lblZuwendung;
        private System.Windows.Forms.TabPage tabBuchenSplitt;
        private System.Windows.Forms.TextBox tbxDatumSplitt;
        private System.Windows.Forms.Button btnAdressenSplitt;
        private System.Windows.Forms.TextBox tbxRestSplitt;
        private System.Windows.Forms.TextBox tbxGesamtBetragSplitt;
        private System.Windows.Forms.Label lblRestSplitt;
        private System.Windows.Forms.Label lblGesamtBetragSplitt;
        private System.Windows.Forms.Button btnAdd;
        private System.Windows.Forms.ComboBox cbxZuwendungSplitt;
        private System.Windows.Forms.TextBox tbxTextSplitt;
        private System.Windows.Forms.ComboBox cbxEASplitt;
        private System.Windows.Forms.TextBox tbxBeleg2Splitt;
        private System.Windows.Forms.TextBox tbxBelegSplitt;
        private System.Windows.Forms.ComboBox cbxProjektSplitt;
        private System.Windows.Forms.ComboBox cbxSteuerSplitt;
        private System.Windows.Forms.ComboBox cbxBestandSplitt;
        private System.Windows.Forms.TextBox tbxBetragSplitt;
        private System.Windows.Forms.Label lblProjektSplitt;
        private System.Windows.Forms.Label lblEASplitt;
        private System.Windows.Forms.Label lblTextSplitt;
        private System.Windows.Forms.Label lblBeleg2Splitt;
        private System.Windows.Forms.Label lblBelegSplitt;
        private System.Windows.Forms.Label lblSteuerSplitt;
        private System.Windows.Forms.Label lblBetragSplitt;
        private System.Windows.Forms.Label lblZuwendungSplitt;
        private System.Windows.Forms.Label lblBestandSplitt;
        private System.Windows.Forms.Label lblDatumSplit;
        private System.Windows.Forms.Label lblBestand;
        private System.Windows.Forms.Label lblDatum;
        private System.Windows.Forms.Button btnNew;
        private System.Windows.Forms.Button btnBuchen;
        private System.Windows.Forms.Button btnBeides;
        private System.Windows.Forms.Button btnSave;
        private System.Windows.Forms.Label lblText;
        private System.Windows.Forms.Label lblEA;
        private System.Windows.Forms.TabControl tabBuchen;
        private System.Windows.Forms.TabPage tabBuchenEinzel;
        private System.Windows.Forms.MonthCalendar clDatum;
        private System.Windows.Forms.TextBox tbxDatum;
        private System.Windows.Forms.Button btnAdressen;
        private System.Windows.Forms.ComboBox cbxZuwendung;
        private System.Windows.Forms.TextBox tbxText;
        private System.Windows.Forms.ComboBox cbxEA;
        private System.Windows.Forms.TextBox tbxBeleg2;
        private System.Windows.Forms.TextBox tbxBeleg;
        private System.Windows.Forms.ComboBox cbxProjekt;
        private System.Windows.Forms.ComboBox cbxSteuer;
        private System.Windows.Forms.ComboBox cbxBestand;
        private System.Windows.Forms.TextBox tbxBetrag;
        private System.Windows.Forms.Label lblProjekt;
        private System.Windows.Forms.DataGridView dgvBuchen;
        private System.Windows.Forms.Button btnAbbrechen;
        private System.Windows.Forms.Label lblHeader;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.MonthCalendar clDatumSplitt;
        private System.Windows.Forms.Label lblEALangSplitt;
        private System.Windows.Forms.Label lblEALang;
        private System.Windows.Forms.ComboBox cbxPlatzhalter;
        private System.Windows.Forms.ComboBox cbxPlatzhalterSplitt;
        private System.Windows.Forms.Label lblStdName;
        private System.Windows.Forms.TextBox tbxStdName;
        private System.Windows.Forms.FlowLayoutPanel flowLayoutPanel1;
        private System.Windows.Forms.Label tbxPersonName;
        private System.Windows.Forms.Label tbxPerson;
        #endregion
    }
}
