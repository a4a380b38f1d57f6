using Microsoft.VisualBasic.CompilerServices;
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Net;
using System.Runtime.CompilerServices;
using System.Windows.Forms;


namespace PracticalOES
{
	[DesignerGenerated()]
	public partial class frmPRQuestionFooter : Form
	{
		public frmPRQuestionFooter(int intExHeight, int intExWidth, string strQstText)
		{
			Load += frmPRQuestionFooter_Load;
			InitializeComponent();
			intExamFormHeight = intExHeight;
			intExamFormWidth = intExWidth;
			strQuestionText = WebUtility.HtmlDecode(strQstText);
		}
		//Form overrides dispose to clean up the component list.
		[DebuggerNonUserCode()]
		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
				components.Dispose();
			base.Dispose(disposing);
		}

		private IContainer components;

		[DebuggerStepThrough()]
		private void InitializeComponent()
		{
			lblQstTitle = new Label();
			Panel1 = new Panel();
			cmdExpand = new Button();
			cboFontSize = new ComboBox();
			pnlQuestionTextEng = new Panel();
			rtxtQuestion1 = new RichTextBox();
			rtxtQuestion = new RichTextBox();
			Panel3 = new Panel();
			cmdExpand1 = new Button();
			cboFontSize1 = new ComboBox();
			lblQstTitle1 = new Label();
			Panel2 = new Panel();
			Panel1.SuspendLayout();
			pnlQuestionTextEng.SuspendLayout();
			Panel3.SuspendLayout();
			SuspendLayout();
			//
			//lblQstTitle
			//
			lblQstTitle.Font = new Font("Tahoma", 9f, FontStyle.Bold);
			lblQstTitle.ForeColor = Color.White;
			lblQstTitle.ImeMode = ImeMode.NoControl;
			lblQstTitle.Location = new Point(6, 4);
			lblQstTitle.Name = "lblQstTitle";
			lblQstTitle.Size = new Size(71, 17);
			lblQstTitle.TabIndex = 4;
			lblQstTitle.Text = "Question:";
			//
			//Panel1
			//
			Panel1.Anchor = (AnchorStyles)(AnchorStyles.Top | AnchorStyles.Right);
			Panel1.Controls.Add(cmdExpand);
			Panel1.Controls.Add(cboFontSize);
			Panel1.Location = new Point(507, 2);
			Panel1.Name = "Panel1";
			Panel1.Size = new Size(90, 21);
			Panel1.TabIndex = 6;
			//
			//cmdExpand
			//
			cmdExpand.BackgroundImage = PracticalOES.My.Resources.Resources.Up;
			cmdExpand.ImeMode = ImeMode.NoControl;
			cmdExpand.Location = new Point(48, -2);
			cmdExpand.Name = "cmdExpand";
			cmdExpand.Size = new Size(43, 24);
			cmdExpand.TabIndex = 1;
			cmdExpand.UseVisualStyleBackColor = true;
			//
			//cboFontSize
			//
			cboFontSize.FormattingEnabled = true;
			cboFontSize.Items.AddRange(new object[] {
			"10",
			"11",
			"12",
			"13",
			"14",
			"15",
			"16"
		});
			cboFontSize.Location = new Point(2, 0);
			cboFontSize.Name = "cboFontSize";
			cboFontSize.Size = new Size(46, 21);
			cboFontSize.TabIndex = 0;
			//
			//pnlQuestionTextEng
			//
			pnlQuestionTextEng.Anchor = (AnchorStyles)(AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right);
			pnlQuestionTextEng.Controls.Add(rtxtQuestion1);
			pnlQuestionTextEng.Controls.Add(rtxtQuestion);
			pnlQuestionTextEng.Location = new Point(73, 0);
			pnlQuestionTextEng.Name = "pnlQuestionTextEng";
			pnlQuestionTextEng.Size = new Size(429, 46);
			pnlQuestionTextEng.TabIndex = 7;
			//
			//rtxtQuestion1
			//
			rtxtQuestion1.Anchor = (AnchorStyles)(AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right);
			rtxtQuestion1.BackColor = Color.White;
			rtxtQuestion1.BorderStyle = BorderStyle.None;
			rtxtQuestion1.Font = new Font("Arial Unicode MS", 9.75f);
			rtxtQuestion1.Location = new Point(2, 86);
			rtxtQuestion1.Name = "rtxtQuestion1";
			rtxtQuestion1.ReadOnly = true;
			rtxtQuestion1.ScrollBars = RichTextBoxScrollBars.ForcedVertical;
			rtxtQuestion1.Size = new Size(425, 12);
			rtxtQuestion1.TabIndex = 6;
			rtxtQuestion1.Text = "";
			rtxtQuestion1.Visible = false;
			//
			//rtxtQuestion
			//
			rtxtQuestion.BackColor = Color.White;
			rtxtQuestion.BorderStyle = BorderStyle.None;
			rtxtQuestion.Font = new Font("Arial Unicode MS", 9.75f);
			rtxtQuestion.Location = new Point(3, 1);
			rtxtQuestion.Name = "rtxtQuestion";
			rtxtQuestion.ReadOnly = true;
			rtxtQuestion.ScrollBars = RichTextBoxScrollBars.ForcedVertical;
			rtxtQuestion.Size = new Size(424, 41);
			rtxtQuestion.TabIndex = 6;
			rtxtQuestion.Text = "";
			//
			//Panel3
			//
			Panel3.Anchor = (AnchorStyles)(AnchorStyles.Top | AnchorStyles.Right);
			Panel3.Controls.Add(cmdExpand1);
			Panel3.Controls.Add(cboFontSize1);
			Panel3.Location = new Point(507, 26);
			Panel3.Name = "Panel3";
			Panel3.Size = new Size(90, 21);
			Panel3.TabIndex = 9;
			//
			//cmdExpand1
			//
			cmdExpand1.BackgroundImage = PracticalOES.My.Resources.Resources.Up;
			cmdExpand1.ImeMode = ImeMode.NoControl;
			cmdExpand1.Location = new Point(48, -2);
			cmdExpand1.Name = "cmdExpand1";
			cmdExpand1.Size = new Size(43, 24);
			cmdExpand1.TabIndex = 1;
			cmdExpand1.UseVisualStyleBackColor = true;
			cmdExpand1.Visible = false;
			//
			//cboFontSize1
			//
			cboFontSize1.FormattingEnabled = true;
			cboFontSize1.Items.AddRange(new object[] {
			"10",
			"11",
			"12",
			"13",
			"14",
			"15",
			"16"
		});
			cboFontSize1.Location = new Point(2, 0);
			cboFontSize1.Name = "cboFontSize1";
			cboFontSize1.Size = new Size(46, 21);
			cboFontSize1.TabIndex = 0;
			cboFontSize1.Visible = false;
			//
			//lblQstTitle1
			//
			lblQstTitle1.Font = new Font("Tahoma", 9f, FontStyle.Bold);
			lblQstTitle1.ForeColor = Color.White;
			lblQstTitle1.ImeMode = ImeMode.NoControl;
			lblQstTitle1.Location = new Point(6, 59);
			lblQstTitle1.Name = "lblQstTitle1";
			lblQstTitle1.Size = new Size(66, 17);
			lblQstTitle1.TabIndex = 8;
			lblQstTitle1.Text = "Question:";
			lblQstTitle1.Visible = false;
			//
			//Panel2
			//
			Panel2.Anchor = (AnchorStyles)(AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right);
			Panel2.Location = new Point(71, 159);
			Panel2.Name = "Panel2";
			Panel2.Size = new Size(429, 23);
			Panel2.TabIndex = 10;
			Panel2.Visible = false;
			//
			//frmPRQuestionFooter
			//
			AutoScaleDimensions = new SizeF(6f, 13f);
			AutoScaleMode = AutoScaleMode.Font;
			BackColor = Color.Maroon;
			ClientSize = new Size(602, 44);
			Controls.Add(Panel2);
			Controls.Add(Panel3);
			Controls.Add(pnlQuestionTextEng);
			Controls.Add(lblQstTitle1);
			Controls.Add(Panel1);
			Controls.Add(lblQstTitle);
			FormBorderStyle = FormBorderStyle.None;
			MaximizeBox = false;
			MinimizeBox = false;
			Name = "frmPRQuestionFooter";
			ShowInTaskbar = false;
			Text = "MS-CIT Exam Footer";
			TopMost = true;
			Panel1.ResumeLayout(false);
			pnlQuestionTextEng.ResumeLayout(false);
			Panel3.ResumeLayout(false);
			ResumeLayout(false);

		}
		internal virtual Label lblQstTitle
		{
			get
			{
				return _lblQstTitle;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_lblQstTitle = value;
			}
		}
		private Label _lblQstTitle;

