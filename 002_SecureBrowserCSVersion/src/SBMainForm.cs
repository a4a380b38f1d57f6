/*
 * Hosts the main window of a locked-down Chromium browser built on CefSharp. On load it runs a
 * registration step chosen by the RegUI setting, then sizes the window, builds the
 * ChromiumWebBrowser with its handlers and start URL, and starts background work for the venue
 * code, uploads and camera detection. Shared state lives in Global.Instance and
 * ApplicationConfiguration.Instance, which this form reads and writes. Closing goes through a
 * password or confirmation panel and ends in CloseMOSB, which must set appCloseFlg before Close
 * because FormClosing cancels every close without it. Opening a typing or practical test hides
 * this form and its browser panel.
 */
using EvidenceRepository;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Printing;
using System.IO;
using System.Linq;
using System.Net;
using System.Runtime.InteropServices;
using System.ServiceProcess;
using System.Threading.Tasks;
using System.Windows.Forms;
using System.Xml;
using CefSharp;
using CefSharp.WinForms;
using Secure_Browser_CS_Version;
using System.Management;
using System.Globalization;
using Microsoft.VisualBasic.Devices;

namespace Secure_Browser_CS_Version
{
    public partial class SBMainForm : Form
    {
        //Constants for Muting Volume
        [DllImport("user32.dll")]
        public static extern IntPtr SendMessageW(IntPtr hWnd, int Msg, IntPtr wParam, IntPtr lParam);
        /// <summary>
        /// Passed as lParam with WM_APPCOMMAND through SendMessageW to the form's own handle;
        /// CloseMOSB sends it before and after CEF shutdown.
        /// </summary>
        private const int APPCOMMAND_VOLUME_MUTE = 0x80000;
        private const int WM_APPCOMMAND = 0x319;

        /// <summary>
        /// Synthesises one keyboard event; timerVolumeUp_Tick passes only the virtual-key code and
        /// leaves scan code, flags and extra info at zero.
        /// </summary>
        [DllImport("user32", CharSet = CharSet.Ansi, SetLastError = true, ExactSpelling = true)]
        private static extern void keybd_event(byte bVk, byte bScan, int dwFlags, int dwExtraInfo);

        /// <summary>
        /// Created only on the OK startup path, when the updater is required and the system check
        /// is not; it is given CloseMOSB so it can end the app.
        /// </summary>
        private Updater _updater;
        /// <summary>
        /// Set in SetBrowserNavigation; EvaluateScript, openTypingTest and picDownload_MouseHover
        /// use it afterwards and assume it exists.
        /// </summary>
        public ChromiumWebBrowser webView;

        private readonly string key = "ENCRYPTION_KEY_PLACEHOLDER";
        private string RenderedUrl = string.Empty;
        private Label internetStatusLabel;
        /// <summary>
        /// Holds the last password text returned by the server in btnProceed_Click, refetched on
        /// every attempt.
        /// </summary>
        private string supervisorPassword = string.Empty;

        public SBMainForm()
        {
            // InitializeComponent must run first because the lines below touch controls it
            // creates; mainForm is set before ScreenProtector receives it back from Global.
            InitializeComponent();
            Global.Instance.mainForm = this;

            ScreenProtector.ScreenShotProtect(Global.Instance.mainForm, true);
            this.Text = Application.ProductName;

            // Each of the four recognised RegUI values hides the admin settings link; any other
            // value leaves it as the designer set it.
            var RegName = ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.RegUI);
            switch (RegName)
            {
                case "cyririo":
                    this.llblAdminSettings.Visible = false;
                    break;
                case "embedOES":
                    this.llblAdminSettings.Visible = false;
                    break;
                case "qc":
                    this.llblAdminSettings.Visible = false;
                    break;
                case "elbezo":
                    this.llblAdminSettings.Visible = false;
                    break;
            }
            VideoStart.Visible = false;
            VideoStop.Visible = false;
            lblInitMessage.Visible = false;
            
            llblAdminSettings.BorderStyle = BorderStyle.None;
            //For Displaying Watermarks
            if (Convert.ToBoolean(clsGetSettings.isWaterMarkRequired))
            {
                // The resize handler that hides and shows watermark windows is attached only when
                // the watermark setting is on.
                this.Resize += new EventHandler(this.SBMainForm_Resize);
            }
        }

