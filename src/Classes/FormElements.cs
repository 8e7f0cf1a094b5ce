/*
 * Holds one default button whose size Initialze sets to 250 by 100 pixels.
 */
using System.Windows.Forms;

namespace Classes
{
    public class FormElements
    {
        public void Initialze()
        {
            this.btnStandard.Height = 100;
            this.btnStandard.Width = 250;
        }
        public Button btnStandard = new Button();
    }


}
