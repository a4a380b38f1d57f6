namespace Secure_Browser_CS_Version
{
    using System;
    using System.Drawing;
    using System.Drawing.Imaging;
    using System.Windows.Forms;

    /// <summary>
    ///This is the partial class for WizardMouseForm
    /// <seealso cref="System.Windows.Forms.Form" />
    /// </summary>
    public partial class WizardMouseForm : Form
    {
        /// <summary>
        /// The wiz main
        /// </summary>
        private WizardMainForm wizMain = (WizardMainForm)Application.OpenForms["WizardMainForm"]; // Used to get the open WizardMainForm instance

        /// <summary>
        /// The img drop
        /// </summary>
        private Image imgDrop;
        /// <summary>
        /// The start
        /// </summary>
        private Point start;
        /// <summary>
        /// The is dragging
        /// </summary>
        private bool isDragging = false;

        // picture box drag left coordinate
        /// <summary>
        /// The pic drag left coord
        /// </summary>
        private int picDragLeftCoord;

        // picture box drag top coordinate
        /// <summary>
        /// The pic drag top coord
        /// </summary>
        private int picDragTopCoord;

        // picture box drop left coordinate
        /// <summary>
        /// The pic drop left coord
        /// </summary>
        private int picDropLeftCoord;

        // picture box drop top coordinate
        /// <summary>
        /// The pic drop top coord
        /// </summary>
        private int picDropTopCoord;

        /// <summary>
        /// Initializes a new instance of the <see cref="WizardMouseForm"/> class.
        /// </summary>
        public WizardMouseForm()
        {
            this.InitializeComponent();
            // Lets picDrag keep Color.Transparent as its BackColor, which ActivatingMouseWindow
            // sets again on load.
            this.SetStyle(ControlStyles.SupportsTransparentBackColor, true);
        }

        /// <summary>
        /// Method is to activate the wizard mouse form and color settings.
        /// </summary>
        private void ActivatingMouseWindow()
        {
            // Sets the wizard's step image to blue for the current step and draws the ball at the
            // size of picDrag. Any failure is logged and reported instead of being thrown.
            try
            {
                //// set model mouse image
                wizMain.picMouse.Image = Bitmap.FromFile(clsApplicationSettings.GetApplicationPath() + @"\Resources\mouse-blue-arrow.png");
                this.pnlMouse.BackColor = Color.FromArgb(245, 245, 245);
                this.pnlInner.BackColor = Color.FromArgb(245, 245, 245);
                this.lblSuccessMsg.BackColor = Color.FromArgb(245, 245, 245);
                this.lblHeading.ForeColor = Color.FromArgb(77, 77, 77);
                this.picDrag.BackColor = Color.Transparent;
                this.imgDrop = Properties.Resources.football;

                // create resized image
                this.picDrag.Image = clsWizardForm.resizeImage(this.imgDrop, new Size(this.picDrag.Width, this.picDrag.Height));

                // Keeps the designer positions so that a failed drop can put the ball back where
                // it started. The drop box's position is kept as well.
                this.picDragLeftCoord = this.picDrag.Left;
                this.picDragTopCoord = this.picDrag.Top;
                this.picDropLeftCoord = this.picDrop.Left;
                this.picDropTopCoord = this.picDrop.Top;
                // The drop box stays hidden until a drop succeeds. Its hit test still uses its
                // bounds while it is hidden.
                this.picDrop.Visible = false;
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }

        /// <summary>
        /// Changes the opacity of image.
        /// </summary>
        /// <param name="image">The image.</param>
        /// <param name="opacityvalue">The opacityvalue.</param>
        /// <returns>It returns the bitmap.</returns>
        public static Bitmap ChangeOpacity(Image image, float opacityvalue)
        {
            // The result has the source's pixel size. The caller owns the returned bitmap.
            Bitmap bmp = new Bitmap(image.Width, image.Height);
            Graphics graphics = Graphics.FromImage(bmp);
            ColorMatrix colormatrix = new ColorMatrix();
            // Matrix33 scales alpha, so 0.6 draws every pixel at 60% of its own opacity. The other
            // entries stay at identity, which leaves the colours unchanged.
            colormatrix.Matrix33 = opacityvalue;
            ImageAttributes imgAttribute = new ImageAttributes();
            imgAttribute.SetColorMatrix(colormatrix, ColorMatrixFlag.Default, ColorAdjustType.Bitmap);
            graphics.DrawImage(image, new Rectangle(0, 0, bmp.Width, bmp.Height), 0, 0, image.Width, image.Height, GraphicsUnit.Pixel, imgAttribute);
            graphics.Dispose();

            return bmp;
        }

        /// <summary>
        /// Handles the MouseDown event of the picDrag control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="MouseEventArgs"/> instance containing the event data.</param>
        private void picDrag_MouseDown(object sender, MouseEventArgs e)
        {
            try
            {
                // isDragging is set for any button, but the move and up handlers are attached only
                // on a left press. start is the grab point inside picDrag, in picDrag's own
                // coordinates.
                this.picDrag.BringToFront();
                this.isDragging = true;
                if (e.Button == MouseButtons.Left)
                {
                    this.start = e.Location;
                    this.picDrag.MouseUp += new MouseEventHandler(this.picDrag_MouseUp);
                    this.picDrag.MouseMove += new MouseEventHandler(this.picDrag_MouseMove);
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }

        /// <summary>
        /// Handles the MouseUp event of the picDrag control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="MouseEventArgs"/> instance containing the event data.</param>
        private void picDrag_MouseUp(object sender, MouseEventArgs e)
        {
            try
            {
                // Detaches both handlers first, so that a later press starts a fresh drag.
                this.picDrag.BringToFront();
                this.picDrag.MouseMove -= new MouseEventHandler(this.picDrag_MouseMove);
                this.picDrag.MouseUp -= new MouseEventHandler(this.picDrag_MouseUp);
                // The drop counts when the ball's centre lands in a box that is widened by the
                // factors below. With the designer layout, the drop box is 323..555 wide and
                // 42..222 high. This gives an x range of 290.7..566.1 and a y range of 21..222.
                // The ball starts with its centre at (195, 125), which is outside that range.
                if (this.isDragging)
                {
                    this.isDragging = false;

                    // check if the image is dragged properly inside the drop rectangle, then display success message else display error message
                    if (this.picDrop.Left * 0.90 <= this.picDrag.Left + (this.picDrag.Width / 2) &&
                        this.picDrop.Right * 1.02 >= this.picDrag.Left + (this.picDrag.Width / 2) &&
                        this.picDrop.Top * 0.50 <= this.picDrag.Top + (this.picDrag.Height / 2) &&
                        this.picDrop.Bottom >= this.picDrag.Top + (this.picDrag.Height / 2))
                    {
                        this.picDrop.Image = clsWizardForm.resizeImage(this.imgDrop, new Size(this.picDrop.Width, this.picDrop.Height));

                        // Shifts and enlarges the drop box to show the result. For example, 323 *
                        // 0.65 rounds to 210, and 42 * 0.40 rounds to 17. These factors apply to
                        // the current values, so they compound if this branch runs again.
                        this.picDrop.Left = Convert.ToInt32(this.picDrop.Left * 0.65);
                        this.picDrop.Top = Convert.ToInt32(this.picDrop.Top * 0.40);
                        this.picDrag.Image = null;
                        this.picDrag.Visible = false;
                        this.pnlInner.BackgroundImage = null;
                        this.picDrop.Visible = true;
                        // For example, 232 x 180 becomes 255 x 216.
                        this.picDrop.Size = new Size(Convert.ToInt32(this.picDrop.Width * 1.10), Convert.ToInt32(this.picDrop.Height * 1.20));
                        this.picDrop.BackColor = Color.FromArgb(245, 245, 245);

                        // activate the finish button
                        this.btnFinish.Enabled = true;
                        this.btnFinish.BackColor = Color.SteelBlue;
                        this.btnFinish.ForeColor = Color.White;

                        // set the success message
                        this.lblSuccessMsg.Visible = true;
                        this.lblSuccessMsg.ForeColor = Color.Green;
                        this.lblSuccessMsg.Font = new Font("Arial", 10f, FontStyle.Bold);
                        this.lblSuccessMsg.Text = "Mouse test is successfully completed, please click on 'Finish' button.";
                        // Moves the label right relative to its current position, so 18 * 6.3
                        // rounds to 113.
                        this.lblSuccessMsg.Left = Convert.ToInt32(this.lblSuccessMsg.Left * 6.3);

                        // set green mouse image to the wizard main form
                        wizMain.picMouse.Image = Bitmap.FromFile(clsApplicationSettings.GetApplicationPath() + @"\Resources\mouse-green.png");
                    }
                    else
                    {
                        // Redraws the ball at full opacity and returns it to the saved start
                        // position, so the candidate can try again.
                        this.picDrag.Image = clsWizardForm.resizeImage(this.imgDrop, new Size(this.picDrag.Width, this.picDrag.Height));
                        this.picDrag.Location = new Point(this.picDragLeftCoord, this.picDragTopCoord);
                        this.lblErroMsg.Visible = true;
                        this.lblErroMsg.Text = "Please check the Mouse or contact the System Administrator.";
                        this.lblErroMsg.ForeColor = Color.Red;
                        this.lblErroMsg.BackColor = Color.FromArgb(245, 245, 245);
                        this.lblErroMsg.Font = new Font("Arial", 10f, FontStyle.Bold);

                        // set red mouse image to the wizard main form
                        wizMain.picMouse.Image = Bitmap.FromFile(clsApplicationSettings.GetApplicationPath() + @"\Resources\mouse-red-arrow.png");
                    }
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }

        /// <summary>
        /// Handles the MouseMove event of the picDrag control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="MouseEventArgs"/> instance containing the event data.</param>
        private void picDrag_MouseMove(object sender, MouseEventArgs e)
        {
            try
            {
                if (this.isDragging)
                {
                    // The setting is a percentage, so "60" gives 0.6. Text that is not a number
                    // throws and ends up in the catch.
                    float opacityValue = float.Parse(clsGetSettings.opacityValue) / 100;
                    this.picDrag.Image = ChangeOpacity(clsWizardForm.resizeImage(this.imgDrop, new Size(this.picDrag.Width, this.picDrag.Height)), opacityValue);
                    this.picDrag.BringToFront();
                    // Shifts picDrag by the cursor's offset from the grab point. Because e is
                    // relative to picDrag, the grab point stays under the cursor as the box moves.
                    this.picDrag.Location = new Point((this.picDrag.Location.X - (this.start.X - e.X)), (this.picDrag.Location.Y - (this.start.Y - e.Y)));
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }

        /// <summary>
        /// Handles the Paint event of the picDrop control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="PaintEventArgs"/> instance containing the event data.</param>
        private void picDrop_Paint(object sender, PaintEventArgs e)
        {
            try
            {
                // A pen draws centred on its path. An inset of half the width keeps the full 6 px
                // border inside the control. For a 232 x 180 box, the rectangle is (3, 3, 226,
                // 174).
                int border = 6;
                int offset = border / 2;

                using (Pen pen = new Pen(Color.FromArgb(204, 204, 204), border))
                {
                    e.Graphics.DrawRectangle(pen, new Rectangle(offset, offset, this.picDrop.ClientSize.Width - border, this.picDrop.ClientSize.Height - border));
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }

        /// <summary>
        /// Handles the Load event of the WizardMouseForm control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
        private void WizardMouseForm_Load(object sender, EventArgs e)
        {
            // Fills the host container before the images are sized from the control dimensions.
            this.Dock = DockStyle.Fill;
            this.ActivatingMouseWindow();
        }

        /// <summary>
        /// Handles the Click event of the btnFinish control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
        private void btnFinish_Click(object sender, EventArgs e)
        {
            try
            {
                // Both wizard forms are hidden, not closed, before the main client opens.
                this.Hide();
                wizMain.Hide();
                SBMainForm sbMainForm = new SBMainForm();
                sbMainForm.Show();
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }

        /// <summary>
        /// Handles the Click event of the btnPrevious control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
        private void btnPrevious_Click(object sender, EventArgs e)
        {
            try
            {
                // set gray mouse image to the wizard main form
                wizMain.picMouse.Image = Bitmap.FromFile(clsApplicationSettings.GetApplicationPath() + @"\Resources\mouse-gray.png");
                // Resets this step's image to gray and returns to the keyboard step in a new form
                // instance.
                this.Hide();
                clsWizardForm.ActivatingWizardWindow(new WizardKeyboardForm());
            }
            catch (Exception ex)
            {
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
    }
}
