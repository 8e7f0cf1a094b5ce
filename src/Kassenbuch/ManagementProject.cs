/*
 * Lists a client's projects in a read-only grid and creates new projects from the input fields
 * above it. Saving copies the fields into the shared project instance and, when it reports no
 * error, writes it with SetProject, reloads the grid and resets the inputs. Otherwise the
 * project's messages are shown. Double-clicking a row opens EditProject for that row's PID in the
 * same MDI parent, with the other children disabled until the editor closes. The grid reloads each
 * time this form is activated, which picks up changes made in the editor.
 */
using Classes;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace Kassenbuch
{
    public partial class ManagementProject : Form
    {
        /// <summary>
        /// Set by the opener; it is handed to project on Load and to each EditProject that is
        /// opened.
        /// </summary>
        public Client client = new Client();
        /// <summary>
        /// Reused for every new project; each save overwrites its fields from the controls.
        /// </summary>
        private Project project = new Project();
        private Global global = new Global();

        public ManagementProject()
        {
            InitializeComponent();
        }

        private void ProjectManagement_Load(object sender, EventArgs e)
        {
            project.client = client;
            RefreshInput();
        }

        private void ProjectManagement_Activated(object sender, EventArgs e)
        {
            // Runs on every activation, including the return from EditProject, so edits and
            // deletions show without a manual refresh.
            FillTable();
        }

        private void FillTable()
        {
            // The result must contain a table named "Projekt" with a "PID" column; otherwise the
            // column lookup returns null and setting Width throws.
            dgvProjekte.DataSource = project.GetProjects();
            dgvProjekte.DataMember = "Projekt";
            dgvProjekte.Columns["PID"].Width = 5;
        }

        private void RefreshInput()
        {
            tbxProjektname.Text = "";
            tbxBeschreibung.Text = "";
            // These defaults match the designer: active checked, multi-year unchecked.
            ckbAktiv.Checked = true;
            cbxMehrjaehrig.Checked = false;
            tbxProjektname.BackColor = global.stdColor;
            tbxProjektname.Focus();
        }

        private void btnSpeichern_Click(object sender, EventArgs e)
        {
            project.Project_name = tbxProjektname.Text;
            project.Description = tbxBeschreibung.Text;
            project.Active = ckbAktiv.Checked;
            project.Mehrjaehrig = cbxMehrjaehrig.Checked;

            // The error flag is read after the fields are assigned, so a reported problem skips
            // SetProject and keeps the input for correction.
            if (!project.error)
            {
                project.SetProject();
                FillTable();
                RefreshInput();
            }
            else
                MissedInfo();
        }

        private void MissedInfo()
        {
            tbxProjektname.BackColor = global.alertColor;
            var msg = "Angaben unvollständig!\r\n\r\n";
            int count = 0;

            foreach (var i in project.error_msg)
            {
                count = count + 1;
                msg = msg + "[" + count + "] " + i + "\r\n";
            }

            MessageBox.Show(msg, "Unvollständig", MessageBoxButtons.OK, MessageBoxIcon.Error);
            // Resetting the flag and the list lets the next attempt start without the previous
            // messages.
            project.error = false;
            project.error_msg = new List<string>();
        }

        private void btnVerwerfen_Click(object sender, EventArgs e)
        {
            RefreshInput();
        }

        private void ManagementProject_FormClosing(object sender, FormClosingEventArgs e)
        {
            Main main = (Main)MdiParent;
            // Closing is passed to Main together with the event args.
            main.CloseForm(this, e);
        }

        private void dgvProjekte_CellMouseDoubleClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            // RowIndex is -1 for a double-click on the column header, which has no record to open.
            if (e.RowIndex < 0) return;
            int row = e.RowIndex;
            // Moving CurrentCell to the PID cell lets the id be read from it, whichever column was
            // clicked.
            dgvProjekte.CurrentCell = dgvProjekte["PID", row];

            var form = new EditProject();
            form.project.Project_id = Convert.ToInt16(dgvProjekte.CurrentCell.Value);
            form.client = client;
            // Same MDI parent as this form; DisableAllChilds blocks the other windows until
            // EditProject re-enables them on closing.
            form.MdiParent = MdiParent;

            Main main = (Main)MdiParent;
            main.DisableAllChilds();
            main.OpenForm(form);
        }
    }
}
