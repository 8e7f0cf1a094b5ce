/*
 * A modal dialog that lists client bookkeeping years from Classes.Client: only the open ones, or
 * all of them when the check box is ticked. A double-click on a row, the Open button or Enter
 * copies the current row's hidden MandantID into client_id and closes the dialog with OK. Cancel
 * or Escape closes it with Cancel and leaves client_id as it was.
 */
using System;
using System.Data;
using System.Drawing;
using System.Windows.Forms;

namespace Kassenbuch
{
    // Dialog "Mandant öffnen": offene Buchungsjahre, auf Wunsch auch die abgeschlossenen
    public class SelectClient : Form
    {
        /// <summary>
        /// Stays 0 until a row is opened, so read it only after the dialog returned OK.
        /// </summary>
        public long client_id;
        private Classes.Client client = new Classes.Client();
        private DataGridView dgvMandanten = new DataGridView();
        private CheckBox chkAbgeschlossen = new CheckBox();
        private Button btnOeffnen = new Button();
        private Button btnAbbrechen = new Button();

        public SelectClient()
        {
            Text = "Mandant öffnen";
            StartPosition = FormStartPosition.CenterParent;
            MinimizeBox = false;
            ClientSize = new Size(560, 330);
            dgvMandanten.SetBounds(12, 12, 536, 250);
            dgvMandanten.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            dgvMandanten.ReadOnly = true;
            dgvMandanten.AllowUserToAddRows = false;
            dgvMandanten.RowHeadersVisible = false;
            dgvMandanten.MultiSelect = false;
            dgvMandanten.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            dgvMandanten.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill;
            // RowIndex is -1 for a double-click on a column header, which must not open anything.
            dgvMandanten.CellDoubleClick += (s, e) => { if (e.RowIndex >= 0) Open(); };
            chkAbgeschlossen.SetBounds(12, 270, 300, 20);
            chkAbgeschlossen.Anchor = AnchorStyles.Bottom | AnchorStyles.Left;
            chkAbgeschlossen.Text = "Abgeschlossene Buchungsjahre anzeigen";
            chkAbgeschlossen.CheckedChanged += (s, e) => FillTable();
            btnOeffnen.SetBounds(392, 296, 75, 23);
            btnOeffnen.Text = "Öffnen";
            btnOeffnen.Click += (s, e) => Open();
            btnAbbrechen.SetBounds(473, 296, 75, 23);
            btnAbbrechen.Text = "Abbrechen";
            btnAbbrechen.DialogResult = DialogResult.Cancel;
            btnOeffnen.Anchor = btnAbbrechen.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            AcceptButton = btnOeffnen;
            CancelButton = btnAbbrechen;
            Controls.AddRange(new Control[] { dgvMandanten, chkAbgeschlossen, btnOeffnen, btnAbbrechen });
            // The table is loaded when the form loads and reloaded on every change of the check
            // box.
            Load += (s, e) => FillTable();
        }

        private void FillTable()
        {
            DataSet ds = chkAbgeschlossen.Checked ? client.GetAllClients() : client.GetOpenClients();
            // Both data sets must contain a table named Mandant with a MandantID column; the
            // column is hidden from view but Open still reads it.
            dgvMandanten.DataSource = ds.Tables["Mandant"];
            dgvMandanten.Columns["MandantID"].Visible = false;
        }

        private void Open()
        {
            // An empty list has no current row, so the dialog simply stays open.
            if (dgvMandanten.CurrentRow == null)
                return;
            client_id = Convert.ToInt64(dgvMandanten.CurrentRow.Cells["MandantID"].Value);
            // Setting DialogResult on a form shown with ShowDialog closes it.
            DialogResult = DialogResult.OK;
        }
    }
}
