/*
 * Runs the submit and cancel actions of the practical form, prepares the practical's working
 * environment before the candidate starts, and manages the Explorer window opened for the
 * candidate. `PreLoadSettings` picks a branch from `strSubjectCategory`: it runs server-defined
 * file and folder steps, opens a document, starts a player, or starts the tracker threads.
 * `lblSubmit_Click` uses the same category to evaluate the answer before
 * `practicalOESService.savecandidateAnswer` stores it. Failures are reported through the shared
 * `modDeclarations.blReloadPracticalQuestion` flag and the `intCountReloadPRQuestions` counter.
 * `OpenFolder` records Explorer process ids in `arrProcIDs` and `HTProcess`, which `CloseFolder`
 * later reads to decide which Explorer processes to terminate.
 */
using System;
using System.Collections;
using System.Data;
using INSPIREPQ;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using PracticalOES.My;
using PracticalOESServiceLayer;
using System.Windows.Forms;
using Newtonsoft.Json;

namespace PracticalOES
{
    public partial class frmPerformPractical : System.Windows.Forms.Form
    {
        #region "Practical Save Answer - event"

        /// <summary>
        /// Evaluates the candidate's answer for the current subject category, collects evidence,
        /// saves the result and then closes the form with `appCloseReason` "1". The form stays open
        /// only when a known COM error or an INSPIREPQ failure clears `blnAppOpenStatus`. In every
        /// other case the `finally` block closes the form, including when the save itself fails.
        /// </summary>
        private void lblSubmit_Click(System.Object sender, System.EventArgs e)
        {
            // This flag decides in the `finally` block whether the form closes. Only the error
            // branches that show the close-popup message set it to false.
            bool blnAppOpenStatus = true;

            try
            {
                // The flag is reset to true on every submit so that a value left from an earlier
                // attempt is not saved again. When no category below matches, no check runs and
                // true goes to the save.
                blAnswerStatus = true;

                // `CompareString` with `TextCompare` false is an exact, case-sensitive match. It
                // treats a null `strSubjectCategory` as an empty string, so null simply matches no
                // branch.
                if (Operators.CompareString(strSubjectCategory, "MS Windows", false) == 0)
                {
                    CheckMSWindows();
                }
                else if (Operators.CompareString(strSubjectCategory, "MS Word", false) == 0)
                {
                    try
                    {
                        // The COM object is activated before `CheckMSWord` runs, so a blocked
                        // automation server fails here, inside this inner `try`.
                        modDeclarations.interop_MSWord.ActiveDocument.Activate();
                        CheckMSWord();
                    }
                    catch (System.Runtime.InteropServices.COMException ex)
                    {
                        ProjectData.SetProjectError(ex);
                        var x = ex;
                        int ex2 = ex.ErrorCode;
                        // Only this one error code is turned into a message that keeps the form
                        // open. Any other COM error is rethrown to the outer catch, which logs it
                        // and still closes the form because `blnAppOpenStatus` remains true.
                        if (ex2 == -2147418111)
                        {
                            System.Windows.Forms.MessageBox.Show(My.Resources.Resources.CloseModalPopupMsg.ToString(), "Incomplete Operation", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                            blnAppOpenStatus = false;
                        }
                        else
                        {
                            throw x;
                        }
                        ProjectData.ClearProjectError();
                        // Returning skips the evidence collection and the save. The `finally`
                        // block still runs but leaves the form open because `blnAppOpenStatus` is
                        // now false.
                        return;
                    }
                }
                else if (Operators.CompareString(strSubjectCategory, "MS Excel", false) == 0)
                {
                    try
                    {
                        modDeclarations.interop_MSExcel.ActiveWindow.Activate();
                        CheckMSExcel();
                    }
                    catch (System.Runtime.InteropServices.COMException ex)
                    {
                        ProjectData.SetProjectError(ex);
                        var x = ex;
                        int ex2 = ex.ErrorCode;
                        // This branch tests a different error code from the other two COM
                        // branches. Any other code is rethrown to the outer handler.
                        if (ex2 == -2146777998)
                        {
                            System.Windows.Forms.MessageBox.Show(My.Resources.Resources.CloseModalPopupMsg.ToString(), "Incomplete Operation", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                            blnAppOpenStatus = false;
                        }
                        else
                        {
                            throw x;
                        }
                        ProjectData.ClearProjectError();
                        return;
                    }
                }
                else if (Operators.CompareString(strSubjectCategory, "MS PowerPoint", false) == 0)
                {
                    try
                    {
                        modDeclarations.interop_MSPowerPoint.ActiveWindow.Activate();
                        CheckMSPowerPoint();
                    }
                    catch (System.Runtime.InteropServices.COMException ex)
                    {
                        ProjectData.SetProjectError(ex);
                        var x = ex;
                        int ex2 = ex.ErrorCode;
                        // This is the same error code as the one tested in the first COM branch.
                        if (ex2 == -2147418111)
                        {
                            System.Windows.Forms.MessageBox.Show(My.Resources.Resources.CloseModalPopupMsg.ToString(), "Incomplete Operation", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                            blnAppOpenStatus = false;
                        }
                        else
                        {
                            throw x;
                        }
                        ProjectData.ClearProjectError();
                        return;
                    }
                }
                else if (Operators.CompareString(strSubjectCategory, "Database", false) == 0)
                {
                    // Two categories, "Database" and "Internet Explorer", share the same check.
                    CheckFlash();
                }
                else if (Operators.CompareString(strSubjectCategory, "MS Outlook", false) == 0)
                {
                    CheckMSOutlook();
                }
                else if (Operators.CompareString(strSubjectCategory, "Internet Explorer", false) == 0)
                {
                    CheckFlash();
                }
                else if (Operators.CompareString(strSubjectCategory, "INSPIREPQ", false) == 0)
                {
                    try
                    {
                        // The `PQCODE:` prefix is stripped before the code is passed on, so
                        // "PQCODE:AB12" is sent as "AB12". `PreLoadSettings` strips the prefix the
                        // same way before calling `Invoke`.
                        blAnswerStatus = inspirepq.GetResult(this.strPRFileName.Replace("PQCODE:", ""));
                    }
                    catch (Exception baseEx)
                    {
                        ProjectData.SetProjectError(baseEx);
                        var ex = baseEx;
                        // Any failure here is logged with its own tag and keeps the form open,
                        // with no save, so the candidate can retry.
                        this.objLog.WriteToErrorLog(ex.Message, ex.StackTrace, "INSPIREPQ : ERROR");
                        System.Windows.Forms.MessageBox.Show(My.Resources.Resources.CloseModalPopupMsg.ToString(), "INSPIREPQ : Incomplete Operation", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                        blnAppOpenStatus = false;
                        ProjectData.ClearProjectError();
                        return;
                    }

                }
                else if (Operators.CompareString(this.strSubjectCategory, "ERATRAC", false) == 0)
                {
                    // A `trackerApplicationId` of 0 means no tracker process is recorded. The id
                    // is reset to 0 afterwards, so a repeated submit does not try to kill it
                    // again.
                    if (this.trackerApplicationId != 0)
                    {
                        // GetProcessById throws if the process has already exited. Nothing is
                        // left to stop then, so the submit carries on.
                        try
                        {
                            var proc = System.Diagnostics.Process.GetProcessById(this.trackerApplicationId);
                            proc.Kill();
                            proc.WaitForExit();
                            proc.Dispose();
                        }
                        catch (ArgumentException)
                        {
                        }
                        this.trackerApplicationId = 0;
                    }
                    // `CheckTrackerX` runs only after the tracker process has been stopped and
                    // awaited, so it never sees a process that is still running.
                    CheckTrackerX();

                }

                // Evidence is collected before the save and for every category that reaches this
                // point. An exception thrown here skips the save and goes to the outer catch.
                ApplicationCloser.Instance.getCandidateEvidencesOnSubmitClick(this, true, modDeclarations.itemID);

                // `candID` is converted with `Conversions.ToLong`, so a non-numeric id throws and
                // is handled by the outer catch like a failed save.
                blnPracSaveStatus = practicalOESService.savecandidateAnswer(modDeclarations.oesAppUrl, modDeclarations.ceid, modDeclarations.candidateExamItemID, Conversions.ToLong(modDeclarations.candID), modDeclarations.examEventID, modDeclarations.itemID, blAnswerStatus, modDeclarations.marksPerItem, modDeclarations.negativeMarksPerItem, answerJSONText);

                // A false result from the service is turned into an exception so that it takes the
                // same logging and message path as any other failure.
                if (!blnPracSaveStatus)
                    throw new Exception("Unable to save answer!");
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                var exx = ex;

                objLog.WriteToErrorLog(exx.Message, exx.StackTrace, "ERROR");

                // Every failure that reaches this handler marks the question for reload, even
                // though the form still closes afterwards.
                modDeclarations.blReloadPracticalQuestion = true;

                // This exact message text gets a specific explanation for the candidate. Any other
                // message is shown as it stands.
                if (Operators.CompareString(exx.Message, "Cannot find table 0.", false) == 0)
                {
                    System.Windows.Forms.MessageBox.Show("Answer for evaluation is missing", "Program Error Message!!! Contact your Support Executive", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                }
                else
                {
                    System.Windows.Forms.MessageBox.Show(exx.Message, "Programm Error Message!!! Contact your Support Executive", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                }
                ProjectData.ClearProjectError();
            }
            finally
            {
                // `blnAppOpenStatus` is true unless an error branch above cleared it, so a failed
                // save or an unexpected error still closes the form.
                if (blnAppOpenStatus)
                {
                    modDeclarations.appCloseReason = "1";
                    Close();
                }

            }
        }

        /// <summary>
        /// Closes without evaluating or saving. `appCloseReason` "0" is the value that the ERATRAC
        /// branch of `PreLoadSettings` treats as a failed load.
        /// </summary>
        private void lblCancel_Click(System.Object sender, System.EventArgs e)
        {
            modDeclarations.appCloseReason = "0";
            Close();
        }

        #endregion

        #region "Load Function - "


        /// <summary>
        /// Prepares the environment for the current subject category and returns true when the
        /// candidate can start. Before every false return, `intCountReloadPRQuestions` has been
        /// raised by one. Most failure paths also set `blReloadPracticalQuestion`; the ERATRAC
        /// cancel path does not. Any exception is caught here, so callers only see the boolean.
        /// </summary>
        public bool PreLoadSettings()
        {
            bool returnValue = default;
            var aa = default(System.Data.DataView);
            System.Data.DataTable bb = default, cb = default;
            var db = default(System.Data.DataView);
            System.Data.DataTable eb = default;
            var fb = default(System.Data.DataView);
            string fPath = default, strRetValue = default;

            try
            {
                // This default path is used by the spreadsheet, slide, "Database" and "Internet
                // Explorer" branches. The "MS Word" branch rebuilds it.
                fPath = My.MyProject.Application.Info.DirectoryPath + "\\Files\\" + strPRFileName;

                if (Operators.CompareString(strSubjectCategory, "MS Windows", false) == 0)
                {
                    //MAIN FUNCTION
                    System.Data.DataSet ds;
                    string parameters = "";
                    strSQL = "";
                    // The dataset is read by table index. Table 0 lists the steps, table 1 holds
                    // function names per `FUNCTION_CODE`, table 2 lists the parameter codes per
                    // function, and table 3 holds the parameter values.
                    ds = practicalOESService.getPracticalPreLoadSettings(modDeclarations.oesAppUrl, Conversions.ToLong(modDeclarations.candID), modDeclarations.ceid, modDeclarations.candidateExamItemID, modDeclarations.itemID, modDeclarations.itemLanguageID);

                    int j;
                    // If table 0 has no rows, no step runs and the method goes straight on to open
                    // the folder.
                    var loopTo = ds.Tables[0].Rows.Count - 1;
                    for (j = 0; j <= loopTo; j++)
                    {
                        // `parameters` is cleared for each step so that values from the previous
                        // step are not passed on.
                        parameters = "";
                        bb = ds.Tables[1];
                        aa = bb.AsDataView();
                        // `AsDataView` gives a new view each time, so the filter set here does not
                        // affect other views of table 1.
                        aa.RowFilter = Conversions.ToString(Operators.AddObject("FUNCTION_CODE=", ds.Tables[0].Rows[j]["FUNCTION_CODE"]));
                        strSQL = "";
                        // A step whose `FUNCTION_CODE` is not in table 1 is skipped without error.
                        if (aa.Count > 0)
                        {
                            strSQL = "";
                            cb = ds.Tables[2];
                            // `DefaultView` is the table's own shared view, so this filter
                            // replaces the previous one and stays on table 2 after the loop.
                            db = cb.DefaultView;
                            db.RowFilter = Conversions.ToString(Operators.AddObject("FUNCTION_CODE=", aa[0]["FUNCTION_CODE"]));
                            int i;
                            var loopTo1 = db.Count - 1;
                            // Parameters are gathered in the row order of the filtered table 2
                            // view. That order decides their position in the comma-separated
                            // string.
                            for (i = 0; i <= loopTo1; i++)
                            {
                                eb = ds.Tables[3];
                                fb = eb.AsDataView();
                                // A value must match the step's `TEST_CODE`, `FUNCTION_CODE` and
                                // `FKITEMLANGUAGEID` as well as the parameter code. This keeps
                                // values for other tests or languages out.
                                fb.RowFilter = Conversions.ToString(Operators.AddObject(Operators.AddObject(Operators.AddObject(Operators.AddObject(Operators.AddObject(Operators.AddObject(Operators.AddObject("TEST_CODE=", ds.Tables[0].Rows[j]["TEST_CODE"]), " and FUNCTION_CODE="), ds.Tables[0].Rows[j]["FUNCTION_CODE"]), " and FKITEMLANGUAGEID="), ds.Tables[0].Rows[j]["FKITEMLANGUAGEID"]), " and PARAMETER_CODE="), db[i]["PARAMETER_CODE"]));
                                // The values are joined with commas, and a parameter with no value
                                // is left out. For example, values "C:\A" and "B.txt" give
                                // "C:\A,B.txt", and if the first is missing the result is just
                                // "B.txt".
                                if (fb.Count > 0)
                                    parameters = Conversions.ToString(Interaction.IIf(Operators.CompareString(parameters, "", false) == 0, fb[0]["PARAMETER_VALUE"], Operators.ConcatenateObject(parameters + ",", fb[0]["PARAMETER_VALUE"])));
                            }

                            // The step is dispatched on `Function_Name`. A name not listed in
                            // these branches is ignored, and the loop moves on.
                            if (Operators.ConditionalCompareObjectEqual(aa[0]["Function_Name"], "DeleteFolder", false))
                            {
                                // The `objMSWin` helpers report failure by returning the string
                                // "Error". Any other return value counts as success.
                                strRetValue = objMSWin.DeleteFolder(parameters);
                                if (Operators.CompareString(strRetValue, "Error", false) == 0)
                                {
                                    modDeclarations.blReloadPracticalQuestion = true;
                                    modDeclarations.intCountReloadPRQuestions = modDeclarations.intCountReloadPRQuestions + 1;

                                    returnValue = false;
                                    // An early return leaves the remaining steps unrun and skips
                                    // the disposal, `OpenFolder` and hiding the loading form
                                    // below.
                                    return returnValue;
                                }
                            }
                            else if (Operators.ConditionalCompareObjectEqual(aa[0]["Function_Name"], "CreateFolder", false))
                            {
                                strRetValue = objMSWin.CreateFolder(parameters);
                                if (Operators.CompareString(strRetValue, "Error", false) == 0)
                                {
                                    modDeclarations.blReloadPracticalQuestion = true;
                                    modDeclarations.intCountReloadPRQuestions = modDeclarations.intCountReloadPRQuestions + 1;

                                    returnValue = false;
                                    return returnValue;
                                }
                            }

                            else if (Operators.ConditionalCompareObjectEqual(aa[0]["Function_Name"], "CreateFile", false))
                            {
                                strRetValue = objMSWin.CreateFile(parameters);
                                if (Operators.CompareString(strRetValue, "Error", false) == 0)
                                {
                                    modDeclarations.blReloadPracticalQuestion = true;
                                    modDeclarations.intCountReloadPRQuestions = modDeclarations.intCountReloadPRQuestions + 1;

                                    returnValue = false;
                                    return returnValue;
                                }
                            }

                            else if (Operators.ConditionalCompareObjectEqual(aa[0]["Function_Name"], "DeleteFile", false))
                            {
                                strRetValue = objMSWin.DeleteFile(parameters);
                                if (Operators.CompareString(strRetValue, "Error", false) == 0)
                                {
                                    modDeclarations.blReloadPracticalQuestion = true;
                                    modDeclarations.intCountReloadPRQuestions = modDeclarations.intCountReloadPRQuestions + 1;

                                    returnValue = false;
                                    return returnValue;
                                }
                            }

                            else if (Operators.ConditionalCompareObjectEqual(aa[0]["Function_Name"], "DeleteShortcut", false))
                            {
                                // These helpers take a second argument, which is passed as an
                                // empty string here.
                                strRetValue = objMSWin.DeleteShortcut(parameters, "");
                                if (Operators.CompareString(strRetValue, "Error", false) == 0)
                                {
                                    modDeclarations.blReloadPracticalQuestion = true;
                                    modDeclarations.intCountReloadPRQuestions = modDeclarations.intCountReloadPRQuestions + 1;

                                    returnValue = false;
                                    return returnValue;
                                }
                            }

                            else if (Operators.ConditionalCompareObjectEqual(aa[0]["Function_Name"], "CopyFile", false))
                            {
                                strRetValue = objMSWin.CopyFile(parameters, "");
                                if (Operators.CompareString(strRetValue, "Error", false) == 0)
                                {
                                    modDeclarations.blReloadPracticalQuestion = true;
                                    modDeclarations.intCountReloadPRQuestions = modDeclarations.intCountReloadPRQuestions + 1;

                                    returnValue = false;
                                    return returnValue;
                                }
                            }

                            else if (Operators.ConditionalCompareObjectEqual(aa[0]["Function_Name"], "OpenApplication", false))
                            {
                                // The result is compared as an object, so any return value that is
                                // not equal to "Error" lets the steps continue.
                                if (Operators.ConditionalCompareObjectEqual(objMSWin.OpenApplication(parameters), "Error", false))
                                {
                                    modDeclarations.blReloadPracticalQuestion = true;
                                    modDeclarations.intCountReloadPRQuestions = modDeclarations.intCountReloadPRQuestions + 1;

                                    returnValue = false;
                                    return returnValue;
                                }
                            }

                            else if (Operators.ConditionalCompareObjectEqual(aa[0]["Function_Name"], "CheckCenterWallPaper", false))
                            {
                                // The wallpaper steps report failure as a boolean instead of the
                                // "Error" string. All three wallpaper step names call the same
                                // method with the step's parameters.
                                if (!objMSWin.SetDesktopWallpaper(parameters))
                                {
                                    modDeclarations.blReloadPracticalQuestion = true;
                                    modDeclarations.intCountReloadPRQuestions = modDeclarations.intCountReloadPRQuestions + 1;

                                    returnValue = false;
                                    return returnValue;
                                }
                            }

                            else if (Operators.ConditionalCompareObjectEqual(aa[0]["Function_Name"], "CheckFullWallPaper", false))
                            {
                                if (!objMSWin.SetDesktopWallpaper(parameters))
                                {
                                    modDeclarations.blReloadPracticalQuestion = true;
                                    modDeclarations.intCountReloadPRQuestions = modDeclarations.intCountReloadPRQuestions + 1;

                                    returnValue = false;
                                    return returnValue;
                                }
                            }

                            else if (Operators.ConditionalCompareObjectEqual(aa[0]["Function_Name"], "CheckTilesWallPaper", false))
                            {

                                if (!objMSWin.SetDesktopWallpaper(parameters))
                                {
                                    modDeclarations.blReloadPracticalQuestion = true;
                                    modDeclarations.intCountReloadPRQuestions = modDeclarations.intCountReloadPRQuestions + 1;

                                    returnValue = false;
                                    return returnValue;
                                }
                            }
                        }
                    }

                    // These views and tables are only assigned inside the loop. If table 0 has no
                    // rows, or no step matches, they are still null and are skipped here.
                    db?.Dispose();
                    // `cb` is the table from the dataset, so disposing it here happens before `ds`
                    // itself is disposed.
                    cb?.Dispose();
                    fb?.Dispose();
                    eb?.Dispose();
                    aa?.Dispose();
                    bb?.Dispose();
                    ds.Dispose();

                    // Open Common Folder  - Enrolment destination Folder

                    int intReloadsBeforeOpen = modDeclarations.intCountReloadPRQuestions;
                    // `GetTempPath` ends with a backslash, so the folder is the temp directory
                    // plus the enrolment number, for example `%TEMP%\E123`.
                    OpenFolder(System.IO.Path.GetTempPath() + modDeclarations.g_strEnrolmentNo);
                    // `OpenFolder` catches its own exceptions and signals failure only by raising
                    // the counter. Comparing the counter with its value before the call is how
                    // that failure is detected here.
                    if (modDeclarations.intCountReloadPRQuestions != intReloadsBeforeOpen)
                    {
                        returnValue = false;
                        return returnValue;
                    }
                    this.objLog.WriteToErrorLog("OpenFolder executed successfully ", "", "LOG");
                    // The loading form is hidden only after every step and the folder have
                    // succeeded.
                    My.MyProject.Forms.loading.Hide();
                }
                else if (Operators.CompareString(strSubjectCategory, "MS Word", false) == 0)
                {
                    //MAIN FUNCTION
                    fPath = "";
                    // The path is rebuilt here with the same file name under the application's
                    // files folder.
                    fPath = My.MyProject.Application.Info.DirectoryPath + "\\files\\" + strPRFileName;
                    // The open-file flag is set before the document opens.
                    blChPRFormFileOpen = true;



                    objMSWrd.OpenMSWord(fPath, 1);
                }
                else if (Operators.CompareString(strSubjectCategory, "MS Excel", false) == 0)
                {
                    //MAIN FUNCTION
                    blChPRFormFileOpen = true;

                    objMSExcl.OpenMSExcel(fPath);
                }
                else if (Operators.CompareString(strSubjectCategory, "MS PowerPoint", false) == 0)
                {
                    //MAIN FUNCTION
                    blChPRFormFileOpen = true;

                    objMSPPT.OpenPPT(fPath);
                }
                else if (Operators.CompareString(strSubjectCategory, "Database", false) == 0)
                {
                    //MAIN FUNCTION
                    blChPRFormFileOpen = true;
                    // Each load creates a new `frmShowFlash` and plays the file at `fPath` in it.
                    // "Internet Explorer" does the same and also writes a log line.
                    objFlash = new frmShowFlash();
                    objFlash.Show();
                    objFlash.BringToFront();
                    objFlash.ShkWavFlashPlayer.LoadMovie(0, fPath);
                    objFlash.ShkWavFlashPlayer.Play();
                    My.MyProject.Forms.loading.Hide();
                }
                else if (Operators.CompareString(strSubjectCategory, "MS Outlook", false) == 0)
                {
                    //MAIN FUNCTION
                    objMSOutlook.OpenOutlook();
                    // This branch opens the client without a file and does not set
                    // `blChPRFormFileOpen`.
                    My.MyProject.Forms.loading.Hide();
                }
                else if (Operators.CompareString(strSubjectCategory, "Internet Explorer", false) == 0)
                {
                    //MAIN FUNCTION
                    blChPRFormFileOpen = true;
                    objFlash = new frmShowFlash();
                    objFlash.Show();
                    objFlash.BringToFront();
                    objFlash.ShkWavFlashPlayer.LoadMovie(0, fPath);
                    objFlash.ShkWavFlashPlayer.Play();
                    this.objLog.WriteToErrorLog("Flash File Loaded Successfully ", "", "LOG");
                    My.MyProject.Forms.loading.Hide();
                }
                else if (Operators.CompareString(strSubjectCategory, "INSPIREPQ", false) == 0)
                {
                    //MAIN FUNCTION
                    this.inspirepq.Invoke(this.strPRFileName.Replace("PQCODE:", ""));
                    // `Invoke` receives the practical code without its `PQCODE:` prefix, the same
                    // string that `GetResult` evaluates on submit.
                    My.MyProject.Forms.loading.Hide();
                }
                // MAIN FUNCTION
                else if (Operators.CompareString(this.strSubjectCategory, "ERATRAC", false) == 0)
                {
                    var trackerXThread = new System.Threading.Thread(new System.Threading.ThreadStart(this.startTrackerX));
                    // The tracker and the template application start on separate threads at the
                    // same time.
                    trackerXThread.Start();

                    var startTemplateApplicationThread = new System.Threading.Thread(new System.Threading.ThreadStart(this.startTemplateApplication));
                    startTemplateApplicationThread.Start();

                    // Both `Join` calls block this thread until both starters have finished. Only
                    // then are the loading form hidden and `appCloseReason` read.
                    trackerXThread.Join();
                    startTemplateApplicationThread.Join();

                    My.MyProject.Forms.loading.Hide();

                    // `appCloseReason` must hold a number. "0", the value `lblCancel_Click`
                    // stores, is treated as a failed load. A non-numeric value throws and is
                    // handled by the catch below.
                    if (Conversions.ToDouble(modDeclarations.appCloseReason) == 0d)
                    {
                        modDeclarations.intCountReloadPRQuestions = modDeclarations.intCountReloadPRQuestions + 1;
                        returnValue = false;
                        return returnValue;
                    }

                }

                // The cursor is reset only on the success path, just before returning true.
                Cursor = System.Windows.Forms.Cursors.Default;
                returnValue = true;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                var exx = ex;
                objLog.WriteToErrorLog("Function 'PreLoadSettings' :-" + Environment.NewLine + exx.Message, exx.StackTrace, "ERROR");
                // An exception from any branch is handled like a failed step: the question is
                // marked for reload and the counter is raised before false is returned.
                modDeclarations.blReloadPracticalQuestion = true;
                modDeclarations.intCountReloadPRQuestions = modDeclarations.intCountReloadPRQuestions + 1;
                returnValue = false;
                ProjectData.ClearProjectError();
            }

            return returnValue;
        }

        #endregion

        /// <summary>
        /// Looks up a process through WMI and returns the owner SID of the first matching process.
        /// The owner's user and domain are written to `User` and `Domain`. If no process matches,
        /// the text "No ID FOUND" is returned. If the lookup throws, the SID read so far is
        /// returned, which is empty when the failure came first.
        /// </summary>
        public string GetProcessInfoByPID(int PID, ref string User, ref string Domain)
        {
            string returnValue = default;
            var o = default(System.Management.ManagementObjectCollection.ManagementObjectEnumerator);
            // The outputs are cleared first, so callers never see values left from an earlier
            // call, even on the "No ID FOUND" path.
            User = string.Empty;
            Domain = string.Empty;
            string strSID = string.Empty, strProcessName = string.Empty;

            try
            {
                var strQuery = new System.Management.ObjectQuery("Select * from Win32_Process Where ProcessID = '" + PID.ToString() + "'");
                var objMngntSearcher = new System.Management.ManagementObjectSearcher(strQuery);
                var objMngntClass = objMngntSearcher.Get();

                // `Count` runs the WMI query. A process id with no match returns the sentinel text
                // instead of a SID.
                if (objMngntClass.Count == 0)
                {
                    returnValue = "No ID FOUND";
                    return returnValue;
                }

                try
                {
                    o = objMngntClass.GetEnumerator();
                    while (o.MoveNext() == true)
                    {
                        System.Management.ManagementObject objMngntObject = (System.Management.ManagementObject)o.Current;
                        string[] args = new string[3];
                        // `InvokeMethod` writes the method's out parameters back into `args`. For
                        // `GetOwner`, index 0 receives the user and index 1 the domain.
                        var objRetVal = objMngntObject.InvokeMethod("GetOwner", args);

                        strProcessName = Conversions.ToString(objMngntObject["Name"]);

                        User = args[0];
                        Domain = args[1];
                        // `CompareString` treats null as equal to an empty string, so a null owner
                        // or domain is normalised to `string.Empty`.
                        if (Operators.CompareString(User, string.Empty, false) == 0)
                        {
                            User = string.Empty;
                        }

                        if (Operators.CompareString(Domain, string.Empty, false) == 0)
                            Domain = string.Empty;

                        string[] sArgs = new string[2];
                        // `GetOwnerSid` writes the SID into index 0 of `sArgs`.
                        var oReturn = objMngntObject.InvokeMethod("GetOwnerSid", sArgs);

                        strSID = sArgs[0];

                        returnValue = strSID;
                        // Only the first matching process is read. The `finally` block still
                        // disposes the enumerator on this return.
                        return returnValue;
                    }
                }
                finally
                {
                    if (o is object)
                        o.Dispose();
                }
            }
            catch (Exception ex)
            {
                // Errors are only written to the debug output. The caller cannot tell a failed
                // lookup from a process with an empty SID.
                var exx = ex;
                System.Diagnostics.Debug.WriteLine(exx.Message.ToString());

                returnValue = strSID;
            }

            returnValue = strSID;

            return returnValue;
        }

        /// <summary>
        /// Returns the owner user name of the given process from WMI. It returns null when WMI
        /// finds no such process or when reading the owner throws. The query runs outside the
        /// `try`, so a failure of the query itself reaches the caller.
        /// </summary>
        private string GetProcessUserName(System.Diagnostics.Process Process)
        {
            string returnValue = default;
            var o = default(System.Management.ManagementObjectCollection.ManagementObjectEnumerator);

            var strQuery = new System.Management.ObjectQuery("Select * from Win32_Process Where ProcessID = '" + Conversions.ToString(Process.Id) + "'");
            var objMngntSearcher = new System.Management.ManagementObjectSearcher(strQuery);
            var objMngntClass = objMngntSearcher.Get();

            if (objMngntClass.Count == 0)
                returnValue = null;

            else
            {
                try
                {
                    o = objMngntClass.GetEnumerator();
                    while (o.MoveNext() == true)
                    {
                        System.Management.ManagementObject objMngntObject = (System.Management.ManagementObject)o.Current;
                        // Only the first slot is read: `GetOwner` places the user name at index 0.
                        string[] args = new string[2];
                        var objRetVal = objMngntObject.InvokeMethod("GetOwner", args);

                        returnValue = args[0];

                        return returnValue;
                    }
                }
                catch (Exception ex)
                {
                    // Exceptions during enumeration are discarded, leaving `returnValue` at its
                    // default of null.
                    ProjectData.SetProjectError(ex);
                    var exx = ex;
                    ProjectData.ClearProjectError();
                }
                finally
                {
                    if (o is object)
                        o.Dispose();
                }
            }

            return returnValue;
        }

        /// <summary>
        /// Opens an Explorer window rooted at `Path` in a new process. Before that, it records the
        /// ids of the current user's running Explorer processes in `arrProcIDs`, so `CloseFolder`
        /// can tell the new processes from the older ones. On any failure it logs, marks the
        /// question for reload, raises the counter and closes this form.
        /// </summary>
        private void OpenFolder(string Path)
        {
            try
            {
                // The two per-user Explorer settings are written before the window is started, so
                // they are already in place when Explorer starts.
                My.MyProject.Computer.Registry.SetValue("HKEY_CURRENT_USER\\Software\\Microsoft\\Windows\\CurrentVersion\\Explorer\\CabinetState", "FullPathAddress", 0);
                My.MyProject.Computer.Registry.SetValue("HKEY_CURRENT_USER\\Software\\Microsoft\\Windows\\CurrentVersion\\Explorer\\Advanced", "SeparateProcess", 1);
                string _RunningProcesses = "";
                var oSQL = new System.Management.SelectQuery("SELECT * FROM Win32_Process WHERE Name = 'EXPLORER.EXE'");
                var objSearcher = new System.Management.ManagementObjectSearcher(oSQL);
                var o = default(System.Management.ManagementObjectCollection.ManagementObjectEnumerator);

                try
                {
                    o = objSearcher.Get().GetEnumerator();

                    while (o.MoveNext())
                    {
                        System.Management.ManagementObject oMobj = (System.Management.ManagementObject)o.Current;

                        string[] objRetVal = new string[2];
                        var objCalRetVal = oMobj.InvokeMethod("GetOwner", objRetVal);
                        // Only Explorer processes owned by the current Windows user are recorded.
                        // For each one, its trimmed lower-case id is appended followed by a tilde.
                        if (Operators.CompareString(objRetVal[0], System.Environment.UserName, false) == 0)
                            _RunningProcesses = _RunningProcesses + oMobj["ProcessId"].ToString().ToLower().Trim() + "~";
                    }
                }
                finally
                {
                    if (o is object)
                        o.Dispose();
                }

                // The trailing tilde is cut off before splitting. For example, "1234~5678~"
                // becomes "1234~5678" and then the array {"1234", "5678"}. With no such process,
                // the array holds just "0".
                if (_RunningProcesses.Length > 1)
                    arrProcIDs = Strings.Split(Strings.Mid(_RunningProcesses, 1, _RunningProcesses.ToString().Length - 1), "~");
                else
                {
                    arrProcIDs = new string[1];
                    arrProcIDs[0] = "0";
                }

                var processClass = new System.Management.ManagementClass("Win32_Process");

                var parameters = processClass.GetMethodParameters("Create");

                // The path is quoted on the command line so that folder names containing spaces
                // are passed as one argument.
                parameters["CommandLine"] = "explorer.exe /e, /root, \"" + Path + "\"";

                // The process is started through WMI's `Win32_Process.Create`, and the new id is
                // taken from the method's output.
                var invokeMethodResult = processClass.InvokeMethod("Create", parameters, null);

                // The new id is stored as both key and value. `Hashtable.Add` throws on a
                // duplicate key, and that exception is handled by the catch below like any other
                // failure.
                HTProcess.Add(invokeMethodResult["processId"].ToString(), invokeMethodResult["processId"].ToString());
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                var exx = ex;
                objLog.WriteToErrorLog("Function 'OpenFolder' :-" + Environment.NewLine + exx.Message, exx.StackTrace, "ERROR");
                modDeclarations.blReloadPracticalQuestion = true;
                // Raising the counter is the signal that `PreLoadSettings` checks after calling
                // this method, because no exception reaches the caller.
                modDeclarations.intCountReloadPRQuestions = modDeclarations.intCountReloadPRQuestions + 1;
                Close();
                ProjectData.ClearProjectError();
            }
        }

        /// <summary>
        /// Terminates Explorer processes that belong to the current user and are not in the
        /// `arrProcIDs` snapshot taken by `OpenFolder`. Failures are handled as in `OpenFolder`:
        /// they are logged, the question is marked for reload, the counter is raised and the form
        /// is closed.
        /// </summary>
        private void CloseFolder()
        {
            try
            {
                var oSQL = new System.Management.SelectQuery("SELECT * FROM Win32_Process WHERE Name = 'EXPLORER.EXE'");
                var objSearcher = new System.Management.ManagementObjectSearcher(oSQL);
                var o = default(System.Management.ManagementObjectCollection.ManagementObjectEnumerator);

                try
                {
                    o = objSearcher.Get().GetEnumerator();

                    while (o.MoveNext())
                    {
                        System.Management.ManagementObject oMobj = (System.Management.ManagementObject)o.Current;
                        string[] objRetVal = new string[2];
                        // The owner is read once per Explorer process, before the `HTProcess`
                        // loop, and compared with the current user name below.
                        var objCalRetVal = oMobj.InvokeMethod("GetOwner", objRetVal);
                        DictionaryEntry objItem;
                        var loopTo = HTProcess.GetEnumerator();
                        // The test runs once for each entry in `HTProcess`, so nothing is
                        // terminated while `HTProcess` is empty.
                        while (loopTo.MoveNext())
                        {
                            objItem = (DictionaryEntry)loopTo.Current;
                            string methodParam = Conversions.ToString(objItem.Value);
                            // A process is terminated only when all three hold: it is named
                            // `EXPLORER.EXE` in any case, its id is absent from `arrProcIDs`, and
                            // its owner is the current Windows user.
                            if (Operators.CompareString(oMobj["Name"].ToString().ToUpper(), "EXPLORER.EXE", false) == 0 && Array.IndexOf(arrProcIDs, oMobj["ProcessId"].ToString().ToLower().Trim()) < 0 && Operators.CompareString(objRetVal[0], System.Environment.UserName, false) == 0)
                            {
                                var invokeMethodResult = oMobj.InvokeMethod("Terminate", null);
                            }
                        }
                    }
                }
                finally
                {
                    if (o is object)
                        o.Dispose();
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                var exx = ex;
                objLog.WriteToErrorLog("Function 'CloseFolder' :-" + Environment.NewLine + exx.Message, exx.StackTrace, "ERROR");
                modDeclarations.blReloadPracticalQuestion = true;
                // A failure here also raises the counter and closes the form, exactly as in
                // `OpenFolder`.
                modDeclarations.intCountReloadPRQuestions = modDeclarations.intCountReloadPRQuestions + 1;
                Close();
                ProjectData.ClearProjectError();
            }
        }

    }
}
