/*
 * Runs the microphone check of the wizard. Start docks a fresh ChromiumWebBrowser showing the
 * local microphone page, and Stop reads back the value the page holds in its frequencyBinCount
 * element; only a non-empty, non-zero value enables Next. The button's caption carries the
 * Start/Stop state between clicks, and micBrowser holds the page in use, replaced on every Start.
 * tmrBlinkLabel flashes the instruction text while the test runs, and the microphone icon on the
 * wizard window turns blue, red, green or gray to show the step's state. Previous and Next hide
 * this form and hand a new step form to clsWizardForm.ActivatingWizardWindow.
 */
using CefSharp;
using CefSharp.WinForms;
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
        /// <summary>
        /// The wizard window, found by its form name among the open forms when this step is
        /// constructed; its picMicrophone icon reports this step's state.
        /// </summary>
        WizardMainForm wizMain = (WizardMainForm)Application.OpenForms["WizardMainForm"];
        private ChromiumWebBrowser micBrowser;
        /// <summary>
        /// Ticks since the instruction label was last hidden; it counts up to 10 and is then reset
        /// to 0.
        /// </summary>
        int lblBlinkCount;

        public WizardMicrophoneForm()
        {
            InitializeComponent();
        }

        private void ActivatingMicrophoneWindow()
        {
            try
            {
                // Blinking starts as soon as the step opens and stops only on a passed test or on
                // Previous.
                tmrBlinkLabel.Start();
                wizMain.picMicrophone.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + @"\Resources\mic-blue-arrow.png");
                lblContent.Text = "Click on 'Start' and say \"Hello, How are you?\"";
                btnStartMic.Text = "Start";
                // Next stays disabled until a Stop click reads a non-zero value from the page.
                btnNext.Enabled = false;
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }

        /// <summary>
        /// At 250 ms per tick the label shows for ticks 1 to 9 and hides on tick 10, then reappears
        /// on the next tick as the count restarts at 1: a 250 ms gap every 2.5 s.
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

        /// <summary>
        /// A single button acts as both Start and Stop, and its Text is the state. Start loads a
        /// new microphone page. Stop reads the page's frequencyBinCount field to decide the result.
        /// </summary>
        private void btnStartMic_Click(object sender, EventArgs e)
        {
            try
            {
                // "Start" means no test is running; any other caption means a page is open and
                // waiting for Stop.
                if (btnStartMic.Text == "Start")
                {
                    wizMain.picMicrophone.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + @"\Resources\mic-blue-arrow.png");
                    lblErroMsg.Visible = false;
                    // Any page from an earlier attempt is detached and disposed, so each attempt
                    // starts with a new browser and a new reading.
                    pnlMic.Controls.Remove(micBrowser);
                    if (micBrowser != null) micBrowser.Dispose();
                    micBrowser = new ChromiumWebBrowser(clsApplicationSettings.GetApplicationPath() + @"\wizardwindow\microphone.html");
                    pnlMic.Controls.Add(micBrowser);
                    micBrowser.Dock = DockStyle.Fill;
                    pnlMic.Visible = true;
                    lblContent.Text = "Click on 'Stop'";
                    btnStartMic.Text = "Stop";
                }
                else
                {
                    // The caption is reset first, so after a failed reading the next click starts
                    // a new attempt.
                    btnStartMic.Text = "Start";
                    // Result blocks the click handler until the page returns the value of its
                    // frequencyBinCount element.
                    var checkNumberScript = this.micBrowser.GetMainFrame().EvaluateScriptAsync("document.getElementById('frequencyBinCount').value;", "about:blank", 1, null).Result;
                    // A null, "0" or empty value counts as a failed test, and Start must be
                    // pressed again.
                    if (checkNumberScript.Result == null || checkNumberScript.Result.ToString() == "0" || checkNumberScript.Result.ToString() == "")
                    {
                        lblErroMsg.Visible = true;
                        lblErroMsg.Text = "Please check the Microphone or contact the System Administrator.";
                        lblErroMsg.ForeColor = Color.Red;
                        lblErroMsg.Font = new Font("Arial", 10, FontStyle.Bold);
                        wizMain.picMicrophone.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + @"\Resources\mic-red-arrow.png");
                        lblContent.Text = "Click on 'Start' and say \"Hello, How are you?\"";
                        btnNext.Enabled = false;
                        // The failed page stays in pnlMic but hidden; the next Start removes and
                        // disposes it.
                        pnlMic.Visible = false;
                    }
                    else
                    {
                        // On success blinking stops and Start is disabled, so the test can't be
                        // run again; Next takes the highlight colours Start had.
                        tmrBlinkLabel.Stop();
                        btnNext.Enabled = true;
                        btnStartMic.Enabled = false;
                        btnStartMic.BackColor = Color.White;
                        btnStartMic.ForeColor = Color.Black;
                        btnNext.BackColor = Color.SteelBlue;
                        btnNext.ForeColor = Color.White;
                        // The reading has passed, so the page is no longer needed and its browser
                        // is detached and disposed.
                        pnlMic.Controls.Remove(micBrowser);
                        micBrowser.Dispose();
                        pnlMic.Visible = false;
                        lblContent.Visible = true;
                        lblContent.ForeColor = Color.Green;
                        // The label moves left to x 100, keeping its vertical position, before the
                        // longer success text is set.
                        lblContent.Location = new Point(100, lblContent.Top);
                        lblContent.Text = "Microphone test is successfully completed, please click on 'Next' button.";
                        wizMain.picMicrophone.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + @"\Resources\mic-green.png");
                    }
                }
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
                // The form is hidden before the next step is shown; the keyboard step is a new
                // form each time.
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
                // Going back turns the microphone icon gray and stops the blinking before a new
                // webcam step is shown.
                wizMain.picMicrophone.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + @"\Resources\mic-gray.png");
                tmrBlinkLabel.Stop();
                pnlMic.Controls.Remove(micBrowser);
                this.Hide();
                clsWizardForm.ActivatingWizardWindow(new WizardWebcamForm());
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }

        private void WizardMicrophoneForm_Load(object sender, EventArgs e)
        {
            // Docking to Fill makes the step fill the container that hosts it before its first
            // state is set up.
            this.Dock = DockStyle.Fill;
            ActivatingMicrophoneWindow();
        }
    }
}
