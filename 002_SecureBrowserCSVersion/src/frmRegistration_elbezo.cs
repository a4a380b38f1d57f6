/*
 * A registration form collects an ERA server name or IP address, plus an OES one revealed by
 * "Advance Settings", and checks both over HTTP on a background worker. btnAuth_Click validates
 * the input, rewrites registry defaults through Global, reloads configuration and starts
 * AuthBackgroundWorker. Auth_Worker probes ERA with a GET and OES with a POST, stores navigation
 * URLs and the venue code through clsProperty, and marshals control updates to the UI thread. On
 * success Auth_WorkerCompleted calls btnStartERA_Click, which sets the shared Global flags and URL
 * and closes with OK. FormClosing then applies mode-specific steps and requests cancellation of a
 * running worker.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Windows.Forms;
using System.Xml;
using System.ComponentModel;
using EvidenceRepository;

namespace Secure_Browser_CS_Version
{
	public partial class frmRegistration_elbezo : Form
	{
		/// <summary>
		/// Overrides the designer's size and top-most setting and replaces the placeholder failure
		/// texts; the worker is built here, so its handlers are attached once per form instance.
		/// </summary>
		public frmRegistration_elbezo() {
			InitializeComponent();
			gbReg.VisibleChanged += new EventHandler(gbReg_VisibleChanged);
			Width = 456;
			Height = 332;
			TopMost = false;
			lblOESAuthFail.Text = "◉ Connection with OES server could not be established.";
			lblERAAuthFail.Text = "◉ Connection with ERA server could not be established.";
			this.AuthBackgroundWorker = new System.ComponentModel.BackgroundWorker();
			this.AuthBackgroundWorker.WorkerSupportsCancellation = true;
			this.AuthBackgroundWorker.DoWork += Auth_Worker;
			this.AuthBackgroundWorker.RunWorkerCompleted += Auth_WorkerCompleted;
			ControlBox = false;
			FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow;
		}


		/// <summary>
		/// Dropping WM_NCHITTEST means the window gets no hit-test result, so the user cannot drag
		/// or resize the tool window by its frame.
		/// </summary>
		protected override void WndProc(ref System.Windows.Forms.Message message) {
			//Listen for operating system messages
			switch (message.Msg) {
				case 0x0084/*NCHITTEST*/ :
					//Ignore messages that move or resize the window
					return;
			}
			base.WndProc(ref message);
		}

		void gbReg_VisibleChanged(object sender, EventArgs e) {
            ApplicationConfiguration.Instance.loadDefaultConfig();
            if (!ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.OESURL).Equals(string.Empty))
				txtOESIp.Text = new Uri(ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.OESURL)).Host;
			if (!ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.ERAUrl).Equals(string.Empty))
				txtERAIp.Text = new Uri(ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.ERAUrl)).Host;
		}

		/// <summary>
		/// Only the ERA field is shown and focused; OES inputs stay hidden until "Advance Settings"
		/// is clicked.
		/// </summary>
		void frmRegistration_Load(object sender, EventArgs e) {
			GetAllControls(this);
			lblCloseBrowser.Visible = false;
			lblOESIp.Visible = false;
			txtOESIp.Visible = false;
			pbOESAuth.Visible = false;
			txtERAIp.Select();
		}

		/// <summary>
		/// Greys a disabled box and clears either box whose configured URL is empty.
		/// </summary>
		void Ip_VisibleChanged(object sender, EventArgs e) {
			TextBox Ip = (TextBox)sender;
			if (!Ip.Enabled) {
				Ip.BackColor = System.Drawing.Color.FromArgb(209, 209, 209);
			} else {
				Ip.BackColor = System.Drawing.Color.White;
			}
			if (ApplicationConfiguration.Instance.getConfigSetting<String>(ApplicationConfiguration.ConfigKey.OESURL).Equals(string.Empty))
				txtOESIp.Clear();
			if (ApplicationConfiguration.Instance.getConfigSetting<String>(ApplicationConfiguration.ConfigKey.ERAUrl).Equals(string.Empty))
				txtERAIp.Clear();
		}

		/// <summary>
		/// isNext makes later checks skip after the first failure, so only one message appears. A
		/// blank OES box is filled from the ERA box, e.g. ERA "srv01" makes OES "srv01" too, so the
		/// OES check only fires when ERA is disabled and empty.
		/// </summary>
		void btnAuth_Click(object sender, EventArgs e) {
			bool isNext = true;
			lblOESAuthFail.Visible = false;
			lblERAAuthFail.Visible = false;
			if (isNext && txtERAIp.Enabled && txtERAIp.Text.Equals(string.Empty)) {
				Global.Instance.ShowMessageBox("Please enter ERA server name or IP address.", this);
				isNext = false;
			}
			if (isNext && !txtERAIp.Text.Equals(string.Empty) && txtOESIp.Text.Equals(string.Empty)) {
				txtOESIp.Text = txtERAIp.Text;
			}
			if (isNext && txtOESIp.Enabled && txtOESIp.Text.Equals(string.Empty)) {
				Global.Instance.ShowMessageBox("Please enter OES server name or IP address.", this);
				isNext = false;
			}
			if (isNext) {
				Global.Instance.WriteApplicationDefaultConfig();
				ApplicationConfiguration.Instance.loadDefaultConfig();
				AuthBackgroundWorker.RunWorkerAsync();
			}
		}

		void Pb_VisibleChanged(object sender, EventArgs e) {
			ProgressBar pb = (ProgressBar)sender;
			pb.Value = pb.Minimum;
		}

		/// <summary>
		/// Runs on the UI thread. Result is read only when Error is null, since reading it
		/// otherwise rethrows the worker's exception; success always continues into ERA mode.
		/// </summary>
		void Auth_WorkerCompleted(object sender, RunWorkerCompletedEventArgs e) {
			if (e.Error != null) {
				ErrorLogging.WriteErrorLog(e.Error);
				this.InvokeOnUiThreadIfRequired(() => { Global.Instance.ShowMessageBox(clsLocalization.getResource("ResIfExceptionCought"), this); });
			}
            if (e.Error == null && (bool)e.Result) {
				ApplicationConfiguration.Instance.loadDefaultConfig();
				gbReg.Visible = false;
				btnStartERA_Click(sender, e);
			}
		}

		/// <summary>
		/// Runs on the worker thread. Both failure flags start true and are cleared only inside
		/// UI-thread callbacks after a successful check, so an exception leaves them set. The
		/// finally block derives e.Result from the failure labels.
		/// </summary>
		void Auth_Worker(object sender, DoWorkEventArgs e) {
			HttpWebResponse myWebResponse = null;
			Stream responseStream = null;
			StreamReader readStream = null;
			bool isOESAuthFailed = true;
			bool isERAAuthFailed = true;
			try {
				this.InvokeOnUiThreadIfRequired(() => {
					txtOESIp.ReadOnly = true;
					txtERAIp.ReadOnly = true;
					btnAuth.Enabled = false;
				});
				if (txtERAIp.Enabled) {
					this.InvokeOnUiThreadIfRequired(() => {
						pbERAAuth.Visible = true;
						pbERAAuth.PerformStep();
					});
					string strURI = "http://" + txtERAIp.Text + clsProperty.getProperty("ERAportAppName");
					WebRequest webRequest = WebRequest.Create(strURI + "credentials/getcredentials");
					webRequest.Method = "GET";
					this.InvokeOnUiThreadIfRequired(() => {
						pbERAAuth.PerformStep();
					});
					myWebResponse = (HttpWebResponse)webRequest.GetResponse();
					this.InvokeOnUiThreadIfRequired(() => {
						pbERAAuth.PerformStep();
					});
					if (myWebResponse.StatusCode == HttpStatusCode.OK) {
						this.InvokeOnUiThreadIfRequired(() => {
							pbERAAuth.PerformStep();
						});
						clsProperty.setProperty("ERANavigateURL", strURI);
						this.InvokeOnUiThreadIfRequired(() => {
							pbERAAuth.PerformStep();
							isERAAuthFailed = false;
						});
					} else {
						this.InvokeOnUiThreadIfRequired(() => {
							MessageBox.Show(this, clsLocalization.getResource("ResIfERAResponceNotOK"));
						});
					}
				}
				// Closes the ERA response before the same variables are reused for the OES
				// request.
				if (responseStream != null)
					responseStream.Close();
				if (readStream != null)
					readStream.Close();
				if (myWebResponse != null)
					myWebResponse.Close();
				// txtOESIp stays Enabled while hidden, so OES is checked even when its field is
				// not shown; progress still goes to pbERAAuth.
				if (txtOESIp.Enabled) {
					this.InvokeOnUiThreadIfRequired(() => {
						pbERAAuth.PerformStep();
					});
					string strURI = "http://" + txtOESIp.Text + clsProperty.getProperty("OESportAppName");
					WebRequest webRequest = WebRequest.Create(strURI + "connectionParam/PostCon");
					webRequest.Method = "POST";
					webRequest.ContentType = "text/xml";
					this.InvokeOnUiThreadIfRequired(() => {
						pbERAAuth.PerformStep();
					});
					myWebResponse = (HttpWebResponse)webRequest.GetResponse();
					this.InvokeOnUiThreadIfRequired(() => {
						pbERAAuth.PerformStep();
					});
					if (myWebResponse.StatusCode == HttpStatusCode.OK) {
						responseStream = myWebResponse.GetResponseStream();
						readStream = new StreamReader(responseStream);
						string result = readStream.ReadToEnd();
						// A null XmlResolver stops external resources from being fetched while
						// parsing the server's reply.
						XmlDocument doc =
											new XmlDocument { XmlResolver = null }
											;
						doc.LoadXml(result);
						// Expects an entry whose key attribute is literally "*venueCode"; if none
						// matches, reading node[0] ends in an exception and the check fails.
						XmlNodeList node = doc.SelectNodes("/properties/entry[@key='*venueCode']");
						Global.Instance.venueCode = node[0].InnerText;
						this.InvokeOnUiThreadIfRequired(() => {
							pbERAAuth.PerformStep();
						});
						// An empty venue code leaves OES marked failed and stores no OES URL or
						// venue code.
						if (Global.Instance.venueCode != "") {
							clsProperty.setProperty("OESNavigateURL", strURI);
							clsProperty.setProperty("OESVenueCode", Global.Instance.venueCode);
							this.InvokeOnUiThreadIfRequired(() => {
								pbERAAuth.PerformStep();
								isOESAuthFailed = false;
								pbERAAuth.Visible = false;
							});
						}
					}
				}
			}catch(Exception exc) {
				throw exc;
			} finally {
				// Re-enables input and shows a failure label only for an enabled field whose check
				// did not succeed.
				this.InvokeOnUiThread(() => {
					txtOESIp.ReadOnly = false;
					txtERAIp.ReadOnly = false;
					btnAuth.Enabled = true;
					lblOESAuthFail.Visible = (txtOESIp.Enabled && isOESAuthFailed);
					lblERAAuthFail.Visible = (txtERAIp.Enabled && isERAAuthFailed);
					pbERAAuth.Visible = false;
					pbOESAuth.Visible = false;
				});
				// True only when neither label is visible: ERA success with an empty OES venue
				// code gives false, and the form stays open.
				e.Result = (lblOESAuthFail.Visible || lblERAAuthFail.Visible) ? false : true;
				if (responseStream != null)
					responseStream.Close();
				if (readStream != null)
					readStream.Close();
				if (myWebResponse != null)
					myWebResponse.Close();
			}
		}

		void lblCloseBrowser_Click(object sender, EventArgs e) {
			this.DialogResult = DialogResult.Cancel;
			this.Close();
		}

		/// <summary>
		/// The ERA path sets offline mode, so a successful registration takes the reload branch.
		/// CancelAsync only raises a cancellation request on the worker.
		/// </summary>
		void frmRegistration_FormClosing(object sender, FormClosingEventArgs e) {
			if (Global.Instance.isOfflineModeSelected && this.DialogResult == DialogResult.OK) {
				ApplicationConfiguration.Instance.loadDefaultConfig();
			}
			if (Global.Instance.isOnlineModeSelected && this.DialogResult == DialogResult.OK) {
				Global.Instance.currentURL = ApplicationConfiguration.Instance.getConfigSetting<String>(ApplicationConfiguration.ConfigKey.OESURL);
				ApplicationConfiguration.Instance.RestrictedAccess(ApplicationConfiguration.Instance.getConfigSetting<Boolean>(ApplicationConfiguration.ConfigKey.guidedAccessReq), false);
			}
			if (AuthBackgroundWorker.IsBusy)
				AuthBackgroundWorker.CancelAsync();
		}

		void btnStartOES_Click(object sender, EventArgs e) {
			Global.Instance.isOfflineModeSelected = true;
			Global.Instance.isOESLoaded = true;
			Global.Instance.currentURL = ApplicationConfiguration.Instance.getConfigSetting<String>(ApplicationConfiguration.ConfigKey.OESURL);
			this.DialogResult = DialogResult.OK;
			this.Close();
		}

		/// <summary>
		/// Marks offline mode and ERA as loaded, then points currentURL at the configured ERA URL,
		/// to which the setter adds a trailing slash.
		/// </summary>
		void btnStartERA_Click(object sender, EventArgs e) {
			Global.Instance.isOfflineModeSelected = true;
			Global.Instance.isERALoaded = true;
			Global.Instance.currentURL = ApplicationConfiguration.Instance.getConfigSetting<String>(ApplicationConfiguration.ConfigKey.ERAUrl);
			this.DialogResult = DialogResult.OK;
			this.Close();
		}

		/// <summary>
		/// Collects only leaf controls depth-first: gbReg itself is not added but its inputs are,
		/// and pnlTitle contributes only lblTitle.
		/// </summary>
		private List<Control> GetAllControls(Control container, List<Control> list) {
			foreach (Control c in container.Controls) {
				if (c.Controls.Count > 0) {
					list = GetAllControls(c, list);
				} else {
					list.Add(c);
				}
			}
			return list;
		}

		private List<Control> GetAllControls(Control container) {
			return GetAllControls(container, new List<Control>());
		}

		/// <summary>
		/// Toggles the OES inputs. When hiding them, a typed OES host that differs from the
		/// configured host is cleared, so btnAuth_Click later copies the ERA host into it.
		/// </summary>
		void lblAdvanceSetting_Click(object sender, EventArgs e) {
			if (lblOESIp.Visible) {
				if (!((ApplicationConfiguration.Instance.getConfigSetting<String>(ApplicationConfiguration.ConfigKey.OESURL) != string.Empty ? new Uri(ApplicationConfiguration.Instance.getConfigSetting<String>(ApplicationConfiguration.ConfigKey.OESURL)).Host : "")
					.Equals(txtOESIp.Text))) {
					txtOESIp.Text = string.Empty;
				}
				lblOESIp.Visible = false;
				txtOESIp.Visible = false;
				pbOESAuth.Visible = false;
			} else {
				lblOESIp.Visible = true;
				txtOESIp.Visible = true;
			}
		}

		/// <summary>
		/// Closes without setting OK, so FormClosing applies no mode-specific steps.
		/// </summary>
		void btnCancel_Click(object sender, EventArgs e) {
			Close();
		}
	}
}
