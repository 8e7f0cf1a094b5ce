/*
 * Runs the application's MDI main window. When it is first shown, it links the database, asks for
 * the password if one is stored, then opens or creates a client. For each opened client it builds
 * a fresh set of child windows and the navigation. OpenForm shows and raises a child, CloseForm
 * only hides it when the user closes it, and CloseChilds disposes them all when another client,
 * database or backup is loaded. The client-specific menu entries are enabled only while a client
 * is open, and SetAccountList refills the balance list on the right.
 */
using System;
using System.Data;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using Classes;
using Kassenbuch.GUI;

namespace Kassenbuch
{
    /// <summary>
    /// Hauptfenster (MDI). Hält die wiederverwendeten Kindfenster, die Navigation des geöffneten
    /// Mandanten, die Saldenliste der Bestandskonten und das Menü der Datenbank- und Mandantenaufgaben.
    /// </summary>
    public class Main : Form
    {
        /// <summary>
        /// Replaced by ShowClient and reset to an empty Client by CloseChilds; the menu actions for
        /// export and editing use whichever instance is current.
        /// </summary>
        public Client client = new Client();
        public Navigation navigation;

        /// <summary>
        /// One instance per window type, created by CreateChilds and reused through OpenForm and
        /// CloseForm until the next CloseChilds.
        /// </summary>
        public Booking booking;
        public ManagementAdress adress;
        public StandardBooking standard;
        public Booked booked;
        public ManagementInventory inventory;
        public ManagementIncome income;
        public ImportPersons imp_person;
        public Receipt receipt;
        public ManagementReceipt act_receipt;
        public ManagementProject project;
        public ManagementAsset asset;
        public ReportBookingJournal journal;
        public ReportProjectJournal project_journal;
        public ReportDonations donation;
        public ReportTaxes taxes;
        public ReportIncomeExpense incomeexpense;
        public ReportInventoryBalance balance;
        public ReportFinancialStatement statement;
        public EditBooking edit_booking;

        private MenuStrip menu = new MenuStrip();
        /// <summary>
        /// Entries that need an open client: enabled in ShowClient, disabled in CloseChilds.
        /// </summary>
        private ToolStripMenuItem[] clientItems;
        private DataGridView dgvSalden = new DataGridView();

        public Main()
        {
            Text = "Kassenbuch";
            IsMdiContainer = true;
            Size = new Size(1280, 860);
            StartPosition = FormStartPosition.CenterScreen;

            ToolStripMenuItem mandant = new ToolStripMenuItem("Mandant");
            mandant.DropDownItems.Add("Mandant öffnen", null, (s, e) => OpenClient());
            mandant.DropDownItems.Add("Neuer Mandant", null, (s, e) => NewClient());
            // Assigned before CloseChilds is called in this constructor, because CloseChilds loops
            // over this array.
            clientItems = new ToolStripMenuItem[] {
                new ToolStripMenuItem("Mandant bearbeiten", null, (s, e) => EditClient()),
                new ToolStripMenuItem("Mandant exportieren", null, (s, e) => new DBConnect().ExportClient(client, false)),
                new ToolStripMenuItem("Mandant exportieren (nur Zuwendungen)", null, (s, e) => new DBConnect().ExportClient(client, true)) };
            mandant.DropDownItems.AddRange(clientItems);
            mandant.DropDownItems.Add("Mandant importieren", null, (s, e) => new DBConnect().ImportClient());
            mandant.DropDownItems.Add(new ToolStripSeparator());
            mandant.DropDownItems.Add("Beenden", null, (s, e) => Close());

            ToolStripMenuItem datenbank = new ToolStripMenuItem("Datenbank");
            datenbank.DropDownItems.Add("Datenbank auswählen", null, (s, e) => ChooseDatabase());
            datenbank.DropDownItems.Add("Datensicherung erstellen", null, (s, e) => CreateBackup());
            datenbank.DropDownItems.Add("Datensicherung zurückspielen", null, (s, e) => ResetBackup());
            datenbank.DropDownItems.Add("Datenbank komprimieren", null, (s, e) => new DBConnect().CompactAccess(true));
            datenbank.DropDownItems.Add("Zähler reparieren", null, (s, e) => RepairCounters());
            datenbank.DropDownItems.Add(new ToolStripSeparator());
            datenbank.DropDownItems.Add("Passwort festlegen/ändern", null, (s, e) => SetPassword());

            menu.Items.AddRange(new ToolStripItem[] { mandant, datenbank });
            MainMenuStrip = menu;

            Panel pnlSalden = new Panel();
            pnlSalden.Dock = DockStyle.Right;
            pnlSalden.Width = 300;
            Label lblSalden = new Label();
            lblSalden.Dock = DockStyle.Top;
            lblSalden.Text = "Saldenliste";
            lblSalden.Font = new Font(Font, FontStyle.Bold);
            dgvSalden.Dock = DockStyle.Fill;
            dgvSalden.ReadOnly = true;
            dgvSalden.AllowUserToAddRows = false;
            dgvSalden.RowHeadersVisible = false;
            dgvSalden.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill;
            pnlSalden.Controls.Add(dgvSalden);
            pnlSalden.Controls.Add(lblSalden);
            Controls.Add(pnlSalden);
            Controls.Add(menu);

            // At startup no client is open yet, so this disables the client entries and leaves the
            // title and balance list empty before the first set of child windows is created.
            CloseChilds();
            CreateChilds();
            // Startup runs on Shown, after the window is visible, so that its dialogs can use it
            // as their owner and Close can end the application if startup fails.
            Shown += Main_Shown;
            MdiChildActivate += Main_MdiChildActivate;
        }

