/*
 * Runs a device check before the main exam form: terms acceptance, then webcam, headphone,
 * microphone, keyboard and mouse. The string currentWindow names the active screen. Each step has
 * an Activating method that lays out the reused controls and a Deactivating method that hides
 * them. Accessing methods read currentWindow to pick which screen to tear down before activating
 * the target, which is how Previous and Next route. Webcam, microphone and mouse checks load local
 * HTML pages in ChromiumWebBrowser controls and read a page field back by script; headphone and
 * keyboard checks compare typed input with a random digit or letter.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Data;
using System.IO;
using System.Linq;
using System.Windows.Forms;

using CefSharp;
using CefSharp.WinForms;

namespace Secure_Browser_CS_Version
{
    [System.Runtime.InteropServices.ComVisible(true)]
    public partial class WizardForm : Form
    {
        /// <summary>
        /// Each browser is created new when its screen starts and is docked to fill its host panel:
        /// webcamBrowser in pnlweb, micBrowser in pnlMic, mouseBrowser in pnlMouse. They are null
        /// until then, so the handlers that run script on them depend on their screen having been
        /// opened first.
        /// </summary>
        private ChromiumWebBrowser webcamBrowser;
        private ChromiumWebBrowser micBrowser;
        private ChromiumWebBrowser mouseBrowser;

        /// <summary>
        /// These controls exist only in code, not in the designer. They are added to panel3 or
        /// panel1 when a screen needs them. Their Click and MouseHover handlers are wired once in
        /// the constructor.
        /// </summary>
        private TextBox txtNumber = new TextBox();
        private Button btnStartHP = new Button();
        private Button btnValidateAudioHP = new Button();
        private Label lblSubText = new Label();
        private Button btnStartMic = new Button();
        private Button btnFinishMouse = new Button();

        /// <summary>
        /// Index of the audio file last played by PlayAudioHeadphone, which is also the digit the
        /// user must type to pass the headphone check.
        /// </summary>
        private int HPAudioTurns;
        /// <summary>
        /// Number of correct letters pressed in the current keyboard check;
        /// ActivatingKeyboardWindow resets it to 0 on every visit.
        /// </summary>
        private int KeyboardTurns;
        /// <summary>
        /// True only while the keyboard screen is active, so WizardForm_KeyPress grades key presses
        /// there and ignores them on every other screen.
        /// </summary>
        private bool isKeyboardChecking;
        /// <summary>
        /// Set once the mouse page reports a drop, after which tmrMouse_Tick stops reading the
        /// page; DeactivatingMouseWindow clears it so a later visit checks again.
        /// </summary>
        private bool isMouseWorking;
        /// <summary>
        /// The letter currently shown on the keyboard screen; once set it is always a single
        /// character, which CheckingKeyboardWorking relies on when it converts it with
        /// Convert.ToChar.
        /// </summary>
        private string randomAlphabet = string.Empty;
        /// <summary>
        /// Name of the active screen. btnPrevious_Click, btnNext_Click and the Accessing methods
        /// compare it with exact literals such as "Keyboard Window", so a changed value must be
        /// changed everywhere it is tested.
        /// </summary>
        private string currentWindow;
        /// <summary>
        /// Tick counter for tmrBlinkLabel_Tick, which wraps it back to 0 at 10.
        /// </summary>
        private int lblBlinkCount;
        /// <summary>
        /// tmrImage, tmrFacecount and tmrMouse are replaced by a new Timer each time their screen
        /// starts. tmrBlinkLabel is replaced once in WizardForm_Load and after that only started
        /// and stopped.
        /// </summary>
        private System.Windows.Forms.Timer tmrImage = new System.Windows.Forms.Timer();
        private System.Windows.Forms.Timer tmrFacecount = new System.Windows.Forms.Timer();
        private System.Windows.Forms.Timer tmrBlinkLabel = new System.Windows.Forms.Timer();
        private System.Windows.Forms.Timer tmrMouse = new System.Windows.Forms.Timer();
        /// <summary>
        /// One tooltip is shared by every MouseHover handler below; each handler sets the text for
        /// its own control when hovered.
        /// </summary>
        private ToolTip tooltip = new ToolTip();
        public WizardForm()
        {
            // Runs first because every designer control used below is created here.
            InitializeComponent();
            // Shrinking the form to 700x570 clips the designer's 702x831 layout, so
            // pnlCloseBrowser, placed at y 669, stays out of view until picCloseBrowser_Click
            // moves it.
            this.Size = new Size(700, 570);
            BackgroungImagePnl.BackColor = Color.SteelBlue;
            try
            {
                // The terms screen is built here, before Load fires; WizardForm_Load then sets
                // currentWindow to the same terms screen name.
                LoadingTermConditions();
                // These four buttons are code-made, so their events are wired here, once, however
                // often their screens are revisited.
                btnStartHP.Click += new EventHandler(btnStartHP_Click);
                btnValidateAudioHP.Click += new EventHandler(btnValidateAudioHP_Click);
                btnStartMic.Click += new EventHandler(btnStartMic_Click);
                btnFinishMouse.Click += new EventHandler(btnFinishMouse_Click);
                btnStartHP.MouseHover += new EventHandler(btnStartHP_MouseHover);
                btnValidateAudioHP.MouseHover += new EventHandler(btnValidateAudioHP_MouseHover);
                btnStartMic.MouseHover += new EventHandler(btnStartMic_MouseHover);
                btnFinishMouse.MouseHover += new EventHandler(btnFinishMouse_MouseHover);
            }
            catch (Exception ex)
            {
                // Errors here and in most handlers below are shown with one fixed message box and
                // passed to EvidenceRepository.ErrorLogging.WriteErrorLog.
                MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }

        #region Common
        /// <summary>
        /// Scales an image to fit inside size while keeping its aspect ratio. For a 400x100 image
        /// and a 250x150 box, widthratio is 0.625 and heightratio 1.5, so ratio is 0.625 and the
        /// result is 250x62, the int cast truncating 62.5. The result is a new Bitmap.
        /// </summary>
        private static Image resizeImage(Image imgToResize, Size size)
        {
            int originalWidth = imgToResize.Width;
            int originalHeight = imgToResize.Height;

            //create new Image & find the ratio between the orginal and the new image.
            float heightratio = 0, widthratio = 0, ratio = 0;
            // The float casts stop integer division, which would give 0 for any target side
            // smaller than the original side.
            widthratio = (float)((float)size.Width / (float)originalWidth);
            heightratio = (float)((float)size.Height / (float)originalHeight);
            // The smaller ratio wins so neither side exceeds the box; a box larger than the image
            // gives a ratio above 1 and enlarges it.
            if (heightratio < widthratio)
            {
                ratio = heightratio;
            }
            else
            {
                ratio = widthratio;
            }

            int newWidth = (int)(originalWidth * ratio);
            int newHeight = (int)(originalHeight * ratio);

            Bitmap newBitmap = new Bitmap(newWidth, newHeight);
            Graphics g = Graphics.FromImage(newBitmap);
            // Bicubic interpolation gives a smoother picture when the image is scaled down or up.
            g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic;
            g.DrawImage(imgToResize, 0, 0, newWidth, newHeight);
            g.Dispose();
            return newBitmap;
        }
        /// <summary>
        /// Maps each screen to the one before it. From the first webcam session it goes back to
        /// terms. From the second webcam session or the first headphone session it goes to the
        /// first webcam session. From the second headphone session or the microphone screen it goes
        /// to the first headphone session. On the terms screen no branch matches and nothing
        /// happens.
        /// </summary>
        private void btnPrevious_Click(object sender, EventArgs e)
        {
            try
            {
                if (currentWindow == "First Session Webcam Window") { ActivatingTermsandConditionsWindow(); }
                else if (currentWindow == "Second Session Webcam Window" || currentWindow == "First Session Headphone Window") { AccessingFirstSessionWebcamWindow(); }
                else if (currentWindow == "Second Session Headphone Window" || currentWindow == "Microphone Window") { AccessingFirstSessionHeadphoneWindow(); }
                else if (currentWindow == "Keyboard Window") { AccessingMicrophoneWindow(); }
                else if (currentWindow == "Mouse Window") { AccessingKeyboardWindow(); }
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        /// <summary>
        /// Next moves on only from the three screens that enable it after a pass: second headphone
        /// session, microphone and keyboard. The webcam step advances through btnYesCam_Click and
        /// the mouse step ends through btnFinishMouse_Click instead.
        /// </summary>
        private void btnNext_Click(object sender, EventArgs e)
        {
            try
            {
                if (currentWindow == "Second Session Headphone Window") { AccessingMicrophoneWindow(); }
                else if (currentWindow == "Microphone Window") { AccessingKeyboardWindow(); }
                else if (currentWindow == "Keyboard Window") { AccessingMouseWindow(); }
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        private void btnPrevious_MouseHover(object sender, EventArgs e) { tooltip.SetToolTip(this.btnPrevious, "Previous"); }
        private void btnNext_MouseHover(object sender, EventArgs e) { tooltip.SetToolTip(this.btnNext, "Next"); }
        #endregion

        #region Form Closing Common
        private void WizardForm_Load(object sender, EventArgs e)
        {
            currentWindow = "Terms and Conditions Window";
            // Collapsing pnlweb hides the bordered placeholder from the designer until
            // ActivatingSecondSessionWebcamWindow resizes it to 405x300.
            pnlweb.Size = new Size(0, 0);
            // Clears the designer's placeholder text so no message shows on the first screen.
            lblErroMsg.Text = "";
            lblErroMsg.Visible = false;
            // The blink timer runs from load onward at 250 ms; screens that show a result stop it
            // so the result text stays visible, and later screens start it again.
            tmrBlinkLabel = new System.Windows.Forms.Timer();
            tmrBlinkLabel.Enabled = true;
            tmrBlinkLabel.Interval = 250;
            tmrBlinkLabel.Tick += new EventHandler(tmrBlinkLabel_Tick);
            tmrBlinkLabel.Start();
        }
        /// <summary>
        /// Opens the exit confirmation. Disabling both panels blocks the wizard underneath while
        /// pnlCloseBrowser is shown; btnCloseNo_Click enables them again.
        /// </summary>
        private void picCloseBrowser_Click(object sender, EventArgs e)
        {
            // Disabling BackgroungImagePnl also makes lblMainHead report itself disabled, and
            // lblMainHead_Paint then draws it in white instead of the grayed disabled look.
            lblMainHead.ForeColor = Color.FromKnownColor(KnownColor.White);
            BackgroungImagePnl.Enabled = false;
            panel1.Enabled = false;
            ControlExtensions.visibleAtCenter(pnlCloseBrowser, this);
            // Yes gets focus and the highlight colours, so pressing Enter confirms the exit.
            btnCloseYes.Select();
            btnCloseYes.BackColor = Color.SteelBlue;
            btnCloseYes.ForeColor = Color.White;
            pnlCloseBrowser.BringToFront();
        }
        private void picCloseBrowser_MouseHover(object sender, EventArgs e)
        {
            tooltip.SetToolTip(this.picCloseBrowser, "Close");
            // The close area turns maroon while hovered; picCloseBrowser_MouseLeave restores the
            // steel blue header colour.
            pnlClose.BackColor = Color.Maroon;
        }
        private void picCloseBrowser_MouseLeave(object sender, EventArgs e) { pnlClose.BackColor = Color.SteelBlue; }

        /// <summary>
        /// When the heading is disabled, a hidden copy with the same text, size and font is drawn
        /// into a bitmap in white and painted at the label's origin. The heading then keeps its
        /// white text while the header strip is disabled behind the exit prompt.
        /// </summary>
        private void lblMainHead_Paint(object sender, PaintEventArgs e)
        {
            try
            {
                if (lblMainHead.Enabled == false)
                {
                    using (Label newLabel = new Label())
                    {
                        using (Bitmap bmp = new Bitmap(this.Width, this.Height))
                        {

                            newLabel.BackColor = lblMainHead.BackColor;
                            newLabel.AutoSize = lblMainHead.AutoSize;
                            newLabel.Size = lblMainHead.Size;
                            newLabel.Text = lblMainHead.Text;
                            newLabel.Font = lblMainHead.Font;
                            newLabel.ForeColor = Color.White;
                            newLabel.DrawToBitmap(bmp, newLabel.ClientRectangle);
                            e.Graphics.DrawImage(bmp, Point.Empty);
                        }
                    }
                }
                else { base.OnPaint(e); }
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        /// <summary>
        /// CEF is shut down when this form closes. btnFinishMouse_Click only hides the form, so
        /// that path does not reach here.
        /// </summary>
        private void WizardForm_FormClosing(object sender, FormClosingEventArgs e) { Cef.Shutdown(); }
        #endregion

        #region Term Conditions Window
        /// <summary>
        /// Lays out the terms screen. Heading position, font and colour are reset because later
        /// screens reuse lblHeading with other text and layout.
        /// </summary>
        private void LoadingTermConditions()
        {
            try
            {
                currentWindow = "Terms and Conditions Window";
                panel3.BackColor = Color.White;
                lblHeading.Location = new Point(209, 15);
                lblHeading.Font = new Font("Arial", 10, FontStyle.Bold);
                lblHeading.ForeColor = Color.Black;
                lblHeading.Text = "Exam Client Usage Terms & Conditions";
                lblHeading.Visible = true;
                btnAccept.Visible = true;
                pnlTerms.Visible = true;
                // The terms HTML comes from the wizardwindow folder under the application path and
                // is shown in the WinForms WebBrowser, not in CEF.
                wbTerms.Url = new Uri((clsApplicationSettings.GetApplicationPath() + "\\wizardwindow\\termsconditions.html"));
                // Step icons are read from the Resources folder on disk at run time, not from the
                // embedded resources the designer used at start.
                picTerms.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + "\\Resources\\terms-blue-arrow.png");
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        /// <summary>
        /// Reached only through Previous from the first webcam screen, so it tears that screen down
        /// and returns the webcam icon to gray.
        /// </summary>
        private void ActivatingTermsandConditionsWindow()
        {
            try
            {
                DeactivatingFirstSessionWebcamWindowControls();
                picWebcam.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + "\\Resources\\camera-gray.png");
                LoadingTermConditions();
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        /// <summary>
        /// Leaving terms marks the terms icon green; this happens only through btnAccept_Click.
        /// </summary>
        private void DeactivatingTermsandConditionsWindow()
        {
            pnlTerms.Visible = false;
            lblHeading.Text = "";
            lblHeading.Visible = false;
            btnAccept.Visible = false;
            try
            {
                picTerms.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + "\\Resources\\terms-green.png");
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        /// <summary>
        /// Terms are torn down before the first webcam screen is built; both touch lblHeading, so
        /// activation must come last to leave its own layout.
        /// </summary>
        private void btnAccept_Click(object sender, EventArgs e)
        {
            DeactivatingTermsandConditionsWindow();
            ActivatingWebcamFirstWindow();
        }
        private void btnAccept_MouseHover(object sender, EventArgs e) { tooltip.SetToolTip(this.btnAccept, "Accept"); }
        private void picTerms_MouseHover(object sender, EventArgs e) { tooltip.SetToolTip(this.picTerms, "Terms and Conditions"); }
        #endregion

        #region First Webcam Window
        /// <summary>
        /// Shows an animated loading image for one second, after which tmrImage_Tick shows the
        /// heading and enables Start. Any face-count polling left from a second webcam session is
        /// stopped first.
        /// </summary>
        private void ActivatingWebcamFirstWindow()
        {
            try
            {
                currentWindow = "First Session Webcam Window";
                lblContent.Visible = true;
                picWebCamLoad.Visible = true;
                tmrFacecount.Stop();
                tmrFacecount.Enabled = false;
                lblContent.Text = "";
                lblContent.Location = new Point(290, 400);
                lblContent.BackColor = Color.FromArgb(245, 245, 245);
                lblContent.ForeColor = Color.Black;
                lblContent.Font = new Font("Arial", 9, FontStyle.Regular);
                panel3.BackColor = Color.FromArgb(245, 245, 245);
                picWebcam.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + "\\Resources\\camera-blue-arrow.png");
                picWebCamLoad.Location = new Point(310, 260);
                picWebCamLoad.BackColor = Color.FromArgb(245, 245, 245);
                Image image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + "\\Resources\\new.gif");
                picWebCamLoad.Image = image;
                // ImageAnimator calls OnFrameChanged on each frame change, and that handler
                // invalidates the picture box so the next frame is painted.
                ImageAnimator.Animate(image, new EventHandler(this.OnFrameChanged));
                // Start stays disabled until tmrImage_Tick fires one second later.
                btnStartCamera.Enabled = false;
                // A new timer on each visit; DeactivatingFirstSessionWebcamWindowControls stops
                // the previous one.
                tmrImage = new System.Windows.Forms.Timer();
                tmrImage.Interval = 1000;
                tmrImage.Tick += new EventHandler(tmrImage_Tick);
                tmrImage.Start();
                tmrBlinkLabel.Start();
                tmrBlinkLabel.Enabled = true;
                btnStartCamera.Visible = true;
                btnStartCamera.Location = new Point(348, 445);
                btnPrevious.Visible = true;
                btnPrevious.Location = new Point(250, 445);
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        /// <summary>
        /// Creates a new browser for webcam.html on every call;
        /// DeactivatingSecondSessionWebcamWindow removes and disposes it.
        /// </summary>
        private void IntegratingWebcam()
        {
            try
            {
                string loadpage = clsApplicationSettings.GetApplicationPath() + "\\wizardwindow\\webcam.html";
                this.webcamBrowser = new ChromiumWebBrowser(loadpage);
                this.pnlweb.Controls.Add(webcamBrowser);
                webcamBrowser.Dock = DockStyle.Fill;
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        private void OnFrameChanged(object o, EventArgs e) { picWebCamLoad.Invalidate(); }
        /// <summary>
        /// Hides the first webcam screen and stops all three timers it may have started, the blink
        /// timer included; the next screen starts blinking again if it needs it.
        /// </summary>
        private void DeactivatingFirstSessionWebcamWindowControls()
        {
            lblContent.Text = "";
            lblContent.Visible = false;
            lblErroMsg.Text = "";
            lblErroMsg.Visible = false;
            pnlweb.Size = new Size(0, 0);
            picWebCamLoad.Visible = false;
            btnPrevious.Visible = false;
            btnStartCamera.Visible = false;
            tmrImage.Stop();
            tmrImage.Enabled = false;
            tmrBlinkLabel.Stop();
            tmrBlinkLabel.Enabled = false;
            tmrFacecount.Stop();
            tmrFacecount.Enabled = false;
        }
        /// <summary>
        /// Target of Previous from the second webcam session or the first headphone session. The
        /// tear-down is chosen from currentWindow before ActivatingWebcamFirstWindow overwrites it.
        /// </summary>
        private void AccessingFirstSessionWebcamWindow()
        {
            try
            {
                picWebcam.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + "\\Resources\\camera-blue-arrow.png");
                #region If Previous Window was Second Webcam Window
                if (currentWindow == "Second Session Webcam Window")
                {
                    DeactivatingSecondSessionWebcamWindow();
                }
                #endregion
                #region If Previous Window was First Headphone Window
                if (currentWindow == "First Session Headphone Window")
                {
                    DeactivatingFirstSessionHeadphoneWindow();
                }
                #endregion
                ActivatingWebcamFirstWindow();
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }

        }
        private void picWebcam_MouseHover(object sender, EventArgs e) { tooltip.SetToolTip(this.picWebcam, "Webcam"); }
        /// <summary>
        /// One-shot: the timer stops itself on its first tick, one second after the first webcam
        /// screen opens.
        /// </summary>
        private void tmrImage_Tick(object sender, EventArgs e)
        {
            picWebCamLoad.Visible = false;
            (sender as System.Windows.Forms.Timer).Stop();
            lblHeading.Location = new Point(160, 120);
            lblHeading.Font = new Font("Arial", 28, FontStyle.Bold);
            lblHeading.Text = "Test Your Webcam";
            lblHeading.ForeColor = Color.FromArgb(169, 169, 169);
            lblHeading.Visible = true;
            lblContent.Text = "Click on 'Start'";
            btnStartCamera.Enabled = true;
        }
        /// <summary>
        /// Shows lblContent on every tick and hides it on each tenth. With the 250 ms interval the
        /// hint disappears for one tick out of ten, about 250 ms in every 2.5 s.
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
        /// Reads the page's facecount field once a second. Result blocks the UI thread until the
        /// script returns, and a non-empty, non-zero value enables the Yes and No buttons.
        /// </summary>
        private void tmrFacecount_Tick(object sender, EventArgs e)
        {
            try
            {
                var checkScript = this.webcamBrowser.GetMainFrame().EvaluateScriptAsync(string.Format("document.getElementById('facecount').value;"), "about:blank", 1, null).Result;
                // This branch only enables, so once a count is seen the buttons stay enabled on
                // later ticks even if the page returns to 0.
                if (checkScript.Result != null && checkScript.Result.ToString() != "0" && checkScript.Result.ToString() != "")
                {
                    btnYesCam.Enabled = true;
                    btnNoCam.Enabled = true;
                    btnYesCam.BackColor = Color.SteelBlue;
                    btnYesCam.ForeColor = Color.White;
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        #endregion

        #region Second Webcam Window - Verification
        /// <summary>
        /// Start leaves the first webcam screen and opens the live camera check.
        /// </summary>
        private void btnStartCamera_Click(object sender, EventArgs e)
        {
            DeactivatingFirstSessionWebcamWindowControls();
            ActivatingSecondSessionWebcamWindow();
        }
        private void btnStartCamera_MouseHover(object sender, EventArgs e) { tooltip.SetToolTip(this.btnStartCamera, "Start"); }
        private void ActivatingSecondSessionWebcamWindow()
        {
            try
            {
                // DeactivatingWebcamYesNoButtons leaves both buttons disabled. tmrFacecount_Tick
                // enables them once the page reports a face count.
                DeactivatingWebcamYesNoButtons();
                picWebcam.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + "\\Resources\\camera-blue-arrow.png");
                lblErroMsg.Text = "";
                lblErroMsg.Visible = false;
                // The polling timer is created before IntegratingWebcam, but a WinForms timer
                // ticks on the UI thread, so its first tick cannot run until this method returns
                // and webcamBrowser exists.
                tmrFacecount = new System.Windows.Forms.Timer();
                tmrFacecount.Enabled = true;
                tmrFacecount.Interval = 1000;
                tmrFacecount.Tick += new EventHandler(tmrFacecount_Tick);
                tmrFacecount.Start();
                currentWindow = "Second Session Webcam Window";
                IntegratingWebcam();
                picWebCamLoad.Visible = true;
                lblHeading.Visible = false;
                lblContent.Text = "";
                picWebCamLoad.BackColor = Color.FromArgb(245, 245, 245);
                pnlweb.Visible = true;
                // lblContent is disabled while it is moved and restyled, and enabled again at the
                // end of the layout.
                lblContent.Enabled = false;
                picWebCamLoad.Size = new Size(150, 150);
                picWebCamLoad.Location = new Point(370, 249);
                lblContent.Text = "Can You See Yourself?";
                lblContent.Location = new Point(270, 450);
                lblContent.Font = new Font("Arial", 8, FontStyle.Bold);
                lblContent.BackColor = Color.White;
                lblContent.ForeColor = Color.Black;
                lblContent.Visible = true;
                btnYesCam.Visible = true;
                btnNoCam.Visible = true;
                btnYesCam.Location = new Point(405, 440);
                btnNoCam.Location = new Point(460, 440);
                // pnlweb grows from its collapsed size to host the camera page at 405x300.
                pnlweb.Location = new Point(140, 97);
                pnlweb.Size = new Size(405, 300);
                lblContent.Enabled = true;
                btnPrevious.Visible = true;
                btnPrevious.Location = new Point(140, 440);
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        private void DeactivatingSecondSessionWebcamWindow()
        {
            // Polling stops before the browser is disposed below; a later tick would otherwise run
            // script on the disposed webcamBrowser.
            tmrFacecount.Stop();
            tmrFacecount.Enabled = false;
            btnYesCam.Visible = false;
            btnNoCam.Visible = false;
            lblErroMsg.Visible = false;
            lblErroMsg.Text = "";
            pnlweb.Visible = false;
            pnlweb.Size = new Size(1, 1);
            // The browser is detached and disposed. A new browser is created on the next visit.
            pnlweb.Controls.Remove(webcamBrowser);
            if (webcamBrowser != null) webcamBrowser.Dispose();
        }
        private void DeactivatingWebcamYesNoButtons()
        {
            btnYesCam.Enabled = false;
            btnNoCam.Enabled = false;
            btnYesCam.BackColor = Color.White;
            btnYesCam.ForeColor = Color.Black;
            btnNoCam.BackColor = Color.White;
            btnNoCam.ForeColor = Color.Black;
        }
        /// <summary>
        /// Webcam passes: the browser is torn down, the webcam icon turns green and the headphone
        /// step starts.
        /// </summary>
        private void btnYesCam_Click(object sender, EventArgs e)
        {
            try
            {
                DeactivatingSecondSessionWebcamWindow();
                picWebcam.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + "\\Resources\\camera-green.png");
                ActivatingFirstSessionHeadphoneWindow();
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        private void btnYesCam_MouseHover(object sender, EventArgs e) { tooltip.SetToolTip(this.btnYesCam, "Yes"); }
        /// <summary>
        /// Returns to the first webcam screen with an error shown. The red icon is set after
        /// ActivatingWebcamFirstWindow, which sets the blue icon and would otherwise replace it.
        /// </summary>
        private void btnNoCam_Click(object sender, EventArgs e)
        {
            try
            {
                DeactivatingSecondSessionWebcamWindow();
                ActivatingWebcamFirstWindow();
                picWebcam.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + "\\Resources\\camera-red-arrow.png");
                lblErroMsg.Visible = true;
                lblErroMsg.Text = "Please check the Webcam or contact the System Administrator.";
                lblErroMsg.Location = new Point(120, 360);
                lblErroMsg.ForeColor = Color.Red;
                lblErroMsg.BackColor = Color.FromArgb(245, 245, 245);
                lblErroMsg.Font = new Font("Arial", 10, FontStyle.Bold);
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        private void btnNoCam_MouseHover(object sender, EventArgs e) { tooltip.SetToolTip(this.btnNoCam, "No"); }
        #endregion

        #region HeadPhone
        /// <summary>
        /// Layout shared by the headphone screens. lblSubText, which the microphone or keyboard
        /// screens may have left visible, is hidden here.
        /// </summary>
        private void HeadphoneCommonControls()
        {
            try
            {
                picHeadphone.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + "\\Resources\\headphone-blue-arrow.png");
                lblHeading.Location = new Point(220, 30);
                lblHeading.Font = new Font("Arial", 18, FontStyle.Regular);
                lblHeading.Text = "Test Your Headphone";
                lblHeading.ForeColor = Color.Black;
                lblHeading.Visible = true;
                lblSubText.Visible = false;
                // The headset picture is scaled by resizeImage to fit 250x150 with its proportions
                // kept, then shown in a 180x130 box.
                picWebCamLoad.Image = resizeImage(Image.FromFile(clsApplicationSettings.GetApplicationPath() + "\\Resources\\headset.png"), new Size(250, 150));
                picWebCamLoad.Visible = true;
                picWebCamLoad.Location = new Point(270, 180);
                picWebCamLoad.BackColor = Color.FromArgb(245, 245, 245);
                picWebCamLoad.Size = new Size(180, 130);
                picWebCamLoad.BorderStyle = System.Windows.Forms.BorderStyle.None;
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        /// <summary>
        /// First headphone screen, where Start plays the audio. pnlMic is hidden and shrunk so no
        /// microphone page shows through when arriving back from the microphone screen.
        /// </summary>
        private void ActivatingFirstSessionHeadphoneWindow()
        {
            currentWindow = "First Session Headphone Window";
            tmrBlinkLabel.Start();
            tmrBlinkLabel.Enabled = true;
            HeadphoneCommonControls();
            pnlMic.Visible = false;
            pnlMic.Size = new Size(1, 1);
            lblContent.Text = "Click on 'Start' and listen to the audio";
            lblContent.Location = new Point(220, 400);
            lblContent.ForeColor = Color.FromArgb(169, 169, 169);
            lblContent.BackColor = Color.FromArgb(245, 245, 245);
            lblContent.Font = new Font("Arial", 10, FontStyle.Bold);
            btnPrevious.Visible = true;
            btnPrevious.Location = new Point(265, 440);
            btnStartHP.Visible = true;
            btnStartHP.Focus();
            btnStartHP.Location = new Point(364, 440);
            btnStartHP.Text = "Start";
            btnStartHP.Size = new Size(80, 30);
            btnStartHP.BackColor = Color.SteelBlue;
            btnStartHP.ForeColor = Color.White;
            btnStartHP.Font = new Font("Microsoft Sans Serif", 10, FontStyle.Regular);
            // btnStartHP is code-made, so it is added to panel1 here on each visit.
            panel1.Controls.Add(btnStartHP);
        }
        /// <summary>
        /// Tears down the first headphone screen when Previous returns to the webcam step, putting
        /// the headphone icon back to gray.
        /// </summary>
        private void DeactivatingFirstSessionHeadphoneWindow()
        {
            pnlweb.Visible = false;
            pnlweb.Size = new Size(0, 0);
            pnlweb.Controls.Remove(webcamBrowser);
            btnPrevious.Visible = false;
            btnStartHP.Visible = false;
            lblErroMsg.Visible = false;
            lblErroMsg.Text = "";
            lblContent.Visible = false;
            lblContent.Text = "";
            try
            {
                picHeadphone.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + "\\Resources\\headphone-gray.png");
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        /// <summary>
        /// Picks a random index from 0 to one less than the number of files in Resources\sound and
        /// plays the file named by that index. With five files the index is 0 to 4; index 3 plays
        /// 3.wav and the user must type 3. The files must be named 0.wav, 1.wav and so on.
        /// </summary>
        private void PlayAudioHeadphone()
        {
            try
            {
                String audioPath = clsApplicationSettings.GetApplicationPath() + "\\Resources\\sound";
                DirectoryInfo fileDir = new DirectoryInfo(audioPath);
                FileInfo[] fileInf = fileDir.GetFiles();
                int RandomFileIndex = new Random().Next(0, fileInf.Length);
                HPAudioTurns = RandomFileIndex;
                System.Windows.Media.MediaPlayer mediaPlayer = new System.Windows.Media.MediaPlayer();
                mediaPlayer.Open(new Uri(audioPath + "\\" + RandomFileIndex.ToString() + ".wav"));
                // The WPF MediaPlayer plays without blocking, so the form stays responsive while
                // the audio runs.
                mediaPlayer.Play();
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        /// <summary>
        /// Target of Previous from the second headphone session or the microphone screen; both
        /// paths end on the first headphone session with a blue headphone icon.
        /// </summary>
        private void AccessingFirstSessionHeadphoneWindow()
        {
            try
            {
                #region Previous is Second Headphone Window
                if (currentWindow == "Second Session Headphone Window")
                {
                    txtNumber.Visible = false;
                    btnPrevious.Visible = false;
                    btnValidateAudioHP.Visible = false;
                    btnNext.Visible = false;
                    btnNext.Enabled = false;
                    btnPrevious.Visible = true;
                    btnStartHP.Visible = true;
                    lblContent.Text = "Click on 'Start' and listen to the audio";
                    lblContent.Location = new Point(220, 390);
                    lblContent.ForeColor = Color.FromArgb(169, 169, 169);
                    lblContent.BackColor = Color.FromArgb(245, 245, 245);
                    lblContent.Font = new Font("Arial", 10, FontStyle.Bold);
                    picHeadphone.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + "\\Resources\\headphone-blue-arrow.png");
                }
                #endregion
                #region Previous is Microphone Window
                if (currentWindow == "Microphone Window")
                {
                    DeactivatingMicrophoneWindow();
                    picMicrophone.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + "\\Resources\\mic-gray.png");
                }
                #endregion
                ActivatingFirstSessionHeadphoneWindow();
                picHeadphone.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + "\\Resources\\headphone-blue-arrow.png");
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        private void picHeadphone_MouseHover(object sender, EventArgs e) { tooltip.SetToolTip(this.picHeadphone, "Headphone"); }
        /// <summary>
        /// Hides Start, clears any earlier mismatch message and opens the second session, which
        /// plays a newly chosen file.
        /// </summary>
        private void btnStartHP_Click(object sender, EventArgs e)
        {
            try
            {
                btnStartHP.Visible = false;
                lblErroMsg.Text = "";
                lblErroMsg.Visible = false;
                ActivatingSecondSessionHeadphoneWindow();
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        private void btnStartHP_MouseHover(object sender, EventArgs e) { tooltip.SetToolTip(this.btnStartHP, "Start"); }
        private void ActivatingSecondSessionHeadphoneWindow()
        {
            try
            {
                currentWindow = "Second Session Headphone Window";
                picHeadphone.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + "\\Resources\\headphone-blue-arrow.png");
                // txtNumber_GotFocus clears the placeholder when the box gets focus, and MaxLength
                // 1 with txtNumber_KeyPress limits entry to one digit.
                txtNumber.Visible = true;
                txtNumber.Enabled = true;
                txtNumber.Location = new Point(248, 270);
                txtNumber.Size = new Size(190, 220);
                txtNumber.Text = "Enter The Number";
                txtNumber.TextAlign = HorizontalAlignment.Center;
                txtNumber.MaxLength = 1;
                txtNumber.GotFocus += new EventHandler(txtNumber_GotFocus);
                txtNumber.KeyPress += new KeyPressEventHandler(txtNumber_KeyPress);
                panel3.Controls.Add(txtNumber);
                lblContent.Text = "Enter the number in box and click 'Validate Audio'";
                lblContent.Location = new Point(185, 400);
                lblContent.ForeColor = Color.FromArgb(169, 169, 169);
                lblContent.BackColor = Color.FromArgb(245, 245, 245);
                btnPrevious.Location = new Point(206, 440);
                btnValidateAudioHP.Visible = true;
                btnValidateAudioHP.Enabled = true;
                // Validate Audio takes focus, so the placeholder stays in the box until the user
                // clicks into it.
                btnValidateAudioHP.Focus();
                btnValidateAudioHP.Location = new Point(303, 440);
                btnValidateAudioHP.Text = "Validate Audio";
                btnValidateAudioHP.Size = new Size(130, 30);
                btnValidateAudioHP.BackColor = Color.SteelBlue;
                btnValidateAudioHP.ForeColor = Color.White;
                btnValidateAudioHP.Font = new Font("Microsoft Sans Serif", 10, FontStyle.Regular);
                panel1.Controls.Add(btnValidateAudioHP);
                // Next is shown but disabled; only a correct answer in btnValidateAudioHP_Click
                // enables it.
                btnNext.Visible = true;
                btnNext.Enabled = false;
                btnNext.Location = new Point(441, 440);
                btnNext.BackColor = Color.White;
                btnNext.ForeColor = Color.Black;
                // The audio plays last, after the answer controls are in place.
                PlayAudioHeadphone();

            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        /// <summary>
        /// Leaves the second headphone session when Next moves to the microphone. Next is enabled
        /// only after a correct answer, so the icon goes green.
        /// </summary>
        private void DeactivatingSecondSessionHeadphoneWindow()
        {
            picWebCamLoad.Visible = false;
            txtNumber.Visible = false;
            btnPrevious.Visible = false;
            btnValidateAudioHP.Visible = false;
            btnNext.Visible = false;
            lblErroMsg.Visible = false;
            lblErroMsg.Text = "";
            try
            {
                picHeadphone.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + "\\Resources\\headphone-green.png");
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        private void txtNumber_GotFocus(object sender, EventArgs e) { txtNumber.Text = ""; }
        /// <summary>
        /// Handled is true for any key that is neither a digit nor Backspace (char 8), which
        /// discards it; with MaxLength 1 the box holds at most one digit.
        /// </summary>
        private void txtNumber_KeyPress(object sender, KeyPressEventArgs e) { e.Handled = !(Char.IsDigit(e.KeyChar)) & (!(e.KeyChar == (char)8)); }
        /// <summary>
        /// Three outcomes: empty or placeholder text turns the hint red; a digit equal to
        /// HPAudioTurns enables Next; any other digit shows an error and rebuilds the first
        /// headphone session, so the user must press Start and hear a newly chosen file.
        /// </summary>
        private void btnValidateAudioHP_Click(object sender, EventArgs e)
        {
            try
            {
                if (txtNumber.Text == "" || txtNumber.Text == "Enter The Number")
                {
                    tmrBlinkLabel.Stop();
                    tmrBlinkLabel.Enabled = false;
                    lblContent.Visible = true;
                    lblContent.ForeColor = Color.Red;
                }
                else
                {
                    // With the key filter the text is one digit, so Convert.ToInt16 yields 0 to 9;
                    // with HPAudioTurns at 3, typing 3 passes.
                    if (HPAudioTurns == Convert.ToInt16(txtNumber.Text))
                    {
                        tmrBlinkLabel.Stop();
                        tmrBlinkLabel.Enabled = false;
                        txtNumber.Visible = false;
                        btnValidateAudioHP.Enabled = false;
                        btnValidateAudioHP.BackColor = Color.White;
                        btnValidateAudioHP.ForeColor = Color.Black;
                        btnNext.Enabled = true;
                        btnNext.BackColor = Color.SteelBlue;
                        btnNext.ForeColor = Color.White;
                        lblContent.Visible = true;
                        lblContent.ForeColor = Color.Green;
                        lblContent.Text = "Headphone test is successfully completed, please click on 'Next' button.";
                        lblContent.Location = new Point(100, 400);
                        picHeadphone.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + "\\Resources\\headphone-green.png");
                    }
                    else
                    {
                        tmrBlinkLabel.Stop();
                        tmrBlinkLabel.Enabled = false;
                        txtNumber.Visible = false;
                        btnPrevious.Visible = false;
                        btnValidateAudioHP.Visible = false;
                        btnNext.Visible = false;
                        lblErroMsg.Visible = true;
                        lblErroMsg.Text = "The number you have entered is invalid, please listen the audio and try again.";
                        lblErroMsg.Location = new Point(70, 360);
                        lblErroMsg.ForeColor = Color.Red;
                        lblErroMsg.BackColor = Color.FromArgb(245, 245, 245);
                        lblErroMsg.Font = new Font("Arial", 10, FontStyle.Bold);
                        ActivatingFirstSessionHeadphoneWindow();
                        // ActivatingFirstSessionHeadphoneWindow sets the blue icon, so the red one
                        // is set after it.
                        picHeadphone.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + "\\Resources\\headphone-red-arrow.png");
                    }
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        private void btnValidateAudioHP_MouseHover(object sender, EventArgs e) { tooltip.SetToolTip(this.btnValidateAudioHP, "Validate Audio"); }
        #endregion

        #region Microphone Window
        /// <summary>
        /// Creates a new browser for microphone.html in pnlMic; btnStartMic_Click disposes any
        /// earlier one before calling this.
        /// </summary>
        private void IntegratingMicrophone()
        {
            try
            {
                string loadpage = clsApplicationSettings.GetApplicationPath() + "\\wizardwindow\\microphone.html";
                this.micBrowser = new ChromiumWebBrowser(loadpage);
                this.pnlMic.Controls.Add(micBrowser);
                micBrowser.Dock = DockStyle.Fill;
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }

        /// <summary>
        /// Microphone screen. lblSubText is reused here for the phrase to say; the keyboard screen
        /// later reuses it for the letter with its own size and font.
        /// </summary>
        private void ActivatingMicrophoneWindow()
        {
            try
            {
                currentWindow = "Microphone Window";
                tmrBlinkLabel.Start();
                tmrBlinkLabel.Enabled = true;
                picMicrophone.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + "\\Resources\\mic-blue-arrow.png");
                lblHeading.Location = new Point(55, 20);
                lblHeading.Font = new Font("Arial", 14, FontStyle.Regular);
                lblHeading.Text = "Test Your Microphone. Set the active Microphone as default device.";
                lblHeading.ForeColor = Color.FromArgb(77, 77, 77);
                lblHeading.Visible = true;
                lblSubText.Visible = true;
                lblSubText.Location = new Point(105, 55);
                lblSubText.Size = new Size(460, 250);
                lblSubText.ForeColor = Color.FromArgb(77, 77, 77);
                lblSubText.Font = new Font("Arial", 18, FontStyle.Regular);
                lblSubText.Text = "Click Start and Say \"Hello, How are you?\"";
                // lblSubText is code-made, so it is added to panel3 whenever this screen needs it.
                panel3.Controls.Add(lblSubText);
                lblContent.Text = "Click on 'Start' and say \"Hello, How are you?\"";
                lblContent.Location = new Point(190, 400);
                lblContent.ForeColor = Color.FromArgb(169, 169, 169);
                lblContent.BackColor = Color.FromArgb(245, 245, 245);
                lblContent.Font = new Font("Arial", 10, FontStyle.Bold);
                btnPrevious.Visible = true;
                btnPrevious.Location = new Point(213, 450);
                btnStartMic.Visible = true;
                btnStartMic.Enabled = true;
                btnStartMic.Location = new Point(322, 450);
                btnStartMic.Text = "Start";
                btnStartMic.Size = new Size(80, 30);
                btnStartMic.BackColor = Color.SteelBlue;
                btnStartMic.ForeColor = Color.White;
                btnStartMic.Font = new Font("Microsoft Sans Serif", 10, FontStyle.Regular);
                // Start toggles between loading the page and checking it; btnStartMic_Click tracks
                // which by the button's Text.
                panel1.Controls.Add(btnStartMic);
                btnNext.Visible = true;
                btnNext.Enabled = false;
                btnNext.Location = new Point(411, 450);
                btnNext.BackColor = Color.White;
                btnNext.ForeColor = Color.Black;
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        /// <summary>
        /// Hides the microphone controls and detaches micBrowser; pnlMic keeps its last size but is
        /// hidden.
        /// </summary>
        private void DeactivatingMicrophoneWindow()
        {
            btnStartMic.Visible = false;
            btnNext.Visible = false;
            btnNext.Enabled = false;
            btnNext.BackColor = Color.White;
            btnNext.ForeColor = Color.Black;
            lblErroMsg.Text = "";
            lblErroMsg.Visible = false;
            pnlMic.Controls.Remove(micBrowser);
            pnlMic.Visible = false;
        }
        /// <summary>
        /// Entered through Next from the second headphone session or through Previous from the
        /// keyboard screen; the screen being left is torn down first.
        /// </summary>
        private void AccessingMicrophoneWindow()
        {
            try
            {
                #region If Previous Window was Keyboard Window
                if (currentWindow == "Keyboard Window")
                {
                    DeactivatingKeyboardWindow();
                    picKeyboard.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + "\\Resources\\keyboard-gray.png");
                }
                #endregion
                #region If Previous Window was Second Headphone Window
                if (currentWindow == "Second Session Headphone Window")
                {
                    DeactivatingSecondSessionHeadphoneWindow();
                }
                #endregion
                ActivatingMicrophoneWindow();

            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        private void picMicrophone_MouseHover(object sender, EventArgs e) { tooltip.SetToolTip(this.picMicrophone, "Microphone"); }
        /// <summary>
        /// The button text is the state. On Start it loads the microphone page and relabels itself
        /// Stop. On Stop it reads the page's frequencyBinCount field and treats null, "0" or empty
        /// as failure. A failure leaves it labelled Start so another try loads a new browser. A
        /// pass disables it, disposes the browser and enables Next.
        /// </summary>
        private void btnStartMic_Click(object sender, EventArgs e)
        {
            try
            {
                if (btnStartMic.Text == "Start")
                {
                    picMicrophone.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + "\\Resources\\mic-blue-arrow.png");
                    lblErroMsg.Visible = false;
                    // Any earlier microphone browser is detached and disposed before a new one is
                    // created, so the panel holds only one.
                    pnlMic.Controls.Remove(micBrowser);
                    if (micBrowser != null) micBrowser.Dispose();
                    IntegratingMicrophone();
                    pnlMic.Location = new Point(125, 200);
                    pnlMic.Size = new Size(435, 180);
                    pnlweb.Visible = false;
                    pnlMic.Visible = true;
                    lblContent.Text = "Click on 'Stop'";
                    lblContent.Location = new Point(300, 400);
                    btnStartMic.Text = "Stop";
                }
                else
                {
                    // The label returns to Start before the check, so after a failure the next
                    // click reloads the page.
                    btnStartMic.Text = "Start";
                    // Result blocks the UI thread until the script returns a value.
                    var checkNumberScript = this.micBrowser.GetMainFrame().EvaluateScriptAsync(string.Format("document.getElementById('frequencyBinCount').value;"), "about:blank", 1, null).Result;
                    if (checkNumberScript.Result == null || checkNumberScript.Result.ToString() == "0" || checkNumberScript.Result.ToString() == "")
                    {
                        lblErroMsg.Visible = true;
                        lblErroMsg.Text = "Please check the Microphone or contact the System Administrator.";
                        lblErroMsg.Location = new Point(110, 360);
                        lblErroMsg.ForeColor = Color.Red;
                        lblErroMsg.BackColor = Color.FromArgb(245, 245, 245);
                        lblErroMsg.Font = new Font("Arial", 10, FontStyle.Bold);
                        picMicrophone.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + "\\Resources\\mic-red-arrow.png");
                        lblContent.Text = "Click on 'Start' and say \"Hello, How are you?\"";
                        lblContent.Location = new Point(190, 400);
                        btnNext.Enabled = false;
                        pnlMic.Visible = false;
                    }
                    else
                    {
                        tmrBlinkLabel.Stop();
                        tmrBlinkLabel.Enabled = false;
                        btnNext.Enabled = true;
                        lblContent.Visible = true;
                        btnStartMic.Enabled = false;
                        btnStartMic.BackColor = Color.White;
                        btnStartMic.ForeColor = Color.Black;
                        btnNext.BackColor = Color.SteelBlue;
                        btnNext.ForeColor = Color.White;
                        lblContent.ForeColor = Color.Green;
                        pnlMic.Controls.Remove(micBrowser);
                        micBrowser.Dispose();
                        pnlMic.Visible = false;
                        lblContent.Location = new Point(100, 400);
                        lblContent.Visible = true;
                        lblContent.Text = "Microphone test is successfully completed, please click on 'Next' button.";
                        picMicrophone.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + "\\Resources\\mic-green.png");
                    }
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        /// <summary>
        /// The tooltip follows the button's current Start or Stop label.
        /// </summary>
        private void btnStartMic_MouseHover(object sender, EventArgs e)
        {
            if (btnStartMic.Text == "Start")
            {
                tooltip.SetToolTip(this.btnStartMic, "Start");
            }
            else
            {
                tooltip.SetToolTip(this.btnStartMic, "Stop");
            }
        }

        #endregion

        #region Keyboard Window
        /// <summary>
        /// Keyboard screen. isKeyboardChecking lets WizardForm_KeyPress treat key presses as
        /// answers, and KeyboardTurns starts at 0.
        /// </summary>
        private void ActivatingKeyboardWindow()
        {
            try
            {
                currentWindow = "Keyboard Window";
                tmrBlinkLabel.Start();
                tmrBlinkLabel.Enabled = true;
                isKeyboardChecking = true;
                KeyboardTurns = 0;
                picKeyboard.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + "\\Resources\\keyboard-blue-arrow.png");
                lblHeading.Visible = true;
                lblHeading.Location = new Point(80, 20);
                lblHeading.Font = new Font("Arial", 14, FontStyle.Regular);
                lblHeading.Text = "Test Your Keyboard. Press below character on your keyboard.";
                lblHeading.ForeColor = Color.FromArgb(77, 77, 77);
                showingRandomKeyboardAlphabet();
                btnPrevious.Visible = true;
                btnPrevious.Location = new Point(260, 440);
                btnNext.Visible = true;
                btnNext.Enabled = false;
                btnNext.Location = new Point(360, 440);
                btnNext.BackColor = Color.White;
                btnNext.ForeColor = Color.Black;
                panel1.Controls.Add(btnNext);
                // Focus moves to panel1 so no button holds it while letters are typed; KeyPreview,
                // set in the designer, sends key presses to WizardForm_KeyPress first.
                panel1.Focus();
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        /// <summary>
        /// random.Next(65, 91) returns 65 to 90, so ch is an uppercase letter from A to Z, and the
        /// same letter can come up on consecutive turns. The letter is drawn in lblSubText at 120
        /// points and repeated in the hint.
        /// </summary>
        private void showingRandomKeyboardAlphabet()
        {
            try
            {
                Random random = new Random();
                char ch = Convert.ToChar(random.Next(65, 91));
                randomAlphabet = ch.ToString();
                lblSubText.Visible = true;
                lblSubText.Size = new Size(360, 250);
                lblSubText.Text = randomAlphabet;
                lblSubText.Location = new Point(235, 80);
                lblSubText.Font = new Font("Arial", 120, FontStyle.Regular);
                panel3.Controls.Add(lblSubText);
                lblContent.Visible = true;
                lblContent.Text = "Press '" + randomAlphabet + "'";
                lblContent.ForeColor = Color.FromArgb(169, 169, 169);
                lblContent.BackColor = Color.FromArgb(245, 245, 245);
                lblContent.Location = new Point(300, 400);
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        /// <summary>
        /// Clearing isKeyboardChecking stops WizardForm_KeyPress from grading keys once the screen
        /// is left.
        /// </summary>
        private void DeactivatingKeyboardWindow()
        {
            isKeyboardChecking = false;
            btnPrevious.Visible = false;
            btnNext.Visible = false;
            lblSubText.Visible = false;
            lblContent.Visible = false;
            lblErroMsg.Visible = false;
            lblErroMsg.Text = "";
        }
        /// <summary>
        /// The comparison ignores case, so a lowercase press of the shown uppercase letter also
        /// matches.
        /// </summary>
        private void CheckingKeyboardWorking(string enteredAlpbhabet)
        {
            try
            {
                if (Convert.ToChar(randomAlphabet) == Char.ToUpperInvariant(Convert.ToChar(enteredAlpbhabet)))
                {
                    picKeyboard.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + "\\Resources\\keyboard-blue-arrow.png");
                    // A correct answer moves KeyboardTurns on while it is at most
                    // keyboardRandomCount. The correct answer that brings it to the count
                    // completes the test; before that, a new letter is shown.
                    KeyboardTurns = KeyboardTurns <= Convert.ToInt32(clsGetSettings.keyboardRandomCount) ? KeyboardTurns + 1 : KeyboardTurns;
                    if (KeyboardTurns == Convert.ToInt32(clsGetSettings.keyboardRandomCount))
                        KeyboardCheckingCompleted();
                    else
                        showingRandomKeyboardAlphabet();
                }
                else
                {
                    // A wrong key leaves KeyboardTurns and the shown letter unchanged, so the same
                    // letter must be pressed next.
                    picKeyboard.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + "\\Resources\\keyboard-red-arrow.png");
                    lblErroMsg.Visible = true;
                    lblErroMsg.Text = "Please check the Keyboard or contact the System Administrator.";
                    lblErroMsg.Location = new Point(120, 360);
                    lblErroMsg.ForeColor = Color.Red;
                    lblErroMsg.BackColor = Color.FromArgb(245, 245, 245);
                    lblErroMsg.Font = new Font("Arial", 10, FontStyle.Bold);
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        /// <summary>
        /// Stops the blink so the green success text stays visible, hides the letter and enables
        /// Next.
        /// </summary>
        private void KeyboardCheckingCompleted()
        {
            try
            {
                tmrBlinkLabel.Stop();
                tmrBlinkLabel.Enabled = false;
                picKeyboard.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + "\\Resources\\keyboard-green.png");
                btnNext.Enabled = true;
                btnNext.BackColor = Color.SteelBlue;
                btnNext.ForeColor = Color.White;
                lblSubText.Visible = false;
                lblContent.Visible = true;
                lblContent.ForeColor = Color.Green;
                lblContent.Text = "keyboard test is successfully completed, please click on 'Next' button.";
                lblContent.Location = new Point(100, 400);
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        /// <summary>
        /// Reached by Next from the microphone screen or Previous from the mouse screen. Coming
        /// from the microphone the icon is set green, because Next is only enabled there after a
        /// pass.
        /// </summary>
        private void AccessingKeyboardWindow()
        {
            try
            {
                #region If Previous Window was Mouse Window
                if (currentWindow == "Mouse Window")
                {
                    DeactivatingMouseWindow();
                    picMouse.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + "\\Resources\\mouse-gray.png");
                }
                #endregion
                #region If Previous Window was Microphone Window
                if (currentWindow == "Microphone Window")
                {
                    DeactivatingMicrophoneWindow();
                    picMicrophone.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + "\\Resources\\mic-green.png");
                }
                #endregion
                ActivatingKeyboardWindow();
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        private void picKeyboard_MouseHover(object sender, EventArgs e) { tooltip.SetToolTip(this.picKeyboard, "Keyboard"); }
        /// <summary>
        /// Runs for key presses on every screen because KeyPreview is on, not only on the keyboard
        /// screen.
        /// </summary>
        private void WizardForm_KeyPress(object sender, KeyPressEventArgs e)
        {
            try
            {
                // On any screen each key press leaves lblErroMsg visible but empty, which clears a
                // message left by an earlier check.
                lblErroMsg.Visible = true;
                lblErroMsg.Text = "";
                if (isKeyboardChecking == true)
                {
                    // Handled keeps the graded key from also reaching the focused control.
                    e.Handled = true;

                    // With a count of 3, turns 0, 1 and 2 each need a matching letter, and the
                    // third one completes the test in CheckingKeyboardWorking.
                    if (KeyboardTurns == Convert.ToInt32(clsGetSettings.keyboardRandomCount))
                    {
                        // A key pressed after completion only repeats the completion layout.
                        KeyboardCheckingCompleted();
                    }
                    else if (KeyboardTurns < Convert.ToInt32(clsGetSettings.keyboardRandomCount))
                    {
                        CheckingKeyboardWorking(e.KeyChar.ToString());
                    }
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        #endregion

        #region Mouse Window
        /// <summary>
        /// Mouse screen. Finish starts disabled and white, and tmrMouse_Tick enables it once the
        /// page reports a drop, checking every 250 ms.
        /// </summary>
        private void ActivatingMouseWindow()
        {
            try
            {
                currentWindow = "Mouse Window";
                picMouse.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + "\\Resources\\mouse-blue-arrow.png");
                lblHeading.Visible = true;
                lblHeading.Location = new Point(120, 20);
                lblHeading.Font = new Font("Arial", 14, FontStyle.Regular);
                lblHeading.Text = "Test Your Mouse. Drag and drop image in to the box.";
                lblHeading.ForeColor = Color.FromArgb(77, 77, 77);
                btnPrevious.Visible = true;
                btnPrevious.Location = new Point(260, 450);
                btnFinishMouse.Visible = true;
                btnFinishMouse.Enabled = false;
                btnFinishMouse.Location = new Point(360, 450);
                btnFinishMouse.Text = "Finish";
                btnFinishMouse.Size = new Size(80, 30);
                btnFinishMouse.BackColor = Color.White;
                btnFinishMouse.ForeColor = Color.Black;
                btnFinishMouse.Font = new Font("Microsoft Sans Serif", 10, FontStyle.Regular);
                panel1.Controls.Add(btnFinishMouse);
                // As with the webcam poll, the timer ticks on the UI thread, so mouseBrowser
                // exists before the first tick.
                tmrMouse = new System.Windows.Forms.Timer();
                tmrMouse.Enabled = true;
                tmrMouse.Interval = 250;
                tmrMouse.Tick += new EventHandler(tmrMouse_Tick);
                tmrMouse.Start();
                IntegratingMouse();
                // pnlMouse, hidden and small in the designer, is enlarged to host the drag page.
                pnlMouse.Location = new Point(40, 150);
                pnlMouse.Size = new Size(630, 240);
                pnlMouse.Visible = true;
                pnlMouse.BackColor = Color.FromArgb(245, 245, 245);
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        /// <summary>
        /// A new browser for mouse.html is created on each visit to the mouse screen.
        /// </summary>
        private void IntegratingMouse()
        {
            try
            {
                string loadpage = clsApplicationSettings.GetApplicationPath() + "\\wizardwindow\\mouse.html";
                this.mouseBrowser = new ChromiumWebBrowser(loadpage);
                this.pnlMouse.Controls.Add(mouseBrowser);
                mouseBrowser.Dock = DockStyle.Fill;
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        /// <summary>
        /// Reads hdnDropped each tick until it is "1". "0" shows the error and red icon. "1"
        /// enables Finish, shows success and sets isMouseWorking so later ticks skip the read. Any
        /// other result only hides both labels, and the next tick reads again.
        /// </summary>
        private void tmrMouse_Tick(object sender, EventArgs e)
        {
            try
            {
                if (!isMouseWorking)
                {
                    lblContent.Visible = false;
                    lblErroMsg.Visible = false;
                    var checkScript = this.mouseBrowser.GetMainFrame().EvaluateScriptAsync(string.Format("document.getElementById('hdnDropped').value;"), "about:blank", 1, null).Result;
                    if (checkScript.Result != null)
                    {
                        if (checkScript.Result.ToString() == "0")
                        {
                            btnFinishMouse.Enabled = false;
                            lblErroMsg.Visible = true;
                            lblErroMsg.Text = "Please check the Mouse or contact the System Administrator.";
                            lblErroMsg.Location = new Point(110, 405);
                            lblErroMsg.ForeColor = Color.Red;
                            lblErroMsg.BackColor = Color.FromArgb(245, 245, 245);
                            lblErroMsg.Font = new Font("Arial", 10, FontStyle.Bold);
                            picMouse.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + "\\Resources\\mouse-red-arrow.png");
                        }
                        else if (checkScript.Result.ToString() == "1")
                        {
                            btnFinishMouse.Enabled = true;
                            btnFinishMouse.BackColor = Color.SteelBlue;
                            btnFinishMouse.ForeColor = Color.White;
                            lblContent.Visible = true;
                            lblContent.ForeColor = Color.Green;
                            lblContent.Text = "Mouse test is successfully completed, please click on 'Finish' button.";
                            lblContent.Location = new Point(100, 405);
                            picMouse.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + "\\Resources\\mouse-green.png");
                            isMouseWorking = true;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        /// <summary>
        /// Resets isMouseWorking so a later visit checks again, stops the timer and detaches
        /// mouseBrowser from its panel.
        /// </summary>
        private void DeactivatingMouseWindow()
        {
            isMouseWorking = false;
            tmrMouse.Stop();
            tmrMouse.Enabled = false;
            btnPrevious.Visible = false;
            btnFinishMouse.Visible = false;
            pnlMouse.Visible = false;
            pnlMouse.Size = new Size(1, 1);
            pnlMouse.Controls.Remove(mouseBrowser);
            lblErroMsg.Visible = false;
            lblErroMsg.Text = "";
        }
        /// <summary>
        /// Only the keyboard screen leads here; from any other screen the call does nothing.
        /// </summary>
        private void AccessingMouseWindow()
        {
            try
            {
                if (currentWindow == "Keyboard Window")
                {
                    DeactivatingKeyboardWindow();
                    picKeyboard.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + "\\Resources\\keyboard-green.png");
                    ActivatingMouseWindow();
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        private void picMouse_MouseHover(object sender, EventArgs e) { tooltip.SetToolTip(this.picMouse, "Mouse"); }
        /// <summary>
        /// Ends the wizard: this form is hidden, not closed, and a new SBMainForm is shown.
        /// </summary>
        private void btnFinishMouse_Click(object sender, EventArgs e)
        {
            this.Hide();
            SBMainForm objMainform = new SBMainForm();
            objMainform.Show();
        }
        private void btnFinishMouse_MouseHover(object sender, EventArgs e) { tooltip.SetToolTip(this.btnFinishMouse, "Finish"); }
        #endregion

        #region Close Browser Window
        /// <summary>
        /// Hides the confirmation and enables the panels again that picCloseBrowser_Click disabled.
        /// </summary>
        private void btnCloseNo_Click(object sender, EventArgs e)
        {
            pnlCloseBrowser.Visible = false;
            BackgroungImagePnl.Enabled = true;
            panel1.Enabled = true;
        }
        private void btnCloseYes_MouseHover(object sender, EventArgs e) { tooltip.SetToolTip(this.btnCloseYes, "Yes"); }
        /// <summary>
        /// Application.Exit closes the open forms, which raises this form's FormClosing handler and
        /// its Cef.Shutdown call.
        /// </summary>
        private void btnCloseYes_Click(object sender, EventArgs e) { Application.Exit(); }
        private void btnCloseNo_MouseHover(object sender, EventArgs e) { tooltip.SetToolTip(this.btnCloseNo, "No"); }
        #endregion
    }
}
