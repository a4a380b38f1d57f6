namespace Secure_Browser_CS_Version
{
    public partial class WizardTermsandConditions
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        private System.Windows.Forms.Panel pnlContent;
        private System.Windows.Forms.Label lblHeading;
        private System.Windows.Forms.Button btnProceed;
        public System.Windows.Forms.Panel pnlTerms;
        public System.Windows.Forms.Timer tmrTerms;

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

        /// <summary>
        /// Required method for Designer support.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.pnlContent = new System.Windows.Forms.Panel();
            this.btnProceed = new System.Windows.Forms.Button();
            this.pnlTerms = new System.Windows.Forms.Panel();
            this.lblHeading = new System.Windows.Forms.Label();
            this.tmrTerms = new System.Windows.Forms.Timer(this.components);
            this.pnlContent.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlContent
            // 
            this.pnlContent.AutoScroll = true;
            this.pnlContent.BackColor = System.Drawing.Color.White;
            this.pnlContent.Controls.Add(this.btnProceed);
            this.pnlContent.Controls.Add(this.pnlTerms);
            this.pnlContent.Controls.Add(this.lblHeading);
            this.pnlContent.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlContent.Location = new System.Drawing.Point(0, 0);
            this.pnlContent.Name = "pnlContent";
            this.pnlContent.Size = new System.Drawing.Size(685, 380);
            this.pnlContent.TabIndex = 4;
            // 
            // btnProceed
            // 
            this.btnProceed.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.btnProceed.BackColor = System.Drawing.Color.SteelBlue;
            this.btnProceed.Enabled = false;
            this.btnProceed.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnProceed.ForeColor = System.Drawing.Color.White;
            this.btnProceed.Location = new System.Drawing.Point(297, 350);
            this.btnProceed.Name = "btnProceed";
            this.btnProceed.Size = new System.Drawing.Size(104, 30);
            this.btnProceed.TabIndex = 11;
            this.btnProceed.Text = "Proceed";
            this.btnProceed.UseVisualStyleBackColor = false;
            this.btnProceed.Click += new System.EventHandler(this.btnProceed_Click);
            // 
            // pnlTerms
            // 
            this.pnlTerms.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.pnlTerms.AutoScroll = true;
            this.pnlTerms.AutoSize = true;
            this.pnlTerms.BackColor = System.Drawing.Color.White;
            this.pnlTerms.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.pnlTerms.Location = new System.Drawing.Point(2, 58);
            this.pnlTerms.Name = "pnlTerms";
            this.pnlTerms.Size = new System.Drawing.Size(680, 267);
            this.pnlTerms.TabIndex = 4;
            this.pnlTerms.Visible = false;
            // 
            // lblHeading
            // 
            this.lblHeading.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblHeading.AutoSize = true;
            this.lblHeading.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblHeading.Location = new System.Drawing.Point(210, 15);
            this.lblHeading.Name = "lblHeading";
            this.lblHeading.Size = new System.Drawing.Size(254, 16);
            this.lblHeading.TabIndex = 3;
            this.lblHeading.Text = "Exam Client Usage Terms & Conditions";
            this.lblHeading.UseMnemonic = false;
            // 
            // tmrTerms
            // 
            this.tmrTerms.Enabled = true;
            this.tmrTerms.Tick += new System.EventHandler(this.tmrTerms_Tick);
            // 
            // WizardTermsandConditions
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(96F, 96F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
            this.AutoSize = true;
            this.ClientSize = new System.Drawing.Size(685, 380);
            this.Controls.Add(this.pnlContent);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "WizardTermsandConditions";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.TopMost = true;
            this.Load += new System.EventHandler(this.WizardTermsandConditions_Load);
            this.pnlContent.ResumeLayout(false);
            this.pnlContent.PerformLayout();
            this.ResumeLayout(false);
        }
    }
}
