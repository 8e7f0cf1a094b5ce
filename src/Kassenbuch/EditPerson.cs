/*
 * Edits one address in an MDI child form. Load fills the combo boxes from the person's lists and
 * copies the person's fields into the controls. Save copies the controls into a separate
 * save_person, which carries the same id and client, and writes it with UpdatePerson and
 * UpdateBookingPerson. Several handlers keep the address type, member choice and member number
 * consistent. The date box accepts short input, which Leave expands to dd.mm.yyyy, and it shares
 * boxDatum and calendarKalender with the calendar handlers.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

namespace Kassenbuch
{
    public partial class EditPerson : Form
    {
        public EditPerson()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Load reads client and person, so values assigned after Load are neither shown nor saved.
        /// client's Booking_year also supplies the century for two-digit years in Datum_Leave.
        /// </summary>
        public Classes.Client client = new Classes.Client();
        public Classes.Person person = new Classes.Person();
        /// <summary>
        /// "booking", "standard" or "edit" when the address list was opened to pick an address for
        /// that booking form; empty when it was opened to edit addresses.
        /// </summary>
        public string form = "";
        /// <summary>
        /// The booking form that took over the address; it is shown instead of the address list
        /// when this form closes.
        /// </summary>
        private Form target = null;
        /// <summary>
        /// The object that Save and Delete work on. Load copies only client and Person_id into it
        /// from person, and btnSave_Click fills the rest from the controls, so the shown person
        /// object is not changed by saving.
        /// </summary>
        private Classes.Person save_person = new Classes.Person();

        /// <summary>
        /// Supplies alertColor for missing fields and stdColor to reset them.
        /// </summary>
        private Classes.Global global = new Classes.Global();
        /// <summary>
        /// Starts as a calendar that is not on the form; Datum_DoubleClick points it at clDatum, so
        /// until then Datum_Click and Datum_KeyDown only hide this unused instance.
        /// </summary>
        private MonthCalendar calendarKalender = new MonthCalendar();

        private void EditPerson_Load(object sender, EventArgs e)
        {
            // Data sources are bound before the SelectedItem assignments below, which can only
            // select values already in these lists. cbxLKZ starts with the token list, which the
            // drop-down handlers swap for the full list while it is open.
            cbxAnrede.DataSource = person.GetTitleList();
            cbxMitglied.DataSource = person.GetMemberList();
            cbxAdressart.DataSource = person.GetTypeList();
            cbxLKZ.DataSource = person.GetCountryListToken();

            save_person.client = client;
            save_person.Person_id = person.Person_id;

            // Adressart is set before Member because its SelectedIndexChanged handler resets
            // cbxMitglied and the member number; Member and the number set afterwards restore the
            // stored values.
            cbxAdressart.SelectedItem = person.Type;
            cbxAnrede.SelectedItem = person.Title;
            cbxMitglied.SelectedItem = person.Member;
            cbxLKZ.SelectedItem = person.Country_code;

            if (person.Birthday != null)
            {
                // Keeps the first ten characters of the culture's date text, e.g. "05.03.1980
                // 00:00:00" gives "05.03.1980".
                tbxDatum.Text = person.Birthday.ToString().Substring(0, 10);
            }
            tbxMitgliedsnummer.Text = person.Member_code;
            tbxName.Text = person.Family_name;
            tbxOrt.Text = person.Location;
            tbxPLZ.Text = person.Post_code.ToString();
            tbxPostfach.Text = person.Box;
            tbxStrasse.Text = person.Street;
            tbxVorname.Text = person.First_name;
            tbxDistrict.Text = person.District;
            // The take-over button appears only when the list was opened to pick an address for a
            // booking form.
            btnTakeOver.Visible = form != "";
        }

        /// <summary>
        /// Hands the shown address to the booking form that asked for it, whose Activated handler
        /// takes it over, and leaves the picking mode of the address list.
        /// </summary>
        private void btnTakeOver_Click(object sender, EventArgs e)
        {
            Main mainForm = (Main)this.MdiParent;
            if (form == "booking") { mainForm.booking.person = person; target = mainForm.booking; }
            if (form == "standard") { mainForm.standard.person = person; target = mainForm.standard; }
            if (form == "edit") { mainForm.edit_booking.person = person; target = mainForm.edit_booking; }
            mainForm.adress.form = "";
            mainForm.adress.Hide();
            mainForm.EnableAllChilds();
            this.Close();
        }

        private void btnSave_Click(object sender, EventArgs e)
        {
            try
            {
                // With no selection these ToString calls throw, and the catch below reports it.
                save_person.Type = cbxAdressart.SelectedItem.ToString();
                save_person.Title = cbxAnrede.SelectedItem.ToString();
                save_person.First_name = tbxVorname.Text;
                save_person.Family_name = tbxName.Text;

                // An empty box leaves Birthday unassigned instead of clearing it.
                if (tbxDatum.Text != "")
                {
                    save_person.Birthday = Convert.ToDateTime(tbxDatum.Text);
                }

                save_person.Member = cbxMitglied.Text;
                save_person.Member_code = tbxMitgliedsnummer.Text;
                save_person.Street = tbxStrasse.Text;
                save_person.Country_code = cbxLKZ.Text;
                save_person.Post_code = Convert.ToString(tbxPLZ.Text);
                save_person.Location = tbxOrt.Text;
                save_person.Box = tbxPostfach.Text;
                save_person.District = tbxDistrict.Text;

                // error is read only after every property has been assigned. When it is set, the
                // form stays open and MissedInfo lists the collected messages.
                if (save_person.error == true)
                {
                    MissedInfo();
                }
                else
                {
                    // Writes the person first, then its booking addresses. Close then runs
                    // FormClosing, which reopens the address list.
                    save_person.UpdatePerson();
                    save_person.UpdateBookingPerson();
                    this.Close();
                }
            }
            catch (Exception ex)
            {
                // Shows the raw exception text, then a format hint, then highlights the required
                // fields.
                System.Windows.Forms.MessageBox.Show(ex.Message);

                System.Windows.Forms.MessageBox.Show("Bitte auf das Eingabeformat achten!",
                                                 "Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error);

                MissedInfo();
            }
        }

        /// <summary>
        /// Colours every required field red, whichever one failed. The member number is marked only
        /// for "Mitglied" and the first name only for "natürliche Person". It then shows the
        /// numbered messages and clears error and error_msg, so the next save starts fresh. With
        /// two messages a and b the text reads "Angaben unvollständig!", a blank line, "[1] a" and
        /// "[2] b".
        /// </summary>
        private void MissedInfo()
        {
            cbxAnrede.BackColor = global.alertColor;
            cbxAdressart.BackColor = global.alertColor;
            cbxMitglied.BackColor = global.alertColor;

            if (cbxMitglied.SelectedItem.ToString() == "Mitglied")
            {
                tbxMitgliedsnummer.BackColor = global.alertColor;
            }
            if (cbxAdressart.SelectedItem.ToString() == "natürliche Person")
            {
                tbxVorname.BackColor = global.alertColor;
            }

            tbxName.BackColor = global.alertColor;
            tbxStrasse.BackColor = global.alertColor;
            tbxOrt.BackColor = global.alertColor;
            tbxPLZ.BackColor = global.alertColor;

            String error_text = "Angaben unvollständig!\r\n\r\n";
            int counter = 0;

            foreach (string error in save_person.error_msg)
            {
                counter++;
                error_text = error_text + "[" + counter + "] " + error + "\r\n";
            }

            MessageBox.Show(error_text, "Unvollständig",
                    MessageBoxButtons.OK, MessageBoxIcon.Error);

            save_person.error = false;
            save_person.error_msg = new List<string>();
        }

        /// <summary>
        /// Choosing "Mitglied" fills the placeholder "nicht bekannt" into an empty number and marks
        /// the label as required. Any other choice clears the number, its colour and the asterisk.
        /// </summary>
        private void cbxMitglied_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (Convert.ToString(cbxMitglied.SelectedItem) == "Mitglied")
            {
                if (tbxMitgliedsnummer.Text == "")
                {
                    tbxMitgliedsnummer.Text = "nicht bekannt";
                }
                lblMitgliedsnummer.Text = lblMitgliedsnummer.Text + "*";
            }
            else
            {
                tbxMitgliedsnummer.BackColor = global.stdColor;
                tbxMitgliedsnummer.Text = "";
                lblMitgliedsnummer.Text = "Mitgliedsnummer:";
            }
        }

        /// <summary>
        /// Leaving the number box empty while "Mitglied" is chosen puts the placeholder back, so
        /// the number box is never left blank for a member.
        /// </summary>
        private void tbxMitgliedsnummer_Leave(object sender, EventArgs e)
        {
            if (Convert.ToString(cbxMitglied.SelectedItem) == "Mitglied" && tbxMitgliedsnummer.Text == "")
            {
                tbxMitgliedsnummer.Text = "nicht bekannt";
            }
        }

        /// <summary>
        /// The delete acts on save_person, whose id was copied from person in Load; the default No
        /// button guards against accidental deletion.
        /// </summary>
        private void btnDelete_Click(object sender, EventArgs e)
        {
            DialogResult result = MessageBox.Show("Soll die Adresse wirklich gelöscht werden?", "Löschen",
                MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2);

            if (result == System.Windows.Forms.DialogResult.Yes)
            {
                save_person.DeletePerson();
                MessageBox.Show("Die Adresse wurde gelöscht.", "Gelöscht", MessageBoxButtons.OK, MessageBoxIcon.Information);
                this.Close();
            }
        }

        /// <summary>
        /// Opens the calendar and remembers the double-clicked box as the target for the date
        /// picked in clKalender_DateSelected.
        /// </summary>
        private void Datum_DoubleClick(object sender, EventArgs e)
        {
            calendarKalender = clDatum;
            clDatum.Visible = true;
            boxDatum = (TextBox)(sender);
        }

        /// <summary>
        /// Writes the picked date to boxDatum as dd.mm.yyyy, padding one-digit values, e.g. month 3
        /// becomes "03", then hides the calendar.
        /// </summary>
        private void clKalender_DateSelected(object sender, DateRangeEventArgs e)
        {
            String day, month;
            month = calendarKalender.SelectionStart.Month.ToString();
            if (month.Length < 2) { month = "0" + month; }
            day = calendarKalender.SelectionStart.Day.ToString();
            if (day.Length < 2) { day = "0" + day; }

            boxDatum.Text = day + "." + month + "." + calendarKalender.SelectionStart.Year.ToString();

            calendarKalender.Visible = false;
        }

        /// <summary>
        /// Clicking into the box hides an open calendar.
        /// </summary>
        private void Datum_Click(object sender, EventArgs e)
        {
            calendarKalender.Visible = false;
        }

        /// <summary>
        /// Normalises the typed date. Dotted input is split into three parts, each padded to two
        /// digits, and a two-digit year gets the first two digits of Booking_year. Input with dots
        /// that does not split into three parts becomes "..", which the parse below rejects.
        /// Undotted input of length 6 or 8 is cut into day, month and year, so "050324" with a
        /// booking year starting "20" becomes "05.03.2024". Any other input is left as typed.
        /// </summary>
        private void Datum_Leave(object sender, EventArgs e)
        {
            boxDatum = (TextBox)sender;

            String input = boxDatum.Text;
            String day = "";
            String month = "";
            String year = "";

            if (input.Contains('.'))
            {
                string[] datum = input.Split('.');

                if (datum.Length == 3)
                {
                    day = datum[0];
                    month = datum[1];
                    year = datum[2];

                    if (day.Length == 1) { day = "0" + day; }
                    if (month.Length == 1) { month = "0" + month; }
                    if (year.Length == 2) { year = client.Booking_year.ToString().Substring(0, 2) + year; }
                }

                boxDatum.Text = day + "." + month + "." + year;
            }
            else if (input.Length == 6 || input.Length == 8)
            {
                day = input.Substring(0, 2) + ".";
                month = input.Substring(2, 2) + ".";
                if (input.Length == 6) { year = client.Booking_year.ToString().Substring(0, 2) + input.Substring(4, 2); }
                if (input.Length == 8) { year = input.Substring(4, 4); }
                boxDatum.Text = day + month + year;
            }

            // The parse only checks the format; on failure focus returns to the box. An empty box
            // is accepted.
            try
            {
                if (boxDatum.Text != "")
                {
                    Convert.ToDateTime(boxDatum.Text);
                }
            }
            catch (Exception)
            {
                System.Windows.Forms.MessageBox.Show("Das Datum hat ein falsches Format.", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error);
                boxDatum.Focus();
            }
        }

        /// <summary>
        /// Typing in the box hides the calendar.
        /// </summary>
        private void Datum_KeyDown(object sender, KeyEventArgs e)
        {
            calendarKalender.Visible = false;
        }

        private void EditPerson_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Expects the form to be an MDI child of Main. The address form is reopened unless an
            // address was taken over, then the booking form comes back.
            Main mainForm = (Main)this.MdiParent;
            if (Convert.ToBoolean(mainForm.adress.Enabled) != true)
            {
                mainForm.EnableAllChilds();
            }
            mainForm.OpenForm(target ?? mainForm.adress);
        }

        /// <summary>
        /// Shows the full country list while the drop-down is open, keeping the selected index.
        /// Both lists must therefore hold the countries in the same order.
        /// </summary>
        private void cbxLKZ_DropDown(object sender, EventArgs e)
        {
            ComboBox box = (ComboBox)sender;
            int i = box.SelectedIndex;
            box.DataSource = person.GetCountryList();
            box.SelectedIndex = i;
        }

        /// <summary>
        /// Switches back to the token list on close, carrying the index chosen in the full list.
        /// </summary>
        private void cbxLKZ_DropDownClosed(object sender, EventArgs e)
        {
            ComboBox box = (ComboBox)sender;
            int i = box.SelectedIndex;
            box.DataSource = person.GetCountryListToken();
            box.SelectedIndex = i;
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// "juristische Person" disables and clears title and first name and selects the second
        /// member entry, whose handler clears the number. Any other type enables both fields,
        /// selects the first member entry and fills the placeholder into an empty number.
        /// </summary>
        private void cbxAdressart_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (cbxAdressart.SelectedItem.ToString() == "juristische Person")
            {
                lblAnrede.Text = "Anrede:";
                lblVorname.Text = "Vorname:";
                cbxMitglied.SelectedIndex = 1;
                tbxMitgliedsnummer.Text = "";

                cbxAnrede.Enabled = false;
                tbxVorname.Enabled = false;
                tbxVorname.Text = "";
                cbxAnrede.SelectedIndex = 0;
            }
            else
            {
                lblAnrede.Text = "Anrede:*";
                lblVorname.Text = "Vorname:*";
                cbxMitglied.SelectedIndex = 0;

                cbxAnrede.Enabled = true;
                tbxVorname.Enabled = true;

                if (tbxMitgliedsnummer.Text == "")
                {
                    tbxMitgliedsnummer.Text = "nicht bekannt";
                }
            }
        }
    }
}
