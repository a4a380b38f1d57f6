using System;
using System.Drawing;
using System.Windows.Forms;

namespace Secure_Browser_CS_Version
{
    /// <summary>
    /// The microphone step of the wizard: WizardWebcamForm before it, WizardKeyboardForm after it.
    /// </summary>
    public partial class WizardMicrophoneForm : Form
    {
        WizardMainForm wizMain = (WizardMainForm)Application.OpenForms["WizardMainForm"];

        public WizardMicrophoneForm()
        {
            InitializeComponent();
        }

        private void WizardMicrophoneForm_Load(object sender, EventArgs e)
        {
            try
            {
                this.Dock = DockStyle.Fill;
                wizMain.picMicrophone.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + @"\Resources\mic-blue-arrow.png");
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }

        private void btnNext_Click(object sender, EventArgs e)
        {
            try
            {
                wizMain.picMicrophone.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + @"\Resources\mic-green.png");
                this.Hide();
                clsWizardForm.ActivatingWizardWindow(new WizardKeyboardForm());
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }

        private void btnPrevious_Click(object sender, EventArgs e)
        {
            try
            {
                wizMain.picMicrophone.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + @"\Resources\mic-gray.png");
                this.Hide();
                clsWizardForm.ActivatingWizardWindow(new WizardWebcamForm());
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
    }
}
