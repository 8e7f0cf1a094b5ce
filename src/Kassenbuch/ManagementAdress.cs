/*
 * Runs an MDI child window for addresses: one tab captures a new address, another builds a filter
 * over the address list, and a grid below shows the results. Input flows from the controls into a
 * fresh Classes.Person, which is then passed to SetPerson; the same class supplies the combo box
 * lists and the grid data, and applies filters. The person and client fields are shared by all
 * handlers, and CreatePerson has to run before Person calls so the new object carries this form's
 * client. Two date boxes share one calendar and one set of handlers, with boxDatum and
 * calendarKalender recording which box and calendar are in play. Double-clicking a grid row loads
 * that address and opens it in EditPerson.
 */
namespace Kassenbuch
{
    using System;
    using System.Linq;
    using System.Windows.Forms;

    public class ManagementAdress : Form
    {
        private System.ComponentModel.IContainer components;
        private Label lblPostfach;
        private Label lblLKZ;
        private Label lblOrt;
        private Label lblPLZ;
        private TabControl tabAdressen;
        private TabPage tabAnlegen;
        private TextBox tbxDatum;
        private Button btnVerwerfen;
        private Button btnSpeichern;
        private ComboBox cbxAnrede;
        private TextBox tbxPostfach;
        private TextBox tbxOrt;
        private ComboBox cbxLKZ;
        private TextBox tbxPLZ;
        private TextBox tbxStrasse;
        private TextBox tbxVorname;
        private TextBox tbxMitgliedsnummer;
        private ComboBox cbxMitglied;
        private ComboBox cbxAdressart;
        private TextBox tbxName;
        private Label lblGeburtstag;
        private Label lblAnrede;
        private Label lblAdressart;
        private Label lblStrasse;
        private Label lblMitgliedsnummer;
        private Label lblMitglied;
        private Label lblVorname;
        private Label lblName;
        private TabPage tabFiltern;
        private TextBox tbxDatumSplitt;
        private Button btnFiltern;
        private Button btnAlleAnzeigen;
        private ComboBox cbxAnredeFilter;
        private TextBox tbxPostfachFilter;
        private TextBox tbxOrtFilter;
        private ComboBox cbxLKZFilter;
        private TextBox tbxPLZFilter;
        private TextBox tbxStrasseFilter;
        private TextBox tbxVornameFilter;
        private TextBox tbxMitgliedsnummerFilter;
        private ComboBox cbxMitgliedFilter;
        private ComboBox cbxAdressartFilter;
        private TextBox tbxNameFilter;
        private Label lblGeburtstagFilter;
        private Label lblPostfachFilter;
        private Label lblLKZFilter;
        private Label lblOrtFilter;
        private Label lblPLZFilter;
        private Label lblAnredeFilter;
        private Label lblAdressartFilter;
        private Label lblStrasseFilter;
        private Label lblMitgliedsnummerFilter;
        private Label lblMitgliedFilter;
        private Label lblVornameFilter;
        private Label lblNameFilter;
        private MonthCalendar clDatumSplitt;
        private DataGridView dgvAdressen;
        private Label label1;
        private Label lblHeader;
        private TextBox tbxDistrict;
        private Label lblDistrict;
        private TextBox tbxDistrictFilter;
        private Label label2;
        /// <summary>
        /// The date text box the calendar and the date handlers currently act on; each date handler
        /// reassigns it to its sender, so both date boxes can share the same handlers.
        /// </summary>
        private TextBox boxDatum;

        /// <summary>
        /// Set by the opener before the form is shown; CreatePerson copies it into every new
        /// Person, it is handed to EditPerson, and Datum_Leave takes the century for two-digit
        /// years from its Booking_year.
        /// </summary>
        public Classes.Client client = new Classes.Client();
        public Classes.Person person = new Classes.Person();
        /// <summary>
        /// Passed on unchanged to each EditPerson opened from the grid and reset to empty when this
        /// form closes.
        /// </summary>
        public string form = "";

        /// <summary>
        /// Holds the alertColor and stdColor used to mark and unmark input fields.
        /// </summary>
        private Classes.Global global = new Classes.Global();
        /// <summary>
        /// Points at clDatumSplitt once a date box has been double-clicked; the hide handlers act
        /// on whatever it refers to at that moment.
        /// </summary>
        private MonthCalendar calendarKalender = new MonthCalendar();

        public ManagementAdress()
        {
            this.InitializeComponent();
        }

        private void AdressManagment_Load(object sender, EventArgs e)
        {
            // Runs first so the Person used for the list calls below already carries the client.
            this.CreatePerson();
            foreach (string title in this.person.GetTitleList())
            {
                this.cbxAnrede.Items.Add
                (
                    title
                );

                this.cbxAnredeFilter.Items.Add
                (
                    title
                );
            }
            // No blank entry is added to the title filter, so index 0 is the first title returned,
            // and btnFiltern_Click treats index 0 as no criterion.
            this.cbxAnredeFilter.SelectedIndex = 0;

            // The leading blank entry sits at index 0, which btnFiltern_Click reads as "no
            // restriction on address type"; the same holds for the member filter below.
            this.cbxAdressartFilter.Items.Add("");
            foreach (string type in this.person.GetTypeList())
            {
                this.cbxAdressart.Items.Add
                (
                    type
                );

                this.cbxAdressartFilter.Items.Add
                (
                    type
                );
            }
            this.cbxAdressartFilter.SelectedIndex = 0;

            this.cbxMitgliedFilter.Items.Add("");
            foreach (string member in this.person.GetMemberList())
            {
                this.cbxMitglied.Items.Add
                (
                    member
                );

                this.cbxMitgliedFilter.Items.Add
                (
                    member
                );
            }
            this.cbxMitgliedFilter.SelectedIndex = 0;

            // The country boxes are bound to the token list; cbxLKZ_DropDown swaps in the long
            // names only while a list is open.
            this.cbxLKZ.DataSource = this.person.GetCountryListToken();
            this.cbxLKZ.SelectedItem = "D";

            this.cbxLKZFilter.DataSource = this.person.GetCountryListToken();

            this.RefreshNew();
            // Called directly because no tab change happens at load, yet AcceptButton has to match
            // the tab that is initially selected.
            this.tabAdressen_SelectedIndexChanged(tabAdressen, e);
        }

        private void AdressManagement_Activated(object sender, EventArgs e)
        {
            // Runs every time the form is activated, so the grid is read again after another MDI
            // child such as EditPerson had focus.
            this.FillTable();
        }

        /// <summary>
        /// A new Person per save and per opened entry keeps values from an earlier save or opened
        /// entry from carrying over. A Person already handed to EditPerson keeps its own object.
        /// </summary>
        private void CreatePerson()
        {
            this.person = new Classes.Person();
            this.person.client = this.client;
        }

        private void FillTable()
        {
            // GetPersons returns a source holding an "Adressen" member, which DataMember selects;
            // the column widths can only be set after binding, once the AID and Intern columns
            // exist.
            this.dgvAdressen.DataSource = this.person.GetPersons();
            this.dgvAdressen.DataMember = "Adressen";

            dgvAdressen.Columns["AID"].Width = 5;
            dgvAdressen.Columns["Intern"].Width = 40;
        }

