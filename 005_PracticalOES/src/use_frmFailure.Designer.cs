namespace PracticalOES
{
	[Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
	public partial class use_frmFailure : System.Windows.Forms.Form
	{
		//Form overrides dispose to clean up the component list.
		[System.Diagnostics.DebuggerNonUserCode()]
		protected override void Dispose(bool disposing)
		{
			try {
				if (disposing && components != null) {
					components.Dispose();
				}
			} finally {
				base.Dispose(disposing);
			}
		}

		//Required by the Windows Form Designer
		private System.ComponentModel.IContainer components;
		bool blans;
		int intExamFormHeight;
		int intExamFormWidth;
		int intExLeft;
		int intExTop;
		use_frmPRQuestionFooter frmpqf;
		use_frmPerformPractical frmprac;

		private System.Windows.Forms.PictureBox _PictureBox1;

		internal virtual System.Windows.Forms.PictureBox PictureBox1 {
			get { return _PictureBox1; }
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set { _PictureBox1 = value; }
		}
		private System.Windows.Forms.Label _Label1;

		internal virtual System.Windows.Forms.Label Label1 {
			get { return _Label1; }
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set { _Label1 = value; }
		}
		private System.Windows.Forms.Button _Button1;

		internal virtual System.Windows.Forms.Button Button1 {
			get { return _Button1; }
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				System.EventHandler clickHandler = Button1_Click;
				if (_Button1 != null) {
					_Button1.Click -= clickHandler;
				}

				_Button1 = value;
				if (_Button1 != null) {
					_Button1.Click += clickHandler;
				}
			}
		}
		public use_frmFailure(bool blAnswerStatus, int intExHeight, int intExWidth, bool intleft, int inttop, int skil, use_frmPRQuestionFooter frmPRQFooter)
		{
			Load += frmWrong_Load;
			blans = blAnswerStatus;
			InitializeComponent();
			intExamFormHeight = intExHeight;
			intExamFormWidth = intExWidth;
			intExLeft = (intleft ? -1 : 0);
			intExTop = inttop;
			frmpqf = frmPRQFooter;
		}

		private int x;
		private int y;
		private int x1;
		private short cnt;
		// NOTE: The following procedure is required by the Windows Form Designer
		// It can be modified using the Windows Form Designer.  
		// Do not modify it using the code editor.
		[System.Diagnostics.DebuggerStepThrough()]
		private void InitializeComponent()
		{
			var resources = new System.ComponentModel.ComponentResourceManager(typeof(use_frmFailure));
			this.Label1 = new System.Windows.Forms.Label();
			this.Button1 = new System.Windows.Forms.Button();
			this.PictureBox1 = new System.Windows.Forms.PictureBox();
			this.AxWindowsMediaPlayer1 = new AxWMPLib.AxWindowsMediaPlayer();
			((System.ComponentModel.ISupportInitialize)this.PictureBox1).BeginInit();
			((System.ComponentModel.ISupportInitialize)this.AxWindowsMediaPlayer1).BeginInit();
			this.SuspendLayout();
			//
			//Label1
			//
			this.Label1.AutoSize = true;
			this.Label1.BackColor = System.Drawing.Color.White;
			this.Label1.Font = new System.Drawing.Font("Microsoft Sans Serif", 10f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, (byte)0);
			this.Label1.ForeColor = System.Drawing.Color.Red;
			this.Label1.Location = new System.Drawing.Point(78, 214);
			this.Label1.MaximumSize = new System.Drawing.Size(320, 0);
			this.Label1.Name = "Label1";
			this.Label1.Size = new System.Drawing.Size(295, 34);
			this.Label1.TabIndex = 2;
			this.Label1.Text = "You tried hard.  You can Try again or Learn to know how to perform this step.";
			this.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//Button1
			//
			this.Button1.BackColor = System.Drawing.Color.FromArgb(246, 18, 18);
			this.Button1.Font = new System.Drawing.Font("Calibri", 14f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, (byte)0);
			this.Button1.ForeColor = System.Drawing.Color.White;
			this.Button1.Location = new System.Drawing.Point(166, 278);
			this.Button1.Name = "Button1";
			this.Button1.Size = new System.Drawing.Size(100, 40);
			this.Button1.TabIndex = 3;
			this.Button1.Text = "Try Again";
			this.Button1.UseVisualStyleBackColor = false;
			//
			//PictureBox1
			//
			this.PictureBox1.BackColor = System.Drawing.Color.Transparent;
			this.PictureBox1.Image = My.Resources.Resources.error_final;
			this.PictureBox1.Location = new System.Drawing.Point(0, -2);
			this.PictureBox1.Name = "PictureBox1";
			this.PictureBox1.Size = new System.Drawing.Size(444, 378);
			this.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
			this.PictureBox1.TabIndex = 1;
			this.PictureBox1.TabStop = false;
			//
			//AxWindowsMediaPlayer1
			//
			this.AxWindowsMediaPlayer1.Enabled = true;
			this.AxWindowsMediaPlayer1.Location = new System.Drawing.Point(256, 369);
			this.AxWindowsMediaPlayer1.Name = "AxWindowsMediaPlayer1";
			this.AxWindowsMediaPlayer1.OcxState = (System.Windows.Forms.AxHost.State)resources.GetObject("AxWindowsMediaPlayer1.OcxState");
			this.AxWindowsMediaPlayer1.Size = new System.Drawing.Size(143, 23);
			this.AxWindowsMediaPlayer1.TabIndex = 4;
			//
			//use_frmFailure
			//
			this.AutoScaleDimensions = new System.Drawing.SizeF(6f, 13f);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.BackColor = System.Drawing.Color.WhiteSmoke;
			this.ClientSize = new System.Drawing.Size(449, 382);
			this.Controls.Add(this.AxWindowsMediaPlayer1);
			this.Controls.Add(this.Button1);
			this.Controls.Add(this.Label1);
			this.Controls.Add(this.PictureBox1);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
			this.Name = "use_frmFailure";
			this.ShowInTaskbar = false;
			this.Text = "frmWrong";
			this.TopMost = true;
			this.TransparencyKey = System.Drawing.Color.WhiteSmoke;
			((System.ComponentModel.ISupportInitialize)this.PictureBox1).EndInit();
			((System.ComponentModel.ISupportInitialize)this.AxWindowsMediaPlayer1).EndInit();
			this.ResumeLayout(false);
			this.PerformLayout();

		}

		private AxWMPLib.AxWindowsMediaPlayer _AxWindowsMediaPlayer1;

		internal virtual AxWMPLib.AxWindowsMediaPlayer AxWindowsMediaPlayer1 {
			get { return _AxWindowsMediaPlayer1; }
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set { _AxWindowsMediaPlayer1 = value; }
		}
	}
}
