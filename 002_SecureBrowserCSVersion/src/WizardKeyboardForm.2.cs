/*
 * Runs the keyboard step of a setup wizard: it shows a random capital letter, waits for the user
 * to type it, and counts correct presses until a configured number is reached, then enables Next.
 * Load calls ActivatingKeyboardWindow, which starts the blink timer, resets KeyboardTurns and
 * shows the first letter. Each key press goes from WizardKeyboardForm_KeyPress to
 * CheckingKeyboardWorking. That method shows a new letter, finishes through
 * KeyboardCheckingCompleted, or shows an error and keeps the same letter. The status picture on
 * the shared main wizard form follows each state, and Previous or Next hide this form and open the
 * neighbouring step.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Management;
using Newtonsoft.Json.Linq;
using EvidenceRepository;

namespace Secure_Browser_CS_Version
{
    public partial class WizardKeyboardForm : Form
    {
        /// <summary>
        /// Looked up by name when this form is built, so the main wizard form must already be open;
        /// its picKeyboard image is changed throughout this form.
        /// </summary>
        WizardMainForm wizMain = (WizardMainForm)Application.OpenForms["WizardMainForm"];
        public WizardKeyboardForm()
        {
            InitializeComponent();
        }
        /// <summary>
        /// Holds the letter being asked for as a one-character string; it is empty until the first
        /// letter is shown.
        /// </summary>
        string randomAlphabet = string.Empty;
        void ActivatingKeyboardWindow()
        {
            try
            {
                // Ticks every 250 ms on the UI thread and drives the blinking of lblContent; it is
                // stopped on completion and on Previous.
                tmrBlinkLabel = new Timer();
                tmrBlinkLabel.Enabled = true;
                tmrBlinkLabel.Interval = 250;
                tmrBlinkLabel.Tick += new EventHandler(tmrBlinkLabel_Tick);
                tmrBlinkLabel.Start();

                // Turns start at 0, so count letters are shown and checked before
                // completion.
                KeyboardTurns = 0;
                wizMain.picKeyboard.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + @"\Resources\keyboard-blue-arrow.png");
                this.pnlKeyboard.BackColor = Color.FromArgb(245, 245, 245);
                this.lblHeading.ForeColor = Color.FromArgb(77, 77, 77);
                this.lblContent.ForeColor = Color.FromArgb(169, 169, 169);
                this.lblContent.BackColor = Color.FromArgb(245, 245, 245);

                this.btnPrevious.Focus();
                // Runs after the counter reset, so the first press is checked against this first
                // letter.
                showingRandomKeyboardAlphabet();
            }
            catch (Exception excp)
            {
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                ErrorLogging.WriteErrorLog(excp);
            }
        }

        void showingRandomKeyboardAlphabet()
        {
            try
            {
                int ch;
                Random r = new Random();
                // The upper bound is exclusive, so ch runs from 65 to 90, the codes of 'A' to 'Z';
                // a new Random is created on each call.
                ch = r.Next(65, 91);
          
                randomAlphabet = Convert.ToChar(ch).ToString();
                lblSubText.Visible = true;
                lblSubText.Size = new Size(360, 250);
                lblSubText.Text = randomAlphabet;
                lblSubText.ForeColor = Color.FromArgb(77, 77, 77);
                lblSubText.Font = new Font("Arial", 120, FontStyle.Regular);
                lblContent.Visible = true;
                lblContent.Text = "Press '" + randomAlphabet + "'";
                lblContent.ForeColor = Color.FromArgb(169, 169, 169);
                lblContent.BackColor = Color.FromArgb(245, 245, 245);
            }
            catch (Exception excp)
            {
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                ErrorLogging.WriteErrorLog(excp);
            }
        }
        void KeyboardCheckingCompleted()
        {
            try
            {
                tmrBlinkLabel.Stop();
                tmrBlinkLabel.Enabled = false;
                wizMain.picKeyboard.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + @"\Resources\keyboard-green.png");

                btnNext.Enabled = true;
                btnNext.BackColor = Color.SteelBlue;
                btnNext.ForeColor = Color.White;

                lblSubText.Visible = false;
                lblContent.Visible = true;
                lblContent.ForeColor = Color.Green;
                lblContent.Text = "Keyboard test is successfully completed, please click on 'Next' button.";
                // Moves the message to 30 percent of its current left offset, for example from 200
                // to 60, and onto the row of the error label.
                lblContent.Location = new Point(Convert.ToInt32(lblContent.Left*.3), lblErroMsg.Top);
                lblContent.Font = new Font("Arial", 10, FontStyle.Bold);
            }
            catch (Exception excp)
            {
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                ErrorLogging.WriteErrorLog(excp);
            }
        }
        void CheckingKeyboardWorking(string enteredAlpbhabet)
        {
            try
            {
              // The comparison ignores case, so a lowercase press, for example with Caps Lock
              // off, counts as right. Convert.ToChar throws
              // unless each string is exactly one character long.
              if (Convert.ToChar(randomAlphabet) == char.ToUpperInvariant(Convert.ToChar(enteredAlpbhabet)))
                    {
                        wizMain.picKeyboard.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + @"\Resources\keyboard-blue-arrow.png");
                        // Increments only while turns are at or below the count; since KeyPress
                        // calls this method only when turns are below the count, a correct press
                        // always adds one here.
                        KeyboardTurns = (KeyboardTurns <= Convert.ToInt32(clsGetSettings.keyboardRandomCount)) ? KeyboardTurns + 1 : KeyboardTurns;
                        if (KeyboardTurns == Convert.ToInt32(clsGetSettings.keyboardRandomCount))
                            KeyboardCheckingCompleted();
                        else
                            showingRandomKeyboardAlphabet();
                    }
                    else
                    {
                        // A wrong key leaves the letter and the counter unchanged, so the user
                        // must retry the same letter.
                        wizMain.picKeyboard.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + @"\Resources\keyboard-red-arrow.png");
                        lblErroMsg.Visible = true;
                        lblErroMsg.Text = "Please check the Keyboard or contact the System Administrator.";
                        lblErroMsg.ForeColor = Color.Red;
                        lblErroMsg.BackColor = Color.FromArgb(245, 245, 245);
                        lblErroMsg.Font = new Font("Arial", 10, FontStyle.Bold);
                    }
            }
            catch (Exception excp)
            {
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                ErrorLogging.WriteErrorLog(excp);
            }
        }
        private void WizardKeyboardForm_Load(object sender, EventArgs e)
        {
            this.Dock = DockStyle.Fill;
            ActivatingKeyboardWindow();
        }
        int lblBlinkCount = 0;
        private void tmrBlinkLabel_Tick(object sender, EventArgs e)
        {
            // Sets the label visible on every tick and hides it on each tenth, so at 250 ms it
            // stays shown about 2.25 seconds, disappears for one tick, then repeats.
            lblContent.Visible = true;
            lblBlinkCount++;
            if (lblBlinkCount == 10)
            {
                lblBlinkCount = 0;
                lblContent.Visible = false;
            }
        }
        int KeyboardTurns = 0;
        private void WizardKeyboardForm_KeyPress(object sender, KeyPressEventArgs e)
        {
            try
            {
                // Clears the earlier error text on each new press while leaving the label visible.
                lblErroMsg.Visible = true;
                lblErroMsg.Text = "";
                // Marks the key as handled, so the typed character is not processed further as
                // input.
                e.Handled = true;
                // Completion fires in CheckingKeyboardWorking on the correct press that brings
                // KeyboardTurns to the configured count. With a count of 3, turns go 0→1→2→3 over
                // three correct letters, and the third correct letter completes the test.
                if (KeyboardTurns == Convert.ToInt32(clsGetSettings.keyboardRandomCount))
                {
                    // With a count of 0, turns already match on the first press, and the test
                    // completes without checking any letter; with a negative count, neither branch
                    // runs and presses do nothing.
                    KeyboardCheckingCompleted();
                }
                else if (KeyboardTurns < Convert.ToInt32(clsGetSettings.keyboardRandomCount))
                {
                    // KeyChar always gives a one-character string, so the Convert.ToChar call in
                    // CheckingKeyboardWorking accepts it.
                    CheckingKeyboardWorking(e.KeyChar.ToString());
                }
            }
            catch (Exception excp)
            {
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                ErrorLogging.WriteErrorLog(excp);
            }
        }
        private void btnNext_Click(object sender, EventArgs e)
        {
            try
            {
                this.Hide();
                // Next is enabled in KeyboardCheckingCompleted, which has already stopped the
                // timer, so only the switch to the next step is needed here.
                clsWizardForm.ActivatingWizardWindow(new WizardMouseForm());
            }
            catch (Exception excp)
            {
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                ErrorLogging.WriteErrorLog(excp);
            }
        }

        private void btnPrevious_Click(object sender, EventArgs e)
        {
            try
            {
                // Resets the main form's keyboard icon to gray and stops the blinking before going
                // back to the microphone step.
                wizMain.picKeyboard.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + @"\Resources\keyboard-gray.png");
                tmrBlinkLabel.Stop();
                tmrBlinkLabel.Enabled = false;

                this.Hide();
                clsWizardForm.ActivatingWizardWindow(new WizardMicrophoneForm());
            }
            catch (Exception excp)
            {
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                ErrorLogging.WriteErrorLog(excp);
            }
        }
    }
}
