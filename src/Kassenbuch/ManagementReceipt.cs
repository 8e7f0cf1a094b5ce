using System.Windows.Forms;

namespace Kassenbuch
{
    public partial class ManagementReceipt : Form
    {
        public Classes.Client client = new Classes.Client();
    }
}
