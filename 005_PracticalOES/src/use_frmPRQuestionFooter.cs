/*
 * Runs a borderless, always-on-top footer window for a stepwise practical exam. It reads the time
 * limit and step data from the shared dataset, counts down a minutes:seconds clock once a second,
 * and lets the candidate check the current step, view a reference image, play a help movie or
 * leave. Next grades the step through the perform-practical form's Word, Excel or PowerPoint
 * checker, then opens a success or failure form. A later call whose sender is that success form is
 * treated as the signal that finishes the last step. Much of the state lives in modDeclarations
 * globals, and Load must fill them before grading or leaving.
 */
using System;
using System.Data;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using PracticalOESServiceLayer;

namespace PracticalOES
{
    public partial class use_frmPRQuestionFooter : Form
    {

        /// <summary>
        /// Size of the opening form, read in the constructor; it places the footer in Load and is
        /// passed to the success and failure forms.
        /// </summary>
        int intExamFormHeight;
        int intExamFormWidth;
        string strQuestionText;
        int intHeight;
        int intTop;
        int intPanelQuestionHeight;
        use_frmImageFile frImg;
        PictureBox[] picAnsImage;
        /// <summary>
        /// Set by btnNext_Click and read again on the next call, so the last grading result carries
        /// over between clicks.
        /// </summary>
        bool blAnswerStatus = false;
        public use_frmPerformPractical use_frmPerformPractical;
        use_frmSuccess frmMsg;
        clsMSWord objMSWrd;
        use_frmFailure frmWrong;
        string quesImage;
        /// <summary>
        /// Comes from the step row's LASTSTEP column; decides whether a successful step saves a
        /// screenshot and can end the exam.
        /// </summary>
        bool isLastStep = false;
        short totalSteps;
        string skills;
        PracticalOESServices practicalOESService;
        /// <summary>
        /// Tracks the panel layout toggled by pbCollapse_Click; false means the step panels are
        /// showing.
        /// </summary>
        bool isCollapsed = false;
        use_showHelp objFlash;

        /// <summary>
        /// Wires Load and FormClosing before InitializeComponent, then reads the opening form's
        /// size. ApplicationCloser.Instance.OpeningForm must already exist at this point.
        /// </summary>
        public use_frmPRQuestionFooter(use_frmPerformPractical frmPrac)
        {
            Load += new EventHandler(frmPRQuestionFooter_Load);
            FormClosing += new FormClosingEventHandler(frmPRQuestionFooter_FormClosing);
            picAnsImage = new PictureBox[1];
            objMSWrd = new clsMSWord();
        InitializeComponent();
            intExamFormHeight = ApplicationCloser.Instance.OpeningForm.Height;
            intExamFormWidth = ApplicationCloser.Instance.OpeningForm.Width;
        use_frmPerformPractical = frmPrac;
    }

