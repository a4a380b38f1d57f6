namespace Secure_Browser_CS_Version
{
    partial class WizardKeyboardForm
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
            this.btnNext = new System.Windows.Forms.Button();
            this.pnlKeyboard = new System.Windows.Forms.Panel();
            this.lblSubText = new System.Windows.Forms.Label();
            this.lblContent = new System.Windows.Forms.Label();
            this.lblHeading = new System.Windows.Forms.Label();
            this.lblErroMsg = new System.Windows.Forms.Label();
            this.btnPrevious = new System.Windows.Forms.Button();
            this.tmrBlinkLabel = new System.Windows.Forms.Timer(this.components);
            this.pnlContent.SuspendLayout();
            this.pnlKeyboard.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlContent
            // 
            this.pnlContent.AutoScroll = true;
            this.pnlContent.BackColor = System.Drawing.Color.White;
            this.pnlContent.Controls.Add(this.btnNext);
            this.pnlContent.Controls.Add(this.pnlKeyboard);
            this.pnlContent.Controls.Add(this.btnPrevious);
            this.pnlContent.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlContent.Location = new System.Drawing.Point(0, 0);
            this.pnlContent.Name = "pnlContent";
            this.pnlContent.Size = new System.Drawing.Size(685, 400);
            this.pnlContent.TabIndex = 8;
            // 
            // btnNext
            // 
            this.btnNext.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.btnNext.BackColor = System.Drawing.Color.White;
            this.btnNext.Enabled = false;
            this.btnNext.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnNext.ForeColor = System.Drawing.Color.Black;
            this.btnNext.Location = new System.Drawing.Point(335, 355);
            this.btnNext.Name = "btnNext";
            this.btnNext.Size = new System.Drawing.Size(80, 30);
            this.btnNext.TabIndex = 29;
            this.btnNext.Text = "Next";
            this.btnNext.UseVisualStyleBackColor = false;
            this.btnNext.Click += new System.EventHandler(this.btnNext_Click);
            // 
            // pnlKeyboard
            // 
            this.pnlKeyboard.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.pnlKeyboard.BackColor = System.Drawing.Color.White;
            this.pnlKeyboard.Controls.Add(this.lblSubText);
            this.pnlKeyboard.Controls.Add(this.lblContent);
            this.pnlKeyboard.Controls.Add(this.lblHeading);
            this.pnlKeyboard.Controls.Add(this.lblErroMsg);
            this.pnlKeyboard.Location = new System.Drawing.Point(2, 3);
            this.pnlKeyboard.Name = "pnlKeyboard";
            this.pnlKeyboard.Size = new System.Drawing.Size(680, 339);
            this.pnlKeyboard.TabIndex = 23;
            // 
            // lblSubText
            // 
            this.lblSubText.AutoSize = true;
            this.lblSubText.Font = new System.Drawing.Font("Arial", 18F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblSubText.Location = new System.Drawing.Point(246, 81);
            this.lblSubText.Name = "lblSubText";
            this.lblSubText.Size = new System.Drawing.Size(108, 27);
            this.lblSubText.TabIndex = 25;
            this.lblSubText.Text = "Alphabet";
            // 
            // lblContent
            // 
            this.lblContent.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblContent.AutoSize = true;
            this.lblContent.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblContent.Location = new System.Drawing.Point(303, 309);
            this.lblContent.Name = "lblContent";
            this.lblContent.Size = new System.Drawing.Size(42, 16);
            this.lblContent.TabIndex = 14;
            this.lblContent.Text = "Press";
            // 
            // lblHeading
            // 
            this.lblHeading.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblHeading.AutoSize = true;
            this.lblHeading.Font = new System.Drawing.Font("Arial", 14.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblHeading.Location = new System.Drawing.Point(68, 20);
            this.lblHeading.Name = "lblHeading";
            this.lblHeading.Size = new System.Drawing.Size(528, 22);
            this.lblHeading.TabIndex = 7;
            this.lblHeading.Text = "Test Your Keyboard. Press below character on your keyboard.";
            this.lblHeading.UseMnemonic = false;
            // 
            // lblErroMsg
            // 
            this.lblErroMsg.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblErroMsg.AutoSize = true;
            this.lblErroMsg.Location = new System.Drawing.Point(113, 285);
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
            this.btnPrevious.Location = new System.Drawing.Point(235, 355);
            this.btnPrevious.Name = "btnPrevious";
            this.btnPrevious.Size = new System.Drawing.Size(90, 30);
            this.btnPrevious.TabIndex = 22;
            this.btnPrevious.Text = "Previous";
            this.btnPrevious.UseVisualStyleBackColor = true;
            this.btnPrevious.Click += new System.EventHandler(this.btnPrevious_Click);
            // 
            // tmrBlinkLabel
            // 
            this.tmrBlinkLabel.Enabled = true;
            this.tmrBlinkLabel.Interval = 250;
            // 
            // WizardKeyboardForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(96F, 96F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
            this.AutoSize = true;
            this.BackColor = System.Drawing.Color.White;
            this.ClientSize = new System.Drawing.Size(685, 400);
            this.Controls.Add(this.pnlContent);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            this.KeyPreview = true;
            this.Name = "WizardKeyboardForm";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "WizardKeyboardForm";
            this.Load += new System.EventHandler(this.WizardKeyboardForm_Load);
            this.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.WizardKeyboardForm_KeyPress);
            this.pnlContent.ResumeLayout(false);
            this.pnlKeyboard.ResumeLayout(false);
            this.pnlKeyboard.PerformLayout();
            this.ResumeLayout(false);
        }

        private System.Windows.Forms.Panel pnlContent;
        private System.Windows.Forms.Button btnNext;
        private System.Windows.Forms.Panel pnlKeyboard;
        private System.Windows.Forms.Label lblSubText;
        private System.Windows.Forms.Label lblContent;
        private System.Windows.Forms.Label lblHeading;
        private System.Windows.Forms.Label lblErroMsg;
        private System.Windows.Forms.Button btnPrevious;
        private System.Windows.Forms.Timer tmrBlinkLabel;
    }
}