		internal virtual Panel Panel1
		{
			get
			{
				return _Panel1;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_Panel1 = value;
			}
		}
		private Panel _Panel1;

		internal virtual Button cmdExpand
		{
			get
			{
				return _cmdExpand;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler handler = cmdExpand_Click;
				if (_cmdExpand != null)
				{
					_cmdExpand.Click -= handler;
				}
				_cmdExpand = value;
				if (_cmdExpand != null)
				{
					_cmdExpand.Click += handler;
				}
			}
		}
		private Button _cmdExpand;

		internal virtual ComboBox cboFontSize
		{
			get
			{
				return _cboFontSize;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler handler = cboFontSize_SelectedIndexChanged;
				if (_cboFontSize != null)
				{
					_cboFontSize.SelectedIndexChanged -= handler;
				}
				_cboFontSize = value;
				if (_cboFontSize != null)
				{
					_cboFontSize.SelectedIndexChanged += handler;
				}
			}
		}
		private ComboBox _cboFontSize;

		internal virtual Panel pnlQuestionTextEng
		{
			get
			{
				return _pnlQuestionTextEng;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_pnlQuestionTextEng = value;
			}
		}
		private Panel _pnlQuestionTextEng;

		internal virtual RichTextBox rtxtQuestion
		{
			get
			{
				return _rtxtQuestion;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_rtxtQuestion = value;
			}
		}
		private RichTextBox _rtxtQuestion;

