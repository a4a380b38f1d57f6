/*
 * Shows a borderless, partly transparent pop-up that congratulates the candidate after a practical
 * step, plays a sound and then slides upward over the exam screen. One constructor pairs it with a
 * practical-question footer and carries the skill text; the other pairs it with a free-form
 * footer. Whichever footer is set later receives the btnNext_Click call that advances the exam.
 * Load picks the message, image and music from the last-step flag, places the form over the exam
 * area at the footer's bottom edge and starts the timer. Each tick lifts the form until either a
 * last step hands control to the footer at tick 100 or the form's bottom passes above the screen
 * top, where Move shows the shared prompt and closes it.
 */
using System;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace PracticalOES
{
    [DesignerGenerated()]
    public partial class use_frmSuccess : Form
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
            components = new System.ComponentModel.Container();
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(use_frmSuccess));
            Timer1 = new Timer(components);
            Label2 = new Label();
            LblSkills = new Label();
            PictureBox2 = new PictureBox();
            AxWindowsMediaPlayer1 = new AxWMPLib.AxWindowsMediaPlayer();
            ((System.ComponentModel.ISupportInitialize)PictureBox2).BeginInit();
            ((System.ComponentModel.ISupportInitialize)AxWindowsMediaPlayer1).BeginInit();
            SuspendLayout();
            // 
            // Timer1
            // 
            Timer1.Enabled = true;
            Timer1.Interval = 1;
            // 
            // Label2
            // 
            Label2.AutoSize = true;
            Label2.BackColor = Color.FromArgb(173, 225, 229);
            Label2.Font = new Font("Microsoft Sans Serif", 12F, FontStyle.Bold, GraphicsUnit.Point, Conversions.ToByte("0"));
            Label2.ForeColor = Color.FromArgb(7, 120, 123);
            Label2.Location = new Point(407, 271);
            Label2.MaximumSize = new Size(205, 0);
            Label2.Name = "Label2";
            Label2.Size = new Size(199, 80);
            Label2.TabIndex = 5;
            Label2.Text = "You have completed all steps succesfully.  Click on ' X ' button to go back to learning.";
            Label2.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // LblSkills
            // 
            LblSkills.AutoSize = true;
            LblSkills.BackColor = Color.FromArgb(17, 176, 118);
            LblSkills.Font = new Font("Microsoft Sans Serif", 15F, FontStyle.Bold, GraphicsUnit.Point, Conversions.ToByte("0"));
            LblSkills.ForeColor = Color.White;
            LblSkills.Location = new Point(324, 277);
            LblSkills.MaximumSize = new Size(330, 0);
            LblSkills.Name = "LblSkills";
            LblSkills.Size = new Size(323, 75);
            LblSkills.TabIndex = 0;
            LblSkills.Text = "You know very well how to apply Page size and change page orientation.";
            LblSkills.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // PictureBox2
            // 
            PictureBox2.BackColor = Color.Transparent;
            PictureBox2.Image = My.Resources.Resources.bird_png;
            PictureBox2.Location = new Point(284, 57);
            PictureBox2.Name = "PictureBox2";
            PictureBox2.Size = new Size(403, 398);
            PictureBox2.SizeMode = PictureBoxSizeMode.AutoSize;
            PictureBox2.TabIndex = 1;
            PictureBox2.TabStop = false;
            // 
            // AxWindowsMediaPlayer1
            // 
            AxWindowsMediaPlayer1.Enabled = true;
            AxWindowsMediaPlayer1.Location = new Point(764, 185);
            AxWindowsMediaPlayer1.Name = "AxWindowsMediaPlayer1";
            AxWindowsMediaPlayer1.OcxState = (AxHost.State)resources.GetObject("AxWindowsMediaPlayer1.OcxState");
            AxWindowsMediaPlayer1.Size = new Size(133, 105);
            AxWindowsMediaPlayer1.TabIndex = 6;
            // 
            // use_frmSuccess
            // 
            AutoScaleDimensions = new SizeF(6F, 13F);
            AutoScaleMode = AutoScaleMode.Font;
            BackColor = Color.LemonChiffon;
            ClientSize = new Size(909, 788);
            Controls.Add(AxWindowsMediaPlayer1);
            Controls.Add(LblSkills);
            Controls.Add(Label2);
            Controls.Add(PictureBox2);
            FormBorderStyle = FormBorderStyle.None;
            MaximizeBox = false;
            MinimizeBox = false;
            Name = "use_frmSuccess";
            ShowInTaskbar = false;
            Text = "frmMessage";
            TopMost = true;
            TransparencyKey = Color.LemonChiffon;
            ((System.ComponentModel.ISupportInitialize)PictureBox2).EndInit();
            ((System.ComponentModel.ISupportInitialize)AxWindowsMediaPlayer1).EndInit();
            ResumeLayout(false);
            PerformLayout();
        }

        /// <summary>
        /// Rebinds Timer1_Tick whenever the timer is replaced. The handler is detached from the old
        /// instance and attached to the new one, so assigning a timer never leaves two
        /// subscriptions or ticks arriving from a discarded timer.
        /// </summary>
        internal virtual Timer Timer1
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _Timer1;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = Timer1_Tick;
                Timer t = _Timer1;
                if (t != null)
                {
                    t.Tick -= handler;
                }

                _Timer1 = value;
                t = _Timer1;
                if (t != null)
                {
                    t.Tick += handler;
                }
            }
        }

        internal virtual PictureBox PictureBox2
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _PictureBox2;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _PictureBox2 = value;
            }
        }

        internal virtual Label Label2
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _Label2;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Label2 = value;
            }
        }

        internal virtual Label LblSkills
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _LblSkills;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _LblSkills = value;
            }
        }

        internal virtual AxWMPLib.AxWindowsMediaPlayer AxWindowsMediaPlayer1
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _AxWindowsMediaPlayer1;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _AxWindowsMediaPlayer1 = value;
            }
        }

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private Timer _Timer1;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private PictureBox _PictureBox2;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private Label _Label2;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private Label _LblSkills;
        private bool blans;
        /// <summary>
        /// Position and size of the exam form, used in Load to center this form horizontally over
        /// it.
        /// </summary>
        private int intExamFormHeight;
        private int intExamFormWidth;
        private int intExLeft;
        private int intExTop;
        /// <summary>
        /// Only one of these two footers is set, depending on which constructor ran. Load and
        /// Timer1_Tick test frmpqf for null to tell the two modes apart.
        /// </summary>
        private use_frmPRQuestionFooter frmpqf;
        private use_freeFormQuestionFooter frmffqf;
        private use_frmPerformPractical frmprac;
        private int x;
        private int y;
        private int x1;
        /// <summary>
        /// Tick counter, zeroed in Load. The value 100 triggers the hand-off on a last step and the
        /// five-second pause otherwise.
        /// </summary>
        private long cnt;
        private bool ls;
        private string skills;

        /// <summary>
        /// Used for practical questions; skillsinStep becomes the banner text for non-final steps.
        /// The starting vertical position is the footer's bottom edge.
        /// </summary>
        public use_frmSuccess(string skillsinStep, bool lastStep, bool blAnswerStatus, int intExHeight, int intExWidth, int intleft, int inttop, int skil, use_frmPRQuestionFooter frmPRQFooter)
        {
            Load += frmMessage_Load;
            FormClosing += use_frmSuccess_FormClosing;
            Move += use_frmSuccess_Move;
            ls = lastStep;
            blans = blAnswerStatus;
            InitializeComponent();
            intExamFormHeight = intExHeight;
            intExamFormWidth = intExWidth;
            intExLeft = intleft;
            intExTop = inttop;
            frmpqf = frmPRQFooter;
            skills = skillsinStep;
            y = frmpqf.Bottom;
        }

        /// <summary>
        /// Used for free-form questions. No skill text is stored, so skills stays null when Load
        /// copies it into the banner.
        /// </summary>
        public use_frmSuccess(bool lastStep, bool blAnswerStatus, int intExHeight, int intExWidth, int intleft, int inttop, int skil, use_freeFormQuestionFooter frmFFQFooter)
        {
            Load += frmMessage_Load;
            FormClosing += use_frmSuccess_FormClosing;
            Move += use_frmSuccess_Move;
            ls = lastStep;
            blans = blAnswerStatus;
            InitializeComponent();
            intExamFormHeight = intExHeight;
            intExamFormWidth = intExWidth;
            intExLeft = intleft;
            intExTop = inttop;
            frmffqf = frmFFQFooter;
            y = frmffqf.Bottom;
        }

        /// <summary>
        /// Closes the form in both branches. Unless the sender equals the string "Exit", it then
        /// also advances the practical footer through btnNext_Click.
        /// </summary>
        public void Button1_Click(object sender, EventArgs e)
        {
            if (sender.Equals("Exit"))
            {
                Close();
            }
            else
            {
                Close();
                frmpqf.btnNext_Click(this, e);
            }
        }

        private void frmMessage_Load(object sender, EventArgs e)
        {
            try
            {
                // A last step shows the completion text, hides the skill banner and uses the final
                // music. When no practical footer is set, the text refers to the Process Folio
                // instead.
                if (ls)
                {
                    Label2.Visible = true;
                    if (frmpqf is null)
                    {
                        Label2.Text = "You have recorded your Process Folio successfully. Click on ' X ' button to go back to learning.";
                    }

                    LblSkills.Visible = false;
                    PictureBox2.Image = My.Resources.Resources.small_task;
                    AxWindowsMediaPlayer1.URL = My.MyProject.Application.Info.DirectoryPath + "/Files/lastStepMusic.mp3";
                }
                else if (!ls)
                {
                    Label2.Visible = false;
                    LblSkills.Text = skills;
                    LblSkills.Visible = true;
                    PictureBox2.Image = My.Resources.Resources.bird_png;
                    // Only non-final steps advance the shared step counter, using checked
                    // arithmetic.
                    modDeclarations.currentSkillStep = checked((short)(modDeclarations.currentSkillStep + 1));
                    AxWindowsMediaPlayer1.URL = My.MyProject.Application.Info.DirectoryPath + "/Files/stepMusic.mp3";
                }

                // The player stays hidden and only plays the chosen file at full volume.
                AxWindowsMediaPlayer1.Visible = false;
                AxWindowsMediaPlayer1.settings.volume = 100;
                AxWindowsMediaPlayer1.Ctlcontrols.play();
                // Centers horizontally over the exam form using integer division: with left 100,
                // exam width 1300 and this form's width 909, the result is 100 + 391 / 2 = 295.
                x = checked(intExLeft + (intExamFormWidth - this.Width) / 2);
                Location = new Point(x, y);
                // Zeroes the tick count so the 100-tick milestone is counted from this point.
                Timer1.Start();
                cnt = 0L;
            }
            catch (Exception ex)
            {
                // Failures are written to the shared logger and then rethrown unchanged to the
                // caller.
                modDeclarations.use_objLog.WriteToErrorLog("Problem while loading Form Success. :- " + Environment.NewLine + ex.Message, ex.StackTrace, "ERROR");
                throw;
            }
        }

        private void Timer1_Tick(object sender, EventArgs e)
        {
            try
            {
                cnt = checked(cnt + 1L);
                // With the last-step flag set, ticks 1 to 99 still take the else branch and lift
                // the form 7 px each, 693 px in all. At tick 100 the timer stops and the paired
                // footer's btnNext_Click advances the exam.
                if (cnt == 100L & ls)
                {
                    Timer1.Stop();
                    if (frmpqf is null)
                    {
                        frmffqf.btnNext_Click(this, e);
                    }
                    else
                    {
                        {
                            var withBlock = frmpqf;
                            withBlock.btnNext_Click(this, e);
                        }
                    }
                }
                else
                {
                    // Moving the form raises Move, so every step is checked against the
                    // top-of-screen exit in use_frmSuccess_Move.
                    Location = new Point(Location.X, checked(Location.Y - 7));
                    if (cnt == 100L)
                    {
                        Timer1.Stop();
                        // On a non-final step the form pauses once, after rising 700 px. Sleep
                        // blocks the UI thread for the full five seconds. Later ticks go past 100
                        // and keep lifting the form until it leaves the screen.
                        System.Threading.Thread.Sleep(5000);
                        Timer1.Start();
                    }
                }
            }
            catch (Exception ex)
            {
                modDeclarations.use_objLog.WriteToErrorLog("Problem in Timer of Form Success. :- " + Environment.NewLine + ex.Message, ex.StackTrace, "ERROR");
                throw;
            }
        }

        /// <summary>
        /// Clears the shared clicked flag and disposes the form on every close, whichever path
        /// closed it.
        /// </summary>
        private void use_frmSuccess_FormClosing(object sender, FormClosingEventArgs e)
        {
            modDeclarations.clicked = false;
            Dispose();
        }

        private void use_frmSuccess_Move(object sender, EventArgs e)
        {
            try
            {
                // Once the whole form is above the screen top, the code shows the shared
                // click-here prompt, halts the timer, releases the media player and closes the
                // form. modDeclarations.clickhere must already be assigned.
                if (this.Bottom < 0)
                {
                    modDeclarations.clickhere.Show();
                    Timer1.Enabled = false;
                    Timer1.Stop();
                    AxWindowsMediaPlayer1.Dispose();
                    Close();
                }
            }
            catch (Exception ex)
            {
                modDeclarations.use_objLog.WriteToErrorLog("Problem in Form Success move. :- " + Environment.NewLine + ex.Message, ex.StackTrace, "ERROR");
                throw;
            }
        }
    }
}