        /// <summary>
        /// Runs once when the form first loads and blocks on the registration step; the browser is
        /// built only on OK, while Cancel and any other result end the application through
        /// CloseMOSB.
        /// </summary>
        private void SBMainForm_Load(object sender, EventArgs e)
        {
            // Camera enumeration runs on a thread-pool task so a slow device query does not hold
            // up the UI; its result is written to Global without being awaited.
            Task.Run(() =>
            {
                try
                {
                    List<string> cameras = VirtualCameraDetection.GetCameraDisplayNames();
                  
                    Global.Instance.cameraList = cameras;

                    Global.Instance.cameraListJson = Newtonsoft.Json.JsonConvert.SerializeObject(cameras);
                }
                catch (Exception ex)
                {
                    // A null JSON string marks a failed enumeration for later readers, while
                    // cameraList keeps whatever it held before.
                    Global.Instance.cameraListJson = null;
                    ErrorLogging.WriteErrorLog(ex);
                }
            });
           
            bool _continue = false;

            //Open form as per requirement
            DialogResult DlgResult = DialogResult.Cancel;

            // Returns Cancel for an unrecognised RegUI value, so such a configuration closes the
            // app.
            DlgResult = openRegistrationForm();

            switch (DlgResult)
            {
                case DialogResult.OK:
                    // The venue code lookup needs an OES base URL, so it is skipped when that
                    // setting is empty; its errors surface in setVenueCodeWorkerCompleted.
                    if(!ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.OESURL).Equals(string.Empty))
                    {
                        venueCodeBackgroundWorker = new BackgroundWorker();
                        venueCodeBackgroundWorker.DoWork += new DoWorkEventHandler(setVenueCodeWorker);
                        venueCodeBackgroundWorker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(setVenueCodeWorkerCompleted);
                        venueCodeBackgroundWorker.RunWorkerAsync();
                    }
                    // The upload process runs on its own task and is not awaited.
                    Task.Factory.StartNew(() =>
                    {
                        ApplicationConfiguration.Instance.startUploadProcess();
                    });
                    _continue = true;
                    lblversioninfo.Text = Application.ProductName+" Version "+Application.ProductVersion;
                    string resultOnlineMode = ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.examClientLocalization);
                    // Only the ar-SA setting switches the form to right-to-left layout and reloads
                    // its strings in that culture.
                    if (resultOnlineMode == "ar-SA")
                    {
                        clsRTL.SetRTL(true, this);
                        FormLanguageSwitchSingleton.Instance.ChangeLanguage(this, new CultureInfo(ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.examClientLocalization)));
                    }
                    // Order matters: the window is sized before the browser is created inside wb,
                    // and LoadBrowser only queues the timer setup for after Load returns.
                    SetBrowserWindow();
                    SetBrowserNavigation();
                    LoadBrowser();
                    // isSystemCheckRequired is converted through Int16 before bool, so "0" gives
                    // false and "1" gives true; the update check runs only when that is false and
                    // isUpdaterRequired is true.
                    if (!Convert.ToBoolean(Convert.ToInt16(clsGetSettings.isSystemCheckRequired)) && Convert.ToBoolean(clsGetSettings.isUpdaterRequired))
                    {
                        _updater = new Updater(this, CloseMOSB);
                        _updater.checkIsUpdateAvailable();
                    }
                    DriveInfo driveInfo = new DriveInfo(Application.StartupPath);
                   
                    // Integer division twice turns bytes into whole mebibytes: 150,000,000 bytes
                    // gives 146,484 then 143, which passes, while 50,000,000 gives 48,828 then 47,
                    // which is under 100 and leads to the prompt and shutdown.
                    if (( driveInfo.AvailableFreeSpace / 1024 / 1024 ) < 100)
                    {
                        ShowPassFormWindow(clsLocalization.getResource("ResLowDiskSpaceForVdo"));
                        CloseMOSB();
                    }
                    // Centres the version label in the status panel: a 1920-pixel panel and a
                    // 200-pixel label give Left = 960 - 100 = 860.
                    lblversioninfo.Left = (statusPnl.Width / 2) - (lblversioninfo.Width / 2);
                    break;

                case DialogResult.Cancel:
                    _continue = true;
                    CloseMOSB();
                    break;

                default:
                    _continue = true;
                    ErrorLogging.WriteErrorLog(new Exception("Result from Registration form is:" + DlgResult.ToString()));
                    Global.Instance.ShowMessageBox("Unexpected result found from application startup.", this);
                    CloseMOSB();
                    break;
            }

            if (!_continue)
            {
                CloseMOSB();
            }
        }
        /// <summary>
        /// Picks the registration step from RegUI: two values show a modal dialog and return its
        /// result, two set mode flags in Global and return OK without a dialog, and anything else
        /// returns Cancel.
        /// </summary>
        private DialogResult openRegistrationForm()
        {
            DialogResult dlgResult = DialogResult.Cancel;
            try
            {
                string RegName = ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.RegUI);
                switch (RegName)
                {
                    case "cyririo":
                        frmRegistration_cyririo ffrmRegistration_cyririo = new frmRegistration_cyririo { StartPosition = FormStartPosition.CenterScreen };
                        dlgResult = ffrmRegistration_cyririo.ShowDialog(this);
                        break;
                    case "elbezo":
                        frmRegistration_elbezo ffrmRegistration_elbezo = new frmRegistration_elbezo { StartPosition = FormStartPosition.CenterScreen };
                        dlgResult = ffrmRegistration_elbezo.ShowDialog(this);
                        break;
                    case "embedOES":
                        // This mode marks the OES page loaded and takes the start address from the
                        // OES URL setting; the online flag is left as it was.
                        Global.Instance.isOfflineModeSelected = true;
                        Global.Instance.isOESLoaded = true;
                        Global.Instance.currentURL = ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.OESURL);
                        dlgResult = DialogResult.OK;
                        break;
                    case "qc":
                        // This mode turns online off and marks both OES and ERA loaded, so
                        // SetBrowserNavigation installs both sets of handlers.
                        Global.Instance.isOfflineModeSelected = true;
                        Global.Instance.isOnlineModeSelected = false;
                        Global.Instance.isOESLoaded = true;
                        Global.Instance.isERALoaded = true;
                        dlgResult = DialogResult.OK;
                        break;
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return dlgResult;
        }

        private void btShowBtn_Click(object sender, EventArgs e)
        {
        }

        private void btnHidePrv_Click(object sender, EventArgs e)
        {
        }

        private void lblCloseBrowser_Click(object sender, EventArgs e)
        {
            // The browser is disabled first so the page cannot take input while either panel is
            // up; flg = 2 makes ShowPassFormWindow show the supervisor password labels.
            wb.Enabled = false;
            if (ApplicationConfiguration.Instance.getConfigSetting<bool>(ApplicationConfiguration.ConfigKey.closeApplicationPasswordReq))
            {
                flg = 2;
                ShowPassFormWindow();
                return;
            }
            
            // Without the password setting, a plain Yes/No panel is centred over the form with No
            // focused, so pressing Enter declines.
            ControlExtensions.visibleAtCenter(pnlConfirmClose, this);
            btnCloseNo.Select();
            pnlConfirmClose.BringToFront();
        }

        /// <summary>
        /// Any close request is cancelled until appCloseFlg is set, which CloseMOSB does just
        /// before calling Close; a system close or Alt+F4 alone cannot end the form.
        /// </summary>
        private void SBMainForm_FormClosing(object sender, FormClosingEventArgs e)
        {
            if (!Global.Instance.appCloseFlg)
            {
                e.Cancel = true;
            }
        }

        /// <summary>
        /// Each tick sends one press of key code 0xAF and counts it; cnt starts at 0 from
        /// SetBrowserWindow, so the 25th tick stops the timer after 25 presses.
        /// </summary>
        private void timerVolumeUp_Tick(object sender, EventArgs e)
        {
            try
            {
                keybd_event(0xAF, 0, 0, 0);
                cnt++;

                if (cnt == 25)
                {
                    volumeUpTimer.Enabled = false;
                    volumeUpTimer.Stop();
                }
            }
            catch (Exception ex)
            {
                ErrorLogging.WriteErrorLog(ex);
            }
        }

        /// <summary>
        /// BeginInvoke posts the timer setup to the UI message queue, so it runs after Load
        /// finishes rather than inside it.
        /// </summary>
        private void LoadBrowser() 
        {
            delegateVolumeAndCloseApps = new DelegateVolumeAndCloseApps(VolumeAndAppSetting);
            this.BeginInvoke(delegateVolumeAndCloseApps);
        }

        /// <summary>
        /// Chooses the start URL from the mode flags in Global, creates the ChromiumWebBrowser
        /// inside the wb panel and attaches handlers according to which of OES and ERA is loaded.
        /// </summary>
        private void SetBrowserNavigation()
        {
            try
            {
                //restrictedAccess & diagnosticMode setting during browser load
                ApplicationConfiguration.Instance.RestrictedAccess(ApplicationConfiguration.Instance.getConfigSetting<bool>(ApplicationConfiguration.ConfigKey.guidedAccessReq), false);

                //decide URL
                String _url = string.Empty;

                //decide URL as per mode type
                if (Global.Instance.isOnlineModeSelected)
                {
                    // Online mode builds the login URL from currentURL and the event id: a
                    // currentURL ending in a slash and an EventId of 42 give currentURL +
                    // "examClient/login?examEventID=42".
                    _url = Global.Instance.currentURL + "examClient/login?examEventID=" + ApplicationConfiguration.Instance.getConfigSetting<long>(ApplicationConfiguration.ConfigKey.EventId).ToString();
                }
                else if (Global.Instance.eraParameters.ContainsKey("clientname") && Global.Instance.eraParameters["clientname"].Equals("ERA", StringComparison.OrdinalIgnoreCase))
                {
                    // In ERA mode the page comes from the launcher parameters; without
                    // launcherExamUrl the app is shut down.
                    if (Global.Instance.eraParameters.ContainsKey("launcherExamUrl") && Global.Instance.eraParameters["launcherExamUrl"] != null)
                    {
                        _url = Global.Instance.eraParameters["launcherExamUrl"];
                    }
                    else
                    {
                        CloseMOSB();
                    }
                }
                else
                {
                    // All remaining offline cases open the event selection page under currentURL.
                    _url = Global.Instance.currentURL + "login/eventSelection";
                }
                    //initialize web object
                    webView = new ChromiumWebBrowser(_url, null);

                    if (webView != null)
                    {
                        // Exposes RegisterJSHandler.Instance to page script under the name js.
                        webView.JavascriptObjectRepository.Register("js", RegisterJSHandler.Instance);

                        wb.Controls.Add(webView);
                        wb.Visible = true;
                        wb.Enabled = true;

                    // When both flags are set, the ERA block below replaces the OES request
                    // handler with a new one and shows the status label again.
                    if (Global.Instance.isOESLoaded)
                        {
                            webView.LifeSpanHandler = new PopupHandler();
                            webView.RequestHandler = new RequestHandler();
                            lblStatus.Visible = false;
                        }
                        webView.MenuHandler = new MenuHandler();
                        if (Global.Instance.isERALoaded)
                        {
                            webView.DownloadHandler = new DownloadHandler();
                            webView.RequestHandler = new RequestHandler();
                            // Status messages are forwarded to lblStatus only in ERA mode.
                            webView.StatusMessage += webView_StatusMessage;
                            lblStatus.Visible = true;
                            lblStatus.Text = "";
                        }
                    webView.LoadingStateChanged += webView_LoadingStateChanged;
                    webView.AddressChanged += webView_AddressChanged;

                    if (_url!=null)
                    { 
                     // The status bar shows only the host part of the start URL.
                     srverNmLbl.Text = new Uri(_url).Host;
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

        private void webView_AddressChanged(object sender, AddressChangedEventArgs e)
        {
            // CefSharp raises address changes off the UI thread, so the text box update is
            // marshalled back.
            ControlExtensions.InvokeOnUiThreadIfRequired(this, () => addTxt.Text = e.Address);
        }

        private void webView_StatusMessage(object sender, StatusMessageEventArgs e)
        {
            
            ControlExtensions.InvokeOnUiThreadIfRequired(this, () => lblStatus.Text = e.Value);
        }

        /// <summary>
        /// Shows the two loading images while a page loads and hides them when it finishes; Invoke
        /// blocks the CEF thread until the UI thread applies the change.
        /// </summary>
        void webView_LoadingStateChanged(object sender, LoadingStateChangedEventArgs e)
        {
            if (e.IsLoading)
            {
                this.Invoke(new MethodInvoker(() =>
                {
                    loading.Visible = true;
                    animationLoading.Visible = true;
                }));
            }
            else
            {
                this.Invoke(new MethodInvoker(() =>
                {
                    loading.Visible = false;
                    animationLoading.Visible = false;
                }));
            }
        }

        /// <summary>
        /// flg selects the password prompt text: 1 for admin, 2 for supervisor, and any other value
        /// leaves the labels unchanged.
        /// </summary>
        private int flg;
        /// <summary>
        /// ht and wt hold the screen size chosen in SetBrowserWindow.
        /// </summary>
        private int ht;
        private int wt;
        private void SetBrowserWindow()
        {
            try
            {
                // Debug mode sizes to the working area, which leaves out the taskbar; normal mode
                // uses the full screen bounds.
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
                this.Width = wt;
                this.Height = ht;
               



                wb.Width = wt;
                // Leaves 60 pixels of height outside the browser; on a 1920 by 1080 screen wb is
                // 1920 by 1020 and the close icon sits at Left 1890.
                wb.Height = ht - 60;
                lblCloseBrowser.Left = wt - 30;
               
                // Resets the counter that timerVolumeUp_Tick counts up to 25.
                cnt = 0;

            }
            catch (Exception ex)
            {
                ErrorLogging.WriteErrorLog(ex);
            }
        }

        /// <summary>
        /// Marks the next password prompt as the admin prompt; the return value is always null.
        /// </summary>
        public object setVal()
        {
            flg = 1;
            return null;
        }

        /// <summary>
        /// Shows the password panel centred on the form, cleared and focused, with the confirm
        /// sub-panel hidden; without an OES URL there is no server to check the password against,
        /// so the app closes instead.
        /// </summary>
        private void ShowPassFormWindow(string message = "")
        {
            if (ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.OESURL) != "")
            {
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
                wb.Enabled = false;
                ControlExtensions.visibleAtCenter(passPnl, this);
                txtPassForClose.Text = "";
                txtPassForClose.Focus();
                // The browser stays hidden while a third-party app is open.
                if (!ThirdPartyAppHandler.isThirdPartyAppOpen)
                {
                    wb.Visible = true;
                }
lblerror.Text = string.Empty;
settingPnlConfirm.Visible = false;
            }
            else
            {
                CloseMOSB();
            }
        }
        public delegate void DelegateVolumeAndCloseApps();
        private DelegateVolumeAndCloseApps delegateVolumeAndCloseApps;
        /// <summary>
        /// Starts the key-press timer at a 2 ms interval; the Tick handler stops it after 25 ticks.
        /// </summary>
        private void VolumeAndAppSetting()
        {
            volumeUpTimer.Tick += new EventHandler(this.timerVolumeUp_Tick);
            volumeUpTimer.Enabled = true;
            volumeUpTimer.Interval = 2;
        }

     

        private void btnYes_Click(object sender, EventArgs e)
        {
            CloseMOSB();
        }

        /// <summary>
        /// Shuts down in a fixed order: hide the form, send the mute app command, close DevTools if
        /// the browser is up, shut CEF down, lift restrictions, send the mute command again, then
        /// set appCloseFlg so the FormClosing check lets Close through before Application.Exit.
        /// </summary>
        public void CloseMOSB()
        {
            try
            {
                Visible = false;
                SendMessageW(Handle, WM_APPCOMMAND, Handle, (IntPtr)APPCOMMAND_VOLUME_MUTE);

                if (webView != null && webView.IsBrowserInitialized)
                {
                    webView.CloseDevTools();
                }
                Cef.Shutdown();
               
                ApplicationConfiguration.Instance.RestrictedAccess(false, true);
                SendMessageW(Handle, WM_APPCOMMAND, Handle, (IntPtr)APPCOMMAND_VOLUME_MUTE);
                Global.Instance.appCloseFlg = true;
                this.Close();
                Application.Exit();
            }
            catch (Exception ex)
            {
                ErrorLogging.WriteErrorLog(ex);
                Global.Instance.ShowMessageBox(clsLocalization.getResource("ResErrorInClosingApp"), this);
            }
        }

        /// <summary>
        /// Fetches the supervisor password from the OES server with a POST, adding the venue code
        /// in online mode, and compares it with the typed text; a match opens the confirm sub-panel
        /// whose Yes button closes the app.
        /// </summary>
        private void btnProceed_Click(object sender, EventArgs e)
        {
            HttpWebResponse response = null;
            StreamReader sr = null;

            try
            {
                // In online mode the query carries the venueCode written by setVenueCodeWorker;
                // until that worker finishes, Global holds whatever value it had before.
                WebRequest req = WebRequest.Create(ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.OESURL) + "examClient/getSupervisorPwd" + (Global.Instance.isOnlineModeSelected ? "?venueCode=" + Global.Instance.venueCode : string.Empty));

                req.Method = "POST";
                req.ContentType = "text/plain";
                response = (HttpWebResponse)req.GetResponse();
                if (response.StatusCode == HttpStatusCode.OK)
                {
                    sr = new StreamReader(response.GetResponseStream());
                    supervisorPassword = sr.ReadToEnd();
                    if (supervisorPassword != null && supervisorPassword != string.Empty)
                    {
                        this.Invoke((MethodInvoker)(delegate ()
                        {
                            // The comparison is exact and case-sensitive; a wrong entry clears the
                            // box and shows the error label.
                            if (txtPassForClose.Text == supervisorPassword)
                            {
                                lblConfirmMsg.Text = clsLocalization.getResource("ResAttemptingToCloseApp");

                                settingPnlConfirm.Visible = true;
                                btnCancle1.Focus();
                            }
                            else
                            {
                                lblerror.Text = clsLocalization.getResource("ResIncorrectPwd");
                                txtPassForClose.Text = "";
                            }
                        }));
                    }
                    else
                    {
                        if (this.InvokeRequired)
                        {
                            this.Invoke((MethodInvoker)(delegate ()
                            {
                                Global.Instance.ShowMessageBox(clsLocalization.getResource("ResIfVenueCodeIsNull"), this);
                            }));
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Network and HTTP errors, including error status codes for which GetResponse
                // throws, are only logged, and the panel stays as it was.
                ErrorLogging.WriteErrorLog(ex);
            }
            finally
            {
                // Reader and response are closed here whether the request succeeded or not.
                if (sr != null) sr.Close();
                if (response != null) response.Close();
            }
        }

        private void btnCancle_Click(object sender, EventArgs e)
        {
            // Both cancel buttons hide the whole password panel, including the confirm sub-panel
            // inside it, and give the browser back only when no third-party app is open.
            passPnl.Visible = false;
            if (!ThirdPartyAppHandler.isThirdPartyAppOpen)
            {
                wb.Visible = true;
                wb.Enabled = true;
            }
        }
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
            // Enter in the password box acts as a click on Proceed while that button is shown.
            if (e.KeyCode == Keys.Return && btnProceed.Visible)
            {
                btnProceed_Click(sender, new EventArgs());
            }
        }
        /// <summary>
        /// The caller's dictionary gains openingfrm and AppInfo keys, so it must not already hold
        /// them or Add throws; the form is hidden and restrictions lifted on the UI thread before
        /// the typing form is shown, then TT1.2 is recorded as open and the page's refreshPage
        /// function is called.
        /// </summary>
        public void openTypingTest(Dictionary<string, object> list)
        {
            list.Add("openingfrm", this);
            list.Add("AppInfo", ThirdPartyAppHandler.TypingTestAppInfo);
            TypeTutor.CandExamDetails frm = new TypeTutor.CandExamDetails(list);
            ControlExtensions.InvokeOnUiThreadIfRequired(this, () =>
            {
                TopMost = false;
                this.Visible = false;
                wb.Visible = false;
                wb.Enabled = false;
                ApplicationConfiguration.Instance.RestrictedAccess(false, false);
                frm.Show();
            });
            ThirdPartyAppHandler.openApps.Add("TT1.2");
            webView.ExecuteScriptAsync("refreshPage()");
           
        }

        /// <summary>
        /// Like openTypingTest but for the practical and evidence apps: it turns on the practical
        /// watermark when watermarks are required, adds three keys to the caller's dictionary,
        /// hides the form with one marshalled call per property, starts ApplicationStart with the
        /// list by reference and records PRT1.0 and CET1.0 as open.
        /// </summary>
        public void openPracticalTest(Dictionary<string, object> list)
        {
            if (Convert.ToBoolean(clsGetSettings.isWaterMarkRequired))
            {
                if (!Program.ForegroundWatcher.EnablePracticalWatermark)
                {
                    Program.ForegroundWatcher.EnablePracticalWatermark = true;

                }
            }
            list.Add("openingfrm", this);
            list.Add("AppInfo", ThirdPartyAppHandler.PracticalTestAppInfo);
            list.Add("EvidenceAppInfo", ThirdPartyAppHandler.CaptureEvidencesAppInfo);
            ControlExtensions.InvokeOnUiThreadIfRequired(this, () => wb.Visible = false);
            ControlExtensions.InvokeOnUiThreadIfRequired(this, () => wb.Enabled = false);
            ControlExtensions.InvokeOnUiThreadIfRequired(this, () => TopMost = false);
            ControlExtensions.InvokeOnUiThreadIfRequired(this, () => this.Visible = false);
            PracticalOES.ApplicationStart ts = new PracticalOES.ApplicationStart(ref list);
            ThirdPartyAppHandler.openApps.Add("PRT1.0");
            ThirdPartyAppHandler.openApps.Add("CET1.0");
            // Unlike in openTypingTest, this call runs on the caller's thread rather than inside
            // the UI-thread block.
            ApplicationConfiguration.Instance.RestrictedAccess(false, false);
           
        }
        private void btnCloseYes_Click(object sender, EventArgs e)
        {
            // Both buttons are disabled first so a second click cannot start another shutdown
            // while the clipboard work runs.
            btnCloseYes.Enabled = false;
            btnCloseNo.Enabled = false;

            // Clear clipboard contents and restart user clipboard service
            ClearClipboardCompletely();

            // close SB
            CloseMOSB();
        }
        /// <summary>
        /// Clears clipboard contents and restarts the per-user clipboard service; any failure is
        /// logged and the close goes on.
        /// </summary>
        private void ClearClipboardCompletely()
        {
            try
            {
                // Unhook keyboard before restarting service
                KeyboardBlocker.Dispose();
                Clipboard.Clear();
                RestartClipboardUserService();
            }
            catch (Exception ex)
            {
                ErrorLogging.WriteErrorLog(ex);
            }
        }

        private void RestartClipboardUserService()
            {
                try
                {
                    // Windows names the per-user clipboard service with a cbdhsvc_ prefix and a
                    // session suffix, so the first service matching that prefix is taken.
                    var clipboardService = ServiceController.GetServices()
                              .FirstOrDefault(s => s.ServiceName.StartsWith("cbdhsvc_"));

                    if (clipboardService == null)
                        throw new Exception("Clipboard service not found.");

                    // Stop and Start each wait up to 10 seconds; a timeout or access failure
                    // throws and is logged, leaving the service in whatever state it reached.
                    if (clipboardService.Status != ServiceControllerStatus.Stopped)
                    {
                        clipboardService.Stop();
                        clipboardService.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromSeconds(10));
                    }

                    clipboardService.Start();
                    clipboardService.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromSeconds(10));
                }
                catch (Exception ex)
                {
                    ErrorLogging.WriteErrorLog(ex);
                }
            }

        private void btnCloseNo_Click(object sender, EventArgs e)
        {
            // Declining the close hides the panel and re-enables the browser that
            // lblCloseBrowser_Click disabled.
            pnlConfirmClose.Visible = false;
            wb.Enabled = true;
        }



        /// <summary>
        /// Runs script in the page and blocks the caller until it finishes; it returns the script
        /// value, the string "null" for a successful null value, the error message for a failed
        /// script, and null when the task faults or the browser is not initialised or is being
        /// disposed.
        /// </summary>
        public object EvaluateScript(string script, TimeSpan timeout)
        {
            ChromiumWebBrowser browser = this.webView;
            object result = null;
            if (browser.IsBrowserInitialized && !browser.IsDisposed && !browser.Disposing)
            {
                // The continuation runs on the thread pool, not the UI thread, and Wait holds the
                // caller until result has been stored.
                browser.EvaluateScriptAsync(script, timeout).ContinueWith(t =>
                {
                    if (!t.IsFaulted)
                    {
                        var response = t.Result;
                        result = response.Success ? (response.Result ?? "null") : response.Message;

                    }
                }, TaskScheduler.Default).Wait();
            }
            return result;
        }

        /// <summary>
        /// Expects webView.DownloadHandler to be a DownloadHandler, which SetBrowserNavigation
        /// installs only in ERA mode; a percent of "-1" shows only the file name, while "40" shows
        /// "40% Completed" with the name on a new line.
        /// </summary>
        private void picDownload_MouseHover(object sender, EventArgs e)
        {
            System.Windows.Forms.ToolTip tooltip = new ToolTip();
            DownloadHandler downloadHandler = (DownloadHandler)webView.DownloadHandler;
            tooltip.SetToolTip(picDownload, downloadHandler.currentDownloadPercent.Equals("-1")
                ? "Download is in process: " + downloadHandler.currentDownloadingFileName
                : "Download is in process: " + downloadHandler.currentDownloadPercent + "% Completed" + Environment.NewLine + downloadHandler.currentDownloadingFileName);
        }

        /// <summary>
        /// After a deliberate shutdown, deletes the cache folder beside the executing assembly with
        /// all its contents; any error from the delete is ignored.
        /// </summary>
        private void SBMainForm_FormClosed(object sender, FormClosedEventArgs e)
        {
            try
            {
                if (Global.Instance.appCloseFlg)
                {
                    Directory.Delete(Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) + "\\" + "cache", true);
                }
            }
            catch (Exception) { }
        }

        private void lblMinimize_Click(object sender, EventArgs e)
        {
            
            this.WindowState = FormWindowState.Minimized;
        }

        /// <summary>
        /// Reruns the registration step from inside the running browser: OK means new settings were
        /// saved, so the user is told to restart and the app closes; Cancel does nothing; any other
        /// result is logged and also closes the app.
        /// </summary>
        private void llblAdminSettings_Click(object sender, EventArgs e)
        {
           
            DialogResult dlgResult = DialogResult.Cancel;
            
            dlgResult = openRegistrationForm();

           

            switch (dlgResult)
            {
                case DialogResult.OK:
                    Global.Instance.ShowMessageBox("To apply the new settings, please restart the ERA browser.", this);
                    CloseMOSB(); 
                    break;

                case DialogResult.Cancel:
                    break;

                default:
                    ErrorLogging.WriteErrorLog(new Exception("Result from Registration form is:" + dlgResult.ToString()));
                    Global.Instance.ShowMessageBox("Unexpected result found from application startup.", this);
                    CloseMOSB();
                    break;
            }
        }
        /// <summary>
        /// Runs on the BackgroundWorker thread: posts to the connectionParam/PostCon endpoint,
        /// reads an XML properties document, stores the text of the first entry whose key is
        /// *venueCode in Global.Instance.venueCode, and saves it as OESVenueCode when it is not
        /// empty.
        /// </summary>
        private void setVenueCodeWorker(object sender, DoWorkEventArgs e)
        {
            HttpWebResponse response = null;
            Stream responseStream = null;
            StreamReader sr = null;
            try
            {
                WebRequest req = WebRequest.Create(ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.OESURL) + "connectionParam/" + "PostCon");
                req.Method = "POST";
                req.ContentType = "text/xml";

                response = (HttpWebResponse)req.GetResponse();

                if (response.StatusCode == HttpStatusCode.OK)
                {
                    responseStream = response.GetResponseStream();

                    sr = new StreamReader(responseStream);

                    String responseString = sr.ReadToEnd();

                    // XmlResolver is null, so external entities and DTD references in the response
                    // are not fetched.
                    XmlDocument xml = new XmlDocument { XmlResolver = null };
                    xml.LoadXml(responseString);
                    XmlNodeList venueCodeNode = xml.SelectNodes("/properties/entry[@key='*venueCode']");
                    Global.Instance.venueCode = venueCodeNode[0].InnerText;

                    if (Global.Instance.venueCode != String.Empty)
                    {
                        clsProperty.setProperty("OESVenueCode", Global.Instance.venueCode);
                    }
                }
            }
            catch (Exception ex)
            {
                // Rethrown errors are caught by BackgroundWorker and passed to
                // setVenueCodeWorkerCompleted as e.Error instead of crashing the app.
                throw ex;
            }
            finally
            {
                if (responseStream != null) responseStream.Close();
                if (sr != null) sr.Close();
                if (response != null) response.Close();
            }
        }

        /// <summary>
        /// Acts only on failures, which it logs.
        /// </summary>
        private void setVenueCodeWorkerCompleted(object sender, System.ComponentModel.RunWorkerCompletedEventArgs e)
        {
            if (e.Error != null)
            {
                ErrorLogging.WriteErrorLog(e.Error);   
            }
        }
        /// <summary>
        /// Loads a typed address only when Uri accepts it as a well-formed relative or absolute
        /// URI; otherwise a message box asks for a valid one.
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
            LoadUrl(addTxt.Text);
        }

        private void addTxt_KeyUp(object sender, KeyEventArgs e)
        {
            // Only the Enter key, acted on when released, triggers a load; other keys are ignored.
            if (e.KeyCode != Keys.Return)
            {
                return;
            }

            LoadUrl(addTxt.Text);
        }
        /// <summary>
        /// Keeps the separate watermark windows in step with this form: minimising hides every one
        /// in Program.WatermarkForms, and any other window state shows them.
        /// </summary>
        private void SBMainForm_Resize(object sender, EventArgs e)
        {
          if (this.WindowState == FormWindowState.Minimized)
           {
               foreach (WatermarkForFullExamSystem watermarkForm in Program.WatermarkForms) 
               {
                  watermarkForm.Hide();
               }
            
            }
            else
            {
                foreach (WatermarkForFullExamSystem watermarkForm in Program.WatermarkForms) 
               {
                  watermarkForm.Show();
               }
            
            }
        }
        /// <summary>
        /// Stores the text read by PanelWatermark_Paint and hooks that handler to both panels;
        /// Invalidate makes both panels repaint so the text appears without further input.
        /// </summary>
        private void EnablePanelWatermark(string watermarkText)
        {
            _panelWatermarkText = watermarkText;

            // Attach Paint event
            BackgroundImgPnl.Paint += PanelWatermark_Paint;
            statusPnl.Paint += PanelWatermark_Paint;

            BackgroundImgPnl.Invalidate();
            statusPnl.Invalidate();
        }
        /// <summary>
        /// Tiles the watermark text across the panel, rotated 45 degrees upward, stepping 200
        /// pixels per column and 110 per row; null or empty text draws nothing.
        /// </summary>
        private void PanelWatermark_Paint(object sender, PaintEventArgs e)
        {
            if (string.IsNullOrEmpty(_panelWatermarkText)) return;

           
            Panel panel = sender as Panel;

            e.Graphics.SmoothingMode = SmoothingMode.AntiAlias;
            e.Graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit;

            using (Font font = new Font("Arial", 15, FontStyle.Regular))
            using (Brush brush = new SolidBrush(Color.FromArgb(26, 0, 0, 0))) // 10% opacity
            {
                int colSpacing = 200;   // horizontal gap between watermarks
                int rowSpacing = 110;   // vertical gap between watermarks

 
                // The start is shifted by the panel's offset within the form: a panel 40 pixels
                // below the form's top gives offsetY = -40, so rows are drawn at y = -40, 70, 180
                // and on up to the panel height, and a panel at X 0 starts columns at 0, 200, 400.
                Point panelScreenPos = panel.PointToScreen(Point.Empty);
                Point formScreenPos = this.PointToScreen(Point.Empty);
                int offsetX = panelScreenPos.X - formScreenPos.X;
                int offsetY = -(panelScreenPos.Y - formScreenPos.Y); // negative start

                for (int y = offsetY; y < panel.Height; y += rowSpacing)
                {
                    for (int x = -offsetX; x < panel.Width; x += colSpacing)
                    {
                        // Each string gets a fresh translate and rotate, and ResetTransform clears
                        // them so the next position starts again from the panel origin.
                        e.Graphics.TranslateTransform(x, y);
                        e.Graphics.RotateTransform(-45);
                        e.Graphics.DrawString(_panelWatermarkText, font, brush, 0, 0);
                        e.Graphics.ResetTransform();
                    }
                }
            }
        }
    }
}
