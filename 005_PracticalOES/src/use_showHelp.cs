/*
 * Hosts a Flash player in a borderless, screen-centered form whose IndianRed background is made
 * transparent, so only the player shows over a practical-question footer. Commands raised by the
 * movie are stored in two public fields for other code to read. Losing focus hands control back to
 * the footer through its help-button handler.
 */
using System;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using AxShockwaveFlashObjects;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace PracticalOES
{
    [DesignerGenerated()]
    public class use_showHelp : Form
    {
        // Form overrides dispose to clean up the component list.
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing && components != null)
                {
                    components.Dispose();
                }
            }
            finally
            {
                base.Dispose(disposing);
            }
        }

        // Required by the Windows Form Designer
        private System.ComponentModel.IContainer components;

        // NOTE: The following procedure is required by the Windows Form Designer
        // It can be modified using the Windows Form Designer.  
        // Do not modify it using the code editor.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(use_showHelp));
            ShkWavFlashPlayer = new AxShockwaveFlash();
            ((System.ComponentModel.ISupportInitialize)ShkWavFlashPlayer).BeginInit();
            SuspendLayout();
            // 
            // ShkWavFlashPlayer
            // 
            ShkWavFlashPlayer.Enabled = true;
            ShkWavFlashPlayer.Location = new Point(1, 2);
            ShkWavFlashPlayer.Name = "ShkWavFlashPlayer";
            ShkWavFlashPlayer.OcxState = (AxHost.State)resources.GetObject("ShkWavFlashPlayer.OcxState");
            ShkWavFlashPlayer.Size = new Size(750, 528);
            ShkWavFlashPlayer.TabIndex = 1;
            // 
            // use_showHelp
            // 
            AutoScaleDimensions = new SizeF(6F, 13F);
            AutoScaleMode = AutoScaleMode.Font;
            AutoSize = true;
            BackColor = Color.IndianRed;
            ClientSize = new Size(816, 546);
            Controls.Add(ShkWavFlashPlayer);
            FormBorderStyle = FormBorderStyle.None;
            Name = "use_showHelp";
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterScreen;
            Text = "use_showHelp";
            TransparencyKey = Color.IndianRed;
            ((System.ComponentModel.ISupportInitialize)ShkWavFlashPlayer).EndInit();
            ResumeLayout(false);
        }

        /// <summary>
        /// Replacing the player moves the FSCommand subscription from the old control to the new
        /// one, so only the current player feeds strCmdValue and strArguments.
        /// </summary>
        internal virtual AxShockwaveFlashObjects.AxShockwaveFlash ShkWavFlashPlayer
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _ShkWavFlashPlayer;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _IShockwaveFlashEvents_FSCommandEventHandler handler = ShkWavFlashPlayer_FSCommand;
                AxShockwaveFlash d = _ShkWavFlashPlayer;
                if (d is object)
                {
                    d.FSCommand -= handler;
                }

                _ShkWavFlashPlayer = value;
                d = _ShkWavFlashPlayer;
                if (d is object)
                {
                    d.FSCommand += handler;
                }
            }
        }

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private AxShockwaveFlash _ShkWavFlashPlayer;
        /// <summary>
        /// Hold the command and arguments of the most recent FSCommand. Each event overwrites both,
        /// and they stay null until the movie raises one.
        /// </summary>
        public string strCmdValue;
        public string strArguments;
        private use_frmPRQuestionFooter _frm;

        /// <summary>
        /// The footer is kept so that deactivation can call back into it. InitializeComponent
        /// creates the player, which hooks FSCommand through the property setter.
        /// </summary>
        public use_showHelp(use_frmPRQuestionFooter frm)
        {
            Load += use_showHelp_Load;
            Deactivate += use_showHelp_Deactivate;
            InitializeComponent();
            _frm = frm;
        }

        private void use_showHelp_Load(object sender, EventArgs e)
        {
            // Sets the player zoom to 100 and raises this form in the z-order so the help appears
            // above the exam windows on first load.
            ShkWavFlashPlayer.Zoom(100);
            this.BringToFront();
        }

        private void ShkWavFlashPlayer_FSCommand(object sender, AxShockwaveFlashObjects._IShockwaveFlashEvents_FSCommandEvent e)
        {
            strCmdValue = e.command;
            strArguments = e.args;
        }

        /// <summary>
        /// Whenever the form loses activation, it runs the footer's pbHelp_Click and passes the
        /// sender through. This lets the footer treat focus loss the same as pressing its help
        /// button.
        /// </summary>
        private void use_showHelp_Deactivate(object sender, EventArgs e)
        {
            _frm.pbHelp_Click(RuntimeHelpers.GetObjectValue(sender), e);
        }
    }
}