        private void btnSpeichern_Click(object sender, EventArgs e)
        {
            try
            {
                // A fresh Person per save, so a failed earlier attempt leaves nothing behind.
                this.CreatePerson();

                // SelectedItem is null when nothing is selected, so ToString throws here and the
                // catch below reports an input format error.
                this.person.Type = this.cbxAdressart.SelectedItem.ToString();
                this.person.Title = this.cbxAnrede.SelectedItem.ToString();
                this.person.First_name = this.tbxVorname.Text;
                this.person.Family_name = this.tbxName.Text;

                // An empty birthday stays unset; text that Convert.ToDateTime can't parse throws,
                // which also ends in the catch block.
                if (tbxDatum.Text != "")
                    this.person.Birthday = Convert.ToDateTime(this.tbxDatum.Text);

                this.person.Member = this.cbxMitglied.Text;
                this.person.Member_code = this.tbxMitgliedsnummer.Text;
                this.person.Street = this.tbxStrasse.Text;
                this.person.Country_code = cbxLKZ.SelectedItem.ToString();
                this.person.Post_code = Convert.ToString(tbxPLZ.Text);
                this.person.District = this.tbxDistrict.Text;
                this.person.Location = tbxOrt.Text;
                this.person.Box = tbxPostfach.Text;

                // A true result from SetPerson means the data was rejected: the fields are flagged
                // and person.error_msg is listed. Only false clears the entry tab and reloads the
                // grid.
                if (person.SetPerson())
                {
                    this.MissedInfo();
                }
                else
                {
                    this.RefreshNew();
                    this.FillTable();
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message);
                // Shown after the raw exception text, and the fields are then flagged as
                // incomplete even though the failure was a format error.
                MessageBox.Show("Bitte auf das Eingabeformat achten!", "Eingabefehler",
                    MessageBoxButtons.OK, MessageBoxIcon.Error);
                this.MissedInfo();
            }
        }

        private void MissedInfo()
        {
            // Marks every mandatory field, not just those that failed; the member number and first
            // name are added only when they are mandatory for the current selection.
            this.cbxAnrede.BackColor = this.global.alertColor;
            this.cbxAdressart.BackColor = this.global.alertColor;
            this.cbxMitglied.BackColor = this.global.alertColor;

            if (this.cbxMitglied.SelectedItem.ToString() == "Mitglied")
                this.tbxMitgliedsnummer.BackColor = this.global.alertColor;

            if (this.cbxAdressart.SelectedItem.ToString() == "natürliche Person")
                this.tbxVorname.BackColor = this.global.alertColor;

            this.tbxName.BackColor = this.global.alertColor;
            this.tbxStrasse.BackColor = this.global.alertColor;
            this.tbxOrt.BackColor = this.global.alertColor;
            this.tbxPLZ.BackColor = this.global.alertColor;

            string error = "Angaben unvollständig!\r\n\r\n";

            // Numbers the messages from 1, for example two messages give "[1] first\r\n[2]
            // second\r\n" under the heading.
            int i = 0;
            foreach (string err in person.error_msg)
            {
                i++;
                error += "[" + i + "] " + err + "\r\n";
            }

            MessageBox.Show(error, "Unvollständig", 
                    MessageBoxButtons.OK, MessageBoxIcon.Error);
        }

        /// <summary>
        /// Returns the entry tab to its empty state, used at load, after a successful save and by
        /// the discard button.
        /// </summary>
        private void RefreshNew()
        {
            this.cbxAnrede.BackColor = this.global.stdColor;
            this.cbxAdressart.BackColor = this.global.stdColor;
            this.cbxMitglied.BackColor = this.global.stdColor;
            this.tbxMitgliedsnummer.BackColor = this.global.stdColor;
            this.tbxVorname.BackColor = this.global.stdColor;
            this.tbxName.BackColor = this.global.stdColor;
            this.tbxStrasse.BackColor = this.global.stdColor;
            this.tbxOrt.BackColor = this.global.stdColor;
            this.tbxPLZ.BackColor = this.global.stdColor;

            this.tbxVorname.Text = "";
            this.tbxName.Text = "";
            this.tbxStrasse.Text = "";
            this.tbxOrt.Text = "";
            this.tbxPLZ.Text = "";
            this.tbxDatum.Text = "";
            this.tbxPostfach.Text = "";

            // The placeholder is used whenever a member number is needed but unknown; the
            // membership handlers below restore it.
            this.tbxMitgliedsnummer.Text = "nicht bekannt";
            this.tbxDistrict.Text = "";
            // Changing these selections can raise the SelectedIndexChanged handlers below, which
            // rewrite labels, enable or disable fields and set the member number again.
            this.cbxAnrede.SelectedIndex = 0;
            this.cbxAdressart.SelectedIndex = 0;
            this.cbxMitglied.SelectedIndex = 0;
            this.cbxLKZ.SelectedIndex = 0;

            this.cbxAdressart.Focus();
        }

        private void cbxMitglied_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Convert.ToString yields an empty string for a null item, so this comparison does not
            // throw when nothing is selected.
            if (Convert.ToString(this.cbxMitglied.SelectedItem) == "Mitglied")
            {
                if (this.tbxMitgliedsnummer.Text == "")
                    this.tbxMitgliedsnummer.Text = "nicht bekannt";

                // The asterisk marks the field as mandatory. It is added only on a change of
                // selection to "Mitglied", and the else branch writes the plain label back, so it
                // does not pile up.
                this.lblMitgliedsnummer.Text += "*";
            }
            else
            {
                this.tbxMitgliedsnummer.BackColor = this.global.stdColor;
                this.tbxMitgliedsnummer.Text = "";
                this.lblMitgliedsnummer.Text = "Mitgliedsnummer:";
            }
        }

        private void tbxMitgliedsnummer_Leave(object sender, EventArgs e)
        {
            // Refills the placeholder when a member leaves the number empty, so the field never
            // stays blank for members.
            if (Convert.ToString(this.cbxMitglied.SelectedItem) == "Mitglied" && this.tbxMitgliedsnummer.Text == "")
                this.tbxMitgliedsnummer.Text = "nicht bekannt";
        }

        /// <summary>
        /// Doubles each single quote so the value stays inside the quoted literal of the filter
        /// expression, for example "Rue d'Or" becomes "Rue d''Or".
        /// </summary>
        private static string EscapeFilterValue(string value)
        {
            return value.Replace("'", "''");
        }

        private void btnFiltern_Click(object sender, EventArgs e)
        {
            // Each criterion is appended as " AND …", so the string is empty when nothing is
            // chosen and otherwise begins with " AND ".
            string filter = "";

            try
            {
                if (cbxAnredeFilter.SelectedIndex != 0)
                {
                    string anrede = Convert.ToString(cbxAnredeFilter.SelectedItem);
                    // Text boxes add partial matches with like '%…%', while the address type,
                    // member and country boxes below add exact matches with =.
                    filter += " AND Anrede like '%" + anrede + "%'";
                }

                if (tbxVornameFilter.Text != "")
                {
                    string vorname = EscapeFilterValue(tbxVornameFilter.Text);
                    filter += " AND Vorname like '%" + vorname + "%'";
                }

                if (tbxNameFilter.Text != "")
                {
                    string name = EscapeFilterValue(tbxNameFilter.Text);
                    filter += " AND Nachname like '%" + name + "%'";
                }

                if (tbxDatumSplitt.Text != "")
                {
                    filter += " AND Geburtsdatum like '%" + EscapeFilterValue(tbxDatumSplitt.Text) + "%' ";
                }

                if (cbxMitgliedFilter.SelectedIndex != 0)
                {
                    string mitglied = Convert.ToString(cbxMitgliedFilter.SelectedItem);
                    filter += " AND Mitglied = '" + mitglied + "'";
                }

                if (tbxMitgliedsnummerFilter.Text != "")
                {
                    // The member number must be digits; other text makes Convert.ToInt64 throw,
                    // the catch shows the format message and the grid stays unchanged.
                    long mitgliedsnr = Convert.ToInt64(tbxMitgliedsnummerFilter.Text);
                    filter += " AND Mitgliedsnummer like '%" + mitgliedsnr + "%'";
                }

                if (cbxAdressartFilter.SelectedIndex != 0)
                {
                    string adressart = Convert.ToString(cbxAdressartFilter.SelectedItem);
                    filter += " AND Adressart = '" + adressart + "'";
                }

                if (cbxLKZFilter.SelectedIndex != 0)
                {
                    string lkz = Convert.ToString(cbxLKZFilter.SelectedItem);
                    filter += " AND LKZ = '" + lkz + "'";
                }

                if (tbxStrasseFilter.Text != "")
                {
                    string strasse = EscapeFilterValue(tbxStrasseFilter.Text);
                    filter += " AND Strasse like '%" + strasse + "%' ";
                }

                if (tbxOrtFilter.Text != "")
                {
                    string ort = EscapeFilterValue(tbxOrtFilter.Text);
                    filter += " AND Ort like '%" + ort + "%'";
                }

                if (tbxDistrictFilter.Text != "")
                {
                    string bezirk = EscapeFilterValue(tbxDistrictFilter.Text);
                    filter += " AND Bezirk like '%" + bezirk + "%'";
                }

                if (tbxPLZFilter.Text != "")
                {
                    filter += " AND PLZ like '%" + EscapeFilterValue(tbxPLZFilter.Text) + "%' ";
                }

                if (tbxPostfachFilter.Text != "")
                {
                    string postfach = EscapeFilterValue(tbxPostfachFilter.Text);
                    filter += " AND Postfach like '%" + postfach + "%'";
                }

                // Binds the result the same way as FillTable, but only the AID width is set here.
                this.dgvAdressen.DataSource = person.Filter(filter);
                this.dgvAdressen.DataMember = "Adressen";
                dgvAdressen.Columns["AID"].Width = 5;
            }
            catch(Exception)
            {
                MessageBox.Show("Bitte achten Sie auf das richtige Eingabeformat", "Falsche Eingabe", 
                    MessageBoxButtons.OK, MessageBoxIcon.Error);
            }

            // Outside the try, so the "show all" button appears after any filter attempt,
            // including one that failed.
            this.btnAlleAnzeigen.Visible = true;
        }