        // Ein neu gezeigtes Fenster kommt rechts neben die Navigation
        private void Main_MdiChildActivate(object sender, EventArgs e)
        {
            Form form = ActiveMdiChild;
            // Tag marks a window as already placed, so it is moved only the first time it becomes
            // active; later the user's own position is kept.
            if (form != null && navigation != null && form != navigation && form.Tag == null)
            {
                form.Tag = "placed";
                if (form.Left < navigation.Right)
                    form.Left = navigation.Right;
            }
        }

        // Start: Datenbank verbinden, anmelden, Mandant öffnen oder anlegen
        private void Main_Shown(object sender, EventArgs e)
        {
            DBConnect db = new DBConnect();
            // SetDatabase(true) is tried only when LinkTables returns false, and Login only when
            // one of them succeeded; any failure closes the main window before a client is opened.
            if ((!db.LinkTables() && !db.SetDatabase(true)) || !Login())
            {
                Close();
                return;
            }
            OpenClient();
        }

        private bool Login()
        {
            Login login = new Login();
            string password = login.GetPassword();
            // Without a stored password, or with a database that has no password table, no login
            // is asked.
            if (password == "" || password == "Table not exists")
                return true;
            string input;
            // Asks again after each wrong entry until the password matches or the dialog is
            // cancelled; a cancel returns false, and the caller then closes the window.
            while (AskPassword("Anmeldung", "Bitte das Passwort eingeben:", out input))
            {
                if (login.CheckPassword(input))
                    return true;
                MessageBox.Show("Das Passwort ist falsch.", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            return false;
        }

        private bool AskPassword(string title, string text, out string password)
        {
            PasswordImport dialog = new PasswordImport();
            dialog.Text = title;
            dialog.lblPassword.Text = text;
            bool ok = dialog.ShowDialog(this) == DialogResult.OK;
            // The text is read even after Cancel; the caller relies on the returned flag and not
            // on the text.
            password = dialog.tbxPassword.Text;
            return ok;
        }

        // Menü "Mandant öffnen"; ohne Mandanten wird der erste angelegt
        private void OpenClient()
        {
            // With an empty client table there is nothing to select, so the first client is
            // created instead.
            if (ClientIds().Rows.Count == 0)
            {
                NewClient();
                return;
            }
            SelectClient dialog = new SelectClient();
            if (dialog.ShowDialog(this) == DialogResult.OK)
                ShowClient(dialog.client_id);
        }

        // Menü "Neuer Mandant"; ein neu angelegter Mandant wird gleich geöffnet
        private void NewClient()
        {
            // The new client is found by its highest id: for example, with 3 before and 4 after,
            // client 4 is opened. If the dialog is cancelled, the maximum stays 3 and nothing
            // opens.
            long before = MaxClientId();
            new NewClient().ShowDialog(this);
            long after = MaxClientId();
            if (after > before)
                ShowClient(after);
        }

        private void EditClient()
        {
            EditClient dialog = new EditClient();
            dialog.client.client_id = client.client_id;
            dialog.ShowDialog(this);
            // If the client still exists after the dialog, it is reloaded so that changed data
            // shows; if not, its windows are closed and another client must be chosen.
            if (ClientIds().Select("MandantID = " + client.client_id).Length > 0)
                ShowClient((long)client.client_id);
            else
            {
                CloseChilds();
                OpenClient();
            }
        }

        private DataTable ClientIds()
        {
            return new Client().GetAllClients().Tables["Mandant"];
        }

        private long MaxClientId()
        {
            object max = ClientIds().Compute("Max(MandantID)", "");
            // Max over an empty table gives DBNull, which counts as 0 here, so any first id counts
            // as new.
            return max == DBNull.Value ? 0 : Convert.ToInt64(max);
        }

        // Öffnet den Mandanten: neue Kindfenster, Navigation und Saldenliste
        private void ShowClient(long client_id)
        {
            // CloseChilds also replaces client with an empty one, so the new client has to be set
            // after it and not before.
            CloseChilds();
            client = new Client();
            client.client_id = client_id;
            client.GetClient();
            CreateChilds();
            foreach (ToolStripMenuItem item in clientItems)
                item.Enabled = true;
            navigation = new Navigation();
            navigation.client = client;
            navigation.parent = this;
            navigation.MdiParent = this;
            // The navigation stays at the top left; Main_MdiChildActivate skips it and moves other
            // windows to its right edge.
            navigation.Location = new Point(0, 0);
            navigation.Show();
            SetAccountList();
            Text = "Kassenbuch - " + client.Client_name + " " + client.Booking_year;
        }

        private void CloseChilds()
        {
            // Disposes every MDI child, including the navigation and any hidden reused window;
            // CreateChilds then supplies new instances.
            foreach (Form form in MdiChildren)
                form.Dispose();
            client = new Client();
            dgvSalden.DataSource = null;
            Text = "Kassenbuch";
            foreach (ToolStripMenuItem item in clientItems)
                item.Enabled = false;
        }

        /// <summary>
        /// Only creates the windows; none is shown or made an MDI child until OpenForm is called
        /// for it.
        /// </summary>
        private void CreateChilds()
        {
            booking = new Booking();
            adress = new ManagementAdress();
            standard = new StandardBooking();
            booked = new Booked();
            inventory = new ManagementInventory();
            income = new ManagementIncome();
            imp_person = new ImportPersons();
            receipt = new Receipt();
            act_receipt = new ManagementReceipt();
            project = new ManagementProject();
            asset = new ManagementAsset();
            journal = new ReportBookingJournal();
            project_journal = new ReportProjectJournal();
            donation = new ReportDonations();
            taxes = new ReportTaxes();
            incomeexpense = new ReportIncomeExpense();
            balance = new ReportInventoryBalance();
            statement = new ReportFinancialStatement();
            edit_booking = new EditBooking();
        }

        private void ChooseDatabase()
        {
            // The open client's windows are replaced only if a database was actually chosen.
            if (new DBConnect().SetDatabase(true))
            {
                CloseChilds();
                OpenClient();
            }
        }

        private void CreateBackup()
        {
            FolderBrowserDialog dialog = new FolderBrowserDialog();
            dialog.Description = "Ordner für die Datensicherung auswählen";
            if (dialog.ShowDialog(this) == DialogResult.OK)
                new DBConnect().CreateBackup(dialog.SelectedPath);
        }

        private void ResetBackup()
        {
            OpenFileDialog dialog = new OpenFileDialog();
            dialog.Title = "Datensicherung auswählen";
            dialog.Filter = "Datensicherung (*.backup)|*.backup";
            // The confirmation appears only after a file is chosen, and its default button is No,
            // so pressing Enter keeps the current data.
            if (dialog.ShowDialog(this) == DialogResult.OK && MessageBox.Show("Die aktuellen Daten werden durch die Sicherung ersetzt. Fortfahren?",
                "Datensicherung zurückspielen", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) == DialogResult.Yes)
            {
                // The client's windows are closed before the restore, and a client is chosen again
                // after it.
                CloseChilds();
                new DBConnect().ResetBackup(dialog.FileName);
                OpenClient();
            }
        }

        private void RepairCounters()
        {
            new DBConnect().repairAutoIncrement();
            MessageBox.Show("Die Zähler wurden repariert.", "Zähler reparieren", MessageBoxButtons.OK, MessageBoxIcon.Information);
        }

        // Passwort festlegen oder nach Eingabe des bisherigen ändern; leer heißt ohne Passwort
        private void SetPassword()
        {
            // GetPassword gives "" when no password is set and "Table not exists" when the
            // database cannot hold one, as Login also assumes.
            Login login = new Login();
            string password = login.GetPassword();
            string old_password, new_password, repeat;
            if (password == "Table not exists")
            {
                MessageBox.Show("Diese Datenbank kann kein Passwort speichern.", "Passwort", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
            // An existing password must be confirmed first; a cancel or a wrong entry both end
            // with the same message.
            if (password != "" && (!AskPassword("Passwort ändern", "Bitte das bisherige Passwort eingeben:", out old_password) || !login.CheckPassword(old_password)))
            {
                MessageBox.Show("Das Passwort wurde nicht geändert.", "Passwort", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
            // A cancel at either prompt ends without a message. Because of the short-circuit, the
            // repeat prompt appears only after the first one was confirmed.
            if (!AskPassword("Passwort festlegen", "Bitte das neue Passwort eingeben:", out new_password)
                || !AskPassword("Passwort festlegen", "Bitte das neue Passwort wiederholen:", out repeat))
                return;
            if (new_password != repeat)
            {
                MessageBox.Show("Die Eingaben stimmen nicht überein.", "Passwort", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
            // A new row is stored when no password existed; otherwise the existing one is updated.
            if (password == "")
                login.SetLogin(new_password);
            else
                login.UpdateLogin(new_password);
            MessageBox.Show("Das Passwort wurde gespeichert.", "Passwort", MessageBoxButtons.OK, MessageBoxIcon.Information);
        }

        // ---------------- Kindfenster ------------------------

        public void OpenForm(Form form)
        {
            // The window that was active before and a flag set by a temporary Activated handler
            // decide below whether Activated has to be raised by hand.
            Form before = ActiveMdiChild;
            bool activated = false;
            EventHandler seen = (s, e) => activated = true;
            // Sets the parent only on first use; a reused window keeps it.
            if (form.MdiParent != this)
                form.MdiParent = this;
            // Undoes DisableAllChilds for the window being opened.
            form.Enabled = true;
            form.Activated += seen;
            form.Show();
            // Mono shows a hidden child again at its old place under the others and puts it first
            // in the child order, so Activate would not raise it; sent back, Activate raises it.
            form.SendToBack();
            if (form.WindowState == FormWindowState.Minimized)
                form.WindowState = FormWindowState.Normal;
            form.Activate();
            // The handler is removed right after Activate, so it only records activation caused by
            // this call.
            form.Activated -= seen;
            // Mono leaves Activated out when the form already holds the focus; the forms take
            // over a chosen address in their Activated handler, as on Windows.
            if (!activated && before != form && ActiveMdiChild == form)
                typeof(Form).GetMethod("OnActivated", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(form, new object[] { EventArgs.Empty });
        }

        // Wiederverwendete Fenster werden beim Schließen nur ausgeblendet
        public void CloseForm(Form form, FormClosingEventArgs e)
        {
            // Only a close by the user is turned into hiding; other reasons, such as the main
            // window closing, go through so the application can exit.
            if (e.CloseReason == CloseReason.UserClosing)
            {
                e.Cancel = true;
                form.Hide();
            }
        }

        /// <summary>
        /// Paired with EnableAllChilds; OpenForm also re-enables the single window it opens.
        /// </summary>
        public void DisableAllChilds()
        {
            foreach (Form form in MdiChildren)
                form.Enabled = false;
        }

        public void EnableAllChilds()
        {
            foreach (Form form in MdiChildren)
                form.Enabled = true;
        }

        // Saldenliste: Bestandskonten mit Haken "Saldenliste"
        public void SetAccountList()
        {
            // Uses the currently open client; after CloseChilds this is an empty Client.
            Account account = new Account();
            account.client = client;
            DataTable dt = account.GetAllInventoryForAccountList().Tables["Bestandskonten"];
            // ToTable(false, ...) copies only the three named columns into a new table and keeps
            // duplicate rows.
            dgvSalden.DataSource = dt.DefaultView.ToTable(false, "Kontonummer", "Konto", "Summe");
        }

        /// <summary>
        /// Requires an open client; navigation is null until ShowClient has run.
        /// </summary>
        public void ReloadNavigation()
        {
            navigation.CheckClosed();
        }
    }
}
