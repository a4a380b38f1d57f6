using CefSharp;
using CefSharp.WinForms;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;

namespace Secure_Browser_CS_Version
{
    static class Program
    {
        /// <summary>
        /// The watermark windows over each screen, when the watermark is required.
        /// </summary>
        public static List<WatermarkForFullExamSystem> WatermarkForms;

        /// <summary>
        /// Keeps the watermark above the practical tools, when the watermark is required.
        /// </summary>
        public static ForegroundWatcher ForegroundWatcher;

        /// <summary>
        /// Starts the browser. The arguments are key=value pairs; "url" is the exam server's
        /// address.
        /// </summary>
        [STAThread]
        static void Main(string[] args)
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);

            foreach (string arg in args)
            {
                int separator = arg.IndexOf('=');
                if (separator > 0)
                {
                    Global.Instance.cmdArgs[arg.Substring(0, separator)] = arg.Substring(separator + 1);
                }
            }
            Global.Instance.eraParameters = Global.Instance.cmdArgs;

            Global.Instance.createReg();
            ApplicationConfiguration.Instance.loadDefaultConfig();

            // The page calls the bound "js" object synchronously.
            CefSharpSettings.WcfEnabled = true;
            Cef.Initialize(new CefSettings { CachePath = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) + "\\" + "cache" });

            if (Convert.ToBoolean(clsGetSettings.isWaterMarkRequired))
            {
                WatermarkForms = Screen.AllScreens.Select(screen => new WatermarkForFullExamSystem(screen)).ToList();
                WatermarkForms.ForEach(form => form.Show());
                ForegroundWatcher = new ForegroundWatcher();
            }

            if (Convert.ToBoolean(Convert.ToInt16(clsGetSettings.isSystemCheckRequired)))
            {
                Application.Run(new SystemCheck());
            }
            else
            {
                Application.Run(new SBMainForm());
            }
        }
    }
}