        private void btnAlleAnzeigen_Click(object sender, EventArgs e)
        {
            // Reloads the full list first, then empties every criterion and hides the button
            // again.
            this.FillTable();
            this.RefreshFilter();
            this.btnAlleAnzeigen.Visible = false;
        }

        private void RefreshFilter()
        {
            this.tbxMitgliedsnummerFilter.Text = "";
            this.tbxNameFilter.Text = "";
            this.tbxOrtFilter.Text = "";
            this.tbxPLZFilter.Text = "";
            this.tbxPostfachFilter.Text = "";
            this.tbxStrasseFilter.Text = "";
            this.tbxVornameFilter.Text = "";
            this.tbxDistrictFilter.Text = "";
            this.cbxAdressartFilter.SelectedIndex = 0;
            this.cbxAnredeFilter.SelectedIndex = 0;
            this.cbxLKZFilter.SelectedIndex = 0;
            this.cbxMitgliedFilter.SelectedIndex = 0;
            // The date filter text is matched with like against Geburtsdatum, so a partial date
            // such as "03.2021" also filters.
            this.tbxDatumSplitt.Text = "";
        }

        private void Datum_DoubleClick(object sender, EventArgs e)
        {
            // Both date boxes share the single visible calendar; the sender becomes the box that
            // receives the picked date.
            this.calendarKalender = this.clDatumSplitt;
            this.clDatumSplitt.Visible = true;
            this.boxDatum = (TextBox)sender;
        }

        private void clKalender_DateSelected(object sender, DateRangeEventArgs e)
        {
            string tag;
            string monat;
            // Pads day and month to two digits, for example 7 March 2024 becomes "07.03.2024".
            monat = calendarKalender.SelectionStart.Month.ToString();
            if (monat.Length < 2)
                monat = "0" + monat;

            tag = calendarKalender.SelectionStart.Day.ToString();
            if (tag.Length < 2)
                tag = "0" + tag;

            boxDatum.Text = tag + "." + monat + "." + calendarKalender.SelectionStart.Year.ToString();
            this.calendarKalender.Visible = false;
        }

        private void Datum_Click(object sender, EventArgs e)
        {
            // A click, like a key press below, hides the calendar that calendarKalender currently
            // refers to.
            this.calendarKalender.Visible = false;
        }

        /// <summary>
        /// Normalises a typed date to dd.mm.yyyy when leaving a date box, then checks that it
        /// parses.
        /// </summary>
        private void Datum_Leave(object sender, EventArgs e)
        {
            this.boxDatum = (TextBox)sender;
            string datum = boxDatum.Text;

            string tag = "";
            string monat = "";
            string jahr = "";

            if (datum.Contains('.'))
            {
                string[] splitDatum = datum.Split('.');

                // A dotted entry that does not split into three parts leaves day, month and year
                // empty, so the box becomes ".." and fails the check below.
                if (splitDatum.Length == 3)
                {
                    tag = splitDatum[0];
                    monat = splitDatum[1];
                    jahr = splitDatum[2];

                    if (tag.Length == 1)
                        tag = "0" + tag;
                    if (monat.Length == 1)
                        monat = "0" + monat;

                    // A two-digit year gets the first two digits of Booking_year, for example
                    // "5.3.21" with booking year 2024 becomes "05.03.2021".
                    if (jahr.Length == 2)
                        jahr = client.Booking_year.ToString().Substring(0, 2) + jahr;
                }

                boxDatum.Text = tag + "." + monat + "." + jahr;
            }
            else
            {
                // Undotted input of 6 or 8 characters is cut by position: "050321" becomes
                // "05.03.2021" (century from Booking_year) and "05032021" becomes "05.03.2021";
                // other lengths stay as typed.
                if (datum.Length == 6 || datum.Length == 8)
                {
                    tag = datum.Substring(0, 2) + ".";
                    monat = datum.Substring(2, 2) + ".";

                    if (datum.Length == 6)
                        jahr = client.Booking_year.ToString().Substring(0, 2) + datum.Substring(4, 2);

                    if (datum.Length == 8)
                        jahr = datum.Substring(4, 4);

                    boxDatum.Text = tag + monat + jahr;
                }
            }

            try
            {
                // Only checks the format; the parsed value is discarded, an empty box passes, and
                // on failure focus returns to the box so it can be corrected.
                if(boxDatum.Text != "") 
                    Convert.ToDateTime(boxDatum.Text);
            }
            catch (Exception)
            {
                MessageBox.Show("Das Datum hat ein falsches Format.", "Fehler",
                    MessageBoxButtons.OK, MessageBoxIcon.Error);
                boxDatum.Focus();
            }
        }

        private void Datum_KeyDown(object sender, KeyEventArgs e)
        {
            this.calendarKalender.Visible = false;
        }

        private void AdressManagment_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Needs the form to be an MDI child of Main, because the parent is cast and used to
            // re-enable the other child windows and to deregister this form.
            Form parent = this.MdiParent;

