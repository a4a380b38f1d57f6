using System.Diagnostics;
using System.Runtime.CompilerServices;
using Microsoft.VisualBasic.CompilerServices;

namespace PracticalOES
{
    [DesignerGenerated()]
    public partial class use_frmImageFile : System.Windows.Forms.Form
    {
        internal virtual System.Windows.Forms.PictureBox picImgFile { get; [MethodImpl(MethodImplOptions.Synchronized)] set; }
        internal virtual AxWMPLib.AxWindowsMediaPlayer AxWindowsMediaPlayer1 { get; [MethodImpl(MethodImplOptions.Synchronized)] set; }

        //Form overrides dispose to clean up the component list.
        [DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
                components.Dispose();
            base.Dispose(disposing);
        }

        //Required by the Windows Form Designer
        private System.ComponentModel.IContainer components;

        [System.Runtime.InteropServices.DllImport("user32", EntryPoint = "SetWindowPos", ExactSpelling = true, CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
        private static extern int SetWindowPos(int hwnd, int hWndInsertAfter, int X, ref object Y, int cx, int cy, int wFlags);
        private const short HWND_TOPMOST = -1;
        private const short HWND_NOTOPMOST = -2;
        private const short SWP_NOMOVE = 2;
        private const short SWP_NOSIZE = 1;
        private const short SWP_NOACTIVATE = 16;
        private const short SWP_SHOWWINDOW = 64;
        private const bool TOPMOST_FLAGS = true;
        private use_frmPRQuestionFooter _frm;
        //NOTE: The following procedure is required by the Windows Form Designer
        //It can be modified using the Windows Form Designer.  
        //Do not modify it using the code editor.
        [DebuggerStepThrough()]
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(use_frmImageFile));
            picImgFile = new System.Windows.Forms.PictureBox();
            AxWindowsMediaPlayer1 = new AxWMPLib.AxWindowsMediaPlayer();
            ((System.ComponentModel.ISupportInitialize)picImgFile).BeginInit();
            ((System.ComponentModel.ISupportInitialize)AxWindowsMediaPlayer1).BeginInit();
            SuspendLayout();
            // 
            // picImgFile
            // 
            picImgFile.Anchor = (System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right);
            picImgFile.BackColor = System.Drawing.Color.FromArgb(245, 130, 32);
            picImgFile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            picImgFile.Image = (System.Drawing.Image)resources.GetObject("picImgFile.Image");
            picImgFile.Location = new System.Drawing.Point(9, 9);
            picImgFile.Margin = new System.Windows.Forms.Padding(0);
            picImgFile.Name = "picImgFile";
            picImgFile.Padding = new System.Windows.Forms.Padding(7);
            picImgFile.Size = new System.Drawing.Size(816, 616);
            picImgFile.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
            picImgFile.TabIndex = 1;
            picImgFile.TabStop = false;
            // 
            // AxWindowsMediaPlayer1
            // 
            AxWindowsMediaPlayer1.Enabled = true;
            AxWindowsMediaPlayer1.Location = new System.Drawing.Point(807, 187);
            AxWindowsMediaPlayer1.Name = "AxWindowsMediaPlayer1";
            AxWindowsMediaPlayer1.OcxState = (System.Windows.Forms.AxHost.State)resources.GetObject("AxWindowsMediaPlayer1.OcxState");
            AxWindowsMediaPlayer1.Size = new System.Drawing.Size(98, 90);
            AxWindowsMediaPlayer1.TabIndex = 2;
            // 
            // use_frmImageFile
            // 
            AutoScaleDimensions = new System.Drawing.SizeF(7f, 14f);
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            AutoSize = true;
            BackColor = System.Drawing.Color.IndianRed;
            ClientSize = new System.Drawing.Size(905, 615);
            ControlBox = false;
            Controls.Add(AxWindowsMediaPlayer1);
            Controls.Add(picImgFile);
            Font = new System.Drawing.Font("Arial", (float)8.25, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, (byte)0);
            FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            MaximizeBox = false;
            MinimizeBox = false;
            Name = "use_frmImageFile";
            ShowInTaskbar = false;
            StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            Text = "Expected Ouput";
            TransparencyKey = System.Drawing.Color.IndianRed;
            ((System.ComponentModel.ISupportInitialize)picImgFile).EndInit();
            ((System.ComponentModel.ISupportInitialize)AxWindowsMediaPlayer1).EndInit();
            ResumeLayout(false);
            PerformLayout();
        }
    }
}
