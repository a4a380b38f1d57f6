/*
 * Runs a registration dialog where the user picks a local exam server or the online server, checks
 * that choice over HTTP, and closes with DialogResult.OK once a server is accepted. On the local
 * path, btnStartPrcd_Click shows gbReg for entering a host when no OESURL is stored; otherwise it
 * shows gbRegCheck, whose VisibleChanged handler starts RegCheck_Worker against the stored URL.
 * Either worker's completion handler ends in btnStartOES_Click on success. On the online path,
 * selecting tbOnline starts OnlineData_Worker, its completion handler binds the fetched events to
 * gvOnline, and a Select click either closes at once or asks for venue code and supervisor
 * password in btnValidate_Click. Outcomes are passed on through Global.Instance flags and
 * ApplicationConfiguration.Instance, which FormClosing reads when the result is OK.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.IO;
using System.Net;
using System.Windows.Forms;
using System.Xml;

namespace Secure_Browser_CS_Version
{
    public partial class frmRegistration_cyririo : Form {

        /// <summary>
        /// One worker per network task, each started from a UI event and finished in its
        /// RunWorkerCompleted handler; tabControl1_Deselecting checks IsBusy on these to block tab
        /// switches while one runs.
        /// </summary>
        BackgroundWorker AuthBackgroundWorker;
        BackgroundWorker RegCheckBackgroundWorker;
        BackgroundWorker OnlineDataBackgroundWorker;
        /// <summary>
        /// Filled on the worker thread by OnlineData_Worker, then read and disposed on the UI
        /// thread by OnlineData_WorkerCompleted after it is bound to gvOnline.
        /// </summary>
        private DataSet ds;

        /// <summary>
        /// Shrinks the form's outer size to 534x372, well under the designed 1026x752 client area,
        /// before any tab is shown. It also replaces the designer's "OES" placeholder text on both
        /// failure labels.
        /// </summary>
        public frmRegistration_cyririo() {
            InitializeComponent();
            // Hooked here rather than in the designer; it prefills the host box each time gbReg is
            // shown.
            gbReg.VisibleChanged += new EventHandler(gbReg_VisibleChanged);
            this.Width = 534;
            this.Height = 372;
            this.TopMost = false;
            gvOnline.Dock = DockStyle.Fill;
            lblOESAuthFail.Text = "◉ Connection with OES server could not be established.";
            lblOESRegCheckFail.Text = "◉ Connection with OES server could not be established.";
            gvOnline.BorderStyle = BorderStyle.FixedSingle;
            gvOnline.CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal;
            gvOnline.GridColor = Color.Black;
            // DefaultCellStyle returns the grid's style object; it is changed and then assigned
            // back so the grid applies the white-selection, black-text look.
            DataGridViewCellStyle gridCellStyle =  gvOnline.DefaultCellStyle;
            gridCellStyle.SelectionBackColor = Color.White;
            gridCellStyle.SelectionForeColor = Color.Black;
            gridCellStyle.ForeColor = Color.Black;
            gvOnline.DefaultCellStyle = gridCellStyle;
            // The designer sets this button to Cancel, which would close a modal dialog on any
            // click; None keeps the form open so btnValidate_Click can decide the result itself.
            btnValidate.DialogResult = DialogResult.None;
            
            //Authentication BackgroundWorker
            AuthBackgroundWorker = new BackgroundWorker();
            // Cancellation must be supported, or the CancelAsync calls in
            // frmRegistration_FormClosing would throw InvalidOperationException.
            AuthBackgroundWorker.WorkerSupportsCancellation = true;
            AuthBackgroundWorker.DoWork += new DoWorkEventHandler(Auth_Worker);
            AuthBackgroundWorker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(Auth_WorkerCompleted);

            //Registration Check BackgroundWorker
            RegCheckBackgroundWorker = new BackgroundWorker();
            RegCheckBackgroundWorker.WorkerSupportsCancellation = true;
            RegCheckBackgroundWorker.DoWork += new DoWorkEventHandler(RegCheck_Worker);
            RegCheckBackgroundWorker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(RegCheck_WorkerCompleted);

            //Online data
            OnlineDataBackgroundWorker = new BackgroundWorker();
            OnlineDataBackgroundWorker.WorkerSupportsCancellation = true;
            OnlineDataBackgroundWorker.DoWork += new DoWorkEventHandler(OnlineData_Worker);
            OnlineDataBackgroundWorker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(OnlineData_WorkerCompleted);
        }

        void gbReg_VisibleChanged(object sender, EventArgs e){
            GroupBox grpBox = (GroupBox)sender;
            if(grpBox.Visible){
                //load default config for conversion of Encrypted config in to plain text
                ApplicationConfiguration.Instance.loadDefaultConfig();
                if(!ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.OESURL).Equals(string.Empty))
                    txtOESIp.Text = new Uri(ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.OESURL)).Host;
            }
        }

        /// <summary>
        /// Only pnlStartup is laid out at first; the tab control stays hidden, as the designer set
        /// it, until btnStartPrcd_Click decides which path to show.
        /// </summary>
        private void frmRegistration_Load(object sender, EventArgs e) {
            
            //hide browser CloseButton
            lblCloseBrowser.Visible = false;
            this.pnlStartup.visibleAtCenter(this);
        }

        /// <summary>
        /// With neither radio button checked, nothing changes and the startup panel stays. Choosing
        /// local opens the entry group when OESURL is empty, and otherwise opens the check group
        /// moved 10 pixels down. tbOffline is already index 0, so selecting it here raises no
        /// SelectedIndexChanged, and this branch must show the group itself. Choosing online moves
        /// the index from 0 to 1, which does raise SelectedIndexChanged and starts the online
        /// fetch.
        /// </summary>
        private void btnStartPrcd_Click(object sender, EventArgs e) {
            if(rdOffline.Checked) {
                pnlStartup.Visible = false;
                if(ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.OESURL).Equals(string.Empty)) {
                    tabControl1.Visible = true;
                    this.gbReg.visibleAtCenter(this.tbOffline);
                    tabControl1.SelectedTab = tbOffline;
                    txtOESIp.Select();
                }else{
                    tabControl1.Visible = true;
                    tabControl1.SelectedTab = tbOffline;
                    this.gbRegCheck.visibleAtCenter(this);
                    this.gbRegCheck.Top += 10;
                }
            }
            if(rdOnline.Checked) {
                pnlStartup.Visible = false;
                this.tabControl1.visibleAtCenter(this);
                tabControl1.SelectedTab = tbOnline;
            }
        }

        /// <summary>
        /// Handles both EnabledChanged and VisibleChanged of txtOESIp: grey (209,209,209) when
        /// disabled, white when enabled. Whenever no OESURL is stored, each toggle also clears the
        /// typed text.
        /// </summary>
        private void Ip_VisibleChanged(object sender, EventArgs e) {
            TextBox txt = (TextBox)sender;
            if(!txt.Enabled){
                txt.BackColor = Color.FromArgb(209, 209, 209);
            } else {
                txt.BackColor = Color.White;
            }
            if(ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.OESURL).Equals(string.Empty)) {
                txtOESIp.Clear();
            }
        }

        /// <summary>
        /// The empty-host check applies only while the box is enabled. With it disabled, the worker
        /// skips the request and reports success. The default config is written and reloaded before
        /// the worker starts, so the worker and its completion handler read current settings.
        /// </summary>
        private void btnAuth_Click(object sender, EventArgs e) {
            bool isValid = true;
            lblOESAuthFail.Visible = false;
            if(txtOESIp.Enabled && txtOESIp.Text.Equals(string.Empty)) {
                Global.Instance.ShowMessageBox("Please enter OES server name or IP address.",this);
                isValid = false;
            }
            if(isValid) {
                Global.Instance.WriteApplicationDefaultConfig();
                ApplicationConfiguration.Instance.loadDefaultConfig();

                //start background process to get ip and responses
                AuthBackgroundWorker.RunWorkerAsync();
            }
        }

        /// <summary>
        /// Each show or hide resets the bar to Minimum. With Step 20 and the default range 0–100,
        /// five PerformStep calls fill it, and each new attempt starts from empty.
        /// </summary>
        private void Pb_VisibleChanged(object sender, EventArgs e) {
            ProgressBar pb = (ProgressBar)sender;
            pb.Value = pb.Minimum;
        }

        /// <summary>
        /// Runs on the UI thread. e.Result is read only when Error is null, because reading Result
        /// after a worker exception throws. A true result reloads the config, hides the entry group
        /// and goes straight to btnStartOES_Click, which closes the form with OK.
        /// </summary>
        void Auth_WorkerCompleted(object sender, RunWorkerCompletedEventArgs e) {
            if (e.Error != null){
                EvidenceRepository.ErrorLogging.WriteErrorLog(e.Error);
                this.InvokeOnUiThreadIfRequired(() => { Global.Instance.ShowMessageBox(clsLocalization.getResource("ResIfExceptionCought"), this); });
            }

            if(e.Error == null && (bool)e.Result) {
                ApplicationConfiguration.Instance.loadDefaultConfig();
                gbReg.Visible = false;
                btnStartOES_Click(sender, e);
            }
        }

        private void Auth_Worker(object sender, DoWorkEventArgs e) {
            HttpWebResponse response=null;
            Stream resStream=null;
            StreamReader sr=null;
            // Starts as failed, and only the success branch clears it, so every other outcome,
            // exceptions included, reports failure.
            bool isOESAuthFailed=true;
            try {
                this.InvokeOnUiThreadIfRequired(() => {
                    txtOESIp.ReadOnly = true;
                    btnAuth.Enabled = false;
                });
                if(txtOESIp.Enabled) {
                    this.InvokeOnUiThreadIfRequired(() => { pbOESAuth.Visible = true; });
                    string url = @"http://" + txtOESIp.Text + clsProperty.getProperty("OESportAppName");
                    // GetResponse throws WebException for error status codes, so those reach the
                    // completion handler as e.Error; the non-OK branch below handles only replies
                    // that arrive without an exception.
                    WebRequest request = HttpWebRequest.Create(url + @"connectionParam/PostCon");
                    request.Method = "POST";
                    request.ContentType = "text/xml";
                    this.InvokeOnUiThreadIfRequired(() => { pbOESAuth.PerformStep(); });
                    response = (HttpWebResponse)request.GetResponse();
                    this.InvokeOnUiThreadIfRequired(() => { pbOESAuth.PerformStep(); });
                    if(response.StatusCode == HttpStatusCode.OK){
                        resStream = response.GetResponseStream();
                        sr=new StreamReader(resStream);
                        string xml = sr.ReadToEnd();
                        XmlDocument xmlDoc=new XmlDocument{XmlResolver=null};
                        xmlDoc.LoadXml(xml);
                        XmlNodeList element = xmlDoc.SelectNodes("/properties/entry[@key='*venueCode']");
                        // With no matching entry, element[0] is null, and reading InnerText
                        // throws; the exception is rethrown and logged in Auth_WorkerCompleted.
                        Global.Instance.venueCode = element[0].InnerText;
                        this.InvokeOnUiThreadIfRequired(() => { pbOESAuth.PerformStep(); });
                        if(Global.Instance.venueCode != ""){
                            clsProperty.setProperty("OESNavigateURL", url);
                            clsProperty.setProperty("OESVenueCode", Global.Instance.venueCode);
                            this.InvokeOnUiThreadIfRequired(() => {
                                pbOESAuth.PerformStep();
                                isOESAuthFailed = false;
                                pbOESAuth.Visible = false;
                            });
                        } else {
                            this.InvokeOnUiThreadIfRequired(() => { MessageBox.Show(this,clsLocalization.getResource("ResIfVenueCodeIsNull")); });
                        }
                    } else {
                        this.InvokeOnUiThreadIfRequired(() => { MessageBox.Show(this,clsLocalization.getResource("ResIfOESResponceNotOK")); });
                    }
                }
                if(resStream!=null)
                    resStream.Close();
                if(sr!=null)
                    sr.Close();
                if(response!=null)
                    response.Close();
            } catch(Exception ex) {
                throw ex;
            }
            finally{
                this.InvokeOnUiThread(() => { 
                    txtOESIp.ReadOnly = false; 
                    btnAuth.Enabled = true; 
                    // Shows the failure label only when a request was attempted (box enabled) and
                    // did not succeed.
                    lblOESAuthFail.Visible = (txtOESIp.Enabled && isOESAuthFailed)?true:false;
                    pbERAAuth.Visible=false;
                    pbOESAuth.Visible=false;
                });
                // The result is read back from the label just set, so it is false exactly when the
                // failure label is shown.
                e.Result = (lblOESAuthFail.Visible) ? false : true;
                if (resStream != null) resStream.Close();
                if (sr != null) sr.Close();
                if (response != null) response.Close();
            }
        }

        /// <summary>
        /// Same pattern as Auth_WorkerCompleted. A true result closes the form through
        /// btnStartOES_Click.
        /// </summary>
        void RegCheck_WorkerCompleted(object sender, RunWorkerCompletedEventArgs e) {
            if(e.Error != null) {
                EvidenceRepository.ErrorLogging.WriteErrorLog(e.Error);
                this.InvokeOnUiThreadIfRequired(() => { MessageBox.Show(this, clsLocalization.getResource("ResIfExceptionCought")); });
            }

            if(e.Error == null && (bool)e.Result) {
                btnStartOES_Click(sender, e);
            }
        }

        private void RegCheck_Worker(object sender, DoWorkEventArgs e) {
            Dictionary<string, string> PrgmIPKeyValue = (Dictionary<string, string>)e.Argument;
            HttpWebResponse response = null;
            Stream resStream = null;
            StreamReader sr = null;
            bool isOESAuthFailed = true;
            try {
                if(PrgmIPKeyValue.ContainsKey("OES")) {
                    this.InvokeOnUiThreadIfRequired(() => { 
                        pbRegCheckOES.Visible = true;
                        pbRegCheckOES.PerformStep();
                    });
                    WebRequest request = HttpWebRequest.Create(PrgmIPKeyValue["OES"] + @"connectionParam/PostCon");
                    request.Method = "POST";
                    request.ContentType = "text/xml";
                    this.InvokeOnUiThreadIfRequired(() => { pbRegCheckOES.PerformStep(); });
                    response = (HttpWebResponse)request.GetResponse();
                    this.InvokeOnUiThreadIfRequired(() => { pbRegCheckOES.PerformStep(); });
                    if (response.StatusCode == HttpStatusCode.OK) {
                        resStream = response.GetResponseStream();
                        sr = new StreamReader(resStream);
                        string xml = sr.ReadToEnd();
                        XmlDocument xmlDoc = new XmlDocument { XmlResolver = null };
                        xmlDoc.LoadXml(xml);
                        XmlNodeList element = xmlDoc.SelectNodes("/properties/entry[@key='*venueCode']");
                        Global.Instance.venueCode = element[0].InnerText;
                        this.InvokeOnUiThreadIfRequired(() => { pbRegCheckOES.PerformStep(); });
                        if (Global.Instance.venueCode != "") {
                            isOESAuthFailed = false;
                            this.InvokeOnUiThreadIfRequired(() => { 
                                pbRegCheckOES.PerformStep();
                                pbRegCheckOES.Visible = false; 
                                btnStartOES.Visible = true; 
                            });
                        } else{
                            this.InvokeOnUiThreadIfRequired(() => { MessageBox.Show(this,clsLocalization.getResource("ResIfVenueCodeIsNull")); });
                        }
                    } else {
                        this.InvokeOnUiThreadIfRequired(() => { MessageBox.Show(this, clsLocalization.getResource("ResIfOESResponceNotOK")); });
                    }
                }
                if (resStream != null)
                    resStream.Close();
                if (sr != null)
                    sr.Close();
                if (response != null)
                    response.Close();
            } catch(Exception ex) {
                throw ex;
            } finally {
                this.InvokeOnUiThreadIfRequired(() => {
                    // Making this label visible fires lblOESRegCheckFail_VisibleChanged, which
                    // reveals the retry hint and the Admin Settings link.
                    lblOESRegCheckFail.Visible = (PrgmIPKeyValue.ContainsKey("OES") && isOESAuthFailed)?true:false;
                    pbRegCheckOES.Visible = false;
                });
                e.Result = (PrgmIPKeyValue.ContainsKey("OES") && isOESAuthFailed) ? false : true;
                if (resStream != null) resStream.Close();
                if (sr != null) sr.Close();
                if (response != null) response.Close();
            }
        }

        /// <summary>
        /// On error, replaces the progress text with the localized connection-problem message and
        /// keeps the grid hidden. A null result (no tables) changes nothing, so the worker's "No
        /// online exam data found." text stays. Otherwise builds the columns by hand and binds
        /// ds.Tables[0], using only the first table.
        /// </summary>
        void OnlineData_WorkerCompleted(object sender, RunWorkerCompletedEventArgs e) {
            if(e.Error != null) {
                EvidenceRepository.ErrorLogging.WriteErrorLog(e.Error);
                this.InvokeOnUiThreadIfRequired(() => {
                    lblOnlineProgressInfo.Text = clsLocalization.getResource("onlineConnectionProb");
                    lblOnlineProgressInfo.visibleAtCenter(tabControl1);
                    gvOnline.Visible = false;
                });
            }

            if(e.Error == null && e.Result!=null) {
                pbOnlineData.PerformStep();
                // Turned off before DataSource is set so only the three columns defined here
                // appear.
                gvOnline.AutoGenerateColumns = false;
                // Setting ColumnCount to 1 removes columns added by an earlier load, so revisiting
                // the tab does not pile up Select and hidden columns.
                gvOnline.ColumnCount = 1;
                gvOnline.Columns[0].Name = "eventname";
                gvOnline.Columns[0].HeaderText = "Examination Event";
                gvOnline.Columns[0].DataPropertyName = "eventname";
                DataGridViewButtonColumn buttonColumn = new DataGridViewButtonColumn();
                buttonColumn.UseColumnTextForButtonValue = true;
                buttonColumn.Text = "Select";
                // The empty name is what gvOnline_CellClick matches to spot a Select-button click.
                buttonColumn.Name = "";
                gvOnline.Columns.Add(buttonColumn);
                DataGridViewButtonColumn hiddenColumn = new DataGridViewButtonColumn();
                hiddenColumn.UseColumnTextForButtonValue = true;
                hiddenColumn.Text = "hidden";
                hiddenColumn.Name = "hidden";
                hiddenColumn.DataPropertyName = "EventId";
                hiddenColumn.Visible = false;
                // Set back to false so the hidden column holds the bound EventId value rather than
                // the fixed "hidden" text.
                hiddenColumn.UseColumnTextForButtonValue = false;
                gvOnline.Columns.Add(hiddenColumn);
                pbOnlineData.PerformStep();
                gvOnline.DataSource=ds.Tables[0];
                gvOnline.Columns[0].Width = 380;
                gvOnline.Columns[0].DefaultCellStyle.WrapMode = DataGridViewTriState.True;
                pbOnlineData.PerformStep();
                lblOnlineProgressInfo.Visible = false;
                pbOnlineData.PerformStep();
                gvOnline.Visible = true;
                ds.Dispose();
            }
        }

        /// <summary>
        /// Shows the progress label and bar centered in tabControl1, with the label raised 23
        /// pixels (the bar's height) above it. The bar is half the form's width. The RegUI setting
        /// picks one of two fixed getEvents addresses; any other value throws, which ends up as
        /// e.Error and the connection-problem text. DataSet.ReadXml builds tables from the XML.
        /// Only when at least one table results is the DataSet returned as e.Result.
        /// </summary>
        private void OnlineData_Worker(object sender, DoWorkEventArgs e) {
            try {
                //Getting eventNames
                this.InvokeOnUiThreadIfRequired(() => {
                    lblOnlineProgressInfo.Visible = true;
                    pbOnlineData.Visible = true;
                    lblOnlineProgressInfo.Text = "Fetching information from online server. Please Wait...";
                    lblOnlineProgressInfo.visibleAtCenter(tabControl1);
                    lblOnlineProgressInfo.Top = lblOnlineProgressInfo.Top - 23;
                    pbOnlineData.Width = this.Width/2;
                    pbOnlineData.visibleAtCenter(tabControl1);
                    pbOnlineData.PerformStep();
                });
                XmlReader reader=null;
                switch (ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.RegUI)) 
                {
                    case "cyririo":
                        reader = XmlReader.Create(@"http://online-exams.example/examClient/getEvents");
                        break;
                    case "elbezo":
                        reader = XmlReader.Create(@"http://skills-exams.example/examClient/getEvents");
                        break;
                    default:
                        throw new ArgumentNullException("online url configuration not found.");
                }
                ds = new DataSet();
                ds.ReadXml(reader);
                if(ds.Tables.Count > 0){
                    e.Result = ds;
                } else {
                    this.InvokeOnUiThreadIfRequired(() => {
                        pbOnlineData.PerformStep();
                        lblOnlineProgressInfo.Text = "No online exam data found.";
                    });
                }
                reader.Close();
            }
            catch(Exception ex) {
                throw ex;
            }
            finally{
                // Runs on every exit, so the bar is hidden whether the fetch succeeded, found
                // nothing or threw.
                this.InvokeOnUiThreadIfRequired(() => {
                    pbOnlineData.Visible = false;
                });
            }
        }

        private void gbRegCheck_VisibleChanged(object sender, EventArgs e) {
            GroupBox grpBox = (GroupBox)sender;
            if(grpBox.Visible) {
                Dictionary<string, string> PrgmIPKeyValue = new Dictionary<string, string>();
                if(!ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.OESURL).Equals(string.Empty)) {
                    lblOESRegIp.Text = new Uri(ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.OESURL).Trim()).Host.ToUpper(); 
                    PrgmIPKeyValue.Add("OES", ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.OESURL));
                }
                RegCheckBackgroundWorker.RunWorkerAsync(PrgmIPKeyValue);
            }
        }

        /// <summary>
        /// Switches from the check group to the host entry group; hiding gbRegCheck afterwards
        /// raises its VisibleChanged with Visible false, which starts no new check.
        /// </summary>
        private void lblAdminSettings_Click(object sender, EventArgs e) {
            tabControl1.Visible = true;
            this.gbReg.visibleAtCenter(this.tbOffline);
            tabControl1.SelectedTab = tbOffline;
            txtOESIp.Select();
            gbRegCheck.Visible = false;
        }

        /// <summary>
        /// This handler only reveals the hint and link; nothing here hides them again.
        /// </summary>
        private void lblOESRegCheckFail_VisibleChanged(object sender, EventArgs e) {
            if(((Label)sender).Visible) {
                lblRegInfo.Visible = true;
                lblAdminSettings.Visible = true;
            }
        }    

        /// <summary>
        /// Closes with Cancel; FormClosing acts only on OK, so no mode or URL is recorded.
        /// </summary>
        private void lblCloseBrowser_Click(object sender, EventArgs e) {
            DialogResult = DialogResult.Cancel;
            Close();
        }

        /// <summary>
        /// Responds only to the Select button column. An index above 0 excludes the event-name
        /// column, the empty Name excludes the "hidden" column, and RowIndex -1 is the header row.
        /// The clicked row's DataRow goes to setOnlineApplicationConfig before the grid is cleared.
        /// If registrationAuthorizationReq is set, the venue panel is shown for btnValidate_Click.
        /// Otherwise the form closes with OK in online mode.
        /// </summary>
        private void gvOnline_CellClick(object sender, DataGridViewCellEventArgs e) {
            if(e.ColumnIndex > 0 && gvOnline.Columns[e.ColumnIndex].Name == "" && e.RowIndex != -1) {
                var row = ((DataRowView)gvOnline.Rows[e.RowIndex].DataBoundItem).Row;
                if (row != null){
                    ApplicationConfiguration.Instance.setOnlineApplicationConfig(row);
                    gvOnline.Visible = false;
                    gvOnline.DataSource = null;
                    if(ApplicationConfiguration.Instance.getConfigSetting<bool>(ApplicationConfiguration.ConfigKey.registrationAuthorizationReq)) {
                        pnlVenueCodeSetting.visibleAtCenter(tabControl1);
                    } else {
                        Global.Instance.isOnlineModeSelected = true;
                        DialogResult = DialogResult.OK;
                        Close();
                    }
                }
            }
        }

        /// <summary>
        /// Hides every group, grid and progress control first so nothing from the other tab
        /// lingers. Selecting tbOnline clears the old binding and starts a new fetch. Selecting
        /// tbOffline reloads the config and shows either the entry group (no OESURL) or the check
        /// group, whose VisibleChanged starts a new registration check. Setting SelectedTab to the
        /// tab already selected does not raise this handler again.
        /// </summary>
        private void tabControl1_SelectedIndexChanged(object sender, EventArgs e) {
            this.lblOnlineProgressInfo.Visible = false;
            this.gvOnline.Visible = false;
            this.pnlVenueCodeSetting.Visible = false;
            this.gbReg.Visible = false;
            this.gbRegCheck.Visible = false;
            this.btnStartOES.Visible = false;
            this.pbRegCheckOES.Visible = false;
            if(tabControl1.SelectedTab == tbOnline) {
                gvOnline.DataSource = null;
                OnlineDataBackgroundWorker.RunWorkerAsync();
            }
            if(tabControl1.SelectedTab == tbOffline) {
                //load default config for conversion of Encrypted config in to plain text
                ApplicationConfiguration.Instance.loadDefaultConfig();
                if(ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.OESURL).Equals(string.Empty)) {
                    tabControl1.Visible = true;
                    gvOnline.DataSource = null;
                    this.gbReg.visibleAtCenter(this.tbOffline);
                    tabControl1.SelectedTab = tbOffline;
                    txtOESIp.Select();
                    return;
                } else {
                    tabControl1.Visible = true;
                    tabControl1.SelectedTab = tbOffline;
                    this.gbRegCheck.visibleAtCenter(this);
                    this.gbRegCheck.Top += 10;
                }
            }
        }

        /// <summary>
        /// Runs on the UI thread and blocks it during the request. Each missing field gets its own
        /// message before any network call. The venue code is URL-escaped into the query of a post
        /// to OESURL, e.g. "A B" becomes venueCode=A%20B. The first '*supervisorPassword' entry in
        /// the reply is compared with the typed password after trimming both, with an exact,
        /// case-sensitive match.
        /// </summary>
        private void btnValidate_Click(object sender, EventArgs e) {
            if(txtVenueCode.Text.Equals("") && txtSuperVisorPwd.Text.Equals("")){
                MessageBox.Show(clsLocalization.getResource("ResMsgEnterVenueCodePwd"));
                return;
            }else if(txtSuperVisorPwd.Text.Equals("")){
                MessageBox.Show(clsLocalization.getResource("ResPlEnterSupPwd"));
                return;
            }else if(txtVenueCode.Text.Equals("")){
                MessageBox.Show(clsLocalization.getResource("ResMsgEnterVenue"));
                return;
            }
            HttpWebResponse response=null;
            Stream resStream=null;
            StreamReader sr=null;
            try{
                lblPleaseWaitAuthentication.Visible = true;
                lblPleaseWaitAuthentication.Text = clsLocalization.getResource("ResAuthenticationPlWait");
                btnValidate.Enabled = false;
                WebRequest request = HttpWebRequest.Create(ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.OESURL) + @"/connectionParam/PostCon?venueCode=" + Uri.EscapeDataString(txtVenueCode.Text));
                request.Method = "POST";
                request.ContentType = "text/xml";
                response = (HttpWebResponse)request.GetResponse();
                if(response.StatusCode == HttpStatusCode.OK) {
                    resStream = response.GetResponseStream();
                    sr = new StreamReader(resStream);
                    string xml = sr.ReadToEnd();
                    XmlDocument xmlDoc = new XmlDocument { XmlResolver = null };
                    xmlDoc.LoadXml(xml);
                    XmlNodeList element = xmlDoc.SelectNodes("/properties/entry[@key='*supervisorPassword']");

                    // On a match, the trimmed venue code is stored and the form closes with OK. On
                    // a mismatch, both fields are cleared for another attempt.
                    if(element[0].InnerText.Trim().Equals(txtSuperVisorPwd.Text.Trim())) {
                        Global.Instance.venueCode = txtVenueCode.Text.Trim();
                        pnlVenueCodeSetting.Invoke((MethodInvoker)(() =>  pnlVenueCodeSetting.Visible = false));
                        Global.Instance.isOnlineModeSelected = true;
                        DialogResult = DialogResult.OK;
                        Close();
                    } else {
                        lblPleaseWaitAuthentication.Invoke((MethodInvoker)(() => lblPleaseWaitAuthentication.Text = ""));
                        Global.Instance.ShowMessageBox(clsLocalization.getResource("ResPlChkVenueCodeNPwd"), this);
                        txtSuperVisorPwd.Invoke((MethodInvoker)(() => txtSuperVisorPwd.Text = ""));
                        txtVenueCode.Invoke((MethodInvoker)(() => txtVenueCode.Text = ""));
                    }
                } else {
                    Global.Instance.ShowMessageBox(clsLocalization.getResource("ResIfAuthenticationExceptionCought"), this);
                }
            } catch(Exception ex) {
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
                Global.Instance.ShowMessageBox(clsLocalization.getResource("ResIfAuthenticationExceptionCought"), this);
                Global.Instance.isOnlineModeSelected = true;
                DialogResult = DialogResult.Cancel;
                Close();
            } finally {
                // Runs even after Close, so the button is enabled again and the response objects
                // are closed on every path.
                btnValidate.Enabled = true;
                if(resStream != null) resStream.Close();
                if(sr != null) sr.Close();
                if(response != null) response.Close();
            }
        }
        
        /// <summary>
        /// Runs for every way the form closes. Only an OK result reloads the config (local mode) or
        /// copies OESURL into Global.Instance.currentURL (online mode). It then asks any busy
        /// worker to cancel.
        /// </summary>
        private void frmRegistration_FormClosing(object sender, FormClosingEventArgs e) {
            if(Global.Instance.isOfflineModeSelected && DialogResult == DialogResult.OK) {
                //load default config for conversion of Encrypted config in to plain text
                ApplicationConfiguration.Instance.loadDefaultConfig();
            }
            if(Global.Instance.isOnlineModeSelected && DialogResult == DialogResult.OK)
                Global.Instance.currentURL = ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.OESURL);

            //CancelAsync all background thread if any.
            if(AuthBackgroundWorker.IsBusy)
                AuthBackgroundWorker.CancelAsync();
            if(RegCheckBackgroundWorker.IsBusy)
                RegCheckBackgroundWorker.CancelAsync();
            if(OnlineDataBackgroundWorker.IsBusy)
                OnlineDataBackgroundWorker.CancelAsync();
        }
        
        /// <summary>
        /// Final step of the local path, called directly by both worker completion handlers with
        /// their own arguments, which it ignores. It records offline mode and the stored URL, then
        /// closes with OK.
        /// </summary>
        private void btnStartOES_Click(object sender, EventArgs e) {
            Global.Instance.isOfflineModeSelected = true;
            Global.Instance.isOESLoaded = true;
            Global.Instance.currentURL = ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.OESURL);
            DialogResult = DialogResult.OK;
            Close();
        }

        /// <summary>
        /// Walks the tree depth-first and adds only leaf controls. A control with children is not
        /// added itself, but its children are: pnlStartup contributes its six children, not itself.
        /// A container with no children counts as a leaf.
        /// </summary>
        private List<Control> GetAllControls(Control container, List<Control> list) {
            foreach (Control c in container.Controls){
                if (c.Controls.Count > 0)
                    list = GetAllControls(c, list);
                else
                    list.Add(c);
            }

            return list;
        }

        private List<Control> GetAllControls(Control container) {
            return GetAllControls(container, new List<Control>());
        }

        /// <summary>
        /// Blocks leaving a tab while its own worker runs. Otherwise SelectedIndexChanged would
        /// hide and reset controls mid-request and could start another run.
        /// </summary>
        private void tabControl1_Deselecting(object sender, TabControlCancelEventArgs e) {
            if(tabControl1.SelectedTab == tbOnline && OnlineDataBackgroundWorker.IsBusy)
                e.Cancel=true;
            if(tabControl1.SelectedTab == tbOffline) {
                if(RegCheckBackgroundWorker.IsBusy || AuthBackgroundWorker.IsBusy)
                    e.Cancel = true;
            }
        }
        
        private void lnkAdvanceSetting_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e) {
            if(lblOESIp.Visible) {
                string ip = ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.OESURL) != string.Empty ? new Uri(ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.OESURL)).Host : "";
                if(!ip.Equals(txtOESIp.Text)) {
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
    }
}
