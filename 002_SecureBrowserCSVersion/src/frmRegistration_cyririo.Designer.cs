namespace Secure_Browser_CS_Version
{
    partial class frmRegistration_cyririo
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle2 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle3 = new System.Windows.Forms.DataGridViewCellStyle();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmRegistration_cyririo));
            this.pnlStartup = new System.Windows.Forms.Panel();
            this.metroLabel2 = new System.Windows.Forms.Label();
            this.metroLabel1 = new System.Windows.Forms.Label();
            this.btnStartPrcd = new System.Windows.Forms.Button();
            this.lblStartQus = new System.Windows.Forms.Label();
            this.rdOnline = new System.Windows.Forms.RadioButton();
            this.rdOffline = new System.Windows.Forms.RadioButton();
            this.tabControl1 = new System.Windows.Forms.TabControl();
            this.tbOffline = new System.Windows.Forms.TabPage();
            this.gbReg = new System.Windows.Forms.GroupBox();
            this.lblOESAuthFail = new System.Windows.Forms.Label();
            this.pbERAAuth = new System.Windows.Forms.ProgressBar();
            this.pbOESAuth = new System.Windows.Forms.ProgressBar();
            this.txtOESIp = new System.Windows.Forms.TextBox();
            this.btnAuth = new System.Windows.Forms.Button();
            this.lblOESIp = new System.Windows.Forms.Label();
            this.tbOnline = new System.Windows.Forms.TabPage();
            this.pnlVenueCodeSetting = new System.Windows.Forms.Panel();
            this.lblPleaseWaitAuthentication = new System.Windows.Forms.Label();
            this.btnValidate = new System.Windows.Forms.Button();
            this.button1 = new System.Windows.Forms.Button();
            this.button2 = new System.Windows.Forms.Button();
            this.panel3 = new System.Windows.Forms.Panel();
            this.label4 = new System.Windows.Forms.Label();
            this.lblSupervisorPwd = new System.Windows.Forms.Label();
            this.txtSuperVisorPwd = new System.Windows.Forms.TextBox();
            this.lblVenueCode = new System.Windows.Forms.Label();
            this.txtVenueCode = new System.Windows.Forms.TextBox();
            this.lblOnlineProgressInfo = new System.Windows.Forms.Label();
            this.pbOnlineData = new System.Windows.Forms.ProgressBar();
            this.gvOnline = new System.Windows.Forms.DataGridView();
            this.gbRegCheck = new System.Windows.Forms.GroupBox();
            this.btnStartOES = new System.Windows.Forms.Button();
            this.lblAdminSettings = new System.Windows.Forms.Label();
            this.pbRegCheckOES = new System.Windows.Forms.ProgressBar();
            this.lblOESRegCheckFail = new System.Windows.Forms.Label();
            this.lblOESRegIp = new System.Windows.Forms.Label();
            this.lblRegCheckOES = new System.Windows.Forms.Label();
            this.lblRegInfo = new System.Windows.Forms.Label();
            this.lblCloseBrowser = new System.Windows.Forms.PictureBox();
            this.pnlStartup.SuspendLayout();
            this.tabControl1.SuspendLayout();
            this.tbOffline.SuspendLayout();
            this.gbReg.SuspendLayout();
            this.tbOnline.SuspendLayout();
            this.pnlVenueCodeSetting.SuspendLayout();
            this.panel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gvOnline)).BeginInit();
            this.gbRegCheck.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblCloseBrowser)).BeginInit();
            this.SuspendLayout();
            // 
            // pnlStartup
            // 
            this.pnlStartup.Controls.Add(this.metroLabel2);
            this.pnlStartup.Controls.Add(this.metroLabel1);
            this.pnlStartup.Controls.Add(this.btnStartPrcd);
            this.pnlStartup.Controls.Add(this.lblStartQus);
            this.pnlStartup.Controls.Add(this.rdOnline);
            this.pnlStartup.Controls.Add(this.rdOffline);
            this.pnlStartup.Location = new System.Drawing.Point(9, 334);
            this.pnlStartup.Name = "pnlStartup";
            this.pnlStartup.Size = new System.Drawing.Size(483, 236);
            this.pnlStartup.TabIndex = 0;
            // 
            // metroLabel2
            // 
            this.metroLabel2.Location = new System.Drawing.Point(43, 185);
            this.metroLabel2.Name = "metroLabel2";
            this.metroLabel2.Size = new System.Drawing.Size(413, 43);
            this.metroLabel2.TabIndex = 5;
            this.metroLabel2.Text = "Online Exam Server : By selecting this option, you will get connected to the online server for which internet connectivity is required.";
            // 
            // metroLabel1
            // 
            this.metroLabel1.Location = new System.Drawing.Point(43, 138);
            this.metroLabel1.Name = "metroLabel1";
            this.metroLabel1.Size = new System.Drawing.Size(413, 47);
            this.metroLabel1.TabIndex = 4;
            this.metroLabel1.Text = "Local OES Server : By selecting this option, you will get connected to the local OES server at your learning center.";
            // 
            // btnStartPrcd
            // 
            this.btnStartPrcd.Location = new System.Drawing.Point(188, 76);
            this.btnStartPrcd.Name = "btnStartPrcd";
            this.btnStartPrcd.Size = new System.Drawing.Size(75, 23);
            this.btnStartPrcd.TabIndex = 3;
            this.btnStartPrcd.Text = "Proceed";
            this.btnStartPrcd.Click += new System.EventHandler(this.btnStartPrcd_Click);
            // 
            // lblStartQus
            // 
            this.lblStartQus.AutoSize = true;
            this.lblStartQus.Location = new System.Drawing.Point(158, 20);
            this.lblStartQus.Name = "lblStartQus";
            this.lblStartQus.Size = new System.Drawing.Size(120, 13);
            this.lblStartQus.TabIndex = 2;
            this.lblStartQus.Text = "Please select the server";
            // 
            // rdOnline
            // 
            this.rdOnline.AutoSize = true;
            this.rdOnline.Location = new System.Drawing.Point(205, 50);
            this.rdOnline.Name = "rdOnline";
            this.rdOnline.Size = new System.Drawing.Size(209, 17);
            this.rdOnline.TabIndex = 1;
            this.rdOnline.Text = "&Online Exam Server (Internet Required)";
            // 
            // rdOffline
            // 
            this.rdOffline.AutoSize = true;
            this.rdOffline.Location = new System.Drawing.Point(60, 49);
            this.rdOffline.Name = "rdOffline";
            this.rdOffline.Size = new System.Drawing.Size(110, 17);
            this.rdOffline.TabIndex = 0;
            this.rdOffline.Text = "&Local OES Server";
            // 
            // tabControl1
            // 
            this.tabControl1.Appearance = System.Windows.Forms.TabAppearance.FlatButtons;
            this.tabControl1.Controls.Add(this.tbOffline);
            this.tabControl1.Controls.Add(this.tbOnline);
            this.tabControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tabControl1.Location = new System.Drawing.Point(3, 3);
            this.tabControl1.Name = "tabControl1";
            this.tabControl1.SelectedIndex = 0;
            this.tabControl1.Size = new System.Drawing.Size(1020, 746);
            this.tabControl1.TabIndex = 1;
            this.tabControl1.TabStop = false;
            this.tabControl1.Visible = false;
            this.tabControl1.SelectedIndexChanged += new System.EventHandler(this.tabControl1_SelectedIndexChanged);
            this.tabControl1.Deselecting += new System.Windows.Forms.TabControlCancelEventHandler(this.tabControl1_Deselecting);
            // 
            // tbOffline
            // 
            this.tbOffline.Controls.Add(this.gbReg);
            this.tbOffline.Location = new System.Drawing.Point(4, 25);
            this.tbOffline.Name = "tbOffline";
            this.tbOffline.Padding = new System.Windows.Forms.Padding(3);
            this.tbOffline.Size = new System.Drawing.Size(1012, 717);
            this.tbOffline.TabIndex = 0;
            this.tbOffline.Text = "Local";
            this.tbOffline.UseVisualStyleBackColor = true;
            // 
            // gbReg
            // 
            this.gbReg.BackColor = System.Drawing.SystemColors.Control;
            this.gbReg.Controls.Add(this.lblOESAuthFail);
            this.gbReg.Controls.Add(this.pbERAAuth);
            this.gbReg.Controls.Add(this.pbOESAuth);
            this.gbReg.Controls.Add(this.txtOESIp);
            this.gbReg.Controls.Add(this.btnAuth);
            this.gbReg.Controls.Add(this.lblOESIp);
            this.gbReg.Location = new System.Drawing.Point(2, 36);
            this.gbReg.Name = "gbReg";
            this.gbReg.Size = new System.Drawing.Size(492, 236);
            this.gbReg.TabIndex = 18;
            this.gbReg.TabStop = false;
            this.gbReg.Text = "Enter Local OES server details";
            this.gbReg.Visible = false;
            // 
            // lblOESAuthFail
            // 
            this.lblOESAuthFail.AutoSize = true;
            this.lblOESAuthFail.ForeColor = System.Drawing.Color.Firebrick;
            this.lblOESAuthFail.Location = new System.Drawing.Point(20, 167);
            this.lblOESAuthFail.Name = "lblOESAuthFail";
            this.lblOESAuthFail.Size = new System.Drawing.Size(29, 13);
            this.lblOESAuthFail.TabIndex = 17;
            this.lblOESAuthFail.Text = "OES";
            this.lblOESAuthFail.Visible = false;
            // 
            // pbERAAuth
            // 
            this.pbERAAuth.Location = new System.Drawing.Point(24, 135);
            this.pbERAAuth.Name = "pbERAAuth";
            this.pbERAAuth.Size = new System.Drawing.Size(173, 27);
            this.pbERAAuth.Step = 20;
            this.pbERAAuth.TabIndex = 16;
            this.pbERAAuth.Visible = false;
            this.pbERAAuth.VisibleChanged += new System.EventHandler(this.Pb_VisibleChanged);
            // 
            // pbOESAuth
            // 
            this.pbOESAuth.Location = new System.Drawing.Point(24, 135);
            this.pbOESAuth.Name = "pbOESAuth";
            this.pbOESAuth.Size = new System.Drawing.Size(173, 27);
            this.pbOESAuth.Step = 20;
            this.pbOESAuth.TabIndex = 15;
            this.pbOESAuth.Visible = false;
            this.pbOESAuth.VisibleChanged += new System.EventHandler(this.Pb_VisibleChanged);
            // 
            // txtOESIp
            // 
            this.txtOESIp.Font = new System.Drawing.Font("Microsoft Sans Serif", 15F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtOESIp.Location = new System.Drawing.Point(24, 92);
            this.txtOESIp.Name = "txtOESIp";
            this.txtOESIp.Size = new System.Drawing.Size(403, 30);
            this.txtOESIp.TabIndex = 5;
            this.txtOESIp.EnabledChanged += new System.EventHandler(this.Ip_VisibleChanged);
            this.txtOESIp.VisibleChanged += new System.EventHandler(this.Ip_VisibleChanged);
            // 
            // btnAuth
            // 
            this.btnAuth.Location = new System.Drawing.Point(203, 135);
            this.btnAuth.Name = "btnAuth";
            this.btnAuth.Size = new System.Drawing.Size(84, 27);
            this.btnAuth.TabIndex = 7;
            this.btnAuth.Text = "P&roceed";
            this.btnAuth.Click += new System.EventHandler(this.btnAuth_Click);
            // 
            // lblOESIp
            // 
            this.lblOESIp.AutoSize = true;
            this.lblOESIp.Font = new System.Drawing.Font("Arial Narrow", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblOESIp.Location = new System.Drawing.Point(19, 66);
            this.lblOESIp.Name = "lblOESIp";
            this.lblOESIp.Size = new System.Drawing.Size(187, 20);
            this.lblOESIp.TabIndex = 13;
            this.lblOESIp.Text = "OES server name or IP address :";
            // 
            // tbOnline
            // 
            this.tbOnline.Controls.Add(this.pnlVenueCodeSetting);
            this.tbOnline.Controls.Add(this.lblOnlineProgressInfo);
            this.tbOnline.Controls.Add(this.pbOnlineData);
            this.tbOnline.Controls.Add(this.gvOnline);
            this.tbOnline.Location = new System.Drawing.Point(4, 25);
            this.tbOnline.Name = "tbOnline";
            this.tbOnline.Padding = new System.Windows.Forms.Padding(3);
            this.tbOnline.Size = new System.Drawing.Size(1012, 717);
            this.tbOnline.TabIndex = 1;
            this.tbOnline.Text = "Online";
            this.tbOnline.UseVisualStyleBackColor = true;
            // 
            // pnlVenueCodeSetting
            // 
            this.pnlVenueCodeSetting.BackColor = System.Drawing.Color.FromArgb(232, 232, 232);
            this.pnlVenueCodeSetting.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.pnlVenueCodeSetting.Controls.Add(this.lblPleaseWaitAuthentication);
            this.pnlVenueCodeSetting.Controls.Add(this.btnValidate);
            this.pnlVenueCodeSetting.Controls.Add(this.button1);
            this.pnlVenueCodeSetting.Controls.Add(this.button2);
            this.pnlVenueCodeSetting.Controls.Add(this.panel3);
            this.pnlVenueCodeSetting.Controls.Add(this.lblSupervisorPwd);
            this.pnlVenueCodeSetting.Controls.Add(this.txtSuperVisorPwd);
            this.pnlVenueCodeSetting.Controls.Add(this.lblVenueCode);
            this.pnlVenueCodeSetting.Controls.Add(this.txtVenueCode);
            this.pnlVenueCodeSetting.Location = new System.Drawing.Point(520, 266);
            this.pnlVenueCodeSetting.Name = "pnlVenueCodeSetting";
            this.pnlVenueCodeSetting.Size = new System.Drawing.Size(423, 157);
            this.pnlVenueCodeSetting.TabIndex = 21;
            this.pnlVenueCodeSetting.Visible = false;
            // 
            // lblPleaseWaitAuthentication
            // 
            this.lblPleaseWaitAuthentication.AutoSize = true;
            this.lblPleaseWaitAuthentication.Location = new System.Drawing.Point(21, 111);
            this.lblPleaseWaitAuthentication.Name = "lblPleaseWaitAuthentication";
            this.lblPleaseWaitAuthentication.Size = new System.Drawing.Size(73, 13);
            this.lblPleaseWaitAuthentication.TabIndex = 19;
            this.lblPleaseWaitAuthentication.Text = "Please Wait...";
            this.lblPleaseWaitAuthentication.Visible = false;
            // 
            // btnValidate
            // 
            this.btnValidate.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btnValidate.Location = new System.Drawing.Point(176, 127);
            this.btnValidate.Name = "btnValidate";
            this.btnValidate.Size = new System.Drawing.Size(68, 24);
            this.btnValidate.TabIndex = 2;
            this.btnValidate.Text = "Proceed";
            this.btnValidate.Click += new System.EventHandler(this.btnValidate_Click);
            // 
            // button1
            // 
            this.button1.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.button1.Location = new System.Drawing.Point(498, 44);
            this.button1.Name = "button1";
            this.button1.Size = new System.Drawing.Size(57, 26);
            this.button1.TabIndex = 1;
            this.button1.Text = "Reset";
            this.button1.Visible = false;
            // 
            // button2
            // 
            this.button2.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.button2.Location = new System.Drawing.Point(498, 44);
            this.button2.Name = "button2";
            this.button2.Size = new System.Drawing.Size(57, 26);
            this.button2.TabIndex = 15;
            this.button2.Text = "Proceed";
            // 
            // panel3
            // 
            this.panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.panel3.Controls.Add(this.label4);
            this.panel3.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel3.Location = new System.Drawing.Point(0, 0);
            this.panel3.Margin = new System.Windows.Forms.Padding(0);
            this.panel3.Name = "panel3";
            this.panel3.Size = new System.Drawing.Size(421, 30);
            this.panel3.TabIndex = 14;
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.BackColor = System.Drawing.Color.Transparent;
            this.label4.Location = new System.Drawing.Point(7, 5);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(111, 13);
            this.label4.TabIndex = 0;
            this.label4.Text = "Validating Exam Client";
            // 
            // lblSupervisorPwd
            // 
            this.lblSupervisorPwd.AutoSize = true;
            this.lblSupervisorPwd.Location = new System.Drawing.Point(22, 78);
            this.lblSupervisorPwd.Name = "lblSupervisorPwd";
            this.lblSupervisorPwd.Size = new System.Drawing.Size(134, 13);
            this.lblSupervisorPwd.TabIndex = 6;
            this.lblSupervisorPwd.Text = "Enter Supervisor Password";
            // 
            // txtSuperVisorPwd
            // 
            this.txtSuperVisorPwd.Location = new System.Drawing.Point(223, 74);
            this.txtSuperVisorPwd.Name = "txtSuperVisorPwd";
            this.txtSuperVisorPwd.PasswordChar = '*';
            this.txtSuperVisorPwd.Size = new System.Drawing.Size(185, 20);
            this.txtSuperVisorPwd.TabIndex = 1;
            // 
            // lblVenueCode
            // 
            this.lblVenueCode.AutoSize = true;
            this.lblVenueCode.Location = new System.Drawing.Point(27, 44);
            this.lblVenueCode.Name = "lblVenueCode";
            this.lblVenueCode.Size = new System.Drawing.Size(94, 13);
            this.lblVenueCode.TabIndex = 4;
            this.lblVenueCode.Text = "Enter Venue Code";
            // 
            // txtVenueCode
            // 
            this.txtVenueCode.Location = new System.Drawing.Point(223, 40);
            this.txtVenueCode.Name = "txtVenueCode";
            this.txtVenueCode.Size = new System.Drawing.Size(185, 20);
            this.txtVenueCode.TabIndex = 0;
            // 
            // lblOnlineProgressInfo
            // 
            this.lblOnlineProgressInfo.AutoSize = true;
            this.lblOnlineProgressInfo.Location = new System.Drawing.Point(181, 78);
            this.lblOnlineProgressInfo.Name = "lblOnlineProgressInfo";
            this.lblOnlineProgressInfo.Size = new System.Drawing.Size(230, 13);
            this.lblOnlineProgressInfo.TabIndex = 2;
            this.lblOnlineProgressInfo.Text = "Fetching data from online server. Please Wait...";
            this.lblOnlineProgressInfo.Visible = false;
            // 
            // pbOnlineData
            // 
            this.pbOnlineData.Location = new System.Drawing.Point(180, 97);
            this.pbOnlineData.Name = "pbOnlineData";
            this.pbOnlineData.Size = new System.Drawing.Size(100, 23);
            this.pbOnlineData.Step = 20;
            this.pbOnlineData.TabIndex = 1;
            this.pbOnlineData.Visible = false;
            this.pbOnlineData.VisibleChanged += new System.EventHandler(this.Pb_VisibleChanged);
            // 
            // gvOnline
            // 
            this.gvOnline.AllowUserToAddRows = false;
            this.gvOnline.AllowUserToDeleteRows = false;
            this.gvOnline.AllowUserToResizeRows = false;
            this.gvOnline.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill;
            this.gvOnline.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells;
            this.gvOnline.BackgroundColor = System.Drawing.Color.FromArgb(255, 255, 255);
            this.gvOnline.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.gvOnline.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None;
            this.gvOnline.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None;
            dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(0, 174, 219);
            dataGridViewCellStyle1.Font = new System.Drawing.Font("Segoe UI", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            dataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(255, 255, 255);
            dataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(0, 198, 247);
            dataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.FromArgb(17, 17, 17);
            dataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.gvOnline.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle1;
            this.gvOnline.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(255, 255, 255);
            dataGridViewCellStyle2.Font = new System.Drawing.Font("Segoe UI", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            dataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(136, 136, 136);
            dataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(0, 198, 247);
            dataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.FromArgb(17, 17, 17);
            dataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
            this.gvOnline.DefaultCellStyle = dataGridViewCellStyle2;
            this.gvOnline.EnableHeadersVisualStyles = false;
            this.gvOnline.Font = new System.Drawing.Font("Segoe UI", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.gvOnline.GridColor = System.Drawing.Color.FromArgb(255, 255, 255);
            this.gvOnline.Location = new System.Drawing.Point(3, 6);
            this.gvOnline.Name = "gvOnline";
            this.gvOnline.ReadOnly = true;
            this.gvOnline.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None;
            dataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(0, 174, 219);
            dataGridViewCellStyle3.Font = new System.Drawing.Font("Segoe UI", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            dataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(255, 255, 255);
            dataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(0, 198, 247);
            dataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.FromArgb(17, 17, 17);
            dataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.gvOnline.RowHeadersDefaultCellStyle = dataGridViewCellStyle3;
            this.gvOnline.RowHeadersVisible = false;
            this.gvOnline.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing;
            this.gvOnline.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.gvOnline.ShowCellToolTips = false;
            this.gvOnline.ShowEditingIcon = false;
            this.gvOnline.Size = new System.Drawing.Size(171, 213);
            this.gvOnline.TabIndex = 0;
            this.gvOnline.Visible = false;
            this.gvOnline.CellClick += new System.Windows.Forms.DataGridViewCellEventHandler(this.gvOnline_CellClick);
            // 
            // gbRegCheck
            // 
            this.gbRegCheck.Controls.Add(this.btnStartOES);
            this.gbRegCheck.Controls.Add(this.lblAdminSettings);
            this.gbRegCheck.Controls.Add(this.pbRegCheckOES);
            this.gbRegCheck.Controls.Add(this.lblOESRegCheckFail);
            this.gbRegCheck.Controls.Add(this.lblOESRegIp);
            this.gbRegCheck.Controls.Add(this.lblRegCheckOES);
            this.gbRegCheck.Controls.Add(this.lblRegInfo);
            this.gbRegCheck.Location = new System.Drawing.Point(522, 108);
            this.gbRegCheck.Name = "gbRegCheck";
            this.gbRegCheck.Size = new System.Drawing.Size(420, 235);
            this.gbRegCheck.TabIndex = 4;
            this.gbRegCheck.TabStop = false;
            this.gbRegCheck.Text = "Local OES server";
            this.gbRegCheck.Visible = false;
            this.gbRegCheck.VisibleChanged += new System.EventHandler(this.gbRegCheck_VisibleChanged);
            // 
            // btnStartOES
            // 
            this.btnStartOES.Font = new System.Drawing.Font("Arial Narrow", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnStartOES.Location = new System.Drawing.Point(298, 62);
            this.btnStartOES.Name = "btnStartOES";
            this.btnStartOES.Size = new System.Drawing.Size(75, 30);
            this.btnStartOES.TabIndex = 24;
            this.btnStartOES.Text = "Start OES";
            this.btnStartOES.Visible = false;
            this.btnStartOES.Click += new System.EventHandler(this.btnStartOES_Click);
            // 
            // lblAdminSettings
            // 
            this.lblAdminSettings.AutoSize = true;
            this.lblAdminSettings.Cursor = System.Windows.Forms.Cursors.Hand;
            this.lblAdminSettings.ForeColor = System.Drawing.SystemColors.Highlight;
            this.lblAdminSettings.Location = new System.Drawing.Point(341, 216);
            this.lblAdminSettings.Name = "lblAdminSettings";
            this.lblAdminSettings.Size = new System.Drawing.Size(77, 13);
            this.lblAdminSettings.TabIndex = 22;
            this.lblAdminSettings.Text = "Admin Settings";
            this.lblAdminSettings.Visible = false;
            this.lblAdminSettings.Click += new System.EventHandler(this.lblAdminSettings_Click);
            // 
            // pbRegCheckOES
            // 
            this.pbRegCheckOES.Location = new System.Drawing.Point(298, 69);
            this.pbRegCheckOES.Name = "pbRegCheckOES";
            this.pbRegCheckOES.Size = new System.Drawing.Size(100, 15);
            this.pbRegCheckOES.Step = 20;
            this.pbRegCheckOES.TabIndex = 19;
            this.pbRegCheckOES.Visible = false;
            // 
            // lblOESRegCheckFail
            // 
            this.lblOESRegCheckFail.AutoSize = true;
            this.lblOESRegCheckFail.Font = new System.Drawing.Font("Arial Narrow", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblOESRegCheckFail.ForeColor = System.Drawing.Color.Firebrick;
            this.lblOESRegCheckFail.Location = new System.Drawing.Point(28, 94);
            this.lblOESRegCheckFail.Name = "lblOESRegCheckFail";
            this.lblOESRegCheckFail.Size = new System.Drawing.Size(35, 20);
            this.lblOESRegCheckFail.TabIndex = 19;
            this.lblOESRegCheckFail.Text = "OES";
            this.lblOESRegCheckFail.Visible = false;
            this.lblOESRegCheckFail.VisibleChanged += new System.EventHandler(this.lblOESRegCheckFail_VisibleChanged);
            // 
            // lblOESRegIp
            // 
            this.lblOESRegIp.AutoSize = true;
            this.lblOESRegIp.Font = new System.Drawing.Font("Arial Narrow", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblOESRegIp.Location = new System.Drawing.Point(172, 69);
            this.lblOESRegIp.Name = "lblOESRegIp";
            this.lblOESRegIp.Size = new System.Drawing.Size(91, 20);
            this.lblOESRegIp.TabIndex = 20;
            this.lblOESRegIp.Text = "Not Registered";
            // 
            // lblRegCheckOES
            // 
            this.lblRegCheckOES.AutoSize = true;
            this.lblRegCheckOES.Font = new System.Drawing.Font("Arial Narrow", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblRegCheckOES.Location = new System.Drawing.Point(29, 69);
            this.lblRegCheckOES.Name = "lblRegCheckOES";
            this.lblRegCheckOES.Size = new System.Drawing.Size(140, 20);
            this.lblRegCheckOES.TabIndex = 19;
            this.lblRegCheckOES.Text = "OES server name or IP :";
            // 
            // lblRegInfo
            // 
            this.lblRegInfo.Font = new System.Drawing.Font("Arial Narrow", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblRegInfo.Location = new System.Drawing.Point(29, 169);
            this.lblRegInfo.Name = "lblRegInfo";
            this.lblRegInfo.Size = new System.Drawing.Size(372, 44);
            this.lblRegInfo.TabIndex = 23;
            this.lblRegInfo.Text = "Try again by closing application or Click on 'Admin Settings' \r\nto change server name/IP.";
            this.lblRegInfo.Visible = false;
            // 
            // lblCloseBrowser
            // 
            this.lblCloseBrowser.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.lblCloseBrowser.Image = ((System.Drawing.Image)(resources.GetObject("lblCloseBrowser.Image")));
            this.lblCloseBrowser.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            this.lblCloseBrowser.Location = new System.Drawing.Point(1017, -56);
            this.lblCloseBrowser.Name = "lblCloseBrowser";
            this.lblCloseBrowser.Size = new System.Drawing.Size(25, 25);
            this.lblCloseBrowser.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
            this.lblCloseBrowser.TabIndex = 6;
            this.lblCloseBrowser.TabStop = false;
            this.lblCloseBrowser.Click += new System.EventHandler(this.lblCloseBrowser_Click);
            // 
            // frmRegistration_cyririo
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(1026, 752);
            this.Controls.Add(this.lblCloseBrowser);
            this.Controls.Add(this.gbRegCheck);
            this.Controls.Add(this.pnlStartup);
            this.Controls.Add(this.tabControl1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmRegistration_cyririo";
            this.Padding = new System.Windows.Forms.Padding(3);
            this.TopMost = true;
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frmRegistration_FormClosing);
            this.Load += new System.EventHandler(this.frmRegistration_Load);
            this.pnlStartup.ResumeLayout(false);
            this.pnlStartup.PerformLayout();
            this.tabControl1.ResumeLayout(false);
            this.tbOffline.ResumeLayout(false);
            this.gbReg.ResumeLayout(false);
            this.gbReg.PerformLayout();
            this.tbOnline.ResumeLayout(false);
            this.tbOnline.PerformLayout();
            this.pnlVenueCodeSetting.ResumeLayout(false);
            this.pnlVenueCodeSetting.PerformLayout();
            this.panel3.ResumeLayout(false);
            this.panel3.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gvOnline)).EndInit();
            this.gbRegCheck.ResumeLayout(false);
            this.gbRegCheck.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblCloseBrowser)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        private System.Windows.Forms.Panel pnlStartup;
        private System.Windows.Forms.RadioButton rdOnline;
        private System.Windows.Forms.RadioButton rdOffline;
        private System.Windows.Forms.TabControl tabControl1;
        private System.Windows.Forms.TabPage tbOffline;
        private System.Windows.Forms.TabPage tbOnline;
        private System.Windows.Forms.Button btnAuth;
        private System.Windows.Forms.TextBox txtOESIp;
        private System.Windows.Forms.Label lblOESIp;
        private System.Windows.Forms.GroupBox gbReg;
        private System.Windows.Forms.Label lblStartQus;
        private System.Windows.Forms.ProgressBar pbOESAuth;
        private System.Windows.Forms.ProgressBar pbERAAuth;
        private System.Windows.Forms.Label lblOESAuthFail;
        private System.Windows.Forms.GroupBox gbRegCheck;
        private System.Windows.Forms.Label lblRegInfo;
        private System.Windows.Forms.Label lblAdminSettings;
        private System.Windows.Forms.ProgressBar pbRegCheckOES;
        private System.Windows.Forms.Label lblOESRegCheckFail;
        private System.Windows.Forms.Label lblOESRegIp;
        private System.Windows.Forms.Label lblRegCheckOES;
        internal System.Windows.Forms.PictureBox lblCloseBrowser;
        private System.Windows.Forms.DataGridView gvOnline;
        private System.Windows.Forms.ProgressBar pbOnlineData;
        private System.Windows.Forms.Label lblOnlineProgressInfo;
        private System.Windows.Forms.Panel pnlVenueCodeSetting;
        private System.Windows.Forms.Label lblPleaseWaitAuthentication;
        private System.Windows.Forms.Button btnValidate;
        private System.Windows.Forms.Button button1;
        private System.Windows.Forms.Button button2;
        private System.Windows.Forms.Panel panel3;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.Label lblSupervisorPwd;
        private System.Windows.Forms.TextBox txtSuperVisorPwd;
        private System.Windows.Forms.Label lblVenueCode;
        private System.Windows.Forms.TextBox txtVenueCode;
        private System.Windows.Forms.Button btnStartOES;
        private System.Windows.Forms.Button btnStartPrcd;
        private System.Windows.Forms.Label metroLabel2;
        private System.Windows.Forms.Label metroLabel1;
    }
}
