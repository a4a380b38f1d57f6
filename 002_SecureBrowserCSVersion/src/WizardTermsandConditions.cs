namespace Secure_Browser_CS_Version
{
    using CefSharp;
    using CefSharp.WinForms;
    using System;
    using System.Collections.Generic;
    using System.Drawing;
    using System.Runtime.InteropServices;
    using System.Security.Permissions;
    using System.Windows.Forms;

    /// <summary>
    /// This is the partial class for WizardTermsandConditions
    /// </summary>
    /// <seealso cref="System.Windows.Forms.Form" />
    [ComVisible(true)]
    public partial class WizardTermsandConditions : Form
    {

        /// <summary>
        /// The terms browser
        /// </summary>
        private ChromiumWebBrowser termsBrowser;

        /// <summary>
        /// The wiz main
        /// </summary>
        private WizardMainForm wizMain = (WizardMainForm)Application.OpenForms["WizardMainForm"]; // Used to get the open WizardMainForm instance

        /// <summary>
        /// Initializes a new instance of the <see cref="WizardTermsandConditions"/> class.
        /// </summary>
        public WizardTermsandConditions()
        {
            // The browser is created in LoadingTermandConditionsWindow, not here, so termsBrowser
            // is null until Load runs.
            this.InitializeComponent();
        }

        /// <summary>
        /// Method fot loading the terms and conditions window.
        /// </summary>
        public void LoadingTermandConditionsWindow()
        {
            try
            {
                // Marks the terms step blue in the wizard. It then starts polling the page for the
                // accepted flag.
                this.Dock = DockStyle.Fill;

                //// set terms and conditions blue  image
                wizMain.picTerms.Image = Bitmap.FromFile(clsApplicationSettings.GetApplicationPath() + @"\Resources\terms-blue-arrow.png");
                // The designer already enables the timer. The tick handler skips its work until
                // the browser can run script.
                this.tmrTerms.Start();
                this.tmrTerms.Enabled = true;
                this.pnlTerms.Visible = false;
                // Removes any earlier browser from the panel before a new one is created. Without
                // this, calling the method again would stack browsers in the panel.
                this.pnlTerms.Controls.Remove(this.termsBrowser);
                string exePath = clsApplicationSettings.GetApplicationPath() + @"\wizardwindow\termsconditions.html";
                this.pnlTerms.Focus();
                // Loads the local terms page from the application folder. The panel is hidden
                // while the browser is swapped in.
                this.termsBrowser = new ChromiumWebBrowser(exePath);
                this.pnlTerms.Controls.Add(this.termsBrowser);
                this.pnlTerms.Visible = true;
                this.termsBrowser.Dock = DockStyle.Fill;
                this.termsBrowser.Focus();
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }

        /// <summary>
        /// Handles the Load event of the WizardTermsandConditions control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
        private void WizardTermsandConditions_Load(object sender, EventArgs e)
        {
            this.LoadingTermandConditionsWindow();
        }

        /// <summary>
        /// Handles the Click event of the btnProceed control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
        private void btnProceed_Click(object sender, EventArgs e)
        {
            try
            {
                // Stops polling before the form is hidden, so no script runs against this page
                // afterwards.
                this.tmrTerms.Stop();
                this.tmrTerms.Enabled = false;

                //// set terms and conditions green image
                wizMain.picTerms.Image = Bitmap.FromFile(clsApplicationSettings.GetApplicationPath() + @"\Resources\terms-green.png");
                this.Hide();
                // Marks the step green and moves on to the webcam step.
                clsWizardForm.ActivatingWizardWindow(new WizardWebcamForm());
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }

        /// <summary>
        /// Handles the Tick event of the tmrTerms control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
        private void tmrTerms_Tick(object sender, EventArgs e)
        {
            try
            {
                // Script can only run once the main frame has a JavaScript context. Before that,
                // each tick does nothing.
                if (this.termsBrowser != null && this.termsBrowser.CanExecuteJavascriptInMainFrame)
                {
                    // Reads the page's hidden field 'hdnChecked' synchronously on the UI thread.
                    // Its text value, "true" or "false", decides whether Proceed is enabled.
                    var result = this.termsBrowser.GetMainFrame().EvaluateScriptAsync("document.getElementById('hdnChecked').value;").Result;
                    // Changes Enabled only when it differs from the page state. This lets
                    // unticking on the page disable Proceed again.
                    if (Convert.ToBoolean(result.Result) && !this.btnProceed.Enabled)
                    {
                        this.btnProceed.Enabled = true;
                    }
                    else if (!Convert.ToBoolean(result.Result) && this.btnProceed.Enabled)
                    {
                        this.btnProceed.Enabled = false;
                    }
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
    }
}
