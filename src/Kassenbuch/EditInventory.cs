/*
 * Lets the user create or edit an inventory account, keeping the loaded values in account and
 * writing changes through the separate working copy save_account. The public account and client
 * fields are read when the form loads: an empty Account_number means a new account; otherwise the
 * account is loaded, its number is split into a four-digit main account and a sub number, and
 * controls are locked when it is a main account, already has bookings this year or is protective.
 * Saving either updates the account, posting a correction entry in the previous year when the
 * opening balance changed outside the client's first year, or creates it and then refreshes the
 * MDI parent.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace Kassenbuch
{
    public partial class EditInventory : Form
    {
        /// <summary>
        /// True when the loaded account number has only four digits; the main-account combo and the
        /// number box are then disabled, and saving keeps the loaded number instead of reading
        /// those controls.
        /// </summary>
        Boolean main_account = false;

        /// <summary>
        /// The account being edited, with its loaded values; later steps compare the user's input
        /// against these to detect changes to the number or the opening balance.
        /// </summary>
        public Classes.Account account = new Classes.Account();
        public Classes.Client client = new Classes.Client();
        private Classes.Global global = new Classes.Global();

        /// <summary>
        /// Working copy that collects the input and is written on save; it also serves every lookup
        /// (account lists, free numbers, duplicate checks) and carries the error flag and messages.
        /// </summary>
        Classes.Account save_account = new Classes.Account();

        public EditInventory()
        {
            InitializeComponent();
        }

        private void EditInventory_Load(object sender, EventArgs e)
        {
            btnDelete.Visible = false;
            save_account.client = this.client;
            account.client = this.client;
            // An empty number means a new account: nothing is loaded and the number controls stay
            // enabled.
            if (account.Account_number != "")
            {
                account.GetAccount();

                lblKontoName.Text = "Gewähltes Konto: " + account.Account_number + account.Account_nr;
                
                // Copies the loaded id into the working copy.
                save_account.Account_id = Convert.ToInt64(account.Account_id.ToString().Clone());
                if(account.GetTotalCountBookingsPerAccount() > 0 || account.Account_number.Length == 4)
                {
                    btnDelete.Visible = false;
                }
                // A longer number holds the sub number after the first four digits; for example,
                // "210015" gives Account_nr 15.
                if (account.Account_number.Length > 4)
                {
                    account.Account_nr = Convert.ToInt64(account.Account_number.Substring(4));
                    save_account.Account_nr = Convert.ToInt64(account.Account_nr.ToString().Clone());
                }
                else
                {
                    cbxBestand.Enabled = false;
                    tbxNr.Enabled = false;
                    main_account = true;
                }
                // Cuts the number down to its four-digit main account, such as "2100", so it can
                // be matched against the combo items below.
                account.Account_number = account.Account_number.Substring(0, 4);
                save_account.Account_number = account.Account_number;

                // A nonzero or null opening balance locks the active checkbox; only an exact 0
                // leaves it to the user, matching the rule in tbxAnfangsbestand_Leave.
                if(account.Start_figure != 0 || account.Start_figure == null)
                {
                    ckbaktiv.Enabled = false;
                }

                // Runs after save_account.Account_number has been set, and CheckAvailableBookings
                // overwrites it with the full main account plus sub number.
                if (CheckAvailableBookings())
                {
                    MessageBox.Show("Einige Funktionen sind gesperrt, da in diesem Jahr schon entsprechende Buchungen mit dem Konto vorgenommen wurden.", "Hinweis", MessageBoxButtons.OK, MessageBoxIcon.Information);

                    cbxBestand.Enabled = false;
                    tbxNr.Enabled = false;
                    ckbaktiv.Enabled = false;
                }

                if (account.Protective)
                {
                    tbxAnfangsbestand.Enabled = false;
                    ckbaktiv.Enabled = false;
                }
            }
            else
            {
                lblKontoName.Text = "";
            }

            // Refills the combo before the main account is selected below; at this point no item
            // is selected, so the index is -1 and the method picks the empty first entry and skips
            // its number suggestion.
            DataSource_BestandNr(cbxBestand, e);

            cbxBestand.SelectedItem = account.Account_number;
            tbxNr.Text = account.Account_nr.ToString();
            tbxBezeichnung.Text = account.Account_Name;
            ckbaktiv.Checked = account.Active;
            cbxListe.Checked = account.List;
            tbxAnfangsbestand.Text = account.Start_figure.ToString();
        }

        /// <summary>
        /// Reports whether the full account number already has bookings. As a side effect it leaves
        /// the concatenated number, for example "2100" + 15 = "210015", in
        /// save_account.Account_number. A new account (empty number) always yields false.
        /// </summary>
        private Boolean CheckAvailableBookings()
        {
            if (account.Account_number != "")
            {
                save_account.Account_number = account.Account_number + account.Account_nr;
                if (save_account.GetCountBookingsPerAccount() > 0)
                {
                    return true;
                }
            }

            return false;
        }

        private void btnSchließen_Click(object sender, EventArgs e)
        {
            if (account.Account_number != "")
            {
                // Text that does not parse as a number becomes a null opening balance rather than
                // an exception.
                if (global.IsDouble(tbxAnfangsbestand.Text))
                {
                    save_account.Start_figure = Convert.ToDouble(tbxAnfangsbestand.Text);
                }
                else
                {
                    save_account.Start_figure = null;
                }

                // A positive opening balance always makes the account active; zero, a negative
                // value or null leaves the choice to the checkbox.
                if (save_account.Start_figure > 0 && save_account.Start_figure != null)
                {
                    save_account.Active = true;
                }
                else
                {
                    save_account.Active = ckbaktiv.Checked;
                }

                // For a main account the combo and number box are disabled, so the working copy
                // keeps the four-digit number set during load.
                if (!main_account)
                {
                    save_account.Account_number = cbxBestand.SelectedItem.ToString();
                    if (global.IsNumber64(tbxNr.Text))
                    {
                        save_account.Account_nr = Convert.ToInt64(tbxNr.Text);
                    }
                    else
                    {
                        save_account.Account_nr = null;
                    }
                }
                save_account.Account_Name = tbxBezeichnung.Text;
                save_account.List = cbxListe.Checked;

                // The save runs only while the working copy reports no error; otherwise MissedInfo
                // lists the collected messages and the form stays open.
                if (save_account.error == false)
                {
                    save_account.UpdateAccount();
                    // Nullable comparison: a change from a value to null or back also counts as
                    // different; RevisionBooking then posts nothing because neither of its
                    // comparisons holds.
                    if (save_account.Start_figure != account.Start_figure)
                    {
                        // Outside the client's first year the change is posted as a correction
                        // entry instead of rewriting the stored opening balance.
                        if (client.GetFirstYear() != client.Booking_year)
                        {
                            RevisionBooking();
                        }
                        else 
	                    {
		                    save_account.UpdateStartFigure();
	                    }
                    }
                    Close();
                }
                else
                {
                    MissedInfo();
                }
            }
            else
            {
                // New accounts are created with indicator "B", and every field is read from the
                // controls because nothing is locked.
                save_account.Indicator = "B";
                save_account.Account_number = cbxBestand.SelectedItem.ToString();
                if (global.IsNumber64(tbxNr.Text))
                {
                    save_account.Account_nr = Convert.ToInt64(tbxNr.Text);
                }
                else
                {
                    save_account.Account_nr = null;
                }
                save_account.Account_Name = tbxBezeichnung.Text;
                if (global.IsDouble(tbxAnfangsbestand.Text))
                {
                    save_account.Start_figure = Convert.ToDouble(tbxAnfangsbestand.Text);
                }
                else
                {
                    save_account.Start_figure = null;
                }
                if (save_account.Start_figure > 0 && save_account.Start_figure != null)
                {
                    save_account.Active = true;
                }
                else
                {
                    save_account.Active = ckbaktiv.Checked;
                }
                save_account.List = cbxListe.Checked;

                if (save_account.error == false)
                {
                    save_account.SetAccount();

                    // After creation the MDI parent re-enables its children, reloads its account
                    // list and shows its inventory form; the closing handler repeats the first two
                    // calls.
                    Main mdi = (Main)MdiParent;
                    mdi.EnableAllChilds();
                    mdi.SetAccountList();
                    mdi.OpenForm(mdi.inventory);

                    Close();
                }
                else
                {
                    MissedInfo();
                }
                
            }
        }

        /// <summary>
        /// Posts the difference between the old and new opening balance as a correction entry.
        /// Accounts starting with 16 or 17 use the opposite counter account. For example, 2100/15
        /// lowered from 100 to 80 posts 20 against 4900; raised from 80 to 100, it posts 20 against
        /// 2900. If either balance is null, neither branch runs: account2 stays empty and figure
        /// stays 0, so no entry is posted.
        /// </summary>
        private void RevisionBooking()
        {
            String account1 = save_account.Account_number + save_account.Account_nr;
            String account2 = "";
            double figure = 0;

            if (save_account.Start_figure < account.Start_figure)
            {
                if (account1.Substring(0, 2) == "16" || account1.Substring(0, 2) == "17")
                {
                    account2 = "2900";
                }
                else
                {
                   account2 = "4900";
                }
                figure = Convert.ToDouble(account.Start_figure) - Convert.ToDouble(save_account.Start_figure);
            }
            if (save_account.Start_figure > account.Start_figure)
            {
                if (account1.Substring(0, 2) == "16" || account1.Substring(0, 2) == "17")
                {
                    account2 = "4900";
                }
                else
                {
                    account2 = "2900";
                }
                figure = Convert.ToDouble(save_account.Start_figure) - Convert.ToDouble(account.Start_figure);
            }

            if (account2 == "")
            {
                return;
            }

            Classes.Booking booking = new Classes.Booking();
            booking.Revision = true;
            booking.Booked = true;
            booking.Account1 = account1;
            booking.Account2 = account2;
            // Rounds away floating-point noise, for example 100 - 80.1 becomes 19.9.
            booking.Figure = Math.Round(figure, 2);
            booking.Booking_text = "Korrekturbuchung";
            // The entry is booked on a clone of the client set to the previous booking year.
            booking.client = client.Clone();
            booking.client.Booking_year = client.Booking_year - 1;
            booking.client.Client_number = client.Client_number;
            // Today's date is formatted as dd.MM.yyyy and parsed back to drop the time of day; the
            // parse uses the current culture.
            booking.Booking_date = Convert.ToDateTime(DateTime.Now.ToString("dd.MM.yyyy"));
            booking.SetBooking();
        }

        /// <summary>
        /// Marks all four input fields, shows the error messages numbered as "[1] message", and
        /// then clears the error flag and message list so the next save attempt is judged only on
        /// its own input.
        /// </summary>
        private void MissedInfo()
        {
            cbxBestand.BackColor = global.alertColor;
            tbxNr.BackColor = global.alertColor;
            tbxBezeichnung.BackColor = global.alertColor;
            tbxAnfangsbestand.BackColor = global.alertColor;


            String error = "Angaben unvollständig!\r\n\r\n";
            int zeile = 0;
            foreach (String key in save_account.error_msg)
            {
                zeile++;
                error = error + "[" + zeile + "] " + key + "\r\n";
            }
            MessageBox.Show(error, "Unvollständig", MessageBoxButtons.OK, MessageBoxIcon.Hand);
            save_account.error = false;
            save_account.error_msg = new List<string>();
        }

        private void tbxNr_Leave(object sender, EventArgs e)
        {
            // Index 0 is the empty first entry, so with no main account chosen the number is not
            // checked.
            if (cbxBestand.SelectedIndex != 0)
            {
                // Checks only when the number or main account differs from the loaded one, so the
                // account's own existing number is not reported as a duplicate.
                if (tbxNr.Text != account.Account_nr.ToString() || cbxBestand.SelectedItem.ToString() != account.Account_number)
                {
                    save_account.Account_number = cbxBestand.SelectedItem.ToString();
                    if (global.IsNumber64(tbxNr.Text))
                    {
                        save_account.Account_nr = Convert.ToInt64(tbxNr.Text);
                    }
                    // Short-circuit order matters: the number is converted only after IsNumber64
                    // has accepted it. Non-numeric input leaves the previous Account_nr in the
                    // working copy.
                    if (tbxNr.Text == "" || !global.IsNumber64(tbxNr.Text) || Convert.ToInt64(tbxNr.Text) == 0 || save_account.CheckAccountNr())
                    {
                        MessageBox.Show("Die gewählte Nummer exisitiert bereits, ist 0 oder wurde nicht angegeben. Die Nummer wird zurückgesetzt.", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);

                        save_account.Account_number = cbxBestand.SelectedItem.ToString();
                        // For a changed main account the number resets to the value GetNumber
                        // returns for it; for the loaded main account it resets to the original
                        // sub number.
                        if (cbxBestand.SelectedItem.ToString() != account.Account_number)
                        {
                            tbxNr.Text = save_account.GetNumber().ToString();
                        }
                        else
                        {
                            tbxNr.Text = account.Account_nr.ToString();
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Runs when the list opens: reloads the items from GetInAktiveInventory with an empty
        /// first entry and restores the selection by position.
        /// </summary>
        private void DataSource_Bestand(object sender, EventArgs e)
        {
            int index = ((ComboBox)sender).SelectedIndex;
            ((ComboBox)sender).Items.Clear();

            save_account.ClearAccounts();
            save_account.accounts.Add("");
            save_account.GetInAktiveInventory();

            for (int i = 0; i < save_account.accounts.Count; i++)
            {
                ((ComboBox)sender).Items.Add(save_account.accounts[i]);
            }
            ((ComboBox)sender).SelectedIndex = index;
        }

        /// <summary>
        /// Runs when the list closes and once during load: reloads the items from
        /// GetInAktiveInventoryNumber with an empty first entry and falls back to that entry when
        /// nothing was selected. It also clears the working copy's error state. When a real entry
        /// is chosen, it fills the number box: for example, while editing 2100/15, choosing 2210
        /// shows GetNumber's value for 2210, and choosing 2100 again restores 15.
        /// </summary>
        private void DataSource_BestandNr(object sender, EventArgs e)
        {
            int index = ((ComboBox)sender).SelectedIndex;
           
            ((ComboBox)sender).Items.Clear();

            save_account.ClearAccounts();
            save_account.accounts.Add("");
            save_account.GetInAktiveInventoryNumber();

            for (int i = 0; i < save_account.accounts.Count; i++)
            {
                ((ComboBox)sender).Items.Add(save_account.accounts[i]);
            }

            if (index == -1)
            {
                ((ComboBox)sender).SelectedIndex = 0;
            }
            else
            {
                ((ComboBox)sender).SelectedIndex = index;
            }

            save_account.error = false;
            save_account.error_msg = new List<string>();
            if (index != -1)
            {
                if (index != 0)
                {
                    if (cbxBestand.SelectedItem.ToString() != account.Account_number)
                    {
                        save_account.Account_number = cbxBestand.SelectedItem.ToString();
                        tbxNr.Text = save_account.GetNumber().ToString();
                    }
                    if (cbxBestand.SelectedItem.ToString() == account.Account_number)
                    {
                        tbxNr.Text = account.Account_nr.ToString();
                    }
                }
            }
        }

        /// <summary>
        /// Runs on every Close, including the ones from the buttons, so the parent's children are
        /// re-enabled and its account list reloaded however the form ends.
        /// </summary>
        private void EditInventory_FormClosing(object sender, FormClosingEventArgs e)
        {
            Main mdi = (Main)MdiParent;
            mdi.EnableAllChilds();
            mdi.SetAccountList();
        }

        private void tbxAnfangsbestand_Leave(object sender, EventArgs e)
        {
            if (global.IsDouble(tbxAnfangsbestand.Text))
            {
                // The active checkbox is unlocked only for an opening balance of exactly 0 with no
                // bookings this year on an unprotected account; text that is not a number leaves
                // its state unchanged.
                if (Convert.ToDouble(tbxAnfangsbestand.Text) == 0 && !CheckAvailableBookings() && !account.Protective)
                {
                    ckbaktiv.Enabled = true;
                }
                else
                {
                    ckbaktiv.Enabled = false;
                }
            }
        }

        /// <summary>
        /// Leaves without saving and shows the parent's inventory form.
        /// </summary>
        private void btnClose_Click(object sender, EventArgs e)
        {
            Main mdi = (Main)MdiParent;
            mdi.EnableAllChilds();
            mdi.SetAccountList();
            mdi.OpenForm(mdi.inventory);

            Close();
        }

        private void btnDelete_Click(object sender, EventArgs e)
        {
            // The second button, No, is the default, so pressing Enter does not delete.
            DialogResult result = MessageBox.Show("Das Konto wirklich löschen?", "Konto löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2);
            if (result == DialogResult.Yes)
            {
                // Deletes the loaded account, not the working copy, and then switches the parent
                // to its income form.
                account.DeleteAccount();
                MessageBox.Show("Konto erfolgreich gelöscht", "Gelöscht", MessageBoxButtons.OK, MessageBoxIcon.Information);

                Main mdi = (Main)MdiParent;
                mdi.EnableAllChilds();
                mdi.OpenForm(mdi.income);

                Close();
            }
        }
    }
}
