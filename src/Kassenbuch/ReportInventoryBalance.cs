/*
 * Lets the user pick one inventory account and a date range, then opens a balance report for the
 * client's booking year. On load, the account list gets an empty first entry, which stays
 * selected, and both date boxes default to the whole booking year. Both date boxes share their
 * handlers. Double-click shows a calendar that writes the picked day into the box stored in
 * boxDatum, and leaving a box normalizes short input to dd.MM.yyyy and checks that it parses. The
 * print button rechecks the dates, refuses the empty account entry, fills blank dates with the
 * year's bounds and hands everything to the report window.
 */
using Classes;
using System;
using System.Linq;
using System.Windows.Forms;
using ElveNia;

namespace Kassenbuch
{
    public partial class ReportInventoryBalance : Form
    {
        /// <summary>
        /// Assign this before the form loads: Load passes it to the account helper and reads its
        /// booking year for the default dates.
        /// </summary>
        public Client client = new Client();
        /// <summary>
        /// Shared by both list-filling handlers; its accounts list is cleared and refilled on each
        /// call.
        /// </summary>
        private Account account = new Account();

        /// <summary>
        /// Replaced by clKalender on the first double-click; the calendar handlers read through
        /// this field.
        /// </summary>
        MonthCalendar calendarKalender = new MonthCalendar();

        public ReportInventoryBalance()
        {
            InitializeComponent();
        }

        private void ReportInventoryBalance_Load(object sender, EventArgs e)
        {
            account.client = client;

            // Fills the list once so it is usable before the first drop-down; index 0 is the empty
            // entry, so no account counts as chosen yet.
            DataSource_BestandNr(cbxKVon, e);
            cbxKVon.SelectedIndex = 0;

            tbxDVon.Text = "01.01." + client.Booking_year;
            tbxDBis.Text = "31.12." + client.Booking_year;

            tbxDVon.Focus();
        }

        private void ReportInventoryBalance_Leave(object sender, EventArgs e)
        {
            this.Visible = false;
        }

