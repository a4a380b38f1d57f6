/*
 * Gives the exam pages one shared object to call for host actions: loading event settings,
 * evidence capture, machine checks, updates, screen-capture protection, opening typing and
 * practical tests, watermarks and shutdown. Most calls hand their work to the main form's UI
 * thread through InvokeOnUiThreadIfRequired or Invoke, because forms and the browser control are
 * touched there. State is kept mostly in Global.Instance and ApplicationConfiguration.Instance,
 * which these methods read and update. BANDWIDTH is the only result held here:
 * ConnectionResponseCallback writes it and checkOESServerConnection returns it.
 */
using CefSharp;
using EvidenceRepository;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Data;
using System.Diagnostics;
using System.IO;
using System.Management;
using System.Net;
using System.Net.Http;
using System.Runtime.InteropServices;
using System.Security.Principal;
using System.Web;
using System.Windows;
using System.Windows.Forms;
using System.Xml;
using UpdaterDotNET;
using static Secure_Browser_CS_Version.clsGetSettings;

namespace Secure_Browser_CS_Version
{
    public class RegisterJSHandler
    {
        internal Dictionary<string, object> USElist;
        /// <summary>
        /// Measured download rate in mebibits per second, rounded to two decimals; it stays 0 until
        /// a measurement completes.
        /// </summary>
        private double BANDWIDTH;

        /// <summary>
        /// Display-affinity values passed to SetWindowDisplayAffinity: WDA_NONE allows capture of
        /// the window, and WDA_MONITOR makes it appear blank in captures.
        /// </summary>
        private const uint WDA_NONE = 0;
        private const uint WDA_MONITOR = 0x00000001;
        private const uint WDA_EXCLUDEFROMCAPTURE = 0x00000011;

        [DllImport("user32.dll", SetLastError = true, CharSet = CharSet.Auto)]
        private static extern bool SetWindowDisplayAffinity(IntPtr hWnd, uint dwAffinity);

        [DllImport("user32.dll")]
        private static extern bool RedrawWindow(IntPtr hWnd, IntPtr lprcUpdate, IntPtr hrgnUpdate, uint flags);

        /// <summary>
        /// Created eagerly when the class is first used and, with the private constructor, the only
        /// instance handed out through Instance.
        /// </summary>
        private static RegisterJSHandler registerJSHandler = new RegisterJSHandler();

        public static RegisterJSHandler Instance
        {
            get
            {
                lock (registerJSHandler)
                {
                    if (registerJSHandler == null)
                    {
                        registerJSHandler = new RegisterJSHandler();
                    }
                }
                return registerJSHandler;
            }
        }

        RegisterJSHandler()
        {
        }

        /// <summary>
        /// Acts only while a third-party app is marked open. It scans open forms from the last to
        /// the first and closes the first one named frmPerformPractical on the UI thread. A failure
        /// shows a message and is logged, and the loop stops after that form either way.
        /// </summary>
        public void forceCloseApp()
        {
            if (ThirdPartyAppHandler.isThirdPartyAppOpen)
            {
                for (int i = Application.OpenForms.Count - 1; i >= 0; i--)
                {
                    if (Application.OpenForms[i].Name == "frmPerformPractical")
                    {
                        try
                        {
                            Global.Instance.mainForm.InvokeOnUiThreadIfRequired(() => {
                                Application.OpenForms[i].Close();
                            });
                        }
                        catch (Exception e)
                        {
                            System.Windows.Forms.MessageBox.Show("An error is occured, application closing unexpectedly.We have logged the error.Please contact support center.");
                            ErrorLogging.WriteErrorLog(e);
                        }
                        break;
                    }
                }
            }
        }

