/*
 * Edits or deletes one existing project inside the Main MDI parent. The caller sets
 * project.Project_id and client before the form loads. On Load that id fetches the stored values
 * into the controls. A second Project instance, save_project, gets only that id plus the edited
 * values and performs the update or delete. When save_project reports an error the form stays open
 * and lists its messages. However the form closes, the other child windows are re-enabled and the
 * project list is reopened through Main.
 */
using System.Collections.Generic;
using Classes;
using System.Windows.Forms;

namespace Kassenbuch
{
    public partial class EditProject : Form
    {
        /// <summary>
        /// Filled from the database in EditProject_Load, so its Project_id must be set before the
        /// form is shown.
        /// </summary>
        public Project project = new Project();
        public Client client = new Client();
        private Project save_project = new Project();

        private Global global = new Global();

        public EditProject()
        {
            InitializeComponent();
        }

        private void EditProject_Load(object sender, System.EventArgs e)
        {
            // client is given to both instances before GetProject, and before any UpdateProject or
            // DeleteProject call.
            project.client = client;
            save_project.client = client;
            project.GetProject();
            // Only the id is copied, which ties save_project to the loaded record; its other
            // fields come from the controls at save time.
            save_project.Project_id = project.Project_id;
            tbxProjektname.Text = project.Project_name;
            tbxBeschreibung.Text = project.Description;
            ckbAktiv.Checked = project.Active;
            cbxMehrjaehrig.Checked = project.Mehrjaehrig;
        }

        private void btnLöschen_Click(object sender, System.EventArgs e)
        {
            var result = MessageBox.Show("Soll das Projekt wirklich gelöscht werden?", "Löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2);

            if (result == DialogResult.Yes)
            {
                save_project.DeleteProject();
                MessageBox.Show("Das Projekt wurde gelöscht.", "Gelöscht", MessageBoxButtons.OK, MessageBoxIcon.Information);
                Close();
            }
        }

        private void btnSpeichern_Click(object sender, System.EventArgs e)
        {
            save_project.Project_name = tbxProjektname.Text;
            save_project.Description = tbxBeschreibung.Text;
            save_project.Active = ckbAktiv.Checked;
            save_project.Mehrjaehrig = cbxMehrjaehrig.Checked;

            // error is read after all four fields are assigned, so a problem reported while taking
            // any of them blocks the update.
            if (!save_project.error)
            {
                save_project.UpdateProject();
                Close();
            }
            else
                MissedInfo();
        }

        private void MissedInfo()
        {
            tbxProjektname.BackColor = global.alertColor;
            // Each message becomes a numbered line, e.g. two messages give "[1] first" and "[2]
            // second" under this heading.
            var msg = "Angaben unvollständig!\r\n\r\n";
            int count = 0;

            foreach (var i in save_project.error_msg)
            {
                count = count + 1;
                msg = msg + "[" + count + "] " + i + "\r\n";
            }

            MessageBox.Show(msg, "Unvollständig", MessageBoxButtons.OK, MessageBoxIcon.Error);
            // Clearing the flag and the list lets the next save attempt be judged afresh, without
            // old messages.
            save_project.error = false;
            save_project.error_msg = new List<string>();
        }

        /// <summary>
        /// ManagementProject disables all children before opening this form, so they are re-enabled
        /// here after a save, a delete or any other close.
        /// </summary>
        private void EditProject_FormClosing(object sender, FormClosingEventArgs e)
        {
            Main main = (Main)MdiParent;
            main.EnableAllChilds();
            main.OpenForm(main.project);
        }
    }
}
