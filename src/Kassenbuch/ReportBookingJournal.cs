/*
 * Collects the filters for a booking journal and opens it as an ElveNia.TelnoLixReport window. On
 * load, the account boxes are filled and defaults are set, and the project list is rebuilt again
 * each time the form is activated. The date boxes are normalised when they lose focus, and a
 * double-click opens a shared calendar that writes back into the box last used. The print button
 * then turns the selections into date and account bounds, an ORDER-style sort string and
 * AND-prefixed filter fragments, which it copies onto a new report form.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

namespace Kassenbuch
{
    public partial class ReportBookingJournal : Form
    {
        /// <summary>
        /// Shared with the account and project helpers in Load and CreateProject. It supplies the
        /// booking year, client data and the closed flag used throughout the form.
        /// </summary>
        public Classes.Client client = new Classes.Client();

        Classes.Global global = new Classes.Global();

        Classes.Account account = new Classes.Account();
        Classes.Project project = new Classes.Project();

        /// <summary>
        /// Until a date box is double-clicked, this points to a calendar that is not on the form,
        /// so hiding it in Click or KeyDown has no visible effect; clKalender starts hidden anyway.
        /// </summary>
        MonthCalendar calendarKalender = new MonthCalendar();

        public ReportBookingJournal()
        {
            InitializeComponent();
        }

        private void BookingJournal_Load(object sender, EventArgs e)
        {
            #region Konten
            account.client = client;
            project.client = client;

            // The account boxes are filled here through the same handler the drop-downs use when
            // they close; with no selection yet, each ends up on its blank first entry.
            Konto_DropDownClosed(cbxKVon, e);
            Konto_DropDownClosed(cbxKBis, e);
            Konto_DropDownClosed(cbxBKonto, e);

            cbxKVon.SelectedIndex = 0; // von
            cbxKBis.SelectedIndex = 0; // bis

            cbxSort1.SelectedIndex = cbxSort3.SelectedIndex = 0;

            // Index 2 of cbxSort2 is "Belegnummer", because index 0 is the blank "no further sort"
            // entry.
            cbxSort2.SelectedIndex = 2;

            cbxGebucht.SelectedIndex = 0;
            #endregion

            #region Projekte
            CreateProject();

            cbxProjekt.DataSource = project.liProject;
            #endregion

            tbxDVon.Focus();

            // This uses the same dd.MM.yyyy shape that Datum_Leave produces, covering the whole
            // booking year.
            tbxDVon.Text = "01.01." + client.Booking_year.ToString();
            tbxDBis.Text = "31.12." + client.Booking_year.ToString();

            
        }

        private void ReportBookingJournal_Activated(object sender, EventArgs e)
        {
            #region Projekte
            // Rebuilt on every activation so that projects added while this form was in the
            // background are listed. The current selection is kept.
            object selected = cbxProjekt.SelectedItem;

            CreateProject();

            cbxProjekt.DataSource = project.liProject;

            cbxProjekt.SelectedItem = selected;
            #endregion
        }

        /// <summary>
        /// Rebuilds liProject and liProject_id as parallel lists with a blank/null head, so a combo
        /// index maps straight to a project id and index 0 means no project.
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

        private void Datum_DoubleClick(object sender, EventArgs e)
        {
            // From here on, Click, KeyDown and DateSelected act on the visible calendar.
            calendarKalender = clKalender;
            clKalender.Visible = true;
            label3.Visible = label4.Visible = false;

            // This remembers which date box the chosen date is written back to.
            boxDatum = (TextBox)sender;
        }

        private void clKalender_DateSelected(object sender, DateRangeEventArgs e)
        {
            string month, day;

            // Zero-pads day and month, so 5 March 2024 becomes "05.03.2024".
            month = (calendarKalender.SelectionStart.Month).ToString();
            if (month.Length < 2)
            {
                month = "0" + month;
            }

            day = (calendarKalender.SelectionStart.Day).ToString();
            if (day.Length < 2)
            {
                day = "0" + day;
            }

            boxDatum.Text = (day + "." + month + "." +
                calendarKalender.SelectionStart.Year.ToString());
            label3.Visible = label4.Visible = true;

            calendarKalender.Visible = false;
        }

        private void Datum_Click(object sender, EventArgs e)
        {
            calendarKalender.Visible = false;
            label3.Visible = label4.Visible = true;
        }

        /// <summary>
        /// Normalises the typed date with the booking year 2024 as an example: "1.2.23" becomes
        /// "01.02.2023", "010224" becomes "01.02.2024" and "01022024" becomes "01.02.2024". A
        /// two-digit year takes its century from Booking_year.
        /// </summary>
        private void Datum_Leave(object sender, EventArgs e)
        {
            boxDatum = (TextBox)sender;

            string temp = boxDatum.Text;
            string day = "";
            string month = "";
            string year = "";
            if (temp.Contains('.'))
            {
                string[] date = temp.Split('.');
                if (date.Length == 3)
                {
                    day = date[0];
                    month = date[1];
                    year = date[2];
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
                        year = client.Booking_year.ToString().Substring(0, 2)
                            + year;
                    }
                }
                boxDatum.Text = day + "." + month + "." + year;
            }
            else
            {
                // Undotted input of any length other than 6 or 8 is left untouched and goes
                // straight to the check below.
                if ((temp.Length == 6) || (temp.Length == 8))
                {
                    day = temp.Substring(0, 2) + ".";
                    month = temp.Substring(2, 2) + ".";
                    if (temp.Length == 6)
                    {
                        year = client.Booking_year.ToString().Substring(0, 2) +
                            temp.Substring(4, 2);
                    }
                    if (temp.Length == 8)
                    {
                        year = temp.Substring(4, 4);
                    }
                    boxDatum.Text = day + month + year;
                }
            }
            try
            {
                // An empty box is allowed and later stands for the booking-year default. Otherwise
                // Convert.ToDateTime parses with the current culture, and a failure keeps focus in
                // the box.
                if (boxDatum.Text != "") Convert.ToDateTime(boxDatum.Text);
            }
            catch (System.Exception)
            {
                MessageBox.Show("Das Datum hat ein falsches Format.", "Fehler",
                    MessageBoxButtons.OK, MessageBoxIcon.Error);
                boxDatum.Focus();
            }
        }

        private void Datum_KeyDown(object sender, KeyEventArgs e)
        {
            calendarKalender.Visible = false;
            label3.Visible = label4.Visible = true;
        }

        private void btnDruck_Click(object sender, EventArgs e)
        {
            // A date that fails the date boxes' check is not printed, also when Enter prints.
            if (!global.DatesChecked(tbxDVon, tbxDBis, Datum_Leave)) return;
            string dDatumVon = tbxDVon.Text;
            string dDatumBis = tbxDBis.Text;
            string kontoVon = cbxKVon.SelectedItem.ToString();
            string kontoBis = cbxKBis.SelectedItem.ToString();
            string bkonto = cbxBKonto.SelectedItem.ToString();

            string[] sort;
            string strSort = "";
            string strProjekt = "";

            ElveNia.TelnoLixReport ssr;

            // Empty date boxes fall back to the whole booking year, and empty account boxes fall
            // back to fixed bounds.
            if (dDatumVon == "")
            {
                dDatumVon = "01.01." + client.Booking_year;
            }

            if (dDatumBis == "")
            {
                dDatumBis = "31.12." + client.Booking_year;
            }

            if (kontoVon == "")
            {
                kontoVon = "0100";
            }

            if (kontoBis == "")
            {
                kontoBis = "4990";
            }

            // Only the first word of the item is used for account-like fields, so "Konto1
            // (Bestandskonto)" yields "LEFT(Konto1,4) , Konto1". Other fields are sorted by the
            // item text.
            sort = cbxSort1.SelectedItem.ToString().Split(' ');
            strSort += sort[0];
            if (strSort == "Konto1" || strSort == "Konto2" || sort[0] == "Marker")
            {
                strSort = "LEFT(" + strSort + ",4) , " + strSort;
            }

            // cbxSort3 is read only when cbxSort2 is set, so a third key with an empty second key
            // is ignored. For example, Datum plus Belegnummer gives "Datum, Belegnummer".
            if (cbxSort2.SelectedIndex != 0)
            {
                sort = cbxSort2.SelectedItem.ToString().Split(' ');
                if (sort[0] == "Konto1" || sort[0] == "Konto2" || sort[0] == "Marker")
                {
                    strSort = strSort + ", LEFT(" + sort[0] + ",4) , " + sort[0];
                }
                else
                {
                    strSort = strSort + ", " + cbxSort2.SelectedItem.ToString();
                }

                if (cbxSort3.SelectedIndex != 0)
                {
                    sort = cbxSort3.SelectedItem.ToString().Split(' ');
                    if (sort[0] == "Konto1" || sort[0] == "Konto2" || sort[0] == "Marker")
                    {
                        strSort = strSort + ", LEFT(" + sort[0] + ",4) , " + sort[0];
                    }
                    else
                    {
                        strSort = strSort + ", " + cbxSort3.SelectedItem.ToString();
                    }
                }
            }
            
            if (cbxProjekt.SelectedIndex != 0)
            {
                // Relies on liProject_id lining up with the combo's items, as set up in
                // CreateProject.
                strProjekt = " AND Buchungen.PID = "
                    + project.liProject_id[cbxProjekt.SelectedIndex];
            }
            
            ssr = new ElveNia.TelnoLixReport();

            ssr.Text = "Buchungsjournal";
            ssr.Gliederung = client.Client_ident + " " + client.Client_name;
            ssr.jahr = client.Booking_year;
            ssr.maid = client.Client_number;

            ssr.Datum_von = dDatumVon;
            ssr.Datum_bis = dDatumBis;

            ssr.konto_von = kontoVon;
            ssr.konto_bis = kontoBis;

            ssr.bkonto = bkonto;
            
            ssr.order = strSort;

            // Each case is a filter fragment starting with AND, and "Beides" adds no condition.
            switch (cbxGebucht.SelectedItem.ToString())
            {
                case "Gebucht":
                    ssr.gebucht = "AND gebucht = true";
                    break;
                case "Ungebucht":
                    ssr.gebucht = "AND gebucht = false";
                    break;
                case "Beides":
                    ssr.gebucht = "";
                    break;
            }

            ssr.strProjekt = strProjekt;

            // ckbProjekt is hidden on the form, so this flag is set only if that checkbox is shown
            // and ticked.
            if (ckbProjekt.Checked)
            {
                ssr.projekt = true;
            }

            ssr.report = "Journal";

            // The label depends on whether the client's year is closed.
            if (!client.Closed)
            {
                ssr.Duplikat = "nicht abgeschlossen";
            }
            else
            {
                ssr.Duplikat = "abgeschlossen";
            }

            if (cbxProjekt.SelectedIndex != 0)
            {
                ssr.tText = "Buchungsjournal Projekt " + cbxProjekt.SelectedItem.ToString();
            }
            else
            {
                ssr.tText = "Buchungsjournal";
            }
            
            ssr.client = client;

            ssr.Show();
        }

        /// <summary>
        /// Refills the list as it opens using the Get...() methods, then restores the previous
        /// index. The stock-account box cbxBKonto lists only inventory accounts, and the other
        /// boxes also list income and expense accounts.
        /// </summary>
        private void Konto_DropDown(object sender, EventArgs e)
        {
            ComboBox ctr = (ComboBox)sender;

            int index = ctr.SelectedIndex;

            ctr.Items.Clear();

            account.accounts = new List<string>();
            account.accounts.Add("");

            #region Konten
            if (ctr != cbxBKonto)
            {
                account.GetAktiveIncome();
                account.GetAktiveExpense();
            }

            account.GetAktiveInventory();

            for (int i = 0; i < account.accounts.Count; i++)
            {
                ctr.Items.Add(account.accounts[i]);
            }
            #endregion

            // Nach dem Füllen der Box stand wieder beim ersten Eintrag, weil
            // index von SelectedIndex nicht neu zugeweisen wurde
            ctr.SelectedIndex = index;
        }

        /// <summary>
        /// Refills the box after closing using the ...Number() methods and keeps the chosen index;
        /// no selection (-1) maps to the blank entry 0.
        /// </summary>
        private void Konto_DropDownClosed(object sender, EventArgs e)
        {
            ComboBox ctr = (ComboBox)sender;

            int index = ctr.SelectedIndex;

            ctr.Items.Clear();

            account.accounts = new List<string>();
            account.accounts.Add("");

            #region Konten
            if (ctr != cbxBKonto)
            {
                account.GetAktiveIncomeNumber();
                account.GetAktiveExpenseNumber();
            }

            account.GetAktiveInventoryNumber();

            for (int i = 0; i < account.accounts.Count; i++)
            {
                ctr.Items.Add(account.accounts[i]);
            }
            #endregion

            ctr.SelectedIndex = (index == -1) ? 0 : index;
        }

        private void ReportBookingJournal_Leave(object sender, EventArgs e)
        {
            // Hides the form instead of closing it when focus moves elsewhere.
            Visible = false;
        }

        private void ReportBookingJournal_FormClosing(object sender, FormClosingEventArgs e)
        {
            // The cast assumes the form is an MDI child of Main, which is left to decide on
            // closing through CloseForm.
            Form form = this.MdiParent;
            Main main = (Kassenbuch.Main)form;
            main.CloseForm(this, e);
        }
    }
}
