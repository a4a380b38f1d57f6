namespace Secure_Browser_CS_Version
{
    public partial class WizardMouseForm
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        private System.Windows.Forms.Panel pnlContent;
        private System.Windows.Forms.Button btnFinish;
        private System.Windows.Forms.Panel pnlMouse;
        private System.Windows.Forms.Label lblSuccessMsg;
        private System.Windows.Forms.Label lblHeading;
        private System.Windows.Forms.Label lblErroMsg;
        private System.Windows.Forms.Button btnPrevious;
        private System.Windows.Forms.Panel pnlInner;
        private System.Windows.Forms.PictureBox picDrop;
        private System.Windows.Forms.PictureBox picDrag;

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
            this.pnlContent = new System.Windows.Forms.Panel();
            this.btnFinish = new System.Windows.Forms.Button();
            this.pnlMouse = new System.Windows.Forms.Panel();
            this.pnlInner = new System.Windows.Forms.Panel();
            this.picDrop = new System.Windows.Forms.PictureBox();
            this.picDrag = new System.Windows.Forms.PictureBox();
            this.lblSuccessMsg = new System.Windows.Forms.Label();
            this.lblHeading = new System.Windows.Forms.Label();
            this.lblErroMsg = new System.Windows.Forms.Label();
            this.btnPrevious = new System.Windows.Forms.Button();
            this.pnlContent.SuspendLayout();
            this.pnlMouse.SuspendLayout();
            this.pnlInner.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picDrop)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.picDrag)).BeginInit();
            this.SuspendLayout();
            // 
            // pnlContent
            // 
            this.pnlContent.AutoScroll = true;
            this.pnlContent.BackColor = System.Drawing.Color.White;
            this.pnlContent.Controls.Add(this.btnFinish);
            this.pnlContent.Controls.Add(this.pnlMouse);
            this.pnlContent.Controls.Add(this.btnPrevious);
            this.pnlContent.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlContent.ForeColor = System.Drawing.Color.White;
            this.pnlContent.Location = new System.Drawing.Point(0, 0);
            this.pnlContent.Name = "pnlContent";
            this.pnlContent.Size = new System.Drawing.Size(685, 400);
            this.pnlContent.TabIndex = 10;
            // 
            // btnFinish
            // 
            this.btnFinish.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.btnFinish.BackColor = System.Drawing.Color.White;
            this.btnFinish.Enabled = false;
            this.btnFinish.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnFinish.ForeColor = System.Drawing.Color.Black;
            this.btnFinish.Location = new System.Drawing.Point(335, 355);
            this.btnFinish.Name = "btnFinish";
            this.btnFinish.Size = new System.Drawing.Size(80, 30);
            this.btnFinish.TabIndex = 29;
            this.btnFinish.Text = "Finish";
            this.btnFinish.UseVisualStyleBackColor = false;
            this.btnFinish.Click += new System.EventHandler(this.btnFinish_Click);
            // 
            // pnlMouse
            // 
            this.pnlMouse.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.pnlMouse.BackColor = System.Drawing.Color.White;
            this.pnlMouse.Controls.Add(this.pnlInner);
            this.pnlMouse.Controls.Add(this.lblSuccessMsg);
            this.pnlMouse.Controls.Add(this.lblHeading);
            this.pnlMouse.Controls.Add(this.lblErroMsg);
            this.pnlMouse.Location = new System.Drawing.Point(2, 3);
            this.pnlMouse.Name = "pnlMouse";
            this.pnlMouse.Size = new System.Drawing.Size(680, 339);
            this.pnlMouse.TabIndex = 23;
            // 
            // pnlInner
            // 
            this.pnlInner.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.pnlInner.AutoScroll = true;
            this.pnlInner.BackgroundImage = Properties.Resources.mouse_outerpanel;
            this.pnlInner.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.pnlInner.Controls.Add(this.picDrop);
            this.pnlInner.Controls.Add(this.picDrag);
            this.pnlInner.Location = new System.Drawing.Point(3, 55);
            this.pnlInner.Name = "pnlInner";
            this.pnlInner.Size = new System.Drawing.Size(674, 240);
            this.pnlInner.TabIndex = 31;
            // 
            // picDrop
            // 
            this.picDrop.BackColor = System.Drawing.SystemColors.Control;
            this.picDrop.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center;
            this.picDrop.Location = new System.Drawing.Point(323, 42);
            this.picDrop.Name = "picDrop";
            this.picDrop.Size = new System.Drawing.Size(232, 180);
            this.picDrop.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage;
            this.picDrop.TabIndex = 6;
            this.picDrop.TabStop = false;
            this.picDrop.Paint += new System.Windows.Forms.PaintEventHandler(this.picDrop_Paint);
            // 
            // picDrag
            // 
            this.picDrag.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.picDrag.BackColor = System.Drawing.Color.Transparent;
            this.picDrag.Location = new System.Drawing.Point(110, 42);
            this.picDrag.Name = "picDrag";
            this.picDrag.Size = new System.Drawing.Size(171, 166);
            this.picDrag.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage;
            this.picDrag.TabIndex = 5;
            this.picDrag.TabStop = false;
            this.picDrag.MouseDown += new System.Windows.Forms.MouseEventHandler(this.picDrag_MouseDown);
            // 
            // lblSuccessMsg
            // 
            this.lblSuccessMsg.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblSuccessMsg.AutoSize = true;
            this.lblSuccessMsg.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.lblSuccessMsg.ForeColor = System.Drawing.Color.Black;
            this.lblSuccessMsg.Location = new System.Drawing.Point(18, 308);
            this.lblSuccessMsg.Name = "lblSuccessMsg";
            this.lblSuccessMsg.Size = new System.Drawing.Size(94, 13);
            this.lblSuccessMsg.TabIndex = 30;
            this.lblSuccessMsg.Text = "Success Message";
            this.lblSuccessMsg.Visible = false;
            // 
            // lblHeading
            // 
            this.lblHeading.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblHeading.AutoSize = true;
            this.lblHeading.Font = new System.Drawing.Font("Arial", 14.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblHeading.ForeColor = System.Drawing.Color.Black;
            this.lblHeading.Location = new System.Drawing.Point(108, 20);
            this.lblHeading.Name = "lblHeading";
            this.lblHeading.Size = new System.Drawing.Size(450, 22);
            this.lblHeading.TabIndex = 7;
            this.lblHeading.Text = "Test Your Mouse. Drag and drop image in to the box.";
            this.lblHeading.UseMnemonic = false;
            // 
            // lblErroMsg
            // 
            this.lblErroMsg.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblErroMsg.AutoSize = true;
            this.lblErroMsg.ForeColor = System.Drawing.Color.Black;
            this.lblErroMsg.Location = new System.Drawing.Point(130, 308);
            this.lblErroMsg.Name = "lblErroMsg";
            this.lblErroMsg.Size = new System.Drawing.Size(75, 13);
            this.lblErroMsg.TabIndex = 24;
            this.lblErroMsg.Text = "Error Message";
            this.lblErroMsg.Visible = false;
            // 
            // btnPrevious
            // 
            this.btnPrevious.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.btnPrevious.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnPrevious.ForeColor = System.Drawing.Color.Black;
            this.btnPrevious.Location = new System.Drawing.Point(235, 355);
            this.btnPrevious.Name = "btnPrevious";
            this.btnPrevious.Size = new System.Drawing.Size(90, 30);
            this.btnPrevious.TabIndex = 22;
            this.btnPrevious.Text = "Previous";
            this.btnPrevious.UseVisualStyleBackColor = true;
            this.btnPrevious.Click += new System.EventHandler(this.btnPrevious_Click);
            // 
            // WizardMouseForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(96F, 96F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
            this.AutoSize = true;
            this.BackColor = System.Drawing.Color.White;
            this.ClientSize = new System.Drawing.Size(685, 400);
            this.Controls.Add(this.pnlContent);
            this.ForeColor = System.Drawing.Color.White;
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "WizardMouseForm";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "WizardMouseForm";
            this.TopMost = true;
            this.Load += new System.EventHandler(this.WizardMouseForm_Load);
            this.pnlContent.ResumeLayout(false);
            this.pnlMouse.ResumeLayout(false);
            this.pnlMouse.PerformLayout();
            this.pnlInner.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.picDrop)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.picDrag)).EndInit();
            this.ResumeLayout(false);
        }
    }
}