        /// <summary>
        /// Reads time and step data from useDataset (Tables[0] row 0 and Tables[5] row 0) and
        /// creates the helper forms that the click handlers later show. An error here is logged and
        /// shown, then the practical is exited through lblExit_Click.
        /// </summary>
        private void frmPRQuestionFooter_Load(object sender, EventArgs e)
        {
            try
            {

                // Position the Footer
                int intTop = intExamFormWidth - Width;
                // Both offsets are the opening form's size minus the footer's own size. The first
                // becomes the X coordinate and the second the Y coordinate. For example, a
                // 1024x768 opening form and a 227x400 footer give the point (797, 368).
                int intLeft = intExamFormHeight - Height;

                this.Location = new Point(intTop, intLeft);

            // Resets the reference-image toggle so that the first click shows the image.
            pbImageToggle.Tag = "Up";
            pbImageToggle.Image = global::PracticalOES.My.Resources.Resources.output;
            practicalOESService = new PracticalOESServices(modDeclarations.isQCMode);

                // MAXTIME is the limit in minutes; btnLearn_Click turns it into seconds to work
                // out elapsed time.
                modDeclarations.totalTime = Conversions.ToInteger(modDeclarations.useDataset.Tables[0].Rows[0]["MAXTIME"]);
                // The clock starts at one minute less than MAXTIME because the seconds label
                // begins at 59. For example, MAXTIME 10 shows 09:59. The checked cast throws, and
                // reaches the catch, if the value does not fit in a short.
                short step1Time = checked((short)(Conversions.ToInteger(modDeclarations.useDataset.Tables[0].Rows[0]["MAXTIME"]) - 1));
                if (step1Time < 10)
                    this.Label1.Text = "0" + step1Time;
                else
                {
                    this.Label1.Text = step1Time.ToString();
                }

                // Start the timer.
                Timer1.Start();

                //Get the skillstep image name
                this.quesImage = modDeclarations.useDataset.Tables[5].Rows[0]["STEPIMG"].ToString();
                // Records the current step globally; btnNext_Click later filters Tables[5] by this
                // STEPID.
                modDeclarations.currentSkillStep = checked((short)Conversions.ToInteger(modDeclarations.useDataset.Tables[5].Rows[0]["STEPID"].ToString()));


                isLastStep = Conversions.ToBoolean(modDeclarations.useDataset.Tables[5].Rows[0]["LASTSTEP"].ToString());
                lblStep.Text = "Step " + modDeclarations.currentSkillStep + " of " + modDeclarations.useDataset.Tables[0].Rows[0]["NOOFSTEPS"];

                // Starts as true so that nothing reads as a failure before the first grading.
                blAnswerStatus = true;
                modDeclarations.clickhere = new use_ClickHere();
                modDeclarations.clickhere.Show();
                objFlash = new use_showHelp(this);

                frImg = new use_frmImageFile(this);
                // A "|" in the stored step text marks a line break.
                lblInfo.Text = modDeclarations.useDataset.Tables[5].Rows[0]["STEPTEXT"].ToString().Replace("|", Environment.NewLine);


            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception exception = ex;
                modDeclarations.use_objLog.WriteToErrorLog("Error while loading USE practical footer Form :- " + Environment.NewLine + exception.Message, exception.StackTrace, "ERROR");
                MessageBox.Show(exception.Message, "Programm Error Message!!!", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                use_frmPerformPractical.lblExit_Click(null, e);
                ProjectData.ClearProjectError();
            }
        }

        /// <summary>
        /// Handles both a real Next click and a call whose sender is the success form. The global
        /// clicked flag lets only the first call through the main branch until it is cleared
        /// somewhere else.
        /// </summary>
        public void btnNext_Click(object sender, EventArgs e)
        {
            if (!modDeclarations.clicked)
            {
                // The flag is set before grading, so repeated clicks while the result forms are
                // open fall to the final else-if.
                modDeclarations.clicked = true;
                modDeclarations.clickhere.Hide();
                try
                {
                // Grading runs only when the call does not come from the success form.
                if ((sender != frmMsg))
                {
                    blAnswerStatus = true;
                    // An exact, case-sensitive match on the subject name picks the checker. Any
                    // other category leaves blAnswerStatus true, so the step counts as passed.
                    if (Operators.CompareString(modDeclarations.strSubjectCategory, "MS Word", false) == 0)
                        blAnswerStatus = use_frmPerformPractical.CheckMSWord();
                    else if (Operators.CompareString(modDeclarations.strSubjectCategory, "MS Excel", false) == 0)
                    {
                        blAnswerStatus = use_frmPerformPractical.CheckMSExcel();
                    }
                    else if (Operators.CompareString(modDeclarations.strSubjectCategory, "MS PowerPoint", false) == 0)
                    {
                        blAnswerStatus = use_frmPerformPractical.CheckMSPowerPoint();
                    }

                    DataView dv;
                        var dt = modDeclarations.useDataset.Tables[5];
                        // AsDataView gives a separate view, so this filter does not disturb the
                        // table's DefaultView used below.
                        dv = dt.AsDataView();

                        // The filter assumes exactly one row per STEPID. If no row matches, dv[0]
                        // throws and the catch exits the practical.
                        dv.RowFilter = "STEPID=" + modDeclarations.currentSkillStep;
                    isLastStep = Conversions.ToBoolean(dv[0]["LASTSTEP"].ToString());

                        skills = Conversions.ToString(dv[0]["SKILLS"]);


                        if (blAnswerStatus)
                    {
                            if (isLastStep)
                            {
                                Bitmap fullImage = practicalOESService.TakeScreenShot();
                                // The screenshot of the final step is saved as destFilePath +
                                // "thb_" + destFileName + ".jpg" and kept in finalOutputImg.
                                modDeclarations.finalOutputImg = modDeclarations.destFilePath + "thb_" + modDeclarations.destFileName + ".jpg";
                                fullImage.Save(modDeclarations.finalOutputImg);

                            }
                            // The success form gets this footer so that it can call back into it.
                            // The skills text and step number are passed for display.
                            frmMsg = new use_frmSuccess(skills, isLastStep, blAnswerStatus, intExamFormHeight, intExamFormWidth, ApplicationCloser.Instance.OpeningForm.Left, ApplicationCloser.Instance.OpeningForm.Top, (int)modDeclarations.currentSkillStep, this);
                            frmMsg.Show();
                            frmMsg.TopMost = true;
                    }

                    else if (!blAnswerStatus)
                    {

                            frmWrong = new use_frmFailure(blAnswerStatus, intExamFormHeight, intExamFormWidth, ApplicationCloser.Instance.OpeningForm.Left != 0, ApplicationCloser.Instance.OpeningForm.Top, modDeclarations.currentSkillStep, this);

                            frmWrong.Show();
                            frmWrong.TopMost = true;
                    }
                
                }

                // Only true when the success form is the sender; a button click never equals
                // frmMsg. The & operators evaluate every operand.
                if (sender.Equals(frmMsg) & isLastStep & blAnswerStatus)
                {
                    btnNext.Enabled = false;

                    btnNext.BackColor = Color.Silver;
                    btnNext.ForeColor = Color.Gray;
                        Timer1.Stop();
                        modDeclarations.finalansStatus = true;
                }
                else if (blAnswerStatus & !isLastStep)
                {



                        // Refreshes the step header, image name and text for the step held in
                        // currentSkillStep when this runs.
                        short i;
                        var noOfSteps = (Int16)(Conversions.ToInteger(modDeclarations.useDataset.Tables[0].Rows[0]["NOOFSTEPS"].ToString()));
                        DataView dv;
                        var dt = modDeclarations.useDataset.Tables[5];
                        // DefaultView is the table's single shared view, so this RowFilter stays
                        // on it after the method returns.
                        dv = dt.DefaultView;
                        // Steps are matched from 2 upward, so step 1 is never refreshed here and
                        // keeps the text set in Load. For example, with 4 steps and
                        // currentSkillStep 3, only i = 3 updates the labels.
                        for (i = 2; i <= noOfSteps; i = (Int16)unchecked((short)(i + 1)))
                        {

                            if (i == modDeclarations.currentSkillStep)
                            {
                                dv.RowFilter = "STEPID=" + i;
                                lblStep.Text = "Step " + i + " of " + noOfSteps;
                                quesImage = dv[0]["STEPIMG"].ToString();
                                lblInfo.Text = dv[0]["STEPTEXT"].ToString().Replace("|", Environment.NewLine);
                                // Reaching the last step number renames Next to Submit and shows
                                // the closing instruction.
                                if (i == noOfSteps)
                                {
                                    btnNext.Text = "Submit";
                                    lblInfo1.Show();
                                }

                            }
                    }

                }
                }
                catch (Exception ex)
                {
                    ProjectData.SetProjectError(ex);
                    Exception exception = ex;
                    modDeclarations.use_objLog.WriteToErrorLog("Error while evaluating skill in USE practical footer Form :- " + Environment.NewLine + exception.Message, exception.StackTrace, "ERROR");
                    MessageBox.Show(exception.Message, "Programm Error Message!!!", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                    use_frmPerformPractical.lblExit_Click(null, e);
                    ProjectData.ClearProjectError();
                }

            }
            else if (sender.Equals(frmMsg) & isLastStep & blAnswerStatus & modDeclarations.clicked)
            {
                btnNext.Enabled = false;

                btnNext.BackColor = Color.Silver;
                btnNext.ForeColor = Color.Gray;
                Timer1.Stop();
                modDeclarations.finalansStatus = true;
            }

        }

        /// <summary>
        /// Tells each helper form to close itself through its own handler, skipping any that were
        /// never created.
        /// </summary>
        public void frmPRQuestionFooter_FormClosing(object sender, FormClosingEventArgs e)
        {
            if (frmMsg!=null)
                frmMsg.Button1_Click("Exit",e);
            if (frmWrong!=null)
                frmWrong.Button1_Click(this, e);
            if (frImg!=null)
                frImg.btnClose_Click(this, e);            
            if (modDeclarations.clickhere!=null )
                modDeclarations.clickhere.Close();
            if (objFlash!=null)
                objFlash.Close();

        }

        /// <summary>
        /// Fires every 1000 ms, as set in the designer. It parses the displayed minutes and
        /// seconds, takes off one second and redraws with a leading zero below 10.
        /// </summary>
        private void Timer1_Tick(object sender, EventArgs e)
        {
            short intSeconds = short.Parse(Label3.Text);
            short intMinutes = short.Parse(Label1.Text);
            try
            {

                intSeconds = (short)(intSeconds - 1);
                if (intSeconds < 10) Label3.Text = "0" + Conversions.ToString((int)intSeconds);
                else
                {
                    Label3.Text = Conversions.ToString((int)intSeconds);
                }


                // Zero seconds shows for one tick, and the next tick takes the minute and resets
                // the seconds to 59. For example, 05:01 becomes 05:00 and then 04:59.
                if ((intSeconds <= 0))
                {
                    // The exam ends as soon as the seconds reach 0 while the minutes are already
                    // 0. For example, 00:01 becomes 00:00 and time is up on that same tick.
                    if ((intMinutes == 0))
                    {
                        Timer1.Stop();
                        // The timer is stopped before the modal message box, so no further ticks
                        // queue while the box is open.
                        Timer1.Enabled = false;
                        MessageBox.Show(this, "Your Time is up.", "Time Up", MessageBoxButtons.OK);
                        use_frmPerformPractical.lblExit_Click(null, e);

                    }
                    else if (intSeconds < 0)
                    {
                        intMinutes = (short)(intMinutes - 1);
                        if (intMinutes < 10) Label1.Text = "0" + Conversions.ToString((int)intMinutes);
                        else
                        {
                            Label1.Text = Conversions.ToString((int)intMinutes);
                        }

                        intSeconds = 59;
                        // Set without zero padding because 59 already has two digits.
                        Label3.Text = Conversions.ToString((int)intSeconds);
                    }
                }

            }

            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception exception = ex;
                MessageBox.Show(exception.Message, "Programm Error Message!!!", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                modDeclarations.use_objLog.WriteToErrorLog("Problem in timer. :- " + Environment.NewLine + exception.Message, exception.StackTrace, "ERROR");
                use_frmPerformPractical.lblExit_Click(null, e);
                ProjectData.ClearProjectError();

            }
        }

        /// <summary>
        /// Handles clicks on pbImageToggle. Its Tag switches between "Up" (hidden) and "down"
        /// (shown), compared case-sensitively.
        /// </summary>
        public void PictureBox1_Click(object sender, EventArgs e)
        {

            try
            {
                // Assumes Load has created clickhere; a null here is caught and exits the
                // practical.
                modDeclarations.clickhere.Hide();
                if (ObjectType.ObjTst(pbImageToggle.Tag, "Up", false) == 0)
                {
                    pbImageToggle.Image = global::PracticalOES.My.Resources.Resources.outputDown;
                    pbImageToggle.Tag = "down";
                    frImg.Show();
                    frImg.BringToFront();

                    // Set the image source
                    if (frImg.picImgFile.Image != null) frImg.picImgFile.Image.Dispose();
                    // quesImage is the step image name read in Load or updated by btnNext_Click,
                    // so the image matches the step currently shown.
                    frImg.picImgFile.Image = Image.FromFile(My.MyProject.Application.Info.DirectoryPath + "\\Files\\xmlFiles\\StepFiles\\" + quesImage);
                    frImg.AxWindowsMediaPlayer1.Ctlcontrols.play();

                }
                else if (ObjectType.ObjTst(pbImageToggle.Tag, "down", false) == 0)
                {
                    pbImageToggle.Image = global::PracticalOES.My.Resources.Resources.output;
                    pbImageToggle.Tag = "Up";
                    frImg.AxWindowsMediaPlayer1.Ctlcontrols.stop();
                    frImg.Hide();

                }

            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception exception = ex;
                modDeclarations.use_objLog.WriteToErrorLog("Problem in show Step Image PictureBox Click. :- " + Environment.NewLine + exception.Message, exception.StackTrace, "ERROR");
                MessageBox.Show(exception.Message, "Programm Error Message!!!", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                use_frmPerformPractical.lblExit_Click(null, e);
                ProjectData.ClearProjectError();
            }
        }

        private void PictureBox1_MouseHover(object sender, EventArgs e)
        {
            ToolTip1.BackColor = Color.LemonChiffon;
            ToolTip1.Show("Click here to view reference image to solve the step", pbImageToggle);
        }

        private void btnNext_MouseHover(object sender, EventArgs e)
        {
            ToolTip1.BackColor = Color.LemonChiffon;
            ToolTip1.Show("Move to the next step", btnNext);
        }

        /// <summary>
        /// Toggles the help movie window using pbHelp.Tag. Any value other than "Up" counts as
        /// showing, so the next click hides it.
        /// </summary>
        public void pbHelp_Click(object sender, EventArgs e)
        {

            try
            {
                if (Operators.ConditionalCompareObjectEqual(pbHelp.Tag, "Up", false))
                {
                    pbHelp.Tag = "Down";
                    string file = "";
                    file = My.MyProject.Application.Info.DirectoryPath + "\\files\\introMovie.swf";
                    objFlash.Show();
                    objFlash.BringToFront();
                    // The movie is reloaded and rewound on each show, so it always plays from the
                    // start.
                    objFlash.ShkWavFlashPlayer.LoadMovie(0, file);
                    objFlash.ShkWavFlashPlayer.Rewind();
                    objFlash.ShkWavFlashPlayer.Play();

                }
                else
                {
                    pbHelp.Tag = "Up";
                        objFlash.ShkWavFlashPlayer.Stop();
                        objFlash.Hide();

                }
            } 
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception exception = ex;
                modDeclarations.use_objLog.WriteToErrorLog("Problem in show Help PictureBox Click. :- " + Environment.NewLine + exception.Message, exception.StackTrace, "ERROR");
                MessageBox.Show(exception.Message, "Programm Error Message!!!", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                use_frmPerformPractical.lblExit_Click(null, e);
                ProjectData.ClearProjectError();
            }
        }

        private void pbHelp_MouseHover(object sender, EventArgs e)
        {
            ToolTip1.BackColor = Color.LemonChiffon;
            ToolTip1.Show("Help", pbHelp);
        }

        /// <summary>
        /// Stops the clock, works out time spent, builds the status return URL, then always closes
        /// the perform-practical form through finally, even after an error.
        /// </summary>
        private void btnLearn_Click(object sender, EventArgs e)
        {
            try
            {
                if ((this != null))
                {
                    Timer1.Stop();
                    // Elapsed seconds are the total limit minus what the labels still show. For
                    // example, a 10-minute limit showing 07:30 gives 600 - (7*60 + 30) = 150.
                    modDeclarations.elapsedTime = (modDeclarations.totalTime * 60) - ((Conversions.ToInteger(Label1.Text) * 60) + Conversions.ToInteger(Label3.Text));
                }
                // The query carries the case-study file name, the final answer status and the
                // seconds spent, followed by the extra r_parametrs and r_laggrID strings joined
                // with "&".
                modDeclarations.fullStatusReturnUrl = modDeclarations.eraReturnUrl + "?csid=" + modDeclarations.csFileName.ToString() + "&csstatus=" + modDeclarations.finalansStatus.ToString() + "&tspent=" + modDeclarations.elapsedTime.ToString() + @"&" + modDeclarations.r_parametrs + @"&" + modDeclarations.r_laggrID;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception exception = ex;
                MessageBox.Show(exception.Message, "Programm Error Message!!!", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                modDeclarations.use_objLog.WriteToErrorLog("Error while Exiting Application :- " + Environment.NewLine + exception.Message, exception.StackTrace, "ERROR");
                ProjectData.ClearProjectError();
            }
            finally
            {
            use_frmPerformPractical.Close();
        }
        }

        /// <summary>
        /// Collapsing hides the step panels and moves the timer to sit just above PnlBtns1, so the
        /// buttons stay where they are.
        /// </summary>
        private void pbCollapse_Click(object sender, EventArgs e)
        {
            if (!isCollapsed)
            {
                pbCollapse.Image = global::PracticalOES.My.Resources.Resources.btnup;
                isCollapsed = true;
                pnlStep.Hide();
                PnlStepText.Hide();
                // With the designer layout, PnlBtns1 is at Y 299 and the timer is 53 high, so the
                // timer moves to Y 246.
                PnlTimer.Location = new Point(PnlBtns1.Location.X, PnlBtns1.Location.Y - PnlTimer.Height);
            }
            else
            {
                pbCollapse.Image = global::PracticalOES.My.Resources.Resources.btndown;
                isCollapsed = false;
                pnlStep.Show();
                PnlStepText.Show();
                // Expanding restacks the panels upward from PnlBtns1 in order: text, then step,
                // then timer. With the designer sizes this gives Y 116, 63 and 10.
                PnlStepText.Location = new Point(PnlBtns1.Location.X, PnlBtns1.Location.Y - PnlStepText.Height);
                pnlStep.Location = new Point(PnlBtns1.Location.X, PnlStepText.Location.Y - pnlStep.Height);
                PnlTimer.Location = new Point(PnlBtns1.Location.X, pnlStep.Location.Y - PnlTimer.Height);
                
            }
        }

    }
    }
