/*
 * Keeps the input fields in step with one asset object. Loading the window fills the main-account
 * and inventory combo boxes, and each activation reloads the asset table. A double-click loads one
 * row into the fields and locks its account number. Saving builds a fresh asset and its purchase
 * booking from the fields, and nothing is written until both report no error. Writing off reads
 * the stored purchase values of the loaded asset, so it needs a prior double-click, the only place
 * that enables that group. After every write the table, the input and the MDI parent's account
 * list are refreshed.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace Kassenbuch
{
    /// <summary>
    /// "Vermögensgegenstände": die Anlagen des Mandanten. Ein neuer Gegenstand wird mit seiner
    /// Kaufbuchung (Konto1 das bezahlende Bestandskonto, Konto2 das Anlagekonto) angelegt; Ändern
    /// passt die Kaufbuchung an, Löschen entfernt den Gegenstand mit allen Buchungen seines
    /// Anlagekontos. Abschreiben/Verkaufen bucht im laufenden Jahr den Restbuchwert ab, soweit ihn
    /// ein Verkaufserlös nicht deckt, bucht den Erlös ("Verkauf ...") und kennzeichnet den
    /// Gegenstand als abgeschrieben. Die planmäßige Abschreibung bucht der Jahresabschluss
    /// (Asset.BookingAmortisation).
    /// </summary>
    public class ManagementAsset : Form
    {
        /// <summary>
        /// NewAccount and NewAsset pass this to each account, asset and booking object they create,
        /// and its booking year bounds the default and the write-off dates.
        /// </summary>
        public Classes.Client client = new Classes.Client();
        private Classes.Global global = new Classes.Global();
        /// <summary>
        /// The loaded asset, or a fresh one while a new asset is entered.
        /// </summary>
        private Classes.Asset asset = new Classes.Asset();
        /// <summary>
        /// Bare main-account numbers, index-aligned with cbxHaupt.Items; index 0 is the blank entry
        /// in both, so cbxHaupt.SelectedIndex indexes straight into this list.
        /// </summary>
        private List<string> main_numbers = new List<string>();

        private Label label1 = new Label();
        private Label lblInfo = new Label();
        private DataGridView dgvAnlagen = new DataGridView();
        private GroupBox grpAnlage = new GroupBox();
        private Label lblAnlage = new Label();
        private ComboBox cbxHaupt = new ComboBox();
        private TextBox tbxNr = new TextBox();
        private TextBox tbxBezeichnung = new TextBox();
        private TextBox tbxDatum = new TextBox();
        private TextBox tbxWert = new TextBox();
        private TextBox tbxJahre = new TextBox();
        private ComboBox cbxBestand = new ComboBox();
        private Button btnNeu = new Button();
        private Button btnSpeichern = new Button();
        private Button btnLöschen = new Button();
        private GroupBox grpAbschreiben = new GroupBox();
        private TextBox tbxAbDatum = new TextBox();
        private TextBox tbxErlös = new TextBox();
        private ComboBox cbxErlösKonto = new ComboBox();
        private Button btnAbschreiben = new Button();

        public ManagementAsset()
        {
            InitializeComponent();
        }

        private void ManagementAsset_Load(object sender, EventArgs e)
        {
            // Two separate queries fill the display texts and the bare numbers, so the two lists
            // match by index only if both return the accounts in the same order.
            Classes.Account main = NewAccount();
            main.GetAktiveAsset();
            Classes.Account numbers = NewAccount();
            numbers.GetAktiveAssetNr();
            cbxHaupt.Items.Add("");
            cbxHaupt.Items.AddRange(main.accounts.ToArray());
            main_numbers.Add("");
            main_numbers.AddRange(numbers.accounts);

            Classes.Account inventory = NewAccount();
            // The blank is added before the query so index 0 of both inventory combo boxes is
            // empty; btnAbschreiben_Click treats index 0 of cbxErlösKonto as no account chosen.
            inventory.accounts.Add("");
            inventory.GetAktiveInventory();
            cbxBestand.Items.AddRange(inventory.accounts.ToArray());
            cbxErlösKonto.Items.AddRange(inventory.accounts.ToArray());
            // Must run after the combo boxes are filled, because it sets their SelectedIndex to 0.
            RefreshInput();
        }

        private void ManagementAsset_Activated(object sender, EventArgs e)
        {
            // Reloads on every activation, so the table is current whenever the window regains
            // focus.
            FillTable();
        }

        private Classes.Account NewAccount()
        {
            Classes.Account acc = new Classes.Account();
            acc.client = client;
            return acc;
        }

        private Classes.Asset NewAsset()
        {
            Classes.Asset a = new Classes.Asset();
            a.client = client;
            a.booking.client = client;
            return a;
        }

        /// <summary>
        /// Hides AnID without removing it, because dgvAnlagen_CellDoubleClick reads the asset id
        /// from that column.
        /// </summary>
        private void FillTable()
        {
            asset.client = client;
            dgvAnlagen.DataSource = asset.GetAssets();
            dgvAnlagen.DataMember = "Anlagen";
            dgvAnlagen.Columns["AnID"].Visible = false;
        }

        // Eingabe für einen neuen Gegenstand
        private void RefreshInput()
        {
            // Replacing the loaded asset means the next save takes the insert path, since Asset_id
            // is null again.
            asset = NewAsset();
            lblAnlage.Text = "Neuer Vermögensgegenstand";
            cbxHaupt.Enabled = tbxNr.Enabled = true;
            // This fires cbxHaupt_SelectedIndexChanged, which ignores index 0, so tbxNr stays
            // empty here.
            cbxHaupt.SelectedIndex = 0;
            cbxBestand.SelectedIndex = cbxErlösKonto.SelectedIndex = 0;
            tbxNr.Text = tbxBezeichnung.Text = tbxWert.Text = tbxJahre.Text = tbxErlös.Text = "";
            // The default date is today's day and month joined to the client's booking year, so
            // the proposal lies in the booking year even when the calendar year differs.
            tbxDatum.Text = tbxAbDatum.Text = DateTime.Now.ToString("dd.MM.") + client.Booking_year;
            btnLöschen.Enabled = grpAbschreiben.Enabled = false;
        }

        private void cbxHaupt_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Suggests a number only while the field is editable; dgvAnlagen_CellDoubleClick
            // disables cbxHaupt before setting its index, so a loaded asset keeps its stored
            // number.
            if (cbxHaupt.Enabled && cbxHaupt.SelectedIndex > 0)
            {
                // The parallel list turns the chosen entry into its bare number, and the result of
                // GetAssetNr becomes the proposed number in tbxNr.
                asset.Asset_number = main_numbers[cbxHaupt.SelectedIndex];
                tbxNr.Text = asset.GetAssetNr().ToString();
            }
        }

        private void dgvAnlagen_CellDoubleClick(object sender, DataGridViewCellEventArgs e)
        {
            // Header clicks arrive with row index -1.
            if (e.RowIndex < 0)
                return;
            asset = NewAsset();
            asset.Asset_id = Convert.ToInt64(dgvAnlagen.Rows[e.RowIndex].Cells["AnID"].Value);
            asset.GetAsset();
            lblAnlage.Text = "Gewählter Gegenstand: " + asset.Account_number + (asset.Written_off ? " (abgeschrieben)" : "");
            cbxHaupt.Enabled = tbxNr.Enabled = false;
            // IndexOf gives -1 when the stored main account is not among the active ones; Math.Max
            // turns that into the blank entry.
            cbxHaupt.SelectedIndex = Math.Max(0, main_numbers.IndexOf(asset.Asset_number));
            tbxNr.Text = asset.Asset_nr.ToString();
            tbxBezeichnung.Text = asset.Asset_name;
            tbxDatum.Text = Convert.ToDateTime(asset.Purchase_date).ToString("dd.MM.yyyy");
            tbxWert.Text = asset.Purchase_figure.ToString();
            tbxJahre.Text = asset.Amotisation_years.ToString();
            // FindString matches the start of an item, so the trailing space keeps account "1000"
            // from matching an item beginning "10001"; no match gives -1 and thus the blank entry.
            cbxBestand.SelectedIndex = Math.Max(0, cbxBestand.FindString(asset.booking.Account1 + " "));
            btnLöschen.Enabled = true;
            grpAbschreiben.Enabled = !asset.Written_off;
        }

        private void btnSpeichern_Click(object sender, EventArgs e)
        {
            // Filling a fresh object means a failed validation leaves the loaded asset untouched;
            // empty or unparsable input becomes null here.
            Classes.Asset save_asset = NewAsset();
            save_asset.Asset_id = asset.Asset_id;
            save_asset.Asset_name = tbxBezeichnung.Text;
            save_asset.Asset_number = main_numbers[Math.Max(0, cbxHaupt.SelectedIndex)];
            save_asset.Asset_nr = global.IsNumber64(tbxNr.Text) ? Convert.ToInt64(tbxNr.Text) : (long?)null;
            save_asset.Purchase_date = global.IsDate(tbxDatum.Text) ? Convert.ToDateTime(tbxDatum.Text) : (DateTime?)null;
            save_asset.Purchase_figure = global.IsDouble(tbxWert.Text) ? Convert.ToDouble(tbxWert.Text) : (double?)null;
            // Zero or negative years also become null.
            save_asset.Amotisation_years = global.IsNumber64(tbxJahre.Text) && Convert.ToInt64(tbxJahre.Text) > 0 ? Convert.ToInt64(tbxJahre.Text) : (long?)null;
            save_asset.Written_off = asset.Written_off;

            // Kaufbuchung: vom Bestandskonto auf das Anlagekonto
            Classes.Booking purchase = save_asset.booking;
            // An existing purchase booking is loaded first, so fields not set below keep their
            // stored values; a new asset gets a new booking number instead.
            if (asset.Asset_id != null && asset.booking.Booking_id != null)
            {
                purchase.Booking_id = asset.booking.Booking_id;
                purchase.GetBooking();
            }
            else
            {
                purchase.Booking_number = purchase.GetBookingNumber();
            }
            purchase.Booking_date = save_asset.Purchase_date;
            purchase.Account1 = Convert.ToString(cbxBestand.SelectedItem);
            // The asset account is the main-account number with the asset number appended, e.g.
            // "0300" and 5 give "03005"; the write-off builds the same string.
            purchase.Account2 = save_asset.Asset_number + save_asset.Asset_nr;
            purchase.Figure = save_asset.Purchase_figure;
            purchase.Booking_text = "Kauf " + save_asset.Asset_name;
            purchase.Booked = true;

            // Errors of asset and booking are shown together, and nothing is written unless both
            // are free of errors.
            if (save_asset.error || purchase.error)
            {
                save_asset.error_msg.AddRange(purchase.error_msg);
                MissedInfo(save_asset.error_msg);
                return;
            }
            if (asset.Asset_id == null)
            {
                // The booking is written first and its new id read back into save_asset.booking,
                // so that id is set when SetAsset runs.
                purchase.SetBooking();
                purchase.Booking_id = purchase.GetLastBookingId();
                save_asset.SetAsset();
            }
            else
            {
                save_asset.UpdateAsset();
                // An existing asset without a purchase booking only has its own record updated.
                if (purchase.Booking_id != null)
                    purchase.UpdateBooking();
            }
            // Refreshing the parent's account list keeps other windows in step after the asset
            // accounts changed.
            FillTable();
            RefreshInput();
            ((Main)MdiParent).SetAccountList();
        }

        private void btnLöschen_Click(object sender, EventArgs e)
        {
            // Button2 (No) is the default, so pressing Enter does not delete.
            if (MessageBox.Show("Den Vermögensgegenstand mit allen seinen Buchungen wirklich löschen?", "Löschen",
                MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) == DialogResult.Yes)
            {
                // Acts on the asset loaded by the last double-click; btnLöschen is enabled only
                // after one.
                asset.deleteAsset();
                FillTable();
                RefreshInput();
                ((Main)MdiParent).SetAccountList();
            }
        }

        private void btnAbschreiben_Click(object sender, EventArgs e)
        {
            List<string> errors = new List<string>();
            // The date must parse and fall in the client's booking year.
            if (!global.IsDate(tbxAbDatum.Text) || Convert.ToDateTime(tbxAbDatum.Text).Year != client.Booking_year)
                errors.Add("Es wurde kein Datum im Buchungsjahr angegeben.");
            double price = 0;
            // price is assigned only when the text parses, so an empty field leaves it 0 (no
            // sale), and a negative amount is rejected.
            if (tbxErlös.Text != "" && (!global.IsDouble(tbxErlös.Text) || (price = Convert.ToDouble(tbxErlös.Text)) < 0))
                errors.Add("Es wurde kein korrekter Verkaufserlös angegeben.");
            // Index 0 is the blank entry added in ManagementAsset_Load.
            if (price > 0 && cbxErlösKonto.SelectedIndex <= 0)
                errors.Add("Es wurde kein Konto für den Erlös ausgewählt.");
            if (errors.Count > 0)
            {
                MissedInfo(errors);
                return;
            }
            DateTime date = Convert.ToDateTime(tbxAbDatum.Text);
            DateTime bought = Convert.ToDateTime(asset.Purchase_date);
            int years = Convert.ToInt32(asset.Amotisation_years);
            double buy = Convert.ToDouble(asset.Purchase_figure);
            // The end year passed is the purchase year plus the amortisation years; the purchase
            // and write-off months are passed as well.
            double sum = asset.calculateSale(buy, years, bought.Year + years, bought.Year, date.Year, bought.Month, date.Month);
            // Restbuchwert zu Beginn des Jahres, abzüglich des Erlöses
            double amortisation = Math.Round(buy - (sum - asset.Current_amortisation) - price, 2, MidpointRounding.AwayFromZero);
            string account = asset.Asset_number + asset.Asset_nr;

            if (MessageBox.Show("Vermögensgegenstand " + asset.Asset_name + " ausbuchen?\r\nAbschreibung: " + amortisation.ToString("##,##0.00") +
                "\r\nVerkaufserlös: " + price.ToString("##,##0.00"), "Abschreiben", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) != DialogResult.Yes)
                return;

            // An amortisation booking already present for this year is overwritten with the new
            // amount, even 0; otherwise a booking is created only for a non-zero amount.
            Classes.Booking current = asset.getCurrentAmortBooking();
            if (current.Booking_id != null)
            {
                current.Figure = amortisation;
                current.UpdateAmortisationBooking();
            }
            else if (amortisation != 0)
            {
                // The expense account depends only on Client_tier: 4110 for "LV/Bezirk" and
                // "UB/KV", 4100 for every other tier.
                string expense = client.Client_tier == "LV/Bezirk" || client.Client_tier == "UB/KV" ? "4110" : "4100";
                NewBooking("Abschreibung ", account, expense, amortisation, date, null);
            }
            if (price > 0)
            {
                // asset.booking holds the purchase booking until a sale booking of this year is found
                asset.booking.Booking_id = null;
                // Because the id was cleared just before, a non-null id afterwards can only come
                // from this lookup.
                asset.getCurrentSaleBooking();
                if (asset.booking.Booking_id != null)
                {
                    asset.booking.client = client;
                    asset.booking.Account1 = account;
                    asset.booking.Figure = price;
                    asset.booking.updateSaleBooking();
                }
                else
                {
                    // This extra Booking only supplies the next booking number for the new sale
                    // booking.
                    Classes.Booking sale = new Classes.Booking();
                    sale.client = client;
                    NewBooking("Verkauf ", account, Convert.ToString(cbxErlösKonto.SelectedItem), price, date, sale.GetBookingNumber());
                }
            }
            // The asset is marked written off even without a sale, and RefreshInput then locks the
            // write-off group again.
            asset.Written_off = true;
            asset.writeOffAsset();
            FillTable();
            RefreshInput();
            ((Main)MdiParent).SetAccountList();
        }

        /// <summary>
        /// Writes one booked entry for the loaded asset, with the prefix followed by the asset name
        /// as its text.
        /// </summary>
        private void NewBooking(string text, string account1, string account2, double figure, DateTime date, long? number)
        {
            Classes.Booking booking = new Classes.Booking();
            booking.client = client;
            booking.Booking_text = text + asset.Asset_name;
            booking.Account1 = account1;
            booking.Account2 = account2;
            booking.Figure = figure;
            booking.Booking_date = date;
            booking.Booked = true;
            // Without a number the booking keeps its default number.
            if (number != null)
                booking.Booking_number = number;
            booking.SetBooking();
        }

        private void MissedInfo(List<string> error_msg)
        {
            // Two messages, for example, give the lines "[1] ..." and "[2] ..." below the heading.
            string error = "Angaben unvollständig!\r\n\r\n";
            int zeile = 0;
            foreach (string key in error_msg)
            {
                zeile++;
                error = error + "[" + zeile + "] " + key + "\r\n";
            }
            MessageBox.Show(error, "Unvollständig", MessageBoxButtons.OK, MessageBoxIcon.Hand);
        }

        private void ManagementAsset_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Closing is handed to the MDI parent along with the event arguments; the cast
            // requires the form to be an MDI child of Main.
            Main main = (Main)MdiParent;
            main.CloseForm(this, e);
        }

        /// <summary>
        /// The label sits at x, 3 pixels lower to line up with the control's text, and the control
        /// sits 120 pixels to its right; combo boxes become drop-down lists, so only listed
        /// entries, which map to main_numbers by index, can be chosen.
        /// </summary>
        private void AddField(GroupBox box, string text, Control control, int x, int y, int width)
        {
            Label label = new Label();
            label.Text = text;
            label.Location = new Point(x, y + 3);
            label.Size = new Size(118, 16);
            control.Location = new Point(x + 120, y);
            control.Width = width;
            if (control is ComboBox) ((ComboBox)control).DropDownStyle = ComboBoxStyle.DropDownList;
            box.Controls.Add(label);
            box.Controls.Add(control);
        }

        /// <summary>
        /// Builds the layout in code and wires the handlers; the Neu button only calls
        /// RefreshInput.
        /// </summary>
        private void InitializeComponent()
        {
            this.label1.AutoSize = true;
            this.label1.Font = new Font("Microsoft Sans Serif", 16F);
            this.label1.Location = new Point(7, 9);
            this.label1.Text = "Vermögensgegenstände";
            this.lblInfo.Location = new Point(12, 45);
            this.lblInfo.Size = new Size(600, 18);
            this.lblInfo.Text = "Zum Öffnen/Bearbeiten Doppelklick, auf den gewünschten Datensatz";
            this.dgvAnlagen.AllowUserToAddRows = false;
            this.dgvAnlagen.AllowUserToDeleteRows = false;
            this.dgvAnlagen.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            this.dgvAnlagen.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill;
            this.dgvAnlagen.Location = new Point(12, 66);
            this.dgvAnlagen.ReadOnly = true;
            this.dgvAnlagen.RowHeadersVisible = false;
            this.dgvAnlagen.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            this.dgvAnlagen.Size = new Size(640, 200);
            this.dgvAnlagen.CellDoubleClick += new DataGridViewCellEventHandler(this.dgvAnlagen_CellDoubleClick);

            this.grpAnlage.Anchor = this.grpAbschreiben.Anchor = AnchorStyles.Bottom | AnchorStyles.Left;
            this.grpAnlage.Location = new Point(12, 272);
            this.grpAnlage.Size = new Size(640, 170);
            this.grpAnlage.Text = "Vermögensgegenstand";
            this.lblAnlage.Location = new Point(7, 18);
            this.lblAnlage.Size = new Size(400, 16);
            this.grpAnlage.Controls.Add(this.lblAnlage);
            AddField(this.grpAnlage, "Hauptkonto:*", this.cbxHaupt, 7, 38, 170);
            AddField(this.grpAnlage, "Nummer:*", this.tbxNr, 300, 38, 60);
            AddField(this.grpAnlage, "Bezeichnung:*", this.tbxBezeichnung, 7, 64, 498);
            AddField(this.grpAnlage, "Anschaffung am:*", this.tbxDatum, 7, 90, 100);
            AddField(this.grpAnlage, "Anschaffungswert:*", this.tbxWert, 300, 90, 100);
            AddField(this.grpAnlage, "Abschreibungsjahre:*", this.tbxJahre, 7, 116, 60);
            AddField(this.grpAnlage, "Bezahlt von:*", this.cbxBestand, 300, 116, 200);
            this.cbxHaupt.SelectedIndexChanged += new EventHandler(this.cbxHaupt_SelectedIndexChanged);
            this.btnNeu.Size = this.btnSpeichern.Size = this.btnLöschen.Size = this.btnAbschreiben.Size = new Size(85, 24);
            this.btnNeu.Location = new Point(7, 142);
            this.btnNeu.Text = "Neu";
            this.btnNeu.Click += (s, e) => RefreshInput();
            this.btnSpeichern.Location = new Point(98, 142);
            this.btnSpeichern.Text = "Speichern";
            this.btnSpeichern.Click += new EventHandler(this.btnSpeichern_Click);
            this.btnLöschen.Location = new Point(189, 142);
            this.btnLöschen.Text = "Löschen";
            this.btnLöschen.Click += new EventHandler(this.btnLöschen_Click);
            this.grpAnlage.Controls.AddRange(new Control[] { this.btnNeu, this.btnSpeichern, this.btnLöschen });

            this.grpAbschreiben.Location = new Point(12, 448);
            this.grpAbschreiben.Size = new Size(640, 74);
            this.grpAbschreiben.Text = "Abschreiben / Verkaufen";
            AddField(this.grpAbschreiben, "Datum:*", this.tbxAbDatum, 7, 18, 100);
            AddField(this.grpAbschreiben, "Verkaufserlös:", this.tbxErlös, 300, 18, 100);
            AddField(this.grpAbschreiben, "Erlös auf Konto:", this.cbxErlösKonto, 300, 44, 200);
            this.btnAbschreiben.Location = new Point(7, 44);
            this.btnAbschreiben.Text = "Abschreiben";
            this.btnAbschreiben.Click += new EventHandler(this.btnAbschreiben_Click);
            this.grpAbschreiben.Controls.Add(this.btnAbschreiben);

            this.ClientSize = new Size(664, 532);
            this.Controls.AddRange(new Control[] { this.label1, this.lblInfo, this.dgvAnlagen, this.grpAnlage, this.grpAbschreiben });
            this.Text = "Vermögensgegenstände";
            this.Load += new EventHandler(this.ManagementAsset_Load);
            this.Activated += new EventHandler(this.ManagementAsset_Activated);
            this.FormClosing += new FormClosingEventHandler(this.ManagementAsset_FormClosing);
        }
    }
}
