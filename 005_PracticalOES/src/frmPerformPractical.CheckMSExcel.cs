/*
 * Grades one practical spreadsheet answer. It fetches the expected components, functions and
 * parameter values from the exam service, then goes through the components in ANSWER_CODE order.
 * For each one it builds a comma-joined parameter string, picks an objMSExcl check by the
 * function's name and compares that check's result with the stored Answer_Value. The outcome is
 * left in the form field blAnswerStatus, which the caller reads afterwards. The checks share the
 * workbook position that MoveTo components set, so the order of the components decides what each
 * later check sees. Every exception is caught inside the method and turned into a wrong answer.
 */
using Microsoft.VisualBasic;


using System;



using System.Data;

using System.Runtime.CompilerServices;

using System.Windows.Forms;

using WMPLib;

using AxWMPLib;

using Microsoft.VisualBasic.CompilerServices;

namespace PracticalOES
{
	public partial class frmPerformPractical : System.Windows.Forms.Form
	{
		/// <summary>
		/// The workbook is reached through modDeclarations.interop_MSExcel and graded through
		/// objMSExcl, and both must already exist. A failure while reaching them is caught below.
		/// </summary>
		private void CheckMSExcel()
		{
			// The data set gets no null start value because it is assigned before any use or
			// disposal on every path that reaches them.
			System.Data.DataSet dsPracticalAnswer;
			string strCellValue;

			DataTable dtComponent;
			DataView dvComponent;
			// The function, parameter and answer-value tables and views start as null so the
			// disposal checks after the loop compile. The checks can then tell whether any
			// iteration reached them.
			DataTable dtFunction = null;
			DataView dvFunction = null;
			DataTable dtParameter = null;
			DataView dvParameter = null;
			DataTable dtPracticalAnswerParameter = null;
			DataView dvPracticalAnswerParameter = null;
			
			try
			{
				strCellValue = "";
				// With no workbook open there is nothing to inspect, so the answer is marked wrong
				// before the exam service is called.
				if ((modDeclarations.interop_MSExcel.Workbooks.Count == 0))
				{
					// On this path the exam service is not called and no data set is created.
					blAnswerStatus = false;
					return;
				}

				// The result is read by position: table 0 holds the answer header, 1 the
				// functions, 2 each function's parameter list, 3 the answer components and 4 the
				// parameter values for each component.
				dsPracticalAnswer = practicalOESService.checkPracticalAnswer(modDeclarations.oesAppUrl, modDeclarations.ceid, modDeclarations.candidateExamItemID, modDeclarations.itemID, modDeclarations.itemLanguageID);
				// With no header row nothing is checked and blAnswerStatus keeps whatever value it
				// had on entry.
				if (dsPracticalAnswer.Tables[0].Rows.Count > 0)
				{
					// This uses table 3's own DefaultView, so the language filter and the sort set
					// below stay on that table's default view.
					dtComponent = dsPracticalAnswer.Tables[3];
					dvComponent = dtComponent.DefaultView;
					// Only components for the language in the first header row are kept in the
					// view; the filter value is appended unquoted, so it has to be a plain number.
					dvComponent.RowFilter = "FKITEMLANGUAGEID=" + dsPracticalAnswer.Tables[0].Rows[0]["FKITEMLANGUAGEID"];
					// Sorting by ANSWER_CODE sets the order in which the components are checked. A
					// MoveTo component must sort before the checks that depend on the position it
					// sets.
					dvComponent.Sort = "ANSWER_CODE";
					// ToTable copies only the filtered rows, in sorted order, into a new table,
					// and from here dtComponent is that copy rather than table 3. For example,
					// components with codes 3, 1 and 2 are checked as 1, 2, 3.
					dtComponent = dvComponent.ToTable();
					// With no component rows for that language, endIndex is -1, the loop does not
					// run and the status stays as it was on entry.
					int endIndex = (dtComponent.Rows.Count - 1);
					// This method only ever sets blAnswerStatus to false, never to true, so the
					// caller must set it to true first for a correct answer to pass.
					for (int iComponent = 0; iComponent <= endIndex; iComponent++)
					{
						// The parameter string is rebuilt for each component, so no value carries
						// over from the previous check.
						strCellValue = "";

						// The same tables are fetched again for every component. AsDataView makes
						// a new view each time, so no function filter is inherited from the
						// previous component.
						dtFunction = dsPracticalAnswer.Tables[1];
						dvFunction = dtFunction.AsDataView();
						// A component whose FUNCTION_CODE has no row in the function table is
						// skipped and does not count against the answer.
						dvFunction.RowFilter = "FUNCTION_CODE=" + dtComponent.Rows[iComponent]["FUNCTION_CODE"];
						// When several function rows share the code, only the first one,
						// dvFunction[0], supplies the name and code used below. The FUNCTION_CODE
						// value is appended unquoted, like the language filter.
						if ((dvFunction.Count > 0))
						{
							// Unlike the function view, the parameter view is table 2's shared
							// DefaultView. Its RowFilter is overwritten for each component, so the
							// previous component's filter does not carry into this one.
							dtParameter = dsPracticalAnswer.Tables[2];
							//Parameter grid
							dvParameter = dtParameter.DefaultView;
							// The parameter order comes from SERIALNO and then PARAMETER_CODE,
							// which fixes the order the values are joined in below.
							dvParameter.RowFilter = "FUNCTION_CODE=" + dvFunction[0]["FUNCTION_CODE"];
							//Filters the Parameter grid based on the FUNCTION_CODE 
							dvParameter.Sort = "SERIALNO, PARAMETER_CODE";
							//Sorting
							int endIndex2 = (dvParameter.Count - 1);
							// Each parameter declared for the function is looked up in the values
							// stored for this component; a parameter with no stored value is left
							// out of the string.
							for (int iParameter = 0; iParameter <= endIndex2; iParameter++)
							{
								// A new view over table 4 is made for every parameter of every
								// component, so each lookup starts from the full table.
								dtPracticalAnswerParameter = dsPracticalAnswer.Tables[4];
								dvPracticalAnswerParameter = dtPracticalAnswerParameter.AsDataView();
								// The lookup must match function, language, answer and parameter
								// together, because table 4 holds values for every component of
								// the item.
								dvPracticalAnswerParameter.RowFilter = "FUNCTION_CODE=" + dtComponent.Rows[iComponent]["FUNCTION_CODE"] + " and FKITEMLANGUAGEID=" + dtComponent.Rows[iComponent]["FKITEMLANGUAGEID"] + " and ANSWER_CODE=" + dtComponent.Rows[iComponent]["ANSWER_CODE"] + " and PARAMETER_CODE=" + dvParameter[iParameter]["PARAMETER_CODE"];
								// If more than one row matches, only the first in view order is
								// used. An empty PARAMETER_VALUE at the start leaves strCellValue
								// empty, so the next value counts as the first and gets no comma:
								// "" then "C5" gives "C5". An empty value after another adds a
								// bare comma: "A1" then "" gives "A1,".
								if ((dvPracticalAnswerParameter.Count > 0))
								{
									// Values are joined with commas in parameter order. For
									// example, the values A1 and C5 give "A1,C5". A single value
									// is passed on as it is.
									strCellValue = Conversions.ToString(strCellValue == "" ? dvPracticalAnswerParameter[0]["PARAMETER_VALUE"] : strCellValue + "," + dvPracticalAnswerParameter[0]["PARAMETER_VALUE"]);
								}
								
							}
							// Function names are compared with binary compare, so a name must
							// match exactly, including case. A name that matches no branch leaves
							// the status unchanged.
							if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "MoveTo", false))
							{
								// MoveTo only moves the position in the workbook and never changes
								// the status. Checks that run after it read from the new position.
								objMSExcl.MoveTo(strCellValue, 0);
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "GetCellcontent", false))
							{
								// Both sides are lowercased, so cell content matches regardless of
								// case. A missing Answer_Value is compared as an empty string.
								if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(RuntimeHelpers.GetObjectValue(Interaction.IIf(Convert.IsDBNull(dtComponent.Rows[iComponent]["Answer_Value"]) || modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])))), Strings.LCase(objMSExcl.GetCellcontent()), false))
								{
									// This is reached when the lowercased texts differ. This
									// branch tests Convert.IsDBNull first, and the || then skips
									// converting a database null to text.
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "GetCellValue", false))
							{
								// GetCellValue is called without arguments, so the parameter
								// string built above plays no part in this check, as in every
								// branch that does not pass strCellValue. IIf is an ordinary
								// method, so its condition and both values are evaluated before it
								// picks one.
								if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])))), Strings.LCase(objMSExcl.GetCellValue()), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "IsItalic", false))
							{
								// If IsItalic returns a Boolean, Conversions.ToString gives True
								// or False. After lowercasing, an Answer_Value of true, True or
								// TRUE then matches.
								if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSExcl.IsItalic())), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "IsBold", false))
							{
								// This uses the same text comparison as IsItalic: the result is
								// turned into text and lowercased, so only its spelling counts,
								// not its type.
								if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSExcl.IsBold())), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "IsUnderline", false))
							{
								// There is no LCase here, so the expected value and the result are
								// compared as objects using Visual Basic's mixed-type rules, and
								// text must match case exactly.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.IsUnderline(), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "FontName", false))
							{
								// Font names are lowercased on both sides, so "Arial" and "arial"
								// match, but an extra space still makes them differ.
								if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])))), Strings.LCase(objMSExcl.FontName()), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "FontSize", false))
							{
								// A numeric result is compared with the stored text through Visual
								// Basic conversion. A stored value that cannot convert throws, and
								// the catch below marks the answer wrong.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.FontSize(), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "AlignmentTypeHorizontal", false))
							{
								// There is no lowercasing here. The stored value and the result go
								// straight into Visual Basic's object comparison, so if the result
								// is numeric the stored text must convert to the same number: "2"
								// matches 2.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.AlignmentTypeHorizontal(), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "TextColor", false))
							{
								// The colour is compared as an object, in the same way as the
								// horizontal alignment, not as lowercased text.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.TextColor(), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "CellBgColor", false))
							{
								// The cell background colour uses the same object comparison as
								// TextColor.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.CellBgColor(), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "ColumnWidth", false))
							{
								// When the result is numeric, the stored text is read as a number,
								// so both "8.5" and "8.50" match 8.5. Visual Basic converts the
								// text with the current culture, so the decimal separator in
								// Answer_Value has to match it.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.ColumnWidth(), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "RowHeight", false))
							{
								// This uses the same numeric object comparison as ColumnWidth.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.RowHeight(), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "CellFormat", false))
							{
								// Format texts are lowercased on both sides, so letters that
								// differ only in case, such as m and M, count as the same here.
								if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])))), Strings.LCase(objMSExcl.CellFormat()), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "IsRowHidden", false))
							{
								// Conversions.ToShort throws when the parameter string is not a
								// single whole number in the Int16 range, for example when two
								// values were joined with a comma. The catch then marks the answer
								// wrong.
								if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSExcl.IsRowHidden(Conversions.ToShort(strCellValue)))), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "IsColumnHidden", false))
							{
								// Unlike IsRowHidden, this passes the parameter string with no
								// number conversion, so a value such as "C" reaches the check
								// unchanged.
								if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSExcl.IsColumnHidden(strCellValue))), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "CheckAutoFill", false))
							{
								// These two variables only fill the by-ref arguments. Their
								// returned values are not used.
								short autoFillArg1 = 0;
								// Both by-ref arguments are declared inside the branch, so they
								// start at 0 on every call.
								short autoFillArg2 = 0;
								// Lowercase is applied through late binding here, but it compares
								// the same way as the other lowercased branches.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] {Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(dtComponent.Rows[iComponent]["Answer_Value"]))}, null, null, null), Strings.LCase(Conversions.ToString(objMSExcl.CheckAutoFill(strCellValue, 0, ref autoFillArg1, ref autoFillArg2, ""))), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "CheckValues", false))
							{
								// The whole parameter string, which may hold several comma-joined
								// values, is passed together with 0 and two empty strings. The
								// result is compared as lowercased text.
								if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSExcl.CheckValues(strCellValue, 0, "", ""))), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "ChartType", false))
							{
								// The chart type is compared as an object, with no lowercasing.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.ChartType(), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "IsLegendVisible", false))
							{
								// The legend flag is turned into text and lowercased, as in the
								// IsItalic branch.
								if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSExcl.IsLegendVisible())), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "LegendPlacement", false))
							{
								// The legend placement is compared as an object, so a numeric
								// result needs stored text that converts to the same number.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.LegendPlacement(), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "AxisTitle", false))
							{
								// Conversions.ToByte limits the axis parameter to a whole number
								// from 0 to 255. Any other value throws and is caught as a wrong
								// answer.
								if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])))), Strings.LCase(objMSExcl.AxisTitle(Conversions.ToByte(strCellValue))), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "ChartTitle", false))
							{
								// Only case is ignored, so a title with different spacing or
								// punctuation does not match.
								if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])))), Strings.LCase(objMSExcl.ChartTitle()), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "AxisScaleType", false))
							{
								// The parameter string is converted to Byte as in AxisTitle, but
								// here the result is compared as an object without lowercasing.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.AxisScaleType(Conversions.ToByte(strCellValue)), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "AxisIsAscending", false))
							{
								// This combines the Byte conversion of the axis parameter with the
								// lowercased text comparison used for flag-style results.
								if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSExcl.AxisIsAscending(Conversions.ToByte(strCellValue)))), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "AxisMaximum", false))
							{
								// This takes the same Byte axis parameter. The value is compared
								// through Visual Basic's mixed-type rules, so stored "100" matches
								// a numeric 100.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.AxisMaximum(Conversions.ToByte(strCellValue)), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "AxisMinimum", false))
							{
								// AxisMinimum, AxisMajorInterval and AxisMinorInterval follow the
								// AxisMaximum pattern, and only the method called differs.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.AxisMinimum(Conversions.ToByte(strCellValue)), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "AxisMajorInterval", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.AxisMajorInterval(Conversions.ToByte(strCellValue)), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "AxisMinorInterval", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.AxisMinorInterval(Conversions.ToByte(strCellValue)), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "TotalSeries", false))
							{
								// TotalSeries takes no axis parameter, so the parameter string is
								// not used here.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.TotalSeries(), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "AlignmentVertical", false))
							{
								// Vertical alignment is compared as an object, in the same way as
								// the horizontal alignment above.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.AlignmentVertical(), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "IsFormula", false))
							{
								// IsFormula receives the parameter string, so this object
								// comparison depends on the values collected for the component.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.IsFormula(strCellValue), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "IsStrikeThrough", false))
							{
								// The strikethrough flag is turned into text and lowercased before
								// it is compared.
								if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSExcl.IsStrikeThrough())), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "RowBackColor", false))
							{
								// The colour is cast to int before being turned into text, so it
								// is compared as a whole number written in decimal.
								if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])))), Strings.LCase(Conversions.ToString((int)objMSExcl.RowBackColor(Conversions.ToShort(strCellValue)))), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "RowForeColor", false))
							{
								// This uses the same row conversion with Conversions.ToShort and
								// the same int cast as RowBackColor.
								if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])))), Strings.LCase(Conversions.ToString((int)objMSExcl.RowForeColor(Conversions.ToShort(strCellValue)))), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "Rowbold", false))
							{
								// The row number comes from Conversions.ToShort, as in
								// IsRowHidden, and the result is then compared as lowercased text.
								if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSExcl.Rowbold(Conversions.ToShort(strCellValue)))), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "Rowitalic", false))
							{
								// This uses the same row conversion and text comparison as
								// Rowbold.
								if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSExcl.Rowitalic(Conversions.ToShort(strCellValue)))), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "CellPattern", false))
							{
								// CellPattern receives the raw parameter string, with no number
								// conversion.
								if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSExcl.CellPattern(strCellValue))), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "RowFont", false))
							{
								// The row number again comes from Conversions.ToShort, and the
								// font result is compared as lowercased text.
								if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSExcl.RowFont(Conversions.ToShort(strCellValue)))), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "RowSize", false))
							{
								// If RowSize returns a fractional number, the int cast drops the
								// fraction before the text comparison, so 15.75 is compared as
								// "15".
								if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])))), Strings.LCase(Conversions.ToString((int)objMSExcl.RowSize(Conversions.ToShort(strCellValue)))), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "Rowdoubleunderline", false))
							{
								// This follows the Rowbold pattern: a Short row number and a
								// lowercased text comparison.
								if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSExcl.Rowdoubleunderline(Conversions.ToShort(strCellValue)))), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "Rangenumberformat", false))
							{
								// The range text is passed as it is, and the number format that
								// comes back is compared without regard to case.
								if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSExcl.Rangenumberformat(strCellValue))), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "SheetRename", false))
							{
								// SheetRename takes no arguments. Its result is turned into text
								// and lowercased.
								if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSExcl.SheetRename())), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "HorizontalAlignrange", false))
							{
								// Unlike AlignmentTypeHorizontal, this range version takes the
								// parameter string and compares lowercased text, so the stored
								// value is matched as text, not as a number.
								if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSExcl.HorizontalAlignrange(strCellValue))), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "VerticalAlignrange", false))
							{
								// This is the vertical counterpart of HorizontalAlignrange and
								// uses the same text comparison.
								if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSExcl.VerticalAlignrange(strCellValue))), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "Rowheightsheet", false))
							{
								// Rowheightsheet takes no arguments. Its result is turned into
								// text before lowercasing.
								if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSExcl.Rowheightsheet())), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "conditionalFormat", false))
							{
								// The parameter string is passed unchanged, and the result is
								// compared as lowercased text.
								if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSExcl.conditionalFormat(strCellValue))), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "ifrange", false))
							{
								// The Function_Name must be exactly "ifrange" in lower case for
								// this branch to run.
								if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])))), Strings.LCase(Conversions.ToString(objMSExcl.ifrange(strCellValue))), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "WorkBook", false))
							{
								// The workbook result is compared as an object, so case counts if
								// it is text.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.WorkBook(), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "WorkBookName", false))
							{
								// The workbook name is compared without regard to case.
								if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])))), Strings.LCase(objMSExcl.WorkBookName()), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "NewWorksheetName", false))
							{
								// The new worksheet name is compared without regard to case,
								// unlike MoveWorksheetName further down, which uses uppercase.
								if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])))), Strings.LCase(objMSExcl.NewWorksheetName()), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "IsChart", false))
							{
								// The chart flag is compared as an object and is not lowercased.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.IsChart(), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "SelectedCellRange", false))
							{
								// If the result is text, case counts here, so "a1:b2" does not
								// match "A1:B2".
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.SelectedCellRange(strCellValue), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "GetCellOrientation", false))
							{
								// The orientation result is compared as an object, with no
								// lowercasing.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.GetCellOrientation(), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "CellDateFormat", false))
							{
								// The date format is compared without regard to case.
								if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])))), Strings.LCase(objMSExcl.CellDateFormat()), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "FolderPath", false))
							{
								// Paths match regardless of case, but a trailing separator on only
								// one side still makes them differ.
								if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])))), Strings.LCase(objMSExcl.FolderPath()), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "FormatPaint", false))
							{
								// The format-painter result is compared as an object.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.FormatPaint(), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "CenterHeader", false))
							{
								// The centre header text is compared without regard to case.
								if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])))), Strings.LCase(objMSExcl.CenterHeader()), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "FooterMargin", false))
							{
								// The footer margin is compared as an object, so numeric stored
								// text must convert to the same value.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.FooterMargin(), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "HeaderMargin", false))
							{
								// The header margin uses the same object comparison as the footer
								// margin.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.HeaderMargin(), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "PagesWide", false))
							{
								// The pages-wide setting is compared as an object.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.PagesWide(), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "PagesTall", false))
							{
								// The pages-tall setting is compared as an object, like PagesWide.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.PagesTall(), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "PrintTitle", false))
							{
								// The print title is compared as an object, so case counts if it
								// is text.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.PrintTitle(), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "ColumnWidth1", false))
							{
								// ColumnWidth1 is a separate name from ColumnWidth. Each
								// Function_Name runs only the single branch whose name equals it.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.ColumnWidth1(), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "HyperLinkText", false))
							{
								// HyperLinkText gets the parameter string and 0, and its result is
								// compared as an object.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.HyperLinkText(strCellValue, 0), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "ChartStyle", false))
							{
								// The chart style is compared as an object.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.ChartStyle(), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "ChartLegend", false))
							{
								// This is separate from IsLegendVisible and LegendPlacement, and
								// its result is compared as an object.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.ChartLegend(), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "SheetTabColor", false))
							{
								// The sheet tab colour is compared as an object, not through an
								// int cast as in the row colour checks.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.SheetTabColor(), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "PrintPreview", false))
							{
								// The print preview result is compared as an object.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.PrintPreview(), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "PageOrientation", false))
							{
								// The page orientation is compared as an object.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.PageOrientation(), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "FreezePanes", false))
							{
								// The freeze panes result is compared as an object.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.FreezePanes(), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "PageBreakPreview", false))
							{
								// The page break preview result is compared as an object.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.PageBreakPreview(), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "LeftMargin", false))
							{
								// The left margin is compared as an object, like the header and
								// footer margins.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.LeftMargin(), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "XLSZoom", false))
							{
								// The zoom result is compared as an object.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.XLSZoom(), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "MoveWorksheetName", false))
							{
								// This branch uppercases both sides instead of lowercasing them.
								// The effect is the same: the sheet name matches regardless of
								// case.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", NewLateBinding.LateGet(null, typeof(Strings), "UCase", new object[] {dtComponent.Rows[iComponent]["Answer_Value"]}, null, null, null))), Strings.UCase(objMSExcl.MoveWorksheetName()), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "WrapText", false))
							{
								// The wrap text result is compared as an object.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.WrapText(), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "MergeCells", false))
							{
								// MergeCells receives the parameter string, and its result is
								// compared as an object.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.MergeCells(strCellValue), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "CellIndent", false))
							{
								// CellIndent receives the parameter string, and its result is
								// compared as an object.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.CellIndent(strCellValue), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "DisplayGridlines", false))
							{
								// The gridline setting is compared as an object.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.DisplayGridlines(), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "IsSplitWorkSheet", false))
							{
								// The split-worksheet flag is compared as an object.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.IsSplitWorkSheet(), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "IsChartWorkSheet", false))
							{
								// Conversions.ToInteger needs the parameter string to be a single
								// whole number. Otherwise it throws and the answer is marked
								// wrong.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.IsChartWorkSheet(Conversions.ToInteger(strCellValue)), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "SheetsCount", false))
							{
								// If the count is numeric, stored "3" matches a count of 3 through
								// Visual Basic's text-to-number conversion.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.SheetsCount(), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "PrintArea", false))
							{
								// The print area is compared as an object, so if it is text its
								// case counts.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.PrintArea(), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "PrintFile", false))
							{
								// PrintFile receives the parameter string, and its result is
								// compared as an object.
								if (Operators.ConditionalCompareObjectNotEqual(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])), objMSExcl.PrintFile(strCellValue), false))
								{
									blAnswerStatus = false;
								}
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "CenterFooter", false))
							{
								// The centre footer text is compared without regard to case, like
								// CenterHeader.
								if (Operators.ConditionalCompareObjectNotEqual(Strings.LCase(Conversions.ToString(RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtComponent.Rows[iComponent]["Answer_Value"])), "", dtComponent.Rows[iComponent]["Answer_Value"])))), Strings.LCase(objMSExcl.CenterFooter()), false))
									blAnswerStatus = false;
							}
							// The first mismatch stops the whole component loop, so no later check
							// runs once the answer is wrong.
							if (blAnswerStatus == false)
							{
								// This check sits inside the function-found block, so a component
								// whose function is skipped never reaches it.
								break;
							}
							
						}
						
					}
					
					// Each view and table is disposed only if a loop iteration assigned it.
					if (dvPracticalAnswerParameter != null)
						dvPracticalAnswerParameter.Dispose();
					// dtPracticalAnswerParameter, dtFunction and dtParameter are tables 4, 1 and 2
					// of the data set itself, so these calls dispose the data set's own tables
					// before the data set is disposed.
					if (dtPracticalAnswerParameter != null)
						dtPracticalAnswerParameter.Dispose();
					// dvFunction is the view that AsDataView made for the last component that ran.
					if (dvFunction != null)
						dvFunction.Dispose();
					if (dtFunction != null)
						dtFunction.Dispose();
					// dvParameter is table 2's DefaultView and still holds the last component's
					// filter and sort.
					if (dvParameter != null)
						dvParameter.Dispose();
					if (dtParameter != null)
						dtParameter.Dispose();
					// Both component variables are assigned before the loop, so these two checks
					// always pass. dvComponent is table 3's DefaultView, and dtComponent is the
					// sorted copy made by ToTable.
					if (dvComponent != null)
						dvComponent.Dispose();
					if (dtComponent != null)
						dtComponent.Dispose();
				}
				// The data set is disposed even when it held no header row. This line is skipped
				// when an exception is thrown above.
				dsPracticalAnswer.Dispose();
				
			}
			catch (Exception excep)
			{
				// Any failure, such as a service error, a missing table or a bad parameter
				// conversion, is shown to the user and marked as a wrong answer instead of being
				// rethrown.
				ProjectData.SetProjectError(excep);
				// ex is only a second name for the caught exception.
				Exception ex = excep;
				// The message box is modal, so the method does not return until the user dismisses
				// it.
				MessageBox.Show(ex.Message, "Programm Error Message!!!", MessageBoxButtons.OK, MessageBoxIcon.Hand);
				// A failure marks the answer wrong even if every check before it passed, and the
				// disposals above are skipped.
				blAnswerStatus = false;
				// This clears the Visual Basic error state that SetProjectError recorded, so it
				// does not remain visible to later error checks.
				ProjectData.ClearProjectError();
			}
		}
	}
}
