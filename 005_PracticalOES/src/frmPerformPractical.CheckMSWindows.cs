/*
 * Compares the state of the local Windows machine with expected answers stored for the current
 * candidate item. It fetches a five-table DataSet from practicalOESService, using the identifiers
 * held in modDeclarations. It then walks the item's answer rows in ANSWER_CODE order and builds an
 * argument string for each answer's function. Each function name is dispatched to a matching
 * objMSWin check, and the check's result is lowercased and compared with the stored expected
 * value. The first mismatch clears the shared blAnswerStatus field and ends the scan. Nothing here
 * sets blAnswerStatus to true, so a full match leaves the caller's prior value in place.
 */
using System.Data;
using System.Runtime.CompilerServices;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Windows.Forms;

namespace PracticalOES
{
	public partial class frmPerformPractical : System.Windows.Forms.Form
	{
		/// <summary>
		/// The only outward effect is on blAnswerStatus, plus whatever the objMSWin checks do.
		/// Three kinds of item leave blAnswerStatus unchanged: one with no item row, one whose
		/// answers all match, and one whose answers name no known function.
		/// </summary>
		public void CheckMSWindows()
		{
			System.Data.DataSet dsResult;
			// Starts empty so that the first value appended gets no leading comma.
			string parameterValue = "";
			// As used below, table 0 gives the item language. Table 1 lists functions by
			// FUNCTION_CODE with a Function_Name, and table 2 lists each function's parameters
			// with SERIALNO and PARAMETER_CODE. Table 3 holds the expected answers with
			// ANSWER_CODE, FUNCTION_CODE and Answer_Value. Table 4 holds each answer's
			// PARAMETER_VALUE per parameter code.
			dsResult = practicalOESService.checkPracticalAnswer(modDeclarations.oesAppUrl, modDeclarations.ceid, modDeclarations.candidateExamItemID, modDeclarations.itemID, modDeclarations.itemLanguageID);
			// With no item row there is nothing to compare, so the whole check is skipped and only
			// dsResult is disposed.
			if (dsResult.Tables[0].Rows.Count > 0)
			{
				System.Data.DataTable dtAnswerParameters;
				System.Data.DataView dtvAnswerParameters;
				System.Data.DataView dtvItemFunction = null;
				System.Data.DataTable dtFunction = null;
				System.Data.DataView dvResultFunction = null;
				System.Data.DataTable dtReplyParameters = null;
				System.Data.DataTable dtFunctionParameter = null;
				System.Data.DataView dvFunctionParameter = null;
				dtAnswerParameters = dsResult.Tables[3];
				// Setting the filter through DefaultView changes table 3's shared default view,
				// which keeps this filter and sort after the method returns.
				dtvAnswerParameters = dtAnswerParameters.DefaultView;
				// Only the language of the first item row is used; answer rows for any other
				// language are filtered out.
				dtvAnswerParameters.RowFilter = "FKITEMLANGUAGEID=" + dsResult.Tables[0].Rows[0]["FKITEMLANGUAGEID"];
				dtvAnswerParameters.Sort = "ANSWER_CODE";
				// ToTable copies the filtered, sorted view into a new table. Indexing Rows on the
				// original table would ignore both the filter and the ANSWER_CODE order, so this
				// copy is what makes answers get checked, and the scan stop, in code order.
				dtAnswerParameters = dtvAnswerParameters.ToTable();
				parameterValue = "";
				// With no matching answer rows loopTo is -1, the loop body never runs, and
				// blAnswerStatus is left as it was.
				int loopTo = dtAnswerParameters.Rows.Count - 1;
				for (int intAP = 0; intAP <= loopTo; intAP++)
				{
					// Cleared before each answer so that argument values from one answer never
					// carry into the next.
					parameterValue = "";
					// Find Function using AnswerCode
					dtFunction = dsResult.Tables[1];
					// AsDataView gives a fresh view on each pass, so this filter does not disturb
					// other views of table 1.
					dvResultFunction = dtFunction.AsDataView();
					// An answer whose FUNCTION_CODE matches no function row is skipped and does
					// not affect the result.
					dvResultFunction.RowFilter = "FUNCTION_CODE=" + dtAnswerParameters.Rows[intAP]["FUNCTION_CODE"];
					if (dvResultFunction.Count > 0)
					{
						// Find Function's Parameters
						dtReplyParameters = dsResult.Tables[2];
						// This is table 2's shared DefaultView, so each answer overwrites its
						// filter and sort. The rows read below always reflect the filter just set.
						dtvItemFunction = dtReplyParameters.DefaultView;
						// Keys on the FUNCTION_CODE of the matched function row, which equals the
						// answer's own code used in the filter above.
						dtvItemFunction.RowFilter = "FUNCTION_CODE=" + dvResultFunction[0]["FUNCTION_CODE"];
						// Sorting by SERIALNO, then PARAMETER_CODE, fixes the order in which
						// parameter values are joined into parameterValue.
						dtvItemFunction.Sort = "SERIALNO, PARAMETER_CODE";
						int loopTo1 = dtvItemFunction.Count - 1;
						// Arrange parameters of functions through serial no
						for (int intFP = 0; intFP <= loopTo1; intFP++)
						{
							// Table 4 is fetched and given a fresh view for every parameter, so
							// each lookup starts from an unfiltered view.
							dtFunctionParameter = dsResult.Tables[4];
							dvFunctionParameter = dtFunctionParameter.AsDataView();
							// Picks this answer's stored value for one parameter, matching
							// function, language, answer and parameter code together. A parameter
							// with no stored value adds nothing to parameterValue.
							dvFunctionParameter.RowFilter = "FUNCTION_CODE=" + dtAnswerParameters.Rows[intAP]["FUNCTION_CODE"] + " and FKITEMLANGUAGEID=" + dtAnswerParameters.Rows[intAP]["FKITEMLANGUAGEID"] + " and ANSWER_CODE=" + dtAnswerParameters.Rows[intAP]["ANSWER_CODE"] + " and PARAMETER_CODE=" + dtvItemFunction[intFP]["PARAMETER_CODE"];
							// A rooted path replaces everything gathered so far; any other value
							// is appended after a comma, or stands alone while parameterValue is
							// empty. For values C:\Exam, Notes, Week1, the string becomes C:\Exam,
							// then C:\Exam,Notes, then C:\Exam,Notes,Week1. A later rooted D:\Out
							// would reset it to D:\Out.
							if (dvFunctionParameter.Count > 0)
							{
								// Create the parameter values
								if (System.IO.Path.IsPathRooted(Conversions.ToString(dvFunctionParameter[0]["PARAMETER_VALUE"])))
									parameterValue = Conversions.ToString(dvFunctionParameter[0]["PARAMETER_VALUE"]);
								else
									parameterValue = Conversions.ToString(Interaction.IIf(parameterValue == "", RuntimeHelpers.GetObjectValue(dvFunctionParameter[0]["PARAMETER_VALUE"]), Operators.ConcatenateObject(parameterValue + ",", dvFunctionParameter[0]["PARAMETER_VALUE"])));
							}
						}
						// Set by any case that finds a mismatch, and checked after the switch to
						// stop scanning further answers.
						bool answerMismatch = false;
						// Dispatch is an exact, case-sensitive match on Function_Name. A name with
						// no case leaves answerMismatch false, so that answer counts as passing.
						switch (Conversions.ToString(dvResultFunction[0]["Function_Name"]))
						{
							case "CheckFolder":
								{
									// Both sides are lowercased before a binary compare, so the
									// match ignores letter case but not spacing or punctuation.
									// When modDeclarations.IsDBNull flags the expected value, an
									// empty string is compared instead. Every case below repeats
									// this pattern with a different objMSWin call.
									if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswerParameters.Rows[intAP]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtAnswerParameters.Rows[intAP]["Answer_Value"])))), Strings.LCase(objMSWin.CheckFolder(parameterValue)), false))
									{
										// Only failure is recorded here; this method never sets
										// blAnswerStatus back to true.
										blAnswerStatus = false;
										answerMismatch = true;
									}
									break;
								}

