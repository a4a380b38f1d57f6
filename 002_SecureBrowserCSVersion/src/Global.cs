/*
 * Holds application-wide state that forms share through the single static instance returned by
 * Instance. That state includes the main and system-check forms, mode flags, venue code, camera
 * data, command-line arguments and the current URL. It also seeds default settings under a
 * machine-wide registry key named after the assembly. Message boxes switch to right-to-left layout
 * when the configured localization is "ar-SA". Startup code must fill cmdArgs before the registry
 * defaults are written, because the "url" argument is required there.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Reflection;
using System.Security.Cryptography;
using Microsoft.Win32;

namespace Secure_Browser_CS_Version
{
	public class Global
	{
		public SBMainForm mainForm;
		public SystemCheck sysCheckForm;
		public bool appCloseFlg;
		public readonly bool debugMode;

		/// <summary>
		/// Registry path under HKLM whose last segment is the executing assembly's name, so
		/// renaming the assembly changes where settings are read and written.
		/// </summary>
		public readonly string baseKey = "SOFTWARE\\CYRIRIO\\" + Assembly.GetExecutingAssembly().GetName().Name;

		public string venueCode;
		public bool isOnlineModeSelected;
		public bool isOfflineModeSelected;
		public bool isERALoaded;
		public bool isOESLoaded;
		internal bool isRIFORMaudioChk = false;
		internal bool isRIFORMvideoChk = false;
		internal int camIndex;
		internal int eventId;
		internal List<String> blockedAppsDescriptionKeyword = new List<string>() { "Ammyy", "AnyDesk", "TeamViewer", "Firefox", "Google Chrome", "Internet Explorer", "Skype" };
		public Dictionary<string, string> cmdArgs = new Dictionary<string, string>();
		public Dictionary<string, string> eraParameters = new Dictionary<string, string>();
		public List<string> cameraList;
		public string cameraListJson;

		string _currentURL;
		public string currentURL {
			get {
				return _currentURL;
			}
			set {
				if (!value.EndsWith("/")) {
					this._currentURL = value + "/";
				} else {
					this._currentURL = value;
				}
			}

		}
		/// <summary>
		/// Write Regital setting for Browser.
		/// </summary>
		internal void WriteApplicationDefaultConfig()
		{
			RegistryWriter();
		}

		internal bool camProbMsgDntShow = false;

		/// <summary>
		/// Opens the existing base key for writing rather than creating it, so the key must already
		/// exist, which createReg ensures on a fresh machine. Without a "url" command-line argument
		/// it shows a message, deletes the whole key tree (including the two values already
		/// written) and ends the process.
		/// </summary>
		void RegistryWriter()
		{
			RegistryKey baseRegistryKey = Registry.LocalMachine.OpenSubKey(Global.Instance.baseKey, true);
			baseRegistryKey.SetValue("PasswordOnClose", "false");
			baseRegistryKey.SetValue("OESportAppName", ":2020/OES/");
			if (Global.Instance.cmdArgs.ContainsKey("url"))
			{
				baseRegistryKey.SetValue("RegUI", "embedOES");
				baseRegistryKey.SetValue("OESNavigateURL", Global.Instance.cmdArgs["url"]);
			}
			else
			{
				MessageBox.Show("Navigation URL is not found in startup argument.");
				Registry.LocalMachine.DeleteSubKeyTree(Global.Instance.baseKey, false);
				System.Environment.Exit(0);
			}
			// Resets the stored venue code and ERA navigation URL on every call, so earlier
			// registration results are overwritten.
			baseRegistryKey.SetValue("OESVenueCode", "");
			baseRegistryKey.SetValue("localization", "en-US");
			baseRegistryKey.SetValue("debuggingSubProcess", "False");
			baseRegistryKey.SetValue("ERAportAppName", ":2020/ERA/");
			baseRegistryKey.SetValue("ERANavigateURL", "");
			baseRegistryKey.SetValue("guidedAccessReq", "false");
			baseRegistryKey.SetValue("Version", Assembly.GetExecutingAssembly().GetName().Version);
			baseRegistryKey.SetValue("dKey", "1", RegistryValueKind.DWord);
			baseRegistryKey.Flush();
			baseRegistryKey.Close();
			baseRegistryKey.Dispose();
		}

		/// <summary>
		/// Writes defaults only when the base key is absent, so values from an earlier run are
		/// kept; the key is created first because RegistryWriter only opens it.
		/// </summary>
		public void createReg()
		{
			if (Registry.LocalMachine.OpenSubKey(Global.Instance.baseKey) == null)
			{
				RegistryKey baseRegistryKey = Registry.LocalMachine.CreateSubKey(Global.Instance.baseKey);
				RegistryWriter();
				baseRegistryKey.Close();
				baseRegistryKey.Dispose();
			}
		}

		/// <summary>
		/// Created once at type initialisation; the public constructor still allows separate
		/// instances that do not share this state.
		/// </summary>
		private static Global instance = new Global();

		public Global() { }

		public static Global Instance
		{
			get
			{
				lock (instance)
				{
					if (instance == null)
					{
						instance = new Global();
					}
				}
				return instance;
			}
		}

		/// <summary>
		/// Show message box.
		/// </summary>
		/// <param name="message">Message.</param>
		/// <param name="owner">frmform which need to show the popup.</param>
		public void ShowMessageBox(string message, IWin32Window owner)
		{
			// Any localization value other than "ar-SA" gets the left-to-right message box.
			if (ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.examClientLocalization).Equals("ar-SA"))
			{
				MessageBox.Show(owner, message, "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign | MessageBoxOptions.RtlReading);
			}
			else
			{
				MessageBox.Show(owner, message, "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1);
			}
		}

		public void logError(Exception ex)
		{
			EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
		}
	}
}
