namespace Secure_Browser_CS_Version
{
    partial class WizardWebcamForm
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
            this.components = new System.ComponentModel.Container();
            this.pnlContent = new System.Windows.Forms.Panel();
            this.pnlWebcam = new System.Windows.Forms.Panel();
            this.lblHeading = new System.Windows.Forms.Label();
            this.picWebCamLoad = new System.Windows.Forms.PictureBox();
            this.pnlweb = new System.Windows.Forms.Panel();
            this.lblContent = new System.Windows.Forms.Label();
            this.lblErroMsg = new System.Windows.Forms.Label();
            this.btnPrevious = new System.Windows.Forms.Button();
            this.btnStartCamera = new System.Windows.Forms.Button();
            this.btnYesCam = new System.Windows.Forms.Button();
            this.btnNoCam = new System.Windows.Forms.Button();
            this.tmrImage = new System.Windows.Forms.Timer(this.components);
            this.tmrFacecount = new System.Windows.Forms.Timer(this.components);
            this.tmrBlinkLabel = new System.Windows.Forms.Timer(this.components);
            this.pnlContent.SuspendLayout();
            this.pnlWebcam.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picWebCamLoad)).BeginInit();
            this.SuspendLayout();
            // 
            // pnlContent
            // 
            this.pnlContent.BackColor = System.Drawing.Color.White;
            this.pnlContent.Controls.Add(this.pnlWebcam);
            this.pnlContent.Controls.Add(this.btnPrevious);
            this.pnlContent.Controls.Add(this.btnStartCamera);
            this.pnlContent.Controls.Add(this.btnYesCam);
            this.pnlContent.Controls.Add(this.btnNoCam);
            this.pnlContent.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlContent.Location = new System.Drawing.Point(0, 0);
            this.pnlContent.Name = "pnlContent";
            this.pnlContent.Size = new System.Drawing.Size(685, 400);
            // 
            // pnlWebcam
            // 
            this.pnlWebcam.BackColor = System.Drawing.Color.FromArgb(245, 245, 245);
            this.pnlWebcam.Controls.Add(this.pnlweb);
            this.pnlWebcam.Controls.Add(this.picWebCamLoad);
            this.pnlWebcam.Controls.Add(this.lblHeading);
            this.pnlWebcam.Controls.Add(this.lblContent);
            this.pnlWebcam.Controls.Add(this.lblErroMsg);
            this.pnlWebcam.Location = new System.Drawing.Point(2, 3);
            this.pnlWebcam.Name = "pnlWebcam";
            this.pnlWebcam.Size = new System.Drawing.Size(680, 339);
            // 
            // lblHeading
            // 
            this.lblHeading.AutoSize = true;
            this.lblHeading.Font = new System.Drawing.Font("Arial", 28F, System.Drawing.FontStyle.Bold);
            this.lblHeading.ForeColor = System.Drawing.Color.FromArgb(169, 169, 169);
            this.lblHeading.Location = new System.Drawing.Point(160, 120);
            this.lblHeading.Name = "lblHeading";
            this.lblHeading.Text = "Test Your Webcam";
            this.lblHeading.Visible = false;
            // 
            // picWebCamLoad
            // 
            this.picWebCamLoad.Location = new System.Drawing.Point(300, 170);
            this.picWebCamLoad.Name = "picWebCamLoad";
            this.picWebCamLoad.Size = new System.Drawing.Size(88, 77);
            this.picWebCamLoad.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage;
            // 
            // pnlweb
            // 
            this.pnlweb.BackColor = System.Drawing.Color.White;
            this.pnlweb.Location = new System.Drawing.Point(138, 4);
            this.pnlweb.Name = "pnlweb";
            this.pnlweb.Size = new System.Drawing.Size(405, 300);
            this.pnlweb.Visible = false;
            // 
            // lblContent
            // 
            this.lblContent.AutoSize = true;
            this.lblContent.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Bold);
            this.lblContent.ForeColor = System.Drawing.Color.FromArgb(77, 77, 77);
            this.lblContent.Location = new System.Drawing.Point(270, 312);
            this.lblContent.Name = "lblContent";
            // 
            // lblErroMsg
            // 
            this.lblErroMsg.AutoSize = true;
            this.lblErroMsg.Location = new System.Drawing.Point(120, 270);
            this.lblErroMsg.Name = "lblErroMsg";
            this.lblErroMsg.Visible = false;
            // 
            // btnPrevious
            // 
            this.btnPrevious.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F);
            this.btnPrevious.Location = new System.Drawing.Point(235, 355);
            this.btnPrevious.Name = "btnPrevious";
            this.btnPrevious.Size = new System.Drawing.Size(90, 30);
            this.btnPrevious.Text = "Previous";
            this.btnPrevious.UseVisualStyleBackColor = true;
            this.btnPrevious.Click += new System.EventHandler(this.btnPrevious_Click);
            // 
            // btnStartCamera
            // 
            this.btnStartCamera.BackColor = System.Drawing.Color.SteelBlue;
            this.btnStartCamera.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F);
            this.btnStartCamera.ForeColor = System.Drawing.Color.White;
            this.btnStartCamera.Location = new System.Drawing.Point(335, 355);
            this.btnStartCamera.Name = "btnStartCamera";
            this.btnStartCamera.Size = new System.Drawing.Size(80, 30);
            this.btnStartCamera.Text = "Start";
            this.btnStartCamera.UseVisualStyleBackColor = false;
            this.btnStartCamera.Click += new System.EventHandler(this.btnStartCamera_Click);
            // 
            // btnYesCam
            // 
            this.btnYesCam.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F);
            this.btnYesCam.Location = new System.Drawing.Point(335, 355);
            this.btnYesCam.Name = "btnYesCam";
            this.btnYesCam.Size = new System.Drawing.Size(50, 30);
            this.btnYesCam.Text = "Yes";
            this.btnYesCam.UseVisualStyleBackColor = false;
            this.btnYesCam.Visible = false;
            this.btnYesCam.Click += new System.EventHandler(this.btnYesCam_Click);
            // 
            // btnNoCam
            // 
            this.btnNoCam.BackColor = System.Drawing.Color.White;
            this.btnNoCam.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F);
            this.btnNoCam.Location = new System.Drawing.Point(395, 355);
            this.btnNoCam.Name = "btnNoCam";
            this.btnNoCam.Size = new System.Drawing.Size(50, 30);
            this.btnNoCam.Text = "No";
            this.btnNoCam.UseVisualStyleBackColor = false;
            this.btnNoCam.Visible = false;
            this.btnNoCam.Click += new System.EventHandler(this.btnNoCam_Click);
            // 
            // tmrImage
            // 
            this.tmrImage.Interval = 1000;
            this.tmrImage.Tick += new System.EventHandler(this.tmrImage_Tick);
            // 
            // tmrFacecount
            // 
            this.tmrFacecount.Interval = 1000;
            this.tmrFacecount.Tick += new System.EventHandler(this.tmrFacecount_Tick);
            // 
            // tmrBlinkLabel
            // 
            this.tmrBlinkLabel.Interval = 250;
            this.tmrBlinkLabel.Tick += new System.EventHandler(this.tmrBlinkLabel_Tick);
            // 
            // WizardWebcamForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(96F, 96F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
            this.BackColor = System.Drawing.Color.White;
            this.ClientSize = new System.Drawing.Size(685, 400);
            this.Controls.Add(this.pnlContent);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            this.Name = "WizardWebcamForm";
            this.Text = "WizardWebcamForm";
            this.Load += new System.EventHandler(this.WizardWebcamForm_Load);
            this.pnlContent.ResumeLayout(false);
            this.pnlWebcam.ResumeLayout(false);
            this.pnlWebcam.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picWebCamLoad)).EndInit();
            this.ResumeLayout(false);
        }

        private System.Windows.Forms.Panel pnlContent;
        private System.Windows.Forms.Panel pnlWebcam;
        private System.Windows.Forms.Label lblHeading;
        private System.Windows.Forms.PictureBox picWebCamLoad;
        private System.Windows.Forms.Panel pnlweb;
        private System.Windows.Forms.Label lblContent;
        private System.Windows.Forms.Label lblErroMsg;
        private System.Windows.Forms.Button btnPrevious;
        private System.Windows.Forms.Button btnStartCamera;
        private System.Windows.Forms.Button btnYesCam;
        private System.Windows.Forms.Button btnNoCam;
        private System.Windows.Forms.Timer tmrImage;
        private System.Windows.Forms.Timer tmrFacecount;
        private System.Windows.Forms.Timer tmrBlinkLabel;
    }
}