		internal virtual Panel Panel3
		{
			get
			{
				return _Panel3;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_Panel3 = value;
			}
		}
		private Panel _Panel3;

		internal virtual Button cmdExpand1
		{
			get
			{
				return _cmdExpand1;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler handler = cmdExpand1_Click;
				if (_cmdExpand1 != null)
				{
					_cmdExpand1.Click -= handler;
				}
				_cmdExpand1 = value;
				if (_cmdExpand1 != null)
				{
					_cmdExpand1.Click += handler;
				}
			}
		}
		private Button _cmdExpand1;

		internal virtual ComboBox cboFontSize1
		{
			get
			{
				return _cboFontSize1;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler handler = cboFontSize1_SelectedIndexChanged;
				if (_cboFontSize1 != null)
				{
					_cboFontSize1.SelectedIndexChanged -= handler;
				}
				_cboFontSize1 = value;
				if (_cboFontSize1 != null)
				{
					_cboFontSize1.SelectedIndexChanged += handler;
				}
			}
		}
		private ComboBox _cboFontSize1;

		internal virtual Label lblQstTitle1
		{
			get
			{
				return _lblQstTitle1;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_lblQstTitle1 = value;
			}
		}
		private Label _lblQstTitle1;

		internal virtual Panel Panel2
		{
			get
			{
				return _Panel2;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_Panel2 = value;
			}
		}
		private Panel _Panel2;

		internal virtual RichTextBox rtxtQuestion1
		{
			get
			{
				return _rtxtQuestion1;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_rtxtQuestion1 = value;
			}
		}
		private RichTextBox _rtxtQuestion1;
		private int intExamFormHeight;
		private int intExamFormWidth;
		private string strQuestionText;
		private int intHeight;
		private int intTop;
		private int intPanelQuestionHeight;
	}
}
