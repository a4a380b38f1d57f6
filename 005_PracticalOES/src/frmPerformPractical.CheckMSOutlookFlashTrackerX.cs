/*
 * Grades a candidate's practical answer for three kinds of task and shows the form's labels in the
 * chosen language. CheckMSOutlook takes a DataSet from practicalOESService, rebuilds each expected
 * answer's parameter string and compares the expected value with the result of the matching
 * objMSOutlook call. CheckFlash reads a single integer from objFlash, and CheckTrackerX compares
 * the steps in a JSON attempt file with the steps in the item's setup. All three checkers report
 * through the shared field blAnswerStatus, and CheckMSOutlook only ever sets it to false, so its
 * verdict also depends on the value the field held before the call.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Threading;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using PracticalOESServiceLayer;
using static PracticalOES.modDeclarations;

namespace PracticalOES
{
    public partial class frmPerformPractical : Form
    {

        /// <summary>
        /// Tables in the returned DataSet are addressed by index: 0 supplies the item language id,
        /// 3 the expected answers, 1 the function setup, 2 each function's parameter list and 4 the
        /// parameter values per answer. Checking stops at the first mismatch. Any exception is
        /// reported in a message box and counts as a wrong answer.
        /// </summary>
        private void CheckMSOutlook()
        {
            DataSet ds;
            string strParams;
            DataTable dtPractical;
            DataView dvAnswer;
            // The three views start as null so the cleanup after the loop can use ?.Dispose()
            // safely when the answer table has no rows and the loop never assigns them.
            DataView dvTemp = null;
            DataView dvParameter = null;
            DataView dvFunction = null;
            try
            {
                strParams = "";
                // The same item identifiers used elsewhere on the form select the answer data.
                // Every later step reads this DataSet by table position, not by table name.
                ds = practicalOESService.checkPracticalAnswer(oesAppUrl, ceid, candidateExamItemID, itemID, itemLanguageID);
                // When table 0 is empty, no answers are checked, blAnswerStatus keeps its incoming
                // value, and only ds is disposed.
                if (ds.Tables[0].Rows.Count > 0)
                {
                    // Application
                    dtPractical = ds.Tables[3];
                    dvAnswer = dtPractical.DefaultView;
                    // The filter is built by string concatenation and the value has no quotes, so
                    // the filter expression reads it as a number, not as a string literal.
                    dvAnswer.RowFilter = "FKITEMLANGUAGEID=" + ds.Tables[0].Rows[0]["FKITEMLANGUAGEID"];
                    // The sort decides the order in which answers, and therefore objMSOutlook
                    // calls, are evaluated. This matters because the loop stops at the first
                    // mismatch.
                    dvAnswer.Sort = "ANSWER_CODE";
                    dtPractical = dvAnswer.ToTable();
                    // The loop indexes dtPractical.Rows directly. It holds a copy of the rows of
                    // the filtered and sorted dvAnswer view, in that order.
                    var loopTo = Conversions.ToInteger(dtPractical.Rows.Count - 1);
                    // check for the practical
                    for (int i = 0, loopTo1 = loopTo; i <= loopTo1; i++)
                    {
                        // The string is cleared for each answer so that parameter values from one
                        // answer are never carried into the next answer's call.
                        strParams = "";

                        // Get the practical ANSWER SETUP from PRACTICAL_TEST_PACK
                        dvTemp = ds.Tables[1].AsDataView();
                        // Only dvTemp[0] is read afterwards, so if several setup rows share a
                        // FUNCTION_CODE, the first one in view order supplies Function_Name. If no
                        // setup row matches, dvTemp[0] throws and control goes to the catch block.
                        dvTemp.RowFilter = "FUNCTION_CODE=" + dtPractical.Rows[i]["FUNCTION_CODE"];

                        // Get the parameters for the function
                        dvParameter = ds.Tables[2].AsDataView();
                        // This uses the FUNCTION_CODE from the setup row, which equals the
                        // answer's own code because of the filter above.
                        dvParameter.RowFilter = "FUNCTION_CODE=" + dvTemp[0]["FUNCTION_CODE"];
                        // Sorting by SERIALNO and then PARAMETER_CODE fixes each value's position
                        // in the comma-separated strParams that the objMSOutlook method receives.
                        dvParameter.Sort = "SERIALNO, PARAMETER_CODE";
                        // With zero parameters the inner loop does not run, and the function is
                        // called with an empty string.
                        var loopTo2 = Conversions.ToInteger(dvParameter.Count - 1);

                        // get the parameter values for a practical function
                        for (int j = 0, loopTo3 = loopTo2; j <= loopTo3; j++)
                        {
                            // A fresh view over table 4 is taken for each parameter, so earlier
                            // filters do not carry over.
                            dvFunction = ds.Tables[4].AsDataView();
                            // All four keys are needed: the same parameter can have different
                            // values for different answers, languages and functions.
                            dvFunction.RowFilter = "FUNCTION_CODE=" + dtPractical.Rows[i]["FUNCTION_CODE"] + " and FKITEMLANGUAGEID=" + dtPractical.Rows[i]["FKITEMLANGUAGEID"] + " and ANSWER_CODE=" + dtPractical.Rows[i]["ANSWER_CODE"] + " and PARAMETER_CODE=" + dvParameter[j]["PARAMETER_CODE"];
                            // A parameter with no value row is skipped entirely, leaving no empty
                            // slot, so later values move left. For example, parameters P1, P2 and
                            // P3 where only P1="Inbox" and P3="5" have rows give "Inbox,5". The
                            // first value found gets no leading comma.
                            if (dvFunction.Count > 0)
                                strParams = Conversions.ToString(Interaction.IIf(strParams == "", RuntimeHelpers.GetObjectValue(dvFunction[0]["PARAMETER_VALUE"]), RuntimeHelpers.GetObjectValue(Operators.ConcatenateObject(strParams + ",", dvFunction[0]["PARAMETER_VALUE"]))));
                        }

                        // check for total contact
                        if (Operators.ConditionalCompareObjectEqual(dvTemp[0]["Function_Name"], "TotalContacts", false))
                        {
                            // Check for answer status
                            if (Conversions.ToBoolean(Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(Information.IsDBNull(dtPractical.Rows[i]["Answer_Value"]) || IsDBNull(Conversions.ToString(dtPractical.Rows[i]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtPractical.Rows[i]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSOutlook.TotalContacts(strParams))), false)))
                            {
                                // The expected Answer_Value becomes "" when it is DBNull. Both it
                                // and the objMSOutlook result are lower-cased and then compared as
                                // binary strings, which makes the check case-insensitive. For
                                // example, an expected "True" and a returned true both become
                                // "true" and match.
                                blAnswerStatus = false;
                            }
                        }
                        else if (Operators.ConditionalCompareObjectEqual(dvTemp[0]["Function_Name"], "FolderExists", false))
                        {
                            // Check for answer status
                            if (Conversions.ToBoolean(Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(Information.IsDBNull(dtPractical.Rows[i]["Answer_Value"]) || IsDBNull(Conversions.ToString(dtPractical.Rows[i]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtPractical.Rows[i]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSOutlook.FolderExist(strParams))), false)))
                            {
                                // The branch is chosen by the stored name "FolderExists", but it
                                // calls objMSOutlook.FolderExist; the setup text and the method
                                // name differ.
                                blAnswerStatus = false;
                            }
                        }
                        else if (Operators.ConditionalCompareObjectEqual(dvTemp[0]["Function_Name"], "MailAccountExists", false))
                        {
                            // Check for answer status
                            if (Conversions.ToBoolean(Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(Information.IsDBNull(dtPractical.Rows[i]["Answer_Value"]) || IsDBNull(Conversions.ToString(dtPractical.Rows[i]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtPractical.Rows[i]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSOutlook.MailAccountExist(strParams))), false)))
                            {
                                // In the same way, "MailAccountExists" in the setup data is routed
                                // to objMSOutlook.MailAccountExist.
                                blAnswerStatus = false;
                            }
                        }
                        else if (Operators.ConditionalCompareObjectEqual(dvTemp[0]["Function_Name"], "GetTaskProperty", false))
                        {
                            // Check for answer status
                            if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(Information.IsDBNull(dtPractical.Rows[i]["Answer_Value"]) || IsDBNull(Conversions.ToString(dtPractical.Rows[i]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtPractical.Rows[i]["Answer_Value"])))), Strings.LCase(objMSOutlook.GetTaskProperty(strParams)), false))
                            {
                                // The Get* branches pass the method's result straight to LCase
                                // without Conversions.ToString, so these results are already text.
                                // The expected text must equal the returned property value,
                                // ignoring case.
                                blAnswerStatus = false;
                            }
                        }
                        else if (Operators.ConditionalCompareObjectEqual(dvTemp[0]["Function_Name"], "GetPropertyCount", false))
                        {
                            // Check for answer status
                            if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(Information.IsDBNull(dtPractical.Rows[i]["Answer_Value"]) || IsDBNull(Conversions.ToString(dtPractical.Rows[i]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtPractical.Rows[i]["Answer_Value"])))), Strings.LCase(objMSOutlook.GetPropertyCount(strParams)), false))
                            {
                                // A count returned by GetPropertyCount is compared as text. For
                                // example, an expected "3" matches a returned "3", but not "03".
                                blAnswerStatus = false;
                            }
                        }
                        else if (Operators.ConditionalCompareObjectEqual(dvTemp[0]["Function_Name"], "GetContactProperty", false))
                        {
                            // Check for answer status
                            if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(Information.IsDBNull(dtPractical.Rows[i]["Answer_Value"]) || IsDBNull(Conversions.ToString(dtPractical.Rows[i]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtPractical.Rows[i]["Answer_Value"])))), Strings.LCase(objMSOutlook.GetContactProperty(strParams)), false))
                            {
                                // Like the other property branches, the comma-joined strParams
                                // tells the method which contact and which property to read.
                                blAnswerStatus = false;
                            }
                        }
                        else if (Operators.ConditionalCompareObjectEqual(dvTemp[0]["Function_Name"], "GetNoteProperty", false))
                        {
                            // Check for answer status
                            if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(Information.IsDBNull(dtPractical.Rows[i]["Answer_Value"]) || IsDBNull(Conversions.ToString(dtPractical.Rows[i]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtPractical.Rows[i]["Answer_Value"])))), Strings.LCase(objMSOutlook.GetNoteProperty(strParams)), false))
                            {
                                // A DBNull expected value compares as "", so it matches only when
                                // the method returns an empty string.
                                blAnswerStatus = false;
                            }
                        }
                        else if (Operators.ConditionalCompareObjectEqual(dvTemp[0]["Function_Name"], "GetAppointmentProperty", false))
                        {
                            // Check for answer status
                            if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(Information.IsDBNull(dtPractical.Rows[i]["Answer_Value"]) || IsDBNull(Conversions.ToString(dtPractical.Rows[i]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtPractical.Rows[i]["Answer_Value"])))), Strings.LCase(objMSOutlook.GetAppointmentProperty(strParams)), false))
                            {
                                // The appointment property branch follows the same rules as the
                                // other Get* branches.
                                blAnswerStatus = false;
                            }
                        }
                        else if (Operators.ConditionalCompareObjectEqual(dvTemp[0]["Function_Name"], "GetMailProperty", false))
                        {
                            // Check for answer status
                            if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(Information.IsDBNull(dtPractical.Rows[i]["Answer_Value"]) || IsDBNull(Conversions.ToString(dtPractical.Rows[i]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtPractical.Rows[i]["Answer_Value"])))), Strings.LCase(objMSOutlook.GetMailProperty(strParams)), false))
                            {
                                // The mail property branch follows the same rules as the other
                                // Get* branches.
                                blAnswerStatus = false;
                            }
                        }
                        else if (Operators.ConditionalCompareObjectEqual(dvTemp[0]["Function_Name"], "CreateTask", false))
                        {
                            // Check for answer status
                            if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(Information.IsDBNull(dtPractical.Rows[i]["Answer_Value"]) || IsDBNull(Conversions.ToString(dtPractical.Rows[i]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtPractical.Rows[i]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSOutlook.CreateTask(strParams))), false))
                            {
                                // The Create* and Delete* branches convert the result with
                                // Conversions.ToString before lower-casing, so a Boolean result is
                                // compared as "true" or "false".
                                blAnswerStatus = false;
                            }
                        }
                        else if (Operators.ConditionalCompareObjectEqual(dvTemp[0]["Function_Name"], "CreateContact", false))
                        {
                            // Check for answer status
                            if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(Information.IsDBNull(dtPractical.Rows[i]["Answer_Value"]) || IsDBNull(Conversions.ToString(dtPractical.Rows[i]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtPractical.Rows[i]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSOutlook.CreateContact(strParams))), false))
                            {
                                // Each call receives only the strParams built for this answer.
                                blAnswerStatus = false;
                            }
                        }
                        else if (Operators.ConditionalCompareObjectEqual(dvTemp[0]["Function_Name"], "CreateNote", false))
                        {
                            // Check for answer status
                            if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(Information.IsDBNull(dtPractical.Rows[i]["Answer_Value"]) || IsDBNull(Conversions.ToString(dtPractical.Rows[i]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtPractical.Rows[i]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSOutlook.CreateNote(strParams))), false))
                            {
                                // The note creation branch follows the same Create* rules.
                                blAnswerStatus = false;
                            }
                        }
                        else if (Operators.ConditionalCompareObjectEqual(dvTemp[0]["Function_Name"], "CreateAppointment", false))
                        {
                            // Check for answer status
                            if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(Information.IsDBNull(dtPractical.Rows[i]["Answer_Value"]) || IsDBNull(Conversions.ToString(dtPractical.Rows[i]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtPractical.Rows[i]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSOutlook.CreateAppointment(strParams))), false))
                            {
                                // The appointment creation branch follows the same Create* rules.
                                blAnswerStatus = false;
                            }
                        }
                        else if (Operators.ConditionalCompareObjectEqual(dvTemp[0]["Function_Name"], "CreateMail", false))
                        {
                            // Check for answer status
                            if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(Information.IsDBNull(dtPractical.Rows[i]["Answer_Value"]) || IsDBNull(Conversions.ToString(dtPractical.Rows[i]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtPractical.Rows[i]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSOutlook.CreateMail(strParams))), false))
                            {
                                // The mail creation branch follows the same Create* rules.
                                blAnswerStatus = false;
                            }
                        }
                        else if (Operators.ConditionalCompareObjectEqual(dvTemp[0]["Function_Name"], "DeleteAppointment", false))
                        {
                            // Check for answer status
                            if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(Information.IsDBNull(dtPractical.Rows[i]["Answer_Value"]) || IsDBNull(Conversions.ToString(dtPractical.Rows[i]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtPractical.Rows[i]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSOutlook.DeleteAppointment(strParams))), false))
                            {
                                // The Delete* branches compare in the same way as the Create*
                                // branches.
                                blAnswerStatus = false;
                            }
                        }
                        else if (Operators.ConditionalCompareObjectEqual(dvTemp[0]["Function_Name"], "DeleteContact", false))
                        {
                            // Check for answer status
                            if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(Information.IsDBNull(dtPractical.Rows[i]["Answer_Value"]) || IsDBNull(Conversions.ToString(dtPractical.Rows[i]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtPractical.Rows[i]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSOutlook.DeleteContact(strParams))), false))
                            {
                                // The contact deletion branch follows the same Delete* rules.
                                blAnswerStatus = false;
                            }
                        }
                        else if (Operators.ConditionalCompareObjectEqual(dvTemp[0]["Function_Name"], "DeleteNote", false))
                        {
                            // Check for answer status
                            if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(Information.IsDBNull(dtPractical.Rows[i]["Answer_Value"]) || IsDBNull(Conversions.ToString(dtPractical.Rows[i]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtPractical.Rows[i]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSOutlook.DeleteNote(strParams))), false))
                            {
                                // The note deletion branch follows the same Delete* rules.
                                blAnswerStatus = false;
                            }
                        }
                        else if (Operators.ConditionalCompareObjectEqual(dvTemp[0]["Function_Name"], "DeleteTask", false))
                        {
                            // Check for answer status
                            if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(Information.IsDBNull(dtPractical.Rows[i]["Answer_Value"]) || IsDBNull(Conversions.ToString(dtPractical.Rows[i]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtPractical.Rows[i]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSOutlook.DeleteTask(strParams))), false))
                            {
                                // The task deletion branch follows the same Delete* rules.
                                blAnswerStatus = false;
                            }
                        }
                        else if (Operators.ConditionalCompareObjectEqual(dvTemp[0]["Function_Name"], "DeleteMail", false))
                        {
                            // Check for answer status
                            if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(Information.IsDBNull(dtPractical.Rows[i]["Answer_Value"]) || IsDBNull(Conversions.ToString(dtPractical.Rows[i]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtPractical.Rows[i]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSOutlook.DeleteMail(strParams))), false))
                            {
                                // The mail deletion branch follows the same Delete* rules.
                                blAnswerStatus = false;
                            }
                        }
                        else if (Operators.ConditionalCompareObjectEqual(dvTemp[0]["Function_Name"], "MoveMail", false))
                        {
                            // Check for answer status
                            if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(Information.IsDBNull(dtPractical.Rows[i]["Answer_Value"]) || IsDBNull(Conversions.ToString(dtPractical.Rows[i]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtPractical.Rows[i]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSOutlook.MoveMail(strParams))), false))
                            {
                                // A Function_Name that matches none of the branches makes no call
                                // and leaves blAnswerStatus as it was, so such an answer does not
                                // fail the check.
                                blAnswerStatus = false;
                            }
                        }

                        // Once any answer fails, the remaining answers are never evaluated and
                        // their objMSOutlook calls are never made.
                        if (blAnswerStatus == false)
                            { dtPractical.Dispose(); break; }
                    }

                    // clean objects
                    dtPractical.Dispose();
                    // Cleanup runs only on the normal path, and the views are released together
                    // with the tables they were taken from.
                    dvFunction?.Dispose();
                    ds.Tables[4].Dispose();
                    dvTemp?.Dispose();
                    ds.Tables[1].Dispose();
                    dvParameter?.Dispose();
                    ds.Tables[2].Dispose();
                    dtPractical.Dispose();
                }

                // ds is released whether or not table 0 had rows. If an exception occurs, this
                // line is skipped.
                ds.Dispose();
            }
            catch (Exception ex)
            {
                // The message box blocks until dismissed. Because the exception is not rethrown,
                // the caller sees only blAnswerStatus set to false.
                Interaction.MsgBox(ex.Message, Constants.vbOKOnly | Constants.vbCritical, "Programm Error Message!!!");
                blAnswerStatus = false;
            }
        }

        // Verify Flash File
        private void CheckFlash()
        {
            // CheckFlash, unlike CheckMSOutlook, sets blAnswerStatus both ways, so the prior value
            // does not matter.
            int status;
            // Conversions.ToInteger throws for text that is not numeric. There is no try block
            // here, so that exception reaches the caller with blAnswerStatus unchanged.
            status = Conversions.ToInteger(objFlash.strArguments);
            // Only the value 1 counts as correct. For example, "1" sets true, while "0" or "2"
            // sets false.
            if (status == 1)
                // Answer is Correcr
                blAnswerStatus = true;
            else
            {
                blAnswerStatus = false;
            }
        }

        // Change locale to En or Ar
        public void SetUICulture_CanReg(string culture)
        {
            // The ResourceManager reads strings from the resources compiled for
            // frmPerformPractical. GetString without a culture argument uses the thread's
            // CurrentUICulture, so the culture must be set first, as the next line does.
            System.Resources.ResourceManager rsm = new System.Resources.ResourceManager(typeof(frmPerformPractical));
            try
            {
                // An unknown culture name makes the CultureInfo constructor throw before any label
                // has changed, and the catch block reports it.
                Thread.CurrentThread.CurrentUICulture = new CultureInfo(culture);
                // This one bold font object is shared by three labels. lblQuestion gets its own
                // slightly smaller font.
                var arialFont = new Font("Arial Unicode MS", 10, FontStyle.Bold);
                lblQuestion.Text = rsm.GetString("lblQuestion");
                // Only the exact string "ar" triggers the layout changes, so a name such as
                // "ar-SA" gets translated text but keeps the default alignment. No branch resets
                // fonts or alignment, so an earlier "ar" layout stays after a later call with
                // another culture.
                if (culture == "ar")
                {
                    lblQuestion.Font = new Font("Arial Unicode MS", 9, FontStyle.Bold);
                    lblQuestion.TextAlign = ContentAlignment.MiddleRight;
                    // RightToLeft is set only on lblQuestion. The other labels are only
                    // right-aligned.
                    lblQuestion.RightToLeft = RightToLeft.Yes;
                }

                // Each label's resource key is the same as its control name.
                lblCancel.Text = rsm.GetString("lblCancel");
                if (culture == "ar")
                {
                    lblCancel.Font = arialFont;
                    lblCancel.TextAlign = ContentAlignment.MiddleRight;
                }

                // If a key is missing, GetString returns null instead of throwing, which leaves
                // the label blank.
                lblSubmit.Text = rsm.GetString("lblSubmit");
                if (culture == "ar")
                {
                    lblSubmit.Font = arialFont;
                    lblSubmit.TextAlign = ContentAlignment.MiddleRight;
                }

                // lblTitle gets the same Arabic styling as lblCancel and lblSubmit.
                lblTitle.Text = rsm.GetString("lblTitle");
                if (culture == "ar")
                {
                    lblTitle.Font = arialFont;
                    lblTitle.TextAlign = ContentAlignment.MiddleRight;
                }
            }
            catch (Exception ex)
            {
                // The same message is shown for any exception in the block, so failures other than
                // a bad culture are also reported as an unsupported locale.
                Interaction.MsgBox("Locale '" + culture + "' isn't supported", Constants.vbOKOnly | Constants.vbCritical, "Error");
            }
        }

        /// <summary>
        /// Passes only when every expected step in the item's setup has an attempted step with the
        /// same Description. Extra attempted steps do not count against the candidate. A missing or
        /// empty attempt file, or an empty setup, flags the question for reloading and closes the
        /// form.
        /// </summary>
        private void CheckTrackerX()
        {
            string answerAttempt = "";
            try
            {
                // When the file does not exist, answerAttempt stays empty and the reload branch
                // below handles it.
                if (File.Exists(trackerXJsonFile))
                    answerAttempt = File.ReadAllText(trackerXJsonFile);

                if (!string.IsNullOrEmpty(answerAttempt))
                {
                    // The raw attempt text is stored before any parsing, so it is kept even if
                    // grading later throws.
                    answerJSONText = answerAttempt;
                    // The attempt file must contain a JSON array at its top level. Any other shape
                    // throws and goes to the catch block.
                    JArray attemptedSteps = JArray.FromObject(JsonConvert.DeserializeObject(answerAttempt));
                    JArray matchedSteps = new JArray();

                    var ds = new DataSet();
                    // Application
                    ds = practicalOESService.getERATracPracticalAnswer(oesAppUrl, itemID, languageID);
                    // The setup JSON is taken from the second column of the first row of table 0.
                    // An empty table throws here.
                    string answerSetup = ds.Tables[0].Rows[0][1].ToString();

                    // The text "null", which is a JSON null literal, is treated the same as an
                    // empty setup. The non-short-circuit & evaluates every test.
                    if (IsDBNull(answerSetup) == false & answerSetup != "null" & answerSetup != "" & !string.IsNullOrEmpty(answerSetup))
                    {
                        object practicalSetup = JsonConvert.DeserializeObject(answerSetup);
                        // The late-bound index reads the "steps" property of the parsed setup
                        // object, which must be an array of step objects.
                        JArray practicalSteps = JArray.FromObject(NewLateBinding.LateIndexGet(practicalSetup, new object[] { "steps" }, null));

                        // For each expected step, the inner loop stops at the first attempt with
                        // an equal Description, so an expected step adds at most one entry to
                        // matchedSteps, however many attempts repeat it.
                        foreach (JToken step in practicalSteps)
                        {
                            foreach (JToken attempt in attemptedSteps)
                            {
                                // The two Description tokens are compared by value. If an expected
                                // step has no Description, the indexer yields null and this call
                                // throws.
                                if (((object)step["Description"]).Equals((object)attempt["Description"]))
                                {
                                    // Example: expected steps A, B and C with attempts A, C and D
                                    // give 2 matches out of 3, which fails. Attempts C, B, A and X
                                    // give 3 out of 3, which passes.
                                    matchedSteps.Add(step);
                                    break;
                                }
                            }
                        }

                        // Because each expected step contributes at most one match, equal counts
                        // mean every expected step was found.
                        if (((JContainer)practicalSteps).Count == ((JContainer)matchedSteps).Count)
                            blAnswerStatus = true;
                        else
                            blAnswerStatus = false;
                    }
                    else
                    {
                        // The flags are set before Close() because Close raises the form's closing
                        // events, and code running during those events can then read them.
                        blReloadPracticalQuestion = true;
                        blAnswerStatus = false;
                        appCloseReason = "0";
                        Close();
                    }
                }
                else
                {
                    // A missing or empty attempt file takes the same reload-and-close path as an
                    // empty setup.
                    blReloadPracticalQuestion = true;
                    blAnswerStatus = false;
                    appCloseReason = "0";
                    Close();
                }
            }
            catch (Exception ex)
            {
                // The error is logged and the reload flag is set before rethrowing. blAnswerStatus
                // is not changed here, so the caller must handle the exception.
                objLog.WriteToErrorLog(ex.Message, ex.StackTrace, "ERROR");
                blReloadPracticalQuestion = true;
                throw ex;
            }
        }
    }
}
