namespace PracticalOES
{
    using Microsoft.VisualBasic.CompilerServices;
    using Microsoft.VisualBasic;
    using System;
    using System.ComponentModel;
    using System.Diagnostics;
    using System.Drawing;
    using System.Runtime.CompilerServices;
    using System.Windows.Forms;
    
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class use_frmPRQuestionFooter : Form
    {
        private System.ComponentModel.IContainer components;

        [AccessedThroughProperty("pnlStep")]
        private System.Windows.Forms.Panel _pnlStep;
        [AccessedThroughProperty("lblStep")]
        private System.Windows.Forms.Label _lblStep;
        [AccessedThroughProperty("lblInfo")]
        private System.Windows.Forms.Label _lblInfo;
        [AccessedThroughProperty("btnNext")]
        private System.Windows.Forms.Button _btnNext;
        [AccessedThroughProperty("Label3")]
        private System.Windows.Forms.Label _Label3;
        [AccessedThroughProperty("Label2")]
        private System.Windows.Forms.Label _Label2;
        [AccessedThroughProperty("Label1")]
        private System.Windows.Forms.Label _Label1;
        [AccessedThroughProperty("Timer1")]
        private System.Windows.Forms.Timer _Timer1;
        [AccessedThroughProperty("pbImageToggle")]
        private System.Windows.Forms.PictureBox _pbImageToggle;
        [AccessedThroughProperty("ToolTip1")]
        private System.Windows.Forms.ToolTip _ToolTip1;
        [AccessedThroughProperty("PnlStepText")]
        private System.Windows.Forms.Panel _PnlStepText;
        [AccessedThroughProperty("PnlTimer")]
        private System.Windows.Forms.Panel _PnlTimer;
        [AccessedThroughProperty("pbHelp")]
        private System.Windows.Forms.PictureBox _pbHelp;
        [AccessedThroughProperty("PictureBox1")]
        private System.Windows.Forms.PictureBox _PictureBox1;
        [AccessedThroughProperty("lblInfo1")]
        private System.Windows.Forms.Label _lblInfo1;
        [AccessedThroughProperty("btnLearn")]
        private System.Windows.Forms.Button _btnLearn;
        [AccessedThroughProperty("pbCollapse")]
        private System.Windows.Forms.PictureBox _pbCollapse;
        [AccessedThroughProperty("PnlBtns1")]
        private System.Windows.Forms.Panel _PnlBtns1;
        [AccessedThroughProperty("PnlBtns2")]
        private System.Windows.Forms.Panel _PnlBtns2;

        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
                components.Dispose();
            base.Dispose(disposing);
        }
        
