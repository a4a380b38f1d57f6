// Stand-in for the update library UpdaterDotNET (AutoUpdater). It fetches the update information
// (<item><version/><url/></item>) from the address it is given, compares the version with the
// program's, and raises CheckForUpdateEvent on a worker thread (null when the address cannot be read).
// DownloadUpdate fetches the installer named by the information (a url relative to the base address
// is taken below it) into the temp folder; it installs nothing.
using System;
using System.IO;
using System.Net;
using System.Reflection;
using System.Threading;
using System.Xml;

namespace UpdaterDotNET
{
    public class UpdateInfoEventArgs : EventArgs
    {
        public bool IsUpdateAvailable { get; set; }
        public string CurrentVersion { get; set; }
        public string DownloadURL { get; set; }
    }

    public static class AutoUpdater
    {
        public delegate void CheckForUpdateEventHandler(UpdateInfoEventArgs args);

        public static event CheckForUpdateEventHandler CheckForUpdateEvent;

        public static Assembly assembly;

        private static UpdateInfoEventArgs lastInfo;

        public static void Start(string appCastUrl, string baseUrl)
        {
            new Thread(() =>
            {
                UpdateInfoEventArgs args = null;
                try
                {
                    var xml = new XmlDocument();
                    using (var client = new WebClient())
                        xml.LoadXml(client.DownloadString(appCastUrl));
                    var installed = (assembly ?? Assembly.GetEntryAssembly()).GetName().Version;
                    var current = xml.SelectSingleNode("//item/version")?.InnerText?.Trim();
                    var url = xml.SelectSingleNode("//item/url")?.InnerText?.Trim();
                    args = new UpdateInfoEventArgs
                    {
                        CurrentVersion = current,
                        DownloadURL = url == null ? null : new Uri(new Uri(baseUrl.TrimEnd('/') + "/"), url).ToString(),
                        IsUpdateAvailable = current != null && new Version(current) > installed
                    };
                }
                catch (Exception)
                {
                    args = null;
                }
                lastInfo = args;
                CheckForUpdateEvent?.Invoke(args);
            }) { IsBackground = true }.Start();
        }

        public static bool DownloadUpdate()
        {
            if (lastInfo?.DownloadURL == null)
                return false;
            var target = Path.Combine(Path.GetTempPath(), Path.GetFileName(new Uri(lastInfo.DownloadURL).LocalPath));
            using (var client = new WebClient())
                client.DownloadFile(lastInfo.DownloadURL, target);
            return true;
        }
    }
}
