using System.Windows.Forms;

namespace Secure_Browser_CS_Version
{
    /// <summary>
    /// While a practical runs, brings the watermark windows back in front of the windows the
    /// practical opens, every second.
    /// </summary>
    public class ForegroundWatcher
    {
        private readonly Timer watchTimer = new Timer { Interval = 1000 };

        public bool EnablePracticalWatermark { get; set; }

        public ForegroundWatcher()
        {
            watchTimer.Tick += (sender, e) =>
            {
                if (EnablePracticalWatermark)
                {
                    foreach (WatermarkForFullExamSystem form in Program.WatermarkForms)
                    {
                        if (!form.IsDisposed && form.Visible)
                        {
                            form.TopMost = true;
                            form.BringToFront();
                        }
                    }
                }
            };
            watchTimer.Start();
        }
    }
}
