namespace Secure_Browser_CS_Version
{
    partial class WizardForm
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

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            this.BackgroungImagePnl = new System.Windows.Forms.Panel();
            this.pnlClose = new System.Windows.Forms.Panel();
            this.picCloseBrowser = new System.Windows.Forms.PictureBox();
            this.lblMainHead = new System.Windows.Forms.Label();
            this.panel1 = new System.Windows.Forms.Panel();
            this.pnlMouse = new System.Windows.Forms.Panel();
            this.btnNext = new System.Windows.Forms.Button();
            this.btnPrevious = new System.Windows.Forms.Button();
            this.lblErroMsg = new System.Windows.Forms.Label();
            this.pnlMic = new System.Windows.Forms.Panel();
            this.pnlweb = new System.Windows.Forms.Panel();
            this.btnNoCam = new System.Windows.Forms.Button();
            this.btnYesCam = new System.Windows.Forms.Button();
            this.btnAccept = new System.Windows.Forms.Button();
            this.lblContent = new System.Windows.Forms.Label();
            this.btnStartCamera = new System.Windows.Forms.Button();
            this.picWebCamLoad = new System.Windows.Forms.PictureBox();
            this.label3 = new System.Windows.Forms.Label();
            this.panel3 = new System.Windows.Forms.Panel();
            this.pnlTerms = new System.Windows.Forms.Panel();
            this.wbTerms = new System.Windows.Forms.WebBrowser();
            this.lblHeading = new System.Windows.Forms.Label();
            this.panel2 = new System.Windows.Forms.Panel();
            this.picMouse = new System.Windows.Forms.PictureBox();
            this.label8 = new System.Windows.Forms.Label();
            this.picKeyboard = new System.Windows.Forms.PictureBox();
            this.picMicrophone = new System.Windows.Forms.PictureBox();
            this.picHeadphone = new System.Windows.Forms.PictureBox();
            this.picWebcam = new System.Windows.Forms.PictureBox();
            this.label6 = new System.Windows.Forms.Label();
            this.label5 = new System.Windows.Forms.Label();
            this.picTerms = new System.Windows.Forms.PictureBox();
            this.label2 = new System.Windows.Forms.Label();
            this.label4 = new System.Windows.Forms.Label();
            this.pnlCloseBrowser = new System.Windows.Forms.Panel();
            this.btnCloseYes = new System.Windows.Forms.Button();
            this.btnCloseNo = new System.Windows.Forms.Button();
            this.label7 = new System.Windows.Forms.Label();
            this.label9 = new System.Windows.Forms.Label();
            this.label10 = new System.Windows.Forms.Label();
            this.label11 = new System.Windows.Forms.Label();
            this.BackgroungImagePnl.SuspendLayout();
            this.pnlClose.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picCloseBrowser)).BeginInit();
            this.panel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picWebCamLoad)).BeginInit();
            this.panel3.SuspendLayout();
            this.pnlTerms.SuspendLayout();
            this.panel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picMouse)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.picKeyboard)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.picMicrophone)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.picHeadphone)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.picWebcam)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.picTerms)).BeginInit();
            this.pnlCloseBrowser.SuspendLayout();
            this.SuspendLayout();
            // 
            // BackgroungImagePnl
            // 
            this.BackgroungImagePnl.BackColor = System.Drawing.Color.SteelBlue;
            this.BackgroungImagePnl.Controls.Add(this.pnlClose);
            this.BackgroungImagePnl.Controls.Add(this.lblMainHead);
            this.BackgroungImagePnl.Location = new System.Drawing.Point(0, 0);
            this.BackgroungImagePnl.Name = "BackgroungImagePnl";
            this.BackgroungImagePnl.Size = new System.Drawing.Size(700, 70);
            this.BackgroungImagePnl.TabIndex = 1;
            // 
            // pnlClose
            // 
            this.pnlClose.Controls.Add(this.picCloseBrowser);
            this.pnlClose.Location = new System.Drawing.Point(636, 0);
            this.pnlClose.Name = "pnlClose";
            this.pnlClose.Size = new System.Drawing.Size(63, 70);
            this.pnlClose.TabIndex = 7;
            // 
            // picCloseBrowser
            // 
            this.picCloseBrowser.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.picCloseBrowser.Cursor = System.Windows.Forms.Cursors.Hand;
            this.picCloseBrowser.Image = global::Secure_Browser_CS_Version.Properties.Resources.close;
            this.picCloseBrowser.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            this.picCloseBrowser.Location = new System.Drawing.Point(22, 24);
            this.picCloseBrowser.Name = "picCloseBrowser";
            this.picCloseBrowser.Size = new System.Drawing.Size(20, 18);
            this.picCloseBrowser.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
            this.picCloseBrowser.TabIndex = 6;
            this.picCloseBrowser.TabStop = false;
            this.picCloseBrowser.Click += new System.EventHandler(this.picCloseBrowser_Click);
            this.picCloseBrowser.MouseLeave += new System.EventHandler(this.picCloseBrowser_MouseLeave);
            this.picCloseBrowser.MouseHover += new System.EventHandler(this.picCloseBrowser_MouseHover);
            // 
            // lblMainHead
            // 
            this.lblMainHead.AutoSize = true;
            this.lblMainHead.Font = new System.Drawing.Font("Arial", 14.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblMainHead.ForeColor = System.Drawing.Color.White;
            this.lblMainHead.Location = new System.Drawing.Point(269, 24);
            this.lblMainHead.Name = "lblMainHead";
            this.lblMainHead.Size = new System.Drawing.Size(188, 22);
            this.lblMainHead.TabIndex = 0;
            this.lblMainHead.Text = "Exam Client Wizard";
            this.lblMainHead.Paint += new System.Windows.Forms.PaintEventHandler(this.lblMainHead_Paint);
            // 
            // panel1
            // 
            this.panel1.BackColor = System.Drawing.Color.White;
            this.panel1.Controls.Add(this.pnlMouse);
            this.panel1.Controls.Add(this.btnNext);
            this.panel1.Controls.Add(this.btnPrevious);
            this.panel1.Controls.Add(this.lblErroMsg);
            this.panel1.Controls.Add(this.pnlMic);
            this.panel1.Controls.Add(this.pnlweb);
            this.panel1.Controls.Add(this.btnNoCam);
            this.panel1.Controls.Add(this.btnYesCam);
            this.panel1.Controls.Add(this.btnAccept);
            this.panel1.Controls.Add(this.lblContent);
            this.panel1.Controls.Add(this.btnStartCamera);
            this.panel1.Controls.Add(this.picWebCamLoad);
            this.panel1.Controls.Add(this.label3);
            this.panel1.Controls.Add(this.panel3);
            this.panel1.Controls.Add(this.panel2);
            this.panel1.Location = new System.Drawing.Point(2, 72);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(693, 591);
            this.panel1.TabIndex = 2;
            // 
            // pnlMouse
            // 
            this.pnlMouse.BackColor = System.Drawing.Color.WhiteSmoke;
            this.pnlMouse.Location = new System.Drawing.Point(562, 522);
            this.pnlMouse.Name = "pnlMouse";
            this.pnlMouse.Size = new System.Drawing.Size(101, 63);
            this.pnlMouse.TabIndex = 22;
            this.pnlMouse.Visible = false;
            // 
            // btnNext
            // 
            this.btnNext.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnNext.Location = new System.Drawing.Point(481, 483);
            this.btnNext.Name = "btnNext";
            this.btnNext.Size = new System.Drawing.Size(80, 30);
            this.btnNext.TabIndex = 21;
            this.btnNext.Text = "Next";
            this.btnNext.UseVisualStyleBackColor = true;
            this.btnNext.Visible = false;
            this.btnNext.Click += new System.EventHandler(this.btnNext_Click);
            this.btnNext.MouseHover += new System.EventHandler(this.btnNext_MouseHover);
            // 
            // btnPrevious
            // 
            this.btnPrevious.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnPrevious.Location = new System.Drawing.Point(388, 483);
            this.btnPrevious.Name = "btnPrevious";
            this.btnPrevious.Size = new System.Drawing.Size(90, 30);
            this.btnPrevious.TabIndex = 20;
            this.btnPrevious.Text = "Previous";
            this.btnPrevious.UseVisualStyleBackColor = true;
            this.btnPrevious.Visible = false;
            this.btnPrevious.Click += new System.EventHandler(this.btnPrevious_Click);
            this.btnPrevious.MouseHover += new System.EventHandler(this.btnPrevious_MouseHover);
            // 
            // lblErroMsg
            // 
            this.lblErroMsg.AutoSize = true;
            this.lblErroMsg.Location = new System.Drawing.Point(120, 549);
            this.lblErroMsg.Name = "lblErroMsg";
            this.lblErroMsg.Size = new System.Drawing.Size(75, 13);
            this.lblErroMsg.TabIndex = 19;
            this.lblErroMsg.Text = "Error Message";
            // 
            // pnlMic
            // 
            this.pnlMic.Location = new System.Drawing.Point(388, 522);
            this.pnlMic.Name = "pnlMic";
            this.pnlMic.Size = new System.Drawing.Size(101, 63);
            this.pnlMic.TabIndex = 18;
            // 
            // pnlweb
            // 
            this.pnlweb.BackColor = System.Drawing.Color.White;
            this.pnlweb.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.pnlweb.Location = new System.Drawing.Point(102, 459);
            this.pnlweb.Name = "pnlweb";
            this.pnlweb.Size = new System.Drawing.Size(91, 48);
            this.pnlweb.TabIndex = 16;
            // 
            // btnNoCam
            // 
            this.btnNoCam.BackColor = System.Drawing.Color.White;
            this.btnNoCam.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnNoCam.ForeColor = System.Drawing.Color.Black;
            this.btnNoCam.Location = new System.Drawing.Point(591, 486);
            this.btnNoCam.Name = "btnNoCam";
            this.btnNoCam.Size = new System.Drawing.Size(50, 30);
            this.btnNoCam.TabIndex = 15;
            this.btnNoCam.Text = "No";
            this.btnNoCam.UseVisualStyleBackColor = false;
            this.btnNoCam.Visible = false;
            this.btnNoCam.Click += new System.EventHandler(this.btnNoCam_Click);
            this.btnNoCam.MouseHover += new System.EventHandler(this.btnNoCam_MouseHover);
            // 
            // btnYesCam
            // 
            this.btnYesCam.BackColor = System.Drawing.Color.White;
            this.btnYesCam.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnYesCam.ForeColor = System.Drawing.Color.Black;
            this.btnYesCam.Location = new System.Drawing.Point(591, 450);
            this.btnYesCam.Name = "btnYesCam";
            this.btnYesCam.Size = new System.Drawing.Size(50, 30);
            this.btnYesCam.TabIndex = 14;
            this.btnYesCam.Text = "Yes";
            this.btnYesCam.UseVisualStyleBackColor = false;
            this.btnYesCam.Visible = false;
            this.btnYesCam.Click += new System.EventHandler(this.btnYesCam_Click);
            this.btnYesCam.MouseHover += new System.EventHandler(this.btnYesCam_MouseHover);
            // 
            // btnAccept
            // 
            this.btnAccept.BackColor = System.Drawing.Color.SteelBlue;
            this.btnAccept.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnAccept.ForeColor = System.Drawing.Color.White;
            this.btnAccept.Location = new System.Drawing.Point(297, 450);
            this.btnAccept.Name = "btnAccept";
            this.btnAccept.Size = new System.Drawing.Size(104, 30);
            this.btnAccept.TabIndex = 10;
            this.btnAccept.Text = "I Accept";
            this.btnAccept.UseVisualStyleBackColor = false;
            this.btnAccept.Click += new System.EventHandler(this.btnAccept_Click);
            this.btnAccept.MouseHover += new System.EventHandler(this.btnAccept_MouseHover);
            // 
            // lblContent
            // 
            this.lblContent.AutoSize = true;
            this.lblContent.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblContent.Location = new System.Drawing.Point(99, 510);
            this.lblContent.Name = "lblContent";
            this.lblContent.Size = new System.Drawing.Size(83, 15);
            this.lblContent.TabIndex = 13;
            this.lblContent.Text = "Click on 'Start'";
            this.lblContent.Visible = false;
            // 
            // btnStartCamera
            // 
            this.btnStartCamera.BackColor = System.Drawing.Color.SteelBlue;
            this.btnStartCamera.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnStartCamera.ForeColor = System.Drawing.Color.White;
            this.btnStartCamera.Location = new System.Drawing.Point(481, 450);
            this.btnStartCamera.Name = "btnStartCamera";
            this.btnStartCamera.Size = new System.Drawing.Size(70, 30);
            this.btnStartCamera.TabIndex = 11;
            this.btnStartCamera.Text = "Start";
            this.btnStartCamera.UseVisualStyleBackColor = false;
            this.btnStartCamera.Visible = false;
            this.btnStartCamera.Click += new System.EventHandler(this.btnStartCamera_Click);
            this.btnStartCamera.MouseHover += new System.EventHandler(this.btnStartCamera_MouseHover);
            // 
            // picWebCamLoad
            // 
            this.picWebCamLoad.BackColor = System.Drawing.Color.White;
            this.picWebCamLoad.Location = new System.Drawing.Point(286, 486);
            this.picWebCamLoad.Name = "picWebCamLoad";
            this.picWebCamLoad.Size = new System.Drawing.Size(88, 77);
            this.picWebCamLoad.TabIndex = 5;
            this.picWebCamLoad.TabStop = false;
            this.picWebCamLoad.Visible = false;
            // 
            // label3
            // 
            this.label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.label3.Location = new System.Drawing.Point(10, 78);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(677, 2);
            this.label3.TabIndex = 4;
            // 
            // panel3
            // 
            this.panel3.AutoScroll = true;
            this.panel3.BackColor = System.Drawing.Color.White;
            this.panel3.Controls.Add(this.pnlTerms);
            this.panel3.Controls.Add(this.lblHeading);
            this.panel3.Location = new System.Drawing.Point(11, 90);
            this.panel3.Name = "panel3";
            this.panel3.Size = new System.Drawing.Size(675, 339);
            this.panel3.TabIndex = 3;
            // 
            // pnlTerms
            // 
            this.pnlTerms.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.pnlTerms.Controls.Add(this.wbTerms);
            this.pnlTerms.Location = new System.Drawing.Point(3, 61);
            this.pnlTerms.Name = "pnlTerms";
            this.pnlTerms.Size = new System.Drawing.Size(672, 275);
            this.pnlTerms.TabIndex = 3;
            // 
            // wbTerms
            // 
            this.wbTerms.Dock = System.Windows.Forms.DockStyle.Fill;
            this.wbTerms.Location = new System.Drawing.Point(0, 0);
            this.wbTerms.MinimumSize = new System.Drawing.Size(20, 20);
            this.wbTerms.Name = "wbTerms";
            this.wbTerms.Size = new System.Drawing.Size(668, 271);
            this.wbTerms.TabIndex = 3;
            // 
            // lblHeading
            // 
            this.lblHeading.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblHeading.AutoSize = true;
            this.lblHeading.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblHeading.Location = new System.Drawing.Point(209, 15);
            this.lblHeading.Name = "lblHeading";
            this.lblHeading.Size = new System.Drawing.Size(254, 16);
            this.lblHeading.TabIndex = 2;
            this.lblHeading.Text = "Exam Client Usage Terms & Conditions";
            this.lblHeading.UseMnemonic = false;
            // 
            // panel2
            // 
            this.panel2.Controls.Add(this.picMouse);
            this.panel2.Controls.Add(this.label8);
            this.panel2.Controls.Add(this.picKeyboard);
            this.panel2.Controls.Add(this.picMicrophone);
            this.panel2.Controls.Add(this.picHeadphone);
            this.panel2.Controls.Add(this.picWebcam);
            this.panel2.Controls.Add(this.label6);
            this.panel2.Controls.Add(this.label5);
            this.panel2.Controls.Add(this.picTerms);
            this.panel2.Controls.Add(this.label2);
            this.panel2.Controls.Add(this.label4);
            this.panel2.Location = new System.Drawing.Point(11, 20);
            this.panel2.Name = "panel2";
            this.panel2.Size = new System.Drawing.Size(674, 59);
            this.panel2.TabIndex = 1;
            // 
            // picMouse
            // 
            this.picMouse.Image = global::Secure_Browser_CS_Version.Properties.Resources.mouse_gray;
            this.picMouse.Location = new System.Drawing.Point(611, 7);
            this.picMouse.Name = "picMouse";
            this.picMouse.Size = new System.Drawing.Size(38, 50);
            this.picMouse.TabIndex = 12;
            this.picMouse.TabStop = false;
            this.picMouse.MouseHover += new System.EventHandler(this.picMouse_MouseHover);
            // 
            // label8
            // 
            this.label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.label8.Location = new System.Drawing.Point(534, 27);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(75, 2);
            this.label8.TabIndex = 11;
            // 
            // picKeyboard
            // 
            this.picKeyboard.Image = global::Secure_Browser_CS_Version.Properties.Resources.keyboard_gray;
            this.picKeyboard.Location = new System.Drawing.Point(494, 7);
            this.picKeyboard.Name = "picKeyboard";
            this.picKeyboard.Size = new System.Drawing.Size(38, 50);
            this.picKeyboard.TabIndex = 10;
            this.picKeyboard.TabStop = false;
            this.picKeyboard.MouseHover += new System.EventHandler(this.picKeyboard_MouseHover);
            // 
            // picMicrophone
            // 
            this.picMicrophone.Image = global::Secure_Browser_CS_Version.Properties.Resources.mic_gray;
            this.picMicrophone.Location = new System.Drawing.Point(377, 7);
            this.picMicrophone.Name = "picMicrophone";
            this.picMicrophone.Size = new System.Drawing.Size(38, 50);
            this.picMicrophone.TabIndex = 6;
            this.picMicrophone.TabStop = false;
            this.picMicrophone.MouseHover += new System.EventHandler(this.picMicrophone_MouseHover);
            // 
            // picHeadphone
            // 
            this.picHeadphone.Image = global::Secure_Browser_CS_Version.Properties.Resources.headphone_gray;
            this.picHeadphone.Location = new System.Drawing.Point(259, 7);
            this.picHeadphone.Name = "picHeadphone";
            this.picHeadphone.Size = new System.Drawing.Size(38, 50);
            this.picHeadphone.TabIndex = 3;
            this.picHeadphone.TabStop = false;
            this.picHeadphone.MouseHover += new System.EventHandler(this.picHeadphone_MouseHover);
            // 
            // picWebcam
            // 
            this.picWebcam.Image = global::Secure_Browser_CS_Version.Properties.Resources.camera_gray;
            this.picWebcam.Location = new System.Drawing.Point(142, 7);
            this.picWebcam.Name = "picWebcam";
            this.picWebcam.Size = new System.Drawing.Size(38, 50);
            this.picWebcam.TabIndex = 2;
            this.picWebcam.TabStop = false;
            this.picWebcam.MouseHover += new System.EventHandler(this.picWebcam_MouseHover);
            // 
            // label6
            // 
            this.label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.label6.Location = new System.Drawing.Point(64, 27);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(75, 2);
            this.label6.TabIndex = 3;
            // 
            // label5
            // 
            this.label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.label5.Location = new System.Drawing.Point(417, 27);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(75, 2);
            this.label5.TabIndex = 7;
            // 
            // picTerms
            // 
            this.picTerms.Image = global::Secure_Browser_CS_Version.Properties.Resources.terms_blue_arrow;
            this.picTerms.Location = new System.Drawing.Point(24, 7);
            this.picTerms.Name = "picTerms";
            this.picTerms.Size = new System.Drawing.Size(38, 50);
            this.picTerms.TabIndex = 0;
            this.picTerms.TabStop = false;
            this.picTerms.MouseHover += new System.EventHandler(this.picTerms_MouseHover);
            // 
            // label2
            // 
            this.label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.label2.Location = new System.Drawing.Point(182, 27);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(75, 2);
            this.label2.TabIndex = 4;
            // 
            // label4
            // 
            this.label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.label4.Location = new System.Drawing.Point(299, 27);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(75, 2);
            this.label4.TabIndex = 5;
            // 
            // pnlCloseBrowser
            // 
            this.pnlCloseBrowser.BackColor = System.Drawing.Color.WhiteSmoke;
            this.pnlCloseBrowser.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.pnlCloseBrowser.Controls.Add(this.btnCloseYes);
            this.pnlCloseBrowser.Controls.Add(this.btnCloseNo);
            this.pnlCloseBrowser.Controls.Add(this.label7);
            this.pnlCloseBrowser.Controls.Add(this.label9);
            this.pnlCloseBrowser.Controls.Add(this.label10);
            this.pnlCloseBrowser.Controls.Add(this.label11);
            this.pnlCloseBrowser.Location = new System.Drawing.Point(155, 669);
            this.pnlCloseBrowser.Name = "pnlCloseBrowser";
            this.pnlCloseBrowser.Size = new System.Drawing.Size(354, 117);
            this.pnlCloseBrowser.TabIndex = 4;
            this.pnlCloseBrowser.Visible = false;
            // 
            // btnCloseYes
            // 
            this.btnCloseYes.BackColor = System.Drawing.Color.LightGray;
            this.btnCloseYes.FlatAppearance.BorderSize = 0;
            this.btnCloseYes.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnCloseYes.Font = new System.Drawing.Font("Microsoft Sans Serif", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnCloseYes.Location = new System.Drawing.Point(166, 74);
            this.btnCloseYes.Name = "btnCloseYes";
            this.btnCloseYes.Size = new System.Drawing.Size(75, 30);
            this.btnCloseYes.TabIndex = 7;
            this.btnCloseYes.Text = "Yes";
            this.btnCloseYes.UseVisualStyleBackColor = false;
            this.btnCloseYes.Click += new System.EventHandler(this.btnCloseYes_Click);
            this.btnCloseYes.MouseHover += new System.EventHandler(this.btnCloseYes_MouseHover);
            // 
            // btnCloseNo
            // 
            this.btnCloseNo.BackColor = System.Drawing.Color.LightGray;
            this.btnCloseNo.FlatAppearance.BorderSize = 0;
            this.btnCloseNo.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnCloseNo.Font = new System.Drawing.Font("Microsoft Sans Serif", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnCloseNo.Location = new System.Drawing.Point(85, 74);
            this.btnCloseNo.Name = "btnCloseNo";
            this.btnCloseNo.Size = new System.Drawing.Size(75, 30);
            this.btnCloseNo.TabIndex = 5;
            this.btnCloseNo.Text = "No";
            this.btnCloseNo.UseVisualStyleBackColor = false;
            this.btnCloseNo.Click += new System.EventHandler(this.btnCloseNo_Click);
            this.btnCloseNo.MouseHover += new System.EventHandler(this.btnCloseNo_MouseHover);
            // 
            // label7
            // 
            this.label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.label7.Location = new System.Drawing.Point(0, 65);
            this.label7.Name = "label7";
            this.label7.Size = new System.Drawing.Size(350, 2);
            this.label7.TabIndex = 4;
            // 
            // label9
            // 
            this.label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.label9.Location = new System.Drawing.Point(0, 30);
            this.label9.Name = "label9";
            this.label9.Size = new System.Drawing.Size(350, 2);
            this.label9.TabIndex = 2;
            // 
            // label10
            // 
            this.label10.AutoSize = true;
            this.label10.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label10.Location = new System.Drawing.Point(10, 10);
            this.label10.Name = "label10";
            this.label10.Size = new System.Drawing.Size(106, 16);
            this.label10.TabIndex = 1;
            this.label10.Text = "EXAM CLIENT";
            // 
            // label11
            // 
            this.label11.AutoSize = true;
            this.label11.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label11.Location = new System.Drawing.Point(82, 40);
            this.label11.Name = "label11";
            this.label11.Size = new System.Drawing.Size(215, 16);
            this.label11.TabIndex = 0;
            this.label11.Text = "Do you want to exit EXAM CLIENT?";
            // 
            // WizardForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.White;
            this.ClientSize = new System.Drawing.Size(702, 831);
            this.Controls.Add(this.pnlCloseBrowser);
            this.Controls.Add(this.panel1);
            this.Controls.Add(this.BackgroungImagePnl);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            this.KeyPreview = true;
            this.Name = "WizardForm";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "WizardForm";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.WizardForm_FormClosing);
            this.Load += new System.EventHandler(this.WizardForm_Load);
            this.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.WizardForm_KeyPress);
            this.BackgroungImagePnl.ResumeLayout(false);
            this.BackgroungImagePnl.PerformLayout();
            this.pnlClose.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.picCloseBrowser)).EndInit();
            this.panel1.ResumeLayout(false);
            this.panel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picWebCamLoad)).EndInit();
            this.panel3.ResumeLayout(false);
            this.panel3.PerformLayout();
            this.pnlTerms.ResumeLayout(false);
            this.panel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.picMouse)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.picKeyboard)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.picMicrophone)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.picHeadphone)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.picWebcam)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.picTerms)).EndInit();
            this.pnlCloseBrowser.ResumeLayout(false);
            this.pnlCloseBrowser.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.Panel BackgroungImagePnl;
        private System.Windows.Forms.PictureBox picCloseBrowser;
        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.Label lblMainHead;
        private System.Windows.Forms.Panel panel2;
        private System.Windows.Forms.PictureBox picTerms;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.PictureBox picWebcam;
        private System.Windows.Forms.PictureBox picHeadphone;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.Label lblHeading;
        private System.Windows.Forms.Panel panel3;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.PictureBox picMicrophone;
        private System.Windows.Forms.PictureBox picMouse;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.PictureBox picKeyboard;
        private System.Windows.Forms.Button btnAccept;
        private System.Windows.Forms.PictureBox picWebCamLoad;
        private System.Windows.Forms.Button btnStartCamera;
        private System.Windows.Forms.Label lblContent;
        private System.Windows.Forms.Button btnNoCam;
        private System.Windows.Forms.Button btnYesCam;
        private System.Windows.Forms.Panel pnlweb;
        private System.Windows.Forms.WebBrowser wbTerms;
        private System.Windows.Forms.Panel pnlTerms;
        private System.Windows.Forms.Panel pnlMic;
        private System.Windows.Forms.Panel pnlCloseBrowser;
        private System.Windows.Forms.Button btnCloseYes;
        private System.Windows.Forms.Button btnCloseNo;
        private System.Windows.Forms.Label label7;
        private System.Windows.Forms.Label label9;
        private System.Windows.Forms.Label label10;
        private System.Windows.Forms.Label label11;
        private System.Windows.Forms.Label lblErroMsg;
        private System.Windows.Forms.Panel pnlClose;
        private System.Windows.Forms.Button btnNext;
        private System.Windows.Forms.Button btnPrevious;
        private System.Windows.Forms.Panel pnlMouse;
    }
}
