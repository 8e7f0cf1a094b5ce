/*
 * Manages reusable template bookings on three tabs: a single template, a split template whose
 * lines share a parent id, and a search tab that narrows the grid below. Saving fills a fresh
 * Classes.StandardBooking from the active tab's inputs and calls SetBooking. A true result from
 * SetBooking means the input was rejected, and its error_msg lines are then listed. Account combos
 * are refilled from one account query when they drop down and another when they close, and they
 * keep the selected position. Picking a donation account can open the address form;
 * Booking_Activated later copies the chosen person's name into the booking text. While parent_id
 * is set, edits to the split header fields are written straight to storage, and FillTable folds
 * each split group into one grid row.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;
using Classes;

namespace Kassenbuch {
    public partial class StandardBooking : Form {

        #region Konstruktor

        public StandardBooking() {
            InitializeComponent();
        }

        #endregion

        #region Felder

        public Client client = new Client();
        /// <summary>
        /// Address attached to the entry in progress. CreateBooking hands this reference to every
        /// new booking. The refresh methods replace it with an empty Person, and CheckDonation does
        /// the same when a non-donation account is picked.
        /// </summary>
        public Person person = new Person();
        /// <summary>
        /// Rebuilt by CreateBooking before each save. The Leave, TextChanged and drop-down handlers
        /// reuse whatever instance is current, setting only Parent_id and the one field they
        /// update.
        /// </summary>
        Classes.StandardBooking booking = new Classes.StandardBooking();
        Classes.Project project = new Classes.Project();
        Classes.Account account = new Classes.Account();
        Classes.Global global = new Global();
        Classes.Tax tax = new Tax();
        Classes.Donation donation = new Donation();
        /// <summary>
        /// Filter clauses built by btnFiltern_Click, each starting with " AND ". An empty string
        /// makes FillTable load all bookings instead of calling Filter.
        /// </summary>
        string select = "";
        DataView dv = new DataView();
        /// <summary>
        /// Sort expression last applied by the grid, captured in dgvStandard_Sorted. FillTable
        /// reapplies it to every new DataView so a refresh keeps the user's order.
        /// </summary>
        String sort = "";
        /// <summary>
        /// Parent id of the split booking being entered, or null when no split is open. The first
        /// split save sets it, and RefreshAllOfMultipleBooking clears it. Several handlers write to
        /// storage only while it is non-null.
        /// </summary>
        long? parent_id = null;

        /// <summary>
        /// Text box and selection remembered when a booking-text box loses focus.
        /// cbxPlatzhalter_DropDownClosed uses the selection to place the chosen wildcard.
        /// </summary>
        private TextBox tbx;
        private int selectStart, selectLength;

        #endregion

        #region Events
        /// <summary>
        /// CreateProject must run before the project combos are bound, because it builds the lists
        /// they copy. The combos must be filled before RefreshSingleBooking and
        /// RefreshAllOfMultipleBooking, since those set SelectedIndex 0 on them.
        /// </summary>
        private void Booking_Load(object sender, EventArgs e) {
            CreateBooking();
            CreateAccount();
            CreateProject();

            // Calling the close handlers directly loads the number lists into every account combo.
            // At this point parent_id is null, so no write-through happens.
            DataSource_BestandNr(this.cbxBestand, e);
            DataSource_BestandNr(this.cbxBestandSplitt, e);
            DataSource_BestandNr(this.cbxBestandFilter, e);
            DataSource_EANr(this.cbxEA, e);
            DataSource_EANr(this.cbxEASplitt, e);
            DataSource_EANr(this.cbxEAFilter, e);

            booking.project = this.project;
            // Each project combo gets its own copy of the list. Sharing one list would make
            // WinForms bind them to the same position, so picking a project in one would move the
            // others.
            this.cbxProjekt.DataSource = new List<string>(project.liProject);
            this.cbxProjektSplitt.DataSource = new List<string>(project.liProject);
            this.cbxProjektFilter.DataSource = new List<string>(project.liProject);

            this.cbxSteuer.DataSource = tax.GetTaxList();
            this.cbxSteuerSplitt.DataSource = tax.GetTaxList();
            this.cbxSteuerFilter.DataSource = tax.GetTaxList();

            this.cbxZuwendung.DataSource = donation.GetDonationList();
            this.cbxZuwendungSplitt.DataSource = donation.GetDonationList();
            this.cbxZuwendungFilter.DataSource = donation.GetDonationList();

            RefreshSingleBooking();
            RefreshAllOfMultipleBooking();
            // Sets the AcceptButton for the tab shown at start, so Enter triggers that tab's
            // Erfassen button.
            Tab_SelectedIndexChanged(this.tabStandard, e);

            this.cbxPlatzhalter.DataSource = global.liWildcards;
            this.cbxPlatzhalterSplitt.DataSource = global.liWildcards;
        }

        /// <summary>
        /// Runs whenever the form regains focus, including on return from the address form.
        /// Accounts and projects are reloaded in case they changed elsewhere.
        /// </summary>
        private void Booking_Activated(object sender, EventArgs e) {
            CreateAccount();
            // The chosen projects are kept, so a project picked before the address list stays.
            object projekt = this.cbxProjekt.SelectedItem, projektSplitt = this.cbxProjektSplitt.SelectedItem;
            CreateProject();
            FillTable();

            booking.project = this.project;
            this.cbxProjekt.DataSource = new List<string>(project.liProject);
            this.cbxProjektSplitt.DataSource = new List<string>(project.liProject);
            this.cbxProjekt.SelectedItem = projekt;
            this.cbxProjektSplitt.SelectedItem = projektSplitt;

            // A person chosen in the address form is added to the booking text of the visible
            // entry tab only. The Contains check keeps repeated activations from appending the
            // same name twice.
            if (person.Person_id != null) {
                if (this.tabStandard.SelectedTab == this.tabStandardEinzel) {
                    if (!this.tbxText.Text.Contains(person.First_name + " " + person.Family_name)) {
                        this.tbxText.Text += person.First_name + " " + person.Family_name;
                    }
                    this.btnAdressen.Text = "Adresse ändern";
                }
                if (this.tabStandard.SelectedTab == this.tabStandardSplitt) {
                    if (!this.tbxTextSplitt.Text.Contains(person.First_name + " " + person.Family_name)) {
                        this.tbxTextSplitt.Text += person.First_name + " " + person.Family_name;
                    }
                    this.btnAdressenSplitt.Text = "Adresse ändern";
                }
            }
            tbxBeleg2.Focus();
        }

        /// <summary>
        /// Saves one line of a split booking. The first line of a group asks for a new parent id,
        /// and later lines reuse it so all lines share one group.
        /// </summary>
        private void btnHinzufügen_Click(object sender, EventArgs e) {
            try {
                CreateBooking();
                if (parent_id == null) { ResetParentId(); }
                booking.Parent_id = parent_id;
                booking.Booking_name = tbxStdName.Text;
                booking.Booking_number2 = tbxBeleg2Splitt.Text;
                booking.Account1 = cbxBestandSplitt.SelectedItem.ToString();
                booking.Account2 = cbxEASplitt.SelectedItem.ToString();
                if (global.IsDouble(tbxGesamtBetragSplitt.Text)) {
                    booking.Total = Convert.ToDouble(tbxGesamtBetragSplitt.Text);
                } else { booking.Total = null; }
                booking.Donation = cbxZuwendungSplitt.SelectedItem.ToString();
                booking.Booking_text = tbxTextSplitt.Text;
                if (global.IsDouble(this.tbxBetragSplitt.Text)) {
                    booking.Figure = Convert.ToDouble(this.tbxBetragSplitt.Text);
                } else { booking.Figure = null; }
                // Index 0 is the blank first entry, so leaving it selected sets no tax and no
                // project.
                if (this.cbxSteuerSplitt.SelectedIndex != 0) {
                    booking.Tax = cbxSteuerSplitt.SelectedItem.ToString();
                }
                if (this.cbxProjektSplitt.SelectedIndex != 0) {
                    booking.Project_id = Convert.ToInt16(this.cbxProjektSplitt.SelectedIndex);
                }
                // A true result here means SetBooking rejected the booking, not that it succeeded.
                if (booking.SetBooking()) {
                    MissedInfoMultiple();
                } else {
                    // On success only the line fields are cleared. The header fields and parent_id
                    // stay, so the next save adds another line to the same split.
                    RefreshMultipleBooking();
                    RefreshRemainder();
                    FillTable();
                }
            } catch(Exception ex) {
                MessageBox.Show(ex.Message);
                MessageBox.Show("Bitte auf das Eingabeformat achten!", "Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error);
                MissedInfoMultiple();
            }
        }
        /// <summary>
        /// Shows the value of CalculateRemainder with "##,##0.00"; for example, 1234.5 displays as
        /// 1.234,50 under German culture. A negative remainder only warns. A remainder of exactly
        /// 0.00 offers to close the split, and Yes clears the whole tab together with parent_id.
        /// </summary>
        private void RefreshRemainder() {
            tbxRestSplitt.Text = booking.CalculateRemainder().ToString("##,##0.00");
            if(booking.CalculateRemainder() < 0.00) {
                MessageBox.Show("Achtung der Gesamtbetrag wurde überschritten.", "Gesamtbetrag überschritten", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
            if (booking.CalculateRemainder() == 0.00) {
                DialogResult dr = MessageBox.Show("Achtung der Gesamtbetrag wurde erreicht.\r\nSplittbuchung jetzt abschließen", 
                    "Gesamtbetrag erreicht", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1);
                if (dr == DialogResult.Yes) {
                    RefreshAllOfMultipleBooking();
                }
            }
        }
        /// <summary>
        /// Clears only the per-line fields. Receipt number, total, inventory account, split name
        /// and parent_id stay, so the split remains open.
        /// </summary>
        private void RefreshMultipleBooking() {
            this.tbxTextSplitt.Text = "";
            this.tbxBetragSplitt.Text = "";
            this.cbxBestandSplitt.BackColor = global.stdColor;
            this.cbxEASplitt.BackColor = global.stdColor;
            this.tbxBetragSplitt.BackColor = global.stdColor;
            this.tbxTextSplitt.BackColor = global.stdColor;
            this.cbxSteuerSplitt.SelectedIndex = 0;
            this.cbxProjektSplitt.SelectedIndex = 0;
            this.cbxEASplitt.SelectedIndex = 0;
            this.lblEALangSplitt.Text = "";
            this.cbxZuwendungSplitt.Enabled = false;
            this.person = new Person();
        }
        /// <summary>
        /// Ends the split entirely. parent_id is cleared before tbxStdName is emptied, so the
        /// TextChanged handler does not write an empty name to the finished group.
        /// </summary>
        private void RefreshAllOfMultipleBooking() {
            this.tbxBeleg2Splitt.Text = "";
            this.tbxTextSplitt.Text = "";
            this.tbxBetragSplitt.Text = "";
            this.tbxGesamtBetragSplitt.Text = "";
            this.tbxRestSplitt.Text = "";
            this.cbxBestandSplitt.BackColor = global.stdColor;
            this.cbxEASplitt.BackColor = global.stdColor;
            this.tbxBetragSplitt.BackColor = global.stdColor;
            this.tbxTextSplitt.BackColor = global.stdColor;
            this.cbxBestandSplitt.SelectedIndex = 0;
            this.cbxEASplitt.SelectedIndex = 0;
            this.cbxZuwendungSplitt.SelectedIndex = 0;
            this.cbxSteuerSplitt.SelectedIndex = 0;
            this.cbxProjektSplitt.SelectedIndex = 0;
            this.cbxZuwendungSplitt.Enabled = false;
            this.cbxBestandSplitt.Focus();
            person = new Person();
            parent_id = null;
            tbxStdName.Text = "";
        }
        /// <summary>
        /// Marks the two account combos and lists each message from booking.error_msg numbered; two
        /// messages appear as "[1] ..." and "[2] ..." under the heading.
        /// </summary>
        private void MissedInfoMultiple() {
            this.cbxBestandSplitt.BackColor = global.alertColor;
            this.cbxEASplitt.BackColor = global.alertColor;
            String error = "Angaben unvollständig!\r\n\r\n";
            int i = 0;
            foreach (string item in booking.error_msg) {
                i++;
                error += "[" + i + "] " + item + "\r\n";
            }
            MessageBox.Show(error, "Unvollständig", MessageBoxButtons.OK, MessageBoxIcon.Error);
        }
        /// <summary>
        /// Only an open split is updated in place. Before the first save there is no parent id, and
        /// the value is taken at save time instead.
        /// </summary>
        private void tbxBeleg2Splitt_Leave(object sender, EventArgs e) {
            if (this.parent_id != null) {
                booking.Booking_number2 = tbxBeleg2Splitt.Text;
                booking.Parent_id = parent_id;
                booking.UpdateBookingNumber2();
                FillTable();
            }
        }
        private void tbxGesamtBetragSplitt_Leave(object sender, EventArgs e) {
            if (this.parent_id != null) {
                if (!global.IsDouble(this.tbxGesamtBetragSplitt.Text)) {
                    this.tbxGesamtBetragSplitt.Text = "0";
                }
                booking.Total = Convert.ToDouble(this.tbxGesamtBetragSplitt.Text);
                booking.Parent_id = parent_id;
                booking.UpdateTotal();
                FillTable();
                RefreshRemainder();
            }
        }
        /// <summary>
        /// Fires on every keystroke. While a split is open, each change is written through
        /// UpdateBookingName and the grid is reloaded.
        /// </summary>
        private void tbxStdName_TextChanged(object sender, EventArgs e) {
            if (this.parent_id != null) {
                booking.Booking_name = tbxStdName.Text;
                booking.Parent_id = parent_id;
                booking.UpdateBookingName();
                FillTable();
            }
        }
        /// <summary>
        /// Switching away from any tab while a split is open asks whether to close it. No cancels
        /// the tab change.
        /// </summary>
        private void tabBuchen_Deselecting(object sender, TabControlCancelEventArgs e) {
            if (!CheckMultipleFinish()) {
                e.Cancel = true;
            }
        }
        /// <summary>
        /// Returns false only when a split is open and the user declines to close it. Otherwise the
        /// split state is cleared (if there was one) and true allows the switch.
        /// </summary>
        private Boolean CheckMultipleFinish() {
            if (this.parent_id != null) {
                DialogResult dr = MessageBox.Show("Die Splittbuchung abschließen.", "Abschließen", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1);
                if (dr == DialogResult.No) {
                    return false;
                }
                RefreshAllOfMultipleBooking();
                FillTable();
                return true;
            }
            return true;
        }
        /// <summary>
        /// With no open split the whole tab is cleared. With an open split only the current line is
        /// discarded and the split stays open. The first branch leaves parent_id null, so the
        /// second test never runs after it.
        /// </summary>
        private void btnVerwerfenSplitt_Click(object sender, EventArgs e) {
            if (this.parent_id == null) {
                RefreshAllOfMultipleBooking();
            }
            if (this.parent_id != null) {
                RefreshMultipleBooking();
            }
        }
        /// <summary>
        /// Saves a single template booking. The fresh booking from CreateBooking gets no Parent_id,
        /// which keeps it out of any split group.
        /// </summary>
        private void btnErfassen_Click(object sender, EventArgs e) {
            try {
                CreateBooking();
                this.booking.Booking_number2 = tbxBeleg2.Text;
                this.booking.Account1 = cbxBestand.SelectedItem.ToString();
                this.booking.Account2 = cbxEA.SelectedItem.ToString();
                this.booking.Donation = cbxZuwendung.SelectedItem.ToString();
                this.booking.Booking_text = tbxText.Text;
                if (global.IsDouble(this.tbxBetrag.Text)) {
                    this.booking.Figure = Convert.ToDouble(tbxBetrag.Text);
                } else { booking.Figure = null; }
                if (this.cbxSteuer.SelectedIndex != 0) {
                    this.booking.Tax = this.cbxSteuer.SelectedItem.ToString();
                }
                if (this.cbxProjekt.SelectedIndex != 0) {
                    this.booking.Project_id = Convert.ToInt16(this.cbxProjekt.SelectedIndex);
                }
                if (booking.SetBooking()) {
                    MissedInfoSingle();
                } else {
                    RefreshSingleBooking();
                    FillTable();
                }
            }
            catch(Exception ex) {
                MessageBox.Show(ex.Message);
                MessageBox.Show("Bitte auf das Eingabeformat achten!", "Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error);
                MissedInfoSingle();
            }
            
        }
        private void btnVerwerfen_Click(object sender, EventArgs e) {
            RefreshSingleBooking();
        }
        /// <summary>
        /// Also resets person, so an address picked for the discarded entry does not carry over to
        /// the next one.
        /// </summary>
        private void RefreshSingleBooking() {
            this.tbxBeleg2.Text = "";
            this.tbxText.Text = "";
            this.tbxBetrag.Text = "";
            this.cbxBestand.BackColor = global.stdColor;
            this.cbxEA.BackColor = global.stdColor;
            this.tbxBetrag.BackColor = global.stdColor;
            this.tbxText.BackColor = global.stdColor;
            this.cbxBestand.SelectedIndex = 0;
            this.cbxEA.SelectedIndex = 0;
            this.cbxZuwendung.SelectedIndex = 0;
            this.cbxSteuer.SelectedIndex = 0;
            this.cbxProjekt.SelectedIndex = 0;
            this.cbxZuwendung.Enabled = false;
            lblEALang.Text = "";
            cbxBestand.Focus();
            person = new Person();
        }
        private void MissedInfoSingle() {
            this.cbxBestand.BackColor = global.alertColor;
            this.cbxEA.BackColor = global.alertColor;
            String error = "Angaben unvollständig!\r\n\r\n";
            int i = 0;
            foreach (string item in booking.error_msg) {
                i++;
                error += "[" + i + "] " + item + "\r\n";
            }
            MessageBox.Show(error, "Unvollständig", MessageBoxButtons.OK, MessageBoxIcon.Error);
        }
        /// <summary>
        /// Rebuilds the filter from scratch on each click. Text values have single quotes doubled
        /// by EscapeSql, so "A'B" becomes " AND Belegnummer2 like '%A''B%'". The booking-text
        /// filter matches either the text or the split name.
        /// </summary>
        private void btnFiltern_Click(object sender, EventArgs e) {
            try {
                select = "";
                if (this.tbxSplitNameFilter.Text != "") {
                    select += " AND StdName like '%" + EscapeSql(tbxSplitNameFilter.Text) + "%'";
                }
                if (this.tbxBeleg2Filter.Text != "") {
                    select += " AND Belegnummer2 like '%" + EscapeSql(tbxBeleg2Filter.Text) + "%'";
                }
                // Index 0 is the blank entry and -1 means nothing is selected. Either one leaves
                // the account unfiltered.
                if (this.cbxBestandFilter.SelectedIndex != 0 && cbxBestandFilter.SelectedIndex != -1) {
                    select += " AND Konto1 = '" + EscapeSql(Convert.ToString(cbxBestandFilter.SelectedItem)) + "'";
                }
                if (this.cbxEAFilter.SelectedIndex != 0 && cbxEAFilter.SelectedIndex != -1) {
                    select += " AND Konto2 = '" + EscapeSql(Convert.ToString(cbxEAFilter.SelectedItem)) + "'";
                }
                if (this.tbxTextFilter.Text != "") {
                    select += " AND (BText like ('%" + EscapeSql(this.tbxTextFilter.Text) + "%') OR StdName like ('%" + EscapeSql(this.tbxTextFilter.Text) + "%')) ";
                }
                if (this.cbxZuwendungFilter.SelectedIndex != 0) {
                    select += " AND Zuwendungsart = '" + EscapeSql(Convert.ToString(cbxZuwendungFilter.SelectedItem)) + "'";
                }
                if (this.tbxBetragFilter.Text != "") {
                    // A comma is turned into a dot and parsed with the invariant culture, so
                    // "12,50" becomes " AND Betrag = 12.5". "1.234,50" turns into "1.234.50",
                    // which fails to parse and ends in the catch block.
                    select += " AND Betrag = " + Double.Parse(tbxBetragFilter.Text.Replace(",", "."), CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture);
                }
                if (this.cbxSteuerFilter.SelectedIndex != 0) {
                    // Any percent sign is stripped from the selected tax text before it is
                    // compared.
                    select += " AND Steuer = '" + EscapeSql(Convert.ToString(cbxSteuerFilter.SelectedItem).Replace("%", "")) + "'";
                }
                if (this.cbxProjektFilter.SelectedIndex != 0) {
                    // Filters by the project's id, not its display text. This relies on
                    // liProject_id being aligned with the combo's positions, which CreateProject
                    // ensures.
                    select += " AND Projekt.PID = '" + Convert.ToInt16(this.project.liProject_id[cbxProjektFilter.SelectedIndex]) + "'";
                }
                FillTable();
                btnAlleAnzeigen.Visible = true;
            }
            catch(Exception ex) {
                MessageBox.Show(ex.Message);
                MessageBox.Show("Bitte auf das Eingabeformat achten.", "Falsche Eingabe", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }
        private void btnAlleAnzeigen_Click(object sender, EventArgs e) {
            this.select = "";
            FillTable();
            btnAlleAnzeigen.Visible = false;
            RefreshFilterInput();
        }
        private void RefreshFilterInput() {
            this.cbxBestandFilter.SelectedIndex = 0;
            this.cbxEAFilter.SelectedIndex = 0;
            this.tbxBeleg2Filter.Text = "";
            this.tbxBetragFilter.Text = "";
            this.tbxTextFilter.Text = "";
            this.cbxProjektFilter.SelectedIndex = 0;
            this.cbxSteuerFilter.SelectedIndex = 0;
            this.cbxZuwendungFilter.SelectedIndex = 0;
        }
        private void btnAdressen_Click(object sender, EventArgs e) {
            OpenAdressManagement();
        }
        /// <summary>
        /// Drop-down handler. It reloads the items from GetAktiveInventory behind a blank first
        /// entry and then restores the previous index by position. The list loaded on close must
        /// therefore keep the same order and count.
        /// </summary>
        private void DataSource_Bestand(object sender, EventArgs e) {
            int current = ((ComboBox)sender).SelectedIndex;
            ((ComboBox)sender).Items.Clear();
            this.account.ClearAccounts();
            this.account.accounts.Add("");
            this.account.GetAktiveInventory();
            for(int i = 0; i < account.accounts.Count; i++) {
                ((ComboBox)sender).Items.Add(account.accounts[i]);
            }
            ((ComboBox)sender).SelectedIndex = current;
        }
        /// <summary>
        /// Close handler. It swaps in the list from GetAktiveInventoryNumber at the same index.
        /// While a split is open, it also writes cbxBestandSplitt's selection to the group,
        /// whichever combo raised the event.
        /// </summary>
        private void DataSource_BestandNr(Object sender, EventArgs e) {
            int current = ((ComboBox)sender).SelectedIndex;
            ((ComboBox)sender).Items.Clear();
            this.account.ClearAccounts();
            this.account.accounts.Add("");
            this.account.GetAktiveInventoryNumber();
            for (int i = 0; i < account.accounts.Count; i++) {
                ((ComboBox)sender).Items.Add(account.accounts[i]);
            }
            ((ComboBox)sender).SelectedIndex = current;
            if (this.parent_id != null) {
                this.booking.Account1 = this.cbxBestandSplitt.SelectedItem.ToString();
                this.booking.Parent_id = parent_id;
                this.booking.UpdateInventory();
                FillTable();
            }
        }
        /// <summary>
        /// Drop-down list for the second account: income, expense and inventory entries in that
        /// order, behind a blank first entry. DataSource_EANr must load its list in the same order
        /// so the restored index points to the same account.
        /// </summary>
        private void DataSource_EA(Object sender, EventArgs e) {
            int current = ((ComboBox)sender).SelectedIndex;
            ((ComboBox)sender).Items.Clear();
            this.account.ClearAccounts();
            this.account.accounts.Add("");
            account.GetAktiveIncome();
            account.GetAktiveExpense();
            account.GetAktiveInventory();
            for (int i = 0; i < account.accounts.Count; i++) {
                ((ComboBox)sender).Items.Add(account.accounts[i]);
            }
            ((ComboBox)sender).SelectedIndex = current;
        }
        private void DataSource_EANr(Object sender, EventArgs e) {
            int current = ((ComboBox)sender).SelectedIndex;
            // The label text is taken before Items.Clear, while the combo still shows the entry
            // from the drop-down list. It is read from the active tab's combo, not from the
            // sender.
            if (current > 0) {
                if (this.tabStandard.SelectedTab == tabStandardEinzel) {
                    this.lblEALang.Text = cbxEA.SelectedItem.ToString();
                } else if (this.tabStandard.SelectedTab == tabStandardSplitt) {
                    this.lblEALangSplitt.Text = cbxEASplitt.SelectedItem.ToString();
                }
            }
            ((ComboBox)sender).Items.Clear();
            this.account.ClearAccounts();
            this.account.accounts.Add("");
            account.GetAktiveIncomeNumber();
            account.GetAktiveExpenseNumber();
            account.GetAktiveInventoryNumber();
            for (int i = 0; i < account.accounts.Count; i++) {
                ((ComboBox)sender).Items.Add(account.accounts[i]);
            }
            ((ComboBox)sender).SelectedIndex = current;
            // Donation handling and address prompts are skipped on the search tab.
            if (this.tabStandard.SelectedTab != tabFilter) {
                CheckDonation(sender, current);
            }
            // When the chosen entry starts with 2220, the active tab's booking text is overwritten
            // with "Tellersammlung". Substring(0, 4) requires the entry to have at least four
            // characters.
            if (current > 0 && ((ComboBox)sender).SelectedItem.ToString().Substring(0, 4) == "2220") {
                if (this.tabStandard.SelectedTab == tabStandardEinzel) {
                    this.tbxText.Text = "Tellersammlung";
                } else if (this.tabStandard.SelectedTab == tabStandardSplitt) {
                    this.tbxTextSplitt.Text = "Tellersammlung";
                }
            }
        }
        /// <summary>
        /// Tabbing into an account combo opens its list, which also raises DropDown and reloads its
        /// items.
        /// </summary>
        private void cbx_KeyUp(object sender, KeyEventArgs e) {
            if (e.KeyCode.ToString() == "Tab") {
                ((ComboBox)sender).DroppedDown = true;
            }
        }
        /// <summary>
        /// First resets donation fields on both tabs, then replaces account.accounts with the
        /// donation account numbers. It compares them with the first four characters of the
        /// selection; an id of 0 or -1 never matches. On the first match it may ask for an address
        /// and then presets the donation type.
        /// </summary>
        private void CheckDonation(Object sender, int id) {
            Boolean linked = false;
            ResetDonationElements();
            account.accounts = new List<string>();
            account.GetAllDonation();
            foreach (string num in account.accounts) {
                if (id != -1 && id != 0) {
                    string temp = ((ComboBox)sender).SelectedItem.ToString().Substring(0, 4);
                    if (temp == num) {
                        linked = true;
                        if (person.Person_id == null) {
                            OpenAdressManagement();
                        }
                        if (this.tabStandard.SelectedTab == this.tabStandardEinzel) {
                            this.lblZuwendung.Text = "Zuwendungsart:*";
                            // For example, 2150 falls in 2100–2199 and selects donation entry 2.
                            // Any value from 2200 to 2300, including 2300, selects entry 1 and
                            // unlocks the combo.
                            if (Convert.ToInt32(temp) >= 2100 && Convert.ToInt32(temp) < 2200) {
                                this.cbxZuwendung.SelectedIndex = 2;
                            }
                            if (Convert.ToInt32(temp) >= 2200 && Convert.ToInt32(temp) <= 2300) {
                                this.cbxZuwendung.SelectedIndex = 1;
                                cbxZuwendung.Enabled = true;
                            }
                            // Booking text is prefilled only when empty, using the donation type
                            // followed by a space. "Geldzuwendung" becomes "Spende " instead.
                            if (this.tbxText.Text == "") {
                                this.tbxText.Text = this.cbxZuwendung.SelectedItem.ToString() + " ";
                                if (cbxZuwendung.SelectedItem.ToString() == "Geldzuwendung") {
                                    tbxText.Text = "Spende ";
                                }
                            }
                            this.btnAdressen.Visible = true;
                        } else if (this.tabStandard.SelectedTab == this.tabStandardSplitt) {
                            this.lblZuwendungSplitt.Text = "Zuwendungsart:*";
                            if (Convert.ToInt32(temp) >= 2100 && Convert.ToInt32(temp) < 2200) {
                                this.cbxZuwendungSplitt.SelectedIndex = 2;
                            }
                            if (Convert.ToInt32(temp) >= 2200 && Convert.ToInt32(temp) <= 2300) {
                                this.cbxZuwendungSplitt.SelectedIndex = 1;
                                cbxZuwendungSplitt.Enabled = true;
                            }
                            if (this.tbxTextSplitt.Text == "") {
                                this.tbxTextSplitt.Text = this.cbxZuwendungSplitt.SelectedItem.ToString() + " ";
                                if (cbxZuwendungSplitt.SelectedItem.ToString() == "Geldzuwendung") {
                                    tbxTextSplitt.Text = "Spende ";
                                }
                            }
                            btnAdressenSplitt.Visible = true;
                        }
                        break;
                    }
                }
            }
            // Choosing a non-donation account discards any address picked earlier.
            if (linked == false) {
                if (person.Person_id != null) {
                    person = new Person();
                }
            }
        }
        /// <summary>
        /// Casts MdiParent to Main, so the form must be an MDI child of Main. Booking_Activated
        /// picks up the result when this form regains focus.
        /// </summary>
        private void OpenAdressManagement() {
            MessageBox.Show("Bitte eine Adresse per Doppelklick auswählen.");
            Main m = (Main)this.MdiParent;
            m.adress.client = this.client;
            m.adress.form = "standard";
            m.DisableAllChilds();
            m.OpenForm(m.adress);
        }
        private void ResetDonationElements() {
            this.lblZuwendung.Text = "Zuwendungsart:";
            this.cbxZuwendung.Enabled = false;
            this.cbxZuwendung.SelectedIndex = 0;
            this.btnAdressen.Visible = false;
            this.btnAdressen.Text = "Adresse hinzufügen";
            this.lblZuwendungSplitt.Text = "Zuwendungsart:";
            this.cbxZuwendungSplitt.Enabled = false;
            this.cbxZuwendungSplitt.SelectedIndex = 0;
            this.btnAdressenSplitt.Visible = false;
            this.btnAdressenSplitt.Text = "Adresse hinzufügen";
        }
        private void StandardBooking_FormClosing(object sender, FormClosingEventArgs e) {
            Main m = (Main)this.MdiParent;
            m.CloseForm(this, e);
        }
        /// <summary>
        /// Called from Booking_Load. On the search tab neither branch matches, so the previous
        /// AcceptButton stays in place.
        /// </summary>
        private void Tab_SelectedIndexChanged(object sender, EventArgs e) {
            if (this.tabStandard.SelectedTab == this.tabStandardEinzel) {
                this.AcceptButton = this.btnSpeichern;
                return;
            }
            if (this.tabStandard.SelectedTab == this.tabStandardSplitt) {
                this.AcceptButton = this.btnSpeichernSplitt;
                return;
            }
        }
        /// <summary>
        /// Reads the id from the BID column of the current row and opens it in a new EditBooking
        /// marked as standard. Both entry tabs are then cleared, which ends any open split without
        /// asking.
        /// </summary>
        private void dgvStandard_CellMouseDoubleClick(object sender, DataGridViewCellMouseEventArgs e) {
            if (dgvStandard.Rows.Count > 0) {
                Main m = (Main)this.MdiParent;
                m.DisableAllChilds();
                m.edit_booking = new EditBooking(); //erstellt neue Instanz für jedes double-click event
                int i = dgvStandard.CurrentCell.RowIndex;
                dgvStandard.CurrentCell = dgvStandard["BID", i];
                m.edit_booking.std_booking.Booking_id = Convert.ToInt64(dgvStandard.CurrentCell.Value);
                m.edit_booking.standard = true;
                m.edit_booking.client = client;
                m.edit_booking.form = this;
                m.DisableAllChilds();
                m.OpenForm(m.edit_booking);
                RefreshAllOfMultipleBooking();
                RefreshSingleBooking();
            }
        }
        private void tbxText_Leave(object sender, EventArgs e) {
            setSelection(sender);
        }
        /// <summary>
        /// Remembers the caret and selection when a text box loses focus. Opening the wildcard
        /// combo moves focus away, and that would otherwise lose this position.
        /// </summary>
        private void setSelection(object sender) {
            tbx = (TextBox)sender;
            selectStart = tbx.SelectionStart;
            selectLength = tbx.SelectionLength;
        }
        /// <summary>
        /// Replaces the remembered selection with the chosen wildcard in the active tab's text box.
        /// Out-of-range values are clamped first: in "abc" with start 1 and length 5, the length
        /// becomes 2, "bc" is removed, the wildcard is inserted at 1, and the caret lands after it.
        /// Resetting the combo to index 0 keeps it from showing the inserted value.
        /// </summary>
        private void cbxPlatzhalter_DropDownClosed(object sender, EventArgs e) {
            ComboBox cbx = (ComboBox)sender;
            if (cbx.SelectedIndex > 0) {
                if (this.tabStandard.SelectedTab == tabStandardEinzel) {
                    tbx = this.tbxText;
                } else {
                    tbx = this.tbxTextSplitt;
                }
                if (tbx.Text.Length < selectStart) {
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
        private void dgvStandard_Sorted(object sender, EventArgs e) {
            sort = dv.Sort.ToString();
        }
        #endregion

        #region Methoden
        private void CreateAccount() {
            this.account.client = client;
        }
        /// <summary>
        /// Puts a blank name and a null id at index 0 before filling. This keeps liProject and
        /// liProject_id aligned, and it makes index 0 mean "no project" in every project combo.
        /// </summary>
        private void CreateProject() {
            project.client = this.client;
            project.liProject = new List<String>();
            project.liProject_id = new List<int?>();
            project.liProject.Add("");
            project.liProject_id.Add(null);
            project.FillProjekt();
            project.FillProjektId();
        }
        /// <summary>
        /// Each save gets a new booking, but it shares this form's project and person references
        /// rather than copies.
        /// </summary>
        private void CreateBooking() {
            booking = new Classes.StandardBooking();
            booking.client = this.client;
            booking.project = this.project;
            booking.person = this.person;
        }
        /// <summary>
        /// Loads all bookings or the filtered set into a new DataView, formats the columns, and
        /// then folds each split group into its first row. The sort expression in sort is reapplied
        /// at the end.
        /// </summary>
        private void FillTable() {
            if (select == "") {
                dv = new DataView(booking.GetBookings().Tables[0]);
            } else {
                dv = new DataView(booking.Filter(select).Tables[0]);
            }
            this.dgvStandard.DataSource = dv;
            this.dgvStandard.Columns["Betrag"].DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
            this.dgvStandard.Columns["Betrag"].DefaultCellStyle.Format = "##,##0.00";
            this.dgvStandard.Columns["Gesamtbetrag"].DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
            this.dgvStandard.Columns["Gesamtbetrag"].DefaultCellStyle.Format = "##,##0.00";
            this.dgvStandard.Columns["Buchungstext"].Width = 250;
            this.dgvStandard.Columns["BID"].Width = 5;
            this.dgvStandard.Columns["parentID"].Width = 5;
            this.dgvStandard.Columns["Gesamtbetrag"].Width = 80;
            this.dgvStandard.Columns["Betrag"].Width = 80;
            this.dgvStandard.Columns["Bestandskonto"].Width = 80;
            this.dgvStandard.Columns["EA"].Width = 80;
            //Buchungstexte der Zeilen mit der selben parentID zusammenführen
            if (dgvStandard.Rows.Count > 1) {
                int j = 0;
                long? pID = null;
                List<int> ids = new List<int>();
                Boolean indi = false;
                // Rows with an empty parentID are left alone. A new parentID makes its row the
                // head j: the split name replaces the head's text, or "Splitt: " is prefixed, and
                // i moves to the next row. Following rows with the same parentID are recorded for
                // removal; their text is appended only when no name was used. For example, three
                // unnamed rows A, B, C in group 7 become "Splitt: A, B, C". This requires a
                // group's rows to be adjacent.
                for (int i = 0; i < dgvStandard.Rows.Count; i++) {
                    if(dgvStandard.Rows[i].Cells["parentID"].Value.ToString() != "") {
                        if (Convert.ToInt64(dgvStandard.Rows[i].Cells["parentID"].Value) != pID) {
                            j = i;
                            pID = Convert.ToInt64(dgvStandard.Rows[i].Cells["parentID"].Value);
                            if(dgvStandard.Rows[j].Cells["StdName"].Value.ToString() != "") {
                                dgvStandard.Rows[j].Cells["Buchungstext"].Value = dgvStandard.Rows[j].Cells["StdName"].Value;
                                indi = true;
                            } else {
                                dgvStandard.Rows[j].Cells["Buchungstext"].Value = "Splitt: " + dgvStandard.Rows[j].Cells["Buchungstext"].Value.ToString();
                                indi = false;
                            }
                            i++;
                        }
                    }
                    if (dgvStandard.Rows.Count > i) {
                        if (dgvStandard.Rows[i].Cells["parentID"].Value.ToString() != "") {
                            if (Convert.ToInt64(dgvStandard.Rows[i].Cells["parentID"].Value) == pID) {
                                if(indi == false) {
                                    dgvStandard.Rows[j].Cells["Buchungstext"].Value += ", " + dgvStandard.Rows[i].Cells["Buchungstext"].Value.ToString();
                                }
                                ids.Add(i);
                            }
                        }
                    }
                }
                // Rows are removed from the highest index down, so the indices still to be removed
                // stay valid.
                for(int i = ids.Count; i > 0; i--) {
                    dgvStandard.Rows.Remove(dgvStandard.Rows[ids[i - 1]]);
                }
            }
            dv.Sort = sort;
        }
        private void ResetParentId() {
            this.parent_id = booking.GetNewParentId();
        }
        /// <summary>
        /// Doubles single quotes so a value can sit inside a quoted filter literal; null yields an
        /// empty string.
        /// </summary>
        private string EscapeSql(string value) {
            return value == null ? "" : value.Replace("'", "''");
        }
        #endregion
    }
}
