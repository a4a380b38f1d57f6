using System;
using System.Windows.Forms;

namespace Secure_Browser_CS_Version
{
    /// <summary>
    /// Asks whether to leave the exam client; "No" gives the screen that opened it back.
    /// </summary>
    public partial class ExitForm : Form
    {
        /// <summary>
        /// The screen that opened this form.
        /// </summary>
        public static string openedPage;

        public ExitForm()
        {
            InitializeComponent();
        }

        private void btnCloseYes_Click(object sender, EventArgs e)
        {
            Application.Exit();
        }

        private void btnCloseNo_Click(object sender, EventArgs e)
        {
            if (openedPage == "SystemCheck" && Global.Instance.sysCheckForm != null)
            {
                Global.Instance.sysCheckForm.Enabled = true;
            }
            Close();
        }
    }
}
