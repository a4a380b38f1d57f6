namespace Secure_Browser_CS_Version
{
    partial class frmRegistration_elbezo
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        internal System.Windows.Forms.PictureBox lblCloseBrowser;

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
            base.Dispose(disposing);
        }

        System.ComponentModel.BackgroundWorker AuthBackgroundWorker;

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmRegistration_elbezo));
            this.lblCloseBrowser = new System.Windows.Forms.PictureBox();
            this.gbReg = new System.Windows.Forms.Panel();
            this.pnlTitle = new System.Windows.Forms.Panel();
            this.lblTitle = new System.Windows.Forms.Label();
            this.btnCancel = new System.Windows.Forms.Button();
            this.lblAdvanceSetting = new System.Windows.Forms.Label();
            this.lblERAAuthFail = new System.Windows.Forms.Label();
            this.lblOESAuthFail = new System.Windows.Forms.Label();
            this.pbERAAuth = new System.Windows.Forms.ProgressBar();
            this.pbOESAuth = new System.Windows.Forms.ProgressBar();
            this.txtERAIp = new System.Windows.Forms.TextBox();
            this.txtOESIp = new System.Windows.Forms.TextBox();
            this.btnAuth = new System.Windows.Forms.Button();
            this.lblRegFor = new System.Windows.Forms.Label();
            this.lblOESIp = new System.Windows.Forms.Label();
            this.lblERAIp = new System.Windows.Forms.Label();
            ((System.ComponentModel.ISupportInitialize)(this.lblCloseBrowser)).BeginInit();
            this.gbReg.SuspendLayout();
            this.pnlTitle.SuspendLayout();
            this.SuspendLayout();
            // 
            // lblCloseBrowser
            // 
            this.lblCloseBrowser.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.lblCloseBrowser.Image = ((System.Drawing.Image)(resources.GetObject("lblCloseBrowser.Image")));
            this.lblCloseBrowser.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            this.lblCloseBrowser.Location = new System.Drawing.Point(569, -59);
            this.lblCloseBrowser.Name = "lblCloseBrowser";
            this.lblCloseBrowser.Size = new System.Drawing.Size(25, 25);
            this.lblCloseBrowser.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
            this.lblCloseBrowser.TabIndex = 6;
            this.lblCloseBrowser.TabStop = false;
            this.lblCloseBrowser.Click += new System.EventHandler(this.lblCloseBrowser_Click);
            // 
            // gbReg
            // 
            this.gbReg.Controls.Add(this.pnlTitle);
            this.gbReg.Controls.Add(this.btnCancel);
            this.gbReg.Controls.Add(this.lblAdvanceSetting);
            this.gbReg.Controls.Add(this.lblERAAuthFail);
            this.gbReg.Controls.Add(this.lblOESAuthFail);
            this.gbReg.Controls.Add(this.pbERAAuth);
            this.gbReg.Controls.Add(this.pbOESAuth);
            this.gbReg.Controls.Add(this.txtERAIp);
            this.gbReg.Controls.Add(this.txtOESIp);
            this.gbReg.Controls.Add(this.btnAuth);
            this.gbReg.Controls.Add(this.lblRegFor);
            this.gbReg.Controls.Add(this.lblOESIp);
            this.gbReg.Controls.Add(this.lblERAIp);
            this.gbReg.Location = new System.Drawing.Point(0, 0);
            this.gbReg.Margin = new System.Windows.Forms.Padding(0);
            this.gbReg.Name = "gbReg";
            this.gbReg.Size = new System.Drawing.Size(456, 332);
            this.gbReg.TabIndex = 7;
            // 
            // pnlTitle
            // 
            this.pnlTitle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(21)))), ((int)(((byte)(152)))), ((int)(((byte)(69)))));
            this.pnlTitle.Controls.Add(this.lblTitle);
            this.pnlTitle.Location = new System.Drawing.Point(-1, -1);
            this.pnlTitle.Name = "pnlTitle";
            this.pnlTitle.Size = new System.Drawing.Size(457, 68);
            this.pnlTitle.TabIndex = 43;
            // 
            // lblTitle
            // 
            this.lblTitle.AutoSize = true;
            this.lblTitle.Font = new System.Drawing.Font("Arial", 15F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblTitle.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(241)))), ((int)(((byte)(247)))), ((int)(((byte)(243)))));
            this.lblTitle.Location = new System.Drawing.Point(89, 22);
            this.lblTitle.Name = "lblTitle";
            this.lblTitle.Size = new System.Drawing.Size(272, 23);
            this.lblTitle.TabIndex = 0;
            this.lblTitle.Text = "Enter local ERA server details";
            // 
            // btnCancel
            // 
            this.btnCancel.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(21)))), ((int)(((byte)(152)))), ((int)(((byte)(69)))));
            this.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnCancel.Font = new System.Drawing.Font("Arial", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnCancel.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(241)))), ((int)(((byte)(248)))), ((int)(((byte)(243)))));
            this.btnCancel.Location = new System.Drawing.Point(317, 215);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(83, 34);
            this.btnCancel.TabIndex = 42;
            this.btnCancel.Text = "Cancel";
            this.btnCancel.UseVisualStyleBackColor = false;
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // lblAdvanceSetting
            // 
            this.lblAdvanceSetting.AutoSize = true;
            this.lblAdvanceSetting.Cursor = System.Windows.Forms.Cursors.Hand;
            this.lblAdvanceSetting.Font = new System.Drawing.Font("Arial", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblAdvanceSetting.ForeColor = System.Drawing.SystemColors.Highlight;
            this.lblAdvanceSetting.Location = new System.Drawing.Point(354, 307);
            this.lblAdvanceSetting.Name = "lblAdvanceSetting";
            this.lblAdvanceSetting.Size = new System.Drawing.Size(93, 14);
            this.lblAdvanceSetting.TabIndex = 41;
            this.lblAdvanceSetting.Text = "Advance Settings";
            this.lblAdvanceSetting.Click += new System.EventHandler(this.lblAdvanceSetting_Click);
            // 
            // lblERAAuthFail
            // 
            this.lblERAAuthFail.AutoSize = true;
            this.lblERAAuthFail.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblERAAuthFail.ForeColor = System.Drawing.Color.Firebrick;
            this.lblERAAuthFail.Location = new System.Drawing.Point(11, 268);
            this.lblERAAuthFail.Name = "lblERAAuthFail";
            this.lblERAAuthFail.Size = new System.Drawing.Size(32, 15);
            this.lblERAAuthFail.TabIndex = 40;
            this.lblERAAuthFail.Text = "OES";
            this.lblERAAuthFail.Visible = false;
            // 
            // lblOESAuthFail
            // 
            this.lblOESAuthFail.AutoSize = true;
            this.lblOESAuthFail.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblOESAuthFail.ForeColor = System.Drawing.Color.Firebrick;
            this.lblOESAuthFail.Location = new System.Drawing.Point(11, 287);
            this.lblOESAuthFail.Name = "lblOESAuthFail";
            this.lblOESAuthFail.Size = new System.Drawing.Size(32, 15);
            this.lblOESAuthFail.TabIndex = 39;
            this.lblOESAuthFail.Text = "OES";
            this.lblOESAuthFail.Visible = false;
            // 
            // pbERAAuth
            // 
            this.pbERAAuth.Location = new System.Drawing.Point(47, 218);
            this.pbERAAuth.Name = "pbERAAuth";
            this.pbERAAuth.Size = new System.Drawing.Size(150, 27);
            this.pbERAAuth.Step = 20;
            this.pbERAAuth.TabIndex = 38;
            this.pbERAAuth.Visible = false;
            // 
            // pbOESAuth
            // 
            this.pbOESAuth.Location = new System.Drawing.Point(415, 163);
            this.pbOESAuth.Name = "pbOESAuth";
            this.pbOESAuth.Size = new System.Drawing.Size(16, 30);
            this.pbOESAuth.Step = 20;
            this.pbOESAuth.TabIndex = 37;
            this.pbOESAuth.Visible = false;
            // 
            // txtERAIp
            // 
            this.txtERAIp.Font = new System.Drawing.Font("Microsoft Sans Serif", 15F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtERAIp.Location = new System.Drawing.Point(47, 104);
            this.txtERAIp.Name = "txtERAIp";
            this.txtERAIp.Size = new System.Drawing.Size(357, 30);
            this.txtERAIp.TabIndex = 32;
            // 
            // txtOESIp
            // 
            this.txtOESIp.Font = new System.Drawing.Font("Microsoft Sans Serif", 15F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtOESIp.Location = new System.Drawing.Point(48, 167);
            this.txtOESIp.Name = "txtOESIp";
            this.txtOESIp.Size = new System.Drawing.Size(356, 30);
            this.txtOESIp.TabIndex = 31;
            this.txtOESIp.VisibleChanged += new System.EventHandler(this.gbReg_VisibleChanged);
            // 
            // btnAuth
            // 
            this.btnAuth.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(21)))), ((int)(((byte)(152)))), ((int)(((byte)(69)))));
            this.btnAuth.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnAuth.Font = new System.Drawing.Font("Arial", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnAuth.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(241)))), ((int)(((byte)(248)))), ((int)(((byte)(243)))));
            this.btnAuth.Location = new System.Drawing.Point(223, 215);
            this.btnAuth.Name = "btnAuth";
            this.btnAuth.Size = new System.Drawing.Size(84, 34);
            this.btnAuth.TabIndex = 33;
            this.btnAuth.Text = "P&roceed";
            this.btnAuth.UseVisualStyleBackColor = false;
            this.btnAuth.Click += new System.EventHandler(this.btnAuth_Click);
            // 
            // lblRegFor
            // 
            this.lblRegFor.AutoSize = true;
            this.lblRegFor.Location = new System.Drawing.Point(391, 132);
            this.lblRegFor.Name = "lblRegFor";
            this.lblRegFor.Size = new System.Drawing.Size(70, 13);
            this.lblRegFor.TabIndex = 34;
            this.lblRegFor.Text = "Register For :";
            this.lblRegFor.Visible = false;
            // 
            // lblOESIp
            // 
            this.lblOESIp.AutoSize = true;
            this.lblOESIp.Font = new System.Drawing.Font("Arial", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblOESIp.Location = new System.Drawing.Point(46, 145);
            this.lblOESIp.Name = "lblOESIp";
            this.lblOESIp.Size = new System.Drawing.Size(225, 17);
            this.lblOESIp.TabIndex = 35;
            this.lblOESIp.Text = "OES server name or IP address :";
            // 
            // lblERAIp
            // 
            this.lblERAIp.AutoSize = true;
            this.lblERAIp.Font = new System.Drawing.Font("Arial", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblERAIp.Location = new System.Drawing.Point(45, 82);
            this.lblERAIp.Name = "lblERAIp";
            this.lblERAIp.Size = new System.Drawing.Size(222, 17);
            this.lblERAIp.TabIndex = 36;
            this.lblERAIp.Text = "ERA server name or IP address :";
            // 
            // frmRegistration
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(238)))), ((int)(((byte)(238)))), ((int)(((byte)(238)))));
            this.ClientSize = new System.Drawing.Size(575, 373);
            this.Controls.Add(this.gbReg);
            this.Controls.Add(this.lblCloseBrowser);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmRegistration";
            this.TopMost = true;
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frmRegistration_FormClosing);
            this.Load += new System.EventHandler(this.frmRegistration_Load);
            ((System.ComponentModel.ISupportInitialize)(this.lblCloseBrowser)).EndInit();
            this.gbReg.ResumeLayout(false);
            this.gbReg.PerformLayout();
            this.pnlTitle.ResumeLayout(false);
            this.pnlTitle.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion

        private System.Windows.Forms.Panel gbReg;
        private System.Windows.Forms.Button btnCancel;
        private System.Windows.Forms.Label lblAdvanceSetting;
        private System.Windows.Forms.Label lblERAAuthFail;
        private System.Windows.Forms.Label lblOESAuthFail;
        private System.Windows.Forms.ProgressBar pbERAAuth;
        private System.Windows.Forms.ProgressBar pbOESAuth;
        private System.Windows.Forms.TextBox txtERAIp;
        private System.Windows.Forms.TextBox txtOESIp;
        private System.Windows.Forms.Button btnAuth;
        private System.Windows.Forms.Label lblRegFor;
        private System.Windows.Forms.Label lblOESIp;
        private System.Windows.Forms.Label lblERAIp;
        private System.Windows.Forms.Panel pnlTitle;
        private System.Windows.Forms.Label lblTitle;
    }
}
