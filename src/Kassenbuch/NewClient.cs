/*
 * Collects the data for a new client (Mandant), fills a shared Classes.Client object from the text
 * boxes and, after a rank check and an activation-key check, saves the client and copies accounts
 * for it. On load the tier combo box is bound to the client's tier list. The create button copies
 * all fields into the client object. The client's error flag then decides between the key check
 * and MissedInfo, which lists the client's error messages and resets both.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace Kassenbuch
{
    #region Form for adding a new client

    public partial class NewClient : Form
    {
        #region variable declaration

        // Initialisierung der benötigten Klassen
        Classes.Client client = new Classes.Client();
        /// <summary>
        /// Used for the numeric checks on the number and year fields and for checking the
        /// activation key against the number.
        /// </summary>
        Classes.Global global = new Classes.Global();
        /// <summary>
        /// Receives the saved client object and copies accounts for it after SetClient.
        /// </summary>
        Classes.Account account = new Classes.Account();

        #endregion

        #region Form startup and control

        public NewClient()
        {
            InitializeComponent();
        }

        private void NewClient_Load(object sender, EventArgs e)
        {
            // Tiers must be fetched before binding so that the drop-down list has items to select
            // from.
            client.GetClientTiers();
            cbxGltyp.DataSource = client.client_tiers;
            cbxGltyp.Focus();
        }

        // Eingaben übernehmen und neuen Mandanten anlegen
        private void btnAnlegen_Click(object sender, EventArgs e)
        {
            // Runs before any field is copied, so a rejected tier leaves the client object
            // untouched by this click.
            if (!checkRank())
            {
                System.Windows.Forms.MessageBox.Show("Die gewählte Gliederungsebene ist ungültig! Bitte eine andere Gliederungsebene auswählen ", "Anlegen fehlgeschlagen", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }

            client.Client_ident = tbxGlnummer.Text;

            if (cbxGltyp.SelectedItem.ToString() == "")
            {
                client.Client_tier_id = null;
            }
            else
            {
                // Stores the list position of the selection, not the item itself, so the tier id
                // depends on the order of client_tiers.
                client.Client_tier_id = Convert.ToInt16(cbxGltyp.SelectedIndex);
            }

            client.Client_name = tbxGlname.Text;

            // A number that fails IsNumber64 is stored as an empty ident, while the key check
            // further down still reads the raw text box.
            if (global.IsNumber64(tbxGlnummer.Text) == false)
            {
                client.Client_ident = "";
            }

            if (client.Client_ident == client.test_client)
            {
                client.Client_name = "Testmandant " + client.Client_name;
            }

            if (client.Client_ident == client.training_client)
            {
                client.Client_name = "Schulungsmandant " + client.Client_name;
            }

            if (global.IsNumber64(tbxGljahr.Text))
            {
                client.Booking_year = Convert.ToInt32(tbxGljahr.Text);
            }
            else
            {
                // A non-numeric or empty year is stored as 0.
                client.Booking_year = 0;
            }

            client.Street = tbxStrasse.Text;
            client.Location = tbxOrt.Text;
            client.Post_code = tbxPLZ.Text;
            client.Cashier = tbxKassierer.Text;
            client.Chairperson = tbxVorsitzender.Text;
            client.Controller1 = tbxRevisor1.Text;
            client.Controller2 = tbxRevisor2.Text;
            client.Controller3 = tbxRevisor3.Text;
            client.Subscriber = "KassiererIn";


            if (client.error == false)
            {
                // Test and training numbers pass without a valid key; any other number must match
                // tbxKey according to CheckKey.
                if (global.CheckKey(Convert.ToInt64(tbxGlnummer.Text), tbxKey.Text) || tbxGlnummer.Text == client.test_client || tbxGlnummer.Text == client.training_client)
                {

                    // The default button is No, so pressing Enter in this box does not confirm.
                    if (System.Windows.Forms.MessageBox.Show("Sind alle Angaben korrekt ausgefüllt?", "Bitte Eingaben kontrollieren", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) == System.Windows.Forms.DialogResult.Yes)
                    {
                        // The client is saved first and then handed to account, so CopyAccounts
                        // works on the saved client.
                        client.SetClient();
                        account.client = client;
                        account.CopyAccounts();
                        this.Close();
                    }
                }
                else
                {
                    System.Windows.Forms.MessageBox.Show("Der Freischaltcode ist ungültig!\r\nMögliche Ursachen:\r\n- Bindestriche weggelassen\r\n- Zahlendreher\r\n- falsche Gliederungsnummer\r\n- falscher Code vom LV/BZ\r\nBitte ggf. mit dem LV/BZ in Verbindung setzen.", "Aktivierung fehlgeschagen", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return;
                }
            }
            else
            {
                MissedInfo();
            }
        }

        private bool checkRank()
        {
            // Index 0 skips the check. Index 1 requires every digit from position 3 on to be "0":
            // "123000000000" passes and "123400000000" fails at position 3. Any other index, or
            // text of three or fewer characters, passes.
            if (cbxGltyp.SelectedIndex != 0)
            {
                string ClientIdent = tbxGlnummer.Text;

                for (int i = 3; i < ClientIdent.Length; i++)
                {
                    if (ClientIdent.Substring(i, 1) != "0" && (cbxGltyp.SelectedIndex == 1))
                    {
                        return false;
                    }
                }
            }

            return true;
        }

        // falls Eingaben unvollständig sind
        // => eine Box mit fehlenden Informationen aufmachen
        private void MissedInfo()
        {
            string info = "Angaben unvollständig!\r\n\r\n";

            int i = 0;
            foreach (string text in client.error_msg)
            {
                i++;
                // Numbers the messages from 1, e.g. "[1] text".
                info = info + "[" + i + "] " + text + "\r\n";
            }

            System.Windows.Forms.MessageBox.Show(info, "Unvollständig", MessageBoxButtons.OK, MessageBoxIcon.Error);
            // Clears the flag and the messages so the next click starts without errors from this
            // one.
            client.error = false;
            client.error_msg = new System.Collections.Generic.List<string>();
        }

        // falls der Nutzer abbricht => Fenster schließen
        private void btnAbbrechen_Click(object sender, EventArgs e)
        {
            if (System.Windows.Forms.MessageBox.Show("Eingegebene Daten verwerfen?", "Abbrechen", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) == System.Windows.Forms.DialogResult.Yes)
            {
                this.Close();
            }
        }
        #endregion

        #region Error control

        // Verbleibende Anzahl an Stellen anzeigen
        private void tbxGlnummer_TextChanged(object sender, EventArgs e)
        {
            int length = tbxGlnummer.Text.Length;
            // Shows how many characters remain: typing 5 characters shows "7". MaxLength 12 stops
            // typed input before the count goes below zero.
            lbllänge.Text = Convert.ToString(12 - length);
        }
        #endregion
    }
    #endregion
}
