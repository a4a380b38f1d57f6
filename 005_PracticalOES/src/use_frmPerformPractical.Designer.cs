using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;

namespace PracticalOES
{
	[Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
	public partial class use_frmPerformPractical : System.Windows.Forms.Form
	{
		//Form overrides dispose to clean up the component list.
		[System.Diagnostics.DebuggerNonUserCode()]
		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null) {
				components.Dispose();
			}
			base.Dispose(disposing);
		}
		//Required by the Windows Form Designer
		private System.ComponentModel.IContainer components;

		//NOTE: The following procedure is required by the Windows Form Designer
		//It can be modified using the Windows Form Designer.  
		//Do not modify it using the code editor.
		[System.Diagnostics.DebuggerStepThrough()]
		private void InitializeComponent()
		{
			lblExit = new Label();
			lblQuestion = new Label();
			lblTitle = new Label();
			pnlExit = new Panel();
			pnlExit.SuspendLayout();
			this.SuspendLayout();
			//
			//lblExit
			//
			this.lblExit.BackColor = Color.FromArgb(210, 34, 2);
			this.lblExit.Cursor = Cursors.Hand;
			this.lblExit.Font = new Font("Tahoma", 11.25f, FontStyle.Bold);
			this.lblExit.ForeColor = Color.Transparent;
			this.lblExit.Location = new Point(828, 0);
			this.lblExit.Name = "lblExit";
			this.lblExit.Size = new Size(26, 26);
			this.lblExit.TabIndex = 2;
			this.lblExit.Text = "X";
			this.lblExit.TextAlign = ContentAlignment.MiddleCenter;
			//
			//lblQuestion
			//
			this.lblQuestion.BackColor = Color.FromArgb(255, 236, 134);
			this.lblQuestion.Font = new Font("Calibri", 10f, FontStyle.Bold);
			this.lblQuestion.ForeColor = Color.FromArgb(37, 49, 63);
			this.lblQuestion.Location = new Point(87, 5);
			this.lblQuestion.Name = "lblQuestion";
			this.lblQuestion.Size = new Size(640, 18);
			this.lblQuestion.TabIndex = 13;
			this.lblQuestion.Text = "Do not close the open document. If you want to close the application, click the ' X ' button.";
			//
			//lblTitle
			//
			this.lblTitle.BackColor = Color.FromArgb(255, 236, 134);
			this.lblTitle.Font = new Font("Calibri", 11f, FontStyle.Bold, GraphicsUnit.Point, Convert.ToByte(0));
			this.lblTitle.ForeColor = Color.FromArgb(37, 49, 63);
			this.lblTitle.Location = new Point(5, 3);
			this.lblTitle.Name = "lblTitle";
			this.lblTitle.Size = new Size(89, 19);
			this.lblTitle.TabIndex = 10;
			this.lblTitle.Text = "Instructions : ";
			//
			//pnlExit
			//
			this.pnlExit.BackColor = Color.FromArgb(255, 236, 134);
			this.pnlExit.Controls.Add(this.lblExit);
			this.pnlExit.Controls.Add(this.lblQuestion);
			this.pnlExit.Controls.Add(this.lblTitle);
			this.pnlExit.Location = new Point(1, -1);
			this.pnlExit.Name = "pnlExit";
			this.pnlExit.Size = new Size(859, 26);
			this.pnlExit.TabIndex = 18;
			//
			//use_frmPerformPractical
			this.AutoScaleDimensions = new SizeF(6f, 13f);
			this.AutoScaleMode = AutoScaleMode.Font;
			this.BackColor = Color.LightCyan;
			this.ClientSize = new Size(860, 30);
			this.Controls.Add(this.pnlExit);
			this.FormBorderStyle = FormBorderStyle.None;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "use_frmPerformPractical";
			this.ShowInTaskbar = false;
			this.Text = "MS-CIT Exam Header";
			this.TopMost = true;
			this.TransparencyKey = Color.LightCyan;
			pnlExit.ResumeLayout(false);
			this.ResumeLayout(false);
		}
		internal virtual Label lblExit {
			get { return _lblExit; }
			set {
				if (_lblExit != null) {
					_lblExit.Click -= lblExit_Click;
				}
				_lblExit = value;
				if (_lblExit != null) {
					_lblExit.Click += lblExit_Click;
				}
			}
		}
		private Label _lblExit;
		internal virtual Label lblQuestion { get; set; }
		internal virtual Label lblTitle { get; set; }
		internal virtual Panel pnlExit { get; set; }
	}

}
