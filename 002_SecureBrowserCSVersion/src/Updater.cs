/*
 * Runs an application update check through the AutoUpdater library and reacts to its result for an
 * owner form. checkIsUpdateAvailable shows the shared loading form, registers the result handler
 * and starts the check against clsGetSettings.UpdaterUrl. When an update is found, the handler
 * hides the UI, sets Global.Instance.appCloseFlg, shuts down CEF and downloads the update;
 * otherwise it only hides the loading form and modal background. All UI work goes through
 * InvokeOnUiThreadIfRequired, and an unexpected handler error shows a stop message and then calls
 * the optional close action.
 */
using System;
using System.Linq;
using System.Management;
using System.Net.NetworkInformation;
using System.Reflection;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Windows.Forms;
using UpdaterDotNET;
using CefSharp.WinForms;
using CefSharp;

namespace Secure_Browser_CS_Version
{
    /// <summary>
    /// This class performs the Updater functionality
    /// </summary>
    public class Updater
    {
        /// <summary>
        /// Used both to marshal UI work and as the message box owner; it may be null, and then UI
        /// actions run on the calling thread.
        /// </summary>
        private readonly Form _ownerForm;
        /// <summary>
        /// Optional callback run after the fatal error message; when it is null, the handler only
        /// shows the message.
        /// </summary>
        private readonly Action _closeAction;

        /// <summary>
        /// Updater constructor
        /// </summary>
        public Updater(Form ownerForm, Action closeAction = null)
        {
            _ownerForm = ownerForm;
            _closeAction = closeAction;
        }

        /// <summary>
        /// Runs the action directly when there is no usable form handle (null, disposed or not yet
        /// created). Otherwise, when called off the UI thread, it queues the action with
        /// BeginInvoke, so the caller does not wait for queued work.
        /// </summary>
        private void InvokeOnUiThreadIfRequired(Action action)
        {
            try
            {
                if (_ownerForm == null || _ownerForm.IsDisposed)
                {
                    action();
                    return;
                }

                if (!_ownerForm.IsHandleCreated)
                {
                    action();
                    return;
                }

                if (_ownerForm.InvokeRequired)
                {
                    // This call is asynchronous: in the update-available path, Cef.Shutdown and
                    // DownloadUpdate can run before this queued hide-and-flag code does.
                    _ownerForm.BeginInvoke(action);
                }
                else
                {
                    action();
                }
            }
            catch (ObjectDisposedException)
            {
                // App already closing - skip UI invoke
            }
            catch (InvalidOperationException)
            {
                // BeginInvoke not allowed (window handle lost or closing) - skip UI invoke
            }
            catch (Exception ex)
            {
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }

        /// <summary>
        /// Check if an update is available or not
        /// </summary>
        public void checkIsUpdateAvailable()
        {
            try
            {
                InvokeOnUiThreadIfRequired(() =>
                {
                    frmloading.Instance.lblHeader.Text = "Please Wait..";
                    frmloading.Instance.lblMsg.Text = "Checking for application update.";
                    frmloading.Instance.Show(_ownerForm);
                });

                AutoUpdater.assembly = System.Reflection.Assembly.GetExecutingAssembly(); //to execute the updater library from the executable assembly not in the library assembly.
                // Removing the handler before adding it keeps one subscription of this instance's
                // handler, so repeated checks on the same Updater don't run the handler more than
                // once per result.
                AutoUpdater.CheckForUpdateEvent -= new AutoUpdater.CheckForUpdateEventHandler(AutoUpdaterOnCheckForUpdateEvent_ForLocalInstance);
                AutoUpdater.CheckForUpdateEvent += new AutoUpdater.CheckForUpdateEventHandler(AutoUpdaterOnCheckForUpdateEvent_ForLocalInstance);
                AutoUpdater.Start(clsGetSettings.UpdaterUrl + "/updater", clsGetSettings.UpdaterUrl);
            }
            catch (Exception ex)
            {
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }//checkIsUpdateAvailable()  ends here.

        /// <summary>
        /// Event Handler for Updater.
        /// </summary>
        /// <param name="args"></param>
        public void AutoUpdaterOnCheckForUpdateEvent_ForLocalInstance(UpdateInfoEventArgs args)
        {
            try
            {
                // A null args is treated as a failed connection: the loading UI is hidden, the
                // failure is logged and no update is attempted.
                if (args != null)
                {
                    if (args.IsUpdateAvailable)
                    {
                        InvokeOnUiThreadIfRequired(() =>
                        {
                            if (_ownerForm != null && !_ownerForm.IsDisposed)
                            {
                                _ownerForm.Visible = false;
                            }

                            modalBackground.hide();
                            frmloading.Instance.Hide();
                            Global.Instance.appCloseFlg = true;
                        });

                        // Kept in its own try so that a failing CEF shutdown is only logged and
                        // the download call still runs.
                        try
                        {
                            Cef.Shutdown();
                        }
                        catch (Exception ex)
                        {
                            EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
                        }
                        AutoUpdater.DownloadUpdate();
                    }
                    else
                    {
                        InvokeOnUiThreadIfRequired(() =>
                        {
                            frmloading.Instance.Hide();
                            modalBackground.hide();
                        });
                    }
                }
                else
                {
                    InvokeOnUiThreadIfRequired(() =>
                    {
                        frmloading.Instance.Hide();
                        EvidenceRepository.ErrorLogging.WriteErrorLog("Unable to connect to the Secured Browser Updater.");
                        modalBackground.hide();
                        //Require the updater service is unavailable or the LIVE URL is down or Incorrect Updater Settings
                    });
                }
            }
            catch (Exception ex)
            {
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
                // Any other error in the handler is fatal: after the user confirms the stop
                // message, the close action is invoked if one was given.
                InvokeOnUiThreadIfRequired(() =>
                {
                    MessageBox.Show(_ownerForm,
                        "Error Code: 500 An error occured while checking update. Exam Client will be closed after clicking Ok button.",
                        "",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Stop);
                    _closeAction?.Invoke();
                });
            }
        }//AutoUpdaterOnCheckForUpdateEvent_ForLocalInstance() ends here.
    }
}
