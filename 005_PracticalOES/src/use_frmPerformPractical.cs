/*
 * Runs a thin, borderless, top-most strip across the top of the screen while a candidate works on
 * a practical task in Word, Excel or PowerPoint, or on the bare desktop for the "Free Form"
 * category. Load reads the case-study XML dataset into modDeclarations, PreLoadSettings opens the
 * task document (or a renamed copy of it for "diy"), and a footer form is shown beside it.
 * CheckMSWord, CheckMSExcel and CheckMSPowerPoint grade the current step by matching rows of the
 * dataset's answer tables to inspection methods of the clsMSWord, clsMSExcel and clsMSPowerPoint
 * wrappers, leaving the verdict in blAnswerStatus. Leaving goes through lblExit_Click, which
 * records time spent and builds the return URL before calling Close. FormClosing then restores the
 * taskbar, closes the footer and the document, ends the current user's Office process and hands
 * control back through ApplicationCloser.
 */
using System;
using System.Collections;
using System.Diagnostics;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Threading;
using System.Windows.Forms;

using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Data;
using System.Management;
using PracticalOES.My;
using System.Security.Principal;

namespace PracticalOES
{
	
	
	public partial class use_frmPerformPractical
	{
		/// <summary>
		/// strQuestionText takes ITEMTEXT and strPRFileName takes ITEMFILEPATH from the first row
		/// of Tables[0] in Load; strPRFileName is appended to the Files folder to find the task
		/// file, and the Excel close path substitutes "testfile.xls" when it is empty.
		/// </summary>
		private string strQuestionText, strPRFileName;
		/// <summary>
		/// Created in Load only when the category is not "Free Form", so it stays null for
		/// free-form tasks; FormClosing and lblExit_Click test it for null before using its closing
		/// handler, Timer1, Label1 and Label3.
		/// </summary>
		private use_frmPRQuestionFooter frFooter;
		/// <summary>
		/// Built in Load with modDeclarations.isQCMode and used there only to read and decode the
		/// case-study XML file into modDeclarations.useDataset.
		/// </summary>
		private PracticalOESServiceLayer.PracticalOESServices practicalOESService;
        private object m_TaskID;
		/// <summary>
		/// Holds one entry per explorer window that OpenFolder starts, with the new process id
		/// string as both key and value; Hashtable.Add throws on a repeated key, which OpenFolder's
		/// catch turns into a reload request and a close, and CloseFolder terminates only when this
		/// table has at least one entry.
		/// </summary>
		private Hashtable HTProcess;
		/// <summary>
		/// The five wrappers are created in both constructors, so they exist before Load calls
		/// PreLoadSettings; objMSWin is used here only to show the desktop for Free Form, while the
		/// Word, Excel and PowerPoint wrappers open, inspect and close the task document.
		/// </summary>
		private clsMSWindows objMSWin;
		private clsMSWord objMSWrd;
		private clsMSExcel objMSExcl;
		private clsMSPowerPoint objMSPPT;
		private clsMSOutlook objMSOutlook;
		/// <summary>
		/// CheckFlash converts this object's strArguments to an integer, so it has to be assigned
		/// before CheckFlash is called or the call fails on a null reference.
		/// </summary>
		private frmShowFlash objFlash;
		/// <summary>
		/// Starts false in both constructors and is set true by PreLoadSettings just before a Word,
		/// Excel or PowerPoint document is opened; FormClosing calls the wrappers' close methods
		/// only when it is true, and the Free Form path leaves it false.
		/// </summary>
		private bool blChPRFormFileOpen;
        /// <summary>
        /// Snapshot of the explorer.exe process ids that existed before OpenFolder launched its own
        /// window; CloseFolder spares every id in this array and terminates other explorer
        /// processes.
        /// </summary>
        private string[] arrProcIDs;
        /// <summary>
        /// Verdict of the last CheckMSWord, CheckMSExcel, CheckMSPowerPoint or CheckFlash call;
        /// each Check method sets it true after its open-document test and only ever flips it to
        /// false afterwards, so one failing step decides the result.
        /// </summary>
        private bool blAnswerStatus;
        /// <summary>
        /// Format count read by the "IsDateInserted" case of CheckMSExcel; a later
        /// "IsCellFormatApplied" case passes only when the current count is larger, and because
        /// this is a field it stays 0 until an "IsDateInserted" step has run on this form.
        /// </summary>
        private int previousCellFormatCount;
        private use_frmSuccess frmMsg;
        public use_frmImageFile frImg;
        /// <summary>
        /// Created in Load only for the "Free Form" category, as the counterpart of frFooter; at
        /// most one of the two footers is created per load.
        /// </summary>
        private use_freeFormQuestionFooter freeFormFooter;

        public void j ( )
		{
		}

        /// <summary>
        /// The three handlers are attached before InitializeComponent, and the lblExit property
        /// setter attaches lblExit_Click when InitializeComponent assigns the label, so every event
        /// is wired before Load runs.
        /// </summary>
        public use_frmPerformPractical()
		{
            FormClosed += new FormClosedEventHandler(use_frmPerformPractical_FormClosed);
            Load += new EventHandler(use_frmPerformPractical_Load);
            FormClosing += new FormClosingEventHandler(frmPerformPractical_FormClosing);
            HTProcess = new Hashtable();
			objMSWin = new clsMSWindows();
			objMSWrd = new clsMSWord();
			objMSExcl = new clsMSExcel();
			objMSPPT = new clsMSPowerPoint();
			objMSOutlook = new clsMSOutlook();
			blChPRFormFileOpen = false;
			//This call is required by the Windows Form Designer.
			InitializeComponent();
		}

        /// <summary>
        /// Does the same setup as the parameterless constructor and then sets the passed object's
        /// Opacity to 0, hiding that form without closing it; the cast throws InvalidCastException
        /// if the object is not a Form, and the ref argument itself is not reassigned.
        /// </summary>
        public use_frmPerformPractical(ref object frmExObj)
		{
            FormClosed += new FormClosedEventHandler(use_frmPerformPractical_FormClosed);
            Load += new EventHandler(use_frmPerformPractical_Load);
            FormClosing += new FormClosingEventHandler(frmPerformPractical_FormClosing);
            HTProcess = new Hashtable();
			objMSWin = new clsMSWindows();
			objMSWrd = new clsMSWord();
			objMSExcl = new clsMSExcel();
			objMSPPT = new clsMSPowerPoint();
			objMSOutlook = new clsMSOutlook();
			blChPRFormFileOpen = false;
			//This call is required by the Windows Form Designer.
			InitializeComponent();
			((Form)frmExObj).Opacity = 0;
		}
		
		/// <summary>
		/// All shutdown work happens in frmPerformPractical_FormClosing; this handler has an empty
		/// body.
		/// </summary>
		private void use_frmPerformPractical_FormClosed(System.Object sender, System.Windows.Forms.FormClosedEventArgs e)
		{
		}
		
