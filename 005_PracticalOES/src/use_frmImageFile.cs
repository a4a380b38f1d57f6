/*
 * Shows an image form that plays a background audio track chosen from the shared file name, and
 * hands control back to the footer form when it loses activation. The constructor wires the Load,
 * Paint and Deactivate handlers before building the controls. Load picks and starts the track, and
 * Deactivate calls into the footer form passed to the constructor.
 */
using System;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using AxWMPLib;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace PracticalOES
{
    public partial class use_frmImageFile : Form
    {

        /// <summary>
        /// The footer form is kept so that Deactivate can call back into it, so it must not be
        /// null.
        /// </summary>
        public use_frmImageFile(use_frmPRQuestionFooter frm)
        {
            Load += frmImageFile_Load;
            Paint += use_frmImageFile_Paint;
            Deactivate += use_frmImageFile_Deactivate;
            InitializeComponent();
            _frm = frm;
        }

        // Load image file
        private void frmImageFile_Load(object sender, EventArgs e)
        {
            // to hide close button
            ControlBox = false;
            try
            {
                // for audio
                if (modDeclarations.csFileName.Contains("_mr"))
                {
                    AxWindowsMediaPlayer1.URL = My.MyProject.Application.Info.DirectoryPath + "/Files/showImageMusic_mr.mp3";
                }
                else if (modDeclarations.csFileName.Contains("_hi"))
                {
                    AxWindowsMediaPlayer1.URL = My.MyProject.Application.Info.DirectoryPath + "/Files/showImageMusic_hi.mp3";
                }
                else
                {
                    AxWindowsMediaPlayer1.URL = My.MyProject.Application.Info.DirectoryPath + "/Files/showImageMusic_en.mp3";
                }
                // The player stays hidden, so only its audio is used.
                AxWindowsMediaPlayer1.Visible = false;
                AxWindowsMediaPlayer1.settings.volume = 100;
                AxWindowsMediaPlayer1.Ctlcontrols.play();
                // play audio
                BringToFront();
            }
            catch (Exception ex)
            {
                // The failure is logged, then rethrown so the caller still sees the load error.
                modDeclarations.use_objLog.WriteToErrorLog("Error while loading Image file Form :- " + Environment.NewLine + ex.Message, ex.StackTrace, "ERROR");
                throw ex;
            }
        }


        // Method to make the form TopMost without the Focus
        private void MakeTopMost(ref int lngHwnd)
        {
            int x;
            int Y;
            object cx;
            int cy;
            x = this.Left;
            Y = this.Top;
            cx = this.Width;
            cy = this.Height;
            SetWindowPos(lngHwnd, HWND_TOPMOST, x, ref cx, Y, cy, Conversions.ToInteger(TOPMOST_FLAGS));
            this.Width = Conversions.ToInteger(cx);
        }
        public void btnClose_Click(object sender, EventArgs e)
        {
            AxWindowsMediaPlayer1.Dispose();
            Close();
        }
        private void use_frmImageFile_Paint(object sender, PaintEventArgs e)
        {
        }

        private void use_frmImageFile_Deactivate(object sender, EventArgs e)
        {
            // Losing activation runs the footer form's click handler.
            _frm.PictureBox1_Click(sender, e);
        }
    }
}