            Main obj = (Main)parent;
            obj.EnableAllChilds();
            obj.CloseForm(this,e);
            form = "";
        }

        private void dgvAdressen_CellDoubleClick(object sender, DataGridViewCellEventArgs e)
        {
            // RowIndex is -1 for the header row, which is ignored.
            if (e.RowIndex >= 0)
            {
                int zeile = e.RowIndex;
                // Moves the current cell to the AID column of the clicked row, whatever column was
                // clicked, so its value can be read as the address id.
                this.dgvAdressen.CurrentCell = this.dgvAdressen["AID", zeile];

                // Loads into a new Person, so every opened form keeps the address it shows.
                this.CreatePerson();
                this.person.Person_id = Convert.ToInt64(this.dgvAdressen.CurrentCell.Value);
                this.person.GetPerson();

                EditPerson frm = new EditPerson();
                // The form gets this Person object itself; the next CreatePerson gives this form a
                // new one and leaves it with EditPerson.
                frm.person = this.person;
                frm.client = this.client;
                frm.MdiParent = this.MdiParent;
                frm.form = this.form;
                frm.Show();
            }
        }

        private void btnVerwerfen_Click(object sender, EventArgs e)
        {
            this.RefreshNew();
        }

        private void tabAdressen_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Enter triggers the button of the visible tab: saving on the entry tab, filtering on
            // the search tab.
            if(this.tabAdressen.SelectedTab == this.tabAnlegen)
            {
                this.AcceptButton = this.btnSpeichern;
            }
            else if(this.tabAdressen.SelectedTab == this.tabFiltern)
            {
                this.AcceptButton = this.btnFiltern;
            }
        }

        /// <summary>
        /// Shows the long country names while the list is open and the tokens once it closes,
        /// keeping the selected index across each swap; this relies on both lists having the same
        /// length and order. Both country boxes use these handlers through sender.
        /// </summary>
        private void cbxLKZ_DropDown(object sender, EventArgs e)
        {
            ComboBox box = (ComboBox)sender;
            int index = box.SelectedIndex;
            box.DataSource = person.GetCountryList();
            box.SelectedIndex = index;

        }

        private void cbxLKZ_DropDownClosed(object sender, EventArgs e)
        {
            ComboBox box = (ComboBox)sender;
            int index = box.SelectedIndex;
            box.DataSource = person.GetCountryListToken();
            box.SelectedIndex = index;
        }

        private void cbxAdressart_SelectedIndexChanged(object sender, EventArgs e)
        {
            // A legal entity has no title or first name, so both are cleared and disabled and
            // their labels lose the asterisk; the member selection moves to index 1 and the member
            // number is emptied.
            if (cbxAdressart.SelectedItem.ToString() == "juristische Person")
            {
                this.lblAnrede.Text = "Anrede:";
                this.lblVorname.Text = "Vorname:";

                this.cbxMitglied.SelectedIndex = 1;
                this.tbxMitgliedsnummer.Text = "";
                this.tbxVorname.Enabled = false;
                this.cbxAnrede.Enabled = false;
                this.tbxVorname.Text = "";
                this.cbxAnrede.SelectedIndex = 0;
            }
            else
            {
                // Any other address type needs title and first name again, selects member index 0
                // and restores the member-number placeholder if the field is empty.
                this.lblAnrede.Text = "Anrede:*";
                this.lblVorname.Text = "Vorname:*";
                this.cbxMitglied.SelectedIndex = 0;
                this.tbxVorname.Enabled = true;
                this.cbxAnrede.Enabled = true;
                if (this.tbxMitgliedsnummer.Text == "")
                    this.tbxMitgliedsnummer.Text = "nicht bekannt";
            }

        }

        #region Designer generated code

        /// <summary>
        /// Releases the designer components container along with the form.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Creates, places and labels all controls on both tabs and the grid, and wires the event
        /// handlers used above, including the shared date and country handlers of both tabs.
        /// </summary>
        private void InitializeComponent()
        {
            this.lblPostfach = new System.Windows.Forms.Label();
            this.lblLKZ = new System.Windows.Forms.Label();
            this.lblOrt = new System.Windows.Forms.Label();
            this.lblPLZ = new System.Windows.Forms.Label();
            this.tabAdressen = new System.Windows.Forms.TabControl();
            this.tabAnlegen = new System.Windows.Forms.TabPage();
            this.tbxDistrict = new System.Windows.Forms.TextBox();
            this.lblDistrict = new System.Windows.Forms.Label();
            this.tbxDatum = new System.Windows.Forms.TextBox();
            this.btnVerwerfen = new System.Windows.Forms.Button();
            this.btnSpeichern = new System.Windows.Forms.Button();
            this.cbxAnrede = new System.Windows.Forms.ComboBox();
            this.tbxPostfach = new System.Windows.Forms.TextBox();
            this.tbxOrt = new System.Windows.Forms.TextBox();
            this.cbxLKZ = new System.Windows.Forms.ComboBox();
            this.tbxPLZ = new System.Windows.Forms.TextBox();
            this.tbxStrasse = new System.Windows.Forms.TextBox();
            this.tbxVorname = new System.Windows.Forms.TextBox();
            this.tbxMitgliedsnummer = new System.Windows.Forms.TextBox();
            this.cbxMitglied = new System.Windows.Forms.ComboBox();
            this.cbxAdressart = new System.Windows.Forms.ComboBox();
            this.tbxName = new System.Windows.Forms.TextBox();
            this.lblGeburtstag = new System.Windows.Forms.Label();
            this.lblAnrede = new System.Windows.Forms.Label();
            this.lblAdressart = new System.Windows.Forms.Label();
            this.lblStrasse = new System.Windows.Forms.Label();
            this.lblMitgliedsnummer = new System.Windows.Forms.Label();
            this.lblMitglied = new System.Windows.Forms.Label();
            this.lblVorname = new System.Windows.Forms.Label();
            this.lblName = new System.Windows.Forms.Label();
            this.tabFiltern = new System.Windows.Forms.TabPage();
            this.tbxDistrictFilter = new System.Windows.Forms.TextBox();
            this.label2 = new System.Windows.Forms.Label();
            this.tbxDatumSplitt = new System.Windows.Forms.TextBox();
            this.btnFiltern = new System.Windows.Forms.Button();
            this.btnAlleAnzeigen = new System.Windows.Forms.Button();
            this.cbxAnredeFilter = new System.Windows.Forms.ComboBox();
            this.tbxPostfachFilter = new System.Windows.Forms.TextBox();
            this.tbxOrtFilter = new System.Windows.Forms.TextBox();
            this.cbxLKZFilter = new System.Windows.Forms.ComboBox();
            this.tbxPLZFilter = new System.Windows.Forms.TextBox();
            this.tbxStrasseFilter = new System.Windows.Forms.TextBox();
            this.tbxVornameFilter = new System.Windows.Forms.TextBox();
            this.tbxMitgliedsnummerFilter = new System.Windows.Forms.TextBox();
            this.cbxMitgliedFilter = new System.Windows.Forms.ComboBox();
            this.cbxAdressartFilter = new System.Windows.Forms.ComboBox();
            this.tbxNameFilter = new System.Windows.Forms.TextBox();
            this.lblGeburtstagFilter = new System.Windows.Forms.Label();
            this.lblPostfachFilter = new System.Windows.Forms.Label();
            this.lblLKZFilter = new System.Windows.Forms.Label();
            this.lblOrtFilter = new System.Windows.Forms.Label();
            this.lblPLZFilter = new System.Windows.Forms.Label();
            this.lblAnredeFilter = new System.Windows.Forms.Label();
            this.lblAdressartFilter = new System.Windows.Forms.Label();
            this.lblStrasseFilter = new System.Windows.Forms.Label();
            this.lblMitgliedsnummerFilter = new System.Windows.Forms.Label();
            this.lblMitgliedFilter = new System.Windows.Forms.Label();
            this.lblVornameFilter = new System.Windows.Forms.Label();
            this.lblNameFilter = new System.Windows.Forms.Label();
            this.clDatumSplitt = new System.Windows.Forms.MonthCalendar();
            this.dgvAdressen = new System.Windows.Forms.DataGridView();
            this.label1 = new System.Windows.Forms.Label();
            this.lblHeader = new System.Windows.Forms.Label();
            this.tabAdressen.SuspendLayout();
            this.tabAnlegen.SuspendLayout();
            this.tabFiltern.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvAdressen)).BeginInit();
            this.SuspendLayout();
            // 
            // lblPostfach
            // 
            this.lblPostfach.AutoSize = true;
            this.lblPostfach.Location = new System.Drawing.Point(6, 226);
            this.lblPostfach.Name = "lblPostfach";
            this.lblPostfach.Size = new System.Drawing.Size(52, 13);
            this.lblPostfach.TabIndex = 12;
            this.lblPostfach.Text = "Postfach:";
            // 
            // lblLKZ
            // 
            this.lblLKZ.AutoSize = true;
            this.lblLKZ.Location = new System.Drawing.Point(6, 199);
            this.lblLKZ.Name = "lblLKZ";
            this.lblLKZ.Size = new System.Drawing.Size(30, 13);
            this.lblLKZ.TabIndex = 10;
            this.lblLKZ.Text = "LKZ:";
            // 
            // lblOrt
            // 
            this.lblOrt.AutoSize = true;
            this.lblOrt.Location = new System.Drawing.Point(301, 147);
            this.lblOrt.Name = "lblOrt";
            this.lblOrt.Size = new System.Drawing.Size(28, 13);
            this.lblOrt.TabIndex = 9;
            this.lblOrt.Text = "Ort:*";
            // 
            // lblPLZ
            // 
            this.lblPLZ.AutoSize = true;
            this.lblPLZ.Location = new System.Drawing.Point(6, 147);
            this.lblPLZ.Name = "lblPLZ";
            this.lblPLZ.Size = new System.Drawing.Size(34, 13);
            this.lblPLZ.TabIndex = 8;
            this.lblPLZ.Text = "PLZ:*";
            // 
            // tabAdressen
            // 
            this.tabAdressen.Controls.Add(this.tabAnlegen);
            this.tabAdressen.Controls.Add(this.tabFiltern);
            this.tabAdressen.Location = new System.Drawing.Point(17, 50);
            this.tabAdressen.Name = "tabAdressen";
            this.tabAdressen.SelectedIndex = 0;
            this.tabAdressen.Size = new System.Drawing.Size(796, 336);
            this.tabAdressen.TabIndex = 47;
            this.tabAdressen.SelectedIndexChanged += new System.EventHandler(this.tabAdressen_SelectedIndexChanged);
            // 
            // tabAnlegen
            // 
            this.tabAnlegen.Controls.Add(this.tbxDistrict);
            this.tabAnlegen.Controls.Add(this.lblDistrict);
            this.tabAnlegen.Controls.Add(this.tbxDatum);
            this.tabAnlegen.Controls.Add(this.btnVerwerfen);
            this.tabAnlegen.Controls.Add(this.btnSpeichern);
            this.tabAnlegen.Controls.Add(this.cbxAnrede);
            this.tabAnlegen.Controls.Add(this.tbxPostfach);
            this.tabAnlegen.Controls.Add(this.tbxOrt);
            this.tabAnlegen.Controls.Add(this.cbxLKZ);
            this.tabAnlegen.Controls.Add(this.tbxPLZ);
            this.tabAnlegen.Controls.Add(this.tbxStrasse);
            this.tabAnlegen.Controls.Add(this.tbxVorname);
            this.tabAnlegen.Controls.Add(this.tbxMitgliedsnummer);
            this.tabAnlegen.Controls.Add(this.cbxMitglied);
            this.tabAnlegen.Controls.Add(this.cbxAdressart);
            this.tabAnlegen.Controls.Add(this.tbxName);
            this.tabAnlegen.Controls.Add(this.lblGeburtstag);
            this.tabAnlegen.Controls.Add(this.lblPostfach);
            this.tabAnlegen.Controls.Add(this.lblLKZ);
            this.tabAnlegen.Controls.Add(this.lblOrt);
            this.tabAnlegen.Controls.Add(this.lblPLZ);
            this.tabAnlegen.Controls.Add(this.lblAnrede);
            this.tabAnlegen.Controls.Add(this.lblAdressart);
            this.tabAnlegen.Controls.Add(this.lblStrasse);
            this.tabAnlegen.Controls.Add(this.lblMitgliedsnummer);
            this.tabAnlegen.Controls.Add(this.lblMitglied);
            this.tabAnlegen.Controls.Add(this.lblVorname);
            this.tabAnlegen.Controls.Add(this.lblName);
            this.tabAnlegen.Location = new System.Drawing.Point(4, 22);
            this.tabAnlegen.Name = "tabAnlegen";
            this.tabAnlegen.Padding = new System.Windows.Forms.Padding(3);
            this.tabAnlegen.Size = new System.Drawing.Size(788, 310);
            this.tabAnlegen.TabIndex = 0;
            this.tabAnlegen.Text = "Adresse anlegen";
            this.tabAnlegen.UseVisualStyleBackColor = true;
            // 
            // tbxDistrict
            // 
            this.tbxDistrict.Location = new System.Drawing.Point(112, 170);
            this.tbxDistrict.Name = "tbxDistrict";
            this.tbxDistrict.Size = new System.Drawing.Size(180, 20);
            this.tbxDistrict.TabIndex = 11;
            // 
            // lblDistrict
            // 
            this.lblDistrict.AutoSize = true;
            this.lblDistrict.Location = new System.Drawing.Point(6, 173);
            this.lblDistrict.Name = "lblDistrict";
            this.lblDistrict.Size = new System.Drawing.Size(42, 13);
            this.lblDistrict.TabIndex = 18;
            this.lblDistrict.Text = "Ortsteil:";
            // 
            // tbxDatum
            // 
            this.tbxDatum.Location = new System.Drawing.Point(678, 66);
            this.tbxDatum.Name = "tbxDatum";
            this.tbxDatum.Size = new System.Drawing.Size(100, 20);
            this.tbxDatum.TabIndex = 5;
            this.tbxDatum.DoubleClick += new System.EventHandler(this.Datum_DoubleClick);
            this.tbxDatum.Click += new System.EventHandler(this.Datum_Click);
            this.tbxDatum.KeyDown += new System.Windows.Forms.KeyEventHandler(this.Datum_KeyDown);
            this.tbxDatum.Leave += new System.EventHandler(this.Datum_Leave);
            // 
            // btnVerwerfen
            // 
            this.btnVerwerfen.Location = new System.Drawing.Point(97, 264);
            this.btnVerwerfen.Name = "btnVerwerfen";
            this.btnVerwerfen.Size = new System.Drawing.Size(85, 40);
            this.btnVerwerfen.TabIndex = 15;
            this.btnVerwerfen.Text = "Verwerfen";
            this.btnVerwerfen.UseVisualStyleBackColor = true;
            this.btnVerwerfen.Click += new System.EventHandler(this.btnVerwerfen_Click);
            // 
            // btnSpeichern
            // 
            this.btnSpeichern.Location = new System.Drawing.Point(6, 264);
            this.btnSpeichern.Name = "btnSpeichern";
            this.btnSpeichern.Size = new System.Drawing.Size(85, 40);
            this.btnSpeichern.TabIndex = 14;
            this.btnSpeichern.Text = "Adresse Erfassen";
            this.btnSpeichern.UseVisualStyleBackColor = true;
            this.btnSpeichern.Click += new System.EventHandler(this.btnSpeichern_Click);
            // 
            // cbxAnrede
            // 
            this.cbxAnrede.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxAnrede.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxAnrede.BackColor = System.Drawing.SystemColors.Window;
            this.cbxAnrede.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxAnrede.FormattingEnabled = true;
            this.cbxAnrede.Location = new System.Drawing.Point(112, 39);
            this.cbxAnrede.Name = "cbxAnrede";
            this.cbxAnrede.Size = new System.Drawing.Size(100, 21);
            this.cbxAnrede.TabIndex = 2;
            // 
            // tbxPostfach
            // 
            this.tbxPostfach.Location = new System.Drawing.Point(112, 223);
            this.tbxPostfach.Name = "tbxPostfach";
            this.tbxPostfach.Size = new System.Drawing.Size(100, 20);
            this.tbxPostfach.TabIndex = 13;
            // 
            // tbxOrt
            // 
            this.tbxOrt.Location = new System.Drawing.Point(407, 144);
            this.tbxOrt.Name = "tbxOrt";
            this.tbxOrt.Size = new System.Drawing.Size(180, 20);
            this.tbxOrt.TabIndex = 10;
            // 
            // cbxLKZ
            // 
            this.cbxLKZ.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxLKZ.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxLKZ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxLKZ.FormattingEnabled = true;
            this.cbxLKZ.Location = new System.Drawing.Point(112, 196);
            this.cbxLKZ.Name = "cbxLKZ";
            this.cbxLKZ.Size = new System.Drawing.Size(100, 21);
            this.cbxLKZ.TabIndex = 12;
            this.cbxLKZ.DropDownClosed += new System.EventHandler(this.cbxLKZ_DropDownClosed);
            this.cbxLKZ.DropDown += new System.EventHandler(this.cbxLKZ_DropDown);
            // 
            // tbxPLZ
            // 
            this.tbxPLZ.Location = new System.Drawing.Point(112, 144);
            this.tbxPLZ.Name = "tbxPLZ";
            this.tbxPLZ.Size = new System.Drawing.Size(100, 20);
            this.tbxPLZ.TabIndex = 9;
            // 
            // tbxStrasse
            // 
            this.tbxStrasse.Location = new System.Drawing.Point(112, 118);
            this.tbxStrasse.Name = "tbxStrasse";
            this.tbxStrasse.Size = new System.Drawing.Size(180, 20);
            this.tbxStrasse.TabIndex = 8;
            // 
            // tbxVorname
            // 
            this.tbxVorname.Location = new System.Drawing.Point(112, 66);
            this.tbxVorname.Name = "tbxVorname";
            this.tbxVorname.Size = new System.Drawing.Size(180, 20);
            this.tbxVorname.TabIndex = 3;
            // 
            // tbxMitgliedsnummer
            // 
            this.tbxMitgliedsnummer.Location = new System.Drawing.Point(407, 92);
            this.tbxMitgliedsnummer.Name = "tbxMitgliedsnummer";
            this.tbxMitgliedsnummer.Size = new System.Drawing.Size(180, 20);
            this.tbxMitgliedsnummer.TabIndex = 7;
            this.tbxMitgliedsnummer.Leave += new System.EventHandler(this.tbxMitgliedsnummer_Leave);
            // 
            // cbxMitglied
            // 
            this.cbxMitglied.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxMitglied.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxMitglied.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxMitglied.FormattingEnabled = true;
            this.cbxMitglied.Location = new System.Drawing.Point(112, 92);
            this.cbxMitglied.Name = "cbxMitglied";
            this.cbxMitglied.Size = new System.Drawing.Size(100, 21);
            this.cbxMitglied.TabIndex = 6;
            this.cbxMitglied.SelectedIndexChanged += new System.EventHandler(this.cbxMitglied_SelectedIndexChanged);
            // 
            // cbxAdressart
            // 
            this.cbxAdressart.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxAdressart.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxAdressart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxAdressart.FormattingEnabled = true;
            this.cbxAdressart.Location = new System.Drawing.Point(112, 12);
            this.cbxAdressart.Name = "cbxAdressart";
            this.cbxAdressart.Size = new System.Drawing.Size(180, 21);
            this.cbxAdressart.TabIndex = 1;
            this.cbxAdressart.SelectedIndexChanged += new System.EventHandler(this.cbxAdressart_SelectedIndexChanged);
            // 
            // tbxName
            // 
            this.tbxName.Location = new System.Drawing.Point(407, 66);
            this.tbxName.Name = "tbxName";
            this.tbxName.Size = new System.Drawing.Size(180, 20);
            this.tbxName.TabIndex = 4;
            // 
            // lblGeburtstag
            // 
            this.lblGeburtstag.AutoSize = true;
            this.lblGeburtstag.Location = new System.Drawing.Point(604, 69);
            this.lblGeburtstag.Name = "lblGeburtstag";
            this.lblGeburtstag.Size = new System.Drawing.Size(62, 13);
            this.lblGeburtstag.TabIndex = 13;
            this.lblGeburtstag.Text = "Geburtstag:";
            // 
            // lblAnrede
            // 
            this.lblAnrede.AutoSize = true;
            this.lblAnrede.Location = new System.Drawing.Point(6, 42);
            this.lblAnrede.Name = "lblAnrede";
            this.lblAnrede.Size = new System.Drawing.Size(48, 13);
            this.lblAnrede.TabIndex = 7;
            this.lblAnrede.Text = "Anrede:*";
            // 
            // lblAdressart
            // 
            this.lblAdressart.AutoSize = true;
            this.lblAdressart.Location = new System.Drawing.Point(6, 15);
            this.lblAdressart.Name = "lblAdressart";
            this.lblAdressart.Size = new System.Drawing.Size(58, 13);
            this.lblAdressart.TabIndex = 5;
            this.lblAdressart.Text = "Adressart:*";
            // 
            // lblStrasse
            // 
            this.lblStrasse.AutoSize = true;
            this.lblStrasse.Location = new System.Drawing.Point(6, 121);
            this.lblStrasse.Name = "lblStrasse";
            this.lblStrasse.Size = new System.Drawing.Size(90, 13);
            this.lblStrasse.TabIndex = 4;
            this.lblStrasse.Text = "Straße Haus-Nr.:*";
            // 
            // lblMitgliedsnummer
            // 
            this.lblMitgliedsnummer.AutoSize = true;
            this.lblMitgliedsnummer.Location = new System.Drawing.Point(301, 97);
            this.lblMitgliedsnummer.Name = "lblMitgliedsnummer";
            this.lblMitgliedsnummer.Size = new System.Drawing.Size(88, 13);
            this.lblMitgliedsnummer.TabIndex = 3;
            this.lblMitgliedsnummer.Text = "Mitgliedsnummer:";
            // 
            // lblMitglied
            // 
            this.lblMitglied.AutoSize = true;
            this.lblMitglied.Location = new System.Drawing.Point(6, 95);
            this.lblMitglied.Name = "lblMitglied";
            this.lblMitglied.Size = new System.Drawing.Size(46, 13);
            this.lblMitglied.TabIndex = 2;
            this.lblMitglied.Text = "Mitglied:";
            // 
            // lblVorname
            // 
            this.lblVorname.AutoSize = true;
            this.lblVorname.Location = new System.Drawing.Point(6, 69);
            this.lblVorname.Name = "lblVorname";
            this.lblVorname.Size = new System.Drawing.Size(79, 13);
            this.lblVorname.TabIndex = 1;
            this.lblVorname.Text = "Titel Vorname:*";
            // 
            // lblName
            // 
            this.lblName.AutoSize = true;
            this.lblName.Location = new System.Drawing.Point(301, 69);
            this.lblName.Name = "lblName";
            this.lblName.Size = new System.Drawing.Size(72, 13);
            this.lblName.TabIndex = 0;
            this.lblName.Text = "Name/Firma:*";
            // 
            // tabFiltern
            // 
            this.tabFiltern.Controls.Add(this.tbxDistrictFilter);
            this.tabFiltern.Controls.Add(this.label2);
            this.tabFiltern.Controls.Add(this.tbxDatumSplitt);
            this.tabFiltern.Controls.Add(this.btnFiltern);
            this.tabFiltern.Controls.Add(this.btnAlleAnzeigen);
            this.tabFiltern.Controls.Add(this.cbxAnredeFilter);
            this.tabFiltern.Controls.Add(this.tbxPostfachFilter);
            this.tabFiltern.Controls.Add(this.tbxOrtFilter);
            this.tabFiltern.Controls.Add(this.cbxLKZFilter);
            this.tabFiltern.Controls.Add(this.tbxPLZFilter);
            this.tabFiltern.Controls.Add(this.tbxStrasseFilter);
            this.tabFiltern.Controls.Add(this.tbxVornameFilter);
            this.tabFiltern.Controls.Add(this.tbxMitgliedsnummerFilter);
            this.tabFiltern.Controls.Add(this.cbxMitgliedFilter);
            this.tabFiltern.Controls.Add(this.cbxAdressartFilter);
            this.tabFiltern.Controls.Add(this.tbxNameFilter);
            this.tabFiltern.Controls.Add(this.lblGeburtstagFilter);
            this.tabFiltern.Controls.Add(this.lblPostfachFilter);
            this.tabFiltern.Controls.Add(this.lblLKZFilter);
            this.tabFiltern.Controls.Add(this.lblOrtFilter);
            this.tabFiltern.Controls.Add(this.lblPLZFilter);
            this.tabFiltern.Controls.Add(this.lblAnredeFilter);
            this.tabFiltern.Controls.Add(this.lblAdressartFilter);
            this.tabFiltern.Controls.Add(this.lblStrasseFilter);
            this.tabFiltern.Controls.Add(this.lblMitgliedsnummerFilter);
            this.tabFiltern.Controls.Add(this.lblMitgliedFilter);
            this.tabFiltern.Controls.Add(this.lblVornameFilter);
            this.tabFiltern.Controls.Add(this.lblNameFilter);
            this.tabFiltern.Location = new System.Drawing.Point(4, 22);
            this.tabFiltern.Name = "tabFiltern";
            this.tabFiltern.Padding = new System.Windows.Forms.Padding(3);
            this.tabFiltern.Size = new System.Drawing.Size(788, 310);
            this.tabFiltern.TabIndex = 1;
            this.tabFiltern.Text = "Suchen";
            this.tabFiltern.UseVisualStyleBackColor = true;
            // 
            // tbxDistrictFilter
            // 
            this.tbxDistrictFilter.Location = new System.Drawing.Point(112, 171);
            this.tbxDistrictFilter.Name = "tbxDistrictFilter";
            this.tbxDistrictFilter.Size = new System.Drawing.Size(180, 20);
            this.tbxDistrictFilter.TabIndex = 11;
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(6, 174);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(42, 13);
            this.label2.TabIndex = 45;
            this.label2.Text = "Ortsteil:";
            // 
            // tbxDatumSplitt
            // 
            this.tbxDatumSplitt.Location = new System.Drawing.Point(678, 67);
            this.tbxDatumSplitt.Name = "tbxDatumSplitt";
            this.tbxDatumSplitt.Size = new System.Drawing.Size(100, 20);
            this.tbxDatumSplitt.TabIndex = 5;
            this.tbxDatumSplitt.DoubleClick += new System.EventHandler(this.Datum_DoubleClick);
            this.tbxDatumSplitt.Click += new System.EventHandler(this.Datum_Click);
            this.tbxDatumSplitt.KeyDown += new System.Windows.Forms.KeyEventHandler(this.Datum_KeyDown);
            this.tbxDatumSplitt.Leave += new System.EventHandler(this.Datum_Leave);
            // 
            // btnFiltern
            // 
            this.btnFiltern.Location = new System.Drawing.Point(6, 264);
            this.btnFiltern.Name = "btnFiltern";
            this.btnFiltern.Size = new System.Drawing.Size(85, 40);
            this.btnFiltern.TabIndex = 14;
            this.btnFiltern.Text = "Filtern";
            this.btnFiltern.UseVisualStyleBackColor = true;
            this.btnFiltern.Click += new System.EventHandler(this.btnFiltern_Click);
            // 
            // btnAlleAnzeigen
            // 
            this.btnAlleAnzeigen.Location = new System.Drawing.Point(97, 264);
            this.btnAlleAnzeigen.Name = "btnAlleAnzeigen";
            this.btnAlleAnzeigen.Size = new System.Drawing.Size(85, 40);
            this.btnAlleAnzeigen.TabIndex = 15;
            this.btnAlleAnzeigen.Text = "Alle Anzeigen";
            this.btnAlleAnzeigen.UseVisualStyleBackColor = true;
            this.btnAlleAnzeigen.Visible = false;
            this.btnAlleAnzeigen.Click += new System.EventHandler(this.btnAlleAnzeigen_Click);
            // 
            // cbxAnredeFilter
            // 
            this.cbxAnredeFilter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxAnredeFilter.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxAnredeFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxAnredeFilter.FormattingEnabled = true;
            this.cbxAnredeFilter.Location = new System.Drawing.Point(112, 40);
            this.cbxAnredeFilter.Name = "cbxAnredeFilter";
            this.cbxAnredeFilter.Size = new System.Drawing.Size(100, 21);
            this.cbxAnredeFilter.TabIndex = 2;
            // 
            // tbxPostfachFilter
            // 
            this.tbxPostfachFilter.Location = new System.Drawing.Point(112, 224);
            this.tbxPostfachFilter.Name = "tbxPostfachFilter";
            this.tbxPostfachFilter.Size = new System.Drawing.Size(100, 20);
            this.tbxPostfachFilter.TabIndex = 13;
            // 
            // tbxOrtFilter
            // 
            this.tbxOrtFilter.Location = new System.Drawing.Point(407, 145);
            this.tbxOrtFilter.Name = "tbxOrtFilter";
            this.tbxOrtFilter.Size = new System.Drawing.Size(180, 20);
            this.tbxOrtFilter.TabIndex = 10;
            // 
            // cbxLKZFilter
            // 
            this.cbxLKZFilter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxLKZFilter.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxLKZFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxLKZFilter.FormattingEnabled = true;
            this.cbxLKZFilter.Location = new System.Drawing.Point(112, 197);
            this.cbxLKZFilter.Name = "cbxLKZFilter";
            this.cbxLKZFilter.Size = new System.Drawing.Size(100, 21);
            this.cbxLKZFilter.TabIndex = 12;
            this.cbxLKZFilter.DropDownClosed += new System.EventHandler(this.cbxLKZ_DropDownClosed);
            this.cbxLKZFilter.DropDown += new System.EventHandler(this.cbxLKZ_DropDown);
            // 
            // tbxPLZFilter
            // 
            this.tbxPLZFilter.Location = new System.Drawing.Point(112, 145);
            this.tbxPLZFilter.Name = "tbxPLZFilter";
            this.tbxPLZFilter.Size = new System.Drawing.Size(100, 20);
            this.tbxPLZFilter.TabIndex = 9;
            // 
            // tbxStrasseFilter
            // 
            this.tbxStrasseFilter.Location = new System.Drawing.Point(112, 119);
            this.tbxStrasseFilter.Name = "tbxStrasseFilter";
            this.tbxStrasseFilter.Size = new System.Drawing.Size(180, 20);
            this.tbxStrasseFilter.TabIndex = 8;
            // 
            // tbxVornameFilter
            // 
            this.tbxVornameFilter.Location = new System.Drawing.Point(112, 67);
            this.tbxVornameFilter.Name = "tbxVornameFilter";
            this.tbxVornameFilter.Size = new System.Drawing.Size(180, 20);
            this.tbxVornameFilter.TabIndex = 3;
            // 
            // tbxMitgliedsnummerFilter
            // 
            this.tbxMitgliedsnummerFilter.Location = new System.Drawing.Point(407, 93);
            this.tbxMitgliedsnummerFilter.Name = "tbxMitgliedsnummerFilter";
            this.tbxMitgliedsnummerFilter.Size = new System.Drawing.Size(180, 20);
            this.tbxMitgliedsnummerFilter.TabIndex = 7;
            // 
            // cbxMitgliedFilter
            // 
            this.cbxMitgliedFilter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxMitgliedFilter.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxMitgliedFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxMitgliedFilter.FormattingEnabled = true;
            this.cbxMitgliedFilter.Location = new System.Drawing.Point(112, 93);
            this.cbxMitgliedFilter.Name = "cbxMitgliedFilter";
            this.cbxMitgliedFilter.Size = new System.Drawing.Size(100, 21);
            this.cbxMitgliedFilter.TabIndex = 6;
            // 
            // cbxAdressartFilter
            // 
            this.cbxAdressartFilter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.cbxAdressartFilter.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cbxAdressartFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxAdressartFilter.FormattingEnabled = true;
            this.cbxAdressartFilter.Location = new System.Drawing.Point(112, 13);
            this.cbxAdressartFilter.Name = "cbxAdressartFilter";
            this.cbxAdressartFilter.Size = new System.Drawing.Size(180, 21);
            this.cbxAdressartFilter.TabIndex = 1;
            // 
            // tbxNameFilter
            // 
            this.tbxNameFilter.Location = new System.Drawing.Point(407, 67);
            this.tbxNameFilter.Name = "tbxNameFilter";
            this.tbxNameFilter.Size = new System.Drawing.Size(180, 20);
            this.tbxNameFilter.TabIndex = 4;
            // 
            // lblGeburtstagFilter
            // 
            this.lblGeburtstagFilter.AutoSize = true;
            this.lblGeburtstagFilter.Location = new System.Drawing.Point(604, 70);
            this.lblGeburtstagFilter.Name = "lblGeburtstagFilter";
            this.lblGeburtstagFilter.Size = new System.Drawing.Size(62, 13);
            this.lblGeburtstagFilter.TabIndex = 43;
            this.lblGeburtstagFilter.Text = "Geburtstag:";
            // 
            // lblPostfachFilter
            // 
            this.lblPostfachFilter.AutoSize = true;
            this.lblPostfachFilter.Location = new System.Drawing.Point(6, 225);
            this.lblPostfachFilter.Name = "lblPostfachFilter";
            this.lblPostfachFilter.Size = new System.Drawing.Size(52, 13);
            this.lblPostfachFilter.TabIndex = 41;
            this.lblPostfachFilter.Text = "Postfach:";
            // 
            // lblLKZFilter
            // 
            this.lblLKZFilter.AutoSize = true;
            this.lblLKZFilter.Location = new System.Drawing.Point(6, 200);
            this.lblLKZFilter.Name = "lblLKZFilter";
            this.lblLKZFilter.Size = new System.Drawing.Size(30, 13);
            this.lblLKZFilter.TabIndex = 36;
            this.lblLKZFilter.Text = "LKZ:";
            // 
            // lblOrtFilter
            // 
            this.lblOrtFilter.AutoSize = true;
            this.lblOrtFilter.Location = new System.Drawing.Point(301, 148);
            this.lblOrtFilter.Name = "lblOrtFilter";
            this.lblOrtFilter.Size = new System.Drawing.Size(24, 13);
            this.lblOrtFilter.TabIndex = 35;
            this.lblOrtFilter.Text = "Ort:";
            // 
            // lblPLZFilter
            // 
            this.lblPLZFilter.AutoSize = true;
            this.lblPLZFilter.Location = new System.Drawing.Point(6, 148);
            this.lblPLZFilter.Name = "lblPLZFilter";
            this.lblPLZFilter.Size = new System.Drawing.Size(30, 13);
            this.lblPLZFilter.TabIndex = 33;
            this.lblPLZFilter.Text = "PLZ:";
            // 
            // lblAnredeFilter
            // 
            this.lblAnredeFilter.AutoSize = true;
            this.lblAnredeFilter.Location = new System.Drawing.Point(6, 43);
            this.lblAnredeFilter.Name = "lblAnredeFilter";
            this.lblAnredeFilter.Size = new System.Drawing.Size(44, 13);
            this.lblAnredeFilter.TabIndex = 31;
            this.lblAnredeFilter.Text = "Anrede:";
            // 
            // lblAdressartFilter
            // 
            this.lblAdressartFilter.AutoSize = true;
            this.lblAdressartFilter.Location = new System.Drawing.Point(6, 16);
            this.lblAdressartFilter.Name = "lblAdressartFilter";
            this.lblAdressartFilter.Size = new System.Drawing.Size(54, 13);
            this.lblAdressartFilter.TabIndex = 28;
            this.lblAdressartFilter.Text = "Adressart:";
            // 
            // lblStrasseFilter
            // 
            this.lblStrasseFilter.AutoSize = true;
            this.lblStrasseFilter.Location = new System.Drawing.Point(6, 122);
            this.lblStrasseFilter.Name = "lblStrasseFilter";
            this.lblStrasseFilter.Size = new System.Drawing.Size(90, 13);
            this.lblStrasseFilter.TabIndex = 26;
            this.lblStrasseFilter.Text = "Strasse Haus-Nr.:";
            // 
            // lblMitgliedsnummerFilter
            // 
            this.lblMitgliedsnummerFilter.AutoSize = true;
            this.lblMitgliedsnummerFilter.Location = new System.Drawing.Point(301, 96);
            this.lblMitgliedsnummerFilter.Name = "lblMitgliedsnummerFilter";
            this.lblMitgliedsnummerFilter.Size = new System.Drawing.Size(88, 13);
            this.lblMitgliedsnummerFilter.TabIndex = 24;
            this.lblMitgliedsnummerFilter.Text = "Mitgliedsnummer:";
            // 
            // lblMitgliedFilter
            // 
            this.lblMitgliedFilter.AutoSize = true;
            this.lblMitgliedFilter.Location = new System.Drawing.Point(6, 93);
            this.lblMitgliedFilter.Name = "lblMitgliedFilter";
            this.lblMitgliedFilter.Size = new System.Drawing.Size(46, 13);
            this.lblMitgliedFilter.TabIndex = 22;
            this.lblMitgliedFilter.Text = "Mitglied:";
            // 
            // lblVornameFilter
            // 
            this.lblVornameFilter.AutoSize = true;
            this.lblVornameFilter.Location = new System.Drawing.Point(6, 67);
            this.lblVornameFilter.Name = "lblVornameFilter";
            this.lblVornameFilter.Size = new System.Drawing.Size(52, 13);
            this.lblVornameFilter.TabIndex = 20;
            this.lblVornameFilter.Text = "Vorname:";
            // 
            // lblNameFilter
            // 
            this.lblNameFilter.AutoSize = true;
            this.lblNameFilter.Location = new System.Drawing.Point(301, 70);
            this.lblNameFilter.Name = "lblNameFilter";
            this.lblNameFilter.Size = new System.Drawing.Size(38, 13);
            this.lblNameFilter.TabIndex = 18;
            this.lblNameFilter.Text = "Name:";
            // 
            // clDatumSplitt
            // 
            this.clDatumSplitt.Location = new System.Drawing.Point(811, 134);
            this.clDatumSplitt.Name = "clDatumSplitt";
            this.clDatumSplitt.TabIndex = 51;
            this.clDatumSplitt.Visible = false;
            this.clDatumSplitt.DateSelected += new System.Windows.Forms.DateRangeEventHandler(this.clKalender_DateSelected);
            // 
            // dgvAdressen
            // 
            this.dgvAdressen.AllowUserToAddRows = false;
            this.dgvAdressen.AllowUserToDeleteRows = false;
            this.dgvAdressen.AllowUserToOrderColumns = true;
            this.dgvAdressen.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.dgvAdressen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dgvAdressen.Location = new System.Drawing.Point(17, 404);
            this.dgvAdressen.Name = "dgvAdressen";
            this.dgvAdressen.ReadOnly = true;
            this.dgvAdressen.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.dgvAdressen.Size = new System.Drawing.Size(975, 199);
            this.dgvAdressen.TabIndex = 48;
            this.dgvAdressen.CellDoubleClick += new System.Windows.Forms.DataGridViewCellEventHandler(this.dgvAdressen_CellDoubleClick);
            // 
            // label1
            // 
            this.label1.AccessibleRole = System.Windows.Forms.AccessibleRole.None;
            this.label1.Font = new System.Drawing.Font("Microsoft Sans Serif", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label1.ForeColor = System.Drawing.Color.Black;
            this.label1.Location = new System.Drawing.Point(18, 385);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(507, 24);
            this.label1.TabIndex = 49;
            this.label1.Text = "Zum Öffnen/Bearbeiten Doppelklick auf die gewünschte Adresse";
            // 
            // lblHeader
            // 
            this.lblHeader.AutoSize = true;
            this.lblHeader.Font = new System.Drawing.Font("Microsoft Sans Serif", 16F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblHeader.Location = new System.Drawing.Point(12, 9);
            this.lblHeader.Name = "lblHeader";
            this.lblHeader.Size = new System.Drawing.Size(185, 26);
            this.lblHeader.TabIndex = 52;
            this.lblHeader.Text = "Adressverwaltung";
            // 
            // ManagementAdress
            // 
            this.AcceptButton = this.btnSpeichern;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(1004, 615);
            this.Controls.Add(this.lblHeader);
            this.Controls.Add(this.tabAdressen);
            this.Controls.Add(this.clDatumSplitt);
            this.Controls.Add(this.dgvAdressen);
            this.Controls.Add(this.label1);
            this.Location = new System.Drawing.Point(200, 0);
            this.Name = "ManagementAdress";
            this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
            this.Text = "Adressverwaltung";
            this.Load += new System.EventHandler(this.AdressManagment_Load);
            this.Activated += new System.EventHandler(this.AdressManagement_Activated);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.AdressManagment_FormClosing);
            this.tabAdressen.ResumeLayout(false);
            this.tabAnlegen.ResumeLayout(false);
            this.tabAnlegen.PerformLayout();
            this.tabFiltern.ResumeLayout(false);
            this.tabFiltern.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvAdressen)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
        #endregion
    }
}
