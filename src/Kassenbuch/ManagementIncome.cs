using System.Windows.Forms;

namespace Kassenbuch
{
    public partial class ManagementIncome : Form
    {
        public Classes.Client client = new Classes.Client();
    }
}
