/*
 * Runs the countdown footer for a free-form practical step: a borderless, topmost strip that shows
 * the step text, a minutes:seconds clock and a Submit button. Load reads the text and time limit
 * from the first row of modDeclarations.useDataset and starts a one-second timer. Timer1_Tick
 * counts the labels down, enables Submit once partway through, and at zero asks whether to save
 * before exiting through use_frmPerformPractical. Submit saves a screenshot and opens
 * use_frmSuccess, which calls btnNext_Click again with itself as sender to lock the button and
 * stop the clock. State shared with the rest of the program is kept in modDeclarations.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Diagnostics;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace PracticalOES
{
    public partial class use_freeFormQuestionFooter : Form
    {
        /// <summary>
        /// Copied from the opening form in the constructor; used to place this footer and passed on
        /// to use_frmSuccess.
        /// </summary>
        int intExamFormHeight;
        int intExamFormWidth;
        string strQuestionText;
        int intHeight;
        int intTop;
        int intPanelQuestionHeight;
        use_frmImageFile frImg;
        PictureBox[] picAnsImage;
        bool blAnswerStatus;
        public use_frmPerformPractical use_frmPerformPractical;
        use_frmSuccess frmMsg;
        clsMSWord objMSWrd;
        use_frmFailure frmWrong;
        private string quesImage;

        /// <summary>
        /// Set together with blAnswerStatus on the first Submit; both must be true for the success
        /// form's callback to lock the button.
        /// </summary>
        bool isLastStep;
        short totalSteps;
        string skills;

        private PracticalOESServiceLayer.PracticalOESServices practicalOESService;
        private bool isCollapsed;
        

        private void use_freeFormQuestionFooter_Load(object sender, EventArgs e)
        {
            try
            {
                // Puts the footer's right edge at the opening form's width and its bottom on the
                // bottom of the primary screen's working area.
                int locX = intExamFormWidth - this.Width;
                int locY = Screen.PrimaryScreen.WorkingArea.Bottom - this.Height;
                Point loc = new Point(locX, locY);
                this.Location = loc;
                practicalOESService = new PracticalOESServiceLayer.PracticalOESServices(modDeclarations.isQCMode);
                // A '|' in ITEMTEXT becomes a line break in the step text.
                this.lblInfo.Text = modDeclarations.useDataset.Tables[0].Rows[0]["ITEMTEXT"].ToString().Replace("|", Environment.NewLine);

                modDeclarations.totalTime = Convert.ToInt32(modDeclarations.useDataset.Tables[0].Rows[0]["MAXTIME"]);
                // The clock starts one minute short because the seconds label already shows 59
                // from the designer, so MAXTIME 10 displays 09:59.
                short min =(short)((Convert.ToInt32(modDeclarations.useDataset.Tables[0].Rows[0]["MAXTIME"]) - 1));
                if (min < 10)
                {
                    this.Label1.Text = "0" + min.ToString();
                }
                else { this.Label1.Text = min.ToString(); }

                // Half of the total time in seconds, used by Timer1_Tick to decide when Submit
                // unlocks; MAXTIME 10 gives 300.
                halfTimeSecs = (short)Math.Round(modDeclarations.totalTime * 60 / 2d);
                this.btnNext.Enabled = false;
                // secCounter counts ticks from 1, so Timer1_Tick can compare it with halfTimeSecs.
                secCounter = 1;
                Timer1.Start();   
            }
            catch (Exception ex)
            {
                modDeclarations.use_objLog.WriteToErrorLog("Error while loading USE practical footer Form :- " + Environment.NewLine + ex.Message, ex.StackTrace, "ERROR");
                MessageBox.Show(ex.Message, "Programm Error Message!!!", MessageBoxButtons.OK, MessageBoxIcon.Error);
                // Any load failure is logged, shown, then the practical is closed through the exit
                // handler.
                use_frmPerformPractical.lblExit_Click(null, e);
            }
        }

        public void btnNext_Click(object sender, EventArgs e)
        {
            // The shared clicked flag lets only the first call take the screenshot and open the
            // success form; later calls go to the else branch.
            if (!modDeclarations.clicked)
            {
                modDeclarations.clicked = true;
                try
                {

                    // A click from the button has the button as sender, while use_frmSuccess
                    // passes itself, so only a real click saves the screenshot and opens the form.
                    if (!(sender == this.frmMsg))
                    {
                        blAnswerStatus = true;
                        isLastStep = true;
                        //Practical Specific
                        Bitmap screenShot = practicalOESService.TakeScreenShot();
                        // The screenshot path is destFilePath + "thb_" + destFileName + ".jpg",
                        // stored in finalOutputImg for the rest of the program.
                        modDeclarations.finalOutputImg = modDeclarations.destFilePath + "thb_" + modDeclarations.destFileName + ".jpg";
                        screenShot.Save(modDeclarations.finalOutputImg);
                        //End Specific  
                        frmMsg = new use_frmSuccess(true, blAnswerStatus, intExamFormHeight, intExamFormWidth, ApplicationCloser.Instance.OpeningForm.Left, ApplicationCloser.Instance.OpeningForm.Top, (int)modDeclarations.currentSkillStep, this);
                        frmMsg.Show();
                        frmMsg.TopMost = true;
                    }

                    // On the first call this test is false, because the sender is the button and
                    // not the new frmMsg.
                    if (sender.Equals(frmMsg) & isLastStep & blAnswerStatus == true)
                    {
                        this.btnNext.Enabled = false;
                        btnNext.BackColor = Color.Silver;
                        btnNext.ForeColor = Color.Gray;
                        Timer1.Stop();
                        modDeclarations.finalansStatus = true;
                    }
                }

                catch (Exception ex)
                {
                    modDeclarations.use_objLog.WriteToErrorLog("Error while evaluating skill in Free-Form footer Form :- " + Environment.NewLine + ex.Message, ex.StackTrace, "ERROR");
                    MessageBox.Show(ex.Message, "Programm Error Message!!!", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    use_frmPerformPractical.lblExit_Click(null, e);
                }
            }
            else 
            {
                // The callback from use_frmSuccess lands here: it greys out Submit, stops the
                // clock and marks the final answer as submitted.
                if (sender.Equals(frmMsg) & isLastStep & blAnswerStatus == true && modDeclarations.clicked == true)
                { 
                    this.btnNext.Enabled = false;
                    btnNext.BackColor = Color.Silver;
                    btnNext.ForeColor = Color.Gray;
                    Timer1.Stop();
                    modDeclarations.finalansStatus = true;
                }
            }
        }


        public void use_freeFormQuestionFooter_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Closing the footer also closes an open success form by calling its button handler
            // with "Exit" as sender.
            if(this.frmMsg != null)
             frmMsg.Button1_Click("Exit", e);
        }

        short halfTimeSecs;
        short secCounter;
        private void Timer1_Tick(object sender, EventArgs e)
        {
            // The labels are the only store of the remaining time, so each tick parses them back.
            short sec = short.Parse(Label3.Text);
            short min = short.Parse(Label1.Text);
            int msg;

            // Matches on one tick only: for MAXTIME 10, tick 295 starts at 05:05, and 300 − 5 =
            // 295 enables Submit.
            if (halfTimeSecs - min == secCounter)
                this.btnNext.Enabled = true;

            // Incremented after the check, so the first tick compares against 1.
            secCounter++;
            try
            {
                if (sec != 0)
                {
                    sec -= 1;
                    if (sec < 10)
                    {
                        this.Label3.Text = "0" + sec.ToString();
                    }
                    else { this.Label3.Text = sec.ToString(); }
                }
                else
                {
                    // Zero minutes and zero seconds means time is up; the timer stops before the
                    // modal prompt so it cannot tick again.
                    if (min == 0)
                    {
                        Timer1.Stop();
                        Timer1.Enabled = false;
                        msg = (int)Interaction.MsgBox("Your Time is up...!!!" + Environment.NewLine + "You have not yet Submitted your processfolio. Click on Yes to save your processfolio." + Environment.NewLine + "If you click on No, your processfolio will not be saved and application will exit.", MsgBoxStyle.YesNo, "Confirmation");
                        if (msg == Convert.ToInt32(MsgBoxResult.Yes))
                        {
                            // Only Yes marks the answer for saving; the exit handler runs for both
                            // answers.
                            modDeclarations.finalansStatus = true;
                        }
                        this.use_frmPerformPractical.lblExit_Click(null, e);
                    }
                    else
                    {
                        // A minute rollover, for example 05:00 becomes 04:59.
                        min = (short)(min - 1);
                        if (min < 10)
                        {
                            this.Label1.Text = "0" + min.ToString();
                        }
                        else {
                            this.Label1.Text = min.ToString();
                        }

                        sec = 59;
                        this.Label3.Text = sec.ToString();
                    }
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Programm Error Message!!!", MessageBoxButtons.OK, MessageBoxIcon.Error);
                modDeclarations.use_objLog.WriteToErrorLog("Problem in timer. :- " + Environment.NewLine + ex.Message, ex.StackTrace, "ERROR");
                use_frmPerformPractical.lblExit_Click(null, e);
            }
        }

        private void btnNext_MouseHover(object sender, EventArgs e)
        {
            ToolTip1.BackColor = Color.LemonChiffon;
            ToolTip1.Show("Submit", btnNext);
        }

        private use_showHelp objFlash;

        /// <summary>
        /// Toggles between two layouts, each kept flush above the Submit panel. Collapsed hides the
        /// step text and moves the timer down onto the buttons (239 − 53 = 186 with the designer
        /// sizes). Expanded puts the step text back above the buttons (239 − 183 = 56) and the
        /// timer above it (56 − 53 = 3).
        /// </summary>
        private void pbCollapse_Click(object sender, EventArgs e)
        {
            if (!this.isCollapsed)
            {
                this.pbCollapse.Image = global::PracticalOES.My.Resources.Resources.btnup;
                this.isCollapsed = true;
                this.PnlStepText.Hide();
                this.PnlTimer.Location = new System.Drawing.Point(this.PnlBtns2.Location.X, this.PnlBtns2.Location.Y - this.PnlTimer.Height);
            }
            else
            {
                this.pbCollapse.Image = global::PracticalOES.My.Resources.Resources.btndown;
                this.isCollapsed = false;
                this.PnlStepText.Show();
                this.PnlStepText.Location = new System.Drawing.Point(this.PnlBtns2.Location.X, this.PnlBtns2.Location.Y - this.PnlStepText.Height);
                this.PnlTimer.Location = new System.Drawing.Point(this.PnlBtns2.Location.X, this.PnlStepText.Location.Y - this.PnlTimer.Height);
            }
        }
    }
}