        /// <summary>
        /// Load positions the strip, hides the main MDI form, loads the dataset, copies the item
        /// settings into modDeclarations, prepares the task through PreLoadSettings and shows a
        /// footer. A false PreLoadSettings or any exception ends in lblExit_Click(null, e); the
        /// null sender skips the confirmation prompt, so the form closes and FormClosing hands
        /// control back to the exam client.
        /// </summary>
        private void use_frmPerformPractical_Load(System.Object sender, System.EventArgs e)
		{
            try
			{
				// The strip is pinned to the top-left corner with a height of 30 and the width of
				// ApplicationCloser's opening form, so it spans the same width as that form.
				Left = 0;
				Top = 0;
				Height = 30;
                Width = ApplicationCloser.Instance.OpeningForm.Width;
                pnlExit.Width = Width;
				// Keeps the 26-pixel X label 5 pixels from the panel's right edge; with an opening
				// form 1366 wide, pnlExit.Width becomes 1366 and lblExit.Left becomes 1366 - 26 -
				// 5 = 1335. The checked block turns an int overflow into an exception instead of a
				// wrapped value.
				lblExit.Left = checked(pnlExit.Width - lblExit.Width - 5);
                // mdiQOESMain is hidden rather than closed, and nothing in this form shows it
                // again; returning to the exam client is left to ApplicationCloser in FormClosing.
                My.MyProject.Forms.mdiQOESMain.Hide();
                practicalOESService = new PracticalOESServiceLayer.PracticalOESServices(modDeclarations.isQCMode);

                // The XML file name comes from csFileName: with csFileName "CS12", "use" reads
                // Files\xmlFiles\CS12.xml and "diy" reads Files\xmlFiles\DIY_CS12.xml, both
                // decoded with modDeclarations.salt. CompareString with false compares binary, so
                // "USE" does not match; any other type leaves useDataset as it was, and
                // PreLoadSettings later rejects the type.
                if (Operators.CompareString(modDeclarations.practicalType, "use", false) == 0)
                {
                    //CASE STUDY QUESTION
                    modDeclarations.useDataset = practicalOESService.loadCaseStudyXMLDataFile(My.MyProject.Application.Info.DirectoryPath + "\\Files\\xmlFiles\\" + modDeclarations.csFileName + ".xml", modDeclarations.salt);
                }
                else if (Operators.CompareString(modDeclarations.practicalType, "diy", false) == 0)
                {
                    // Same loader as the "use" branch; only the "DIY_" file-name prefix differs.
                    modDeclarations.useDataset = practicalOESService.loadCaseStudyXMLDataFile(My.MyProject.Application.Info.DirectoryPath + "\\Files\\xmlFiles\\DIY_" + modDeclarations.csFileName + ".xml", modDeclarations.salt);
                }

                // Every item setting is read from row 0 of Tables[0], so an empty table throws
                // here and the catch exits the practical; strSubjectCategory chosen here drives
                // every later branch in Load, PreLoadSettings and FormClosing.
                modDeclarations.strSubjectCategory = Conversions.ToString(modDeclarations.useDataset.Tables[0].Rows[0]["CATEGORYNAME"]);
                strQuestionText = Conversions.ToString(modDeclarations.useDataset.Tables[0].Rows[0]["ITEMTEXT"]);
                strPRFileName = Conversions.ToString(modDeclarations.useDataset.Tables[0].Rows[0]["ITEMFILEPATH"]);
                // EXLROW and EXLCOL are parsed as long and then narrowed in a checked cast, so a
                // value above 32767 throws OverflowException and a non-numeric value throws
                // FormatException, both ending in the catch; "20" simply yields 20.
                modDeclarations.excelRowRange = checked((short)long.Parse(Conversions.ToString(modDeclarations.useDataset.Tables[0].Rows[0]["EXLROW"])));
                modDeclarations.excelColRange = checked((short)long.Parse(Conversions.ToString(modDeclarations.useDataset.Tables[0].Rows[0]["EXLCOL"])));

                // When the task cannot be prepared, the cursor is reset and the form exits through
                // lblExit_Click with a null sender, which skips the unsaved-work prompt.
                if (!PreLoadSettings())
                {
                    Cursor = Cursors.Default;
                    lblExit_Click(null, e);
                    return;
                }
                // The exact string "Free Form" selects the free-form layout; any other category
                // gets the taskbar hidden and the question footer.
                if (Operators.CompareString(modDeclarations.strSubjectCategory, "Free Form", false) != 0)
                {
                    // The taskbar is hidden only for document categories; FormClosing shows it
                    // again under the same test, so strSubjectCategory must not change between
                    // Load and closing or the two calls no longer pair up.
                    modTaskbar.TaskbarHide();
                    // The footer receives this form so it can act on it; it is shown right away
                    // and later read by lblExit_Click for the remaining time.
                    frFooter = new use_frmPRQuestionFooter(this);
                    if (frFooter != null)
                        frFooter.Show();
                }
                else
                {
                    // Free Form opens no document, so the instruction drops the warning about the
                    // open document and keeps only the exit hint.
                    lblQuestion.Text = "To close the application, click the ' X ' button.";
                    freeFormFooter = new use_freeFormQuestionFooter(this);
                    freeFormFooter.Show();
                }
                Cursor = Cursors.Default;

            }
			catch ( Exception ex )
			{
                // Any failure while loading is logged with its stack trace and shown to the
                // candidate, then lblExit_Click(null, e) closes this form while it is still
                // loading, which runs FormClosing and the return to the exam client.
                modDeclarations.use_objLog.WriteToErrorLog("Error while loading USE perform practical Form :- " + Environment.NewLine + ex.Message, ex.StackTrace, "ERROR");
                MessageBox.Show(ex.Message, "Programm Error Message!!!", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                lblExit_Click(null, e);
            }
		}
		
		/// <summary>
		/// Closing runs in a fixed order: restore the taskbar, run and close whichever footer
		/// exists, close the task document and end the current user's matching Office process, then
		/// return to the exam client; the last step runs even when a document step fails, because
		/// those failures are caught and logged.
		/// </summary>
		private void frmPerformPractical_FormClosing(System.Object sender, System.Windows.Forms.FormClosingEventArgs e)
		{
            if (Operators.CompareString(modDeclarations.strSubjectCategory, "Free Form", false) != 0)
                modTaskbar.TaskbarShow();

			// The footer's own closing handler is called directly with this form's sender and
			// event args before the footer is closed, so its cleanup runs as part of this form's
			// shutdown.
			if (frFooter != null)
			{
				frFooter.frmPRQuestionFooter_FormClosing(RuntimeHelpers.GetObjectValue(sender), e);
                frFooter.Close();
			}
            if (freeFormFooter != null)
            {
                freeFormFooter.use_freeFormQuestionFooter_FormClosing(RuntimeHelpers.GetObjectValue(sender), e);
                freeFormFooter.Close();
            }

            //kill the office process owned by the current user
            string sid = WindowsIdentity.GetCurrent().User.Value;
            // For Word, the document is closed through objMSWrd only when PreLoadSettings had
            // opened one, choosing the DIY variant by practicalType and passing
            // Files\testfile.doc; afterwards a WINWORD process owned by this user is ended.
            if (Operators.CompareString(modDeclarations.strSubjectCategory, "MS Word", false) == 0)
            {
                if (blChPRFormFileOpen)
                    if (Operators.CompareString(modDeclarations.practicalType, "use", false) == 0)
                        objMSWrd.CloseWord(My.MyProject.Application.Info.DirectoryPath + @"\Files\testfile.doc");
                    else if (Operators.CompareString(modDeclarations.practicalType, "diy", false) == 0)
                        objMSWrd.CloseWordForDIY(My.MyProject.Application.Info.DirectoryPath + @"\Files\testfile.doc");
                // Errors while scanning or ending processes are logged only, so the handler still
                // reaches returnToExamClient.
                try
                {
                    // Every running process is scanned; for each WINWORD one the owner SID is
                    // fetched through WMI and compared with the SID of the current Windows
                    // identity, so Word processes of other users are left alone. The break means
                    // at most one process is ended.
                    Process[] prs = Process.GetProcesses();
                    foreach (Process P in prs)
                    {
                        if (Operators.CompareString(P.ProcessName, "WINWORD", false) == 0)
                        {
                            int PID = P.Id;
                            String User = "";
                            String Domain = "";
                            // User and Domain are filled by the call but not read here; a process
                            // that exits before the WMI lookup yields "No ID FOUND" or an empty
                            // string, neither of which equals a SID, so it is skipped.
                            String SID = GetProcessInfoByPID(PID, ref User, ref Domain);

                            if (Operators.CompareString(P.ProcessName, "WINWORD", false) == 0 && Operators.CompareString(SID, sid, false) == 0)
                            {
                                // Kill can throw, for example when the process has already exited;
                                // the exception jumps to the catch, so the remaining processes are
                                // not scanned.
                                P.Kill();
                                break;
                            }
                        }
                    }
                }
                catch (Exception ex)
                {
                    modDeclarations.use_objLog.WriteToErrorLog("Error while closing MS-Word in USE perform practical Form :- " + Environment.NewLine + ex.Message, ex.StackTrace, "ERROR");
                }
            }
            else if (Operators.CompareString(modDeclarations.strSubjectCategory, "MS Excel", false) == 0)
            {
                // The workbook name is strPRFileName, or "testfile.xls" when it is empty; with
                // strPRFileName "sales.xlsx" the path passed on is <app folder>\Files\sales.xlsx,
                // and the DIY variant is chosen by practicalType as in the Word branch.
                if (blChPRFormFileOpen)
                    if(Operators.CompareString(modDeclarations.practicalType, "use", false) == 0)
                        objMSExcl.CloseExcel(Conversions.ToString(Operators.ConcatenateObject(My.MyProject.Application.Info.DirectoryPath + @"\Files\", Interaction.IIf(Operators.CompareString(strPRFileName, "", false) == 0, "testfile.xls", strPRFileName))));
                    else if (Operators.CompareString(modDeclarations.practicalType, "diy", false) == 0)
                        objMSExcl.CloseExcelForDIY(Conversions.ToString(Operators.ConcatenateObject(My.MyProject.Application.Info.DirectoryPath + @"\Files\", Interaction.IIf(Operators.CompareString(strPRFileName, "", false) == 0, "testfile.xls", strPRFileName))));
                try
                {
                    // Same owner-SID scan as the Word branch, matching the EXCEL process name and
                    // ending at most one process.
                    Process[] prs = Process.GetProcesses();
                    foreach (Process P in prs)
                    {
                        if (Operators.CompareString(P.ProcessName, "EXCEL", false) == 0)
                        {
                            int PID = P.Id;
                            String User = "";
                            String Domain = "";
                            String SID = GetProcessInfoByPID(PID, ref User, ref Domain);

                            if (Operators.CompareString(P.ProcessName, "EXCEL", false) == 0 && Operators.CompareString(SID, sid, false) == 0)
                            {
                                P.Kill();
                                break;
                            }
                        }
                    }
                }
                catch (Exception ex)
                {
                    modDeclarations.use_objLog.WriteToErrorLog("Error while closing MS-Excel in USE perform practical Form :- " + Environment.NewLine + ex.Message, ex.StackTrace, "ERROR");
                }
            }
            else if (Operators.CompareString(modDeclarations.strSubjectCategory, "MS PowerPoint", false) == 0)
            {
                // PowerPoint is closed without a path, through ClosePPT or ClosePPTForDIY by
                // practicalType, and only when a presentation was opened.
                if (blChPRFormFileOpen)
                    if (Operators.CompareString(modDeclarations.practicalType, "use", false) == 0)
                        objMSPPT.ClosePPT();
                    else if (Operators.CompareString(modDeclarations.practicalType, "diy", false) == 0)
                        objMSPPT.ClosePPTForDIY();
                try
                {
                    // POWERPNT processes are matched by name first and then by owner SID, and at
                    // most one is ended.
                    Process[] prs = Process.GetProcesses();
                    foreach (Process P in prs)
                    {
                        if (Operators.CompareString(P.ProcessName, "POWERPNT", false) == 0)
                        {
                            int PID = P.Id;
                            String User = "";
                            String Domain = "";
                            String SID = GetProcessInfoByPID(PID, ref User, ref Domain);

                            if (Operators.CompareString(SID, sid, false) == 0)
                            {
                                P.Kill();
                                break;
                            }
                        }
                    }
                }
                catch (Exception ex)
                {
                    modDeclarations.use_objLog.WriteToErrorLog("Error while closing MS-Powerpoint in USE perform practical Form :- " + Environment.NewLine + ex.Message, ex.StackTrace, "ERROR");
                }
            }

            // fullStatusReturnUrl is read as it stands now; lblExit_Click builds it before calling
            // Close, while any other route to closing uses whatever value the static field already
            // holds.
            ApplicationCloser.Instance.returnToExamClient(this, modDeclarations.fullStatusReturnUrl, false, null, false);
		}

        /// <summary>
        /// Prepares the task environment and reports whether the practical can start. "use" opens
        /// the packaged file in place, "diy" first copies it to destFilePath under a per-candidate
        /// name, and Free Form (accepted only for "diy") opens nothing. It returns false for an
        /// unknown type or category, when PowerPoint reports another open presentation, or on any
        /// exception, which is logged and swallowed.
        /// </summary>
        public bool PreLoadSettings()
        {
            try
            {
                if (Operators.CompareString(modDeclarations.practicalType, "use", false) == 0)
                {
                    // With strPRFileName "task1.docx" the file opened is <app
                    // folder>\Files\task1.docx; the packaged file itself is edited, no copy is
                    // made.
                    string strFilePathName = My.MyProject.Application.Info.DirectoryPath + @"\Files\" + strPRFileName;
                    if (Operators.CompareString(modDeclarations.strSubjectCategory, "MS Word", false) == 0)
                    {
                        // The flag is set before the open call, so if OpenMSWord throws,
                        // FormClosing still tries CloseWord for this category.
                        blChPRFormFileOpen = true;
                        objMSWrd.OpenMSWord(strFilePathName, 1);
                    }
                    else if (Operators.CompareString(modDeclarations.strSubjectCategory, "MS Excel", false) == 0)
                    {
                        blChPRFormFileOpen = true;
                        objMSExcl.OpenMSExcel(strFilePathName);
                    }
                    else if (Operators.CompareString(modDeclarations.strSubjectCategory, "MS PowerPoint", false) == 0)
                    {
                        blChPRFormFileOpen = true;
                        // OpenPPT's result is compared late-bound with "EXIT"; on that value the
                        // candidate is told to close other presentations and false is returned,
                        // which makes Load exit the practical without the confirmation prompt.
                        if (Operators.ConditionalCompareObjectEqual(objMSPPT.OpenPPT(strFilePathName), "EXIT", false))
                        {
                            Interaction.MsgBox("Another power point presentation is already opened. Please save your work and close the power point presentations and try again", MsgBoxStyle.OkOnly, null);
                            return false;
                        }
                    }
                    else
                    {
                        // Under "use" only the three Office categories are accepted; "Free Form"
                        // and unknown names are logged and rejected.
                        modDeclarations.use_objLog.WriteToErrorLog("Function 'PreLoadSettings' :- No valid subject category found in USE", " ", "ERROR");
                        return false;
                    }
                }
                else if (Operators.CompareString(modDeclarations.practicalType, "diy", false) == 0)
                {
                    // The packaged file is the copy source; the copy's name and folder come from
                    // r_parametrs and destFilePath below.
                    string strSourceFilePath = My.MyProject.Application.Info.DirectoryPath + @"\Files\" + strPRFileName;
                    string strFilePathName;
                    // r_parametrs is split on "&" and the first three segments are taken by
                    // position as user name, session id and exam code, each split on "=" with the
                    // text after the first "=" used. For "u=U1&s=S9&e=X2" and csFileName "CS5",
                    // destFileName becomes "U1_X2_S9_CS5". Fewer than three segments or a segment
                    // without "=" throws, and the catch returns false.
                    object param = Strings.Split(modDeclarations.r_parametrs, "&");
                    //DIY user name
                    string[] uName = Strings.Split(Conversions.ToString(NewLateBinding.LateIndexGet(param, new object[] {
						0
					}, null)), "=");
                    //session id
                    string[] sId = Strings.Split(Conversions.ToString(NewLateBinding.LateIndexGet(param, new object[] {
						1
					}, null)), "=");
                    //exam code
                    string[] examCode = Strings.Split(Conversions.ToString(NewLateBinding.LateIndexGet(param, new object[] {
						2
					}, null)), "=");
                    //username_exam code_session id_csFileName(which is passed from Exam Client)
                    modDeclarations.destFileName = uName[1] + "_" + examCode[1] + "_" + sId[1] + "_" + modDeclarations.csFileName;
                    //word
                    if (Operators.CompareString(modDeclarations.strSubjectCategory, "MS Word", false) == 0)
                    {
                        strFilePathName = "";
                        // destFilePath is joined without a separator, so it has to end with one:
                        // with "D:\out\" the copy is D:\out\diy_U1_X2_S9_CS5.docx.
                        strFilePathName = modDeclarations.destFilePath + "diy_" + modDeclarations.destFileName + ".docx";
                        // Overwrite is true, so starting the same task again replaces the earlier
                        // copy; ePortfolioPath records the copy's path for later use.
                        My.MyProject.Computer.FileSystem.CopyFile(strSourceFilePath, strFilePathName, true);
                        modDeclarations.ePortfolioPath = strFilePathName;
                        blChPRFormFileOpen = true;
                        objMSWrd.OpenMSWordForDIY(strFilePathName, 1);
                    }
                    //Excel
                    else if (Operators.CompareString(modDeclarations.strSubjectCategory, "MS Excel", false) == 0)
                    {
                        strFilePathName = "";
                        // Same naming as the Word branch with a .xlsx extension, for example
                        // D:\out\diy_U1_X2_S9_CS5.xlsx.
                        strFilePathName = modDeclarations.destFilePath + "diy_" + modDeclarations.destFileName + ".xlsx";
                        My.MyProject.Computer.FileSystem.CopyFile(strSourceFilePath, strFilePathName, true);
                        modDeclarations.ePortfolioPath = strFilePathName;
                        blChPRFormFileOpen = true;
                        objMSExcl.OpenMSExcelForDIY(strFilePathName);
                    }
                    // ppt
                    else if (Operators.CompareString(modDeclarations.strSubjectCategory, "MS PowerPoint", false) == 0)
                    {
                        strFilePathName = "";
                        // Here the flag is set before the copy, so a failed copy still leaves it
                        // true and FormClosing will call ClosePPTForDIY.
                        blChPRFormFileOpen = true;
                        strFilePathName = modDeclarations.destFilePath + "diy_" + modDeclarations.destFileName + ".pptx";
                        My.MyProject.Computer.FileSystem.CopyFile(strSourceFilePath, strFilePathName, true);
                        modDeclarations.ePortfolioPath = strFilePathName;
                        objMSPPT.OpenPPTForDIY(strFilePathName);
                    }
                    // freeform
                    else if (Operators.CompareString(modDeclarations.strSubjectCategory, "Free Form", false) == 0)
                    {
                        // Free Form has no document: ePortfolioPath is cleared, the desktop is
                        // shown and the loading form hidden, and blChPRFormFileOpen stays false,
                        // so FormClosing closes no document.
                        modDeclarations.ePortfolioPath = "";
                        objMSWin.ShowDesktop();
                        My.MyProject.Forms.loading.Hide();
                    }
                    else
                    {
                        // Any category other than the four listed is logged and rejected.
                        modDeclarations.use_objLog.WriteToErrorLog("Function 'PreLoadSettings in USE/DIY' :- No valid subject category found in USE", " ", "ERROR");
                        return false;
                    }
                }
                else
                {
                    // A practicalType other than "use" or "diy" is rejected here even though Load
                    // already used the dataset.
                    modDeclarations.use_objLog.WriteToErrorLog("Function 'PreLoadSettings in USE/DIY' :- No valid application Type found to launch", " ", "ERROR");
                    return false;
                }
                Cursor = Cursors.Default;
                return true;
            }
            catch (Exception ex)
            {
                // Exceptions, such as a failed file copy or a malformed r_parametrs, are logged
                // and turned into false, so Load exits the practical.
                modDeclarations.use_objLog.WriteToErrorLog("Function 'PreLoadSettings' in USE/DIY :-" + Environment.NewLine + ex.Message, ex.StackTrace, "ERROR");
                return false;
            }
        }

        /// <summary>
        /// Looks up a process by id through WMI and returns its owner SID string, also filling User
        /// and Domain through the ref parameters. It returns "No ID FOUND" when the query matches
        /// nothing, and whatever SID was read (empty if none) when an exception occurs.
        /// </summary>
        public string GetProcessInfoByPID(int PID, ref string User, ref string Domain)
        {
            User = string.Empty;
            Domain = string.Empty;
            string sid = string.Empty;
            string pname = string.Empty;
            try
            {
                // The id comes from an int, so the WQL text holds only digits between the quotes.
                ObjectQuery Query = new ObjectQuery("Select * from Win32_Process Where ProcessID = '" + PID.ToString() + "'");
                ManagementObjectSearcher Searcher = new ManagementObjectSearcher(Query);

                // Get() runs the query once for this count and again for the loop; a process that
                // exits in between makes the loop empty, and the method returns an empty string.
                if (Searcher.Get().Count == 0)
                    return "No ID FOUND";

                // The return inside the loop means only the first matching object is read.
                foreach (ManagementObject Process in Searcher.Get())
                {
                    String[] OwnerInfo = new String[3];
                    // InvokeMethod copies GetOwner's output parameters into the passed array,
                    // index 0 taking the user and index 1 the domain; pname is read but not
                    // returned.
                    Process.InvokeMethod("GetOwner", (object[])OwnerInfo);
                    pname = Process["Name"].ToString();
                    User = OwnerInfo[0];
                    Domain = OwnerInfo[1];
                    if (User == String.Empty)
                    {
                        User = String.Empty;
                    }
                    if (Domain == String.Empty) Domain = String.Empty;
                    String[] sidInfo = new string[2];
                    // GetOwnerSid's output is a SID string of the same form as
                    // WindowsIdentity.User.Value, which is what FormClosing compares it with.
                    Process.InvokeMethod("GetOwnerSid", (object[])sidInfo);
                    sid = sidInfo[0];
                    return sid;
                }
            }
            catch (Exception ex)
            {
                // Errors are logged and the SID read so far is returned, which is empty when the
                // failure came before GetOwnerSid.
                modDeclarations.use_objLog.WriteToErrorLog("Function 'GetProcessInfoByPID' in USE :-" + Environment.NewLine + ex.Message, ex.StackTrace, "ERROR");
                return sid;
            }

            return sid;
        }
        /// <summary>
        /// Returns the user name owning the given process through WMI's GetOwner, or null when the
        /// query finds no such process. The query runs outside the try, so a WMI failure there
        /// reaches the caller, while a failure inside the loop is logged and returns null.
        /// </summary>
        private string GetProcessUserName(Process Process)
        {
            string functionReturnValue = default;

            ObjectQuery Query = new ObjectQuery("Select * from Win32_Process Where ProcessID = '" + Conversions.ToString(Process.Id) + "'");
            ManagementObjectSearcher Searcher = new ManagementObjectSearcher(Query);

            if (Searcher.Get().Count == 0)
                return null;

            try
            {
                foreach (ManagementObject Pross in Searcher.Get())
                {
                    string[] OwnerInfo = new string[2];
                    Pross.InvokeMethod("GetOwner", (object[])OwnerInfo);
                    functionReturnValue = OwnerInfo[0];
                    break;
                }
            }
            catch (Exception ex)
            {
                modDeclarations.use_objLog.WriteToErrorLog("Function 'GetProcessUserName' in USE :-" + Environment.NewLine + ex.Message, ex.StackTrace, "ERROR");
            }

            return functionReturnValue;

        }
        /// <summary>
        /// Opens an Explorer window rooted at Path as a separate process and remembers its id so
        /// CloseFolder can end it later. It first stores the ids of all existing explorer.exe
        /// processes in arrProcIDs; on any failure it requests a reload of the practical question
        /// and closes the form.
        /// </summary>
        private void OpenFolder(string Path)
        {
            try
            {
                //To see that the address bar in the Windows explorer is always visible
                //ie HKCU\Software\Microsoft\Windows\CurrentVersion\Explorer\CabinetState
                //Name: FullPathAddress
                //Type: REG_DWORD
                //Value: 0 
                My.MyProject.Computer.Registry.SetValue(@"HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\CabinetState", "FullPathAddress", 0);
                // Setting SeparateProcess to 1 makes Explorer open folder windows in their own
                // process, which is what lets a new window be told apart from the existing shell
                // by process id.
                My.MyProject.Computer.Registry.SetValue(@"HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced", "SeparateProcess", 1);
                var procID = "";
                SelectQuery s = new SelectQuery("SELECT * FROM Win32_Process WHERE Name = 'EXPLORER.EXE'");
                ManagementObjectSearcher os = new ManagementObjectSearcher(s);

                foreach (ManagementObject ro in os.Get())
                {
                    // Each existing explorer id is appended with a "~" separator: ids 1200 and
                    // 4410 give "1200~4410~".
                    procID += Conversions.ToString(Conversions.ToString(ro["ProcessId"].ToString().ToLower()).Trim() + '~');
                }

                // The trailing "~" is dropped before splitting, so "1200~4410~" becomes {"1200",
                // "4410"}; with no explorer running the array is {"0"}, which matches no real id.
                if (procID.Length > 1)
                    arrProcIDs = (Strings.Split(Conversions.ToString(procID.Substring(0, checked(procID.ToString().Length - 1))), "~"));
                else
                {
                    arrProcIDs = new string[1];
                    arrProcIDs[0] = "0";
                }

                // Win32_Process.Create starts explorer.exe "/e, /root" with the path wrapped in
                // one pair of quotes after any quotes inside it are removed, and a null path
                // becomes empty; the new process id from the output parameters is stored in
                // HTProcess.
                ManagementClass mgmtClass = new ManagementClass("Win32_Process");

                // Obtain in-parameters for the method
                ManagementBaseObject inParams = mgmtClass.GetMethodParameters("Create");

                // Add the input parameters.
                inParams["CommandLine"] = "explorer.exe /e, /root, \"" + (Path ?? "").Replace("\"", "") + "\"";

                // Execute the method and obtain the return values.
                ManagementBaseObject outParams = mgmtClass.InvokeMethod("Create", inParams, null);
                //process id of the opened explorer file
                HTProcess.Add(outParams["processId"].ToString(), outParams["processId"].ToString());

            }
            catch (Exception ex)
            {
                modDeclarations.use_objLog.WriteToErrorLog("Function 'OpenFolder' in USE :-" + Environment.NewLine + ex.Message, ex.StackTrace, "ERROR");
                // A failure marks the question for reloading and counts the reload in a checked
                // increment before closing this form.
                modDeclarations.blReloadPracticalQuestion = true;
                modDeclarations.intCountReloadPRQuestions = checked(modDeclarations.intCountReloadPRQuestions + 1);
                Close();
            }

        }

        /// <summary>
        /// Ends every explorer.exe process whose id was not in the arrProcIDs snapshot, which
        /// leaves the Explorer processes that existed before OpenFolder ran. arrProcIDs has to be
        /// filled by OpenFolder first; a null array makes Array.IndexOf throw, and the catch logs
        /// it and closes the form.
        /// </summary>
        private void CloseFolder()
        {
            try
            {
                SelectQuery s = new SelectQuery("SELECT * FROM Win32_Process WHERE Name = 'EXPLORER.EXE'");
                ManagementObjectSearcher os = new ManagementObjectSearcher(s);

                foreach (ManagementObject ro in os.Get())
                {
                    var outPut = new String[2];
                    var v1 = ro.InvokeMethod("GetOwner", (object[])outPut);
                    foreach (DictionaryEntry s1 in HTProcess)
                    {
                        var s2 = s1.Value.ToString();
                        // The check runs once for each HTProcess entry, so nothing is terminated
                        // while HTProcess is empty; the name test repeats the query's filter in
                        // upper case, and ids are compared as trimmed lower-case strings to match
                        // the snapshot format.
                        if (Operators.CompareString(Conversions.ToString(ro["Name"]).ToUpper(), "EXPLORER.EXE", false) == 0 && Array.IndexOf(arrProcIDs, ro["ProcessId"].ToString().ToLower().Trim()) < 0)
                        {
                            ro.InvokeMethod("Terminate", null);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                modDeclarations.use_objLog.WriteToErrorLog("Function 'CloseFolder' in USE :-" + Environment.NewLine + ex.Message, ex.StackTrace, "ERROR");
                // A failure while ending Explorer windows is logged and the form is closed.
                Close();
            }
        }

        //***************************************************
        //*           FUNCTION TO CHECK MS-WORD
        //***************************************************

        public bool CheckMSWord()
        {
            // Grades the current step of a Word task. Answer rows of Tables[3] for the current
            // STEPID are taken in numeric ANSWER_CODE order; each names a FUNCTION_CODE whose
            // Function_Name (Tables[1]) picks a clsMSWord inspection, whose parameters (Tables[2])
            // are filled with values from Tables[4], and whose result is compared with the row's
            // Answer_Value. The first mismatch sets blAnswerStatus false and stops the loop.
            // Exceptions are shown, logged and rethrown.
            DataSet useDatasetLocal;
            string strParamValue;
            DataTable filteredTableanswercode;
            DataView Answer_Code_View;
            DataTable Answer_Table = null;
            DataView Answer_View = null, Function_View_Selected = null;
            DataTable FunctionTable_orig = null, Parameter_Table_orig = null;
            DataView Parameter_View_Selected = null;
            try
            {
                strParamValue = "";
                // With no active Word document the step fails at once without reading the dataset;
                // interop_MSWord itself must be set or the access throws and the catch rethrows.
                if (modDeclarations.interop_MSWord.ActiveDocument == null)
                {
                    blAnswerStatus = false;
                    return blAnswerStatus;
                }
                // The verdict starts as a pass and only a failing check below can change it.
                blAnswerStatus = true;
                useDatasetLocal = modDeclarations.useDataset;
                // An empty Tables[0] skips every check, so the method returns true.
                if (useDatasetLocal.Tables[0].Rows.Count > 0)
                {
                    // The answer-code table is cloned with ANSWER_CODE retyped to Int32 and the
                    // rows imported, so the sort below is numeric: codes "2" and "10" run as 2
                    // then 10 instead of the text order "10", "2".
                    filteredTableanswercode = useDatasetLocal.Tables[3];
                    DataTable Answer_Code_Table_New = filteredTableanswercode.Clone();
                    Answer_Code_Table_New.Columns["ANSWER_CODE"].DataType = Type.GetType("System.Int32");
                    foreach (DataRow row in filteredTableanswercode.Rows)
                        Answer_Code_Table_New.ImportRow(row);
                    filteredTableanswercode.Dispose();
                    filteredTableanswercode = Answer_Code_Table_New;
                    Answer_Code_Table_New.Dispose();

                    Answer_Code_View = filteredTableanswercode.DefaultView;
                    // Only rows whose STEPID equals currentSkillStep are graded; ToTable copies
                    // the filtered view in ANSWER_CODE order into a new table that the loop
                    // indexes.
                    Answer_Code_View.RowFilter = "STEPID=" + modDeclarations.currentSkillStep.ToString();
                    Answer_Code_View.Sort = "ANSWER_CODE";
                    filteredTableanswercode = Answer_Code_View.ToTable();

                    //the answer code table holds the required function code for each question
                    for (int intAnsWorkfunIndex = 0, loopTo = checked(filteredTableanswercode.Rows.Count - 1); intAnsWorkfunIndex <= loopTo; intAnsWorkfunIndex = checked(intAnsWorkfunIndex + 1))
                    {
                        // Each answer row is one required check, and strParamValue is rebuilt for
                        // it from an empty string.
                        DataRow answerRow = filteredTableanswercode.Rows[intAnsWorkfunIndex];
                        strParamValue = "";
                        FunctionTable_orig = useDatasetLocal.Tables[1];
                        Function_View_Selected = FunctionTable_orig.AsDataView();
                        // An answer row with no matching function row is skipped, so it counts as
                        // passed.
                        Function_View_Selected.RowFilter = "FUNCTION_CODE=" + answerRow["FUNCTION_CODE"];

                        if (Function_View_Selected.Count > 0)
                        {
                            // The parameter table is retyped in each iteration with SERIALNO and
                            // PARAMETER_CODE as Int32, so the sort below is numeric in the same
                            // way as ANSWER_CODE.
                            Parameter_Table_orig = useDatasetLocal.Tables[2];
                            DataTable Parameter_Table_New = Parameter_Table_orig.Clone();
                            Parameter_Table_New.Columns["SERIALNO"].DataType = Type.GetType("System.Int32");
                            Parameter_Table_New.Columns["PARAMETER_CODE"].DataType = Type.GetType("System.Int32");
                            foreach (DataRow row in Parameter_Table_orig.Rows)
                                Parameter_Table_New.ImportRow(row);
                            Parameter_Table_orig.Dispose();
                            Parameter_Table_orig = Parameter_Table_New;
                            Parameter_Table_New.Dispose();

                            //parameters are sorted so that they are passed in their configured order
                            Parameter_View_Selected = Parameter_Table_orig.AsDataView();
                            Parameter_View_Selected.RowFilter = "FUNCTION_CODE=" + Function_View_Selected[0]["FUNCTION_CODE"];
                            Parameter_View_Selected.Sort = "SERIALNO, PARAMETER_CODE";

                            for (int intPar = 0, loopTo1 = checked(Parameter_View_Selected.Count - 1); intPar <= loopTo1; intPar = checked(intPar + 1))
                            {
                                Answer_Table = useDatasetLocal.Tables[4];
                                Answer_View = Answer_Table.AsDataView();
                                // For each parameter in order, Tables[4] is filtered on function,
                                // language, answer code and parameter code, and the first match's
                                // PARAMETER_VALUE is appended with a comma: values "Arial" then
                                // "12" give "Arial,12". A parameter with no stored value is
                                // skipped, so the later values move forward in the string.
                                Answer_View.RowFilter = "FUNCTION_CODE=" + answerRow["FUNCTION_CODE"]
                                    + " and FKITEMLANGUAGEID=" + answerRow["FKITEMLANGUAGEID"]
                                    + " and ANSWER_CODE=" + answerRow["ANSWER_CODE"].ToString()
                                    + " and PARAMETER_CODE=" + Parameter_View_Selected[intPar]["PARAMETER_CODE"].ToString();
                                if (Answer_View.Count > 0)
                                    strParamValue = Conversions.ToString(Interaction.IIf(Operators.CompareString(strParamValue, "", false) == 0, Answer_View[0]["PARAMETER_VALUE"], Operators.ConcatenateObject(strParamValue + ",", Answer_View[0]["PARAMETER_VALUE"])));
                            }

                            // The switch matches Function_Name exactly, case included; a name with
                            // no case here leaves blAnswerStatus unchanged, so that answer row
                            // passes.
                            switch (Function_View_Selected[0]["Function_Name"].ToString())
                            {
                                case "TotalPages":
                                    // In this pattern a null-like Answer_Value, as judged by
                                    // modDeclarations.IsDBNull, is replaced with 0 (or "" in some
                                    // cases) and compared with the wrapper's result by Visual
                                    // Basic late-bound rules, which convert between the stored
                                    // value and the returned type before comparing.
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.TotalPages(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "PaperOrientation":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.PaperOrientation().ToString(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsShapeRotated":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.IsShapeRotated(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsOpacityAdjusted":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.IsOpacityAdjusted(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "ShapeColorBrightness":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.ShapeGradientStopsBrightness(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "ShapeBringToFront":
                                    // ShapeBringToFront receives the joined parameter string and a
                                    // fixed 0 as its second argument.
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.ShapeBringToFront(strParamValue, 0), false))
                                        blAnswerStatus = false;
                                    break;
                                case "PaperHeight":
                                    // The comparison direction differs per case: most cases fail
                                    // the step when the stored value and the reading differ, while
                                    // this one and others such as the margin, BorderColor,
                                    // PageBgColor, font and header/footer cases fail it when they
                                    // are equal, so each case's operator decides what counts as a
                                    // pass.
                                    if (Operators.ConditionalCompareObjectEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSWrd.PaperHeight().ToString(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "PaperWidth":
                                    if (Operators.ConditionalCompareObjectEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSWrd.PaperWidth().ToString(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsLeftMargin":
                                    if (Operators.ConditionalCompareObjectEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.LeftMargin(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsRightMargin":
                                    if (Operators.ConditionalCompareObjectEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.RightMargin(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsTopMargin":
                                    if (Operators.ConditionalCompareObjectEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.TopMargin(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsBottomMargin":
                                    if (Operators.ConditionalCompareObjectEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.BottomMargin(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "RemoveShapeOutline":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.RemoveShapeOutline(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsSymbolAdded":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.IsSymbolAdded(strParamValue), false))
                                        blAnswerStatus = false;
                                    break;
                                case "TextBoxTextBold":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.TextBoxTextBold(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "TextBoxTextItalic":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.TextBoxTextItalic(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "RemoveTextBoxOutline":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.RemoveTextBoxOutline(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsImageInserted":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.IsImageInserted(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsImageLayoutChanged":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.IsImageLayoutChanged(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsTextInserted":
                                    // Interaction.IIf evaluates both arms, so
                                    // Conversions.ToInteger runs on Answer_Value even when it is
                                    // null-like; the stored value must convert to an integer for
                                    // this case to run without an exception.
                                    if (Operators.ConditionalCompareObjectEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, Conversions.ToInteger(answerRow["Answer_Value"])), objMSWrd.IsTextInserted(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "ShapeInsertCount":
                                    // The step fails when the stored count is greater than
                                    // ShapeInsertCount: with a stored 2, a count of 2 or 3 passes
                                    // and a count of 1 fails.
                                    if (Operators.ConditionalCompareObjectGreater(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, Conversions.ToInteger(answerRow["Answer_Value"])), objMSWrd.ShapeInsertCount(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "AlignJustify":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.AlignJustify(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsBulletsInDoc":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.IsBulletsInDoc(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "BoxBorders":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.BoxBorders(strParamValue), false))
                                        blAnswerStatus = false;
                                    break;
                                case "BorderColor":
                                    if (Operators.ConditionalCompareObjectEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.BorderColor().ToString(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "PageBgColor":
                                    if (Operators.ConditionalCompareObjectEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.PageBgColor().ToString(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "DocumentFontName":
                                    if (Operators.ConditionalCompareObjectEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.DocumentFontName(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "documenttextcolor":
                                    if (Operators.ConditionalCompareObjectEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.documenttextcolor().ToString(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "DocumentFontSize":
                                    if (Operators.ConditionalCompareObjectEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.DocumentFontSize().ToString(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "AlignCenter":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.AlignCenter(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsDocTextBold":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.IsDocTextBold(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsDocTextUnderLine":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.IsDocTextUnderLine(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "insertfooter":
                                    // Answer_Value is compared as stored here, with no null-like
                                    // substitution.
                                    if (Operators.ConditionalCompareObjectEqual(answerRow["Answer_Value"], objMSWrd.insertfooter(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "PageBgTexture":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSWrd.PageBgTexture(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "ShapeText":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSWrd.ShapeText(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsShapesGrouped":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSWrd.IsShapesGrouped(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsShapeInHeader":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.IsShapeInHeader(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsTextInHeader":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.IsTextInHeader(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "GetFontWeightOfHeader":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.GetFontWeightOfHeader(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsFonSizeChangedOfHeader":
                                    // The parameter string is converted with ToInteger, so it must
                                    // hold a single integer; an empty string or "3,4" throws, and
                                    // the catch shows, logs and rethrows.
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.IsFonSizeChangedOfHeader(Conversions.ToInteger(strParamValue)), false))
                                        blAnswerStatus = false;
                                    break;
                                case "ISWaterMarkInserted":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.ISWaterMarkInserted(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsTextBoxInserted":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.IsTextBoxInserted(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "TextBoxFillRemoved":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.TextBoxFillRemoved(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "TextBoxText":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.TextBoxText(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "TextBoxTextFontSize":
                                    // The parameter string must convert to a short, within -32768
                                    // to 32767.
                                    if (Operators.ConditionalCompareObjectEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.TextBoxTextFontSize(Conversions.ToShort(strParamValue)), false))
                                        blAnswerStatus = false;
                                    break;
                                case "TextBoxTextFontName":
                                    if (Operators.ConditionalCompareObjectEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.TextBoxTextFontName(strParamValue), false))
                                        blAnswerStatus = false;
                                    break;
                                case "TextBoxTextColor":
                                    if (Operators.ConditionalCompareObjectEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.TextBoxTextColor(strParamValue), false))
                                        blAnswerStatus = false;
                                    break;
                                case "TextBoxTextAlign":
                                    if (Operators.ConditionalCompareObjectEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.TextBoxTextAlign(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsExcelImported":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.IsExcelImported(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsCoverPage":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.IsCoverPage(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "GetPageBgColor":
                                    if (Operators.ConditionalCompareObjectEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.GetPageBgColor(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "insertheader":
                                    if (Operators.ConditionalCompareObjectEqual(answerRow["Answer_Value"], objMSWrd.insertheader(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsShapeInFooter":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.IsShapeInFooter(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "DocMode":
                                    // DocMode receives strParamValue by reference, so it can
                                    // change the string; the string is reset to empty at the next
                                    // answer row.
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.DocMode(ref strParamValue), false))
                                        blAnswerStatus = false;
                                    break;
                                case "CheckShapeType":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.CheckShapeType(strParamValue), false))
                                        blAnswerStatus = false;
                                    break;
                                case "TableContent":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.TableContent(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "TableTextFontSize":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.TableTextFontSize(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "TableTextColor":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.TableTextColor(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "TableBkColor":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.TableBkColor(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "checkMailWizardStatus":
                                    // The step fails when the stored value is greater than
                                    // getMailWizardStatus; "previewLetters" below reads the same
                                    // status but requires it to equal the stored value.
                                    if (Operators.ConditionalCompareObjectGreater(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.getMailWizardStatus(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "previewLetters":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.getMailWizardStatus(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "ListofRecipients":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.ListofRecipients(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "ListofAddressBlock":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.ListofAddressBlock(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "ISShapeFill":
                                    // The parameter string must be a single integer for
                                    // ISShapeFill, as for ISTextBoxFill further down.
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.ISShapeFill(Conversions.ToInteger(strParamValue)), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsTableInserted":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.IsTableInserted(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "RemoveAllTablesBorder":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.RemoveAllTablesBorder(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "CheckTablesBorderColor":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.CheckTablesBorderColor(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "CheckTablesBorder":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.CheckTablesBorder(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "isTableTextBold":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.isTableTextBold(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "AlignRight":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.AlignRight(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsDocTextItalic":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.IsDocTextItalic(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "ISTextBoxFill":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), 0, answerRow["Answer_Value"]), objMSWrd.ISTextBoxFill(Conversions.ToInteger(strParamValue)), false))
                                        blAnswerStatus = false;
                                    break;
                            }

                            // The first failing step ends the loop, so later answer rows are not
                            // evaluated and their wrapper calls do not run.
                            if (blAnswerStatus == false)
                            {
                                break;
                            }
                        }
                    }

                    // Only the views and tables from the last iteration are still referenced here;
                    // each is disposed when set.
                    if (Answer_View != null) Answer_View.Dispose();
                    if (Answer_Table != null) Answer_Table.Dispose();
                    if (Function_View_Selected != null) Function_View_Selected.Dispose();
                    if (FunctionTable_orig != null) FunctionTable_orig.Dispose();
                    if (Parameter_View_Selected != null) Parameter_View_Selected.Dispose();
                    if (Parameter_Table_orig != null) Parameter_Table_orig.Dispose();
                    if (filteredTableanswercode != null) filteredTableanswercode.Dispose();
                }
                useDatasetLocal.Dispose();

                return blAnswerStatus;
            }
            catch (Exception ex)
            {
                // The error is shown, logged and rethrown, so the caller receives the exception
                // instead of a false verdict.
                MessageBox.Show(ex.Message, "Programm Error Message!!!", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                modDeclarations.use_objLog.WriteToErrorLog("Function 'CheckMSWord' in USE:- " + Environment.NewLine + ex.Message, ex.StackTrace, "ERROR");
                throw ex;
            }
        }

        //***************************************************
        //*           FUNCTION TO CHECK MS-EXCEL
        //***************************************************
        public bool CheckMSExcel()
        {
            // Grades the current step of an Excel task with the same table walk as CheckMSWord:
            // answer rows for the current STEPID in numeric ANSWER_CODE order, parameter values
            // joined with commas, a switch on Function_Name calling clsMSExcel, and the first
            // mismatch ending the loop. It also keeps previousCellFormatCount between an
            // "IsDateInserted" and an "IsCellFormatApplied" step.
            DataSet useDatasetLocal;
            string strParamValue;
            DataTable filteredTableanswercode;
            DataView Answer_Code_View;
            DataTable Answer_Table = null;
            DataView Answer_View = null, Function_View_Selected = null;
            DataTable FunctionTable_orig = null, Parameter_Table_orig = null;
            DataView Parameter_View_Selected = null;
            try
            {
                strParamValue = "";
                // With no open workbook the step fails at once; interop_MSExcel must be set or the
                // access throws into the catch.
                if (modDeclarations.interop_MSExcel.Workbooks.Count == 0)
                {
                    blAnswerStatus = false;
                    return blAnswerStatus;
                }
                useDatasetLocal = modDeclarations.useDataset;
                blAnswerStatus = true;
                if (useDatasetLocal.Tables[0].Rows.Count > 0)
                {
                    filteredTableanswercode = useDatasetLocal.Tables[3];
                    DataTable Answer_Code_Table_New = filteredTableanswercode.Clone();
                    // Retyping ANSWER_CODE to Int32 makes the later sort numeric, so code 2 is
                    // graded before code 10.
                    Answer_Code_Table_New.Columns["ANSWER_CODE"].DataType = Type.GetType("System.Int32");
                    foreach (DataRow row in filteredTableanswercode.Rows)
                        Answer_Code_Table_New.ImportRow(row);
                    filteredTableanswercode.Dispose();
                    filteredTableanswercode = Answer_Code_Table_New;
                    Answer_Code_Table_New.Dispose();

                    Answer_Code_View = filteredTableanswercode.DefaultView;
                    // Only the answer rows of the current skill step are graded, copied into a new
                    // table in numeric ANSWER_CODE order.
                    Answer_Code_View.RowFilter = "STEPID=" + modDeclarations.currentSkillStep.ToString();
                    Answer_Code_View.Sort = "ANSWER_CODE";
                    filteredTableanswercode = Answer_Code_View.ToTable();

                    //the answer code table holds the required function code for each question
                    for (int intAnsWorkfunIndex = 0, loopTo = checked(filteredTableanswercode.Rows.Count - 1); intAnsWorkfunIndex <= loopTo; intAnsWorkfunIndex = checked(intAnsWorkfunIndex + 1))
                    {
                        DataRow answerRow = filteredTableanswercode.Rows[intAnsWorkfunIndex];
                        strParamValue = "";
                        FunctionTable_orig = useDatasetLocal.Tables[1];
                        Function_View_Selected = FunctionTable_orig.AsDataView();
                        // Answer rows without a matching function row are skipped and count as
                        // passed.
                        Function_View_Selected.RowFilter = "FUNCTION_CODE=" + answerRow["FUNCTION_CODE"];

                        if (Function_View_Selected.Count > 0)
                        {
                            Parameter_Table_orig = useDatasetLocal.Tables[2];
                            DataTable Parameter_Table_New = Parameter_Table_orig.Clone();
                            Parameter_Table_New.Columns["SERIALNO"].DataType = Type.GetType("System.Int32");
                            Parameter_Table_New.Columns["PARAMETER_CODE"].DataType = Type.GetType("System.Int32");
                            foreach (DataRow row in Parameter_Table_orig.Rows)
                                Parameter_Table_New.ImportRow(row);
                            Parameter_Table_orig.Dispose();
                            Parameter_Table_orig = Parameter_Table_New;
                            Parameter_Table_New.Dispose();

                            //parameters are sorted so that they are passed in their configured order
                            Parameter_View_Selected = Parameter_Table_orig.AsDataView();
                            Parameter_View_Selected.RowFilter = "FUNCTION_CODE=" + Function_View_Selected[0]["FUNCTION_CODE"];
                            // Parameters are ordered by numeric SERIALNO, then PARAMETER_CODE, so
                            // values join in that order.
                            Parameter_View_Selected.Sort = "SERIALNO, PARAMETER_CODE";

                            for (int intPar = 0, loopTo1 = checked(Parameter_View_Selected.Count - 1); intPar <= loopTo1; intPar = checked(intPar + 1))
                            {
                                Answer_Table = useDatasetLocal.Tables[4];
                                Answer_View = Answer_Table.AsDataView();
                                Answer_View.RowFilter = "FUNCTION_CODE=" + answerRow["FUNCTION_CODE"]
                                    + " and FKITEMLANGUAGEID=" + answerRow["FKITEMLANGUAGEID"]
                                    + " and ANSWER_CODE=" + answerRow["ANSWER_CODE"].ToString()
                                    + " and PARAMETER_CODE=" + Parameter_View_Selected[intPar]["PARAMETER_CODE"].ToString();
                                // Stored values for the parameters are joined with commas in
                                // sorted order, for example "Calibri,14"; a missing value is left
                                // out.
                                if (Answer_View.Count > 0)
                                    strParamValue = Conversions.ToString(Interaction.IIf(Operators.CompareString(strParamValue, "", false) == 0, Answer_View[0]["PARAMETER_VALUE"], Operators.ConcatenateObject(strParamValue + ",", Answer_View[0]["PARAMETER_VALUE"])));
                            }

                            switch (Function_View_Selected[0]["Function_Name"].ToString())
                            {
                                // Both sides are lower-cased, so the cell-content check ignores
                                // case: a stored "Total" matches a cell reading "TOTAL".
                                case "GetCellcontent":
                                    if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]))), Strings.LCase(objMSExcl.GetCellcontent()), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsTextEntered":
                                    // From here on mostly only the stored side is lower-cased
                                    // before the late-bound comparison, so the wrapper's reading
                                    // is compared as returned.
                                    if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]))), objMSExcl.IsTextEntered(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsFontSizeChanged":
                                    // int.Parse needs strParamValue to be a single integer; a
                                    // joined value such as "11,12" throws FormatException into the
                                    // catch.
                                    if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]))), objMSExcl.IsFontSizeChanged(int.Parse(strParamValue)), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsFontColorChanged":
                                    if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]))), objMSExcl.IsFontColorChanged(Conversions.ToShort(strParamValue)), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsFontNameChanged":
                                    if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]))), objMSExcl.IsFontNameChanged(strParamValue), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsRowHeightChanged":
                                    if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]))), objMSExcl.IsRowHeightChanged(Conversions.ToInteger(strParamValue)), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsColumnWidthChanged":
                                    // The parameter string must convert to a double for the
                                    // column-width check.
                                    if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]))), objMSExcl.IsColumnWidthChanged(Conversions.ToDouble(strParamValue)), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsCellMergedAndCenter":
                                    if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]))), objMSExcl.IsCellMergedAndCenter(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsTextAlignedCenter":
                                    if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]))), objMSExcl.IsTextAlignedCenter(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsCellBordered":
                                    if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]))), objMSExcl.IsCellBordered(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "BorderColorChanged":
                                    if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]))), objMSExcl.BorderColorChanged(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsShapeInserted":
                                    if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]))), objMSExcl.IsShapeInserted(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsShapeOutLineRemoved":
                                    if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]))), objMSExcl.IsShapeOutLineRemoved(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsCellShadingApplied":
                                    if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]))), objMSExcl.IsCellShadingApplied(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsPictureInserted":
                                    if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]))), objMSExcl.IsPictureInserted(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsPictureEffectInserted":
                                    if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]))), objMSExcl.IsPictureEffectInserted(strParamValue), false))
                                        blAnswerStatus = false;
                                    break;
                                case "SheetsCount":
                                    // SheetsCount is one of the cases that fail the step when the
                                    // stored value equals the reading, as are ChartStyle,
                                    // ChartTitle, ChartLegend, SheetTabColor and PageSize below.
                                    if (Operators.ConditionalCompareObjectEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]))), objMSExcl.SheetsCount(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsDateInserted":
                                    if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]))), objMSExcl.IsDateInserted(), false))
                                        blAnswerStatus = false;
                                    // The format count is recorded after the comparison, whether
                                    // this step passed or failed, for use by a later
                                    // "IsCellFormatApplied" step.
                                    previousCellFormatCount = objMSExcl.IsCellFormatApplied();
                                    break;
                                case "IsSheetRenamed":
                                    if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]))), objMSExcl.IsSheetRenamed(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsCellFormatApplied":
                                    {
                                        // The step passes only when the count has grown since the
                                        // "IsDateInserted" step: a previous count of 3 and a
                                        // current count of 4 passes, while 3 again fails.
                                        int currentCellFormatCount = objMSExcl.IsCellFormatApplied();
                                        if (!(currentCellFormatCount > previousCellFormatCount))
                                            blAnswerStatus = false;
                                        break;
                                    }
                                case "IsFormulaeUsed":
                                    if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]))), objMSExcl.IsFormulaeUsed(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "ISConditionalFormatttingInserted":
                                    if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]))), objMSExcl.ISConditionalFormatttingInserted(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "ChartType":
                                    if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]))), objMSExcl.ChartType(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "ChartStyle":
                                    if (Operators.ConditionalCompareObjectEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]))), objMSExcl.ChartStyle(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "ChartTitle":
                                    if (Operators.ConditionalCompareObjectEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]))), Strings.LCase(objMSExcl.ChartTitle()), false))
                                        blAnswerStatus = false;
                                    break;
                                case "ChartLegend":
                                    if (Operators.ConditionalCompareObjectEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]))), objMSExcl.ChartLegend(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsHyperLinkExists":
                                    if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]))), objMSExcl.IsHyperLinkExists(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "DisplayGridlines":
                                    if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]))), objMSExcl.DisplayGridlines(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "ISListDataValidationInserted":
                                    if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]))), objMSExcl.ISListDataValidationInserted(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "SheetTabColor":
                                    // SheetTabColor compares the raw Answer_Value, with no
                                    // lower-casing and no null-like substitution.
                                    if (Operators.ConditionalCompareObjectEqual(answerRow["Answer_Value"], objMSExcl.SheetTabColor(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "PageSize":
                                    if (Operators.ConditionalCompareObjectEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSExcl.PageSize(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsTextWrapped":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSExcl.IsTextWrapped(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsTextBold":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSExcl.IsTextBold(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "CheckShapeStyle":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSExcl.CheckShapeStyle(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsShapeEffectInserted":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSExcl.IsShapeEffectInserted(strParamValue), false))
                                        blAnswerStatus = false;
                                    break;
                                case "CheckPictureBorder":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSExcl.CheckPictureBorder(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsWordArtInserted":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSExcl.IsWordArtInserted(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsGroupCreated":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSExcl.IsGroupCreated(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsTextBoxInserted":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSExcl.IsTextBoxInserted(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsTextBoxHavingText":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSExcl.IsTextBoxHavingText(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsTextFontChanged":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSExcl.IsTextFontChanged(strParamValue), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsTextFontSizeChanged":
                                    // The parameter string must convert to a single for the text
                                    // font-size check.
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSExcl.IsTextFontSizeChanged(Conversions.ToSingle(strParamValue)), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsTextAlignCentered":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSExcl.IsTextAlignCentered(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "RemoveTextBoxFill":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSExcl.RemoveTextBoxFill(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsTextBoxOutLineRemoved":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSExcl.IsTextBoxOutLineRemoved(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "TextBoxTextBold":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSExcl.TextBoxTextBold(), false))
                                        blAnswerStatus = false;
                                    break;
                            }

                            // The first failing step ends the loop, so later checks do not run.
                            if (blAnswerStatus == false)
                            {
                                break;
                            }
                        }
                    }

                    if (Answer_View != null) Answer_View.Dispose();
                    if (Answer_Table != null) Answer_Table.Dispose();
                    if (Function_View_Selected != null) Function_View_Selected.Dispose();
                    if (FunctionTable_orig != null) FunctionTable_orig.Dispose();
                    if (Parameter_View_Selected != null) Parameter_View_Selected.Dispose();
                    if (Parameter_Table_orig != null) Parameter_Table_orig.Dispose();
                    if (filteredTableanswercode != null) filteredTableanswercode.Dispose();
                }

                useDatasetLocal.Dispose();
                return blAnswerStatus;
            }
            catch (Exception ex)
            {
                // The error is shown, logged and rethrown to the caller.
                MessageBox.Show(ex.Message, "Programm Error Message!!!", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                modDeclarations.use_objLog.WriteToErrorLog("Function 'CheckMSExcel' in USE :- " + Environment.NewLine + ex.Message, ex.StackTrace, "ERROR");
                throw ex;
            }
        }

        //***************************************************
        //*         FUNCTION TO CHECK MS-POWERPOINT
        //***************************************************

        public bool CheckMSPowerPoint()
        {
            // Grades the current step of a PowerPoint task with the same walk through the answer,
            // function, parameter and value tables as the Word and Excel checks, calling
            // clsMSPowerPoint for each Function_Name. Unlike those checks, it reads the function
            // table once before the loop and clears and disposes the function view at the end of
            // each iteration.
            DataSet useDatasetLocal;
            string strParamValue;
            DataTable filteredTableanswercode;
            DataView Answer_Code_View;
            DataView Function_View_Selected;
            DataTable FunctionTable_orig, Parameter_Table_orig;
            DataView Parameter_View_Selected;
            DataTable Queks_Table;
            try
            {
                strParamValue = "";
                // With no open presentation the step fails at once without reading the dataset.
                if (modDeclarations.interop_MSPowerPoint.Presentations.Count == 0)
                {
                    blAnswerStatus = false;
                    return blAnswerStatus;
                }
                blAnswerStatus = true;
                useDatasetLocal = modDeclarations.useDataset;
                if (useDatasetLocal.Tables[0].Rows.Count > 0)
                {
                    filteredTableanswercode = useDatasetLocal.Tables[3];
                    DataTable Answer_Code_Table_New = filteredTableanswercode.Clone();
                    // ANSWER_CODE is retyped to Int32 so the order of graded rows is numeric.
                    Answer_Code_Table_New.Columns["ANSWER_CODE"].DataType = Type.GetType("System.Int32");
                    foreach (DataRow row in filteredTableanswercode.Rows)
                        Answer_Code_Table_New.ImportRow(row);
                    filteredTableanswercode.Dispose();
                    filteredTableanswercode = Answer_Code_Table_New;
                    Answer_Code_Table_New.Dispose();

                    Answer_Code_View = filteredTableanswercode.DefaultView;
                    // Only answer rows whose STEPID equals currentSkillStep are graded.
                    Answer_Code_View.RowFilter = "STEPID=" + modDeclarations.currentSkillStep.ToString();
                    Answer_Code_View.Sort = "ANSWER_CODE";
                    filteredTableanswercode = Answer_Code_View.ToTable();

                    //the answer code table holds the required function code for each question
                    FunctionTable_orig = useDatasetLocal.Tables[1];
                    // Each answer row is one check; the loop stops at the first failure.
                    for (int intAnsWorkfunIndex = 0, loopTo = checked(filteredTableanswercode.Rows.Count - 1); intAnsWorkfunIndex <= loopTo; intAnsWorkfunIndex = checked(intAnsWorkfunIndex + 1))
                    {
                        DataRow answerRow = filteredTableanswercode.Rows[intAnsWorkfunIndex];
                        strParamValue = "";
                        Function_View_Selected = FunctionTable_orig.AsDataView();
                        // An answer row whose FUNCTION_CODE has no function row is skipped and
                        // counts as passed.
                        Function_View_Selected.RowFilter = "FUNCTION_CODE=" + answerRow["FUNCTION_CODE"];

                        if (Function_View_Selected.Count > 0)
                        {
                            Parameter_Table_orig = useDatasetLocal.Tables[2];
                            DataTable Parameter_Table_New = Parameter_Table_orig.Clone();
                            Parameter_Table_New.Columns["SERIALNO"].DataType = Type.GetType("System.Int32");
                            // Retyping SERIALNO and PARAMETER_CODE makes the parameter order
                            // numeric.
                            Parameter_Table_New.Columns["PARAMETER_CODE"].DataType = Type.GetType("System.Int32");
                            foreach (DataRow row in Parameter_Table_orig.Rows)
                                Parameter_Table_New.ImportRow(row);
                            Parameter_Table_orig.Dispose();
                            Parameter_Table_orig = Parameter_Table_New;
                            Parameter_Table_New.Dispose();

                            //parameters are sorted so that they are passed in their configured order
                            Parameter_View_Selected = Parameter_Table_orig.AsDataView();
                            Parameter_View_Selected.RowFilter = "FUNCTION_CODE=" + Function_View_Selected[0]["FUNCTION_CODE"];
                            Parameter_View_Selected.Sort = "SERIALNO, PARAMETER_CODE";

                            // One slot is read for each of the function's parameters, in
                            // Parameter_View_Selected order.
                            Queks_Table = useDatasetLocal.Tables[4];

                            // Each parameter's stored value is looked up by function, language,
                            // answer code and parameter code and joined with commas, for example
                            // "2,Arial".
                            for (int intPar = 0, loopTo1 = checked(Parameter_View_Selected.Count - 1); intPar <= loopTo1; intPar = checked(intPar + 1))
                            {
                                DataTable Answer_Table = Queks_Table;
                                DataView Answer_View = Answer_Table.AsDataView();
                                Answer_View.RowFilter = "FUNCTION_CODE=" + answerRow["FUNCTION_CODE"]
                                         + " and FKITEMLANGUAGEID=" + answerRow["FKITEMLANGUAGEID"]
                                         + " and ANSWER_CODE=" + answerRow["ANSWER_CODE"].ToString()
                                         + " and PARAMETER_CODE=" + Parameter_View_Selected[intPar]["PARAMETER_CODE"].ToString();
                                if (Answer_View.Count > 0)
                                    strParamValue = Conversions.ToString(Interaction.IIf(Operators.CompareString(strParamValue, "", false) == 0, Answer_View[0]["PARAMETER_VALUE"], Operators.ConcatenateObject(strParamValue + ",", Answer_View[0]["PARAMETER_VALUE"])));
                            }

                            // Function_Name is matched exactly; an unlisted name leaves the
                            // verdict unchanged.
                            switch (Function_View_Selected[0]["Function_Name"].ToString())
                            {
                                case "ViewMode":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.ViewMode(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsSlideSizeChanged":
                                    if (Operators.ConditionalCompareObjectEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.IsSlideSizeChanged().ToString(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsSlideShapeInserted":
                                    // The parameter string must be a single integer for this call,
                                    // as for the other cases that pass it through
                                    // Conversions.ToInteger.
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.IsSlideShapeInserted(Conversions.ToInteger(strParamValue)), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsShapeFlipVertical":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.IsShapeFlipVertical(Conversions.ToInteger(strParamValue)), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsSlideNoShapeFill":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.IsSlideNoShapeFill(strParamValue), false))
                                        blAnswerStatus = false;
                                    break;
                                case "RemoveShapeOutline":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.RemoveShapeOutline(Conversions.ToInteger(strParamValue)), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsImageInserted":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.IsImageInserted(Conversions.ToInteger(strParamValue)), false))
                                        blAnswerStatus = false;
                                    break;
                                // "ImageInserted" calls the parameterless IsImageInserted, while
                                // the "IsImageInserted" case above passes an integer parameter.
                                case "ImageInserted":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.IsImageInserted(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsTextBoxTextInserted":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.IsTextBoxTextInserted(Conversions.ToInteger(strParamValue)), false))
                                        blAnswerStatus = false;
                                    break;
                                case "TextBoxTextAlignmentCenter":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.TextBoxTextAlignmentCenter(Conversions.ToInteger(strParamValue)), false))
                                        blAnswerStatus = false;
                                    break;
                                case "SlideTextBoxTextColor":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.SlideTextBoxTextColor(strParamValue), false))
                                        blAnswerStatus = false;
                                    break;
                                case "SlideTextBoxFontSize":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.SlideTextBoxFontSize(strParamValue), false))
                                        blAnswerStatus = false;
                                    break;
                                case "SlideTextBoxFontFamily":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.SlideTextBoxFontFamily(strParamValue), false))
                                        blAnswerStatus = false;
                                    break;
                                case "TotalPages":
                                    // The step fails when the stored value is at least TotalPages:
                                    // with a stored 3, a count of 4 or more passes and 3 fails.
                                    // IIf evaluates both arms, so ToByte always runs and the
                                    // stored value must fit 0 to 255.
                                    if (Operators.ConditionalCompareObjectGreaterEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", Conversions.ToByte(answerRow["Answer_Value"])), objMSPPT.TotalPages(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "PageLayoutPPT":
                                    // The parameter string must convert to a byte, 0 to 255, for
                                    // PageLayoutPPT.
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.PageLayoutPPT(Conversions.ToByte(strParamValue)), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsGradientStyle":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.IsGradientStyle(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "TextBoxFontColor":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.TextBoxFontColor(strParamValue), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsShapeFillInserted":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.IsShapeFillInserted(Conversions.ToInteger(strParamValue)), false))
                                        blAnswerStatus = false;
                                    break;
                                case "ShapeOutlineRemove":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.ShapeOutlineRemove(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsShapeFlip":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.IsShapeFlip(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "ShapeEffect":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.ShapeEffect(strParamValue), false))
                                        blAnswerStatus = false;
                                    break;
                                case "ShapeTextBoxBold":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.ShapeTextBoxBold(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "TextEffect":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.TextEffect(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsBulletInserted":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.IsBulletInserted(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "BulletColor":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.BulletColor(strParamValue), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsExcelSheetImported":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.IsExcelSheetImported(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsSmartArtInserted":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.IsSmartArtInserted(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "PictureEffect":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.PictureEffect(strParamValue), false))
                                        blAnswerStatus = false;
                                    break;
                                case "InsertFooter":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.InsertFooter(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "AnimationEffect":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.AnimationEffect(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "TransitionEffect":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.TransitionEffect(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "GrayScaleView":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.GrayScaleView(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "ViewSlideShow":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.ViewSlideShow(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "SlideLayout":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.SlideLayout(strParamValue), false))
                                        blAnswerStatus = false;
                                    break;
                                case "SlideBackground":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.SlideBackground(Conversions.ToInteger(strParamValue)), false))
                                        blAnswerStatus = false;
                                    break;
                                case "InsertWordArt":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.InsertWordArt(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsImageBorder":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.IsImageBorder(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsShapeInserted":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.IsShapeInserted(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "ShapeGroupCount":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.ShapeGroupCount(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsShapeRotation":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.IsShapeRotation(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsShapeTransparency":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.IsShapeTransparency(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsShapeText":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.IsShapeText(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "ShapeFontName":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.ShapeFontName(strParamValue), false))
                                        blAnswerStatus = false;
                                    break;
                                case "ShapeFontSize":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.ShapeFontSize(Conversions.ToDouble(strParamValue)), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsTextBoxInserted":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.IsTextBoxInserted(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsTextBoxText":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.IsTextBoxText(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "TextBoxTextFontName":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.TextBoxTextFontName(strParamValue), false))
                                        blAnswerStatus = false;
                                    break;
                                case "TextBoxTextFontSize":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.TextBoxTextFontSize(Conversions.ToDouble(strParamValue)), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsPageTransition":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.IsPageTransition(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "TextBoxTextColor":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.TextBoxTextColor(strParamValue), false))
                                        blAnswerStatus = false;
                                    break;
                                case "ShapeTextColor":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.ShapeTextColor(Conversions.ToInteger(strParamValue)), false))
                                        blAnswerStatus = false;
                                    break;
                                case "FooterText":
                                    // FooterText fails the step when the raw Answer_Value equals
                                    // the footer reading, with no null-like substitution.
                                    if (Operators.ConditionalCompareObjectEqual(answerRow["Answer_Value"], objMSPPT.FooterText(strParamValue), false))
                                        blAnswerStatus = false;
                                    break;
                                case "IsPictureInserted":
                                    // Only the stored value is lower-cased before comparing with
                                    // IsPictureInserted.
                                    if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]))), objMSPPT.IsPictureInserted(), false))
                                        blAnswerStatus = false;
                                    break;
                                case "InsertFooterAllSlide":
                                    if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerRow["Answer_Value"])), "", answerRow["Answer_Value"]), objMSPPT.InsertFooterAllSlide(), false))
                                        blAnswerStatus = false;
                                    break;
                            }

                            // On the first failure the working table is disposed and the loop ends
                            // without resetting the function view for this row.
                            if (blAnswerStatus == false)
                            {
                                filteredTableanswercode.Dispose();
                                break;
                            }
                        }

                        // The function view's filter is cleared and the view disposed at the end
                        // of each iteration that did not break.
                        Function_View_Selected.RowFilter = string.Empty;
                        Function_View_Selected.Dispose();
                    }

                    filteredTableanswercode.Dispose();
                }

                useDatasetLocal.Dispose();

                return blAnswerStatus;
            }
            catch (Exception ex)
            {
                // The error is shown, logged and rethrown to the caller.
                MessageBox.Show(ex.Message, "Programm Error Message!!!", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                modDeclarations.use_objLog.WriteToErrorLog("Function 'CheckMSPowerPoint' in USE:- " + Environment.NewLine + ex.Message, ex.StackTrace, "ERROR");
                throw ex;
            }

        }
        public void CheckFlash()
        {
            int intStatus;
            // strArguments is converted to an integer, so a non-numeric value throws; 1 is a pass
            // and any other number a fail.
            intStatus = Conversions.ToInteger(objFlash.strArguments);
            if (intStatus == 1)
                blAnswerStatus = true;
            else
            {
                blAnswerStatus = false;
            }
        }

        /// <summary>
        /// Switches the current thread's UI culture and reloads the three labels' texts from this
        /// form's resources, giving them an Arial Unicode MS font and right alignment when the
        /// culture is "ar"; any failure shows a message that the locale is not supported and leaves
        /// the labels as they were at that point.
        /// </summary>
        public void SetUICulture_CanReg(string culture)
        {
            //reset UI labels for the selected culture
            var rm = new System.Resources.ResourceManager(typeof(use_frmPerformPractical));
            try
            {
                // The culture is set before any GetString call, so the lookups below use it; an
                // unknown culture name throws here and goes to the catch.
                System.Threading.Thread.CurrentThread.CurrentUICulture = new System.Globalization.CultureInfo(culture);

                // This bold 10-point font is shared by lblExit and lblTitle, while lblQuestion
                // gets its own 9-point font.
                System.Drawing.Font ArFont = new System.Drawing.Font("Arial Unicode MS", 10f, System.Drawing.FontStyle.Bold);

                lblQuestion.Text = rm.GetString("lblQuestion");
                if (Operators.CompareString(culture, "ar", false) == 0)
                {
                    lblQuestion.Font = new System.Drawing.Font("Arial Unicode MS", 9f, System.Drawing.FontStyle.Bold);
                    lblQuestion.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
                    lblQuestion.RightToLeft = RightToLeft.Yes;
                }
                // The X label takes the resource named "lblSubmit", not one named after the label.
                lblExit.Text = rm.GetString("lblSubmit");
                if (Operators.CompareString(culture, "ar", false) == 0)
                {
                    lblExit.Font = ArFont;
                    lblExit.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
                }

                lblTitle.Text = rm.GetString("lblTitle");
                if (Operators.CompareString(culture, "ar", false) == 0)
                {
                    lblTitle.Font = ArFont;
                    lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
                }
            }
            catch (Exception ex)
            {
                // A missing resource lands here too, so this message is shown for any exception in
                // the block, not only for an unknown culture.
                MessageBox.Show("Locale '" + culture + "' isn't supported", "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand);
            }
        }

        /// <summary>
        /// Exit path for the strip: asks for confirmation when the candidate clicked and the final
        /// answer is not yet submitted, stops the footer timer, works out the seconds spent and
        /// builds fullStatusReturnUrl, then closes the form in finally unless the prompt was
        /// cancelled. Load calls it with a null sender to exit without the prompt.
        /// </summary>
        public void lblExit_Click(object sender, EventArgs e)
        {
            int status = 0;
            try
            {
                // The prompt appears only for a real click (non-null sender) while finalansStatus
                // is false; the non-short-circuit "&" evaluates both operands.
                if (sender != null & !modDeclarations.finalansStatus)
                {
                    status = (int)Interaction.MsgBox("You have not yet Submitted your processfolio." + Environment.NewLine + "Are you sure you want to exit?" + Environment.NewLine + "If you click on Ok, your processfolio will not be saved.", MsgBoxStyle.OkCancel, "Confirmation");
                    // MsgBox returns 2 for Cancel; the return leaves status at 2, and the finally
                    // block then skips Close, so the practical continues.
                    if (status == 2)
                        return;
                }
                if (frFooter != null)
                {
                    frFooter.Timer1.Stop();
                    // The timer is stopped before reading, and the arithmetic treats Label1 as
                    // whole minutes and Label3 as seconds left: with totalTime 30, Label1 "12" and
                    // Label3 "45", elapsedTime is 1800 - (720 + 45) = 1035 seconds. Non-numeric
                    // label text throws into the catch.
                    modDeclarations.elapsedTime = checked(modDeclarations.totalTime * 60 - (Conversions.ToInteger(frFooter.Label1.Text) * 60 + Conversions.ToInteger(frFooter.Label3.Text)));
                }
                if (freeFormFooter != null)
                {
                    freeFormFooter.Timer1.Stop();
                    // Same computation from the free-form footer; only one of the two footers
                    // exists for a given task.
                    modDeclarations.elapsedTime = checked(modDeclarations.totalTime * 60 - (Conversions.ToInteger(freeFormFooter.Label1.Text) * 60 + Conversions.ToInteger(freeFormFooter.Label3.Text)));
                }

                // With csFileName "CS5", finalansStatus false and elapsedTime 1035 this yields
                // eraReturnUrl + "?csid=CS5&csstatus=False&tspent=1035&" followed by r_parametrs;
                // it must be built before Close, because FormClosing passes it to
                // returnToExamClient.
                modDeclarations.fullStatusReturnUrl = modDeclarations.eraReturnUrl + "?csid=" + modDeclarations.csFileName.ToString() + "&csstatus=" + modDeclarations.finalansStatus.ToString() + "&tspent=" + modDeclarations.elapsedTime.ToString() + "&" + modDeclarations.r_parametrs;
            }
            catch (Exception ex)
            {
                // Errors are shown and logged, and the finally block still closes the form, so
                // FormClosing then uses the URL as it stood before the failure.
                MessageBox.Show(ex.Message, "Programm Error Message!!!", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                modDeclarations.use_objLog.WriteToErrorLog("Error while Exiting Application :- " + Environment.NewLine + ex.Message, ex.StackTrace, "ERROR");
            }
            finally
            {
                // Close raises FormClosing, which restores the taskbar, closes the footer and
                // document and returns to the exam client; only a cancelled prompt keeps the form
                // open.
                if (status != 2) this.Close();
            }
        }

		
	}
	
}
