/*
 * Lets the user pick a donation kind, an optional person and a date range, then opens a report for
 * that selection. Load fills the kind list, fills the person list from Person.GetPersonForList,
 * and presets both date boxes to the client's booking year. Dates are either typed and normalized
 * in Datum_Leave, or picked from the calendar that a double-click opens, with boxDatum remembering
 * which box receives the pick. The print click checks both dates through Global.DatesChecked, maps
 * the kind to a table name, copies client values into a new report object and shows it. Closing
 * the form is handed on to the Main MDI parent.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using Classes;

namespace Kassenbuch
{
    /// <summary>
    ///     Datei: ReportDonations.cs
    /// Beschreibung: Ausgabe der Zuwendungen
    /// </summary>
    public partial class ReportDonations : Form
    {
        /// <summary>
        /// Date box that the next calendar pick writes into. Datum_DoubleClick and Datum_Leave set
        /// it from their sender.
        /// </summary>
        private TextBox boxDatum;
        /// <summary>
        /// Starts as a separate calendar that is never shown. Datum_DoubleClick points it at
        /// clKalender, so until then Datum_Click and Datum_KeyDown only hide this unused instance.
        /// </summary>
        private MonthCalendar calendarKalender = new MonthCalendar();
        /// <summary>
        /// Load and the print click read the booking year and other values from this object, so a
        /// caller replacing it must do so before the form loads.
        /// </summary>
        public Client client = new Client();

        /// <summary>
        /// Dialog open
        /// </summary>
        public ReportDonations()
        {
            InitializeComponent();
        }

        /// <summary>
        ///     Date and time formats; tab order, current Combobox item
        /// </summary>
        /// <param name="sender">Object</param>
        /// <param name="e">Event</param>
        private void ReportDonations_Load(object sender, EventArgs e)
        {
            cbxArt.Items.Add("Zuwendung nat. Personen");
            cbxArt.Items.Add("Zuwendung jur. Personen");
            cbxArt.Items.Add("Spendensammlung");
            cbxArt.Items.Add("Mandatsträgerbeiträge");
            cbxArt.Items.Add("Alle Zuwendungen");
            // Selecting index 0 already raises cbxArt_SelectedIndexChanged while cbxPerson is
            // still empty. The first entry is not "Spendensammlung", so the handler only enables
            // the person box.
            cbxArt.SelectedIndex=0;
            cbxArt.Focus();

            // The defaults cover the whole booking year, so the report spans the full year unless
            // the user narrows the range.
            tbxDVon.Text = "01.01." + client.Booking_year;
            tbxDBis.Text = "31.12." + client.Booking_year;

            Person person = new Person();

            person.client = client;

            var table = person.GetPersonForList().Tables["Adressen"];

            // The empty first entry stands for "no person". The print click then sets person_id to
            // null, and choosing "Spendensammlung" resets the box to this entry.
            cbxPerson.Items.Add("");
            for (int i = 0; i < table.Rows.Count; i++)
            {
                var row = table.Rows[i];
                cbxPerson.Items.Add(row["Adresse"].ToString());
            }
            cbxPerson.DropDownWidth = 250;

        }

        /// <summary>
        /// Ausdruck der der ausgewählten Person
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnDruck_Click(object sender, EventArgs e)
        {
            // A date that fails the date boxes' check is not printed, also when Enter prints.
            if (!new Classes.Global().DatesChecked(tbxDVon, tbxDBis, Datum_Leave)) return;
            string von = tbxDVon.Text;
            string bis = tbxDBis.Text;

            // Empty boxes fall back to the booking year's first and last day, which is the rule
            // stated in the hint label.
            if (von == "") von = "01.01." + client.Booking_year;

            if (bis == "") bis = "31.12." + client.Booking_year;

            string table = "";
            // The case strings must match the Load entries exactly. An entry that matches no case
            // leaves the table name empty.
            switch (cbxArt.SelectedItem.ToString())
            {
                case "Zuwendung nat. Personen":
                    table = "vSpendenNatPersonen";
                    break;
                case "Zuwendung jur. Personen":
                    table = "vSpendenJurPersonen";
                    break;
                case "Spendensammlung":
                    table = "vSpendensammlung";
                    break;
                case "Mandatsträgerbeiträge":
                    table = "vMandatsträgerbeiträge";
                    break;
                case "Alle Zuwendungen":
                    table = "vZuwendungen";
                    break;
            }
           
            string duplikat = "";

            var report = new ElveNia.TelnoLixReport();

            if (cbxPerson.SelectedItem != null && cbxPerson.SelectedItem.ToString() != "")
            {
                // The entry text must contain a '#' followed by a numeric id. The part after the
                // first '#' is converted to the person id.
                string[] number = cbxPerson.SelectedItem.ToString().Split('#');

                report.person_id = Convert.ToInt64(number[1]);
            }
            else
            {
                report.person_id = null;
            }
            report.Gliederung = client.Client_ident + " " + client.Client_name;
            report.jahr = client.Booking_year;
            report.maid = client.Client_number;
            report.report = "Zuwendungen";
            // Duplikat carries the client's closed state as text for the report.
            if (client.Closed==true)
                duplikat = "abgeschlossen";
            else
                duplikat = "nicht abgeschlossen";

            report.Duplikat = duplikat;

            report.tabelle = table;
            report.Datum_von = von;
            report.Datum_bis = bis;

            report.client = client;

            report.Show();
        }

        /// <summary>
        ///     Datum_DoubleClick
        ///     Öffnen Kalender
        /// </summary>
        /// <param name="sender">Object</param>
        /// <param name="e">Event</param>
        private void Datum_DoubleClick(object sender, EventArgs e)
        {
            // Aims the shared calendar reference at the visible calendar so the pick and hide
            // handlers act on it. The hint label is hidden while the calendar is shown.
            calendarKalender = clKalender;
            clKalender.Visible = true;
            label3.Visible = false;
            boxDatum = (TextBox)sender;
        }

        /// <summary>
        ///     Kalender
        /// </summary>
        /// <param name="sender">Object</param>
        /// <param name="e">Event</param>
        private void clKalender_DateSelected(object sender, DateRangeEventArgs e)
        {
            // Day and month are zero-padded to two digits, so day 7 of month 3 gives "07.03."
            // followed by the four-digit year.
            string month, day;
            var monat = calendarKalender.SelectionStart.Month;

            month = monat.ToString();
            if (month.Length < 2) month = "0" + month;

            var tag = calendarKalender.SelectionStart.Day;

            day = tag.ToString();
            if (day.Length < 2) day = "0" + day;

            boxDatum.Text = day + "." + month + "." +
                                        calendarKalender.SelectionStart.Year;

            label3.Visible = true;
            calendarKalender.Visible = false;
        }

        /// <summary>
        ///     Datum_Click
        /// </summary>
        /// <param name="sender">Object</param>
        /// <param name="e">Event</param>
        private void Datum_Click(object sender, EventArgs e)
        {
            calendarKalender.Visible = false;
            label3.Visible = true;
        }

        /// <summary>
        ///     Datum_Leave
        ///     Direkte Eingabe von Datum (8-stellig und mit .) in Werte Datum von und bis
        /// </summary>
        /// <param name="sender">Object</param>
        /// <param name="e">Event</param>
        private void Datum_Leave(object sender, EventArgs e)
        {
            boxDatum = (TextBox)sender;

            string datum_string = boxDatum.Text;
            string tag = "";
            string monat = "";
            string jahr = "";
            // Dotted input is split into day, month and year. One-digit parts get a leading zero,
            // and a two-digit year takes its first two digits from the booking year, so with a
            // booking year starting "20" the text 5.3.24 becomes 05.03.2024.
            if (datum_string.Contains('.'))
            {
                string[] token = datum_string.Split('.');
                if (token.Length == 3)
                {
                    tag = token[0];
                    monat = token[1];
                    jahr = token[2];
                    if (tag.Length == 1) tag = "0" + tag;
                    if (monat.Length == 1) monat = "0" + monat;
                    if (jahr.Length == 2) jahr = client.Booking_year.ToString().Substring(0, 2) + jahr;
                }

                boxDatum.Text = tag + "." + monat + "." + jahr;
            }
            else if (datum_string.Length == 6 || datum_string.Length == 8)
            {
                tag = datum_string.Substring(0, 2) + ".";
                monat = datum_string.Substring(2, 2) + ".";
                if (datum_string.Length == 6) jahr = client.Booking_year.ToString().Substring(0, 2) + datum_string.Substring(4, 2);
                if (datum_string.Length == 8) jahr = datum_string.Substring(4, 4);

                boxDatum.Text = tag + monat + jahr;
            }


            // An empty box passes this check because the print click supplies the defaults. Text
            // that Convert.ToDateTime cannot parse shows an error and puts focus back on the box.
            try
            {
                if (boxDatum.Text != "")
                    Convert.ToDateTime(boxDatum.Text);
            }
            catch (Exception exception)
            {
                MessageBox.Show(@"Das Datum hat ein falsches Format.", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                boxDatum.Focus();
            }
        }

        /// <summary>
        ///     KeyDown; wenn Tastatureingabe erfolgt auf Datumsfeld, Kalender schließen.
        ///     Da zuvor Doppelclick kam, war der Kalender geöffnet. 
        /// </summary>
        /// <param name="sender">Object</param>
        /// <param name="e">Event</param>
        private void Datum_KeyDown(object sender, KeyEventArgs e)
        {
            calendarKalender.Visible = false;
            label3.Visible = true;
        }

        /// <summary>
        /// LEAVE
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ReportDonations_Leave(object sender, EventArgs e)
        {
            // Hides the form when focus leaves it.
            Visible = false;
        }

        /// <summary>
        /// CloseForm
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ReportDonations_FormClosing(object sender, FormClosingEventArgs e)
        {
            // The cast requires the form to be opened as an MDI child of Main, which performs the
            // actual close handling.
            var parent = MdiParent;
            var main = (Main)parent;
            main.CloseForm(this, e);
        }

        private void cbxArt_SelectedIndexChanged(object sender, EventArgs e)
        {
            // For "Spendensammlung" the person box is reset to the empty entry and locked, so no
            // person id is passed. Every other kind unlocks the box again.
            if (cbxArt.SelectedItem.ToString() == "Spendensammlung")
            {
                cbxPerson.SelectedIndex = 0;
                cbxPerson.Enabled = false;
            }
            else
            {
                cbxPerson.Enabled = true;
            }

        }
    }
}
