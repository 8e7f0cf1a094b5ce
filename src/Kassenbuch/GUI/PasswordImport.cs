/*
 * A small modal dialog with a label, a masked text box and OK/Cancel buttons. The callers can
 * change the title and label and read the entered text after ShowDialog. OK or Enter returns
 * DialogResult.OK, and Cancel or Esc returns DialogResult.Cancel.
 */
using System.Drawing;
using System.Windows.Forms;

namespace Kassenbuch.GUI
{
    // Fragt ein Passwort ab (Importdatei, Anmeldung, neues Passwort)
    public class PasswordImport : Form
    {
        public Label lblPassword = new Label();
        public TextBox tbxPassword = new TextBox();
        private Button btnOk = new Button();
        private Button btnAbbrechen = new Button();

        public PasswordImport()
        {
            Text = "Passwort";
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterParent;
            MaximizeBox = MinimizeBox = false;
            ClientSize = new Size(300, 95);
            lblPassword.SetBounds(12, 9, 276, 18);
            // Default text for importing a file; Main.AskPassword overwrites it for the login and
            // password prompts.
            lblPassword.Text = "Bitte das Passwort der Importdatei eingeben:";
            tbxPassword.SetBounds(12, 30, 276, 20);
            tbxPassword.UseSystemPasswordChar = true;
            btnOk.SetBounds(132, 62, 75, 23);
            btnOk.Text = "OK";
            btnOk.DialogResult = DialogResult.OK;
            btnAbbrechen.SetBounds(213, 62, 75, 23);
            btnAbbrechen.Text = "Abbrechen";
            btnAbbrechen.DialogResult = DialogResult.Cancel;
            AcceptButton = btnOk;
            CancelButton = btnAbbrechen;
            Controls.AddRange(new Control[] { lblPassword, tbxPassword, btnOk, btnAbbrechen });
        }
    }
}