							case "CheckFile":
								{
									if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswerParameters.Rows[intAP]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtAnswerParameters.Rows[intAP]["Answer_Value"])))), Strings.LCase(objMSWin.CheckFile(parameterValue)), false))
									{
										blAnswerStatus = false;
										answerMismatch = true;
									}
									break;
								}

							case "CheckShortcut":
								{
									// Several checks take a second argument that is always passed
									// as an empty string, so parameterValue is the only
									// answer-specific input they receive.
									if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswerParameters.Rows[intAP]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtAnswerParameters.Rows[intAP]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSWin.CheckShortcut(parameterValue, ""))), false))
									{
										blAnswerStatus = false;
										answerMismatch = true;
									}
									break;
								}

							case "CheckAttribute":
								{
									if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswerParameters.Rows[intAP]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtAnswerParameters.Rows[intAP]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSWin.CheckAttribute(parameterValue, ""))), false))
									{
										blAnswerStatus = false;
										answerMismatch = true;
									}
									break;
								}

							case "FilesView":
								{
									if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswerParameters.Rows[intAP]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtAnswerParameters.Rows[intAP]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSWin.FilesView(parameterValue, ""))), false))
									{
										blAnswerStatus = false;
										answerMismatch = true;
									}
									break;
								}

							case "CheckFont":
								{
									if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswerParameters.Rows[intAP]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtAnswerParameters.Rows[intAP]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSWin.CheckFont(parameterValue))), false))
									{
										blAnswerStatus = false;
										answerMismatch = true;
									}
									break;
								}

							case "CheckTFile":
								{
									if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswerParameters.Rows[intAP]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtAnswerParameters.Rows[intAP]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSWin.CheckTFile(parameterValue, ""))), false))
									{
										blAnswerStatus = false;
										answerMismatch = true;
									}
									break;
								}

							case "CheckRTFFile":
								{
									if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswerParameters.Rows[intAP]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtAnswerParameters.Rows[intAP]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSWin.CheckRTFFile(parameterValue, ""))), false))
									{
										blAnswerStatus = false;
										answerMismatch = true;
									}
									break;
								}

							case "CheckMousePointer":
								{
									if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswerParameters.Rows[intAP]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtAnswerParameters.Rows[intAP]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSWin.CheckMousePointer(parameterValue))), false))
									{
										blAnswerStatus = false;
										answerMismatch = true;
									}
									break;
								}

							case "CheckOS":
								{
									// The OS case calls objMSWin.OSVersion rather than a method
									// named after the case.
									if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswerParameters.Rows[intAP]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtAnswerParameters.Rows[intAP]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSWin.OSVersion(parameterValue, ""))), false))
									{
										blAnswerStatus = false;
										answerMismatch = true;
									}
									break;
								}

							case "CheckScreenRes":
								{
									if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswerParameters.Rows[intAP]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtAnswerParameters.Rows[intAP]["Answer_Value"])))), Strings.LCase(objMSWin.ScreenResolution(parameterValue, "")), false))
									{
										blAnswerStatus = false;
										answerMismatch = true;
									}
									break;
								}

							case "CheckCurrency":
								{
									if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswerParameters.Rows[intAP]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtAnswerParameters.Rows[intAP]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSWin.CheckCurrency(parameterValue))), false))
									{
										blAnswerStatus = false;
										answerMismatch = true;
									}
									break;
								}

							case "ScreenSaver":
								{
									if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswerParameters.Rows[intAP]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtAnswerParameters.Rows[intAP]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSWin.GetScreenSaver(parameterValue))), false))
									{
										blAnswerStatus = false;
										answerMismatch = true;
									}
									break;
								}

							case "FileSize":
								{
									// The size the check returns is turned into a string and
									// lowercased, so the stored expected value must match that
									// text form exactly.
									if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswerParameters.Rows[intAP]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtAnswerParameters.Rows[intAP]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSWin.FileSize(parameterValue))), false))
									{
										blAnswerStatus = false;
										answerMismatch = true;
									}
									break;
								}

							case "CheckRam":
								{
									if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswerParameters.Rows[intAP]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtAnswerParameters.Rows[intAP]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSWin.RAM(parameterValue))), false))
									{
										blAnswerStatus = false;
										answerMismatch = true;
									}
									break;
								}

							case "CheckDtFormat":
								{
									// This check takes no arguments, and neither do the wallpaper,
									// calculator view, screen-saver text and background theme
									// checks. Any parameter values gathered for these functions
									// are therefore ignored.
									if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswerParameters.Rows[intAP]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtAnswerParameters.Rows[intAP]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSWin.DateFormatPC())), false))
									{
										blAnswerStatus = false;
										answerMismatch = true;
									}
									break;
								}

							case "CheckWPaper":
								{
									if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswerParameters.Rows[intAP]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtAnswerParameters.Rows[intAP]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSWin.GetDesktopWallpaper())), false))
									{
										blAnswerStatus = false;
										answerMismatch = true;
									}
									break;
								}

							case "CheckmyDocuments":
								{
									if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswerParameters.Rows[intAP]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtAnswerParameters.Rows[intAP]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSWin.MyDocuments(parameterValue))), false))
									{
										blAnswerStatus = false;
										answerMismatch = true;
									}
									break;
								}

							case "CheckApplicationProcess":
								{
									if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswerParameters.Rows[intAP]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtAnswerParameters.Rows[intAP]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSWin.CheckApplicationProcess(parameterValue))), false))
									{
										blAnswerStatus = false;
										answerMismatch = true;
									}
									break;
								}

							case "CheckCenterWallPaper":
								{
									// CheckCenterWallPaper and GetDesktopCenterWallpaper call the
									// same objMSWin method, as do the Full and Tiles pairs. Either
									// function name therefore produces the same comparison.
									if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswerParameters.Rows[intAP]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtAnswerParameters.Rows[intAP]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSWin.GetDesktopCenterWallpaper(parameterValue))), false))
									{
										blAnswerStatus = false;
										answerMismatch = true;
									}
									break;
								}

							case "CheckFullWallPaper":
								{
									if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswerParameters.Rows[intAP]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtAnswerParameters.Rows[intAP]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSWin.GetDesktopFullWallpaper(parameterValue))), false))
									{
										blAnswerStatus = false;
										answerMismatch = true;
									}
									break;
								}

							case "CheckTilesWallPaper":
								{
									if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswerParameters.Rows[intAP]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtAnswerParameters.Rows[intAP]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSWin.GetDesktopTilesWallpaper(parameterValue))), false))
									{
										blAnswerStatus = false;
										answerMismatch = true;
									}
									break;
								}

							case "CheckCalcView":
								{
									if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswerParameters.Rows[intAP]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtAnswerParameters.Rows[intAP]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSWin.CheckCalcView())), false))
									{
										blAnswerStatus = false;
										answerMismatch = true;
									}
									break;
								}

							case "CheckMachineName":
								{
									if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswerParameters.Rows[intAP]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtAnswerParameters.Rows[intAP]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSWin.MachineName(parameterValue))), false))
									{
										blAnswerStatus = false;
										answerMismatch = true;
									}
									break;
								}
							// Same call and comparison as the CheckCenterWallPaper case.
							case "GetDesktopCenterWallpaper":
								{
									if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswerParameters.Rows[intAP]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtAnswerParameters.Rows[intAP]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSWin.GetDesktopCenterWallpaper(parameterValue))), false))
									{
										blAnswerStatus = false;
										answerMismatch = true;
									}
									break;
								}
							// Same call and comparison as the CheckFullWallPaper case.
							case "GetDesktopFullWallpaper":
								{
									if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswerParameters.Rows[intAP]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtAnswerParameters.Rows[intAP]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSWin.GetDesktopFullWallpaper(parameterValue))), false))
									{
										blAnswerStatus = false;
										answerMismatch = true;
									}
									break;
								}
							// Same call and comparison as the CheckTilesWallPaper case.
							case "GetDesktopTilesWallpaper":
								{
									if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswerParameters.Rows[intAP]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtAnswerParameters.Rows[intAP]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSWin.GetDesktopTilesWallpaper(parameterValue))), false))
									{
										blAnswerStatus = false;
										answerMismatch = true;
									}
									break;
								}
							case "GetScreenSaverText":
								{
									if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswerParameters.Rows[intAP]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtAnswerParameters.Rows[intAP]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSWin.GetScreenSaverText())), false))
									{
										blAnswerStatus = false;
										answerMismatch = true;
									}
									break;
								}
							case "GetDesktopBGTheme":
								{
									if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswerParameters.Rows[intAP]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtAnswerParameters.Rows[intAP]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSWin.GetDesktopBGTheme())), false))
									{
										blAnswerStatus = false;
										answerMismatch = true;
									}
									break;
								}
						}
						// This break leaves the answer loop, so after the first failing answer no
						// later answers in ANSWER_CODE order are checked.
						if (answerMismatch)
							break;
					}
				}
				// These variables hold only the objects assigned on the last pass through the
				// loops. A variable still null because its step never ran is skipped.
				if (dvFunctionParameter != null)
					dvFunctionParameter.Dispose();
				if (dtFunctionParameter != null)
					dtFunctionParameter.Dispose();
				if (dvResultFunction != null)
					dvResultFunction.Dispose();
				if (dtFunction != null)
					dtFunction.Dispose();
				if (dtvItemFunction != null)
					dtvItemFunction.Dispose();
				if (dtReplyParameters != null)
					dtReplyParameters.Dispose();
				if (dtAnswerParameters != null)
					dtAnswerParameters.Dispose();
			}
			// dsResult is disposed on both paths: after the rows-found block, or directly when
			// table 0 was empty.
			dsResult.Dispose();
		}
	}
}
