using CefSharp;
using System;
using System.IO;

namespace Secure_Browser_CS_Version
{
    /// <summary>
    /// Saves downloads into the user's Downloads folder and shows the download icon of the main
    /// window while one runs.
    /// </summary>
    public class DownloadHandler : IDownloadHandler
    {
        /// <summary>
        /// Percent done, or "-1" while the size is unknown.
        /// </summary>
        public string currentDownloadPercent = "-1";
        public string currentDownloadingFileName = string.Empty;

        public void OnBeforeDownload(IWebBrowser chromiumWebBrowser, IBrowser browser, DownloadItem downloadItem, IBeforeDownloadCallback callback)
        {
            currentDownloadingFileName = downloadItem.SuggestedFileName;
            using (callback)
            {
                callback.Continue(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "Downloads", downloadItem.SuggestedFileName), false);
            }
            Global.Instance.mainForm.InvokeOnUiThreadIfRequired(() => Global.Instance.mainForm.picDownload.Visible = true);
        }

        public void OnDownloadUpdated(IWebBrowser chromiumWebBrowser, IBrowser browser, DownloadItem downloadItem, IDownloadItemCallback callback)
        {
            currentDownloadPercent = downloadItem.PercentComplete.ToString();
            if (downloadItem.IsComplete || downloadItem.IsCancelled)
            {
                Global.Instance.mainForm.InvokeOnUiThreadIfRequired(() => Global.Instance.mainForm.picDownload.Visible = false);
            }
        }
    }
}
