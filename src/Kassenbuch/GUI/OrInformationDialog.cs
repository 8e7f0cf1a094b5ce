/*
 * A fixed-size dialog with a plain line of text above a bold line and two buttons; the caller
 * fills the texts and button captions. ShowDialog returns Yes for the first button or Enter, and
 * No for the second button or Esc.
 */
using System.Drawing;
using System.Windows.Forms;

namespace Kassenbuch.GUI
{
    // Meldung mit Frage und zwei Antworten (btnOr1 = Ja, btnOr2 = Nein)
    public class OrInformationDialog : Form
    {
        public Label lblInformation = new Label();
        public Label lblHeader = new Label();
        public Button btnOr1 = new Button();
        public Button btnOr2 = new Button();

        public OrInformationDialog()
        {
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterParent;
            MaximizeBox = MinimizeBox = false;
            ClientSize = new Size(340, 120);
            lblInformation.SetBounds(12, 9, 316, 20);
            lblHeader.SetBounds(12, 35, 316, 40);
            lblHeader.Font = new Font(Font, FontStyle.Bold);
            btnOr1.SetBounds(172, 85, 75, 23);
            // With a DialogResult set, a click closes the modal dialog and returns that value, so
            // no click handler is needed.
            btnOr1.DialogResult = DialogResult.Yes;
            btnOr2.SetBounds(253, 85, 75, 23);
            btnOr2.DialogResult = DialogResult.No;
            AcceptButton = btnOr1;
            CancelButton = btnOr2;
            Controls.AddRange(new Control[] { lblInformation, lblHeader, btnOr1, btnOr2 });
        }
    }
}
