using Microsoft.VisualBasic.CompilerServices;
using System.Runtime.CompilerServices;

namespace PracticalOES
{
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class use_freeFormQuestionFooter : System.Windows.Forms.Form
    {
        public use_freeFormQuestionFooter(use_frmPerformPractical frmPrac)
        {
            this.Load += new System.EventHandler(use_freeFormQuestionFooter_Load);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(use_freeFormQuestionFooter_FormClosing);
            picAnsImage = new System.Windows.Forms.PictureBox[1];
            objMSWrd = new clsMSWord();
            InitializeComponent();
            intExamFormHeight = ApplicationCloser.Instance.OpeningForm.Height;
            intExamFormWidth = ApplicationCloser.Instance.OpeningForm.Width;
            this.use_frmPerformPractical = frmPrac;
        }

        // Form overrides dispose to clean up the component list.
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        // Required by the Windows Form Designer
        private System.ComponentModel.IContainer components;

        // NOTE: The following procedure is required by the Windows Form Designer
        // It can be modified using the Windows Form Designer.  
        // Do not modify it using the code editor.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
           this.components = new System.ComponentModel.Container();
            this.Label3 = new System.Windows.Forms.Label();
            this.Label2 = new System.Windows.Forms.Label();
            this.Label1 = new System.Windows.Forms.Label();
            this.lblInfo = new System.Windows.Forms.Label();
            this.btnNext = new System.Windows.Forms.Button();
            this.Timer1 = new System.Windows.Forms.Timer(this.components);
            this.ToolTip1 = new System.Windows.Forms.ToolTip(this.components);
            this.PnlStepText = new System.Windows.Forms.Panel();
            this.lblInfo1 = new System.Windows.Forms.Label();
            this.PnlTimer = new System.Windows.Forms.Panel();
            this.pbCollapse = new System.Windows.Forms.PictureBox();
            this.PictureBox1 = new System.Windows.Forms.PictureBox();
            this.PnlBtns2 = new System.Windows.Forms.Panel();
            this.PnlStepText.SuspendLayout();
            this.PnlTimer.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pbCollapse)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.PictureBox1)).BeginInit();
            this.PnlBtns2.SuspendLayout();
            this.SuspendLayout();
            // 
            // Label3
            // 
            this.Label3.AutoSize = true;
            this.Label3.Font = new System.Drawing.Font("Calibri", 20.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Label3.ForeColor = System.Drawing.Color.White;
            this.Label3.Location = new System.Drawing.Point(107, 11);
            this.Label3.Name = "Label3";
            this.Label3.Size = new System.Drawing.Size(43, 33);
            this.Label3.TabIndex = 2;
            this.Label3.Text = "59";
            // 
            // Label2
            // 
            this.Label2.AutoSize = true;
            this.Label2.Font = new System.Drawing.Font("Calibri", 20.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Label2.ForeColor = System.Drawing.Color.White;
            this.Label2.Location = new System.Drawing.Point(95, 9);
            this.Label2.Name = "Label2";
            this.Label2.Size = new System.Drawing.Size(22, 33);
            this.Label2.TabIndex = 1;
            this.Label2.Text = ":";
            // 
            // Label1
            // 
            this.Label1.AutoSize = true;
            this.Label1.Font = new System.Drawing.Font("Calibri", 20.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Label1.ForeColor = System.Drawing.Color.White;
            this.Label1.Location = new System.Drawing.Point(61, 11);
            this.Label1.Name = "Label1";
            this.Label1.Size = new System.Drawing.Size(43, 33);
            this.Label1.TabIndex = 0;
            this.Label1.Text = "09";
            // 
            // lblInfo
            // 
            this.lblInfo.AutoSize = true;
            this.lblInfo.BackColor = System.Drawing.Color.FromArgb(255, 236, 134);
            this.lblInfo.Font = new System.Drawing.Font("Calibri", 12F);
            this.lblInfo.ForeColor = System.Drawing.Color.FromArgb(37, 49, 63);
            this.lblInfo.Location = new System.Drawing.Point(6, 7);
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
            this.btnNext.Font = new System.Drawing.Font("Microsoft Sans Serif", 15.75F, System.Drawing.FontStyle.Bold);
            this.btnNext.ForeColor = System.Drawing.Color.White;
            this.btnNext.Location = new System.Drawing.Point(0, -3);
            this.btnNext.Name = "btnNext";
            this.btnNext.Size = new System.Drawing.Size(218, 49);
            this.btnNext.TabIndex = 5;
            this.btnNext.Text = "Submit";
            this.btnNext.UseVisualStyleBackColor = false;
            // 
            // Timer1
            // 
            this.Timer1.Enabled = true;
            this.Timer1.Interval = 1000;
            // 
            // PnlStepText
            // 
            this.PnlStepText.BackColor = System.Drawing.Color.FromArgb(255, 236, 134);
            this.PnlStepText.Controls.Add(this.lblInfo1);
            this.PnlStepText.Controls.Add(this.lblInfo);
            this.PnlStepText.Location = new System.Drawing.Point(6, 55);
            this.PnlStepText.Name = "PnlStepText";
            this.PnlStepText.Size = new System.Drawing.Size(216, 183);
            this.PnlStepText.TabIndex = 4;
            // 
            // lblInfo1
            // 
            this.lblInfo1.AutoSize = true;
            this.lblInfo1.Font = new System.Drawing.Font("Microsoft Sans Serif", 9F);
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
            this.PnlTimer.Controls.Add(this.Label3);
            this.PnlTimer.Controls.Add(this.Label2);
            this.PnlTimer.Controls.Add(this.Label1);
            this.PnlTimer.Location = new System.Drawing.Point(6, 2);
            this.PnlTimer.Name = "PnlTimer";
            this.PnlTimer.Size = new System.Drawing.Size(216, 53);
            this.PnlTimer.TabIndex = 5;
            // 
            // pbCollapse
            // 
            this.pbCollapse.Image = global::PracticalOES.My.Resources.Resources.btndown;
            this.pbCollapse.Location = new System.Drawing.Point(189, 6);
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
            // PnlBtns2
            // 
            this.PnlBtns2.Controls.Add(this.btnNext);
            this.PnlBtns2.Location = new System.Drawing.Point(6, 239);
            this.PnlBtns2.Name = "PnlBtns2";
            this.PnlBtns2.Size = new System.Drawing.Size(217, 49);
            this.PnlBtns2.TabIndex = 8;
            // 
            // use_freeFormQuestionFooter
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.FromArgb(128, 64, 64);
            this.ClientSize = new System.Drawing.Size(227, 288);
            this.Controls.Add(this.PnlBtns2);
            this.Controls.Add(this.PnlTimer);
            this.Controls.Add(this.PnlStepText);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "use_freeFormQuestionFooter";
            this.ShowInTaskbar = false;
            this.Text = "MS-CIT Exam Footer";
            this.TopMost = true;
            this.TransparencyKey = System.Drawing.Color.FromArgb(128, 64, 64);
            this.PnlStepText.ResumeLayout(false);
            this.PnlStepText.PerformLayout();
            this.PnlTimer.ResumeLayout(false);
            this.PnlTimer.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pbCollapse)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.PictureBox1)).EndInit();
            this.PnlBtns2.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        [AccessedThroughProperty("lblInfo")]private System.Windows.Forms.Label _lblInfo;

        internal virtual System.Windows.Forms.Label lblInfo
        {
            get
            {
                return _lblInfo;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]set
            {
                _lblInfo = value;
            }
        }

        [AccessedThroughProperty("btnNext")]private System.Windows.Forms.Button _btnNext;

        internal virtual System.Windows.Forms.Button btnNext
        {
            [System.Diagnostics.DebuggerNonUserCode()]get
            {
                return _btnNext;
            }

            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]set
            {
                System.EventHandler EventHandler = btnNext_Click;
                System.EventHandler EventHandler1 = btnNext_MouseHover;
                System.Windows.Forms.Button tempButton = _btnNext;
				if (tempButton != null)
					{
					tempButton.Click -= EventHandler;
					tempButton.MouseHover -= EventHandler1;
				}
				_btnNext = value;
                tempButton = _btnNext;
				if (tempButton != null)
					{
					tempButton.Click += EventHandler;
					tempButton.MouseHover += EventHandler1;
				}
			}
        }

        [AccessedThroughProperty("Label3")]private System.Windows.Forms.Label _Label3;

        internal virtual System.Windows.Forms.Label Label3
        {
            get
            {
                return _Label3;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]set
            {
                _Label3 = value;
            }
        }

        [AccessedThroughProperty("Label2")]private System.Windows.Forms.Label _Label2;

        internal virtual System.Windows.Forms.Label Label2
        {
            get
            {
                return _Label2;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]set
            {
                _Label2 = value;
            }
        }

        [AccessedThroughProperty("Label1")]private System.Windows.Forms.Label _Label1;

        internal virtual System.Windows.Forms.Label Label1
        {
            get
            {
                return _Label1;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]set
            {
                _Label1 = value;
            }
        }

        [AccessedThroughProperty("Timer1")]private System.Windows.Forms.Timer _Timer1;

        internal virtual System.Windows.Forms.Timer Timer1
        {
            [System.Diagnostics.DebuggerNonUserCode()]get
            {
                return _Timer1;
            }

            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]set
            {
                System.EventHandler EventHandler = Timer1_Tick;
                System.Windows.Forms.Timer tempTimer = _Timer1;
				if (tempTimer != null)
					{
					tempTimer.Tick -= EventHandler;
				}
				_Timer1 = value;
                tempTimer = _Timer1;
				if (tempTimer != null)
					{
					tempTimer.Tick += EventHandler;
				}
			}
        }

        [AccessedThroughProperty("ToolTip1")]private System.Windows.Forms.ToolTip _ToolTip1;

        internal virtual System.Windows.Forms.ToolTip ToolTip1
        {
            get
            {
                return _ToolTip1;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]set
            {
                _ToolTip1 = value;
            }
        }

        [AccessedThroughProperty("PnlStepText")]private System.Windows.Forms.Panel _PnlStepText;

        internal virtual System.Windows.Forms.Panel PnlStepText
        {
            get
            {
                return _PnlStepText;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]set
            {
                _PnlStepText = value;
            }
        }

        [AccessedThroughProperty("PnlTimer")]private System.Windows.Forms.Panel _PnlTimer;

        internal virtual System.Windows.Forms.Panel PnlTimer
        {
            get
            {
                return _PnlTimer;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]set
            {
                _PnlTimer = value;
            }
        }

        [AccessedThroughProperty("PictureBox1")]private System.Windows.Forms.PictureBox _PictureBox1;

        internal virtual System.Windows.Forms.PictureBox PictureBox1
        {
            get
            {
                return _PictureBox1;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]set
            {
                _PictureBox1 = value;
            }
        }

        [AccessedThroughProperty("lblInfo1")]private System.Windows.Forms.Label _lblInfo1;

        internal virtual System.Windows.Forms.Label lblInfo1
        {
            get
            {
                return _lblInfo1;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]set
            {
                _lblInfo1 = value;
            }
        }

        [AccessedThroughProperty("pbCollapse")]private System.Windows.Forms.PictureBox _pbCollapse;

        internal virtual System.Windows.Forms.PictureBox pbCollapse
        {
            [System.Diagnostics.DebuggerNonUserCode()]get
            {
                return _pbCollapse;
            }

            [System.Diagnostics.DebuggerNonUserCode(), MethodImpl(MethodImplOptions.Synchronized)]set
            {
                System.EventHandler EventHandler = pbCollapse_Click;
                System.Windows.Forms.PictureBox tempPictureBox = _pbCollapse;
				if (tempPictureBox != null)
					{
					tempPictureBox.Click -= EventHandler;
				}
				_pbCollapse = value;
                tempPictureBox = _pbCollapse;
				if (tempPictureBox != null)
					{
					tempPictureBox.Click += EventHandler;
				}
			}
        }

        [AccessedThroughProperty("PnlBtns2")]private System.Windows.Forms.Panel _PnlBtns2;

        internal virtual System.Windows.Forms.Panel PnlBtns2
        {
            get
            {
                return _PnlBtns2;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]set
            {
                _PnlBtns2 = value;
            }
        }
    }
}
