/*
 * Runs the webcam check as two screens on one form. The first shows a loading animation, then
 * after one tick of tmrImage a heading and an enabled Start; Start swaps in the second screen,
 * which docks a ChromiumWebBrowser with the local webcam page and polls its facecount element on
 * each tick of tmrFacecount. Yes and No stay disabled until the page reports a non-empty, non-zero
 * count; Yes turns the webcam icon green and opens the microphone step, while No returns to the
 * first screen with a red icon and an error line. Each move between screens first runs the
 * matching Deactivating method, which stops the timers the screen being left had started.
 */
using CefSharp;
using CefSharp.WinForms;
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
        /// <summary>
        /// The wizard window, found by its form name among the open forms when this step is
        /// constructed; its picWebcam icon reports this step's state.
        /// </summary>
        WizardMainForm wizMain = (WizardMainForm)Application.OpenForms["WizardMainForm"];
        /// <summary>
        /// Browser of the second screen; a new one is created on each entry to that screen and
        /// disposed on leaving it.
        /// </summary>
        private ChromiumWebBrowser webcamBrowser;
        /// <summary>
        /// Ticks since the instruction label was last hidden; it counts up to 10 and is then reset
        /// to 0.
        /// </summary>
        int lblBlinkCount;

        public WizardWebcamForm()
        {
            InitializeComponent();
        }

        /// <summary>
        /// First webcam screen. A loading animation plays for one tick of tmrImage, and then Start
        /// is enabled.
        /// </summary>
        private void ActivatingWebcamFirstWindow()
        {
            try
            {
                wizMain.picWebcam.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + @"\Resources\camera-blue-arrow.png");
                lblHeading.Visible = false;
                lblContent.Text = "";
                lblContent.Visible = true;
                picWebCamLoad.Visible = true;
                // ImageAnimator only advances the GIF's frames; OnFrameChanged invalidates the
                // picture box so each new frame gets painted.
                Image image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + @"\Resources\new.gif");
                picWebCamLoad.Image = image;
                ImageAnimator.Animate(image, new EventHandler(this.OnFrameChanged));
                // Start stays disabled until tmrImage fires, about one second later at its 1000 ms
                // interval.
                btnStartCamera.Enabled = false;
                btnStartCamera.Visible = true;
                tmrImage.Start();
                tmrBlinkLabel.Start();
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }

        private void OnFrameChanged(object o, EventArgs e) { picWebCamLoad.Invalidate(); }

        private void DeactivatingFirstSessionWebcamWindowControls()
        {
            // Leaving the first screen stops both of its timers, so a late tmrImage tick can't
            // bring back the heading or re-enable Start over the browser screen.
            lblContent.Text = "";
            lblErroMsg.Visible = false;
            picWebCamLoad.Visible = false;
            btnStartCamera.Visible = false;
            tmrImage.Stop();
            tmrBlinkLabel.Stop();
        }

        /// <summary>
        /// One-shot tick: shows the heading and enables Start.
        /// </summary>
        private void tmrImage_Tick(object sender, EventArgs e)
        {
            // Stopping on the first tick makes this a single delayed step each time the timer is
            // started.
            tmrImage.Stop();
            picWebCamLoad.Visible = false;
            lblHeading.Visible = true;
            lblContent.Text = "Click on 'Start'";
            btnStartCamera.Enabled = true;
        }

        /// <summary>
        /// At 250 ms per tick the label is hidden on every tenth tick and shown again on the next:
        /// a 250 ms gap every 2.5 s.
        /// </summary>
        private void tmrBlinkLabel_Tick(object sender, EventArgs e)
        {
            lblContent.Visible = true;
            lblBlinkCount++;
            if (lblBlinkCount == 10)
            {
                lblBlinkCount = 0;
                lblContent.Visible = false;
            }
        }

        private void btnStartCamera_Click(object sender, EventArgs e)
        {
            // The first screen's controls and timers are cleared before the browser screen is
            // built.
            DeactivatingFirstSessionWebcamWindowControls();
            ActivatingSecondSessionWebcamWindow();
        }

        /// <summary>
        /// Second webcam screen. Loads the webcam page, polls its face count and asks the candidate
        /// to confirm with Yes or No.
        /// </summary>
        private void ActivatingSecondSessionWebcamWindow()
        {
            try
            {
                // Yes and No start disabled; only tmrFacecount enables them once a face is
                // reported.
                DeactivatingWebcamYesNoButtons();
                lblHeading.Visible = false;
                lblContent.Text = "Can You See Yourself?";
                lblContent.Visible = true;
                // Any earlier browser is removed from pnlweb before the new one is added, so the
                // panel holds one page.
                pnlweb.Controls.Remove(webcamBrowser);
                webcamBrowser = new ChromiumWebBrowser(clsApplicationSettings.GetApplicationPath() + @"\wizardwindow\webcam.html");
                pnlweb.Controls.Add(webcamBrowser);
                webcamBrowser.Dock = DockStyle.Fill;
                pnlweb.Visible = true;
                btnYesCam.Visible = true;
                btnNoCam.Visible = true;
                tmrFacecount.Start();
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }

        /// <summary>
        /// Detaches and disposes the webcam browser and stops the face-count polling.
        /// </summary>
        private void DeactivatingSecondSessionWebcamWindow()
        {
            // The poll is stopped before the browser is disposed, so no tick evaluates script on a
            // disposed browser.
            tmrFacecount.Stop();
            btnYesCam.Visible = false;
            btnNoCam.Visible = false;
            pnlweb.Visible = false;
            pnlweb.Controls.Remove(webcamBrowser);
            if (webcamBrowser != null) webcamBrowser.Dispose();
        }

        /// <summary>
        /// Also drops Yes's highlight colours, so both buttons look inactive until a face is seen.
        /// </summary>
        private void DeactivatingWebcamYesNoButtons()
        {
            btnYesCam.Enabled = false;
            btnNoCam.Enabled = false;
            btnYesCam.BackColor = Color.White;
            btnYesCam.ForeColor = Color.Black;
        }

        /// <summary>
        /// Reads the page's facecount field once a second; Yes and No are offered once the page
        /// sees a face.
        /// </summary>
        private void tmrFacecount_Tick(object sender, EventArgs e)
        {
            try
            {
                // Until the page's script context exists the tick does nothing, and the next tick
                // tries again.
                if (this.webcamBrowser.CanExecuteJavascriptInMainFrame)
                {
                    // Result blocks the UI thread until the page returns the value of its
                    // facecount element.
                    var checkScript = this.webcamBrowser.GetMainFrame().EvaluateScriptAsync("document.getElementById('facecount').value;", "about:blank", 1, null).Result;
                    // Null, "0" or an empty string counts as no face; a value such as "1" enables
                    // both buttons. Polling goes on afterwards, and no tick disables them again.
                    if (checkScript.Result != null && checkScript.Result.ToString() != "0" && checkScript.Result.ToString() != "")
                    {
                        btnYesCam.Enabled = true;
                        btnNoCam.Enabled = true;
                        btnYesCam.BackColor = Color.SteelBlue;
                        btnYesCam.ForeColor = Color.White;
                    }
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }

        /// <summary>
        /// Yes marks the webcam green and moves on to the microphone test.
        /// </summary>
        private void btnYesCam_Click(object sender, EventArgs e)
        {
            try
            {
                // The browser screen is torn down first, so no poll is running when this form is
                // hidden.
                DeactivatingSecondSessionWebcamWindow();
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

        /// <summary>
        /// No returns to the first webcam screen with a red icon and the error text.
        /// </summary>
        private void btnNoCam_Click(object sender, EventArgs e)
        {
            try
            {
                DeactivatingSecondSessionWebcamWindow();
                ActivatingWebcamFirstWindow();
                // ActivatingWebcamFirstWindow sets the blue icon, so the red icon has to be set
                // after it.
                wizMain.picWebcam.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + @"\Resources\camera-red-arrow.png");
                // ActivatingWebcamFirstWindow leaves lblErroMsg alone, so this error stays on the
                // first screen until Start clears it.
                lblErroMsg.Visible = true;
                lblErroMsg.Text = "Please check the Webcam or contact the System Administrator.";
                lblErroMsg.ForeColor = Color.Red;
                lblErroMsg.Font = new Font("Arial", 10, FontStyle.Bold);
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }

        /// <summary>
        /// From the webcam page Previous returns to the first webcam screen, from there to the terms.
        /// </summary>
        private void btnPrevious_Click(object sender, EventArgs e)
        {
            try
            {
                // Yes and No are visible only while the browser screen is up, so this check tells
                // the two screens apart.
                if (btnYesCam.Visible)
                {
                    DeactivatingSecondSessionWebcamWindow();
                    ActivatingWebcamFirstWindow();
                    return;
                }
                DeactivatingFirstSessionWebcamWindowControls();
                // Leaving the step backwards resets the webcam icon to gray.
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

        private void WizardWebcamForm_Load(object sender, EventArgs e)
        {
            // Docking to Fill makes the step fill the container that hosts it before the first
            // screen is set up.
            this.Dock = DockStyle.Fill;
            ActivatingWebcamFirstWindow();
        }
    }
}
