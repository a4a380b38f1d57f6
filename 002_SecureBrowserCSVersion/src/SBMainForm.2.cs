/*
 * Runs the main window of a locked-down exam browser. On load it picks a registration path from
 * the RegUI setting; if that path returns OK, it sizes the form to the screen, builds a CefSharp
 * ChromiumWebBrowser for an online or offline exam URL, and attaches handlers chosen by the Global
 * mode flags. Closing is gated: FormClosing cancels each close request until CloseMOSB sets
 * Global.Instance.appCloseFlg, and the close icon leads either to a yes/no panel or to a password
 * panel whose expected password is fetched from the server. A background worker fetches the venue
 * code that this password request uses in online mode, and a timer sends repeated key presses
 * after load.
 */
#region Using directives

using CefSharp;
using CefSharp.WinForms;
using EvidenceRepository;
using Newtonsoft.Json;
using PracticalOES;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Globalization;
using System.IO;
using System.Net;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Threading.Tasks;
using System.Windows.Forms;
using System.Xml;
using TypeTutor;

#endregion Using directives

namespace Secure_Browser_CS_Version
{
    public partial class SBMainForm : Form
    {
        #region Field members

        /// <summary>
        /// Used to Mute System Volume
        /// </summary>
        private const int APPCOMMAND_VOLUME_MUTE = 0x80000;
        /// <summary>
        /// Window message that carries the mute command; CloseMOSB sends it to this form's own
        /// handle once before and once after shutting down CefSharp.
        /// </summary>
        private const int WM_APPCOMMAND = 0x319;        
        /// <summary>
        /// Stays null until SetBrowserNavigation creates it, so CloseMOSB checks for null before
        /// touching it.
        /// </summary>
        public ChromiumWebBrowser webView;  //Browser object

        /// <summary>
        /// This field is used for Delegate methods
        /// </summary>
        private DelegateVolumeAndCloseApps delegateVolumeAndCloseApps;
        /// <summary>
        /// Created only in Load, and only when OESURL is non-empty; its result is the Global venue
        /// code that btnProceed_Click appends in online mode.
        /// </summary>
        private BackgroundWorker venueCodeBackgroundWorker;
        /// <summary>
        /// Selects the caption of the password panel: 1 (set by setVal) shows the admin password
        /// resource, 2 (set by the close icon) shows the supervisor password resource, and any
        /// other value leaves the labels as they were.
        /// </summary>
        private int flg;
        /// <summary>
        /// Screen height and width captured in SetBrowserWindow and then used to size the form, the
        /// browser panel and the close icon.
        /// </summary>
        private int ht, wt;
        /// <summary>
        /// Counts timer ticks; SetBrowserWindow resets it to 0 before LoadBrowser starts the timer,
        /// and the timer stops when it reaches 25.
        /// </summary>
        private int cnt;
        private readonly string key = "YOUR_KEY_HERE";
        private string RenderedUrl = string.Empty;
        /// <summary>
        /// Holds the last response body from the getSupervisorPwd request; it is compared with the
        /// typed text on the UI thread.
        /// </summary>
        private string supervisorPassword = string.Empty;

        #endregion Field members

        #region Constructor

        /// <summary>
        /// Public constructor invokes components
        /// </summary>
        public SBMainForm()
        {
            // Must run first, because every control touched below is created here.
            InitializeComponent();

            //Set current object to a property in Global class
            Global.Instance.mainForm = this;

            // The form is stored in Global first, so this call receives the same instance through
            // Global.Instance.mainForm.
            ScreenProtector.ScreenShotProtect(Global.Instance.mainForm, false);

            // The window title comes from the assembly product name, because the designer sets no
            // title text.
            this.Text = Application.ProductName;

            // The admin settings link is hidden for all four RegUI values handled here; any other
            // value keeps the visibility that the resources give it.
            switch (ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.RegUI))
            {
                case "cyririo":
                    llblAdminSettings.Visible = false;
                    break;
                case "embedOES":
                    llblAdminSettings.Visible = false;
                    break;
                case "qc":
                    llblAdminSettings.Visible = false;
                    break;
                case "elbezo":
                    llblAdminSettings.Visible = false;
                    break;
            }

            // These labels and the init message start hidden whatever the resource file says.
            VideoStart.Visible = false;
            VideoStop.Visible = false;
            lblInitMessage.Visible = false;
            llblAdminSettings.BorderStyle = BorderStyle.None;
        }

        #endregion Constructor

