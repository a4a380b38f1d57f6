using EvidenceRepository;
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Windows.Forms;

namespace Secure_Browser_CS_Version
{
    /// <summary>
    /// Captures the candidate's screen as evidence while an exam runs, at the interval the exam
    /// page gives, into the Evidence folder from which startUploadProcess sends the files.
    /// </summary>
    public class EvidenceHandler
    {
        public static EvidenceHandler Instance { get; } = new EvidenceHandler();

        public static string EvidenceFolder
        {
            get { return Path.Combine(clsApplicationSettings.GetApplicationPath(), "Evidence"); }
        }

        private readonly Timer captureTimer = new Timer();
        private string fileNamePrefix;
        private bool captureScreenShot;

        private EvidenceHandler()
        {
            captureTimer.Tick += (sender, e) => captureEvidence();
        }

        public void initEvidence(string candidateCode, long eventID, long paperID, string evidenceFor, int screenShotCaptureInterval, string venueCode, string captureScreenShot, long candidateID, long examvenueID)
        {
            fileNamePrefix = string.Join("_", venueCode, eventID, paperID, candidateCode, candidateID, examvenueID, evidenceFor);
            this.captureScreenShot = Convert.ToBoolean(captureScreenShot);
            captureTimer.Interval = Math.Max(1, screenShotCaptureInterval) * 1000;
        }

        public void startEvidence()
        {
            if (captureScreenShot)
            {
                captureTimer.Start();
            }
        }

        /// <summary>
        /// Stops capturing; a last capture is taken when asked for.
        /// </summary>
        public void stopEvidence(bool captureLast)
        {
            captureTimer.Stop();
            if (captureLast && captureScreenShot)
            {
                captureEvidence();
            }
        }

        private void captureEvidence()
        {
            try
            {
                Directory.CreateDirectory(EvidenceFolder);
                Rectangle bounds = SystemInformation.VirtualScreen;
                using (Bitmap screen = new Bitmap(bounds.Width, bounds.Height))
                {
                    using (Graphics graphics = Graphics.FromImage(screen))
                    {
                        graphics.CopyFromScreen(bounds.Location, Point.Empty, bounds.Size);
                    }
                    screen.Save(Path.Combine(EvidenceFolder, fileNamePrefix + "_" + DateTime.Now.ToString("yyyyMMddHHmmss") + ".jpg"), ImageFormat.Jpeg);
                }
            }
            catch (Exception ex)
            {
                ErrorLogging.WriteErrorLog(ex);
            }
        }
    }
}