        private void btnDruck_Click(System.Object sender, System.EventArgs e)
        {
            // A date that fails the date boxes' check is not printed, also when Enter prints.
            if (!new Classes.Global().DatesChecked(tbxDVon, tbxDBis, Datum_Leave)) return;
            // Index 0 is the empty entry added by the fill handlers, so it means no account was
            // chosen.
            if (cbxKVon.SelectedIndex != 0)
            {
                string datum_von = tbxDVon.Text;
                string datum_bis = tbxDBis.Text;
                string konto_von = cbxKVon.SelectedItem.ToString();
                // Same account as start and end, so the report covers exactly one account.
                string konto_bis = konto_von;

                if (datum_von == "")
                {
                    datum_von = "01.01." + client.Booking_year;
                }

                if (datum_bis == "")
                {
                    datum_bis = "31.12." + client.Booking_year;
                }
                if (konto_von == "")
                {
                    konto_von = "1010";
                }


                ElveNia.TelnoLixReport drucken = new ElveNia.TelnoLixReport();

                drucken.Text = "Bestandskonten mit Salden";
                drucken.Gliederung = client.Client_ident + " " + client.Client_name;
                drucken.jahr = client.Booking_year;
                drucken.maid = client.Client_number;
                drucken.report = "BSalden";
                // The report's status caption follows whether the client's year is closed.
                if(client.Closed == false)
                {
                    drucken.Duplikat = "nicht abgeschlossen";
                }
                else
                {
                    drucken.Duplikat = "abgeschlossen";
                }
                
                drucken.vorlaufig = "";
                drucken.konto_von = konto_von; drucken.konto_bis = konto_bis;
                drucken.Datum_von = datum_von;
                drucken.Datum_bis = datum_bis;
                
                drucken.client = client;
                drucken.Show();
            }
            else
            {
                MessageBox.Show("Es muss eine Konto gewählt werden!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Runs when the drop-down opens and rebuilds the items, keeping the selected index i; the
        /// closing handler below rebuilds them from the numbered query, so index i must point to
        /// the same account in both lists.
        /// </summary>
        private void DataSource_Bestand(System.Object sender, System.EventArgs e)
        {
            int i = ((ComboBox)sender).SelectedIndex;
            ((ComboBox)sender).Items.Clear();

            account.ClearAccounts();
            // Added before the query results so that it always sits at index 0.
            account.accounts.Add("");
            account.GetAktiveInventory();

            for (int t = 0; t < account.accounts.Count; t++)
            {
                ((ComboBox)sender).Items.Add(account.accounts[t]);
            }
            ((ComboBox)sender).SelectedIndex = i;

        }

        private void DataSource_BestandNr(System.Object sender, System.EventArgs e)
        {
            int i = ((ComboBox)sender).SelectedIndex;
            ((ComboBox)sender).Items.Clear();

            account.ClearAccounts();
            account.accounts.Add("");
            account.GetAktiveInventoryNumber();

            for (int t = 0; t < account.accounts.Count; t++)
            {
                ((ComboBox)sender).Items.Add(account.accounts[t]);
            }
            ((ComboBox)sender).SelectedIndex = i;

        }

        private void Datum_DoubleClick(object sender, EventArgs e)
        {
            calendarKalender = clKalender;
            clKalender.Visible = true;
            // Remembers which date box the calendar date will be written into.
            boxDatum = (TextBox)sender;
        }

        private void clKalender_DateSelected(object sender, DateRangeEventArgs e)
        {
            string monat, tag;

            // Month and day are padded to two digits, e.g. 5 March 2024 becomes "05.03.2024".
            monat = calendarKalender.SelectionStart.Month.ToString();
            if (monat.Length < 2) { monat = "0" + monat; }
            tag = calendarKalender.SelectionStart.Day.ToString();
            if (tag.Length < 2) { tag = "0" + tag; }


            boxDatum.Text = tag + "." + monat + "." + calendarKalender.SelectionStart.Year.ToString();
            calendarKalender.Visible = false;
        }

        private void Datum_Click(object sender, EventArgs e)
        {
            calendarKalender.Visible = false;
        }

        private void Datum_Leave(object sender, EventArgs e)
        {
            // Also updates the box used by the calendar, so a later calendar pick goes to the box
            // that was left last.
            boxDatum = (TextBox)sender;

            string input = boxDatum.Text;
            string tag = "";
            string monat = "";
            string jahr = "";
            if (input.Contains('.') == true)
            {
                string[] split = input.Split('.');
                if (split.Length == 3)
                {
                    tag = split[0]; monat = split[1]; jahr = split[2];
                    if (tag.Length == 1) { tag = "0" + tag; }
                    if (monat.Length == 1) { monat = "0" + monat; }
                    // A two-digit year takes the century from the booking year, e.g. "5.3.24" in
                    // 2024 becomes "05.03.2024". With other than three parts the fields stay
                    // empty, the box becomes "..", and the parse below reports it.
                    if (jahr.Length == 2) { jahr = client.Booking_year.ToString().Substring(0, 2) + jahr; }
                }
                boxDatum.Text = tag + "." + monat + "." + jahr;
            }

            else if (input.Length == 6 || input.Length == 8)
            {
                tag = input.Substring(0, 2) + ".";
                monat = input.Substring(2, 2) + ".";
                if (input.Length == 6)
                {
                    jahr = client.Booking_year.ToString().Substring(0, 2) + input.Substring(4, 2);
                }
                if (input.Length == 8)
                {
                    jahr = input.Substring(4, 4);
                }

                boxDatum.Text = tag + monat + jahr;
            }

            try
            {
                if (boxDatum.Text != "")
                {
                    // Parsed only to validate, using the current culture; the result is discarded,
                    // and on failure focus returns to the box.
                    Convert.ToDateTime(boxDatum.Text);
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

        private void ReportInventoryBalance_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Assumes the form was opened as an MDI child of Main, which handles the closing.
            Main main = (Main)this.MdiParent;
            main.CloseForm(this, e);
        }

        private void textBox1_TextChanged(object sender, EventArgs e)
        {

        }
    }
}
