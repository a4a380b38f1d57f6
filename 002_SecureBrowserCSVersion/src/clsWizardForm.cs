/*
 * Helpers for the wizard screens: one hosts a given form as an MDI child inside the open
 * WizardMainForm's panel, and the other returns a proportionally scaled copy of an image.
 * Activation looks up forms by name in Application.OpenForms, so WizardMainForm has to be open
 * before a wizard page is activated. Any failure during activation shows a generic message box and
 * logs the exception.
 */
using EvidenceRepository;
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace Secure_Browser_CS_Version
{
    public static class clsWizardForm
    {
        /// <summary>
        /// Activating Wizard.
        /// </summary>
        /// <param name="wizardForm">Wizard Form</param>
        public static void ActivatingWizardWindow(System.Windows.Forms.Form wizardForm)
        {
            try
            {
                wizardForm.MdiParent = (WizardMainForm)System.Windows.Forms.Application.OpenForms["WizardMainForm"];

                #region For Terms and Condition wizard form
                // When the terms page is the one being activated and it is already among the open
                // forms, its tmrTerms timer is started before the page is shown.
                if (wizardForm.Name == "WizardTermsandConditions" && System.Windows.Forms.Application.OpenForms["WizardTermsandConditions"] != null)
                {
                    WizardTermsandConditions termsAndConditionForm = (WizardTermsandConditions)System.Windows.Forms.Application.OpenForms["WizardTermsandConditions"];
                    termsAndConditionForm.tmrTerms.Start();
                }
                #endregion


                wizardForm.Show();
                ((WizardMainForm)System.Windows.Forms.Application.OpenForms["WizardMainForm"]).pnlChild.Controls.Add(wizardForm);

            }
            catch (Exception ex)
            {
                System.Windows.Forms.MessageBox.Show("An error is occured. We have logged the error.Please contact support center.");
                ErrorLogging.WriteErrorLog(ex);
            }
        }


        public static Image resizeImage(Image imgToResize, Size size)
        {
            int sourceWidth = imgToResize.Width;
            int sourceHeight = imgToResize.Height;

            float nPercent = 0;
            float nPercentW = 0;
            float nPercentH = 0;

            nPercentW = ((float)size.Width / (float)sourceWidth);
            nPercentH = ((float)size.Height / (float)sourceHeight);

            // The smaller of the two ratios is used so the whole image fits inside the given size
            // with its aspect ratio kept; for example, 800x600 into 400x400 gives ratios 0.5 and
            // 0.667, so 0.5 is used and the result is 400x300.
            if (nPercentH < nPercentW)
            {
                nPercent = nPercentH;
            }
            else
            {
                nPercent = nPercentW;
            }

            int destWidth = (int)(sourceWidth * nPercent);
            int destHeight = (int)(sourceHeight * nPercent);

            // The returned Bitmap is new and is the caller's to dispose; the source image is left
            // untouched.
            Bitmap b = new Bitmap(destWidth, destHeight);
            Graphics g = Graphics.FromImage((Image)b);
            g.InterpolationMode = InterpolationMode.HighQualityBicubic;

            g.DrawImage(imgToResize, 0, 0, destWidth, destHeight);
            g.Dispose();

            return (Image)b;
        }
    }
}
