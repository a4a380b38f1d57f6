/*
 * Runs one practical exam item as a thin, always-on-top instruction bar with "Save & Next" and
 * "Cancel" labels across the top of the screen. The dictionary constructor copies the exam
 * client's values into the shared modDeclarations fields and the ApplicationCloser singleton. Load
 * then reads those values, fetches the item through PracticalOESServices, records its category and
 * shows a question footer. On closing, the category picks a cleanup routine for the application
 * the candidate used. The result, or a discarded answer when the close reason is "0", then goes
 * back through ApplicationCloser.returnToExamClient.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Management;
using System.Runtime.CompilerServices;
using System.Security.Principal;
using System.Timers;
using System.Windows.Forms;
using INSPIREPQ.OperatingSystem;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Newtonsoft.Json;
using PracticalOES.My;
using PracticalOESServiceLayer;

namespace PracticalOES
{
	[global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
	public partial class frmPerformPractical : System.Windows.Forms.Form
	{
		//Form overrides dispose to clean up the component list.
		[DebuggerNonUserCode()]
		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null) {
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		//Required by the Windows Form Designer
		private System.ComponentModel.IContainer components;

		/// <summary>
		/// Backing fields for the control properties below; the lblCancel and lblSubmit setters
		/// also move their Click handlers, so assign through the properties rather than these
		/// fields.
		/// </summary>
		private Label _lblCancel;
		private Panel _pnlSubmit;
		private Panel _pnlCancel;
		private Label _lblQuestion;
		private Label _lblTitle;
		private Label _lblSubmit;

		//NOTE: The following procedure is required by the Windows Form Designer
		//It can be modified using the Windows Form Designer.  
		//Do not modify it using the code editor.
		[DebuggerStepThrough()]
		private void InitializeComponent()
		{
			this.lblCancel = new System.Windows.Forms.Label();
			this.pnlSubmit = new System.Windows.Forms.Panel();
			this.lblSubmit = new System.Windows.Forms.Label();
			this.pnlCancel = new System.Windows.Forms.Panel();
			this.lblQuestion = new System.Windows.Forms.Label();
			this.lblTitle = new System.Windows.Forms.Label();
			this.pnlSubmit.SuspendLayout();
			this.pnlCancel.SuspendLayout();
			this.SuspendLayout();
			//lblCancel
			this.lblCancel.Cursor = Cursors.Hand;
			this.lblCancel.Font = new System.Drawing.Font("Tahoma", 10F, System.Drawing.FontStyle.Bold);
			this.lblCancel.ForeColor = System.Drawing.Color.Gold;
			this.lblCancel.Location = new System.Drawing.Point(0, 0);
			this.lblCancel.Name = "lblCancel";
			this.lblCancel.Size = new System.Drawing.Size(75, 15);
			this.lblCancel.TabIndex = 1;
			this.lblCancel.Text = "Cancel";
			this.lblCancel.TextAlign = System.Drawing.ContentAlignment.TopCenter;
			//pnlSubmit
			this.pnlSubmit.Controls.Add(this.lblSubmit);
			this.pnlSubmit.Location = new System.Drawing.Point(569, -2);
			this.pnlSubmit.Name = "pnlSubmit";
			this.pnlSubmit.Size = new System.Drawing.Size(114, 21);
			this.pnlSubmit.TabIndex = 12;
			//lblSubmit
			this.lblSubmit.Cursor = Cursors.Hand;
			this.lblSubmit.Font = new System.Drawing.Font("Tahoma", 11.25F, System.Drawing.FontStyle.Bold);
			this.lblSubmit.ForeColor = System.Drawing.Color.Gold;
			this.lblSubmit.Location = new System.Drawing.Point(-2, 0);
			this.lblSubmit.Name = "lblSubmit";
			this.lblSubmit.Size = new System.Drawing.Size(113, 15);
			this.lblSubmit.TabIndex = 3;
			this.lblSubmit.Text = "Save & Next";
			this.lblSubmit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.lblSubmit.UseMnemonic = false;
			//pnlCancel
			this.pnlCancel.Controls.Add(this.lblCancel);
			this.pnlCancel.Location = new System.Drawing.Point(483, -2);
			this.pnlCancel.Name = "pnlCancel";
			this.pnlCancel.Size = new System.Drawing.Size(80, 21);
			this.pnlCancel.TabIndex = 11;
			//lblQuestion
			this.lblQuestion.Font = new System.Drawing.Font("Arial", 8.25F);
			this.lblQuestion.ForeColor = System.Drawing.Color.White;
			this.lblQuestion.Location = new System.Drawing.Point(79, 1);
			this.lblQuestion.Name = "lblQuestion";
			this.lblQuestion.Size = new System.Drawing.Size(565, 18);
			this.lblQuestion.TabIndex = 13;
			this.lblQuestion.Text = "Click \'Save & Next\' to submit the answer or \'Cancel\' to go back. Do not close the " + "open application.";
			this.lblQuestion.UseMnemonic = false;
			//lblTitle
			this.lblTitle.Font = new System.Drawing.Font("Arial", 8.25F, System.Drawing.FontStyle.Bold);
			this.lblTitle.ForeColor = System.Drawing.Color.White;
			this.lblTitle.Location = new System.Drawing.Point(8, 1);
			this.lblTitle.Name = "lblTitle";
			this.lblTitle.Size = new System.Drawing.Size(74, 12);
			this.lblTitle.TabIndex = 10;
			this.lblTitle.Text = "Instruction : ";
			//frmPerformPractical
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.BackColor = System.Drawing.Color.Maroon;
			this.ClientSize = new System.Drawing.Size(695, 17);
			this.Controls.Add(this.pnlSubmit);
			this.Controls.Add(this.pnlCancel);
			this.Controls.Add(this.lblQuestion);
			this.Controls.Add(this.lblTitle);
			this.FormBorderStyle = FormBorderStyle.None;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "frmPerformPractical";
			this.ShowInTaskbar = false;
			this.Text = "MS-CIT Exam Header";
			this.TopMost = true;
			this.pnlSubmit.ResumeLayout(false);
			this.pnlCancel.ResumeLayout(false);
			this.ResumeLayout(false);
		}

		public void i()
		{
		}
		/// <summary>
		/// Each key present in the list is read through ToString and converted; a missing key
		/// resets its target to 0, an empty string or null. A value that cannot be converted throws
		/// out of the constructor before InitializeComponent runs.
		/// </summary>
		public frmPerformPractical(ref Dictionary<string, object> list)
		{
			Load += frmPerformPractical_Load;
			FormClosing += frmPerformPractical_FormClosing;
			answerJSONText = string.Empty;
			HTProcess = new Hashtable();
			objMSWin = new clsMSWindows();
			objMSWrd = new clsMSWord();
			objMSExcl = new clsMSExcel();
			objMSPPT = new clsMSPowerPoint();
			objMSOutlook = new clsMSOutlook();
			inspirepq = new INSPIREPQ.OperatingSystem.OperatingSystemChecker();
			blChPRFormFileOpen = false;
			objGen = new clsGeneral();
			pqcode = "PQCODE:";
			objLog = new ErrorLogger();
			templateApplicationId = 0;
			trackerApplicationId = 0;
			// Cleared on every construction so that a close reason from an earlier item cannot
			// carry over into FormClosing.
			PracticalOES.modDeclarations.appCloseReason = null;
			if (list.ContainsKey("ceid"))
				PracticalOES.modDeclarations.ceid = Convert.ToInt64(list["ceid"].ToString());
			else
				PracticalOES.modDeclarations.ceid = 0L;
			if (list.ContainsKey("iid"))
				PracticalOES.modDeclarations.itemID = Conversions.ToLong(list["iid"].ToString());
			else
				PracticalOES.modDeclarations.itemID = 0L;
			if (list.ContainsKey("ciaid"))
				PracticalOES.modDeclarations.candidateExamItemID = Conversions.ToLong(list["ciaid"].ToString());
			else
				PracticalOES.modDeclarations.candidateExamItemID = 0L;
			if (list.ContainsKey("eid"))
				PracticalOES.modDeclarations.examEventID = Conversions.ToLong(list["eid"].ToString());
			else
				PracticalOES.modDeclarations.examEventID = 0L;
			if (list.ContainsKey("cid"))
				PracticalOES.modDeclarations.candID = list["cid"].ToString();
			else
				PracticalOES.modDeclarations.candID = string.Empty;
			if (list.ContainsKey("uid"))
				PracticalOES.modDeclarations.g_strEnrolmentNo = list["uid"].ToString();
			else
				PracticalOES.modDeclarations.g_strEnrolmentNo = string.Empty;
			if (list.ContainsKey("OESUrl"))
				PracticalOES.modDeclarations.oesAppUrl = list["OESUrl"].ToString();
			else
				PracticalOES.modDeclarations.oesAppUrl = string.Empty;
			if (list.ContainsKey("openingfrm"))
				ApplicationCloser.Instance.OpeningForm = (Form)list["openingfrm"];
			else
				ApplicationCloser.Instance.OpeningForm = null;
			if (list.ContainsKey("AppInfo"))
				ApplicationCloser.Instance.AppInfo = list["AppInfo"].ToString();
			else
				ApplicationCloser.Instance.AppInfo = null;
			// Unlike the other keys, marksPerItem and negMarksPerItem have no else branch, so a
			// missing key keeps whatever value the shared field already held.
			if (list.ContainsKey("marksPerItem"))
				PracticalOES.modDeclarations.marksPerItem = Conversions.ToDouble(list["marksPerItem"].ToString());
			if (list.ContainsKey("negMarksPerItem"))
				PracticalOES.modDeclarations.negativeMarksPerItem = Conversions.ToDouble(list["negMarksPerItem"].ToString());
			if (list.ContainsKey("lname"))
				PracticalOES.modDeclarations.g_strLanguage = list["lname"].ToString();
			else
				PracticalOES.modDeclarations.g_strLanguage = string.Empty;
			if (list.ContainsKey("lid"))
				PracticalOES.modDeclarations.languageID = list["lid"].ToString();
			else
				PracticalOES.modDeclarations.languageID = string.Empty;
			if (list.ContainsKey("sessionId"))
			{
				PracticalOES.modDeclarations.sessionId = list["sessionId"].ToString();
				// Only the fact of receipt is logged; the session id and the token itself are not
				// written to the log.
				objLog.WriteToErrorLog("sessionId received", "", "LOG");
			}
			else
			{
				PracticalOES.modDeclarations.sessionId = string.Empty;
			}
			if (list.ContainsKey("csrfToken"))
			{
				PracticalOES.modDeclarations.csrfToken = list["csrfToken"].ToString();
				objLog.WriteToErrorLog("csrfToken received", "", "LOG");
			}
			else
			{
				PracticalOES.modDeclarations.csrfToken = string.Empty;
			}
			if (list.ContainsKey("EvidenceAppInfo"))
			{
				ApplicationCloser.Instance.EvidenceAppInfo = list["EvidenceAppInfo"].ToString();
			}
			else
			{
				ApplicationCloser.Instance.EvidenceAppInfo = null;
			}
			if (list.ContainsKey("ilid"))
				PracticalOES.modDeclarations.itemLanguageID = Conversions.ToLong(list["ilid"].ToString());
			else
				PracticalOES.modDeclarations.itemLanguageID = 0L;
			InitializeComponent();
		}
		/// <summary>
		/// frmExObj is not read, and neither this constructor nor the parameterless one touches
		/// modDeclarations or ApplicationCloser, so Load relies on values left there by an earlier
		/// setup.
		/// </summary>
		public frmPerformPractical(ref object frmExObj)
		{
			Load += frmPerformPractical_Load;
			FormClosing += frmPerformPractical_FormClosing;
			answerJSONText = string.Empty;
			HTProcess = new Hashtable();
			objMSWin = new clsMSWindows();
			objMSWrd = new clsMSWord();
			objMSExcl = new clsMSExcel();
			objMSPPT = new clsMSPowerPoint();
			objMSOutlook = new clsMSOutlook();
			inspirepq = new INSPIREPQ.OperatingSystem.OperatingSystemChecker();
			blChPRFormFileOpen = false;
			objGen = new clsGeneral();
			pqcode = "PQCODE:";
			objLog = new ErrorLogger();
			templateApplicationId = 0;
			trackerApplicationId = 0;
			InitializeComponent();
		}
		public frmPerformPractical() : base()
		{
			Load += frmPerformPractical_Load;
			FormClosing += frmPerformPractical_FormClosing;
			answerJSONText = string.Empty;
			HTProcess = new Hashtable();
			objMSWin = new clsMSWindows();
			objMSWrd = new clsMSWord();
			objMSExcl = new clsMSExcel();
			objMSPPT = new clsMSPowerPoint();
			objMSOutlook = new clsMSOutlook();
			inspirepq = new INSPIREPQ.OperatingSystem.OperatingSystemChecker();
			blChPRFormFileOpen = false;
			objGen = new clsGeneral();
			pqcode = "PQCODE:";
			objLog = new ErrorLogger();
			templateApplicationId = 0;
			trackerApplicationId = 0;
			InitializeComponent();
		}
		private PracticalOESServices practicalOESService;
		private object m_TaskID;
		private Hashtable HTProcess;
		private clsMSWindows objMSWin;
		private clsMSWord objMSWrd;
		private clsMSExcel objMSExcl;
		private clsMSPowerPoint objMSPPT;
		private clsMSOutlook objMSOutlook;
		private frmShowFlash objFlash;
		private OperatingSystemChecker inspirepq;
		/// <summary>
		/// Gates cleanup in the Word, Excel, PowerPoint, Database and Internet Explorer branches of
		/// FormClosing; the Outlook branch closes regardless of it.
		/// </summary>
		private bool blChPRFormFileOpen;
		private clsGeneral objGen;
		/// <summary>
		/// Marker prefix that FormClosing strips from strPRFileName before passing it to
		/// ResetToDefault in the INSPIREPQ branch.
		/// </summary>
		private string pqcode;
		private ErrorLogger objLog;
		private string[] arrProcIDs;
		private string trackerXTemplateFile;
		private string trackerXJsonFile;
		/// <summary>
		/// Process ids started for the ERATRAC category; 0 means no process is tracked, and
		/// FormClosing resets each one to 0 after a successful kill.
		/// </summary>
		private int templateApplicationId;
		private int trackerApplicationId;
		string strSQL;
		string strPRSubjectCode;
		string strPRQuestionCode;
		/// <summary>
		/// Category name loaded from the question data; it is the only thing FormClosing uses to
		/// choose a cleanup branch.
		/// </summary>
		string strSubjectCategory;
		string strCurrentAutoCode;
		string strQuestionText;
		string strQuestionText1;
		string strPRFileName;
		string strQstFile;
		string answerJSONText;
		Boolean blAnswerStatus;
		Boolean blnPracSaveStatus;
		frmPRQuestionFooter frFooter;
		private void frmPerformPractical_Load(object sender, EventArgs e)
		{
			try
			{
				// Cookies are set only for non-empty values, so a form built without sessionId or
				// csrfToken makes unauthenticated service calls.
				practicalOESService = new PracticalOESServices(modDeclarations.isQCMode);
				if (!string.IsNullOrEmpty(modDeclarations.sessionId))
					practicalOESService.setCookie(modDeclarations.sessionId);
				if (!string.IsNullOrEmpty(modDeclarations.csrfToken))
					practicalOESService.setCsrfCookie(modDeclarations.csrfToken);
				this.Left = 0;
				this.Top = 0;
				this.Height = 20;
				// Throws if OpeningForm is null, for example after the constructors that do not
				// set it; the catch below then shows the error and closes the form.
				this.Width = ApplicationCloser.Instance.OpeningForm.Width;
				// Right-aligns the buttons: with an opening form 1024 wide, pnlSubmit (114) goes
				// to 910, pnlCancel (80) to 830, and lblQuestion becomes 860 wide.
				pnlSubmit.Left = this.Width - pnlSubmit.Width;
				pnlCancel.Left = pnlSubmit.Left - pnlCancel.Width;
				lblQuestion.Width = pnlSubmit.Left - 50;
				My.MyProject.Forms.mdiQOESMain.Hide();
				objLog.WriteToErrorLog("Perform Practical loaded successfully ", "", "LOG");
				DataSet dsPracticalQuestion = practicalOESService.getPracticalQuestionbyID(modDeclarations.oesAppUrl, modDeclarations.itemID, modDeclarations.languageID, modDeclarations.itemLanguageID);
				// Expects at least one row in table 0 and one in table 1; an empty result throws,
				// and the catch below shows the error and closes the form.
				strQuestionText = Conversions.ToString(dsPracticalQuestion.Tables[0].Rows[0]["ITEMTEXT"]);
				strPRFileName = Conversions.ToString(dsPracticalQuestion.Tables[0].Rows[0]["ITEMFILEPATH"]);
				strSubjectCategory = Conversions.ToString(dsPracticalQuestion.Tables[1].Rows[0]["CATEGORYNAME"]);
				// The footer is sized from the opening form and closed first in FormClosing, so it
				// never outlives this bar.
				frFooter = new frmPRQuestionFooter(ApplicationCloser.Instance.OpeningForm.Height, ApplicationCloser.Instance.OpeningForm.Width, strQuestionText);
				frFooter.Show();
				objLog.WriteToErrorLog("Question Footer loaded successfully ", "", "LOG");
				// Both outcomes restore the default cursor; a false result only ends Load early.
				if (!PreLoadSettings())
				{
					Cursor = Cursors.Default;
					return;
				}
				Cursor = Cursors.Default;
			}
			catch (Exception ex)
			{
				objLog.WriteToErrorLog(ex.Message, ex.StackTrace, "ERROR");
				// Closing here still runs FormClosing, where strSubjectCategory may be null, so
				// none of the category branches match and the item is reported back as is.
				MessageBox.Show(ex.Message, "Programm Error Message!!! Contact your Support Executive", MessageBoxButtons.OK, MessageBoxIcon.Error);
				Close();
			}
		}
		private void frmPerformPractical_FormClosing(object sender, FormClosingEventArgs e)
		{
			if (frFooter != null)
				frFooter.Close();
			// SID of the user running the exam, used by the Outlook branch to kill only that
			// user's OUTLOOK process.
			string CurrentLogonUserSID = WindowsIdentity.GetCurrent().User.Value;
			// Category comparisons are exact and case-sensitive, so a category that matches none
			// of them gets no application cleanup.
			if (((string)strSubjectCategory == "MS Windows"))
			{
				CloseFolder();
				var FSO = new Scripting.FileSystemObject();
				if (!string.IsNullOrEmpty(modDeclarations.g_strEnrolmentNo))
				try
				{
					FSO = new Scripting.FileSystemObject();
					Scripting.File FSOFiles;
					Scripting.Folder FSOTempFolder;
					Scripting.Folder FSOSubTempFolder;
					// The folder is the system temp path joined directly to the enrolment number
					// with no separator added, so Path.GetTempPath must end in a backslash. An
					// empty enrolment number skips this cleanup.
					FSOTempFolder = FSO.GetFolder(Path.GetTempPath() + modDeclarations.g_strEnrolmentNo);
					// Cleanup runs in three passes: files in the enrolment folder, then files in
					// each subfolder, then the subfolders themselves.
					foreach (Scripting.File FSOFiles_loopVariable in FSOTempFolder.Files)
					{
						FSOFiles = FSOFiles_loopVariable;
						string option0 = FSOFiles.Path;
						// The body runs at most once: after the delete, option becomes null, and
						// the VB comparison treats null as equal to "", which ends the loop; an
						// empty path skips the delete.
						for (; !Operators.ConditionalCompareObjectEqual(option0, "", false); option0 = null)
							FSO.DeleteFile(Conversions.ToString(option0), true);
					}
					FSOTempFolder = FSO.GetFolder(Path.GetTempPath() + modDeclarations.g_strEnrolmentNo);
					foreach (Scripting.Folder FSOSubTempFolder_loopVariable in FSOTempFolder.SubFolders)
					{
						FSOSubTempFolder = FSOSubTempFolder_loopVariable;
						Scripting.File FSOFile;
						foreach (Scripting.File FSOFile_loopVariable in FSOSubTempFolder.Files)
						{
							FSOFile = FSOFile_loopVariable;
							string option = FSOFile.Path;
							for (; !Operators.ConditionalCompareObjectEqual(option, "", false); option = null)
								FSO.DeleteFile(Conversions.ToString(option), true);
						}
					}
					FSOTempFolder = FSO.GetFolder(Path.GetTempPath() + modDeclarations.g_strEnrolmentNo);
					foreach (Scripting.Folder FSOSubTempFolder_loopVariable in FSOTempFolder.SubFolders)
					{
						FSOSubTempFolder = FSOSubTempFolder_loopVariable;
						string option = FSOSubTempFolder.Path;
						for (; !Operators.ConditionalCompareObjectEqual(option, "", false); option = null)
							FSO.DeleteFolder(Conversions.ToString(option), true);
					}
				}
				catch (Exception ex)
				{
					objLog.WriteToErrorLog(ex.Message, ex.StackTrace, "ERROR");
				}
				try
				{
					// Kills every process whose name starts with notepad or calc, whoever started
					// it; a failure on one process stops the loop and is only logged.
					Process[] LoadedProcesses = Process.GetProcesses();
					for (int PCon = 0, loopTo = LoadedProcesses.Length - 1; PCon <= loopTo; PCon++)
					{
						var ExpProc = LoadedProcesses[PCon];
						if (ExpProc.ProcessName.StartsWith("notepad") | ExpProc.ProcessName.StartsWith("calc"))
							ExpProc.Kill();
					}
				}
				catch (Exception ex)
				{
					objLog.WriteToErrorLog(ex.Message, ex.StackTrace, "ERROR");
				}
			}
			else if (Operators.CompareString(strSubjectCategory, "MS Word", false) == 0)
			{
				if (blChPRFormFileOpen == true)
					objMSWrd.CloseWord(My.MyProject.Application.Info.DirectoryPath + @"\Files\testfile.doc");
			}
			else if (Operators.CompareString(strSubjectCategory, "MS Excel", false) == 0)
			{
				if (blChPRFormFileOpen == true)
					objMSExcl.CloseExcel(Conversions.ToString(My.MyProject.Application.Info.DirectoryPath + @"\Files\" + Interaction.IIf(Operators.CompareString(strPRFileName, "", false) == 0, "testfile.xls", strPRFileName)));
			}
			else if (Operators.CompareString(strSubjectCategory, "MS PowerPoint", false) == 0)
			{
				if (blChPRFormFileOpen == true)
					objMSPPT.ClosePPT();
			}
			else if (Operators.CompareString(strSubjectCategory, "Database", false) == 0)
			{
				if (blChPRFormFileOpen == true)
					objFlash.Close();
			}
			else if (Operators.CompareString(strSubjectCategory, "MS Outlook", false) == 0)
			{
				// Only the first OUTLOOK process whose owner value from GetProcessInfoByPID equals
				// the current SID is killed; the loop then stops.
				objMSOutlook.CloseOutlook();
				try
				{
					Process[] LoadedProcesses = Process.GetProcesses();
					for (int PCon = 0, loopTo1 = LoadedProcesses.Length - 1; PCon <= loopTo1; PCon++)
					{
						var ExpProc = LoadedProcesses[PCon];
						if (Operators.CompareString(ExpProc.ProcessName, "OUTLOOK", false) == 0)
						{
							int ProcID = ExpProc.Id;
							string UserDomain;
							string strUsername = "";
							string strDomain = "";
							UserDomain = GetProcessInfoByPID(ProcID, ref strUsername, ref strDomain);
							if (Operators.CompareString(UserDomain, CurrentLogonUserSID, false) == 0)
							{
								ExpProc.Kill();
								break;
							}
						}
					}
				}
				catch (Exception ex)
				{
					objLog.WriteToErrorLog(ex.Message, ex.StackTrace, "ERROR");
				}
			}
			else if (Operators.CompareString(strSubjectCategory, "Internet Explorer", false) == 0)
			{
				if (blChPRFormFileOpen == true)
					objFlash.Close();
			}
			else if ((string)strSubjectCategory == "INSPIREPQ")
				inspirepq.ResetToDefault(strPRFileName.Replace(pqcode, ""));
			else if ((string)strSubjectCategory == "ERATRAC")
			{
				// The tracker process is killed and its JSON file deleted whether or not a
				// template process exists; File.Exists returns false when the path was never set.
				if (trackerApplicationId != 0)
				{
					try
					{
						var procTemp = Process.GetProcessById(trackerApplicationId);
						procTemp.Kill();
						procTemp.WaitForExit();
						procTemp.Dispose();
						trackerApplicationId = 0;
					}
					catch (Exception ex)
					{
						objLog.WriteToErrorLog(ex.Message, ex.StackTrace, "ERROR");
					}
				}
				if (File.Exists(trackerXJsonFile))
					File.Delete(trackerXJsonFile);
				if (templateApplicationId != 0)
				{
					// GetProcessById throws if the process has already gone; that is logged and the
					// template file below is still deleted. The id is reset to 0
					// only when a kill actually happens.
					try
					{
						if (Process.GetProcessById(templateApplicationId).HasExited == false)
						{
							var procTemp = Process.GetProcessById(templateApplicationId);
							procTemp.Kill();
							procTemp.WaitForExit();
							procTemp.Dispose();
							templateApplicationId = 0;
						}
					}
					catch (Exception ex)
					{
						objLog.WriteToErrorLog(ex.Message, ex.StackTrace, "ERROR");
					}
					if (File.Exists(trackerXTemplateFile))
						File.Delete(trackerXTemplateFile);
				}
			}
			// Close reason "0" discards the answer: the status is cleared and a null answer is
			// sent back.
			if (Operators.CompareString(modDeclarations.appCloseReason, "0", false) == 0)
			{
				blAnswerStatus = false;
				answerJSONText = null;
			}
			// Called on every close path, including after a failed Load, so the exam client always
			// gets control back.
			ApplicationCloser.Instance.returnToExamClient(this, modDeclarations.appCloseReason, blAnswerStatus, answerJSONText, blnPracSaveStatus);
		}

		/// <summary>
		/// The setter detaches lblCancel_Click from the old label before attaching it to the new
		/// one, so the assignment in InitializeComponent is what wires the Cancel click.
		/// </summary>
		internal virtual Label lblCancel
		{
			get
			{
				return _lblCancel;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler eventHandler = lblCancel_Click;
				if (_lblCancel != null)
				{
					_lblCancel.Click -= eventHandler;
				}

				_lblCancel = value;
				if (_lblCancel != null)
				{
					_lblCancel.Click += eventHandler;
				}
			}
		}

		internal virtual Panel pnlSubmit
		{
			get
			{
				return _pnlSubmit;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_pnlSubmit = value;
			}
		}

		internal virtual Panel pnlCancel
		{
			get
			{
				return _pnlCancel;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_pnlCancel = value;
			}
		}

		internal virtual Label lblQuestion
		{
			get
			{
				return _lblQuestion;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_lblQuestion = value;
			}
		}

		internal virtual Label lblTitle
		{
			get
			{
				return _lblTitle;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_lblTitle = value;
			}
		}

		internal virtual Label lblSubmit
		{
			get
			{
				return _lblSubmit;
			}

			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				// Same handler swap as lblCancel: assigning a new label moves lblSubmit_Click to
				// it, and assigning null leaves Submit with no click handling.
				EventHandler eventHandler = lblSubmit_Click;
				if (_lblSubmit != null)
				{
					_lblSubmit.Click -= eventHandler;
				}

				_lblSubmit = value;
				if (_lblSubmit != null)
				{
					_lblSubmit.Click += eventHandler;
				}
			}
		}
	}
}
