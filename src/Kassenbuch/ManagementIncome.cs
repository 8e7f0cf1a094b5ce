/*
 * Lists the client's income and expense accounts in a grid, greys out the inactive ones, and edits
 * one account at a time through the fields below. The main-account combo box and main_numbers are
 * built in parallel, so a selected index maps to a main-account number. A double-click loads an
 * account and uses its length and booking count to decide whether the number fields and deletion
 * stay usable. Saving builds a new account object from the fields, then inserts or updates
 * depending on whether an account was loaded.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Windows.Forms;

namespace Kassenbuch
{
    /// <summary>
    /// "Einnahme-/Ausgabekonten": listet die Einnahme-, Zuwendungs- und Ausgabekonten des Mandanten
    /// und legt Unterkonten zu den Hauptkonten an, ändert und löscht sie, wie ManagementInventory
    /// und EditInventory es für die Bestandskonten tun. Die Kontonummer eines Unterkontos ist das
    /// vierstellige Hauptkonto mit angehängter Zusatzziffer, Marker und Gruppierung kommen vom
    /// Hauptkonto.
    /// </summary>
    public class ManagementIncome : Form
    {
        /// <summary>
        /// NewAccount passes this to each account object the form creates.
        /// </summary>
        public Classes.Client client = new Classes.Client();
        private Classes.Global global = new Classes.Global();
        /// <summary>
        /// The loaded account, or a fresh one while a new sub-account is entered.
        /// </summary>
        private Classes.Account account = new Classes.Account();
        /// <summary>
        /// Bare main-account numbers, index-aligned with cbxHaupt.Items, including the blank entry
        /// at index 0.
        /// </summary>
        private List<string> main_numbers = new List<string>();

        private Label label1 = new Label();
        private Label lblInfo = new Label();
        private DataGridView dgvKonten = new DataGridView();
        private GroupBox grpKonto = new GroupBox();
        private Label lblKontoName = new Label();
        private Label lblHaupt = new Label();
        private ComboBox cbxHaupt = new ComboBox();
        private Label lblNr = new Label();
        private TextBox tbxNr = new TextBox();
        private Label lblBezeichnung = new Label();
        private TextBox tbxBezeichnung = new TextBox();
        private CheckBox ckbAktiv = new CheckBox();
        private FlowLayoutPanel flowLayoutPanel1 = new FlowLayoutPanel();
        private Button btnNeu = new Button();
        private Button btnSpeichern = new Button();
        private Button btnLöschen = new Button();

        public ManagementIncome()
        {
            InitializeComponent();
        }

        private void ManagementIncome_Load(object sender, EventArgs e)
        {
            Classes.Account main = NewAccount();
            // Both calls fill the same object; the combo box and main_numbers are taken from its
            // accounts and accountnumbers, which must stay in the same order.
            main.GetAktiveMainIncome();
            main.GetAktiveMainExpense();
            cbxHaupt.Items.Add("");
            cbxHaupt.Items.AddRange(main.accounts.ToArray());
            main_numbers.Add("");
            main_numbers.AddRange(main.accountnumbers);
            RefreshInput();
        }

        private void ManagementIncome_Activated(object sender, EventArgs e)
        {
            FillTable();
        }

        private Classes.Account NewAccount()
        {
            Classes.Account acc = new Classes.Account();
            acc.client = client;
            return acc;
        }

        // Tabelle: alle Einnahme-/Ausgabekonten, nicht aktive grau
        private void FillTable()
        {
            // The grid shows every account; the separate active list only decides the colour.
            Classes.Account all = NewAccount();
            all.GetAllIncome();
            all.GetAllExpense();
            Classes.Account active = NewAccount();
            active.GetAktiveIncome();
            active.GetAktiveExpense();

            DataTable dt = new DataTable("Konten");
            dt.Columns.Add("Kontonummer");
            dt.Columns.Add("Konto");
            for (int i = 0; i < all.accountnumbers.Count; i++)
            {
                // The name is the display text minus its leading number, e.g. number "41001" with
                // text "41001 Name" gives "Name"; this relies on accounts and accountnumbers
                // matching by index.
                dt.Rows.Add(all.accountnumbers[i], all.accounts[i].Substring(all.accountnumbers[i].Length).Trim());
            }
            dgvKonten.DataSource = dt;
            for (int i = 0; i < dgvKonten.Rows.Count; i++)
            {
                // Rows whose number is not among the active accounts are drawn in lckColor.
                if (!active.accountnumbers.Contains(Convert.ToString(dgvKonten.Rows[i].Cells["Kontonummer"].Value)))
                {
                    dgvKonten.Rows[i].DefaultCellStyle.ForeColor = global.lckColor;
                }
            }
        }

        // Eingabe für ein neues Unterkonto
        private void RefreshInput()
        {
            account = NewAccount();
            lblKontoName.Text = "Neues Unterkonto";
            cbxHaupt.Enabled = true;
            tbxNr.Enabled = true;
            cbxHaupt.SelectedIndex = 0;
            tbxNr.Text = "";
            tbxBezeichnung.Text = "";
            ckbAktiv.Checked = true;
            btnLöschen.Enabled = false;
            cbxHaupt.BackColor = tbxNr.BackColor = tbxBezeichnung.BackColor = global.stdColor;
        }

        private void dgvKonten_CellDoubleClick(object sender, DataGridViewCellEventArgs e)
        {
            if (e.RowIndex < 0)
                return;
            account = NewAccount();
            account.Account_number = Convert.ToString(dgvKonten.Rows[e.RowIndex].Cells["Kontonummer"].Value);
            account.GetAccount();
            string number = account.Account_number;
            lblKontoName.Text = "Gewähltes Konto: " + number;
            // The first four characters are the main account and the rest is the suffix shown in
            // tbxNr, e.g. "41001" gives "4100" and "1"; IndexOf -1 falls back to the blank entry.
            cbxHaupt.SelectedIndex = Math.Max(0, main_numbers.IndexOf(number.Substring(0, 4)));
            tbxNr.Text = number.Length > 4 ? number.Substring(4) : "";
            tbxBezeichnung.Text = account.Account_Name;
            ckbAktiv.Checked = account.Active;
            // Hauptkonten und bebuchte Konten behalten ihre Nummer; gelöscht werden nur unbebuchte Unterkonten.
            bool booked = account.GetTotalCountBookingsPerAccount() > 0;
            cbxHaupt.Enabled = tbxNr.Enabled = number.Length > 4 && !booked;
            btnLöschen.Enabled = number.Length > 4 && !booked;
        }

        private void btnSpeichern_Click(object sender, EventArgs e)
        {
            Classes.Account save_account = NewAccount();
            save_account.Account_id = account.Account_id;
            // A loaded four-character account is a main account: its number is kept as stored, and
            // cbxHaupt and tbxNr are ignored.
            if (account.Account_id != null && account.Account_number.Length == 4)
            {
                // Hauptkonto: nur Bezeichnung und aktiv
                save_account.Account_number = account.Account_number;
            }
            else
            {
                save_account.Account_number = main_numbers[Math.Max(0, cbxHaupt.SelectedIndex)];
                save_account.Account_nr = global.IsNumber64(tbxNr.Text) ? Convert.ToInt64(tbxNr.Text) : (long?)null;
                // The duplicate check runs only when no error is flagged yet and the combined
                // number differs from the loaded one, so re-saving "41001" as "4100" plus 1 does
                // not find itself.
                if (!save_account.error && (save_account.Account_number + save_account.Account_nr) != account.Account_number && save_account.CheckAccountNr())
                {
                    save_account.error = true;
                    save_account.error_msg.Add("Die Kontonummer existiert bereits.");
                }
            }
            save_account.Account_Name = tbxBezeichnung.Text;
            save_account.Active = ckbAktiv.Checked;

            if (save_account.error)
            {
                MissedInfo(save_account);
                return;
            }
            // Insert or update is chosen by whether an account was loaded, not by the fields.
            if (account.Account_id == null)
                save_account.SetAccount();
            else
                save_account.UpdateAccount();
            FillTable();
            RefreshInput();
        }

        private void btnLöschen_Click(object sender, EventArgs e)
        {
            if (MessageBox.Show("Das Konto wirklich löschen?", "Konto löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) == DialogResult.Yes)
            {
                // Deletes the account loaded by the last double-click; btnLöschen is enabled only
                // for unbooked sub-accounts.
                account.DeleteAccount();
                MessageBox.Show("Konto erfolgreich gelöscht", "Gelöscht", MessageBoxButtons.OK, MessageBoxIcon.Information);
                FillTable();
                RefreshInput();
            }
        }

        private void MissedInfo(Classes.Account save_account)
        {
            // All three fields are marked whichever message applies; RefreshInput restores
            // stdColor.
            cbxHaupt.BackColor = tbxNr.BackColor = tbxBezeichnung.BackColor = global.alertColor;
            string error = "Angaben unvollständig!\r\n\r\n";
            int zeile = 0;
            foreach (string key in save_account.error_msg)
            {
                zeile++;
                error = error + "[" + zeile + "] " + key + "\r\n";
            }
            MessageBox.Show(error, "Unvollständig", MessageBoxButtons.OK, MessageBoxIcon.Hand);
        }

        private void ManagementIncome_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Closing is handed to the MDI parent along with the event arguments.
            Main main = (Main)MdiParent;
            main.CloseForm(this, e);
        }

        /// <summary>
        /// Builds the layout in code; AcceptButton makes Enter trigger btnSpeichern, and a
        /// FlowLayoutPanel arranges the three buttons.
        /// </summary>
        private void InitializeComponent()
        {
            this.label1.AutoSize = true;
            this.label1.Font = new Font("Microsoft Sans Serif", 16F);
            this.label1.Location = new Point(7, 9);
            this.label1.Text = "Einnahme-/Ausgabekontenverwaltung";
            this.lblInfo.Location = new Point(12, 45);
            this.lblInfo.Size = new Size(560, 18);
            this.lblInfo.Text = "Zum Öffnen/Bearbeiten Doppelklick, auf den gewünschten Datensatz";
            this.dgvKonten.AllowUserToAddRows = false;
            this.dgvKonten.AllowUserToDeleteRows = false;
            this.dgvKonten.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            this.dgvKonten.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill;
            this.dgvKonten.Location = new Point(12, 66);
            this.dgvKonten.ReadOnly = true;
            this.dgvKonten.RowHeadersVisible = false;
            this.dgvKonten.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            this.dgvKonten.Size = new Size(560, 260);
            this.dgvKonten.CellDoubleClick += new DataGridViewCellEventHandler(this.dgvKonten_CellDoubleClick);

            this.grpKonto.Anchor = AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            this.grpKonto.Location = new Point(12, 334);
            this.grpKonto.Size = new Size(560, 160);
            this.grpKonto.Text = "Konto";
            this.lblKontoName.Location = new Point(7, 18);
            this.lblKontoName.Size = new Size(400, 16);
            this.lblHaupt.Location = new Point(7, 42);
            this.lblHaupt.Size = new Size(90, 16);
            this.lblHaupt.Text = "Hauptkonto:*";
            this.cbxHaupt.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cbxHaupt.Location = new Point(104, 39);
            this.cbxHaupt.Size = new Size(250, 21);
            this.lblNr.Location = new Point(370, 42);
            this.lblNr.Size = new Size(60, 16);
            this.lblNr.Text = "Nummer:*";
            this.tbxNr.Location = new Point(434, 39);
            this.tbxNr.Size = new Size(60, 20);
            this.lblBezeichnung.Location = new Point(7, 69);
            this.lblBezeichnung.Size = new Size(90, 16);
            this.lblBezeichnung.Text = "Bezeichnung:*";
            this.tbxBezeichnung.Location = new Point(104, 66);
            this.tbxBezeichnung.Size = new Size(390, 20);
            this.ckbAktiv.Location = new Point(104, 90);
            this.ckbAktiv.Size = new Size(80, 20);
            this.ckbAktiv.Text = "aktiv";
            this.btnNeu.Size = this.btnSpeichern.Size = this.btnLöschen.Size = new Size(85, 40);
            this.btnNeu.Text = "Unterkonto anlegen";
            this.btnNeu.Click += (s, e) => RefreshInput();
            this.btnSpeichern.Text = "Speichern";
            this.btnSpeichern.Click += new EventHandler(this.btnSpeichern_Click);
            this.btnLöschen.Text = "Löschen";
            this.btnLöschen.Click += new EventHandler(this.btnLöschen_Click);
            this.flowLayoutPanel1.Location = new Point(6, 112);
            this.flowLayoutPanel1.Size = new Size(300, 46);
            this.flowLayoutPanel1.Controls.AddRange(new Control[] { this.btnNeu, this.btnSpeichern, this.btnLöschen });
            this.grpKonto.Controls.AddRange(new Control[] { this.lblKontoName, this.lblHaupt, this.cbxHaupt, this.lblNr, this.tbxNr,
                this.lblBezeichnung, this.tbxBezeichnung, this.ckbAktiv, this.flowLayoutPanel1 });

            this.AcceptButton = this.btnSpeichern;
            this.ClientSize = new Size(584, 506);
            this.Controls.AddRange(new Control[] { this.label1, this.lblInfo, this.dgvKonten, this.grpKonto });
            this.Text = "Einnahme-/Ausgabekonten";
            this.Load += new EventHandler(this.ManagementIncome_Load);
            this.Activated += new EventHandler(this.ManagementIncome_Activated);
            this.FormClosing += new FormClosingEventHandler(this.ManagementIncome_FormClosing);
        }
    }
}