        #region Form Control events
        /// <summary>
        /// Browser form load event
        /// </summary>
        private void SBMainForm_Load(object sender, EventArgs e)
        {
            // Each branch below sets this to true, so the trailing check never closes the app a
            // second time after a branch has handled the result.
            bool AppCloseFlg = false;

            DialogResult res = DialogResult.Cancel;

            // Blocks until the registration step finishes. For "embedOES" and "qc" it returns OK
            // at once without showing a dialog, and an unknown RegUI value yields Cancel, which
            // closes the app.
            res = openRegistrationForm();

            if (res == DialogResult.OK) //when user clicks on Register button
            {
                // The venue code lookup needs OESURL as its base address, so the worker starts
                // only when OESURL is set.
                if (!(ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.OESURL).Equals(string.Empty)))
                {
                    venueCodeBackgroundWorker = new BackgroundWorker();
                    venueCodeBackgroundWorker.DoWork += new DoWorkEventHandler(setVenueCodeWorker);
                    venueCodeBackgroundWorker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(setVenueCodeWorkerCompleted);
                    // Runs setVenueCodeWorker on a pool thread. Its exception surfaces in
                    // setVenueCodeWorkerCompleted as e.Error, so Load is not blocked by the
                    // request.
                    venueCodeBackgroundWorker.RunWorkerAsync();
                }

                // The upload process is started on the thread pool and not awaited, so Load
                // continues straight on to building the browser.
                Task.Factory.StartNew(() =>
                {
                    ApplicationConfiguration.Instance.startUploadProcess();
                });

                AppCloseFlg = true;

                // Set before the centring step at the end of Load, which depends on the label's
                // width.
                lblversioninfo.Text = Application.ProductName + " Version " + Application.ProductVersion;

                // Right-to-left layout and the language switch apply only to the exact value
                // "ar-SA"; other cultures keep the resource layout.
                if (ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.examClientLocalization) == "ar-SA")
                {
                    clsRTL.SetRTL(true, this);
                    FormLanguageSwitchSingleton.Instance.ChangeLanguage(this, new CultureInfo(ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.examClientLocalization)));
                }

                // Order matters: the window is sized first, then SetBrowserNavigation adds the web
                // view to the sized panel, and LoadBrowser queues the timer start last.
                SetBrowserWindow();

                SetBrowserNavigation();

                LoadBrowser();

                // The drive is the one holding the application folder, because the cache folder
                // deleted in FormClosed lives beside the executable.
                DriveInfo drive = new DriveInfo(Application.StartupPath);

                // Bytes are divided by 1024 twice to get whole MiB. For example, 99.5 MiB free
                // gives 99, which is under 100, so the password panel is shown and the app closes.
                if (drive.AvailableFreeSpace / 1024 / 1024 < 100)
                {
                    ShowPassFormWindow(clsLocalization.getResource("ResLowDiskSpaceForVdo"));
                    CloseMOSB();
                }

                // Centres the version label in the status bar. For example, a panel width of 1000
                // and a label width of 200 give Left = 500 - 100 = 400.
                lblversioninfo.Left = (statusPnl.Width / 2) - (lblversioninfo.Width / 2);



            }
            else if (res == DialogResult.Cancel) //when user clicks on close button of application.
            {
                // Cancel comes from the registration dialog's close button, or from an unknown
                // RegUI value in openRegistrationForm.
                AppCloseFlg = true;

                CloseMOSB();
            }
            else //when some unexpected error occurs that we are unable to handle.
            {
                AppCloseFlg = true;

                ErrorLogging.WriteErrorLog(new Exception("Result from Registration form is:" + res.ToString()));
                Global.Instance.ShowMessageBox("Unexpected result found from application startup.", this);
                CloseMOSB();
            }

            if (AppCloseFlg == false)
            {
                CloseMOSB();
            }
        }

        /// <summary>
        /// Maps the RegUI setting to a registration result. "cyririo" and "elbezo" show the same
        /// modal dialog, "embedOES" marks offline OES mode and copies OESURL into currentURL, and
        /// "qc" marks offline mode with both OES and ERA loaded. For any other value the result
        /// stays Cancel.
        /// </summary>
        private DialogResult openRegistrationForm()
        {

            DialogResult res = DialogResult.Cancel;

            try
            {
                switch (ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.RegUI))
                {
                    case "cyririo":
                        res = new frmRegistration_cyririo() { StartPosition = FormStartPosition.CenterScreen }.ShowDialog(this);
                        break;
                    case "elbezo":
                        res = new frmRegistration_cyririo() { StartPosition = FormStartPosition.CenterScreen }.ShowDialog(this);
                        break;
                    case "embedOES":
                        Global.Instance.isOfflineModeSelected = true;
                        Global.Instance.isOESLoaded = true;
                        // In this mode SetBrowserNavigation builds the start URL from currentURL,
                        // so it must be filled here before the browser is created.
                        Global.Instance.currentURL = ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.OESURL);
                        res = DialogResult.OK;
                        break;
                    case "qc":
                        Global.Instance.isOfflineModeSelected = true;
                        Global.Instance.isOnlineModeSelected = false;
                        Global.Instance.isOESLoaded = true;
                        // With both flags set, SetBrowserNavigation attaches the OES and the ERA
                        // handlers; the ERA block runs last, so its RequestHandler and visible
                        // status label win.
                        Global.Instance.isERALoaded = true;
                        res = DialogResult.OK;
                        break;
                }


            }
            catch (Exception ex)
            { throw ex; }

            return res;

        }

        private void btShowBtn_Click(object sender, EventArgs e)
        {
        }

        private void btnHidePrv_Click(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// Disables the browser first so the page cannot take input while a confirmation panel is
        /// open; the No and Cancel buttons re-enable it.
        /// </summary>
        private void lblCloseBrowser_Click(object sender, EventArgs e)
        {
            //We need to disable current web browser            
            wb.Enabled = false;

            if (ApplicationConfiguration.Instance.getConfigSetting<bool>(ApplicationConfiguration.ConfigKey.closeApplicationPasswordReq))
            {
                // A flg of 2 makes ShowPassFormWindow caption the panel with the supervisor
                // password resource.
                this.flg = 2;
                ShowPassFormWindow("");
            }
            else
            {
                // Focus goes to the No button, so pressing Enter by default keeps the app open.
                pnlConfirmClose.visibleAtCenter(this);
                btnCloseNo.Select();
                pnlConfirmClose.BringToFront();
            }
        }

        /// <summary>
        /// This handler cancels any close, including Alt+F4 or a plain Close call, until CloseMOSB
        /// has set appCloseFlg.
        /// </summary>
        private void SBMainForm_FormClosing(object sender, FormClosingEventArgs e)
        {
            if (Global.Instance.appCloseFlg == false)
            {
                e.Cancel = true;
            }
        }

        #endregion Form Control events

        #region Window Form events

        /// <summary>
        /// This event makes sure that Volume should increased on perticular time interval
        /// </summary>
        private void timerVolumeUp_Tick(object sender, EventArgs e)
        {
            //This part of code has potential to raise an error, so this is safeguard for it
            try
            {
                // Sends a single key event with this virtual key code and no flags on every tick.
                keybd_event(0xAF, 0, 0, 0);

                //Increase count of cnt variable
                cnt++;

                //If number of volume up action is equal to 25 of more then
                //Disable timer as well as stop it
                if (cnt == 25)
                {
                    // Stopping at 25 limits the timer to a fixed burst of key presses after load.
                    volumeUpTimer.Enabled = false;
                    volumeUpTimer.Stop();
                }
            }
            catch (Exception ex)
            {
                ErrorLogging.WriteErrorLog(ex);
            }
        }

        #endregion Window Form events

        #region Delegates

        /// <summary>
        /// Matches VolumeAndAppSetting, so it can be queued with BeginInvoke.
        /// </summary>
        public delegate void DelegateVolumeAndCloseApps();
        #endregion Delegates

        #region Support Functions

        /// <summary>
        /// This function loads browser as well as initiate load event
        /// </summary>
        private void LoadBrowser()
        {
            // BeginInvoke queues the call on the UI message loop, so the timer is set up only
            // after Load has returned.
            delegateVolumeAndCloseApps = new DelegateVolumeAndCloseApps(VolumeAndAppSetting);
            this.BeginInvoke(delegateVolumeAndCloseApps);
        }

        /// <summary>
        /// This method sets navigation link in browser
        /// </summary>
        private void SetBrowserNavigation()
        {

            try
            {
                //Restricted Acess mode and disable keys on frist time
                ApplicationConfiguration.Instance.RestrictedAccess(ApplicationConfiguration.Instance.getConfigSetting<bool>(ApplicationConfiguration.ConfigKey.guidedAccessReq), false);

                string url = string.Empty;

                //fetch url based o user selection
                if (Global.Instance.isOnlineModeSelected)
                {
                    // Online mode appends the event id as a query string. For example, a base of
                    // "X/" and an EventId of 42 give "X/examClient/login?examEventID=42". This
                    // assumes currentURL ends with a slash.
                    url = Global.Instance.currentURL + "examClient/login?examEventID=" + ApplicationConfiguration.Instance.getConfigSetting<long>(ApplicationConfiguration.ConfigKey.EventId);
                }
                else
                {
                    // Offline mode opens currentURL as it is when ERA is loaded; otherwise it
                    // appends the event selection path.
                    url = Global.Instance.isERALoaded ? Global.Instance.currentURL : Global.Instance.currentURL + "login/eventSelection";
                }

                // The start URL is passed to the constructor, so navigation begins once the
                // underlying browser is initialised.
                webView = new ChromiumWebBrowser(url);

                if (!(webView == null))
                {
                    //Attach component to main window
                    webView.JavascriptObjectRepository.Register("js", RegisterJSHandler.Instance);

                    // The web view becomes a child of the wb panel, so disabling or hiding wb
                    // elsewhere also blocks or hides the page.
                    this.wb.Controls.Add(this.webView);

                    this.wb.Visible = true;
                    this.wb.Enabled = true;

                    if (Global.Instance.isOESLoaded)
                    {
                        // OES mode gets custom popup and request handling, and the status text is
                        // hidden.
                        webView.LifeSpanHandler = new PopupHandler();
                        webView.RequestHandler = new RequestHandler();

                        lblStatus.Visible = false;
                    }

                    webView.MenuHandler = new MenuHandler();

                    if (Global.Instance.isERALoaded)
                    {

                        // Only ERA mode has a DownloadHandler, which the download icon's tooltip
                        // casts and reads.
                        webView.DownloadHandler = new DownloadHandler();
                        webView.RequestHandler = new RequestHandler();
                        webView.StatusMessage += webView_StatusMessage;

                        lblStatus.Visible = true;
                        lblStatus.Text = "";
                    }

                    // Drives the two loading images; see webView_LoadingStateChanged.
                    webView.LoadingStateChanged += webView_LoadingStateChanged;

                    if (url != null)
                    {
                        // new Uri needs an absolute URL; a relative currentURL throws here, and
                        // the catch below logs it after the web view has already been added.
                        Uri currentUri = new Uri(url);

                        srverNmLbl.Text = currentUri.Host;
                    }

                    webView.IsBrowserInitializedChanged += WebView_IsBrowserInitializedChanged;
                }
                else
                {
                    Global.Instance.ShowMessageBox(clsLocalization.getResource("ResProblemInInitializeWebControl"), this);
                }
            }
            catch (Exception ex)
            {
                ErrorLogging.WriteErrorLog(ex);
                Global.Instance.ShowMessageBox(clsLocalization.getResource("ResExceptionInInitializeWebControl"), this);
            }
        }

        private void WebView_IsBrowserInitializedChanged(object sender, EventArgs e)
        {
        }

        private void face_webView_IsBrowserInitializedChanged(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// CefSharp raises browser events on its own threads, so the text box update is marshalled
        /// to the UI thread.
        /// </summary>
        private void webView_AddressChanged(object sender, AddressChangedEventArgs e)
        {
            //Set current URl whenever it is changed
            this.InvokeOnUiThreadIfRequired(() => addTxt.Text = e.Address);
        }

        private void webView_StatusMessage(object sender, StatusMessageEventArgs e)
        {
            //Show current status message whenever it is changed
            this.InvokeOnUiThreadIfRequired(() => lblStatus.Text = e.Value);
        }

        /// <summary>
        /// Invoke is synchronous, so the CefSharp thread waits until both images have changed
        /// visibility on the UI thread.
        /// </summary>
        private void webView_LoadingStateChanged(object sender, LoadingStateChangedEventArgs e)
        {
            if (e.IsLoading == true)
            {
                //Loader is shown
                this.Invoke(new MethodInvoker(delegate
                {
                    loading.Visible = true;
                    animationLoading.Visible = true;
                }));

            }
            else
            {
                //Loader is hidden
                this.Invoke(new MethodInvoker(delegate
                {
                    loading.Visible = false;
                    animationLoading.Visible = false;
                }));
            }
        }

        /// <summary>
        /// This method sets default browser window properties
        /// </summary>
        private void SetBrowserWindow()
        {
            // In debug mode the working area is used, which leaves the taskbar visible; otherwise
            // the full screen bounds cover it.
            try
            {
                if (Global.Instance.debugMode)
                {
                    this.WindowState = FormWindowState.Maximized;
                    this.StartPosition = FormStartPosition.WindowsDefaultBounds;
                    ht = Screen.PrimaryScreen.WorkingArea.Height;
                    wt = Screen.PrimaryScreen.WorkingArea.Width;
                }
                else
                {
                    this.WindowState = FormWindowState.Maximized;
                    this.StartPosition = FormStartPosition.CenterScreen;
                    ht = Screen.PrimaryScreen.Bounds.Height;
                    wt = Screen.PrimaryScreen.Bounds.Width;
                }

                // For example, a 1920x1080 screen gives a browser panel of 1920x1020, leaving 60
                // pixels, and puts the close icon at Left = 1890.
                this.Width = wt;
                this.Height = ht;
                wb.Width = wt;
                wb.Height = ht - 60;
                lblCloseBrowser.Left = wt - 30;
                cnt = 0;
            }
            catch (Exception ex)
            {
                ErrorLogging.WriteErrorLog(ex);
            }
        }

        /// <summary>
        /// Sets flg to 1 so the next password panel shows the admin password caption; it always
        /// returns null.
        /// </summary>
        public object setVal()
        {
            flg = 1;
            return null;
        }

        /// <summary>
        /// To show pass from window
        /// In this function we check that if we have venue code or not.
        /// </summary>
        /// <param name="message"></param>
        private void ShowPassFormWindow(string message = "")
        {
            //If application have valid venue code then we are allowing user to proceed else close application
            if (ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.OESURL) != "")
            {
                // The panel captions depend on who asked for the panel; see the flg field.
                if (flg == 1)
                {
                    label1.Text = clsLocalization.getResource("ResAdminPwd");
                    label2.Text = clsLocalization.getResource("ResAdminPwd");
                    
                }
                else if (flg == 2)
                {
                    label1.Text = clsLocalization.getResource("supervisorPassword");
                    label2.Text = clsLocalization.getResource("supervisorPassword");
                }

                // The browser stays visible but disabled, so the page cannot be used while the
                // password panel is on top.
                wb.Enabled = false;

                //Make panel as visible as well as bring it on focus.
                passPnl.visibleAtCenter(this);

                // Clears any earlier attempt and puts the caret in the box, so Enter (see
                // txtPassForClose_KeyDown) can submit right away.
                txtPassForClose.Text = "";
                txtPassForClose.Focus();

                // While a third-party test app is open, the browser panel is left hidden.
                if (!ThirdPartyAppHandler.isThirdPartyAppOpen)
                {
                    wb.Visible = true;
                }

                //Make error message as empty.
                lblerror.Text = string.Empty;
                // The confirmation sub-panel is hidden until the right password is entered in
                // btnProceed_Click.
                settingPnlConfirm.Visible = false;

            }
            else
            {
                // Without OESURL no supervisor password can be fetched, so the app closes instead.
                CloseMOSB();
            }
        }

        /// <summary>
        /// Runs once through BeginInvoke from LoadBrowser, and starts the tick loop that counts up
        /// to 25 in cnt.
        /// </summary>
        private void VolumeAndAppSetting()
        {
            volumeUpTimer.Tick += new EventHandler(timerVolumeUp_Tick);
            volumeUpTimer.Enabled = true;
            volumeUpTimer.Interval = 2;
        }



        
        #endregion Support Functions

        /// <summary>
        /// Reached from the sub-panel shown after a correct password, so the app closes only after
        /// this second confirmation.
        /// </summary>
        private void btnYes_Click(object sender, EventArgs e)
        {
            CloseMOSB();
        }

        /// <summary>
        /// Close application
        /// </summary>
        public void CloseMOSB()
        {
            // Teardown order: hide the form, send the mute command, close dev tools, shut down
            // CefSharp, lift the key restrictions, send the mute command again, then allow and
            // perform the close.
            try
            {
                this.Visible = false;

                //We need to send this command so user will always listen only single volume command at a time.
                SendMessageW(this.Handle, WM_APPCOMMAND, this.Handle, (IntPtr)APPCOMMAND_VOLUME_MUTE);

                if (webView != null)
                    if (webView.IsBrowserInitialized)
                        webView.CloseDevTools();

                // Cef.Shutdown is called on the UI thread before this.Close, so the browser engine
                // is stopped while the form still exists.
                CefSharp.Cef.Shutdown();
                
                //This will make sure that no restriction on key will able to perform their actual operation.
                ApplicationConfiguration.Instance.RestrictedAccess(false, true);
                SendMessageW(this.Handle, WM_APPCOMMAND, this.Handle, (IntPtr)APPCOMMAND_VOLUME_MUTE);

                // Must be set before Close, or SBMainForm_FormClosing cancels the close and
                // FormClosed skips deleting the cache.
                Global.Instance.appCloseFlg = true;

                //Close current form
                this.Close();
            }
            catch (Exception ex)
            {
                ErrorLogging.WriteErrorLog(ex);
                Global.Instance.ShowMessageBox(clsLocalization.getResource("ResErrorInClosingApp"), this);
            }
        }

     

        /// <summary>
        /// This method is called when proceed buttion is clicked.
        /// </summary>
        private void btnProceed_Click(object sender, EventArgs e)
        {
            // Runs on the UI thread and blocks on GetResponse until the server answers.
            HttpWebResponse httpWebResponse = null;
            StreamReader responseReader = null;
            try
            {
                // The password is fetched from OESURL. In online mode the venue code from
                // setVenueCodeWorker is added as a query string, which is empty text if that
                // worker has not finished or found nothing.
                WebRequest request = WebRequest.Create(ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.OESURL) + "examClient/getSupervisorPwd" + (Global.Instance.isOnlineModeSelected ? "?venueCode=" + Global.Instance.venueCode : string.Empty));
                request.Method = "POST";
                request.ContentType = "text/plain";

                // HttpWebRequest throws a WebException for non-success status codes, so those
                // responses end in the catch below and are only logged.
                httpWebResponse = (HttpWebResponse)request.GetResponse();
                if (httpWebResponse.StatusCode == HttpStatusCode.OK)
                {
                    responseReader = new StreamReader(httpWebResponse.GetResponseStream());
                    supervisorPassword = responseReader.ReadToEnd();
                    if (supervisorPassword != null && supervisorPassword != string.Empty)
                    {
                        this.Invoke(new MethodInvoker(delegate
                        {
                            // The typed text must equal the whole response body exactly; no
                            // trimming or case folding is done.
                            if (txtPassForClose.Text == supervisorPassword)
                            {
                                lblConfirmMsg.Text = clsLocalization.getResource("ResAttemptingToCloseApp");
                                settingPnlConfirm.Visible = true;
                                btnCancle1.Focus();
                            }
                            else
                            {
                                lblerror.Text = clsLocalization.getResource("ResIncorrectPwd");
                                // A wrong entry clears the box so the next attempt starts empty.
                                txtPassForClose.Text = "";
                            }
                        }));
                    }
                    else
                    {
                        // An empty body is taken to mean that no venue code was known, and a
                        // localised message is shown.
                        this.Invoke(new MethodInvoker(delegate
                        {
                            Global.Instance.ShowMessageBox(clsLocalization.getResource("ResIfVenueCodeIsNull"), this);
                        }));
                    }
                }
            }
            catch (Exception ex)
            {
                ErrorLogging.WriteErrorLog(ex);
            }
        }

        /// <summary>
        /// This method is called when panel password confirm panel window is closed.
        /// </summary>
        private void btnCancle_Click(object sender, EventArgs e)
        {
            // Hiding the panel also hides the confirmation sub-panel inside it. The browser comes
            // back only if no third-party test app holds the screen.
            passPnl.Visible = false;
            if (!ThirdPartyAppHandler.isThirdPartyAppOpen)
            {
                wb.Visible = true;
                wb.Enabled = true;
            }
        }

        /// <summary>
        /// Same restore steps as btnCancle_Click, used from the second confirmation step.
        /// </summary>
        private void btnCancle1_Click(object sender, EventArgs e)
        {
            passPnl.Visible = false;
            if (!ThirdPartyAppHandler.isThirdPartyAppOpen)
            {
                wb.Visible = true;
                wb.Enabled = true;
            }
        }

        private void txtPassForClose_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Return)
            {
                // Enter submits only while the Proceed button is visible, and does so through the
                // same handler as a click.
                if (btnProceed.Visible)
                {
                    btnProceed_Click(sender, new EventArgs());
                }

            }
        }

        /// <summary>
        /// System level configuration
        /// </summary>

        [DllImport("user32.dll", EntryPoint = "SendMessageW")]
        public static extern IntPtr SendMessageW(IntPtr hWnd, int Msg, IntPtr wParam, IntPtr lParam);
        /// <summary>
        /// Win32 keyboard input call used by the volume timer.
        /// </summary>
        [DllImport("user32", EntryPoint = "keybd_event", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
        private static extern void keybd_event(byte bVk, byte bScan, int dwFlags, int dwExtraInfo);

        /// <summary>
        /// Called with a dictionary built elsewhere. Add throws on a duplicate key, so the caller's
        /// dictionary must not already contain "openingfrm" or "AppInfo".
        /// </summary>
        public void openTypingTest(Dictionary<string, object> list)
        {
            // The typing form gets this form as the opener together with the typing test app info.
            list.Add("openingfrm", this);
            list.Add("AppInfo", ThirdPartyAppHandler.TypingTestAppInfo);
            CandExamDetails typingForm = new CandExamDetails(list);
            // The form switching runs on the UI thread: this form leaves topmost, the browser is
            // hidden and disabled, and key restrictions are lifted so the typing form can be used.
            this.InvokeOnUiThreadIfRequired(() =>
            {
                TopMost = false;
                wb.Visible = false;
                wb.Enabled = false;
                ApplicationConfiguration.Instance.RestrictedAccess(false, false);
                typingForm.Show();
            });
            // Records the typing app in the list of open apps before the page is told to refresh.
            ThirdPartyAppHandler.openApps.Add("TT1.2");
            webView.ExecuteScriptAsync("refreshPage()");
        }

        /// <summary>
        /// The form hides itself and lifts key restrictions before and after ApplicationStart,
        /// which receives both the practical test app info and the evidence capture app info.
        /// </summary>
        public void openPracticalTest(Dictionary<string, object> list)
        {
            list.Add("openingfrm", this);
            list.Add("AppInfo", ThirdPartyAppHandler.PracticalTestAppInfo);
            list.Add("EvidenceAppInfo", ThirdPartyAppHandler.CaptureEvidencesAppInfo);
            this.InvokeOnUiThreadIfRequired(() => wb.Visible = false);
            this.InvokeOnUiThreadIfRequired(() => wb.Enabled = false);
            this.InvokeOnUiThreadIfRequired(() => TopMost = false);
            this.InvokeOnUiThreadIfRequired(() => this.Visible = false);
            // The dictionary is passed by reference, so ApplicationStart may replace it.
            new ApplicationStart(ref list);
            // Both app versions are added to openApps.
            ThirdPartyAppHandler.openApps.Add(ThirdPartyAppHandler.PracticalTestAppInfo.versionNumber);
            ThirdPartyAppHandler.openApps.Add(ThirdPartyAppHandler.CaptureEvidencesAppInfo.versionNumber);
            ApplicationConfiguration.Instance.RestrictedAccess(false, false);
        }

        /// <summary>
        /// Both buttons are disabled first, so a second click cannot start another close while
        /// CloseMOSB runs.
        /// </summary>
        private void btnCloseYes_Click(object sender, EventArgs e)
        {
            btnCloseYes.Enabled = false;
            btnCloseNo.Enabled = false;

            CloseMOSB();
        }

        /// <summary>
        /// Hides the yes/no panel and re-enables the browser that the close icon disabled.
        /// </summary>
        private void btnCloseNo_Click(object sender, EventArgs e)
        {
            pnlConfirmClose.Visible = false;
            wb.Enabled = true;
        }

        /// <summary>
        /// Blocks the caller until the script finishes or times out. It returns the script result,
        /// the string "null" for a successful null result, the error message on failure, and null
        /// if the task faulted or the browser is not ready.
        /// </summary>
        public object EvaluateScript(string script, TimeSpan timeout)
        {
            var b = webView;
            object result = null;
            if (b.IsBrowserInitialized && b.IsDisposed == false && b.Disposing == false)
            {
                // The continuation runs on the default scheduler, not the UI one, so Wait on the
                // UI thread can still complete.
                b.EvaluateScriptAsync(script, timeout).ContinueWith((t) =>
                {
                    if (t.IsFaulted == false)
                    {
                        var response = t.Result;
                        object o = response.Success ? (response.Result ?? "null") : response.Message;
                        result = o;
                    }
                }, System.Threading.Tasks.TaskScheduler.Default).Wait();
            }
            return result;
        }

        /// <summary>
        /// A percent of "-1" shows only the file name; any other value shows for example "Download
        /// is in process: 40% Completed" with the file name on the next line.
        /// </summary>
        private void picDownload_MouseHover(object sender, EventArgs e)
        {
            ToolTip ToolTip1 = new ToolTip();
            ToolTip1.SetToolTip(this.picDownload, ((DownloadHandler)webView.DownloadHandler).currentDownloadPercent.Equals("-1") ? "Download is in process: " + ((DownloadHandler)webView.DownloadHandler).currentDownloadingFileName : "Download is in process: " + ((DownloadHandler)webView.DownloadHandler).currentDownloadPercent + "% Completed" + Environment.NewLine + ((DownloadHandler)webView.DownloadHandler).currentDownloadingFileName);
        }

        /// <summary>
        /// Deletes the "cache" folder next to the executable, recursively, only after a close
        /// approved through CloseMOSB; any failure is ignored.
        /// </summary>
        private void SBMainForm_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                if (Global.Instance.appCloseFlg == true)
                {
                    var tempPath = Path.Combine(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location) + @"\cache");

                    Directory.Delete(tempPath, true);
                }
            }
            catch (Exception)
            { }
        }

        private void lblMinimize_Click(object sender, EventArgs e)
        {
            WindowState = FormWindowState.Minimized;
        }

        /// <summary>
        /// Reruns the registration step from the status bar. OK means the settings changed and the
        /// app must restart, so it closes; Cancel keeps running; any other result is logged and the
        /// app closes.
        /// </summary>
        private void llblAdminSettings_Click(object sender, EventArgs e)
        {
            DialogResult res = openRegistrationForm();

            switch (res)
            {
                case DialogResult.OK:
                    Global.Instance.ShowMessageBox("To apply the new settings, please restart the ERA browser.", this);
                    CloseMOSB();
                    break;
                case DialogResult.Cancel:
                    break;
                default:
                    ErrorLogging.WriteErrorLog(new Exception("Result from Registration form is:" + res.ToString()));
                    Global.Instance.ShowMessageBox("Unexpected result found from application startup.", this);
                    CloseMOSB();
                    break;
            }
        }

        /// <summary>
        /// Runs on a worker thread: posts to connectionParam/PostCon under OESURL, reads the XML
        /// reply, and takes the text of the first properties/entry whose key attribute is
        /// '*venueCode'.
        /// </summary>
        private void setVenueCodeWorker(object sender, DoWorkEventArgs e)
        {
            HttpWebResponse httpWebResponse = null;
            Stream stream = null;
            StreamReader streamReader = null;
            try
            {
                WebRequest request = WebRequest.Create(ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.OESURL) + "connectionParam/PostCon");
                request.Method = "POST";
                request.ContentType = "text/xml";
                httpWebResponse = (HttpWebResponse)request.GetResponse();
                if (httpWebResponse.StatusCode == HttpStatusCode.OK)
                {
                    stream = httpWebResponse.GetResponseStream();
                    streamReader = new StreamReader(stream);
                    string responseData = streamReader.ReadToEnd();

                    XmlDocument Doc = new XmlDocument();
                    // Setting XmlResolver to null stops the parser from resolving external
                    // resources named in the reply.
                    Doc.XmlResolver = null;

                    Doc.LoadXml(responseData);
                    XmlNodeList Venucode = Doc.SelectNodes("/properties/entry[@key='*venueCode']");
                    // If no entry matches, the indexer yields null and the exception reaches
                    // setVenueCodeWorkerCompleted as e.Error.
                    Global.Instance.venueCode = Venucode[0].InnerText;
                    // A non-empty venue code is also saved as the OESVenueCode property.
                    if (Global.Instance.venueCode != "")
                        clsProperty.setProperty("OESVenueCode", Global.Instance.venueCode);
                }
            }
            catch (Exception ex)
            {
                // A rethrown exception ends the DoWork handler; BackgroundWorker catches it and
                // passes it on as e.Error.
                throw ex;
            }
            finally
            {
                // The finally block closes the stream, reader and response in every case,
                // including after an exception.
                if (stream != null)
                    stream.Close();
                if (streamReader != null)
                    streamReader.Close();
                if (httpWebResponse != null)
                    httpWebResponse.Close();
            }
        }

        /// <summary>
        /// The worker's only error reporting: a failure is logged and the app keeps running without
        /// a venue code.
        /// </summary>
        private void setVenueCodeWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            if (e.Error != null)
            {
                ErrorLogging.WriteErrorLog(e.Error);
            }
        }

        /// <summary>
        /// RelativeOrAbsolute also accepts relative text. For example, "page/1" passes and is
        /// handed to Load, while a string with spaces fails and shows the message.
        /// </summary>
        private void LoadUrl(string url)
        {
            if (Uri.IsWellFormedUriString(url, UriKind.RelativeOrAbsolute))
            {
                webView.Load(url);
            }
            else
            {
                MessageBox.Show("Please enter well formed URL.");
            }
        }

        private void addBtnGo_Click(object sender, EventArgs e)
        {
            // The Go button and the Enter key in the address box both send the text box contents
            // through LoadUrl.
            string curretURL = addTxt.Text;
            LoadUrl(curretURL);
        }

        private void addTxt_KeyUp(object sender, KeyEventArgs e)
        {
            // Only the Return key triggers navigation; other keys just edit the text.
            if (e.KeyCode != Keys.Return) return;

            string curretURL = addTxt.Text;
            LoadUrl(curretURL);
        }

        #region Dispose

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            // KeyboardBlocker is disposed every time, whether disposing is true or not, and before
            // the base class dispose.
            KeyboardBlocker.Dispose();
            base.Dispose(disposing);
        }

        #endregion Dispose
    }
}
