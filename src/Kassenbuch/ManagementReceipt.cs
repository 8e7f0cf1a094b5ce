/*
 * Shows whether receipt printing is enabled for the client and lets the user switch it on after a
 * confirmation; this form offers no way to switch it off again.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Kassenbuch
{
    /// <summary>
    /// "Quittungsdruck aktivieren": schaltet den Druck von Zuwendungsquittungen für den Mandanten
    /// frei (Mandant.Quittungsdruck). Freigeschaltet bleibt er für alle folgenden Aufrufe.
    /// </summary>
    public class ManagementReceipt : Form
    {
        public Classes.Client client = new Classes.Client();
        private Label label1 = new Label();
        private Label lblStatus = new Label();
        private Button btnAktivieren = new Button();
        private Button btnSchließen = new Button();

        public ManagementReceipt()
        {
            InitializeComponent();
        }

        private void ManagementReceipt_Load(object sender, EventArgs e)
        {
            ShowState();
        }

        private void ShowState()
        {
            // Both the text and the button state follow client.Print_receipts, so the button is
            // disabled once printing is on.
            lblStatus.Text = client.Print_receipts
                ? "Der Quittungsdruck ist für " + client.Client_name + " aktiviert."
                : "Der Quittungsdruck ist für " + client.Client_name + " nicht aktiviert.\r\n\r\n" +
                  "Quittungen über Zuwendungen dürfen nur nach Absprache mit dem LV/BZ ausgestellt werden.";
            btnAktivieren.Enabled = !client.Print_receipts;
        }

        private void btnAktivieren_Click(object sender, EventArgs e)
        {
            if (MessageBox.Show("Soll der Quittungsdruck für " + client.Client_name + " aktiviert werden?", "Quittungsdruck aktivieren",
                MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) == DialogResult.Yes)
            {
                // No is the default answer; ShowState then reads client.Print_receipts again to
                // update the label and the button.
                client.SetPrint();
                ShowState();
            }
        }

        private void InitializeComponent()
        {
            this.label1.AutoSize = true;
            this.label1.Font = new Font("Microsoft Sans Serif", 16F);
            this.label1.Location = new Point(7, 9);
            this.label1.Text = "Quittungsdruck aktivieren";
            this.lblStatus.Location = new Point(12, 50);
            this.lblStatus.Size = new Size(420, 60);
            this.btnAktivieren.Location = new Point(12, 120);
            this.btnAktivieren.Size = new Size(85, 40);
            this.btnAktivieren.Text = "Aktivieren";
            this.btnAktivieren.Click += new EventHandler(this.btnAktivieren_Click);
            this.btnSchließen.Location = new Point(103, 120);
            this.btnSchließen.Size = new Size(85, 40);
            this.btnSchließen.Text = "Schließen";
            this.btnSchließen.Click += (s, e) => Close();
            this.ClientSize = new Size(444, 172);
            this.Controls.AddRange(new Control[] { this.label1, this.lblStatus, this.btnAktivieren, this.btnSchließen });
            this.MaximizeBox = false;
            this.Text = "Quittungsdruck aktivieren";
            this.Load += new EventHandler(this.ManagementReceipt_Load);
        }
    }
}
