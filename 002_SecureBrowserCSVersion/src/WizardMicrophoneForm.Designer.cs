namespace Secure_Browser_CS_Version
{
    partial class WizardMicrophoneForm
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
            this.pnlMicrophone = new System.Windows.Forms.Panel();
            this.lblHeading = new System.Windows.Forms.Label();
            this.lblSubText = new System.Windows.Forms.Label();
            this.pnlMic = new System.Windows.Forms.Panel();
            this.lblContent = new System.Windows.Forms.Label();
            this.lblErroMsg = new System.Windows.Forms.Label();
            this.btnPrevious = new System.Windows.Forms.Button();
            this.btnStartMic = new System.Windows.Forms.Button();
            this.btnNext = new System.Windows.Forms.Button();
            this.tmrBlinkLabel = new System.Windows.Forms.Timer(this.components);
            this.pnlContent.SuspendLayout();
            this.pnlMicrophone.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlContent
            // 
            this.pnlContent.BackColor = System.Drawing.Color.White;
            this.pnlContent.Controls.Add(this.pnlMicrophone);
            this.pnlContent.Controls.Add(this.btnPrevious);
            this.pnlContent.Controls.Add(this.btnStartMic);
            this.pnlContent.Controls.Add(this.btnNext);
            this.pnlContent.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlContent.Location = new System.Drawing.Point(0, 0);
            this.pnlContent.Name = "pnlContent";
            this.pnlContent.Size = new System.Drawing.Size(685, 400);
            // 
            // pnlMicrophone
            // 
            this.pnlMicrophone.BackColor = System.Drawing.Color.FromArgb(245, 245, 245);
            this.pnlMicrophone.Controls.Add(this.pnlMic);
            this.pnlMicrophone.Controls.Add(this.lblHeading);
            this.pnlMicrophone.Controls.Add(this.lblSubText);
            this.pnlMicrophone.Controls.Add(this.lblContent);
            this.pnlMicrophone.Controls.Add(this.lblErroMsg);
            this.pnlMicrophone.Location = new System.Drawing.Point(2, 3);
            this.pnlMicrophone.Name = "pnlMicrophone";
            this.pnlMicrophone.Size = new System.Drawing.Size(680, 339);
            // 
            // lblHeading
            // 
            this.lblHeading.AutoSize = true;
            this.lblHeading.Font = new System.Drawing.Font("Arial", 14F);
            this.lblHeading.ForeColor = System.Drawing.Color.FromArgb(77, 77, 77);
            this.lblHeading.Location = new System.Drawing.Point(55, 20);
            this.lblHeading.Name = "lblHeading";
            this.lblHeading.Text = "Test Your Microphone. Set the active Microphone as default device.";
            this.lblHeading.UseMnemonic = false;
            // 
            // lblSubText
            // 
            this.lblSubText.AutoSize = true;
            this.lblSubText.Font = new System.Drawing.Font("Arial", 18F);
            this.lblSubText.ForeColor = System.Drawing.Color.FromArgb(77, 77, 77);
            this.lblSubText.Location = new System.Drawing.Point(105, 60);
            this.lblSubText.Name = "lblSubText";
            this.lblSubText.Text = "Click Start and Say \"Hello, How are you?\"";
            // 
            // pnlMic
            // 
            this.pnlMic.BackColor = System.Drawing.Color.White;
            this.pnlMic.Location = new System.Drawing.Point(123, 107);
            this.pnlMic.Name = "pnlMic";
            this.pnlMic.Size = new System.Drawing.Size(435, 180);
            this.pnlMic.Visible = false;
            // 
            // lblContent
            // 
            this.lblContent.AutoSize = true;
            this.lblContent.Font = new System.Drawing.Font("Arial", 10F, System.Drawing.FontStyle.Bold);
            this.lblContent.ForeColor = System.Drawing.Color.FromArgb(169, 169, 169);
            this.lblContent.Location = new System.Drawing.Point(190, 310);
            this.lblContent.Name = "lblContent";
            // 
            // lblErroMsg
            // 
            this.lblErroMsg.AutoSize = true;
            this.lblErroMsg.Location = new System.Drawing.Point(110, 270);
            this.lblErroMsg.Name = "lblErroMsg";
            this.lblErroMsg.Visible = false;
            // 
            // btnPrevious
            // 
            this.btnPrevious.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F);
            this.btnPrevious.Location = new System.Drawing.Point(190, 355);
            this.btnPrevious.Name = "btnPrevious";
            this.btnPrevious.Size = new System.Drawing.Size(90, 30);
            this.btnPrevious.Text = "Previous";
            this.btnPrevious.UseVisualStyleBackColor = true;
            this.btnPrevious.Click += new System.EventHandler(this.btnPrevious_Click);
            // 
            // btnStartMic
            // 
            this.btnStartMic.BackColor = System.Drawing.Color.SteelBlue;
            this.btnStartMic.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F);
            this.btnStartMic.ForeColor = System.Drawing.Color.White;
            this.btnStartMic.Location = new System.Drawing.Point(290, 355);
            this.btnStartMic.Name = "btnStartMic";
            this.btnStartMic.Size = new System.Drawing.Size(80, 30);
            this.btnStartMic.Text = "Start";
            this.btnStartMic.UseVisualStyleBackColor = false;
            this.btnStartMic.Click += new System.EventHandler(this.btnStartMic_Click);
            // 
            // btnNext
            // 
            this.btnNext.BackColor = System.Drawing.Color.White;
            this.btnNext.Enabled = false;
            this.btnNext.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F);
            this.btnNext.Location = new System.Drawing.Point(380, 355);
            this.btnNext.Name = "btnNext";
            this.btnNext.Size = new System.Drawing.Size(80, 30);
            this.btnNext.Text = "Next";
            this.btnNext.UseVisualStyleBackColor = false;
            this.btnNext.Click += new System.EventHandler(this.btnNext_Click);
            // 
            // tmrBlinkLabel
            // 
            this.tmrBlinkLabel.Interval = 250;
            this.tmrBlinkLabel.Tick += new System.EventHandler(this.tmrBlinkLabel_Tick);
            // 
            // WizardMicrophoneForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(96F, 96F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
            this.BackColor = System.Drawing.Color.White;
            this.ClientSize = new System.Drawing.Size(685, 400);
            this.Controls.Add(this.pnlContent);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            this.Name = "WizardMicrophoneForm";
            this.Text = "WizardMicrophoneForm";
            this.Load += new System.EventHandler(this.WizardMicrophoneForm_Load);
            this.pnlContent.ResumeLayout(false);
            this.pnlMicrophone.ResumeLayout(false);
            this.pnlMicrophone.PerformLayout();
            this.ResumeLayout(false);
        }

        private System.Windows.Forms.Panel pnlContent;
        private System.Windows.Forms.Panel pnlMicrophone;
        private System.Windows.Forms.Label lblHeading;
        private System.Windows.Forms.Label lblSubText;
        private System.Windows.Forms.Panel pnlMic;
        private System.Windows.Forms.Label lblContent;
        private System.Windows.Forms.Label lblErroMsg;
        private System.Windows.Forms.Button btnPrevious;
        private System.Windows.Forms.Button btnStartMic;
        private System.Windows.Forms.Button btnNext;
        private System.Windows.Forms.Timer tmrBlinkLabel;
    }
}
