/*
 * Shows the client's inventory accounts in a read-only grid and opens an editor form, inside the
 * MDI parent, for a new account or for a double-clicked one. Load hands the shared client to the
 * account object. The grid is refilled on every activation, so it shows current data again once
 * the form regains focus after the editor.
 */
using System;
using System.Windows.Forms;

namespace Kassenbuch
{
    public partial class ManagementInventory : Form
    {
        /// <summary>
        /// Reassign this before the form loads, because Load passes this instance to account only
        /// once.
        /// </summary>
        public Classes.Client client = new Classes.Client();
        Classes.Account account = new Classes.Account();
        Classes.Global global = new Classes.Global();

        public ManagementInventory()
        {
            InitializeComponent();
        }

        private void InventoryManagement_Load(object sender, EventArgs e)
        {
            account.client = client;
        }

        private void InventoryManagement_Activated(object sender, EventArgs e)
        {
            FillTable();
       }

        //Tabelle anzeigen
        private void FillTable()
        {
            // The returned source must contain a table named Bestandskonten, which supplies every
            // column name used below.
            dgvBestand.DataSource = account.GetAllInventoryForManagement();
            dgvBestand.DataMember = "Bestandskonten";

            for (int i = 0; i < dgvBestand.Rows.Count; i++)
            {
                // Rows of deactivated accounts get the lock colour from global for all their
                // cells.
                if (Convert.ToBoolean(Convert.ToString(dgvBestand.Rows[i].Cells["deaktiviert"].Value)) == true)
                {
                    dgvBestand.Rows[i].DefaultCellStyle.ForeColor = global.lckColor;
                }
            }

            for (int i = 0; i < dgvBestand.Rows.Count; i++)
            {
                // Empty or DBNull cells give "" here and stay blank; for example 1234.567 becomes
                // 1234.57 and is shown with group separators in the current culture.
                if (dgvBestand.Rows[i].Cells["Summe"].Value.ToString() != "")
                {
                    double  test = Math.Round(Convert.ToDouble(dgvBestand.Rows[i].Cells["Summe"].Value), 2);
                    dgvBestand.Rows[i].Cells["Summe"].Value = test.ToString("##,##0.00");
                }
            }

            for (int i = 0; i < dgvBestand.Rows.Count; i++)
            {
                if (dgvBestand.Rows[i].Cells["Anfangsbestand"].Value.ToString() != "")
                {
                    double test = Math.Round(Convert.ToDouble(dgvBestand.Rows[i].Cells["Anfangsbestand"].Value), 2);
                    dgvBestand.Rows[i].Cells["Anfangsbestand"].Value = test.ToString("##,##0.00");
                }
            }

            // Headers are renamed after binding, since the bound columns are created from the
            // table's column names.
            dgvBestand.Columns["Anzahl"].HeaderText = "Anzahl Buchungen";
            dgvBestand.Columns["Summe"].HeaderText = "Aktueller Bestand";
            dgvBestand.Columns["Summe"].DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
            dgvBestand.Columns["Anfangsbestand"].DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
            dgvBestand.Columns["liste"].HeaderText = "Saldenliste";
        }

        //neues Bestandskonto anlegen
        private void btnSpeichern_Click(object sender, EventArgs e)
        {
            EditInventory form = new EditInventory();
            form.client = client;
            Main main = (Main)this.MdiParent;
            main.DisableAllChilds();
            main.OpenForm(form);
        }

        //Allgemeine Funktionen zum Schließen der Form
        private void InventoryManagement_FormClosing(object sender, FormClosingEventArgs e)
        {
            Main main = (Main)this.MdiParent;
            main.CloseForm(this, e);
        }

        //Bestandskonto bearbeiten
        private void dgvBestand_CellDoubleClick(object sender, DataGridViewCellEventArgs e)
        {
            // A double-click on the column header row gives a row index of -1.
            if (e.RowIndex < 0) return;
            int currentrow = e.RowIndex;
            dgvBestand.CurrentCell = dgvBestand["Kontonummer", currentrow];

            EditInventory form = new EditInventory();
            form.account.Account_number = Convert.ToString(dgvBestand.CurrentCell.Value);
            dgvBestand.CurrentCell = dgvBestand["Anfangsbestand", currentrow];
            // The start value is read back from the text formatted in FillTable, which parses
            // because both steps use the current culture.
            form.account.Start_figure = Convert.ToDouble(dgvBestand.CurrentCell.Value);

            form.client = client;
            // The MDI parent is cast to Main, so this form must be opened inside Main.
            Main main = (Main)this.MdiParent;
            main.DisableAllChilds();
            main.OpenForm(form);
        }
    }
}
