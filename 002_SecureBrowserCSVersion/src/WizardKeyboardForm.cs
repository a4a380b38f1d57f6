/*
 * Runs the keyboard check step of a wizard. On load it shows a random capital letter in large type
 * and asks the user to press it, repeating this for a count read from settings. Each key press
 * goes through the form's KeyPress handler to CheckingKeyboardWorking, which compares it with the
 * stored letter, advances a turn counter, and then either shows the next letter, reports a
 * mismatch, or reports completion so KeyboardCheckingCompleted can enable Next. The main wizard
 * form's keyboard picture acts as a shared status icon, switching between blue, red, green and
 * gray images as the test moves on. A timer makes the prompt label blink until the test ends or
 * the user goes back.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using System.Drawing;

namespace Secure_Browser_CS_Version
{
    public partial class WizardKeyboardForm : Form
    {
        /// <summary>
        /// The main wizard form is looked up by name among the open forms when this form is
        /// constructed, so it must already be open. Its picKeyboard serves as this test's status
        /// icon throughout.
        /// </summary>
        WizardMainForm wizMain = (WizardMainForm)Application.OpenForms["WizardMainForm"];
        /// <summary>
        /// Holds the letter currently expected. It is one character once
        /// showingRandomKeyboardAlphabet has run, which the Convert.ToChar call in the check relies
        /// on.
        /// </summary>
        string randomAlphabet = string.Empty;
        /// <summary>
        /// Counts blink timer ticks and is reset to zero on every tenth tick.
        /// </summary>
        int lblBlinkCount;
        /// <summary>
        /// Turn counter that starts at 1. The test completes when it reaches the configured count
        /// plus one.
        /// </summary>
        int KeyboardTurns;
        /// <summary>
        /// constructor method for WizardKeyboardForm class.
        /// <summary>
        public WizardKeyboardForm()
        {
            InitializeComponent();
        }
        /// <summary>
        /// Methode for Activating keyboard window and showing random keyboard alphabet for user(called from wizard load form method).
        /// <summary>
        private void ActivatingKeyboardWindow()
        {
            try
            {
                // A new timer is built here and wired to the tick handler. It fires every 250 ms
                // to drive the blinking prompt.
                tmrBlinkLabel = new Timer();
                tmrBlinkLabel.Enabled = true;
                tmrBlinkLabel.Interval = 250;
                tmrBlinkLabel.Tick += new EventHandler(this.tmrBlinkLabel_Tick);
                tmrBlinkLabel.Start();
                // Starting at 1 means exactly keyboardRandomCount correct presses are needed, as
                // traced in CheckingKeyboardWorking.
                KeyboardTurns = 1;
                wizMain.picKeyboard.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + @"\Resources\keyboard-blue-arrow.png");
                pnlKeyboard.BackColor = Color.FromArgb(245, 245, 245);
                lblHeading.ForeColor = Color.FromArgb(77, 77, 77);
                lblContent.ForeColor = Color.FromArgb(169, 169, 169);
                lblContent.BackColor = Color.FromArgb(245, 245, 245);
                btnPrevious.Focus();
                showingRandomKeyboardAlphabet();
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        /// <summary>
        /// Methode for random keyboard alphabet showing that should(called from Activating Keyboard window).
        /// <summary>
        private void showingRandomKeyboardAlphabet()
        {
            try
            {
                Random random = new Random();
                // Random.Next excludes its upper bound, so codes 65 to 90 give only the letters
                // 'A' through 'Z'.
                char chKeyboardAlphabet = Convert.ToChar(random.Next(65, 91));
                randomAlphabet = chKeyboardAlphabet.ToString();
                lblSubText.Visible = true;
                lblSubText.Size = new Size(360, 250);
                lblSubText.Text = randomAlphabet;
                lblSubText.ForeColor = Color.FromArgb(77, 77, 77);
                lblSubText.Font = new Font("Arial", 120, FontStyle.Regular);
                lblContent.Visible = true;
                lblContent.Text = "Press " + "'" + randomAlphabet + "'";
                lblContent.ForeColor = Color.FromArgb(169, 169, 169);
                lblContent.BackColor = Color.FromArgb(245, 245, 245);
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        /// <summary>
        /// Methode for after keyboard checking completed(called from keypress event).
        /// <summary>
        private void KeyboardCheckingCompleted()
        {
            try
            {
                // Stopping the blink timer stops later ticks from toggling lblContent, so the
                // success message stays shown.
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
                // Moves the label to 30% of its current left offset, so 200 becomes 60, and onto
                // the error label's row.
                lblContent.Location = new Point(Convert.ToInt32(lblContent.Left * 0.30), lblErroMsg.Top);
                lblContent.Font = new Font("Arial", 10, FontStyle.Bold);
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        /// <summary>
        /// Methode for checking keyboard working fine inside(called from keypress event).
        /// <summary>
        private bool CheckingKeyboardWorking(string enteredAlpbhabet)
        {
            try
            {
                // The comparison ignores case, so a lower-case key press also matches
                // the upper-case letter shown.
                if (Convert.ToChar(randomAlphabet) == Char.ToUpperInvariant(Convert.ToChar(enteredAlpbhabet)))
                {
                    wizMain.picKeyboard.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + @"\Resources\keyboard-blue-arrow.png");
                    // The setting is read on each correct press. Convert.ToInt32 throws on a
                    // non-numeric value, which lands in the catch and returns false.
                    int keyboardRandomCount = Convert.ToInt32(clsGetSettings.keyboardRandomCount);
                    // This guard caps the counter at count plus one. With a count of 3, correct
                    // presses take it 1→2→3→4, so the third press completes the test. With a count
                    // of 0, the first correct press completes it without any increment.
                    if (KeyboardTurns <= keyboardRandomCount)
                        KeyboardTurns++;
                    bool isKeyboardTestCompleted = (KeyboardTurns == keyboardRandomCount + 1) ? true : false;
                    // A new letter is drawn only while turns remain; a finished test keeps the
                    // last letter.
                    if (!isKeyboardTestCompleted)
                        showingRandomKeyboardAlphabet();
                    return isKeyboardTestCompleted;
                }
                else
                {
                    // On a mismatch the same letter stays and the turn count does not change. The
                    // red icon and the error text remain until the next key press clears the
                    // label.
                    wizMain.picKeyboard.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + @"\Resources\keyboard-red-arrow.png");
                    lblErroMsg.Visible = true;
                    lblErroMsg.Text = "Please check the Keyboard or contact the System Administrator.";
                    lblErroMsg.ForeColor = Color.Red;
                    lblErroMsg.BackColor = Color.FromArgb(245, 245, 245);
                    lblErroMsg.Font = new Font("Arial", 10, FontStyle.Bold);
                    return false;
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
            // Reached only after an exception has been logged, so a failure never counts as a
            // correct press.
            return false;
        }
        /// <summary>
        /// Methode for form load activities(docking the form and activating keyboard window).
        /// <summary>
        private void WizardKeyboardForm_Load(object sender, EventArgs e)
        {
            // Fill docking lets this step take up its whole host container.
            this.Dock = DockStyle.Fill;
            ActivatingKeyboardWindow();
        }
        /// <summary>
        /// Methode for blinking the content label.
        /// <summary>
        private void tmrBlinkLabel_Tick(object sender, EventArgs e)
        {
            // Each tick makes the label visible again, so after being hidden on the tenth tick it
            // returns 250 ms later. In each 2.5-second cycle the prompt shows for about 2.25
            // seconds and is hidden for about 0.25 seconds.
            lblContent.Visible = true;
            lblBlinkCount++;
            if (lblBlinkCount == 10)
            {
                lblBlinkCount = 0;
                lblContent.Visible = false;
            }
        }
        /// <summary>
        /// Methode for keypress event for checking keyboard working fine inside by calling checking keyboard working method.
        /// <summary>
        private void WizardKeyboardForm_KeyPress(object sender, KeyPressEventArgs e)
        {
            try
            {
                // Clears any earlier mismatch message before the new key is checked.
                lblErroMsg.Visible = true;
                lblErroMsg.Text = "";
                // Marking the event handled stops the typed character from reaching whichever
                // control has focus.
                e.Handled = true;
                if (CheckingKeyboardWorking(e.KeyChar.ToString()))
                {
                    KeyboardCheckingCompleted();
                }
            }
            catch (Exception ex)
            {

                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        /// <summary>
        /// Methode for next button click event for loading next test for testing(Mouse).
        /// <summary>
        private void btnNext_Click(object sender, EventArgs e)
        {
            try
            {
                // The form is hidden, not closed, before the next step is activated.
                this.Hide();
                clsWizardForm.ActivatingWizardWindow(new WizardMouseForm());
            }
            catch (Exception ex)
            {

                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        /// <summary>
        /// Methode for previous button event for loading previous test for testing(Microphone).
        /// <summary>
        private void btnPrevious_Click(object sender, EventArgs e)
        {
            try
            {
                // Going back resets the main form's icon to gray and stops the blinking, leaving
                // the keyboard test unfinished.
                wizMain.picKeyboard.Image = Image.FromFile(clsApplicationSettings.GetApplicationPath() + @"\Resources\keyboard-gray.png");
                tmrBlinkLabel.Stop();
                tmrBlinkLabel.Enabled = false;
                this.Hide();
                clsWizardForm.ActivatingWizardWindow(new WizardMicrophoneForm());
            }
            catch (Exception ex)
            {

                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
    }
}
