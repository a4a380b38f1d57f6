using System;
using System.Linq;
using System.Windows.Forms;

namespace Secure_Browser_CS_Version
{
    /// <summary>
    /// The wizard's window: the step icons and the panel that hosts each step, starting with the
    /// terms and conditions.
    /// </summary>
    public partial class WizardMainForm : Form
    {
        public WizardMainForm()
        {
            InitializeComponent();
            // The steps are shown in pnlChild: the MDI client area would lie over them.
            Controls.OfType<MdiClient>().Single().Visible = false;
        }

        private void WizardMainForm_Load(object sender, EventArgs e)
        {
            clsWizardForm.ActivatingWizardWindow(new WizardTermsandConditions());
        }

        private void picCloseBrowser_Click(object sender, EventArgs e)
        {
            ExitForm.openedPage = "WizardMainForm";
            new ExitForm().Show();
        }
    }
}
