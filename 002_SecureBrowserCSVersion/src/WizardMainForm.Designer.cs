namespace Secure_Browser_CS_Version
{
    partial class WizardMainForm
    {
        private System.Windows.Forms.Panel pnlHead;
        private System.Windows.Forms.Label lblMainHead;
        private System.Windows.Forms.PictureBox picCloseBrowser;
        private System.Windows.Forms.Panel pnlSteps;
        internal System.Windows.Forms.PictureBox picTerms;
        internal System.Windows.Forms.PictureBox picWebcam;
        internal System.Windows.Forms.PictureBox picMicrophone;
        internal System.Windows.Forms.PictureBox picKeyboard;
        internal System.Windows.Forms.PictureBox picMouse;
        internal System.Windows.Forms.Panel pnlChild;

        private void InitializeComponent()
        {
            this.pnlHead = new System.Windows.Forms.Panel();
            this.lblMainHead = new System.Windows.Forms.Label();
            this.picCloseBrowser = new System.Windows.Forms.PictureBox();
            this.pnlSteps = new System.Windows.Forms.Panel();
            this.picTerms = new System.Windows.Forms.PictureBox();
            this.picWebcam = new System.Windows.Forms.PictureBox();
            this.picMicrophone = new System.Windows.Forms.PictureBox();
            this.picKeyboard = new System.Windows.Forms.PictureBox();
            this.picMouse = new System.Windows.Forms.PictureBox();
            this.pnlChild = new System.Windows.Forms.Panel();
            this.pnlHead.SuspendLayout();
            this.pnlSteps.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlHead
            // 
            this.pnlHead.BackColor = System.Drawing.Color.SteelBlue;
            this.pnlHead.Controls.Add(this.picCloseBrowser);
            this.pnlHead.Controls.Add(this.lblMainHead);
            this.pnlHead.Location = new System.Drawing.Point(0, 0);
            this.pnlHead.Name = "pnlHead";
            this.pnlHead.Size = new System.Drawing.Size(700, 70);
            // 
            // lblMainHead
            // 
            this.lblMainHead.AutoSize = true;
            this.lblMainHead.Font = new System.Drawing.Font("Arial", 14.25F, System.Drawing.FontStyle.Bold);
            this.lblMainHead.ForeColor = System.Drawing.Color.White;
            this.lblMainHead.Location = new System.Drawing.Point(269, 24);
            this.lblMainHead.Name = "lblMainHead";
            this.lblMainHead.Text = "Exam Client Wizard";
            // 
            // picCloseBrowser
            // 
            this.picCloseBrowser.Cursor = System.Windows.Forms.Cursors.Hand;
            this.picCloseBrowser.Image = global::Secure_Browser_CS_Version.Properties.Resources.close;
            this.picCloseBrowser.Location = new System.Drawing.Point(658, 24);
            this.picCloseBrowser.Name = "picCloseBrowser";
            this.picCloseBrowser.Size = new System.Drawing.Size(20, 18);
            this.picCloseBrowser.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
            this.picCloseBrowser.Click += new System.EventHandler(this.picCloseBrowser_Click);
            // 
            // pnlSteps
            // 
            this.pnlSteps.BackColor = System.Drawing.Color.White;
            this.pnlSteps.Controls.Add(this.picTerms);
            this.pnlSteps.Controls.Add(this.picWebcam);
            this.pnlSteps.Controls.Add(this.picMicrophone);
            this.pnlSteps.Controls.Add(this.picKeyboard);
            this.pnlSteps.Controls.Add(this.picMouse);
            this.pnlSteps.Location = new System.Drawing.Point(0, 70);
            this.pnlSteps.Name = "pnlSteps";
            this.pnlSteps.Size = new System.Drawing.Size(700, 60);
            // 
            // picTerms
            // 
            this.picTerms.Image = global::Secure_Browser_CS_Version.Properties.Resources.terms_blue_arrow;
            this.picTerms.Location = new System.Drawing.Point(60, 5);
            this.picTerms.Name = "picTerms";
            this.picTerms.Size = new System.Drawing.Size(38, 50);
            // 
            // picWebcam
            // 
            this.picWebcam.Image = global::Secure_Browser_CS_Version.Properties.Resources.camera_gray;
            this.picWebcam.Location = new System.Drawing.Point(190, 5);
            this.picWebcam.Name = "picWebcam";
            this.picWebcam.Size = new System.Drawing.Size(38, 50);
            // 
            // picMicrophone
            // 
            this.picMicrophone.Image = global::Secure_Browser_CS_Version.Properties.Resources.mic_gray;
            this.picMicrophone.Location = new System.Drawing.Point(320, 5);
            this.picMicrophone.Name = "picMicrophone";
            this.picMicrophone.Size = new System.Drawing.Size(38, 50);
            // 
            // picKeyboard
            // 
            this.picKeyboard.Image = global::Secure_Browser_CS_Version.Properties.Resources.keyboard_gray;
            this.picKeyboard.Location = new System.Drawing.Point(450, 5);
            this.picKeyboard.Name = "picKeyboard";
            this.picKeyboard.Size = new System.Drawing.Size(38, 50);
            // 
            // picMouse
            // 
            this.picMouse.Image = global::Secure_Browser_CS_Version.Properties.Resources.mouse_gray;
            this.picMouse.Location = new System.Drawing.Point(580, 5);
            this.picMouse.Name = "picMouse";
            this.picMouse.Size = new System.Drawing.Size(38, 50);
            // 
            // pnlChild
            // 
            this.pnlChild.Location = new System.Drawing.Point(7, 135);
            this.pnlChild.Name = "pnlChild";
            this.pnlChild.Size = new System.Drawing.Size(685, 400);
            // 
            // WizardMainForm
            // 
            this.BackColor = System.Drawing.Color.White;
            this.ClientSize = new System.Drawing.Size(700, 540);
            this.Controls.Add(this.pnlChild);
            this.Controls.Add(this.pnlSteps);
            this.Controls.Add(this.pnlHead);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            this.IsMdiContainer = true;
            this.Name = "WizardMainForm";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "WizardMainForm";
            this.Load += new System.EventHandler(this.WizardMainForm_Load);
            this.pnlHead.ResumeLayout(false);
            this.pnlHead.PerformLayout();
            this.pnlSteps.ResumeLayout(false);
            this.ResumeLayout(false);
        }
    }
}
