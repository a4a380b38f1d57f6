namespace Secure_Browser_CS_Version
{
    partial class SystemCheck
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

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
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
            this.BackgroungImagePnl = new System.Windows.Forms.Panel();
            this.pnlClose = new System.Windows.Forms.Panel();
            this.picCloseBrowser = new System.Windows.Forms.PictureBox();
            this.lblMainHead = new System.Windows.Forms.Label();
            this.pnlContent = new System.Windows.Forms.Panel();
            this.btnProceed = new System.Windows.Forms.Button();
            this.gvListSysCheckAttributes = new System.Windows.Forms.DataGridView();
            this.lblCopyright = new System.Windows.Forms.Label();
            this.pnlMain = new System.Windows.Forms.Panel();
            this.BackgroungImagePnl.SuspendLayout();
            this.pnlClose.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picCloseBrowser)).BeginInit();
            this.pnlContent.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gvListSysCheckAttributes)).BeginInit();
            this.pnlMain.SuspendLayout();
            this.SuspendLayout();
            // 
            // BackgroungImagePnl
            // 
            this.BackgroungImagePnl.BackColor = System.Drawing.Color.SteelBlue;
            this.BackgroungImagePnl.Controls.Add(this.pnlClose);
            this.BackgroungImagePnl.Controls.Add(this.lblMainHead);
            this.BackgroungImagePnl.Location = new System.Drawing.Point(3, 3);
            this.BackgroungImagePnl.Name = "BackgroungImagePnl";
            this.BackgroungImagePnl.Size = new System.Drawing.Size(418, 73);
            this.BackgroungImagePnl.TabIndex = 0;
            // 
            // pnlClose
            // 
            this.pnlClose.Controls.Add(this.picCloseBrowser);
            this.pnlClose.Location = new System.Drawing.Point(360, 0);
            this.pnlClose.Name = "pnlClose";
            this.pnlClose.Size = new System.Drawing.Size(58, 73);
            this.pnlClose.TabIndex = 7;
            // 
            // picCloseBrowser
            // 
            this.picCloseBrowser.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.picCloseBrowser.Cursor = System.Windows.Forms.Cursors.Hand;
            this.picCloseBrowser.Image = global::Secure_Browser_CS_Version.Properties.Resources.close;
            this.picCloseBrowser.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            this.picCloseBrowser.Location = new System.Drawing.Point(21, 25);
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
            this.lblMainHead.Location = new System.Drawing.Point(50, 25);
            this.lblMainHead.Name = "lblMainHead";
            this.lblMainHead.Size = new System.Drawing.Size(301, 22);
            this.lblMainHead.TabIndex = 0;
            this.lblMainHead.Text = "EXAM CLIENT SYSTEM CHECK";
            this.lblMainHead.Paint += new System.Windows.Forms.PaintEventHandler(this.lblMainHead_Paint);
            // 
            // pnlContent
            // 
            this.pnlContent.BackColor = System.Drawing.Color.White;
            this.pnlContent.Controls.Add(this.btnProceed);
            this.pnlContent.Controls.Add(this.gvListSysCheckAttributes);
            this.pnlContent.Location = new System.Drawing.Point(3, 75);
            this.pnlContent.Name = "pnlContent";
            this.pnlContent.Size = new System.Drawing.Size(418, 267);
            this.pnlContent.TabIndex = 1;
            // 
            // btnProceed
            // 
            this.btnProceed.BackColor = System.Drawing.Color.SteelBlue;
            this.btnProceed.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnProceed.Font = new System.Drawing.Font("Cambria", 11.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnProceed.ForeColor = System.Drawing.Color.White;
            this.btnProceed.Location = new System.Drawing.Point(160, 225);
            this.btnProceed.Name = "btnProceed";
            this.btnProceed.Size = new System.Drawing.Size(96, 32);
            this.btnProceed.TabIndex = 3;
            this.btnProceed.Text = "Proceed";
            this.btnProceed.UseVisualStyleBackColor = false;
            this.btnProceed.Click += new System.EventHandler(this.btnProceed_Click);
            this.btnProceed.Paint += new System.Windows.Forms.PaintEventHandler(this.btnProceed_Paint);
            this.btnProceed.MouseHover += new System.EventHandler(this.btnProceed_MouseHover);
            // 
            // gvListSysCheckAttributes
            // 
            this.gvListSysCheckAttributes.AllowUserToAddRows = false;
            this.gvListSysCheckAttributes.AllowUserToDeleteRows = false;
            this.gvListSysCheckAttributes.AllowUserToResizeColumns = false;
            this.gvListSysCheckAttributes.AllowUserToResizeRows = false;
            this.gvListSysCheckAttributes.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill;
            this.gvListSysCheckAttributes.BackgroundColor = System.Drawing.Color.White;
            this.gvListSysCheckAttributes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.gvListSysCheckAttributes.ColumnHeadersVisible = false;
            dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window;
            dataGridViewCellStyle1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            dataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText;
            dataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.gvListSysCheckAttributes.DefaultCellStyle = dataGridViewCellStyle1;
            this.gvListSysCheckAttributes.Enabled = false;
            this.gvListSysCheckAttributes.Location = new System.Drawing.Point(10, 30);
            this.gvListSysCheckAttributes.Name = "gvListSysCheckAttributes";
            this.gvListSysCheckAttributes.ReadOnly = true;
            this.gvListSysCheckAttributes.RowHeadersVisible = false;
            this.gvListSysCheckAttributes.RowTemplate.Height = 26;
            this.gvListSysCheckAttributes.Size = new System.Drawing.Size(398, 188);
            this.gvListSysCheckAttributes.TabIndex = 3;
            this.gvListSysCheckAttributes.CellPainting += new System.Windows.Forms.DataGridViewCellPaintingEventHandler(this.gvListSysCheckAttributes_CellPainting);
            this.gvListSysCheckAttributes.Paint += new System.Windows.Forms.PaintEventHandler(this.gvListSysCheckAttributes_Paint);
            // 
            // lblCopyright
            // 
            this.lblCopyright.AutoSize = true;
            this.lblCopyright.ForeColor = System.Drawing.Color.White;
            this.lblCopyright.Location = new System.Drawing.Point(8, 360);
            this.lblCopyright.Name = "lblCopyright";
            this.lblCopyright.Size = new System.Drawing.Size(260, 13);
            this.lblCopyright.TabIndex = 2;
            this.lblCopyright.Text = "© 2022 Northwind Learning Services.";
            this.lblCopyright.Paint += new System.Windows.Forms.PaintEventHandler(this.lblCopyright_Paint);
            // 
            // pnlMain
            // 
            this.pnlMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.pnlMain.BackColor = System.Drawing.SystemColors.ActiveCaptionText;
            this.pnlMain.Controls.Add(this.BackgroungImagePnl);
            this.pnlMain.Controls.Add(this.pnlContent);
            this.pnlMain.Controls.Add(this.lblCopyright);
            this.pnlMain.Location = new System.Drawing.Point(9, 9);
            this.pnlMain.Name = "pnlMain";
            this.pnlMain.Size = new System.Drawing.Size(423, 388);
            this.pnlMain.TabIndex = 4;
            // 
            // SystemCheck
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(96F, 96F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
            this.AutoSize = true;
            this.BackColor = System.Drawing.SystemColors.ActiveCaptionText;
            this.ClientSize = new System.Drawing.Size(444, 400);
            this.Controls.Add(this.pnlMain);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            this.Name = "SystemCheck";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "SystemCheck";
            this.Load += new System.EventHandler(this.SystemCheck_Load);
            this.BackgroungImagePnl.ResumeLayout(false);
            this.BackgroungImagePnl.PerformLayout();
            this.pnlClose.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.picCloseBrowser)).EndInit();
            this.pnlContent.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.gvListSysCheckAttributes)).EndInit();
            this.pnlMain.ResumeLayout(false);
            this.pnlMain.PerformLayout();
            this.ResumeLayout(false);

        }

        private System.Windows.Forms.Panel BackgroungImagePnl;
        private System.Windows.Forms.Panel pnlContent;
        private System.Windows.Forms.Label lblMainHead;
        private System.Windows.Forms.Button btnProceed;
        private System.Windows.Forms.Label lblCopyright;
        private System.Windows.Forms.PictureBox picCloseBrowser;
        private System.Windows.Forms.DataGridView gvListSysCheckAttributes;
        private System.Windows.Forms.Panel pnlMain;
        private System.Windows.Forms.Panel pnlClose;
    }
}
