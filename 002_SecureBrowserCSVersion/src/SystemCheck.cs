/*
 * Runs the pre-exam environment checks (internet speed, clock skew, operating system, RAM, .NET
 * version) synchronously in the constructor. It stores one result row per check in dtItems and
 * mirrors those rows into the grid with an animated placeholder image. When the form loads, it
 * shows the loading form, starts the updater check and launches a background worker. The worker
 * reveals each row's required-level text and a tick or cross image half a second apart, then sets
 * isProceed. Only after that do Proceed and Close respond. Proceed either lists the unmet
 * requirements or hides this form and opens the wizard.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Threading.Tasks;
using System.Windows.Forms;
using System.Threading;
using System.IO;
using Microsoft.Win32;
using System.Management;
using System.Drawing.Imaging;
using System.Reflection;

namespace Secure_Browser_CS_Version
{
    public partial class SystemCheck : Form
    {
        /// <summary>
        /// One row per check with columns ItemsName, RequiredLevel and StatusValue (bool). Row
        /// order matches grid row order, and the background worker and ProceedSystemCheck both rely
        /// on that by indexing rows by position.
        /// </summary>
        DataTable dtItems = new DataTable();
        /// <summary>
        /// Assigned by CheckingWormApproval and passed to the approval check, which receives it
        /// whether or not Connect succeeded.
        /// </summary>
        ManagementScope scope;
        /// <summary>
        /// Filled through the out parameter of clsSystemCheck.getWormApprovalResult.
        /// </summary>
        string MACAddress = string.Empty;
        /// <summary>
        /// A single shared instance, so each hover handler replaces the tip text for its control
        /// instead of creating another tooltip.
        /// </summary>
        ToolTip tooltip = new ToolTip();

        /// <summary>
        /// Stays false until the background worker has filled every row. Both btnProceed_Click and
        /// picCloseBrowser_Click ignore clicks while it is false.
        /// </summary>
        bool isProceed;
        public SystemCheck()
        {
            InitializeComponent();
            // Publishes this form through the Global singleton so other code can reach it.
            Global.Instance.sysCheckForm = this;
            gvListSysCheckAttributes.AllowUserToAddRows = false;
            gvListSysCheckAttributes.BorderStyle = BorderStyle.None;
            try
            {
                // All checks run here on the UI thread during construction, so the form is not
                // created until the network and system checks return.
                LoadResultSysCheckAttributes();
                gvListSysCheckAttributes.DefaultCellStyle.Font = new Font("Microsoft Sans Serif", 8, FontStyle.Regular);
            }
            catch (Exception ex)
            {
                // Universal Error Handling - Displays User Friendly Message.
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                // Universal Error Handling - Writes Error Log In Text File.
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        /// <summary>
        /// Builds dtItems from the check results and lays out the grid. Column 2 is left empty here
        /// so that bgwSysCheck_DoWork can reveal it later.
        /// </summary>
        private void LoadResultSysCheckAttributes()
        {
            try
            {
                // The third value of each data array below is a bool rendered as text
                // ("True"/"False"), which goes into the bool-typed StatusValue column.
                dtItems.Columns.Add("ItemsName");
                dtItems.Columns.Add("RequiredLevel");
                dtItems.Columns.Add("StatusValue", typeof(bool));
                // Animated placeholder shown in every row until its result is revealed.
                // Image.FromFile throws if the file is missing, which lands in the catch below and
                // leaves the image column unadded.
                string GifPath = clsApplicationSettings.GetApplicationPath() + "\\Resources\\new.gif";
                // Four plain columns: 0 holds a "-" bullet, 1 the check name, 2 the required-level
                // text, and 3 the hidden status. The image column added later becomes index 4.
                gvListSysCheckAttributes.ColumnCount = 4;
                gvListSysCheckAttributes.Columns[1].Name = "ItemsNames";
                gvListSysCheckAttributes.Columns[2].Name = "RequiredLevel";
                gvListSysCheckAttributes.Columns[3].Name = "StatusValue";

                //Checking For Internet Availability And Getting Speed
                decimal internetAvailabilitySpeed;
                // Returns whether the speed passed and gives the measured speed, which becomes the
                // row text, e.g. 12.5 becomes "12.5 MBPS Available".
                bool resInternetAvailabilitySpeed = clsSystemCheck.checkingInternetSpeed(out internetAvailabilitySpeed);
                //Checking For Date and Time
                bool resdateTimeSetting = CheckingDateTime();

                //Checking For Operating System Version
                string operatingSystemName = string.Empty;
                // Returns pass/fail and the OS name shown in the row.
                bool resIsOperatingSystemVersionValid = clsSystemCheck.checkingOS(out operatingSystemName);

                //Checking For RAM Availability And Getting Total RAM
                decimal ramAvailability;
                // Returns pass/fail and the total RAM in GB shown in the row.
                bool resIsRAM_ValueValid = clsSystemCheck.checkingRAMAvailability(out ramAvailability);

                //Checking For Dotnet Version
                bool resIsDotnetVersionValid = clsSystemCheck.checkingDotnetVersion();

                // Each entry is name, display text and status text. The names must match the case
                // labels in ProceedSystemCheck exactly, and "Internet Availability" must stay
                // first because its case assigns rather than appends the message.
                List<string[]> data = new List<string[]>() { 
                               new string[] { "Internet Availability", internetAvailabilitySpeed.ToString()+" MBPS Available", resInternetAvailabilitySpeed.ToString() }, 
                               new string[] { "Date and Time", DateTime.Now.ToString(), resdateTimeSetting.ToString() },
                               new string[] { "Operating System", operatingSystemName, resIsOperatingSystemVersionValid.ToString() },                        
                               new string[] { "RAM Availability", ramAvailability.ToString()+" GB RAM Available", resIsRAM_ValueValid.ToString()},
                               new string[] { ".NET Framework Version 4.5 or higher", "Available", resIsDotnetVersionValid.ToString() },
                            };

                // Rows.Add(object[]) fills the three columns in order from each array.
                foreach (string[] s in data)
                {
                    dtItems.Rows.Add(s);
                }
                // Copies only the bullet, name and status into the grid. Column 2 stays blank
                // until the worker sets it.
                for (int i = 0; i < dtItems.Rows.Count; i++)
                {
                    gvListSysCheckAttributes.Rows.Add();

                    gvListSysCheckAttributes.Rows[i].Cells[0].Value = "-";
                    gvListSysCheckAttributes.Rows[i].Cells[1].Value = dtItems.Rows[i]["ItemsName"];
                    gvListSysCheckAttributes.Rows[i].Cells[3].Value = dtItems.Rows[i]["StatusValue"];
                }

                // Every cell in this column starts with the same gif. The worker later swaps each
                // cell's value for a tick or cross bitmap.
                DataGridViewImageColumn dgwImg = new DataGridViewImageColumn();
                Image userImage = Image.FromFile(GifPath);
                dgwImg.Image = userImage;
                dgwImg.HeaderText = "Image";
                dgwImg.Name = "img";
                gvListSysCheckAttributes.Columns.Add(dgwImg);
                // Begin the animation.
                ImageAnimator.Animate(userImage, OnFrameChanged);
                // Status stays in the grid for indexing but is hidden from the user.
                gvListSysCheckAttributes.Columns["StatusValue"].Visible = false;
                gvListSysCheckAttributes.CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal;
                // Widths 8 + 195 + 161 + 1 + 30 total 395, just inside the 398-pixel grid width
                // set in the designer.
                gvListSysCheckAttributes.Columns[0].Width = 8;
                gvListSysCheckAttributes.Columns[1].Width = 195;
                gvListSysCheckAttributes.Columns[2].Width = 161;
                gvListSysCheckAttributes.Columns[3].Width = 1;
                gvListSysCheckAttributes.Columns[4].Width = 30;

                gvListSysCheckAttributes.Columns[0].DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft;
                gvListSysCheckAttributes.Columns[2].DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
                gvListSysCheckAttributes.Columns[3].DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
            }
            catch (Exception ex)
            {
                // Universal Error Handling - Displays User Friendly Message.
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                // Universal Error Handling - Writes Error Log In Text File.
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        /// <summary>
        /// Compare Internet and API Date,Time 
        /// </summary>
        /// <returns></returns>
        private bool CheckingDateTime()
        {
            // Passes if the local clock is within the allowed window of the internet time, or
            // failing that, of the API time.
            bool isSuccess = false;
            try
            {
                // If this call throws, the catch returns false without trying the API time.
                DateTime LocalUTC = clsSystemCheck.getInternetUTCDatetime();

                // The API time is fetched only when this comparison fails.
                isSuccess = ComparingDateTime(LocalUTC);

                //Comparing For API Date And Time
                if (!isSuccess)
                {
                    string APIUTC = clsSystemCheck.getAPIUTCDatetime();

                    // The API returns text, parsed with Convert.ToDateTime using the current
                    // culture. A parse failure is caught and leaves the result false.
                    isSuccess = ComparingDateTime(Convert.ToDateTime(APIUTC));
                }
            }
            catch (Exception ex)
            {
                // Universal Error Handling - Displays User Friendly Message.
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                // Universal Error Handling - Writes Error Log In Text File.
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
            return isSuccess;
        }

        /// <summary>
        /// Compare Internet and API Date,Time 
        /// </summary>
        /// <returns></returns>
        private bool ComparingDateTime(DateTime otherUTC)
        {
            // Returns true when local UTC minus otherUTC, in minutes, lies in the inclusive range
            // from datetimeMinValue to datetimeMaxValue.
            bool isSuccess = false;
            try
            {
                // Positive when the local clock is ahead. Convert.ToDateTime on a DateTime returns
                // it unchanged.
                TimeSpan timeDiff = DateTime.UtcNow - Convert.ToDateTime(otherUTC);

                double diff = timeDiff.TotalMinutes;

                if (diff >= Convert.ToDouble(clsGetSettings.datetimeMinValue) && diff <= Convert.ToDouble(clsGetSettings.datetimeMaxValue))
                {
                    isSuccess = true;
                }
            }
            catch (Exception ex)
            {
                // Universal Error Handling - Displays User Friendly Message.
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                // Universal Error Handling - Writes Error Log In Text File.
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
            return isSuccess;
        }
        /// <summary>
        /// Invalidating the grid raises its Paint event, whose handler calls UpdateFrames so the
        /// next gif frame is drawn.
        /// </summary>
        private void OnFrameChanged(object o, EventArgs e)
        {
            //Force a call to the Paint event handler.
            gvListSysCheckAttributes.Invalidate();
        }
        /// <summary>
        /// Load System Check Atributes based on backend value
        /// </summary>
        private void LoadSysCheckAttributes()
        {
            // Moves the row-by-row reveal off the UI thread so SystemCheck_Load can return while
            // rows appear one at a time.
            try
            {
                BackgroundWorker bgwSysCheck = new BackgroundWorker()
                {
                    WorkerReportsProgress = true
                };
                bgwSysCheck.DoWork += new DoWorkEventHandler(bgwSysCheck_DoWork);
                bgwSysCheck.RunWorkerAsync();
            }
            catch (Exception ex)
            {
                // Universal Error Handling - Displays User Friendly Message.
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                // Universal Error Handling - Writes Error Log In Text File.
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }
        /// <summary>
        /// Connects the management scope, checks for worm approval and gets the MAC address
        /// </summary>
        /// <returns></returns>
        private bool CheckingWormApproval()
        {
            // Connects a WMI scope to the local root\cimv2 namespace with a 3-second timeout, then
            // asks clsSystemCheck for the approval result and the MAC address. The result stays
            // false if anything outside the inner connect block throws.
            bool result = false;
            try
            {
                ManagementPath path;
                ConnectionOptions options = new ConnectionOptions();
                // TimeSpan(0, 0, 0, 3, 0) is 3 seconds. It is set on the options and again on the
                // scope's own options.
                options.Timeout = new TimeSpan(0, 0, 0, 3, 0);
                // The format only inserts the literal, so the path is root\cimv2.
                string machineName = string.Format(@"{0}", "root\\cimv2");
                path = new ManagementPath(machineName);
                scope = new ManagementScope(path, options);
                scope.Options.Timeout = new TimeSpan(0, 0, 0, 3, 0);
                // Connect failures are reported and logged, but execution still falls through to
                // the approval check with the unconnected scope.
                try
                {
                    scope.Connect();
                }
                catch (ManagementException ex)
                {
                    // Universal Error Handling - Displays User Friendly Message.
                    MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                    // Universal Error Handling - Writes Error Log In Text File.
                    EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
                }
                catch (System.Runtime.InteropServices.COMException ex)
                {
                    // Universal Error Handling - Displays User Friendly Message.
                    MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                    // Universal Error Handling - Writes Error Log In Text File.
                    EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
                }
                catch (UnauthorizedAccessException ex)
                {
                    // Universal Error Handling - Displays User Friendly Message.
                    MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                    // Universal Error Handling - Writes Error Log In Text File.
                    EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
                }

                //Check For Worm Approval
                result = clsSystemCheck.getWormApprovalResult(scope, out MACAddress);
            }
            catch (Exception ex)
            {
                // Universal Error Handling - Displays User Friendly Message.
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                // Universal Error Handling - Writes Error Log In Text File.
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
            return result;

        }
        /// <summary>
        /// When all System check are true then only proceed
        /// </summary>
        private void ProceedSystemCheck()
        {
            // Builds a numbered list of every failed check in dtItems row order. Example: if OS
            // and RAM fail, the text is "1. Operating System must be Windows …" followed by "2.
            // Required RAM is 2.15 GB.", each separated by blank lines.
            try
            {
                string _SysCheck = "";
                int count = 0;

                for (int i = 0; i < dtItems.Rows.Count; i++)
                {
                    // StatusValue is the stored bool. Only failed rows add a message.
                    if (!Convert.ToBoolean(dtItems.Rows[i]["StatusValue"]))
                    {
                        switch (dtItems.Rows[i]["ItemsName"].ToString())
                        {
                            case "Internet Availability":
                                count = count + 1;
                                // Assigns instead of appending, which is only correct while this
                                // row is the first one processed.
                                _SysCheck = count.ToString() + ". Your Internet connection requires " + clsGetSettings.requiredInternetSpeed + " Mbps. \n\n";
                                break;
                            case "Date and Time":
                                count = count + 1;
                                _SysCheck = _SysCheck + count.ToString() + ". Your System Date and time is invalid. \n\n";
                                break;
                            case "Operating System":
                                count = count + 1;
                                _SysCheck = _SysCheck + count.ToString() + ". Operating System must be Windows " + clsGetSettings.requiredOSVersion + " or its higher version. \n\n";
                                break;
                            case "RAM Availability":
                                count = count + 1;
                                _SysCheck = _SysCheck + count.ToString() + ". Required RAM is 2.15 GB. \n\n";
                                break;
                            case ".NET Framework Version 4.5 or higher":
                                count = count + 1;
                                _SysCheck = _SysCheck + count.ToString() + ". .NET Framework Version should be 4.5 or its higher version. \n\n";
                                break;
                        }
                    }
                }
                // An empty string means every status was true.
                if (_SysCheck != "")
                {
                    MessageBox.Show("Please meet the following requirements : \n\n\n" + _SysCheck);
                }
                else
                {
                    // The form is hidden, not closed, before the wizard opens.
                    this.Hide();
                    WizardMainForm frmWizard = new WizardMainForm();
                    frmWizard.Show();
                }
            }
            catch (Exception ex)
            {
                // Universal Error Handling - Displays User Friendly Message.
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                // Universal Error Handling - Writes Error Log In Text File.
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }

        private void SystemCheck_Load(object sender, EventArgs e)
        {
            try
            {
                // Shows the loading form from a task, marshalled back to the UI thread, with this
                // form as its owner.
                Task.Factory.StartNew(() =>
               {
                   this.InvokeOnUiThreadIfRequired(() =>
                   {
                       frmloading.Instance.lblHeader.Text = "Please Wait..";
                       frmloading.Instance.lblMsg.Text = "Checking for application update.";
                       frmloading.Instance.Show(this);
                   });
               });
                // Checking for Exam Client Update
                UpdaterDotNET.AutoUpdater.assembly = Assembly.GetExecutingAssembly();

                // Subscribed before Start so the update result arrives in
                // AutoUpdaterOnCheckForUpdateEvent_ForLocalInstance.
                UpdaterDotNET.AutoUpdater.CheckForUpdateEvent +=
                new UpdaterDotNET.AutoUpdater.CheckForUpdateEventHandler(AutoUpdaterOnCheckForUpdateEvent_ForLocalInstance);
                // The first argument is the configured OESURL with "examClient/get" appended, and
                // the second is the OESURL itself.
                UpdaterDotNET.AutoUpdater.Start(ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.OESURL) + "examClient/get", ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.OESURL));

                //Re-centering the form when the display settings change
                Microsoft.Win32.SystemEvents.DisplaySettingsChanged += new EventHandler(SystemEvents_DisplaySettingsChanged);
                // Starts the background reveal. Load continues without waiting for it.
                LoadSysCheckAttributes();
                // Clears the highlight on the first cell. A null CurrentCell throws here and skips
                // the DoubleBuffered step below, ending in the catch.
                gvListSysCheckAttributes.CurrentCell.Selected = false;
                // This part is using reflection to enable the DoubleBuffered property on the control - under normal circumstances, 
                // you wouldn't be able to set this property
                gvListSysCheckAttributes.GetType().GetProperty("DoubleBuffered", BindingFlags.Instance | BindingFlags.NonPublic).SetValue(gvListSysCheckAttributes, true, null);


            }
            catch (Exception ex)
            {
                // Universal Error Handling - Displays User Friendly Message.
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                // Universal Error Handling - Writes Error Log In Text File.
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }

        /// <summary>
        /// Handles three outcomes. If an update is available, it hides this form and the loading
        /// form, sets Global.appCloseFlg and downloads. If there is no update, it only hides the
        /// loading form. If args are null, it shows error 404 and sets the close flag.
        /// </summary>
        private void AutoUpdaterOnCheckForUpdateEvent_ForLocalInstance(UpdaterDotNET.UpdateInfoEventArgs args)
        {
            try
            {

                if (args != null)
                {
                    if (args.IsUpdateAvailable)
                    {
                        // UI changes are marshalled because this handler may be raised off the UI
                        // thread.
                        this.InvokeOnUiThreadIfRequired(() =>
                        {
                            this.Visible = false;
                            frmloading.Instance.Hide();
                            Global.Instance.appCloseFlg = true;
                        });
                        UpdaterDotNET.AutoUpdater.DownloadUpdate();
                    }
                    else
                    {
                        this.InvokeOnUiThreadIfRequired(() =>
                        {
                            //Close update progress model.
                            frmloading.Instance.Hide();
                        });
                    }
                }
                else
                {
                    // Error occured while checkin update - Sharing update progress status to UI thread.
                    this.InvokeOnUiThreadIfRequired(() =>
                    {
                        // The user must dismiss this owned box before the loading form hides and
                        // the close flag is set.
                        MessageBox.Show(this, "Error Code: 404 An error occured while checking update. Exam Client will be closed after clicking Ok button.", "", MessageBoxButtons.OK);
                        frmloading.Instance.Hide();
                        Global.Instance.appCloseFlg = true;
                    });
                }
            }
            catch (Exception ex)
            {
                // Universal Error Handling - Writes Error Log In Text File.
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
                // Error occured while checkin update - Sharing update progress status to UI thread.
                this.InvokeOnUiThreadIfRequired(() =>
                {
                    // Same shutdown path as the null-args case, under code 500, after the
                    // exception is logged.
                    MessageBox.Show(this, "Error Code: 500 An error occured while checking update. Exam Client will be closed after clicking Ok button.", "", MessageBoxButtons.OK);
                    frmloading.Instance.Hide();
                    Global.Instance.appCloseFlg = true;
                });
            }
        }
        private void SystemEvents_DisplaySettingsChanged(object sender, EventArgs e)
        {
            // Keeps the borderless form centred after a resolution or monitor change.
            CenterToScreen();
        }
        private void btnProceed_Click(object sender, EventArgs e)
        {
            // Clicks before the reveal finishes do nothing.
            if (isProceed)
            {
                ProceedSystemCheck();
            }
        }
        /// <summary>
        /// Shows the required level and the result image of each system check attribute.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void bgwSysCheck_DoWork(object sender, DoWorkEventArgs e)
        {
            // Runs on a worker thread. Each row's update is marshalled to the UI, then the loop
            // pauses 500 ms, so 5 rows take about 2.5 seconds before isProceed becomes true.
            try
            {
                if (gvListSysCheckAttributes.Rows.Count > 0)
                {
                    for (int i = 0; i < (gvListSysCheckAttributes.Rows.Count); i++)
                    {
                        // The for-loop variable is shared across iterations, so each closure
                        // captures its own copy of the index.
                        int row = i;
                        this.InvokeOnUiThreadIfRequired(() =>
                        {
                            // Reveals the display text stored in the RequiredLevel column, e.g. "4
                            // GB RAM Available".
                            gvListSysCheckAttributes.Rows[row].Cells[2].Value = dtItems.Rows[row]["RequiredLevel"].ToString();

                            // Column 2 of dtItems is StatusValue. It picks the tick or cross
                            // image.
                            if (Convert.ToBoolean(dtItems.Rows[row][2]))
                            {
                                // A new bitmap is loaded from the Resources folder for each row
                                // and replaces the animated gif in image column 4.
                                Bitmap tick = new Bitmap(clsApplicationSettings.GetApplicationPath() + "\\Resources\\newtick.png");
                                ((DataGridViewImageCell)gvListSysCheckAttributes.Rows[row].Cells[4]).Value = tick;
                            }
                            else
                            {
                                Bitmap cross = new Bitmap(clsApplicationSettings.GetApplicationPath() + "\\Resources\\newcross.png");
                                ((DataGridViewImageCell)gvListSysCheckAttributes.Rows[row].Cells[4]).Value = cross;
                            }
                        });
                        Thread.Sleep(500);
                    }
                    // Set only when the grid has rows. With none, Proceed and Close stay inert.
                    isProceed = true;
                }
            }
            catch (Exception ex)
            {
                // Universal Error Handling - Displays User Friendly Message.
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                // Universal Error Handling - Writes Error Log In Text File.
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }

        private void btnProceed_MouseHover(object sender, EventArgs e)
        {
            tooltip.SetToolTip(btnProceed, "Proceed");
        }

        /// <summary>
        /// Ignored until the reveal finishes. It then disables this form and opens the exit dialog,
        /// telling it which page opened it through a static field.
        /// </summary>
        private void picCloseBrowser_Click(object sender, EventArgs e)
        {
            if (isProceed)
            {
                this.Enabled = false;
                ExitForm frmExit = new ExitForm();
                // Set after construction but before Show, so the exit form sees this value when it
                // is displayed.
                ExitForm.openedPage = "SystemCheck";
                frmExit.Show();
            }
        }

        private void picCloseBrowser_MouseHover(object sender, EventArgs e)
        {
            tooltip.SetToolTip(picCloseBrowser, "Close");
            // Highlights the close button's panel while hovered. MouseLeave restores SteelBlue,
            // the header colour.
            pnlClose.BackColor = Color.Maroon;
        }
        /// <summary>
        /// When the heading is disabled, WinForms would grey its text. This draws a temporary white
        /// label into a bitmap and paints that over the label instead.
        /// </summary>
        private void lblMainHead_Paint(object sender, PaintEventArgs e)
        {
            try
            {
                if (!lblMainHead.Enabled)
                {
                    using (Label t = new Label())
                    {
                        // The bitmap is sized to the whole form but only the label's client
                        // rectangle is drawn into it. Both objects are disposed after drawing.
                        using (Bitmap b = new Bitmap(this.Width, this.Height))
                        {
                            t.BackColor = lblMainHead.BackColor;
                            t.AutoSize = lblMainHead.AutoSize;
                            t.Size = lblMainHead.Size;
                            t.Text = lblMainHead.Text;
                            t.Font = lblMainHead.Font;
                            t.ForeColor = Color.White;
                            t.DrawToBitmap(b, t.ClientRectangle);
                            e.Graphics.DrawImage(b, Point.Empty);
                        }
                    }
                }
                else
                    base.OnPaint(e);
            }
            catch (Exception ex)
            {
                // Universal Error Handling - Displays User Friendly Message.
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                // Universal Error Handling - Writes Error Log In Text File.
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }

        /// <summary>
        /// Same white-text rendering as lblMainHead_Paint, but for the disabled button, with the
        /// text centred.
        /// </summary>
        private void btnProceed_Paint(object sender, PaintEventArgs e)
        {
            try
            {
                if (!btnProceed.Enabled)
                {
                    using (Label t = new Label())
                    {
                        using (Bitmap b = new Bitmap(this.Width, this.Height))
                        {
                            t.BackColor = btnProceed.BackColor;
                            t.Location = btnProceed.Location;
                            t.Size = btnProceed.Size;
                            t.Text = btnProceed.Text;
                            t.Font = btnProceed.Font;
                            t.TextAlign = ContentAlignment.MiddleCenter;
                            t.ForeColor = Color.White;
                            t.DrawToBitmap(b, t.ClientRectangle);
                            e.Graphics.DrawImage(b, Point.Empty);
                        }
                    }
                }
                else
                    base.OnPaint(e);
            }
            catch (Exception ex)
            {
                // Universal Error Handling - Displays User Friendly Message.
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                // Universal Error Handling - Writes Error Log In Text File.
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }

        private void picCloseBrowser_MouseLeave(object sender, EventArgs e)
        {
            pnlClose.BackColor = Color.SteelBlue;
        }
        /// <summary>
        /// Advances every animated image registered with ImageAnimator so the placeholder gif shows
        /// its current frame.
        /// </summary>
        private void gvListSysCheckAttributes_Paint(object sender, PaintEventArgs e)
        {
            ImageAnimator.UpdateFrames();
        }

        private void lblCopyright_Paint(object sender, PaintEventArgs e)
        {
            try
            {
                if (!lblCopyright.Enabled)
                {
                    using (Label t = new Label())
                    {
                        using (Bitmap b = new Bitmap(this.Width, this.Height))
                        {
                            t.BackColor = lblCopyright.BackColor;
                            t.AutoSize = lblCopyright.AutoSize;
                            t.Size = lblCopyright.Size;
                            t.Text = lblCopyright.Text;
                            t.Font = lblCopyright.Font;
                            t.ForeColor = Color.White;
                            t.DrawToBitmap(b, t.ClientRectangle);
                            e.Graphics.DrawImage(b, Point.Empty);
                        }
                    }
                }
                else
                    base.OnPaint(e);
            }
            catch (Exception ex)
            {
                // Universal Error Handling - Displays User Friendly Message.
                MessageBox.Show("An error is occured.We have logged the error.Please contact support center.");
                // Universal Error Handling - Writes Error Log In Text File.
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
        }

        /// <summary>
        /// On every cell paint, it resizes all rows from the grid height. With the designer height
        /// of 188, a non-zero isWormApprovalRequired gives 188 / 6.2 ≈ 30.3, rounded to 30 (room
        /// for six rows), otherwise 188 / 5.2 ≈ 36.2, rounded to 36. Five rows of 36 total 180,
        /// which fits in 188.
        /// </summary>
        private void gvListSysCheckAttributes_CellPainting(object sender, DataGridViewCellPaintingEventArgs e)
        {

            foreach (DataGridViewRow r in gvListSysCheckAttributes.Rows)
            {

                // The setting is converted to a 16-bit number first, so any non-zero value counts
                // as required.
                if (Convert.ToBoolean(Convert.ToInt16(clsGetSettings.isWormApprovalRequired)))
                {
                    r.MinimumHeight = Convert.ToInt32(gvListSysCheckAttributes.Height / 6.2);
                }
                else
                {
                    r.MinimumHeight = Convert.ToInt32(gvListSysCheckAttributes.Height / 5.2);
                }
            }
        }

    }
}
