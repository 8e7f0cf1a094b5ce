/*
 * Records entries in three ways. Single bookings are saved one at a time. Split bookings are
 * several parts that share a parent id and a total amount. The grid below the tabs can be
 * filtered. Every entry builds a fresh Classes.Booking from the tab's controls, saves it, clears
 * the inputs and reloads the grid through FillTable. A split stays open while parent_id is
 * non-null; date, receipt number, inventory account and total changes are then written to all its
 * parts. Leaving the tab or closing the form first asks whether to finish or delete the open
 * split. Booking_Activated picks up the person chosen in the address form and reloads grid and
 * project lists.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;

namespace Kassenbuch
{
    public partial class Booking : Form
    {
        /// <summary>
        /// The person is read in Booking_Activated and CheckDonation. When its Person_id is set,
        /// the name is appended to the booking text and the person is attached to new bookings
        /// through CreateBooking.
        /// </summary>
        public Classes.Client client = new Classes.Client();
        public Classes.Person person = new Classes.Person();
        /// <summary>
        /// Replaced by CreateBooking before every single entry or split part, so values from the
        /// previous entry are not carried over.
        /// </summary>
        Classes.Booking booking = new Classes.Booking();
        Classes.Project project = new Classes.Project();
        Classes.Account account = new Classes.Account();
        Classes.Global global = new Classes.Global();
        Classes.Tax tax = new Classes.Tax();
        Classes.Donation donation = new Classes.Donation();
        /// <summary>
        /// Extra filter text built by btnFiltern_Click. An empty string makes FillTable load the
        /// unfiltered list.
        /// </summary>
        string select = "";
        /// <summary>
        /// Null while no split is open. ResetParentId sets it on the first saved part and
        /// RefreshAllOfMultipleBooking clears it again. Leave handlers use it to decide whether to
        /// push a changed value to the saved parts.
        /// </summary>
        long? parent_id = null;
        /// <summary>
        /// Parent id of the standard split template being saved alongside the current split. It is
        /// created on the first part saved as standard and cleared together with parent_id.
        /// </summary>
        long? std_parent_id = null;
        DataView dv = new DataView();
        /// <summary>
        /// Sort expression taken from the grid in dgvBuchen_Sorted and reapplied in FillTable, so a
        /// reload keeps the user's column order.
        /// </summary>
        string sort = "";
        /// <summary>
        /// The calendar opened by the last date double-click. It starts as a calendar never placed
        /// on the form, so the Visible = false calls in the date handlers do nothing visible before
        /// the first double-click.
        /// </summary>
        MonthCalendar calendarKalender = new MonthCalendar();



        public Booking()
        {
            InitializeComponent();
        }

        /// <summary>
        /// The order matters. CreateBooking must run before Leave_Beleg because Leave_Beleg asks
        /// the booking for the next receipt number. The combo lists are then filled with a blank
        /// first entry, which index 0 stands for throughout the form.
        /// </summary>
        private void Booking_Load(object sender, EventArgs e)
        {
            CreateBooking();
            CreateAccount();
            // The single tab is selected while loading, so Leave_Beleg fills tbxBeleg with the
            // next number and copies it into tbxBelegSplitt.
            Leave_Beleg(tbxBeleg, e);
            Leave_Beleg(tbxBelegSplitt, e);
            DataSource_BestandNr(cbxBestand, e);
            DataSource_BestandNr(cbxBestandSplitt, e);
            DataSource_BestandNr(cbxBestandFilter, e);
            DataSource_EANr(cbxEA, e);
            DataSource_EANr(cbxEAFilter, e);
            DataSource_EANr(cbxEASplitt, e);
            // Selects the blank first entry so the filter starts without account conditions.
            cbxBestandFilter.SelectedIndex = 0;
            cbxEAFilter.SelectedIndex = 0;
            CreateProject();
            // Each combo gets its own copy of the list. Combos bound to one shared list would
            // share a single current position, so choosing a project on one tab would change the
            // others.
            cbxProjekt.DataSource = new List<string>(project.liProject);
            cbxProjektSplitt.DataSource = new List<string>(project.liProject);
            cbxProjektFilter.DataSource = new List<string>(project.liProject);
            // Day and month come from today, while the year is always the client's booking year.
            tbxDatum.Text = DateTime.Now.ToString("dd.MM.") + client.Booking_year;
            tbxDatumSplitt.Text = DateTime.Now.ToString("dd.MM.") + client.Booking_year;

            // AddYears turns 29 February into the 28th when the booking year has no leap day.
            DateTime date = DateTime.Today.AddYears(client.Booking_year - DateTime.Today.Year);
            clDatum.SetDate(date);
            clDatumSplitt.SetDate(date);
            clDatumFilter.SetDate(date);
            cbxSteuer.DataSource = tax.GetTaxList();
            cbxSteuerFilter.DataSource = tax.GetTaxList();
            cbxSteuerSplitt.DataSource = tax.GetTaxList();
            cbxZuwendung.DataSource = donation.GetDonationList();
            cbxZuwendungFilter.DataSource = donation.GetDonationList();
            cbxZuwendungSplitt.DataSource = donation.GetDonationList();

            // Resets both entry tabs, fetches a receipt number and sets the Enter-key button for
            // the selected tab.
            RefreshSingleBooking();
            RefreshAllOfMultipleBooking();
            Tab_SelectedIndexChanged(tabBuchen, e);
            cbxPlatzhalter.DataSource = global.liWildcards;
            cbxPlatzhalterSplitt.DataSource = global.liWildcards;

        }
        /// <summary>
        /// Runs every time the form regains focus, for example after the address or edit form
        /// closes. Grid and project lists are reloaded because those forms may have changed the
        /// data.
        /// </summary>
        private void Booking_Activated(object sender, EventArgs e)
        {
            CreateAccount();
            FillTable();
            // The chosen projects are kept, so a project picked before the address list stays.
            object projekt = cbxProjekt.SelectedItem, projektSplitt = cbxProjektSplitt.SelectedItem, projektFilter = cbxProjektFilter.SelectedItem;
            CreateProject();
            cbxProjekt.DataSource = new List<string>(project.liProject);
            cbxProjektSplitt.DataSource = new List<string>(project.liProject);
            cbxProjektFilter.DataSource = new List<string>(project.liProject);
            cbxProjekt.SelectedItem = projekt;
            cbxProjektSplitt.SelectedItem = projektSplitt;
            cbxProjektFilter.SelectedItem = projektFilter;
            // The receipt number is fetched again only when no split is open and no person has
            // been chosen. Otherwise the number already in the boxes stays.
            if (parent_id == null && person.Person_id == null) RefreshBookingNumber();
            if (person.Person_id != null)
            {
                // The Contains check keeps repeated activations from appending the same name
                // twice. Focus then moves to the next field the user has to fill.
                if (tabBuchen.SelectedTab == tabBuchenEinzel && !tbxText.Text.Contains(person.First_name + " " + person.Family_name)){
                    tbxText.Text += person.First_name + " " + person.Family_name;
                    btnAdressen.Text = "Adresse ändern";
                    tbxBetrag.Focus();
                }
                if (tabBuchen.SelectedTab == TabBuchenSplitt && !tbxTextSplitt.Text.Contains(person.First_name + " " + person.Family_name))
                {
                    tbxTextSplitt.Text += person.First_name + " " + person.Family_name;
                    btnAdressenSplitt.Text = "Adresse ändern";
                    tbxTextSplitt.Focus();
                }


            }
        }

        /// <summary>
        /// Only links the account object to the client. The lists themselves are loaded each time a
        /// dropdown opens.
        /// </summary>
        private void CreateAccount()
        {
            account.client = client;
        }
        /// <summary>
        /// Index 0 of both lists is a blank entry with a null id. So project combo index 0 means no
        /// project, and liProject_id[i] belongs to liProject[i], which btnFiltern_Click relies on.
        /// </summary>
        private void CreateProject()
        {
            project.client = client;
            project.liProject = new List<string>();
            project.liProject_id = new List<int?>();
            project.liProject.Add("");
            project.liProject_id.Add(null);
            project.FillProjekt();
            project.FillProjektId();
        }
        /// <summary>
        /// A new object is needed because Tax and Project_id are only assigned when a non-blank
        /// entry is chosen. A reused object would keep the previous entry's values.
        /// </summary>
        private void CreateBooking()
        {
            booking = new Classes.Booking();
            booking.client = client;
            booking.person = person;
            booking.project = project;
        }

        /// <summary>
        /// Template for a standard booking, linked to the same client, person and project as normal
        /// bookings.
        /// </summary>
        private Classes.StandardBooking CreateStandardBooking() 
        {
            var std_booking = new Classes.StandardBooking();
            std_booking.client = client;
            std_booking.person = person;
            std_booking.project = project;
            return std_booking;
        }

        /// <summary>
        /// Both receipt boxes get the same next number, so the single and split tabs start in
        /// agreement.
        /// </summary>
        private void RefreshBookingNumber()
        {
            tbxBeleg.Text = booking.GetBookingNumber().ToString();
            tbxBelegSplitt.Text = booking.GetBookingNumber().ToString();
        }


        /// <summary>
        /// The grid shows either all records from GetBookings or those matching select. The column
        /// names configured below must exist in both results.
        /// </summary>
        private void FillTable()
        {
            if (select == "")
            {
                dv = new DataView(booking.GetBookings().Tables[0]);
            }
            else
            {
                dv = new DataView(booking.Filter(select).Tables[0]);
            }

            dv.Sort = sort;
            dgvBuchen.DataSource = dv;
            // The smallest width hides BID and storniert but keeps their values. BID is read when a row is
            // double-clicked.
            dgvBuchen.Columns["BID"].Width = 5;
            dgvBuchen.Columns["storniert"].Width = 5;
            dgvBuchen.Columns["Betrag"].DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
            dgvBuchen.Columns["Betrag"].DefaultCellStyle.Format = "##,##0.00";
            dgvBuchen.Columns["Buchungstext"].Width = 250;
            dgvBuchen.Columns["Betrag"].Width = 80;
            dgvBuchen.Columns["Bestandskonto"].Width = 80;
            dgvBuchen.Columns["EA"].Width = 80;
            
            
        }
        /// <summary>
        /// Called once per split, on its first part. Every later part reuses the id.
        /// </summary>
        private void ResetParentId()
        {
            parent_id = booking.GetNewParentId();
        }

        private DataSet replaceWildcards(DataSet ds)
        {
            var glob = new Classes.Global();
            var wildcards = glob.liWildcards;
            var rows = ds.Tables[0];
            string text;
            DateTime date;
            int lastMonth;
            DateTime lastMonthDate;
            foreach (DataRow row in rows.Rows)
            {
                text = row["BText"].ToString();
                date = Convert.ToDateTime(row["Datum"]);

                // January wraps to 12. A row dated in January therefore gives "12" for
                // @BU_VORMONAT@. lastMonthDate keeps the row's year, which does not matter because
                // only its month is formatted.
                lastMonth = (date.Month - 1 == 0) ? 12 : date.Month - 1;

                lastMonthDate = new DateTime(date.Year, lastMonth, 1, 0, 0, 0);
                foreach (var wildcard in wildcards) 
                {
                    var oldtext = wildcard;
                    var replacementText = "";
                    switch (wildcard)
                    {
                        case "@BU_MONAT@":
                            replacementText = date.ToString("MM");
                            break;

                        case "@BU_VORMONAT@":
                            replacementText = lastMonthDate.ToString("MM");
                            break;
                        case "@BU_JAHR@":
                            replacementText = date.ToString("yyyy");
                            break;
                        default:
                            break;
                    }
                    text = text.Replace(oldtext, replacementText);
                }

                row["BText"] = text;
            }
            return ds;
        }

        /// <summary>
        /// Saves one part of a split booking. The first part opens the split. Later parts reuse
        /// parent_id, so date, receipt number, inventory account and total stay as entered.
        /// </summary>
        private void btnHinzufügen_Click(object sender, EventArgs e)
        {
            if (MoreThanMaxBookings()) return;
            try
            {
                CreateBooking();
                if (parent_id == null)
                {
                    ResetParentId();
                    // The user is asked at most once per split whether to also store it as a
                    // standard split. The checkbox is then locked so all parts follow the same
                    // choice.
                    if (!ckbStandardSplitt.Checked)
                    {
                        DialogResult result = MessageBox.Show("Soll die Splittbuchung auch als Standardsplitt gespeichert werden?", "Standard anlegen", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2);
                        if (result == DialogResult.Yes) 
                        {
                            ckbStandardSplitt.Checked = true;
                        }
                        ckbStandardSplitt.Enabled = false;
                    }
                }
                booking.Parent_id = parent_id;
                // Unparsable date, number or amount text becomes null. booking.error then decides
                // whether the part is saved or the fields are marked red.
                if (global.IsDate(tbxDatumSplitt.Text))
                {
                    booking.Booking_date = Convert.ToDateTime(tbxDatumSplitt.Text);
                }
                else
                {
                    booking.Booking_date = null;
                }
                if (global.IsNumber64(tbxBelegSplitt.Text))
                {
                    booking.Booking_number = Convert.ToInt64(tbxBelegSplitt.Text);

                }
                else
                {
                    booking.Booking_number = null;
                }
                booking.Booking_number2 = tbxBeleg2Splitt.Text;
                // SelectedItem is null when nothing is selected, so ToString throws. The catch
                // below then shows the format message.
                booking.Account1 = cbxBestandSplitt.SelectedItem.ToString();
                booking.Account2 = cbxEASplitt.SelectedItem.ToString();

                if (global.IsDouble(tbxGesamtBetragSplitt.Text))
                {
                    booking.Total = Convert.ToDouble(tbxGesamtBetragSplitt.Text);
                }
                else
                {
                    booking.Total = null;
                }
                booking.Donation = cbxZuwendungSplitt.SelectedItem.ToString();
                booking.Booking_text = tbxTextSplitt.Text;
                if (global.IsDouble(tbxBetragSplitt.Text))
                {
                    booking.Figure = Convert.ToDouble(tbxBetragSplitt.Text);
                }
                else
                {
                    booking.Figure = null;
                }
                if (cbxSteuerSplitt.SelectedIndex != 0)
                {
                    booking.Tax = cbxSteuerSplitt.SelectedItem.ToString();
                }
                if (cbxProjektSplitt.SelectedIndex != 0)
                {
                    // The position in the project combo is stored as Project_id.
                    booking.Project_id = Convert.ToInt16(cbxProjektSplitt.SelectedIndex);
                }
                if (booking.error)
                {
                    MissedInfoMultiple();
                }
                else
                {
                    if (booking.info_msg.Count > 0) ShowInfo();

                    // "Alle buchen" stays disabled until RefreshAllOfMultipleBooking ends the
                    // split, so an unfinished split cannot be booked.
                    btnBuchen.Enabled = false;

                    // Parent_id is assigned again before each later step, so every step works on
                    // the current split whatever the previous call left in it.
                    booking.Parent_id = parent_id;
                    booking.SetBooking();
                    booking.Parent_id = parent_id;

                    if (ckbStandardSplitt.Checked) SaveStandardMultipleBooking();
                    booking.Parent_id = parent_id;
                    // Only the per-part fields are cleared, then the remainder is shown.
                    // RefreshRemainder may end the whole split when the total is reached.
                    RefreshMultipleBooking();
                    booking.Parent_id = parent_id;
                    RefreshAccountList();
                    booking.Parent_id = parent_id;
                    RefreshRemainder();
                    FillTable();

                }

            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message);
                MessageBox.Show("Bitte auf das Eingabeformat achten!", "Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error);
                MissedInfoMultiple();
            }
        }

        /// <summary>
        /// Saves the current part as part of a standard split. The template parts are grouped by
        /// std_parent_id, not by the parent id of the real bookings. Date and receipt number are
        /// not stored in the template.
        /// </summary>
        private void SaveStandardMultipleBooking() {
            var std_booking = CreateStandardBooking();

            if (std_parent_id == null)
            {
                std_parent_id = std_booking.GetNewParentId();
            }
            std_booking.Parent_id = std_parent_id;
            std_booking.Booking_number2 = tbxBeleg2Splitt.Text;
            std_booking.Account1 = cbxBestandSplitt.SelectedItem.ToString();
            std_booking.Account2 = cbxEASplitt.SelectedItem.ToString();
            std_booking.Donation = cbxZuwendungSplitt.SelectedItem.ToString();
            std_booking.Total = Convert.ToDouble(tbxGesamtBetragSplitt.Text);
            std_booking.Booking_text = tbxTextSplitt.Text;
            if (global.IsDouble(tbxBetragSplitt.Text))
            {
                std_booking.Figure = Convert.ToDouble(tbxBetragSplitt.Text);
            }
            else
            {
                std_booking.Figure = null;
            }
            if (cbxSteuerSplitt.SelectedIndex != 0)
            {
                std_booking.Tax = cbxSteuerSplitt.SelectedItem.ToString();
            }
            if (cbxProjektSplitt.SelectedIndex != 0)
            {
                std_booking.Project_id = Convert.ToInt16(cbxProjektSplitt.SelectedIndex);
            }
            std_booking.SetBooking();
        }

        /// <summary>
        /// Shows what is left of the total after the saved parts. With German culture settings,
        /// 1234.5 appears as 1.234,50. A negative remainder only warns. Exactly zero offers to
        /// close the split. For example, total 100 with parts 60 and 40 gives 0, and answering Yes
        /// clears parent_id and all split inputs.
        /// </summary>
        private void RefreshRemainder()
        {
            tbxRestSplitt.Text = booking.CalculateRemainder().ToString("##,##0.00");
            if (booking.CalculateRemainder() < 0) { MessageBox.Show("Achtung der Gesamtbetrag wurde überschritten.", "Gesamtbetrag überschritten", MessageBoxButtons.OK, MessageBoxIcon.Warning); }
            if (booking.CalculateRemainder() == 0) 
            {
                DialogResult result = MessageBox.Show("Achtung der Gesamtbetrag wurde erreicht.\r\nSplittbuchung jetzt abschließen", "Gesamtbetrag erreicht", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1);
                if (result == DialogResult.Yes)
                {
                    RefreshAllOfMultipleBooking();
                }
            }
        }

        /// <summary>
        /// Clears only the fields that differ between parts. Date, receipt number, inventory
        /// account, total and the standard checkbox stay for the next part. The person is
        /// discarded, so each part needs its own address.
        /// </summary>
        private void RefreshMultipleBooking()
        {
            tbxBeleg2Splitt.Text = "";
            tbxTextSplitt.Text = "";
            tbxBetragSplitt.Text = "";
            tbxDatumSplitt.BackColor = global.stdColor;
            tbxBelegSplitt.BackColor = global.stdColor;
            cbxBestandSplitt.BackColor = global.stdColor;
            cbxEASplitt.BackColor = global.stdColor;
            tbxBetragSplitt.BackColor = global.stdColor;
            tbxTextSplitt.BackColor = global.stdColor;
            cbxSteuerSplitt.SelectedIndex = 0;
            cbxProjektSplitt.SelectedIndex = 0;
            cbxEASplitt.SelectedIndex = 0;
            cbxZuwendungSplitt.Enabled = false;
            lblEALangSplitt.Text = "";
            person = new Classes.Person();
        }

        /// <summary>
        /// Ends the split. Both parent ids return to null, a new receipt number is fetched, the
        /// standard checkbox is unlocked and "Alle buchen" is enabled again.
        /// </summary>
        private void RefreshAllOfMultipleBooking()
        {
            tbxBeleg2Splitt.Text = "";
            tbxTextSplitt.Text = "";
            tbxBetragSplitt.Text = "";
            tbxGesamtBetragSplitt.Text = "";
            tbxRestSplitt.Text = "";
            tbxDatumSplitt.BackColor = global.stdColor;
            tbxBelegSplitt.BackColor = global.stdColor;
            cbxBestandSplitt.BackColor = global.stdColor;
            cbxEASplitt.BackColor = global.stdColor;
            tbxBetragSplitt.BackColor = global.stdColor;
            tbxTextSplitt.BackColor = global.stdColor;
            tbxGesamtBetragSplitt.BackColor = global.stdColor;
            cbxBestandSplitt.SelectedIndex = 0;
            cbxEASplitt.SelectedIndex = 0;
            cbxZuwendungSplitt.SelectedIndex = 0;
            cbxSteuerSplitt.SelectedIndex = 0;
            cbxProjektSplitt.SelectedIndex = 0;
            cbxZuwendungSplitt.Enabled = false;
            ckbStandardSplitt.Enabled = true;
            ckbStandardSplitt.Checked = false;
            RefreshBookingNumber();
            person = new Classes.Person();
            parent_id = null;
            std_parent_id = null;
            btnBuchen.Enabled = true;
            tbxDatumSplitt.Focus();
           
        }

        /// <summary>
        /// Marks every required split field red, not only the failing ones. It then lists
        /// booking.error_msg numbered from 1, for example "[1] " followed by the first message.
        /// </summary>
        private void MissedInfoMultiple()
        {
            tbxDatumSplitt.BackColor = global.alertColor;
            tbxBelegSplitt.BackColor = global.alertColor;
            cbxBestandSplitt.BackColor = global.alertColor;
            cbxEASplitt.BackColor = global.alertColor;
            tbxBetragSplitt.BackColor = global.alertColor;
            tbxTextSplitt.BackColor = global.alertColor;
            tbxGesamtBetragSplitt.BackColor = global.alertColor;
            string error_string = "Angaben unvollständig!" + "\r\n" + "\r\n";
            int i = 0;
            foreach (var error in booking.error_msg)
            {
                i++;
                error_string += "[" + i + "] " + error + "\r\n";
            }

            MessageBox.Show(error_string, "Unvollständig", MessageBoxButtons.OK, MessageBoxIcon.Error);
        }


        /// <summary>
        /// Only has an effect while a split is open. The second receipt number typed in the split
        /// tab is then written to every part with the same parent id.
        /// </summary>
        private void tbxBeleg2Splitt_Leave(object sender, EventArgs e)
        {
            if (parent_id != null)
            {
                booking.Booking_number2 = tbxBeleg2Splitt.Text;
                booking.Parent_id = parent_id;
                booking.UpdateBookingNumber2();
                FillTable();
            }
        }

        /// <summary>
        /// While a split is open, a valid total is written to all parts and the remainder is
        /// recalculated. An invalid total shows an error and returns focus to the box.
        /// </summary>
        private void tbxGesamtBetragSplitt_Leave(object sender, EventArgs e)
        {
            if (parent_id != null)
            {
                if (global.IsDouble(tbxGesamtBetragSplitt.Text))
                {
                    booking.Total = Convert.ToDouble(tbxGesamtBetragSplitt.Text);
                    booking.Parent_id = parent_id;
                    booking.UpdateTotal();
                    FillTable();
                    RefreshRemainder();
                }
                else
                {
                    booking.Total = null;
                    MessageBox.Show("Es wurde kein korrekter Gesamtbetrag angegeben.", "Unvollständig", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    tbxGesamtBetragSplitt.Focus();
                }
            }
        }

        /// <summary>
        /// Returns true when the form may leave the split tab or close. With no open split that is
        /// immediate. If the user chooses to complete the split, false is returned. Otherwise all
        /// saved parts and their booking persons are deleted and the split is reset.
        /// </summary>
        private bool CheckMultipleFinish()
        {
            if (parent_id != null)
            {
                DialogResult result = MessageBox.Show("Die Splittbuchung ist unvollständig. Wenn Sie fortfahren werden alle bisher angelegten Teilbuchungen wieder gelöscht. Splittbuchung vervollständigen?", "Unvollständig", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1);
                if (result == DialogResult.Yes)
                {

                    return false;
                }
                else
                {
                    booking.Parent_id = parent_id;
                    booking.DeleteMultiple();
                    person.DeleteBookingPersons();
                    RefreshAllOfMultipleBooking();
                    FillTable();
                    return true;

                }
            }
            return true;
        }
        /// <summary>
        /// Before the first part, the whole split tab is cleared. During a split, only the part
        /// being typed is discarded and the saved parts stay.
        /// </summary>
        private void btnVerwerfenSplitt_Click(object sender, EventArgs e)
        {
            if (parent_id == null)
                RefreshAllOfMultipleBooking();
            if (parent_id != null)
                RefreshMultipleBooking();
        }
        /// <summary>
        /// Cancelling Deselecting keeps the split tab selected while an unfinished split is kept.
        /// </summary>
        private void tabBuchen_Deselecting(object sender, TabControlCancelEventArgs e)
        {
            if (!CheckMultipleFinish())
            {
               
                e.Cancel = true;
            }
        }

        /// <summary>
        /// Saves one single booking. It follows the same steps as a split part but without a parent
        /// id, and the input fields are reset right after saving.
        /// </summary>
        private void btnErfassen_Click(object sender, EventArgs e)
        {
            if (MoreThanMaxBookings()) return;
            try
            {
                CreateBooking();
                if (global.IsDate(tbxDatum.Text))
                {
                    booking.Booking_date = Convert.ToDateTime(tbxDatum.Text);
                }
                else
                {
                    booking.Booking_date = null;
                }
                if (global.IsNumber64(tbxBeleg.Text))
                {
                    booking.Booking_number = Convert.ToInt64(tbxBeleg.Text);

                }
                else
                {
                    booking.Booking_number = null;
                }
                booking.Booking_number2 = tbxBeleg2.Text;
                booking.Account1 = cbxBestand.SelectedItem.ToString();
                booking.Account2 = cbxEA.SelectedItem.ToString();
                booking.Donation = cbxZuwendung.SelectedItem.ToString();
                booking.Booking_text = tbxText.Text;
                if (global.IsDouble(tbxBetrag.Text))
                {
                    booking.Figure = Convert.ToDouble(tbxBetrag.Text);
                }
                else
                {
                    booking.Figure = null;
                }

                if (cbxSteuer.SelectedIndex != 0)
                {
                    booking.Tax = cbxSteuer.SelectedItem.ToString();
                }
                if (cbxProjekt.SelectedIndex != 0)
                {
                    booking.Project_id = Convert.ToInt16(cbxProjekt.SelectedIndex);
                }
                if (booking.error)
                {
                    MissedInfoSingle();
                }
                else
                {
                    // Info messages are only warnings. The booking is still saved after they are
                    // shown.
                    if (booking.info_msg.Count > 0) ShowInfo();
                    booking.SetBooking();
                    if (ckbStandard.Checked) SaveStandardSingleBooking();
                    RefreshSingleBooking();              
                    RefreshAccountList();

                    FillTable();

                }
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message);
                MessageBox.Show("Bitte auf das Eingabeformat achten!", "Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error);
                MissedInfoSingle();
            }
        }

        /// <summary>
        /// The template keeps accounts, donation type, text, amount, tax and project but no date or
        /// receipt number.
        /// </summary>
        private void SaveStandardSingleBooking() {
            var std_booking = CreateStandardBooking();

            std_booking.Booking_number2 = tbxBeleg2.Text;
            std_booking.Account1 = cbxBestand.SelectedItem.ToString();
            std_booking.Account2 = cbxEA.SelectedItem.ToString();
            std_booking.Donation = cbxZuwendung.SelectedItem.ToString();
            std_booking.Booking_text = tbxText.Text;
            if (global.IsDouble(tbxBetrag.Text))
            {
                std_booking.Figure = Convert.ToDouble(tbxBetrag.Text);
            }
            else
            {
                std_booking.Figure = null;
            }

            if (cbxSteuer.SelectedIndex != 0)
            {
                std_booking.Tax = cbxSteuer.SelectedItem.ToString();
            }
            if (cbxProjekt.SelectedIndex != 0)
            {
                std_booking.Project_id = Convert.ToInt16(cbxProjekt.SelectedIndex);
            }
            std_booking.SetBooking();
        }

        private void btnVerwerfen_Click(object sender, EventArgs e)
        {
            RefreshSingleBooking();
        }

        /// <summary>
        /// Resets the single tab. It also writes a fresh receipt number into both tabs' boxes and
        /// drops the chosen person.
        /// </summary>
        private void RefreshSingleBooking()
        {
            tbxBeleg2.Text = "";
            tbxText.Text = "";
            tbxBetrag.Text = "";
            tbxDatum.BackColor = global.stdColor;
            tbxBeleg.BackColor = global.stdColor;
            cbxBestand.BackColor = global.stdColor;
            cbxEA.BackColor = global.stdColor;
            tbxBetrag.BackColor = global.stdColor;
            tbxText.BackColor = global.stdColor;
            cbxEA.SelectedIndex = 0;
            cbxZuwendung.SelectedIndex = 0;
            cbxSteuer.SelectedIndex = 0;
            cbxProjekt.SelectedIndex = 0;
            cbxZuwendung.Enabled = false;
            ckbStandard.Checked = false;
            tbxDatum.Focus();
            lblEALang.Text = "";
            RefreshBookingNumber();
            person = new Classes.Person();
        }

        /// <summary>
        /// Marks all required single-booking fields red and lists the collected error messages in
        /// one dialog.
        /// </summary>
        private void MissedInfoSingle()
        {
            tbxDatum.BackColor = global.alertColor;
            tbxBeleg.BackColor = global.alertColor;
            cbxBestand.BackColor = global.alertColor;
            cbxEA.BackColor = global.alertColor;
            tbxBetrag.BackColor = global.alertColor;
            tbxText.BackColor = global.alertColor;
            string error_string = "Angaben unvollständig!" + "\r\n" + "\r\n";
            int i = 0;
            foreach (var error in booking.error_msg)
            {
                i++;
                error_string += "[" + i + "] " + error + "\r\n";
            }

            MessageBox.Show(error_string, "Unvollständig", MessageBoxButtons.OK, MessageBoxIcon.Error);
        }

        /// <summary>
        /// Builds a condition string in which every part starts with AND, beginning with the
        /// restriction to records not yet booked. Text values have single quotes doubled. A
        /// non-numeric receipt number, amount or date throws and shows the format message.
        /// </summary>
        private void btnFiltern_Click(object sender, EventArgs e)
        {
            try
            {
                select = "AND gebucht = false ";
                if (tbxBelegFilter.Text != "")
                {
                    select += " AND Belegnummer = " + Convert.ToInt64(tbxBelegFilter.Text);
                }
                if (tbxBeleg2Filter.Text != "")
                {
                    select += " AND Belegnummer2 like '%" + tbxBeleg2Filter.Text.Replace("'", "''") + "%'";
                }
                // Only these two combos are also checked for -1, which means nothing is selected.
                if (cbxBestandFilter.SelectedIndex != 0 && cbxBestandFilter.SelectedIndex != -1)
                {
                    select += " AND Konto1 = '" + cbxBestandFilter.SelectedItem + "'";
                }
                if (cbxEAFilter.SelectedIndex != 0 && cbxEAFilter.SelectedIndex != -1)
                {
                    select += " AND Konto2 = '" + cbxEAFilter.SelectedItem + "'";
                }
                if (tbxTextFilter.Text != "")
                {
                    select += " AND BText like ('%" + tbxTextFilter.Text.Replace("'", "''") + "%') ";
                }
                if (cbxZuwendungFilter.SelectedIndex != 0)
                {
                    select += " AND Zuwendungsart = '" + Convert.ToString(cbxZuwendungFilter.SelectedItem) + "'";
                }
                if (tbxBetragFilter.Text != "")
                {
                    // The comma is turned into a dot and parsed invariantly, so "12,5" becomes
                    // "12.5". Text with thousands separators such as "1.234,50" fails to parse.
                    select += " AND Betrag = " + Convert.ToDouble(tbxBetragFilter.Text.Replace(",", "."), CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture);
                }
                if (cbxSteuerFilter.SelectedIndex != 0)
                {
                    // A percent sign in the chosen tax entry is removed before comparing.
                    select += " AND Steuer = '" + Convert.ToString(cbxSteuerFilter.SelectedItem).Replace("%", "") + "'";
                }
                if (cbxProjektFilter.SelectedIndex != 0)
                {
                    // The project condition uses the id list, which runs parallel to the names
                    // through the blank first entry.
                    select += " AND Projekt.PID = '" + Convert.ToInt16(project.liProject_id[cbxProjektFilter.SelectedIndex]) + "'";
                }
                if (tbxDatumFilter.Text != "")
                {
                    DateTime date = Convert.ToDateTime(tbxDatumFilter.Text);
                    // Written as a #month/day/year# literal. A date of day 5 and month 3 becomes
                    // #3/5/ followed by the year.
                    select += " AND Datum  = #" + date.Month + "/" + date.Day + "/" + date.Year + "# ";
                }

                FillTable();
                btnAlleAnzeigen.Visible = true;


            }
            catch (Exception x)
            {
                MessageBox.Show(x.Message);
                MessageBox.Show("Bitte auf das Eingabeformat achten.", "Falsche Eingabe", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Removes the filter, shows all records again and empties the filter inputs.
        /// </summary>
        private void btnAlleAnzeigen_Click(object sender, EventArgs e)
        {
            select = "";
            FillTable();
            btnAlleAnzeigen.Visible = false;
            RefreshFilterInput();
        }

        private void RefreshFilterInput()
        {
            cbxBestandFilter.SelectedIndex = 0;
            cbxEAFilter.SelectedIndex = 0;
            tbxBelegFilter.Text = "";
            tbxBeleg2Filter.Text = "";
            tbxBetragFilter.Text = "";
            tbxDatumFilter.Text = "";
            tbxTextFilter.Text = "";
            cbxProjektFilter.SelectedIndex = 0;
            cbxSteuerFilter.SelectedIndex = 0;
            cbxZuwendungFilter.SelectedIndex = 0;
        }

        /// <summary>
        /// Only the test and training clients are limited, to 50 records. With 49 existing the next
        /// entry makes 50 and is allowed. With 50 existing, 51 would exceed the limit and the entry
        /// is refused.
        /// </summary>
        private bool MoreThanMaxBookings() {
            if (booking.CountBookings() + 1 > 50 && (client.Client_ident == client.test_client || client.Client_ident == client.training_client)) {
                MessageBox.Show("Die maximale Anzahl an Buchungen würde überschritten werden.\r\n Es können keine weiteren Buchungen hinzugefügt werden.", "Maximale Buchungsanzahl erreicht", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return true;
            }
            return false;
        }


        /// <summary>
        /// Assumes the form is an MDI child of Main. Any other parent makes the cast throw, and no
        /// parent makes main null.
        /// </summary>
        private void btnÖffnen_Click(object sender, EventArgs e)
        {
            var frm = MdiParent;
            var main = (Main)frm;
            main.standard.client = client;
            main.OpenForm(main.standard);
        }

        /// <summary>
        /// Books every listed record after confirmation. The button is disabled while a split is
        /// open.
        /// </summary>
        private void btnBuchen_Click(object sender, EventArgs e)
        {
            DialogResult result = MessageBox.Show("Alle Datensätze buchen?", "Buchen", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1);
            if(result == DialogResult.Yes)
            { 
                booking.BookAll();
                FillTable();
                MessageBox.Show("Es wurden alle Datensätze gebucht. Die Buchungen sind im Menü 'Gebucht' zu finden." , "Gebucht", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
            }
        }

        private void btnAdressen_Click(object sender, EventArgs e)
        {
            OpenAdressManagement();
        }

        /// <summary>
        /// Asks the main window to reload its account list after a booking has been saved.
        /// </summary>
        private void RefreshAccountList() {
            var frm = MdiParent;
            var main = (Main)frm;
            main.SetAccountList();
        }

        /// <summary>
        /// Lists booking.info_msg numbered from 1 in one warning dialog.
        /// </summary>
        private void ShowInfo()
        {
            string error_string = "Hinweis" + "\r\n" + "\r\n";
            int i = 0;
            foreach (var error in booking.info_msg)
            {
                i++;
                error_string += "[" + i + "] " + error + "\r\n";
            }

            MessageBox.Show(error_string, "Achtung", MessageBoxButtons.OK, MessageBoxIcon.Warning);
        }

        /// <summary>
        /// Opens the calendar that belongs to the selected tab and remembers the text box that was
        /// double-clicked. clKalender_DateSelected writes the picked date into that box.
        /// </summary>
        private void Datum_DoubleClick(object sender, EventArgs e)
        {
            if (tabBuchen.SelectedTab == tabBuchenEinzel)
            {
                calendarKalender = clDatum;
                clDatum.Visible = true;
            }
            if (tabBuchen.SelectedTab == TabBuchenSplitt)
            {
                calendarKalender = clDatumSplitt;
                clDatumSplitt.Visible = true;
            }
            if (tabBuchen.SelectedTab == TabBuchenFilter)
            {
                calendarKalender = clDatumFilter;
                clDatumFilter.Visible = true;
            }

            boxDatum = (TextBox)sender;

           
        }
        /// <summary>
        /// Reads the remembered calendar, not the sender. Day and month are padded to two digits,
        /// so day 5 of month 3 becomes "05.03." followed by the year. CheckDate then validates the
        /// result.
        /// </summary>
        private void clKalender_DateSelected(object sender, DateRangeEventArgs e) 
        {
            string monat, tag;
            int Imonat = calendarKalender.SelectionStart.Month;
            monat = Imonat.ToString();
            if(monat.Length < 2)
            {
                monat = "0" + monat;
            }
            int Itag = calendarKalender.SelectionStart.Day;
            tag = Itag.ToString();
            if(tag.Length < 2)
            {
                tag = "0" + tag;
            }
            boxDatum.Text = tag + "." + monat + "." + calendarKalender.SelectionStart.Year;
            calendarKalender.Visible = false;
            CheckDate(boxDatum);
        }
        private void Datum_Click(object sender, EventArgs e)
        {
            calendarKalender.Visible = false;
        }


        /// <summary>
        /// While the calendar is open, focus moves to it and validation is left to
        /// clKalender_DateSelected.
        /// </summary>
        private void Datum_Leave(object sender, EventArgs e)
        {
            if (calendarKalender.Visible == false)
            {
                CheckDate(sender);
            }
            
        }

        /// <summary>
        /// Normalises a typed date and checks it. "5.3.24" with booking year 2024 becomes
        /// "05.03.2024". Digits only are split by position, so "050324" and "05032024" both become
        /// "05.03.2024". Dotted input without three parts becomes "..", which then fails to parse.
        /// Any other input is left as typed and only checked by Convert.ToDateTime.
        /// </summary>
        private void CheckDate(object sender) 
        {
            boxDatum = (TextBox)sender;
            
            string input = boxDatum.Text;
            string day = "";
            string month = "";
            string year = "";
            if (input.Contains('.') == true)
            {
                string[] dateSplit = input.Split('.');
                if (dateSplit.Length == 3)
                {
                    day = dateSplit[0];
                    month = dateSplit[1];
                    year = dateSplit[2];
                    if (day.Length == 1) day = "0" + day;
                    if (month.Length == 1) month = "0" + month;
                    // A two-digit year gets the first two digits of the booking year.
                    if (year.Length == 2) year = client.Booking_year.ToString().Substring(0, 2) + year;
                }
                boxDatum.Text = day + "." + month + "." + year;
            }
            else if (input.Length == 6 || input.Length == 8)
            {
                day = input.Substring(0, 2) + ".";
                month = input.Substring(2, 2) + ".";
                if (input.Length == 6) year = client.Booking_year.ToString().Substring(0, 2) + input.Substring(4, 2);
                if (input.Length == 8) year = input.Substring(4, 4);
                boxDatum.Text = day + month + year;
            }
            try
            {
                // An empty box is accepted. A year is only compared when the input was one of the
                // normalised forms.
                if (boxDatum.Text != "")
                {
                    DateTime date1 = Convert.ToDateTime(boxDatum.Text);
                } 
                if (year != "") {
                    if (year != client.Booking_year.ToString())
                    {
                        MessageBox.Show("Das Jahr muss dem aktuellem Buchungsjahr " + client.Booking_year.ToString() + " entsprechen!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        boxDatum.Focus();
                        return;
                    }
                }
                // During an open split, a valid date is written to all saved parts.
                if(tabBuchen.SelectedTab == TabBuchenSplitt && parent_id != null)
                {
                    booking.Booking_date = Convert.ToDateTime(tbxDatumSplitt.Text);
                    booking.Parent_id = parent_id;
                    booking.UpdateDate();
                    FillTable();
                }
            }
            catch (Exception)
            {
                MessageBox.Show("Das Datum hat ein falsches Format.", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error);
                boxDatum.Focus();
            }

        }
        /// <summary>
        /// Typing into the date box closes the calendar.
        /// </summary>
        private void Datum_KeyDown(object sender, KeyEventArgs e)
        {
            calendarKalender.Visible = false;
        }

        /// <summary>
        /// Runs when the inventory list opens and shows the entries from GetAktiveInventory. On
        /// closing, DataSource_BestandNr refills it from GetAktiveInventoryNumber at the same
        /// index. The selection only survives because both lists have the same order and count
        /// after the blank first entry.
        /// </summary>
        private void DataSource_Bestand(object sender, EventArgs e)
        {
            int index = ((ComboBox)sender).SelectedIndex;
            ((ComboBox)sender).Items.Clear();
            account.ClearAccounts();
            account.accounts.Add("");
            account.GetAktiveInventory();
            for (int i = 0; i < account.accounts.Count; i++)
            {
                ((ComboBox)sender).Items.Add(account.accounts[i]);
            }
            ((ComboBox)sender).SelectedIndex = index;
        }
        private void DataSource_BestandNr(object sender, EventArgs e)
        {
            int index = ((ComboBox)sender).SelectedIndex;
          
            ((ComboBox)sender).Items.Clear();
            account.ClearAccounts();
            account.accounts.Add("");
            account.GetAktiveInventoryNumber();
            for (int i = 0; i < account.accounts.Count; i++)
            {
                ((ComboBox)sender).Items.Add(account.accounts[i]);
            }
            ((ComboBox)sender).SelectedIndex = index;
            // Always reads cbxBestandSplitt. While a split is open, the chosen account is written
            // to all its parts. For an account starting with 101, the cash balance is checked. If
            // it would go negative, the previous account is restored in the parts and in the
            // combo.
            if (parent_id != null && cbxBestandSplitt.SelectedIndex > 0)
            {
                var standardSplittBooking = new Classes.Booking();
                standardSplittBooking.Account1 = booking.Account1;
                booking.Account1 = cbxBestandSplitt.SelectedItem.ToString();
                booking.Parent_id = parent_id;
                booking.UpdateInventory();
                booking.Figure = 0;
                bool negativeCheck = (cbxBestandSplitt.SelectedItem.ToString().Substring(0, 3) == "101");
                if (negativeCheck && booking.CheckCashBoxNegative())
                {
                    booking.Account1 = standardSplittBooking.Account1;
                    booking.UpdateInventory();
                    cbxBestandSplitt.SelectedItem = booking.Account1;
                    MessageBox.Show("ACHTUNG: Kasse enthält nicht den erforderlichen Bestand.\r\nBitte Kasse auffüllen.\r\n");
                }
                FillTable();
            }
        }
        /// <summary>
        /// Income, expense and inventory entries are loaded in the same order as in
        /// DataSource_EANr, so the selected index refers to the same account in both lists.
        /// </summary>
        private void DataSource_EA(object sender, EventArgs e)
        {
            int index = ((ComboBox)sender).SelectedIndex;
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
            ((ComboBox)sender).SelectedIndex = index;

        }
        /// <summary>
        /// Before the list switches back to numbers, the chosen long entry is copied into the label
        /// of the current tab so it stays visible.
        /// </summary>
        private void DataSource_EANr(object sender, EventArgs e)
        {
            int index = ((ComboBox)sender).SelectedIndex;
            if (index > 0 && tabBuchen.SelectedTab == tabBuchenEinzel)
            {
                lblEALang.Text = cbxEA.SelectedItem.ToString();
            }
            if (index > 0 && tabBuchen.SelectedTab == TabBuchenSplitt)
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
            ((ComboBox)sender).SelectedIndex = index;
            // The filter tab only selects accounts and skips the donation handling.
            if (tabBuchen.SelectedTab != TabBuchenFilter) CheckDonation(sender, index);
            // An account beginning with 2220 fills an empty booking text with "Tellersammlung".
            if (index > 0 && ((ComboBox)sender).SelectedItem.ToString().Substring(0, 4) == "2220")
            {
                if (tabBuchen.SelectedTab == tabBuchenEinzel && tbxText.Text == "") tbxText.Text = "Tellersammlung";
                if (tabBuchen.SelectedTab == TabBuchenSplitt && tbxTextSplitt.Text == "") tbxTextSplitt.Text = "Tellersammlung";
            }
        }
        /// <summary>
        /// Checks whether the first four characters of the chosen account match a donation account.
        /// For a match it asks for an address if no person is chosen, then sets the donation type
        /// and text on the current tab. For example, 2210 lies between 2200 and 2300, so donation
        /// index 1 is chosen and the combo is enabled.
        /// </summary>
        private void CheckDonation(object sender, int id)
        {
            var donation = false;
            // Called first so a previous donation choice does not survive when a non-donation
            // account is chosen.
            ResetDonationElements();
            // Replacing account.accounts is harmless because every dropdown handler clears and
            // refills the list first.
            account.accounts = new List<string>();
            account.GetAllDonation();
            foreach (string acc in account.accounts)
            {
                if (id != -1 && id != 0) {
                    var eaAccount = ((ComboBox)sender).SelectedItem.ToString().Substring(0, 4);
                    if (eaAccount == acc)
                    {
                        donation = true;
                        if (person.Person_id == null)
                        {
                            OpenAdressManagement();
                        }
                        if (tabBuchen.SelectedTab == tabBuchenEinzel)
                        {
                            
                            lblZuwendung.Text = "Zuwendungsart:*";
                            if (Convert.ToInt32(eaAccount) >= 2100 && Convert.ToInt32(eaAccount) < 2200)
                            {
                                cbxZuwendung.SelectedIndex = 2;
                            }
                            if (Convert.ToInt32(eaAccount) >= 2200 && Convert.ToInt32(eaAccount) <= 2300)
                            {
                                cbxZuwendung.SelectedIndex = 1;
                                cbxZuwendung.Enabled = true;
                            }
                            if (tbxText.Text == "")
                            {
                                tbxText.Text = cbxZuwendung.SelectedItem.ToString() + " ";
                                // The type "Geldzuwendung" is written as "Spende " instead of its
                                // own name.
                                if (cbxZuwendung.SelectedItem.ToString() == "Geldzuwendung")
                                    tbxText.Text = "Spende ";
                            }

                            btnAdressen.Visible = true;
                        }
                        if (tabBuchen.SelectedTab == TabBuchenSplitt)
                        {
                            
                            lblZuwendungSplitt.Text = "Zuwendungsart:*";
                            if (Convert.ToInt32(eaAccount) >= 2100 && Convert.ToInt32(eaAccount) < 2200)
                            {
                                cbxZuwendungSplitt.SelectedIndex = 2;
                            }
                            if (Convert.ToInt32(eaAccount) >= 2200 && Convert.ToInt32(eaAccount) <= 2300)
                            {
                                cbxZuwendungSplitt.SelectedIndex = 1;
                                cbxZuwendungSplitt.Enabled = true;
                            }
                            if (tbxTextSplitt.Text == "")
                            {
                                tbxTextSplitt.Text = cbxZuwendungSplitt.SelectedItem.ToString() + " ";
                                if (cbxZuwendungSplitt.SelectedItem.ToString() == "Geldzuwendung")
                                    tbxTextSplitt.Text = "Spende ";
                            }
                            btnAdressenSplitt.Visible = true;
                        }
                        break;
                    }
                }
            }
            // For non-donation accounts, a previously chosen person is dropped so the address is
            // not attached to the booking.
            if (!donation) {
                if (person.Person_id != null) {
                    person = new Classes.Person();
                }
            }
        }

        /// <summary>
        /// Disables the other child windows and opens the address form. Once person.Person_id is
        /// set, Booking_Activated appends the name to the text.
        /// </summary>
        private void OpenAdressManagement()
        {
            MessageBox.Show("Bitte eine Adresse per Doppelklick auswählen.");
            var frm = MdiParent;
            var main = (Main)frm;
            main.adress.client = client;
            main.adress.form = "booking";
            main.DisableAllChilds();
            main.OpenForm(main.adress);
        }

        /// <summary>
        /// Resets the donation controls on both entry tabs at once, whichever tab is selected.
        /// </summary>
        private void ResetDonationElements() 
        {
            lblZuwendung.Text = "Zuwendungsart:";
            cbxZuwendung.Enabled = false;
            cbxZuwendung.SelectedIndex = 0;
            btnAdressen.Visible = false;
            btnAdressen.Text = "Adresse hinzufügen";
            lblZuwendungSplitt.Text = "Zuwendungsart:";
            cbxZuwendungSplitt.Enabled = false;
            cbxZuwendungSplitt.SelectedIndex = 0;
            btnAdressenSplitt.Visible = false;
            btnAdressenSplitt.Text = "Adresse hinzufügen";
        }

        /// <summary>
        /// An empty or non-numeric receipt number is replaced with the next free one. An existing
        /// number is kept only if the user confirms. The two tabs' boxes are then synchronised in
        /// the direction of the selected tab. During an open split, the number is also written to
        /// all its parts.
        /// </summary>
        private void Leave_Beleg(object sender, EventArgs e)
        {
            TextBox tbx = (TextBox)sender;
            if (tbx.Text == "")
            {
                tbx.Text = booking.GetBookingNumber().ToString();
            }
            if (!global.IsNumber64(tbx.Text))
            {
                tbx.Text = booking.GetBookingNumber().ToString();
            }
            if (booking.CheckBookingNumber(Convert.ToInt64(tbx.Text)))
            {
                DialogResult result = MessageBox.Show("Belegnummer exisitiert bereits. Soll die Eingabe beibehalten werden?", "Achtung", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1);
                if (result == DialogResult.No)
                {
                    RefreshBookingNumber();
                }

            }
            if (tabBuchen.SelectedTab == TabBuchenSplitt)
                {
                    tbxBeleg.Text = tbxBelegSplitt.Text;
                    if(parent_id != null)
                {
                    booking.Booking_number = Convert.ToInt64(tbxBelegSplitt.Text);
                    booking.Parent_id = parent_id;
                    booking.UpdateBookingNumber();
                    FillTable();
                } }
                else tbxBelegSplitt.Text = tbxBeleg.Text;
            
        }

        /// <summary>
        /// Selection of the text box that last lost focus. When the wildcard combo is used, the
        /// text box no longer has focus, so the insert position must be remembered from its Leave
        /// event.
        /// </summary>
        TextBox tbx;
        int selectStart;
        int selectLength;
        private void tbxText_Leave(object sender, EventArgs e)
        {
            setSelection(sender);
        }

        private void setSelection(object sender) {

            tbx = (TextBox)sender;
            selectStart = tbx.SelectionStart;
            selectLength = tbx.SelectionLength;
        }

        private void cbxPlatzhalter_DropDownClosed(object sender, EventArgs e)
        {
            ComboBox cbx = (ComboBox)sender;
            if (cbx.SelectedIndex > 0)
            {
                if (tabBuchen.SelectedTab == tabBuchenEinzel)
                    tbx = tbxText;
                else
                    tbx = tbxTextSplitt;
                if (tbx.Text.Length < selectStart) selectStart = 0;
                selectLength = Math.Min(selectLength, tbx.Text.Length - selectStart);
                tbx.Focus();
                tbx.Text = tbx.Text.Remove(selectStart, selectLength);
                tbx.Text = tbx.Text.Insert(selectStart, cbx.SelectedValue.ToString());
                tbx.Select(selectStart + cbx.SelectedValue.ToString().Length, 0);
                // Going back to index 0 allows the same wildcard to be chosen again.
                cbx.SelectedIndex = 0;                    
            }
        }

        /// <summary>
        /// The form closes only when no split is open or the open split has been deleted. Otherwise
        /// closing is cancelled.
        /// </summary>
        private void Booking_FormClosing(object sender, FormClosingEventArgs e)
        {
            if (CheckMultipleFinish())
            {
                int count = dgvBuchen.Rows.Count;
                var frm = MdiParent;
                var main = (Main)frm;
                main.CloseForm(this, e);
            }
            else
            { e.Cancel = true; }
        }
        /// <summary>
        /// Makes Enter press the main button of the selected tab: record, add part or search.
        /// </summary>
        private void Tab_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (tabBuchen.SelectedTab == tabBuchenEinzel)
            {
                AcceptButton = btnErfassen;
            }
            else if (tabBuchen.SelectedTab == TabBuchenSplitt)
            {
                AcceptButton = btnHinzufügen;
            }
            else if (tabBuchen.SelectedTab == TabBuchenFilter)
            {
                AcceptButton = btnFiltern;
            }
        }

        /// <summary>
        /// Moves the current cell to the hidden BID column of the clicked row to read its id, then
        /// opens the edit form for that record. Both entry tabs are reset afterwards.
        /// </summary>
        private void dgvBuchen_CellMouseDoubleClick(object sender, DataGridViewCellMouseEventArgs e)
        {

            if (dgvBuchen.Rows.Count > 0)
            {
                var frm = MdiParent;
                var main = (Main)frm;
                main.DisableAllChilds();
                main.edit_booking = new EditBooking();
                int index = dgvBuchen.CurrentCell.RowIndex;
                dgvBuchen.CurrentCell = dgvBuchen["BID", index];
                main.edit_booking.booking.Booking_id = Convert.ToInt64(dgvBuchen.CurrentCell.Value);
                main.edit_booking.client = client;
                main.edit_booking.form = this;
                main.DisableAllChilds();
                main.OpenForm(main.edit_booking);
                RefreshAllOfMultipleBooking();
                RefreshSingleBooking();


            }
        }

        /// <summary>
        /// The key name comparison matches only Keys.Tab. Releasing Tab opens the list, which
        /// raises DropDown and loads the long entries.
        /// </summary>
        private void cbx_KeyUp(object sender, KeyEventArgs e)
        {
            var key = e.KeyCode.ToString();
            if (key == "Tab")
            {
                ((ComboBox)sender).DroppedDown = true;

            }
        }

        /// <summary>
        /// Binding to a DataView makes a header click write the sort into dv.Sort. It is stored so
        /// FillTable can reapply it to the next DataView.
        /// </summary>
        private void dgvBuchen_Sorted(object sender, EventArgs e)
        {
            sort = dv.Sort.ToString();
        }
    }
}
