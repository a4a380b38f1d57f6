/*
 * Places a borderless, topmost question strip along the bottom of the exam window and lets the
 * candidate enlarge it to 200 pixels, shrink it back and change the question font size. The Load
 * handler sizes the strip from the exam-form height and width given to the constructor, records
 * the collapsed height, top and panel height, and fills the question boxes by
 * modDeclarations.g_strLanguage and g_strLanguage_Multi. Both expand handlers switch on
 * cmdExpand.Tag between "UP" and "DN" and restore the collapsed layout from the values recorded in
 * Load. With Arabic and g_strLanguage_Multi "T", the second box rtxtQuestion1 also shows the
 * question.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Drawing;
using System.Windows.Forms;

namespace PracticalOES
{
    public partial class frmPRQuestionFooter
    {
        /// <summary>
        /// Runs once, when the form loads. It must run before either expand handler, because
        /// collapsing reads intTop, intHeight and intPanelQuestionHeight, which only this method
        /// sets.
        /// </summary>
        private void frmPRQuestionFooter_Load(object sender, EventArgs e)
        {
            // Docks the strip to the bottom edge. For example, an exam form height of 768 and a
            // strip height of 44 give Top = 724.
            Top = intExamFormHeight - Height;
            Left = 0;
            Width = intExamFormWidth;
            // The expand handlers read this tag, so the strip starts in the collapsed "UP" state.
            cmdExpand.Tag = "UP";
            cboFontSize.Font = new Font("Tahoma", 10.0f, FontStyle.Bold);
            // Index 2 is "12". Setting the index raises SelectedIndexChanged, so
            // cboFontSize_SelectedIndexChanged runs here, before the collapsed sizes below are
            // recorded.
            cboFontSize.SelectedIndex = 2;
            // These three values are the collapsed layout that the "DN" branches restore.
            intHeight = Height;
            intTop = Top;
            intPanelQuestionHeight = pnlQuestionTextEng.Height;
            // Leaves room for the title label and the font and expand panel on the right. For
            // example, Width 1024 and label width 71 give 1024 - 71 - 120 = 833.
            rtxtQuestion.Width = (int)Math.Round(Width - lblQstTitle.Width - 120.0);
            // Arabic with an empty g_strLanguage_Multi widens the box to Width - label - 10, which
            // is 943 for the example above.
            if (Operators.CompareString(modDeclarations.g_strLanguage, "Arabic", false) == 0 & Operators.CompareString(modDeclarations.g_strLanguage_Multi, "", false) == 0)
                rtxtQuestion.Width = (int)Math.Round(Width - lblQstTitle.Width - 10.0);
            // Only English, Marathi, Hindi and the two Arabic cases fill rtxtQuestion. For any
            // other language, no branch sets its text.
            if (Operators.CompareString(modDeclarations.g_strLanguage, "English", false) == 0 | Operators.CompareString(modDeclarations.g_strLanguage, "Marathi", false) == 0 | Operators.CompareString(modDeclarations.g_strLanguage, "Hindi", false) == 0)
            {
                rtxtQuestion.Text = strQuestionText.Trim();
                rtxtQuestion.Font = new Font("Tahoma", 12.0f);
                lblQstTitle1.Visible = false;
                cboFontSize1.Visible = false;
                cmdExpand1.Visible = false;
                rtxtQuestion1.Visible = false;
            }
            else if (Operators.CompareString(modDeclarations.g_strLanguage, "Arabic", false) == 0 & Operators.CompareString(modDeclarations.g_strLanguage_Multi, "", false) == 0)
            {
                rtxtQuestion.Text = strQuestionText.ToString().Trim();
                // Right-to-left reading order for the single Arabic box.
                rtxtQuestion.RightToLeft = RightToLeft.Yes;
                rtxtQuestion1.Visible = false;
                cmdExpand1.Visible = false;
                cboFontSize1.Visible = false;
                Panel2.Visible = false;
            }
            else if (Operators.CompareString(modDeclarations.g_strLanguage, "Arabic", false) == 0 & Operators.CompareString(modDeclarations.g_strLanguage_Multi, "T", false) == 0)
            {
                rtxtQuestion.Text = strQuestionText.ToString().Trim();
                // Arabic with g_strLanguage_Multi "T" uses a margin of 105 instead of 120, so 848
                // for a width of 1024.
                rtxtQuestion.Width = (int)Math.Round(Width - lblQstTitle.Width - 105.0);
                rtxtQuestion.RightToLeft = RightToLeft.Yes;
                rtxtQuestion.SelectionAlignment = HorizontalAlignment.Right;
                rtxtQuestion1.Text = strQuestionText.ToString().Trim();
                rtxtQuestion1.RightToLeft = RightToLeft.Yes;
                rtxtQuestion1.SelectionAlignment = HorizontalAlignment.Right;
                // RightMargin is the wrap width in pixels. Lines wrap at 920 px, or at the box's
                // client width when the box is narrower.
                rtxtQuestion.RightMargin = Math.Min(920, rtxtQuestion.ClientSize.Width);
                // Arabic with g_strLanguage_Multi "T" shows the same text in rtxtQuestion1 as
                // well.
                rtxtQuestion1.Visible = true;
                cmdExpand1.Visible = false;
            }
        }

        /// <summary>
        /// Toggles between the 200-pixel expanded strip and the collapsed size recorded in Load.
        /// The tag decides the direction.
        /// </summary>
        private void cmdExpand_Click(object sender, EventArgs e)
        {
            if (cmdExpand.Tag == "UP")
            {
                cmdExpand.Tag = "DN";
                cmdExpand.BackgroundImage = PracticalOES.My.Resources.Resources.down;
                // After the height changes, the strip is moved up so its bottom stays on the exam
                // form's bottom edge. For example, 768 - 200 = 568.
                Size = new Size(Width, 200);
                Top = intExamFormHeight - Height;
                // The question panel fills the new height minus 8, so 192.
                pnlQuestionTextEng.Height = (int)Math.Round(Height - 8.0);
                if (Operators.CompareString(modDeclarations.g_strLanguage, "English", false) == 0 | Operators.CompareString(modDeclarations.g_strLanguage, "Marathi", false) == 0 | Operators.CompareString(modDeclarations.g_strLanguage, "Hindi", false) == 0)
                {
                    rtxtQuestion.Text = strQuestionText.ToString().Trim();
                    cmdExpand1.Visible = false;
                    rtxtQuestion1.Visible = false;
                    Panel2.Visible = false;
                }
                else if (Operators.CompareString(modDeclarations.g_strLanguage, "Arabic", false) == 0 & Operators.CompareString(modDeclarations.g_strLanguage_Multi, "", false) == 0)
                {
                    // Conversions.ToInteger throws if the combo text is not numeric. The combo box
                    // is editable, so typed text reaches this call too.
                    rtxtQuestion.Font = new Font("Tahoma", Conversions.ToInteger(cboFontSize.Text));
                    rtxtQuestion.Width = (int)Math.Round(Width - lblQstTitle.Width - 120.0);
                    rtxtQuestion.Text = strQuestionText.ToString().Trim();
                    rtxtQuestion.RightToLeft = RightToLeft.Yes;
                    rtxtQuestion1.Visible = false;
                    cmdExpand1.Visible = false;
                    cboFontSize1.Visible = false;
                    Panel2.Visible = false;
                }
                else if (Operators.CompareString(modDeclarations.g_strLanguage, "Arabic", false) == 0 & Operators.CompareString(modDeclarations.g_strLanguage_Multi, "T", false) == 0)
                {
                    rtxtQuestion.Text = strQuestionText.ToString().Trim();
                    rtxtQuestion.RightToLeft = RightToLeft.Yes;
                    rtxtQuestion1.RightToLeft = RightToLeft.Yes;
                    rtxtQuestion.SelectionAlignment = HorizontalAlignment.Right;
                    rtxtQuestion1.SelectionAlignment = HorizontalAlignment.Right;
                    rtxtQuestion1.Text = strQuestionText.ToString().Trim();
                    rtxtQuestion.Width = (int)Math.Round(Width - lblQstTitle.Width - 105.0);
                    rtxtQuestion1.Visible = true;
                    cmdExpand1.Visible = false;
                }
            }
            else if (cmdExpand.Tag == "DN")
            {
                // Restores the top, size and panel height from Load. The order matters: Top comes
                // from intTop, not from a new height calculation.
                cmdExpand.Tag = "UP";
                cmdExpand.BackgroundImage = PracticalOES.My.Resources.Resources.Up;
                BackColor = Color.Maroon;
                Top = intTop;
                Size = new Size(Width, intHeight);
                pnlQuestionTextEng.Height = intPanelQuestionHeight;
                // This branch sets the untrimmed question text. The Arabic "T" case below replaces
                // it with the trimmed text.
                rtxtQuestion.Text = strQuestionText;
                rtxtQuestion1.Visible = false;
                rtxtQuestion.Width = (int)Math.Round(Width - lblQstTitle.Width - 120.0);
                if (Operators.CompareString(modDeclarations.g_strLanguage, "Arabic", false) == 0 & Operators.CompareString(modDeclarations.g_strLanguage_Multi, "T", false) == 0)
                {
                    rtxtQuestion.Text = strQuestionText.ToString().Trim();
                    rtxtQuestion.Width = (int)Math.Round(Width - lblQstTitle.Width - 105.0);
                    rtxtQuestion1.Text = strQuestionText.ToString().Trim();
                    rtxtQuestion1.Visible = true;
                }
            }
        }

        /// <summary>
        /// Applies the selected size in Tahoma to rtxtQuestion and sets its width with the same
        /// margins Load uses.
        /// </summary>
        private void cboFontSize_SelectedIndexChanged(object sender, EventArgs e)
        {
            rtxtQuestion.Font = new Font("Tahoma", Conversions.ToInteger(cboFontSize.Text));
            // Covers Arabic with any g_strLanguage_Multi other than "T", including an empty one,
            // so the width here is 120 less where Load used 10.
            if (Operators.CompareString(modDeclarations.g_strLanguage, "Arabic", false) == 0 & Operators.CompareString(modDeclarations.g_strLanguage_Multi, "T", false) != 0)
                rtxtQuestion.Width = (int)Math.Round(Width - lblQstTitle.Width - 120.0);
            else if ((Operators.CompareString(modDeclarations.g_strLanguage, "English", false) == 0 | Operators.CompareString(modDeclarations.g_strLanguage, "Marathi", false) == 0 | Operators.CompareString(modDeclarations.g_strLanguage, "Hindi", false) == 0) & Operators.CompareString(modDeclarations.g_strLanguage_Multi, "T", false) != 0)
                rtxtQuestion.Width = (int)Math.Round(Width - lblQstTitle.Width - 120.0);
            else if (Operators.CompareString(modDeclarations.g_strLanguage, "Arabic", false) == 0 & Operators.CompareString(modDeclarations.g_strLanguage_Multi, "T", false) == 0)
                rtxtQuestion.Width = (int)Math.Round(Width - lblQstTitle.Width - 105.0);
            // Hides the secondary controls first. Only Arabic with g_strLanguage_Multi "T" shows
            // rtxtQuestion1 again below.
            cmdExpand1.Visible = false;
            rtxtQuestion1.Visible = false;
            cboFontSize1.Visible = false;
            if (Operators.CompareString(modDeclarations.g_strLanguage, "Arabic", false) == 0 & Operators.CompareString(modDeclarations.g_strLanguage_Multi, "T", false) == 0)
            {
                // In that mode, the main combo box sets the font of both boxes.
                rtxtQuestion1.Font = new Font("Tahoma", Conversions.ToInteger(cboFontSize.Text));
                rtxtQuestion.SelectionAlignment = HorizontalAlignment.Right;
                rtxtQuestion1.SelectionAlignment = HorizontalAlignment.Right;
                rtxtQuestion1.Visible = true;
                cmdExpand1.Visible = false;
            }
        }

        private void cboFontSize1_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Changes only the second box. Non-numeric text throws here as well.
            rtxtQuestion1.Font = new Font("Tahoma", Conversions.ToInteger(cboFontSize1.Text));
        }

        /// <summary>
        /// Reads and writes cmdExpand.Tag, not a tag of its own, so both buttons move one shared
        /// expanded or collapsed state.
        /// </summary>
        private void cmdExpand1_Click(object sender, EventArgs e)
        {
            if (cmdExpand.Tag == "UP")
            {
                cmdExpand.Tag = "DN";
                cmdExpand.BackgroundImage = PracticalOES.My.Resources.Resources.down;
                Size = new Size(Width, 200);
                Top = intExamFormHeight - Height;
                pnlQuestionTextEng.Height = (int)Math.Round(Height - 8.0);
                if (Operators.CompareString(modDeclarations.g_strLanguage, "English", false) == 0 | Operators.CompareString(modDeclarations.g_strLanguage, "Marathi", false) == 0 | Operators.CompareString(modDeclarations.g_strLanguage, "Hindi", false) == 0)
                    rtxtQuestion1.Visible = false;
                else if (Operators.CompareString(modDeclarations.g_strLanguage, "Arabic", false) == 0 & Operators.CompareString(modDeclarations.g_strLanguage_Multi, "", false) == 0)
                    rtxtQuestion1.Visible = false;
                else if (Operators.CompareString(modDeclarations.g_strLanguage, "Arabic", false) == 0 & Operators.CompareString(modDeclarations.g_strLanguage_Multi, "T", false) == 0)
                    rtxtQuestion1.Text = strQuestionText.Trim();
            }
            else if (cmdExpand.Tag == "DN")
            {
                cmdExpand.Tag = "UP";
                cmdExpand.BackgroundImage = PracticalOES.My.Resources.Resources.Up;
                BackColor = Color.Maroon;
                Top = intTop;
                Size = new Size(Width, intHeight);
                pnlQuestionTextEng.Height = intPanelQuestionHeight;
                // Collapsing resets the second box to the untrimmed question text.
                rtxtQuestion1.Text = strQuestionText;
            }
        }
    }
}