        public void getEventId(string eventId)
        {
            // Parsed before the try block, so a non-numeric eventId throws to the caller instead
            // of being logged.
            Global.Instance.eventId = int.Parse(eventId);
            if (Global.Instance.isOfflineModeSelected)
            {
                try
                {
                    // Event settings come as XML from the OES address plus examClient/eventConfig.
                    // Only the first row of the first table is used, and an empty table makes
                    // Rows[0] throw, which the catch below logs.
                    XmlReader xmlFile = XmlReader.Create(ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.OESURL) + "examClient/eventConfig?eventId=" + eventId);
                    DataSet dataSet = new DataSet();
                    dataSet.ReadXml(xmlFile);
                    if (dataSet.Tables.Count > 0)
                    {
                        System.Data.DataRow dr = dataSet.Tables[0].Rows[0];
                        if (dr != null)
                        {
                            ApplicationConfiguration.Instance.setOfflineApplicationConfig(dr);
                            // When the configured client version is accepted, restricted access is
                            // applied with the event's guided-access flag. Otherwise the user is
                            // told the version needed, the browser is disabled and the app closes.
                            if (ApplicationConfiguration.Instance.checkAppVersion(ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.currentExamClientVersion)))
                            {
                                Global.Instance.mainForm.InvokeOnUiThreadIfRequired(() => {
                                    ApplicationConfiguration.Instance.RestrictedAccess(ApplicationConfiguration.Instance.getConfigSetting<bool>(ApplicationConfiguration.ConfigKey.guidedAccessReq), false);
                                });
                            }
                            else
                            {
                                System.Windows.Forms.MessageBox.Show(Global.Instance.mainForm, "This application is not updated. Version " + ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.currentExamClientVersion) + " is required to conduct this exam event. Kindly contact support executive to get download URL.");
                                Global.Instance.mainForm.webView.Enabled = false;
                                Global.Instance.mainForm.CloseMOSB();
                            }
                        }
                        dataSet.Dispose();
                    }
                    xmlFile.Close();
                }
                catch (Exception e)
                {
                    ErrorLogging.WriteErrorLog(e);
                }
            }
        }

        /// <summary>
        /// Forwards every evidence setting unchanged to EvidenceHandler on the UI thread;
        /// startEvidenceCapture and stopEvidenceCapture below act on the session it sets up.
        /// </summary>
        public void initEvidence(string candidateCode, long eventID, long paperID, string evidenceFor, int screenShotCaptureInterval, string venueCode, string captureScreenShot, long candidateID, long examvenueID)
        {

            Global.Instance.mainForm.InvokeOnUiThreadIfRequired(() => {
                EvidenceHandler.Instance.initEvidence(candidateCode, eventID, paperID, evidenceFor, screenShotCaptureInterval, venueCode, captureScreenShot, candidateID, examvenueID);
            });
        }
        /// <summary>
        /// Accepts the recording parameters but only shows an "unsupported" error on the UI thread.
        /// </summary>
        public void showRIFORMRecordingWindow(bool windowForInstruction, string recordingFileName, int recordingTime, string recordingMode, string question)
        {
            Global.Instance.mainForm.InvokeOnUiThreadIfRequired(() => {
                System.Windows.Forms.MessageBox.Show(Global.Instance.mainForm, "This is not supported!", "Unsupported Action", MessageBoxButtons.OK, MessageBoxIcon.Error);
            });
        }

        public void startEvidenceCapture()
        {
            Global.Instance.mainForm.InvokeOnUiThreadIfRequired(() => {
                EvidenceHandler.Instance.startEvidence();
            });
        }

        public void stopEvidenceCapture()
        {
            Global.Instance.mainForm.InvokeOnUiThreadIfRequired(() => {
                EvidenceHandler.Instance.stopEvidence(false);
            });
        }

        /// <summary>
        /// Used only in offline mode: it restores the default configuration and then reapplies
        /// restricted access from the default guided-access setting.
        /// </summary>
        public void loadDefaultConfig()
        {
            if (Global.Instance.isOfflineModeSelected)
            {
                Global.Instance.mainForm.InvokeOnUiThreadIfRequired(() => {
                    ApplicationConfiguration.Instance.loadDefaultConfig();
                    ApplicationConfiguration.Instance.RestrictedAccess(ApplicationConfiguration.Instance.getConfigSetting<bool>(ApplicationConfiguration.ConfigKey.guidedAccessReq), false);
                });
            }
        }

        /// <summary>
        /// True only for a 200 OK status. GetResponse throws on many HTTP errors and network
        /// failures, and nothing here catches it.
        /// </summary>
        public bool checkOESServerAddress(string serverUrl)
        {
            using (System.Net.HttpWebResponse response = (System.Net.HttpWebResponse)((System.Net.HttpWebRequest)System.Net.WebRequest.Create(serverUrl)).GetResponse())
            if (response.StatusCode == HttpStatusCode.OK)
            {
                return true;
            }
            else
            {
                return false;
            }
        }

        /// <summary>
        /// Returns the last BANDWIDTH value once the asynchronous response has been handled, and 0
        /// if any request step throws. The wait blocks the calling thread until
        /// ConnectionResponseCallback finishes.
        /// </summary>
        public double checkOESServerConnection(string serverUrl)
        {
            try
            {
                System.Net.HttpWebRequest request = (System.Net.HttpWebRequest)System.Net.WebRequest.Create(serverUrl);
                System.Net.HttpWebResponse response = (System.Net.HttpWebResponse)request.GetResponse();
                IAsyncResult r = (IAsyncResult)request.BeginGetResponse(new AsyncCallback(ConnectionResponseCallback), request);
                r.AsyncWaitHandle.WaitOne();
                if (r.IsCompleted)
                {
                    return BANDWIDTH;
                }
            }
            catch
            {
                return 0;
            }

            return BANDWIDTH;
        }

        /// <summary>
        /// Reads up to 1024 blocks of at most 1024 bytes each, so at most 1 MiB, and times the
        /// reads. For example, 1,048,576 bytes in 2000 ms gives 8,388,608 bits / 2 s / 1,048,576 =
        /// 4.0. If the elapsed time is zero, 3 is stored.
        /// </summary>
        private void ConnectionResponseCallback(IAsyncResult asynchronousResult)
        {
            try
            {
                System.Net.HttpWebRequest request = (System.Net.HttpWebRequest)asynchronousResult.AsyncState;
                System.Net.HttpWebResponse response = (System.Net.HttpWebResponse)request.GetResponse();
                Stream streamResponse = response.GetResponseStream();
                byte[] byteBuffer = new byte[1024];
                long size = 0;
                DateTime startTime = DateTime.Now;
                for (int i = 0; i < 1024; i++)
                {
                    int read = streamResponse.Read(byteBuffer, 0, 1024);
                    if (read <= 0)
                        break;
                    size += read;
                    double sizeInMb = (double)size / 1048576.0;
                }
                TimeSpan T = DateTime.Now - startTime;
                if (T.TotalMilliseconds > 0)
                {
                    BANDWIDTH = Math.Round((size * 8.0) / ((double)T.TotalMilliseconds / 1000.0) / 1048576.0, 2);
                }
                else
                {
                    BANDWIDTH = 3;
                }

                System.Net.HttpWebResponse endResponse = (System.Net.HttpWebResponse)request.EndGetResponse(asynchronousResult);
                response.Close();
            }
            catch (Exception e)
            {
                ErrorLogging.WriteErrorLog(e);
            }
        }

        /// <summary>
        /// Returns true as soon as the update check has been scheduled on the UI thread, not when
        /// it has finished. The handler subscribed here starts the download when the update server
        /// reports a newer version.
        /// </summary>
        public bool checkApplicationUpdates()
        {
            try
            {
                Global.Instance.mainForm.InvokeOnUiThread(async () => {
                    AutoUpdater.CheckForUpdateEvent += AutoUpdaterOnCheckForUpdateEvent_ForLocalInstance;
                    AutoUpdater.Start(ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.OESURL) + "examClient/get", ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.OESURL));
                });

                return true;
            }
            catch (Exception e)
            {
                ErrorLogging.WriteErrorLog(e);
                return false;
            }
        }

        /// <summary>
        /// A null argument or "no update available" does nothing, and exceptions are only logged.
        /// </summary>
        private void AutoUpdaterOnCheckForUpdateEvent_ForLocalInstance(UpdateInfoEventArgs args)
        {
            try
            {
                if (args != null)
                {
                    if (args.IsUpdateAvailable)
                    {
                        Global.Instance.mainForm.InvokeOnUiThread(async () => {
                            AutoUpdater.DownloadUpdate();
                        });
                    }
                }
            }
            catch (Exception e)
            {
                ErrorLogging.WriteErrorLog(e);
            }
        }

        /// <summary>
        /// True when at least one video input device is listed; checkMicrophoneAvailability does
        /// the same for audio inputs.
        /// </summary>
        public bool checkWebcamAvailability()
        {
            if (EvidenceLibrary.Instance.AvailableVideoInputDevices.Count < 1)
            {
                return false;
            }
            else
            {
                return true;
            }
        }

        public bool checkMicrophoneAvailability()
        {
            if (EvidenceLibrary.Instance.AvailableAudioInputDevices.Count < 1)
            {
                return false;
            }
            else
            {
                return true;
            }
        }

        /// <summary>
        /// Integer division turns bytes into whole MiB on the drive holding the application. For
        /// example, 104,857,599 bytes gives 99, which is under 100 and returns false. Errors also
        /// return false.
        /// </summary>
        public bool checkEvidenceStorage()
        {
            try
            {
                DriveInfo driveInfo = new DriveInfo(Application.StartupPath);
                if ((driveInfo.AvailableFreeSpace / 1024 / 1024) < 100)
                {
                    return false;
                }
                else
                {
                    return true;
                }
            }
            catch (Exception e)
            {
                ErrorLogging.WriteErrorLog(e);
                return false;
            }
        }

        public string checkOS()
        {
            try
            {
                return Environment.OSVersion.VersionString;
            }
            catch (Exception e)
            {
                ErrorLogging.WriteErrorLog(e);
                return null;
            }
        }

        /// <summary>
        /// Reads the Windows "Available MBytes" memory counter and adds an Mb suffix, for example
        /// "2048Mb".
        /// </summary>
        public string checkAvailableRAM()
        {
            PerformanceCounter myPerformanceCounter = new PerformanceCounter("Memory", "Available MBytes");
            return myPerformanceCounter.NextValue().ToString() + "Mb";
        }

        public string checkDOTNetAvailability()
        {
            return clsSystemCheck.checkDOTNetAvailability();
        }

        /// <summary>
        /// More than one monitor shows a refusal on the UI thread. Otherwise an OK message is shown
        /// directly.
        /// </summary>
        public void countofMonitors()
        {

            if (MonitorHelper.GetMonitorCount() > 1)
            {
                Global.Instance.mainForm.InvokeOnUiThreadIfRequired(() =>
                {
                    System.Windows.Forms.MessageBox.Show(Global.Instance.mainForm, "Since the count of attached monitors is : " + MonitorHelper.GetMonitorCount().ToString() + " .Hence you are not allowed to go further");
                });
            }
            else
            {
                System.Windows.Forms.MessageBox.Show(Global.Instance.mainForm, "OK. Version .");
            }
        }

        /// <summary>
        /// Returns 0 if the monitor count cannot be read, after telling the user and logging the
        /// error.
        /// </summary>
        public int getCountofPhysicalMonitors()
        {
            int count = 0;

            try
            {
                count = MonitorHelper.GetMonitorCount();
            }
            catch (Exception e)
            {
                System.Windows.Forms.MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                ErrorLogging.WriteErrorLog(e);
            }
            return count;
        }

        /// <summary>
        /// Returns false when the main form is missing or disposed. Otherwise it applies the
        /// affinity on the UI thread, using a synchronous Invoke so that the Win32 result reaches
        /// the caller. Exceptions are logged and also give false.
        /// </summary>
        public bool RemoteScreenProtect(bool protect)
        {
            SBMainForm winForm = Global.Instance.mainForm;
            if (winForm == null || winForm.IsDisposed)
            {
                return false;
            }

            try
            {
                if (!winForm.InvokeRequired)
                    return ApplyDisplayAffinity(winForm, protect);

                return (bool)winForm.Invoke(new Func<bool>(() =>
                {
                    return ApplyDisplayAffinity(winForm, protect);
                }));
            }
            catch (Exception e)
            {
                EvidenceRepository.ErrorLogging.WriteErrorLog(e);
                return false;
            }
        }

        private bool ApplyDisplayAffinity(Form winForm, bool protect)
        {
            if (winForm.IsDisposed) return false;
            // Protecting uses WDA_MONITOR and unprotecting uses WDA_NONE.
            uint flag = protect ? WDA_MONITOR : WDA_NONE;
            return SetWindowDisplayAffinity(winForm.Handle, flag);
        }

        public void setExamUrl()
        {
            Uri OESRawUrl = new Uri(Global.Instance.mainForm.webView.Address);
            string OESUrl = OESRawUrl.AbsoluteUri;
            if (OESUrl.Contains("login/eventSelection"))
            {
                OESUrl = OESUrl.Substring(0, OESUrl.IndexOf("login/eventSelection"));
                clsProperty.setProperty("OESNavigateURL", OESUrl);
                ApplicationConfiguration.Instance.setConfigSetting<string>(ApplicationConfiguration.ConfigKey.OESURL, OESUrl);
            }

        }
        /// <summary>
        /// Does nothing if there is no main form. Otherwise, on the UI thread, it hides the form,
        /// closes DevTools, pumps messages, shuts down CEF, resets restricted access and sets
        /// appCloseFlg before closing the form. Failures are logged and shown with a localized
        /// message.
        /// </summary>
        public void callForCloseERALoginBrowser()
        {
            Global.Instance.mainForm?.Invoke(new Action(async () =>
            {
                try
                {
                    Global.Instance.mainForm.Visible = false;

                    if (Global.Instance.mainForm.webView != null && Global.Instance.mainForm.webView.IsBrowserInitialized)
                    {
                        Global.Instance.mainForm.webView.GetBrowserHost()?.CloseDevTools();
                        Application.DoEvents();
                    }

                    Cef.Shutdown();
                    //Before Cef.Shutdown() is complete, Windows might release the Porcess_Affinity back to full core access.
                    //To ensure that it is done properly, we need to apply the Affinity after ShutDown call.

                    ApplicationConfiguration.Instance.RestrictedAccess(false, true);
                    Global.Instance.appCloseFlg = true;
                    Global.Instance.mainForm.Close();
                }
                catch (Exception e)
                {
                    ErrorLogging.WriteErrorLog(e);
                    Global.Instance.ShowMessageBox(clsLocalization.getResource("ResErrorInClosingApp"), Global.Instance.mainForm);
                }
            }));
        }
        /// <summary>
        /// Builds the parameters on the calling thread, then opens the typing test with them on the
        /// UI thread; startPracticalTest does the same for the practical test.
        /// </summary>
        public void startTypeingTest(string url)
        {
            Dictionary<string, object> list = testValues(url);

            Global.Instance.mainForm.InvokeOnUiThreadIfRequired(() => {
                Global.Instance.mainForm.openTypingTest(list);
            });
        }

        public void startPracticalTest(string url)
        {
            Dictionary<string, object> list = testValues(url);

            Global.Instance.mainForm.InvokeOnUiThreadIfRequired(() => {
                Global.Instance.mainForm.openPracticalTest(list);
            });
        }

        /// <summary>
        /// The query values of the page's address and the exam server's address (OESUrl), as the
        /// opened test reads them.
        /// </summary>
        private static Dictionary<string, object> testValues(string url)
        {
            // Every query pair needs an "=", and keys must not repeat. A pair without "=" or an
            // empty query makes [1] throw, and a duplicate key makes Add throw. Values stay as
            // escaped text. For example, ?a=1&b=2 gives a="1", b="2" plus OESUrl.
            Uri uri = new Uri(url);
            Dictionary<string, object> list = new Dictionary<string, object>();
            foreach (var x in uri.Query.Replace("?", "").Split('&'))
            {
                list.Add(x.Split('=')[0], x.Split('=')[1]);
            }
            list.Add("OESUrl", ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.OESURL));
            return list;
        }

        public void setWaterMarkUserName(string user)
        {
            // Applies only when watermark forms exist and the isWaterMarkRequired setting converts
            // to true. Null or disposed forms are skipped.
            if (Program.WatermarkForms != null && Convert.ToBoolean(isWaterMarkRequired))
            {
                foreach (WatermarkForFullExamSystem IDS in Program.WatermarkForms)
                {
                    if (IDS != null && !IDS.IsDisposed)
                    {
                        IDS.SetWatermarkText(user);
                    }
                }
            }
        }

        public void resetWaterMark()
        {
            setWaterMarkUserName("ExamLive");
        }

        /// <summary>
        /// Returns the camera list JSON already stored in Global and does no device query here.
        /// </summary>
        public string getCameraList()
        {
            return Global.Instance.cameraListJson;
        }
    }
}
