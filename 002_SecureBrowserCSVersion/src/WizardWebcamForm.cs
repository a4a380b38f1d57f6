using System;
using System.Drawing;
using System.Windows.Forms;

namespace Secure_Browser_CS_Version
{
    /// <summary>
    /// The webcam step of the wizard: WizardTermsandConditions before it, WizardMicrophoneForm after it.
    /// </summary>
    public partial class WizardWebcamForm : Form
    {
        WizardMainForm wizMain = (WizardMainForm)Application.OpenForms["WizardMainForm"];

        public WizardWebcamForm()
        {
            InitializeComponent();
        }

        private void WizardWebcamForm_Load(object sender, EventArgs e)
        {
            try
            {
                this.Dock = DockStyle.Fill;
                wizMain.picWebcam.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + @"\Resources\camera-blue-arrow.png");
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
                wizMain.picWebcam.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + @"\Resources\camera-green.png");
                this.Hide();
                clsWizardForm.ActivatingWizardWindow(new WizardMicrophoneForm());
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
                wizMain.picWebcam.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + @"\Resources\camera-gray.png");
                this.Hide();
                clsWizardForm.ActivatingWizardWindow(new WizardTermsandConditions());
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
    }
}
