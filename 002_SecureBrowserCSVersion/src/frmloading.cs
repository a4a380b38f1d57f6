using System.Windows.Forms;

namespace Secure_Browser_CS_Version
{
    /// <summary>
    /// The "please wait" window shown while the browser checks for updates.
    /// </summary>
    public partial class frmloading : Form
    {
        public static frmloading Instance { get; } = new frmloading();

        private frmloading()
        {
            InitializeComponent();
        }
    }
}