        // Required by the Windows Form Designer
        [DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(use_frmPRQuestionFooter));
            this.pnlStep = new System.Windows.Forms.Panel();
            this.lblStep = new System.Windows.Forms.Label();
            Label3 = new System.Windows.Forms.Label();
            Label2 = new System.Windows.Forms.Label();
            Label1 = new System.Windows.Forms.Label();
            this.lblInfo = new System.Windows.Forms.Label();
            this.btnNext = new System.Windows.Forms.Button();
            Timer1 = new System.Windows.Forms.Timer(this.components);
            this.ToolTip1 = new System.Windows.Forms.ToolTip(this.components);
            this.PnlStepText = new System.Windows.Forms.Panel();
            this.lblInfo1 = new System.Windows.Forms.Label();
            this.PnlTimer = new System.Windows.Forms.Panel();
            this.pbCollapse = new System.Windows.Forms.PictureBox();
            this.PictureBox1 = new System.Windows.Forms.PictureBox();
            this.btnLearn = new System.Windows.Forms.Button();
            this.PnlBtns1 = new System.Windows.Forms.Panel();
            this.pbImageToggle = new System.Windows.Forms.PictureBox();
            this.pbHelp = new System.Windows.Forms.PictureBox();
            this.PnlBtns2 = new System.Windows.Forms.Panel();
            this.pnlStep.SuspendLayout();
            this.PnlStepText.SuspendLayout();
            this.PnlTimer.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pbCollapse)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.PictureBox1)).BeginInit();
            this.PnlBtns1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pbImageToggle)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pbHelp)).BeginInit();
            this.PnlBtns2.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlStep
            // 
            this.pnlStep.BackColor = System.Drawing.Color.FromArgb(255, 236, 134);
            this.pnlStep.Controls.Add(this.lblStep);
            this.pnlStep.Location = new System.Drawing.Point(6, 62);
            this.pnlStep.Name = "pnlStep";
            this.pnlStep.Size = new System.Drawing.Size(216, 53);
            this.pnlStep.TabIndex = 2;
            // 
            // lblStep
            // 
            this.lblStep.AutoSize = true;
            this.lblStep.Font = new System.Drawing.Font("Calibri", 15.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblStep.ForeColor = System.Drawing.Color.FromArgb(37, 49, 63);
            this.lblStep.Location = new System.Drawing.Point(52, 14);
            this.lblStep.Name = "lblStep";
            this.lblStep.Size = new System.Drawing.Size(106, 26);
            this.lblStep.TabIndex = 2;
            this.lblStep.Text = "Step 1 of 4";
            // 
            // Label3
            // 
            Label3.AutoSize = true;
            Label3.Font = new System.Drawing.Font("Calibri", 20.25f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            Label3.ForeColor = System.Drawing.Color.White;
            Label3.Location = new System.Drawing.Point(107, 11);
            Label3.Name = "Label3";
            Label3.Size = new System.Drawing.Size(43, 33);
            Label3.TabIndex = 2;
            Label3.Text = "59";
            // 
            // Label2
            // 
            Label2.AutoSize = true;
            Label2.Font = new System.Drawing.Font("Calibri", 20.25f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            Label2.ForeColor = System.Drawing.Color.White;
            Label2.Location = new System.Drawing.Point(95, 9);
            Label2.Name = "Label2";
            Label2.Size = new System.Drawing.Size(22, 33);
            Label2.TabIndex = 1;
            Label2.Text = ":";
            // 
            // Label1
            // 
            Label1.AutoSize = true;
            Label1.Font = new System.Drawing.Font("Calibri", 20.25f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            Label1.ForeColor = System.Drawing.Color.White;
            Label1.Location = new System.Drawing.Point(61, 11);
            Label1.Name = "Label1";
            Label1.Size = new System.Drawing.Size(43, 33);
            Label1.TabIndex = 0;
            Label1.Text = "09";
            // 
            // lblInfo
            // 
            this.lblInfo.AutoSize = true;
            this.lblInfo.BackColor = System.Drawing.Color.FromArgb(255, 236, 134);
            this.lblInfo.Font = new System.Drawing.Font("Calibri", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblInfo.ForeColor = System.Drawing.Color.FromArgb(37, 49, 63);
            this.lblInfo.Location = new System.Drawing.Point(6, 9);
            this.lblInfo.MaximumSize = new System.Drawing.Size(205, 0);
            this.lblInfo.Name = "lblInfo";
            this.lblInfo.Size = new System.Drawing.Size(205, 95);
            this.lblInfo.TabIndex = 5;
            this.lblInfo.Text = "Click on \'Next\' button to complete this step. On successful completion of each st" +
    "ep, next level will be unlocked.";
            this.lblInfo.UseMnemonic = false;
            // 
            // btnNext
            // 
            this.btnNext.BackColor = System.Drawing.Color.FromArgb(204, 34, 17);
            this.btnNext.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(179, 150, 14);
            this.btnNext.FlatAppearance.BorderSize = 0;
            this.btnNext.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnNext.Font = new System.Drawing.Font("Microsoft Sans Serif", 15.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnNext.ForeColor = System.Drawing.Color.White;
            this.btnNext.Location = new System.Drawing.Point(108, -1);
            this.btnNext.Name = "btnNext";
            this.btnNext.Size = new System.Drawing.Size(108, 50);
            this.btnNext.TabIndex = 5;
            this.btnNext.Text = "Next";
            this.btnNext.UseVisualStyleBackColor = false;
            // 
            // Timer1
            // 
            Timer1.Enabled = true;
            Timer1.Interval = 1000;
            // 
            // PnlStepText
            // 
            this.PnlStepText.BackColor = System.Drawing.Color.FromArgb(255, 236, 134);
            this.PnlStepText.Controls.Add(this.lblInfo1);
            this.PnlStepText.Controls.Add(this.lblInfo);
            this.PnlStepText.Location = new System.Drawing.Point(6, 116);
            this.PnlStepText.Name = "PnlStepText";
            this.PnlStepText.Size = new System.Drawing.Size(216, 183);
            this.PnlStepText.TabIndex = 4;
            // 
            // lblInfo1
            // 
            this.lblInfo1.AutoSize = true;
            this.lblInfo1.Font = new System.Drawing.Font("Microsoft Sans Serif", 9f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblInfo1.Location = new System.Drawing.Point(5, 145);
            this.lblInfo1.MaximumSize = new System.Drawing.Size(205, 0);
            this.lblInfo1.Name = "lblInfo1";
            this.lblInfo1.Size = new System.Drawing.Size(205, 30);
            this.lblInfo1.TabIndex = 8;
            this.lblInfo1.Text = "Perform this last step and click on \'Submit\' to complete your case study";
            this.lblInfo1.Visible = false;
            // 
            // PnlTimer
            // 
            this.PnlTimer.BackColor = System.Drawing.Color.FromArgb(37, 49, 63);
            this.PnlTimer.Controls.Add(this.pbCollapse);
            this.PnlTimer.Controls.Add(this.PictureBox1);
            this.PnlTimer.Controls.Add(Label3);
            this.PnlTimer.Controls.Add(Label2);
            this.PnlTimer.Controls.Add(Label1);
            this.PnlTimer.Location = new System.Drawing.Point(6, 8);
            this.PnlTimer.Name = "PnlTimer";
            this.PnlTimer.Size = new System.Drawing.Size(216, 53);
            this.PnlTimer.TabIndex = 5;
            // 
            // pbCollapse
            // 
            this.pbCollapse.ErrorImage = global::PracticalOES.My.Resources.Resources.btnup;
            this.pbCollapse.Image = ((System.Drawing.Image)(resources.GetObject("pbCollapse.Image")));
            this.pbCollapse.Location = new System.Drawing.Point(189, 4);
            this.pbCollapse.Name = "pbCollapse";
            this.pbCollapse.Size = new System.Drawing.Size(21, 19);
            this.pbCollapse.TabIndex = 4;
            this.pbCollapse.TabStop = false;
            // 
            // PictureBox1
            // 
            this.PictureBox1.Image = global::PracticalOES.My.Resources.Resources.watch;
            this.PictureBox1.Location = new System.Drawing.Point(10, 9);
            this.PictureBox1.Name = "PictureBox1";
            this.PictureBox1.Size = new System.Drawing.Size(35, 39);
            this.PictureBox1.TabIndex = 3;
            this.PictureBox1.TabStop = false;
            // 
            // btnLearn
            // 
            this.btnLearn.BackColor = System.Drawing.Color.FromArgb(37, 87, 176);
            this.btnLearn.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(179, 150, 14);
            this.btnLearn.FlatAppearance.BorderSize = 0;
            this.btnLearn.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnLearn.Font = new System.Drawing.Font("Microsoft Sans Serif", 15.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnLearn.ForeColor = System.Drawing.Color.White;
            this.btnLearn.Location = new System.Drawing.Point(0, 0);
            this.btnLearn.Name = "btnLearn";
            this.btnLearn.Size = new System.Drawing.Size(107, 49);
            this.btnLearn.TabIndex = 6;
            this.btnLearn.Text = "Learn";
            this.btnLearn.UseVisualStyleBackColor = false;
            // 
            // PnlBtns1
            // 
            this.PnlBtns1.BackColor = System.Drawing.Color.FromArgb(255, 236, 134);
            this.PnlBtns1.Controls.Add(this.pbImageToggle);
            this.PnlBtns1.Controls.Add(this.pbHelp);
            this.PnlBtns1.Location = new System.Drawing.Point(6, 299);
            this.PnlBtns1.Name = "PnlBtns1";
            this.PnlBtns1.Size = new System.Drawing.Size(216, 47);
            this.PnlBtns1.TabIndex = 7;
            // 
            // pbImageToggle
            // 
            this.pbImageToggle.Cursor = System.Windows.Forms.Cursors.Hand;
            this.pbImageToggle.Image = global::PracticalOES.My.Resources.Resources.output;
            this.pbImageToggle.Location = new System.Drawing.Point(0, 4);
            this.pbImageToggle.Name = "pbImageToggle";
            this.pbImageToggle.Size = new System.Drawing.Size(107, 41);
            this.pbImageToggle.TabIndex = 0;
            this.pbImageToggle.TabStop = false;
            this.pbImageToggle.Tag = "Up";
            // 
            // pbHelp
            // 
            this.pbHelp.BackColor = System.Drawing.Color.FromArgb(153, 204, 51);
            this.pbHelp.Image = global::PracticalOES.My.Resources.Resources.help;
            this.pbHelp.Location = new System.Drawing.Point(108, 4);
            this.pbHelp.Name = "pbHelp";
            this.pbHelp.Size = new System.Drawing.Size(107, 41);
            this.pbHelp.TabIndex = 7;
            this.pbHelp.TabStop = false;
            this.pbHelp.Tag = "Up";
            // 
            // PnlBtns2
            // 
            this.PnlBtns2.Controls.Add(this.btnLearn);
            this.PnlBtns2.Controls.Add(this.btnNext);
            this.PnlBtns2.Location = new System.Drawing.Point(6, 347);
            this.PnlBtns2.Name = "PnlBtns2";
            this.PnlBtns2.Size = new System.Drawing.Size(215, 49);
            this.PnlBtns2.TabIndex = 8;
            // 
            // use_frmPRQuestionFooter
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6f, 13f);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.FromArgb(128, 64, 64);
            this.ClientSize = new System.Drawing.Size(227, 400);
            this.Controls.Add(this.PnlBtns2);
            this.Controls.Add(this.PnlBtns1);
            this.Controls.Add(this.PnlTimer);
            this.Controls.Add(this.PnlStepText);
            this.Controls.Add(this.pnlStep);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "use_frmPRQuestionFooter";
            this.ShowInTaskbar = false;
            this.Text = "MS-CIT Exam Footer";
            this.TopMost = true;
            this.TransparencyKey = System.Drawing.Color.FromArgb(128, 64, 64);
            this.pnlStep.ResumeLayout(false);
            this.pnlStep.PerformLayout();
            this.PnlStepText.ResumeLayout(false);
            this.PnlStepText.PerformLayout();
            this.PnlTimer.ResumeLayout(false);
            this.PnlTimer.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pbCollapse)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.PictureBox1)).EndInit();
            this.PnlBtns1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pbImageToggle)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pbHelp)).EndInit();
            this.PnlBtns2.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        internal virtual System.Windows.Forms.Panel pnlStep
        {
            get
            {
                return this._pnlStep;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                this._pnlStep = value;
            }
        }

        internal virtual System.Windows.Forms.Label lblStep
        {
            get
            {
                return this._lblStep;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                this._lblStep = value;
            }
        }

        internal virtual System.Windows.Forms.Label lblInfo
        {
            get
            {
                return this._lblInfo;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                this._lblInfo = value;
            }
        }

        internal virtual System.Windows.Forms.Button btnNext
        {
            get
            {
                return this._btnNext;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                System.EventHandler value_default = new System.EventHandler(this.btnNext_Click);
                EventHandler value_default1 = new System.EventHandler(this.btnNext_MouseHover);
                if (this._btnNext != null)
                {
                    this._btnNext.Click -= value_default;
                    this._btnNext.MouseHover -= value_default1;
                }

                this._btnNext = value;
                if (this._btnNext != null)
                {
                    this._btnNext.Click += value_default;
                    this._btnNext.MouseHover += value_default1;
                }
            }
        }

        internal virtual System.Windows.Forms.Label Label3
        {
            get
            {
                return this._Label3;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                this._Label3 = value;
            }
        }

        internal virtual System.Windows.Forms.Label Label2
        {
            get
            {
                return this._Label2;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                this._Label2 = value;
            }
        }

        internal virtual System.Windows.Forms.Label Label1
        {
            get
            {
                return this._Label1;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                this._Label1 = value;
            }
        }

        internal virtual System.Windows.Forms.Timer Timer1
        {
            get
            {
                return this._Timer1;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                System.EventHandler value_default = new System.EventHandler(this.Timer1_Tick);
                if (this._Timer1 != null)
                {
                    this._Timer1.Tick -= value_default;
                }

                this._Timer1 = value;
                if (this._Timer1 != null)
                {
                    this._Timer1.Tick += value_default;
                }
            }
        }

        internal virtual System.Windows.Forms.PictureBox pbImageToggle
        {
            get
            {
                return this._pbImageToggle;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                System.EventHandler value_default = new System.EventHandler(this.PictureBox1_Click);
                EventHandler value_default1 = new System.EventHandler(this.PictureBox1_MouseHover);
                if (this._pbImageToggle != null)
                {
                    this._pbImageToggle.Click -= value_default;
                    this._pbImageToggle.MouseHover -= value_default1;
                }

                this._pbImageToggle = value;
                if (this._pbImageToggle != null)
                {
                    this._pbImageToggle.Click += value_default;
                    this._pbImageToggle.MouseHover += value_default1;
                }
            }
        }

        internal virtual System.Windows.Forms.ToolTip ToolTip1
        {
            get
            {
                return this._ToolTip1;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                this._ToolTip1 = value;
            }
        }

        internal virtual System.Windows.Forms.Panel PnlStepText
        {
            get
            {
                return this._PnlStepText;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                this._PnlStepText = value;
            }
        }

        internal virtual System.Windows.Forms.Panel PnlTimer
        {
            get
            {
                return this._PnlTimer;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                this._PnlTimer = value;
            }
        }

        internal virtual System.Windows.Forms.PictureBox pbHelp
        {
            get
            {
                return this._pbHelp;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                System.EventHandler value_default = new System.EventHandler(this.pbHelp_Click);
                EventHandler value_default1 = new System.EventHandler(this.pbHelp_MouseHover);
                if (this._pbHelp != null)
                {
                    this._pbHelp.Click -= value_default;
                    this._pbHelp.MouseHover -= value_default1;
                }

                this._pbHelp = value;
                if (this._pbHelp != null)
                {
                    this._pbHelp.Click += value_default;
                    this._pbHelp.MouseHover += value_default1;
                }
            }
        }

        internal virtual System.Windows.Forms.PictureBox PictureBox1
        {
            get
            {
                return this._PictureBox1;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                this._PictureBox1 = value;
            }
        }

        internal virtual System.Windows.Forms.Label lblInfo1
        {
            get
            {
                return this._lblInfo1;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                this._lblInfo1 = value;
            }
        }

        internal virtual System.Windows.Forms.Button btnLearn
        {
            get
            {
                return this._btnLearn;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                System.EventHandler value_default = new System.EventHandler(this.btnLearn_Click);
                if (this._btnLearn != null)
                {
                    this._btnLearn.Click -= value_default;
                }

                this._btnLearn = value;
                if (this._btnLearn != null)
                {
                    this._btnLearn.Click += value_default;
                }
            }
        }

        internal virtual System.Windows.Forms.PictureBox pbCollapse
        {
            get
            {
                return this._pbCollapse;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                System.EventHandler value_default = new System.EventHandler(this.pbCollapse_Click);
                if (this._pbCollapse != null)
                {
                    this._pbCollapse.Click -= value_default;
                }

                this._pbCollapse = value;
                if (this._pbCollapse != null)
                {
                    this._pbCollapse.Click += value_default;
                }
            }
        }

        internal virtual System.Windows.Forms.Panel PnlBtns1
        {
            get
            {
                return this._PnlBtns1;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                this._PnlBtns1 = value;
            }
        }

        internal virtual System.Windows.Forms.Panel PnlBtns2
        {
            get
            {
                return this._PnlBtns2;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                this._PnlBtns2 = value;
            }
        }
    }
}
