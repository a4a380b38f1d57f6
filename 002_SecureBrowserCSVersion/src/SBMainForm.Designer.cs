namespace Secure_Browser_CS_Version
{
    partial class SBMainForm
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        internal System.Windows.Forms.Timer volumeUpTimer;

        private System.ComponentModel.BackgroundWorker venueCodeBackgroundWorker;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }

            KeyboardBlocker.Dispose();

            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        private int cnt;
        private System.Windows.Forms.Label lblInitMessage;
        private string _panelWatermarkText;
        internal System.Windows.Forms.Panel BackgroundImgPnl;
        private System.Windows.Forms.Label VideoStart;
        private System.Windows.Forms.Label VideoStop;
        private System.Windows.Forms.Label btShowPrev;
        internal System.Windows.Forms.Panel wb;
        internal System.Windows.Forms.PictureBox lblCloseBrowser;
        private System.Windows.Forms.Panel statusPnl;
        private System.Windows.Forms.Label srverNmLbl;
        private System.Windows.Forms.Panel passPnl;
        internal System.Windows.Forms.Panel settingPnlConfirm;
        internal System.Windows.Forms.Button btnCancle1;
        internal System.Windows.Forms.Button btnYes;
        internal System.Windows.Forms.Label lblconfrim;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Panel panel2;
        private System.Windows.Forms.Label label2;
        internal System.Windows.Forms.Button btnCancle;
        internal System.Windows.Forms.Label lblerror;
        internal System.Windows.Forms.Button btnProceed;
        internal System.Windows.Forms.TextBox txtPassForClose;
        private System.Windows.Forms.Label lblConfirmMsg;
        private System.Windows.Forms.Label lblversioninfo;
        private System.Windows.Forms.Button btnCloseYes;
        private System.Windows.Forms.Button btnCloseNo;
        private System.Windows.Forms.Panel pnlConfirmClose;
        internal System.Windows.Forms.Label label3;
        private System.Windows.Forms.FlowLayoutPanel fLPTop;
        internal System.Windows.Forms.PictureBox picDownload;
        internal System.Windows.Forms.PictureBox lblMinimize;
        private System.Windows.Forms.PictureBox animationLoading;
        private System.Windows.Forms.FlowLayoutPanel flowLayoutPanel1;
        private System.Windows.Forms.Label llblAdminSettings;
        private System.Windows.Forms.PictureBox loading;
        private System.Windows.Forms.Label lblStatus;
        private System.Windows.Forms.Button addBtnGo;
        private System.Windows.Forms.TextBox addTxt;

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(SBMainForm));
            this.volumeUpTimer = new System.Windows.Forms.Timer(this.components);
            this.lblInitMessage = new System.Windows.Forms.Label();
            this.wb = new System.Windows.Forms.Panel();
            this.animationLoading = new System.Windows.Forms.PictureBox();
            this.passPnl = new System.Windows.Forms.Panel();
            this.settingPnlConfirm = new System.Windows.Forms.Panel();
            this.lblConfirmMsg = new System.Windows.Forms.Label();
            this.btnCancle1 = new System.Windows.Forms.Button();
            this.btnYes = new System.Windows.Forms.Button();
            this.lblconfrim = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.panel2 = new System.Windows.Forms.Panel();
            this.label2 = new System.Windows.Forms.Label();
            this.btnCancle = new System.Windows.Forms.Button();
            this.lblerror = new System.Windows.Forms.Label();
            this.btnProceed = new System.Windows.Forms.Button();
            this.txtPassForClose = new System.Windows.Forms.TextBox();
            this.btnCloseYes = new System.Windows.Forms.Button();
            this.btnCloseNo = new System.Windows.Forms.Button();
            this.pnlConfirmClose = new System.Windows.Forms.Panel();
            this.label3 = new System.Windows.Forms.Label();
            this.statusPnl = new System.Windows.Forms.Panel();
            this.lblStatus = new System.Windows.Forms.Label();
            this.flowLayoutPanel1 = new System.Windows.Forms.FlowLayoutPanel();
            this.llblAdminSettings = new System.Windows.Forms.Label();
            this.loading = new System.Windows.Forms.PictureBox();
            this.lblversioninfo = new System.Windows.Forms.Label();
            this.srverNmLbl = new System.Windows.Forms.Label();
            this.lblCloseBrowser = new System.Windows.Forms.PictureBox();
            this.BackgroundImgPnl = new System.Windows.Forms.Panel();
            this.addBtnGo = new System.Windows.Forms.Button();
            this.addTxt = new System.Windows.Forms.TextBox();
            this.lblMinimize = new System.Windows.Forms.PictureBox();
            this.btShowPrev = new System.Windows.Forms.Label();
            this.fLPTop = new System.Windows.Forms.FlowLayoutPanel();
            this.VideoStart = new System.Windows.Forms.Label();
            this.VideoStop = new System.Windows.Forms.Label();
            this.picDownload = new System.Windows.Forms.PictureBox();
            this.wb.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.animationLoading)).BeginInit();
            this.passPnl.SuspendLayout();
            this.settingPnlConfirm.SuspendLayout();
            this.panel2.SuspendLayout();
            this.pnlConfirmClose.SuspendLayout();
            this.statusPnl.SuspendLayout();
            this.flowLayoutPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.loading)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCloseBrowser)).BeginInit();
            this.BackgroundImgPnl.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblMinimize)).BeginInit();
            this.fLPTop.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picDownload)).BeginInit();
            this.SuspendLayout();
            // 
            // lblInitMessage
            // 
            this.lblInitMessage.BackColor = System.Drawing.SystemColors.Control;
            this.lblInitMessage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            resources.ApplyResources(this.lblInitMessage, "lblInitMessage");
            this.lblInitMessage.Name = "lblInitMessage";
            // 
            // wb
            // 
            this.wb.Controls.Add(this.animationLoading);
            resources.ApplyResources(this.wb, "wb");
            this.wb.Name = "wb";
            // 
            // animationLoading
            // 
            this.animationLoading.BackColor = System.Drawing.Color.Transparent;
            resources.ApplyResources(this.animationLoading, "animationLoading");
            this.animationLoading.Image = global::Secure_Browser_CS_Version.Properties.Resources.final;
            this.animationLoading.InitialImage = global::Secure_Browser_CS_Version.Properties.Resources.final;
            this.animationLoading.Name = "animationLoading";
            this.animationLoading.TabStop = false;
            // 
            // passPnl
            // 
       

            this.passPnl.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(232)))), ((int)(((byte)(232)))), ((int)(((byte)(232)))));
            this.passPnl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.passPnl.Controls.Add(this.settingPnlConfirm);
            this.passPnl.Controls.Add(this.label1);
            this.passPnl.Controls.Add(this.panel2);
            this.passPnl.Controls.Add(this.btnCancle);
            this.passPnl.Controls.Add(this.lblerror);
            this.passPnl.Controls.Add(this.btnProceed);
            this.passPnl.Controls.Add(this.txtPassForClose);
            resources.ApplyResources(this.passPnl, "passPnl");
            this.passPnl.Name = "passPnl";
            // 
            // settingPnlConfirm
            // 
            this.settingPnlConfirm.BackColor = System.Drawing.Color.White;
            this.settingPnlConfirm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.settingPnlConfirm.Controls.Add(this.lblConfirmMsg);
            this.settingPnlConfirm.Controls.Add(this.btnCancle1);
            this.settingPnlConfirm.Controls.Add(this.btnYes);
            this.settingPnlConfirm.Controls.Add(this.lblconfrim);
            resources.ApplyResources(this.settingPnlConfirm, "settingPnlConfirm");
            this.settingPnlConfirm.Name = "settingPnlConfirm";
            // 
            // lblConfirmMsg
            // 
            resources.ApplyResources(this.lblConfirmMsg, "lblConfirmMsg");
            this.lblConfirmMsg.ForeColor = System.Drawing.Color.Black;
            this.lblConfirmMsg.Name = "lblConfirmMsg";
            // 
            // btnCancle1
            // 
            this.btnCancle1.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            resources.ApplyResources(this.btnCancle1, "btnCancle1");
            this.btnCancle1.Name = "btnCancle1";
            this.btnCancle1.UseVisualStyleBackColor = true;
            this.btnCancle1.Click += new System.EventHandler(this.btnCancle1_Click);
            // 
            // btnYes
            // 
            this.btnYes.DialogResult = System.Windows.Forms.DialogResult.OK;
            resources.ApplyResources(this.btnYes, "btnYes");
            this.btnYes.Name = "btnYes";
            this.btnYes.UseVisualStyleBackColor = true;
            this.btnYes.Click += new System.EventHandler(this.btnYes_Click);
            // 
            // lblconfrim
            // 
            resources.ApplyResources(this.lblconfrim, "lblconfrim");
            this.lblconfrim.ForeColor = System.Drawing.Color.Red;
            this.lblconfrim.Name = "lblconfrim";
            // 
            // label1
            // 
            resources.ApplyResources(this.label1, "label1");
            this.label1.Name = "label1";
            // 
            // panel2
            // 
            resources.ApplyResources(this.panel2, "panel2");
            this.panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.panel2.Controls.Add(this.label2);
            this.panel2.Name = "panel2";
            // 
            // label2
            // 
            resources.ApplyResources(this.label2, "label2");
            this.label2.BackColor = System.Drawing.Color.Transparent;
            this.label2.Name = "label2";
            // 
            // btnCancle
            // 
            this.btnCancle.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            resources.ApplyResources(this.btnCancle, "btnCancle");
            this.btnCancle.Name = "btnCancle";
            this.btnCancle.UseVisualStyleBackColor = true;
            this.btnCancle.Click += new System.EventHandler(this.btnCancle_Click);
            // 
            // lblerror
            // 
            resources.ApplyResources(this.lblerror, "lblerror");
            this.lblerror.ForeColor = System.Drawing.Color.Red;
            this.lblerror.Name = "lblerror";
            // 
            // btnProceed
            // 
            this.btnProceed.DialogResult = System.Windows.Forms.DialogResult.OK;
            resources.ApplyResources(this.btnProceed, "btnProceed");
            this.btnProceed.Name = "btnProceed";
            this.btnProceed.UseVisualStyleBackColor = true;
            this.btnProceed.Click += new System.EventHandler(this.btnProceed_Click);
            // 
            // txtPassForClose
            // 
            resources.ApplyResources(this.txtPassForClose, "txtPassForClose");
            this.txtPassForClose.Name = "txtPassForClose";
            this.txtPassForClose.KeyDown += new System.Windows.Forms.KeyEventHandler(this.txtPassForClose_KeyDown);
            // 
            // btnCloseYes
            // 
            this.btnCloseYes.DialogResult = System.Windows.Forms.DialogResult.Yes;
            resources.ApplyResources(this.btnCloseYes, "btnCloseYes");
            this.btnCloseYes.Name = "btnCloseYes";
            this.btnCloseYes.UseVisualStyleBackColor = true;
            this.btnCloseYes.Click += new System.EventHandler(this.btnCloseYes_Click);
            // 
            // btnCloseNo
            // 
            this.btnCloseNo.DialogResult = System.Windows.Forms.DialogResult.No;
            resources.ApplyResources(this.btnCloseNo, "btnCloseNo");
            this.btnCloseNo.Name = "btnCloseNo";
            this.btnCloseNo.UseVisualStyleBackColor = true;
            this.btnCloseNo.Click += new System.EventHandler(this.btnCloseNo_Click);
            // 
            // pnlConfirmClose
            // 
            this.pnlConfirmClose.BackColor = System.Drawing.Color.Gainsboro;
            this.pnlConfirmClose.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.pnlConfirmClose.Controls.Add(this.label3);
            this.pnlConfirmClose.Controls.Add(this.btnCloseNo);
            this.pnlConfirmClose.Controls.Add(this.btnCloseYes);
            resources.ApplyResources(this.pnlConfirmClose, "pnlConfirmClose");
            this.pnlConfirmClose.Name = "pnlConfirmClose";
            // 
            // label3
            // 
            resources.ApplyResources(this.label3, "label3");
            this.label3.ForeColor = System.Drawing.Color.Black;
            this.label3.Name = "label3";
            // 
            // statusPnl
            // 
            this.statusPnl.Controls.Add(this.lblStatus);
            this.statusPnl.Controls.Add(this.flowLayoutPanel1);
            this.statusPnl.Controls.Add(this.lblversioninfo);
            this.statusPnl.Controls.Add(this.srverNmLbl);
            resources.ApplyResources(this.statusPnl, "statusPnl");
            this.statusPnl.Name = "statusPnl";
            // 
            // lblStatus
            // 
            this.lblStatus.AutoEllipsis = true;
            resources.ApplyResources(this.lblStatus, "lblStatus");
            this.lblStatus.BackColor = System.Drawing.Color.Transparent;
            this.lblStatus.Cursor = System.Windows.Forms.Cursors.No;
            this.lblStatus.ForeColor = System.Drawing.SystemColors.ControlDark;
            this.lblStatus.Name = "lblStatus";
            // 
            // flowLayoutPanel1
            // 
            this.flowLayoutPanel1.BackColor = System.Drawing.Color.Transparent;
            this.flowLayoutPanel1.Controls.Add(this.llblAdminSettings);
            this.flowLayoutPanel1.Controls.Add(this.loading);
            resources.ApplyResources(this.flowLayoutPanel1, "flowLayoutPanel1");
            this.flowLayoutPanel1.Name = "flowLayoutPanel1";
            // 
            // llblAdminSettings
            // 
            resources.ApplyResources(this.llblAdminSettings, "llblAdminSettings");
            this.llblAdminSettings.BackColor = System.Drawing.Color.Transparent;
            this.llblAdminSettings.Cursor = System.Windows.Forms.Cursors.Hand;
            this.llblAdminSettings.Name = "llblAdminSettings";
            this.llblAdminSettings.TabStop = true;
            this.llblAdminSettings.Click += new System.EventHandler(this.llblAdminSettings_Click);
            // 
            // loading
            // 
            resources.ApplyResources(this.loading, "loading");
            this.loading.BackColor = System.Drawing.Color.Transparent;
            this.loading.Image = global::Secure_Browser_CS_Version.Properties.Resources.loading_img;
            this.loading.Name = "loading";
            this.loading.TabStop = false;
            // 
            // lblversioninfo
            // 
            resources.ApplyResources(this.lblversioninfo, "lblversioninfo");
            this.lblversioninfo.BackColor = System.Drawing.Color.Transparent;
            this.lblversioninfo.ForeColor = System.Drawing.SystemColors.ControlDark;
            this.lblversioninfo.Name = "lblversioninfo";
            // 
            // srverNmLbl
            // 
            resources.ApplyResources(this.srverNmLbl, "srverNmLbl");
            this.srverNmLbl.BackColor = System.Drawing.Color.Transparent;
            this.srverNmLbl.ForeColor = System.Drawing.SystemColors.ControlDark;
            this.srverNmLbl.Name = "srverNmLbl";
            // 
            // lblCloseBrowser
            // 
            resources.ApplyResources(this.lblCloseBrowser, "lblCloseBrowser");
            this.lblCloseBrowser.Cursor = System.Windows.Forms.Cursors.Hand;
            this.lblCloseBrowser.Name = "lblCloseBrowser";
            this.lblCloseBrowser.TabStop = false;
            this.lblCloseBrowser.Click += new System.EventHandler(this.lblCloseBrowser_Click);
            // 
            // BackgroundImgPnl
            // 
            this.BackgroundImgPnl.Controls.Add(this.addBtnGo);
            this.BackgroundImgPnl.Controls.Add(this.addTxt);
            this.BackgroundImgPnl.Controls.Add(this.lblMinimize);
            this.BackgroundImgPnl.Controls.Add(this.btShowPrev);
            this.BackgroundImgPnl.Controls.Add(this.fLPTop);
            resources.ApplyResources(this.BackgroundImgPnl, "BackgroundImgPnl");
            this.BackgroundImgPnl.Name = "BackgroundImgPnl";
            // 
            // addBtnGo
            // 
            resources.ApplyResources(this.addBtnGo, "addBtnGo");
            this.addBtnGo.Name = "addBtnGo";
            this.addBtnGo.UseVisualStyleBackColor = true;
            this.addBtnGo.Click += new System.EventHandler(this.addBtnGo_Click);
            // 
            // addTxt
            // 
            resources.ApplyResources(this.addTxt, "addTxt");
            this.addTxt.Name = "addTxt";
            this.addTxt.KeyUp += new System.Windows.Forms.KeyEventHandler(this.addTxt_KeyUp);
            // 
            // lblMinimize
            // 
            resources.ApplyResources(this.lblMinimize, "lblMinimize");
            this.lblMinimize.Cursor = System.Windows.Forms.Cursors.Hand;
            this.lblMinimize.Image = global::Secure_Browser_CS_Version.Properties.Resources.imageedit_15_5707427013;
            this.lblMinimize.Name = "lblMinimize";
            this.lblMinimize.TabStop = false;
            this.lblMinimize.Click += new System.EventHandler(this.lblMinimize_Click);
            // 
            // btShowPrev
            // 
            resources.ApplyResources(this.btShowPrev, "btShowPrev");
            this.btShowPrev.BackColor = System.Drawing.Color.Transparent;
            this.btShowPrev.Name = "btShowPrev";
            // 
            // fLPTop
            // 
            resources.ApplyResources(this.fLPTop, "fLPTop");
            this.fLPTop.BackColor = System.Drawing.Color.Transparent;
            this.fLPTop.Controls.Add(this.VideoStart);
            this.fLPTop.Controls.Add(this.VideoStop);
            this.fLPTop.Controls.Add(this.picDownload);
            this.fLPTop.Name = "fLPTop";
            // 
            // VideoStart
            // 
            resources.ApplyResources(this.VideoStart, "VideoStart");
            this.VideoStart.BackColor = System.Drawing.Color.Transparent;
            this.VideoStart.Name = "VideoStart";
            // 
            // VideoStop
            // 
            resources.ApplyResources(this.VideoStop, "VideoStop");
            this.VideoStop.BackColor = System.Drawing.Color.Transparent;
            this.VideoStop.Name = "VideoStop";
            // 
            // picDownload
            // 
            this.picDownload.Image = global::Secure_Browser_CS_Version.Properties.Resources.download_free_loops_2;
            resources.ApplyResources(this.picDownload, "picDownload");
            this.picDownload.Name = "picDownload";
            this.picDownload.TabStop = false;
            this.picDownload.MouseHover += new System.EventHandler(this.picDownload_MouseHover);
            // 
            // SBMainForm
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.pnlConfirmClose);
            this.Controls.Add(this.passPnl);
            this.Controls.Add(this.statusPnl);
            this.Controls.Add(this.lblInitMessage);
            this.Controls.Add(this.lblCloseBrowser);
            this.Controls.Add(this.BackgroundImgPnl);
            this.Controls.Add(this.wb);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            this.Name = "SBMainForm";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.SBMainForm_FormClosing);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.SBMainForm_FormClosed);
            this.Load += new System.EventHandler(this.SBMainForm_Load);
            this.wb.ResumeLayout(false);
            this.wb.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.animationLoading)).EndInit();
            this.passPnl.ResumeLayout(false);
            this.passPnl.PerformLayout();
            this.settingPnlConfirm.ResumeLayout(false);
            this.settingPnlConfirm.PerformLayout();
            this.panel2.ResumeLayout(false);
            this.panel2.PerformLayout();
            this.pnlConfirmClose.ResumeLayout(false);
            this.pnlConfirmClose.PerformLayout();
            this.statusPnl.ResumeLayout(false);
            this.statusPnl.PerformLayout();
            this.flowLayoutPanel1.ResumeLayout(false);
            this.flowLayoutPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.loading)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblCloseBrowser)).EndInit();
            this.BackgroundImgPnl.ResumeLayout(false);
            this.BackgroundImgPnl.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblMinimize)).EndInit();
            this.fLPTop.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.picDownload)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion
        private void HideBrowserPanel() 
        {
            wb.Visible = false;
        }

        private void DisableBrowserPanel()
        {
            wb.Enabled = false;
        }
        private void ClearTopMost()
        {
            TopMost = false;
        }
        private void HideForm()
        {
            this.Visible = false;
        }
    }
}
