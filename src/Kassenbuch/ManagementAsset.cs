using System.Windows.Forms;

namespace Kassenbuch
{
    public partial class ManagementAsset : Form
    {
        public Classes.Client client = new Classes.Client();
    }
}
