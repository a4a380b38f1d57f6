/*
 * Grades a candidate's practical task in Microsoft Word. It fetches the expected answer key from
 * the exam service and compares each expected value with what a probe method on objMSWrd reports
 * for the open document. Answer rows are walked in ANSWER_CODE order. For each row, the matching
 * function row picks which probe runs, and the row's parameter values are joined into one
 * comma-separated argument string for that probe. The shared form field blAnswerStatus is only
 * ever set to false in this code, so the caller has to set it to true before the call and read it
 * afterwards. The first mismatch ends the walk, and any exception shows a message box and also
 * counts as a failed answer.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Data;
using System.Windows.Forms;

namespace PracticalOES
{
	public partial class frmPerformPractical : Form
	{
		/// <summary>
		/// Returns nothing; its whole result is the value left in blAnswerStatus. It reads
		/// modDeclarations.interop_MSWord and the module-level exam identifiers directly. If
		/// interop_MSWord is null, the ActiveDocument access throws, and the catch at the end marks
		/// the answer as failed.
		/// </summary>
		private void CheckMSWord()
		{
			// One try block covers the service call, every DataView filter, every type conversion
			// and every probe call. A failure in any of them goes to the same catch, which both
			// shows the message and clears blAnswerStatus.
			try
			{
				// Holds the tables returned by the service, which the code reaches only by index.
				// Table 0 gates the check and supplies the language id. Table 1 holds the function
				// rows, table 2 the ordered parameter list per function, table 3 the expected
				// answers, and table 4 the parameter values per answer.
				DataSet dsPracticalAnswer;
				// The argument string handed to the probe for the current answer row. It is
				// rebuilt from that row's parameter values on every pass of the outer loop.
				string Answer_Value;

				DataTable dtAnswer;
				DataView dvAnswer;
				// The views and tables that the loops may never reach start as null. This lets the
				// dispose block after the loops test each one and skip those that were never
				// assigned.
				DataTable dtFunction = null;
				DataView dvParameterValue = null;
				DataView dvFunction = null;
				DataTable dtParameterValue = null;
				DataTable dtGroupFunction = null;
				DataView dvGroupFunction = null;
				// Starting from the empty string matters, because the concatenation step inside
				// the parameter loop treats "" as meaning that no value has been added yet.
				Answer_Value = "";
				// With a null ActiveDocument there is no document to inspect. The answer is failed
				// at once and the method returns before the service is called or any dataset is
				// created.
				if (modDeclarations.interop_MSWord.ActiveDocument == null)
				{
					blAnswerStatus = false;
					return;
				}

				// One service round trip, keyed by the module-level exam, candidate-item, item and
				// language identifiers, returns all five tables. Everything after this works on
				// that in-memory dataset plus the probe calls on objMSWrd.
				dsPracticalAnswer = practicalOESService.checkPracticalAnswer(modDeclarations.oesAppUrl, modDeclarations.ceid, modDeclarations.candidateExamItemID, modDeclarations.itemID, modDeclarations.itemLanguageID);
				// An empty table 0 means there is no answer key to check. Nothing is compared,
				// blAnswerStatus keeps whatever value the caller gave it, and only the dataset
				// disposal below still runs.
				if (dsPracticalAnswer.Tables[0].Rows.Count > 0)
				{
					// Starts from table 3, whose rows are the expected answers, each carrying
					// FUNCTION_CODE, FKITEMLANGUAGEID, ANSWER_CODE and Answer_Value columns.
					dtAnswer = dsPracticalAnswer.Tables[3];
					// DefaultView is the table's shared view, so the filter and sort set here stay
					// applied to table 3's default view after the method returns.
					dvAnswer = dtAnswer.DefaultView;
					// Keeps only the answers for the language id stored in the first row of table
					// 0. The value is appended to the column name without quotes, so it is parsed
					// as a RowFilter literal.
					dvAnswer.RowFilter = Conversions.ToString(Operators.AddObject("FKITEMLANGUAGEID=", dsPracticalAnswer.Tables[0].Rows[0]["FKITEMLANGUAGEID"]));
					// Sorting by ANSWER_CODE fixes the order in which answers are checked. For
					// example, rows stored with codes 3, 1, 2 are checked as 1, 2, 3, and since
					// the first failure stops the walk, this order decides which later checks are
					// never reached.
					dvAnswer.Sort = "ANSWER_CODE";
					// ToTable copies the filtered, sorted rows into a new table. From here on
					// dtAnswer refers to that copy, and its row index iLoop follows the sorted
					// order.
					dtAnswer = dvAnswer.ToTable();
					// With zero answer rows, loopTo is -1 and the loop body never runs, so
					// blAnswerStatus is left unchanged. The checked keyword only guards the
					// subtraction and the counter increment against integer overflow.
					int loopTo = checked(dtAnswer.Rows.Count - 1);
					for (int iLoop = 0; iLoop <= loopTo; iLoop = checked(iLoop + 1))
					{
						// Resetting here keeps one answer's parameter values from being carried
						// into the next answer's probe call.
						Answer_Value = "";
						// Table 1 holds the function definitions. Its Function_Name column later
						// selects which probe on objMSWrd runs.
						dtFunction = dsPracticalAnswer.Tables[1];
						// AsDataView builds a fresh view on every pass, so this filter never
						// touches table 1's DefaultView.
						dvFunction = dtFunction.AsDataView();
						// Selects the function row for this answer's FUNCTION_CODE. Only the first
						// matching row, dvFunction[0], is used below.
						dvFunction.RowFilter = Conversions.ToString(Operators.AddObject("FUNCTION_CODE=", dtAnswer.Rows[iLoop]["FUNCTION_CODE"]));
						// When no function row matches, the whole answer row is skipped. It runs
						// no probe, cannot fail the answer and cannot trigger the break, so the
						// walk simply moves on to the next answer.
						if (dvFunction.Count > 0)
						{
							// Table 2 lists, per function, which parameters feed its argument
							// string and in what order.
							dtGroupFunction = dsPracticalAnswer.Tables[2];
							// This reuses table 2's DefaultView, so the filter and sort below are
							// replaced on each outer pass rather than piling up.
							dvGroupFunction = dtGroupFunction.DefaultView;
							// Filters on the FUNCTION_CODE of the matched function row, which
							// equals the answer row's FUNCTION_CODE because the function view was
							// filtered on that value.
							dvGroupFunction.RowFilter = Conversions.ToString(Operators.AddObject("FUNCTION_CODE=", dvFunction[0]["FUNCTION_CODE"]));
							// The order of values in Answer_Value follows SERIALNO first, then
							// PARAMETER_CODE for rows with the same serial. For example, serials 2
							// and 1 put the serial-1 parameter's value first in the joined string.
							dvGroupFunction.Sort = "SERIALNO, PARAMETER_CODE";
							// If the function has no parameter rows, loopTo1 is -1, the inner loop
							// is skipped and the probe receives an empty Answer_Value.
							int loopTo1 = checked(dvGroupFunction.Count - 1);
							for (int jLoop = 0; jLoop <= loopTo1; jLoop = checked(jLoop + 1))
							{
								// Table 4 holds the concrete parameter values that belong to each
								// individual answer.
								dtParameterValue = dsPracticalAnswer.Tables[4];
								// A fresh view on every inner pass, so this filter never touches
								// table 4's DefaultView.
								dvParameterValue = dtParameterValue.AsDataView();
								// Narrows table 4 to a single answer and parameter using four
								// keys: FUNCTION_CODE, FKITEMLANGUAGEID and ANSWER_CODE from the
								// current answer row, and PARAMETER_CODE from the current
								// parameter-list row. Each value is joined in without quotes.
								dvParameterValue.RowFilter = Conversions.ToString(Operators.AddObject(Operators.AddObject(Operators.AddObject(Operators.AddObject(Operators.AddObject(Operators.AddObject(Operators.AddObject("FUNCTION_CODE=", dtAnswer.Rows[iLoop]["FUNCTION_CODE"]), " and FKITEMLANGUAGEID="), dtAnswer.Rows[iLoop]["FKITEMLANGUAGEID"]), " and ANSWER_CODE="), dtAnswer.Rows[iLoop]["ANSWER_CODE"]), " and PARAMETER_CODE="), dvGroupFunction[jLoop]["PARAMETER_CODE"]));
								// Only the first matching value row is used. A parameter with no
								// value row is skipped, so it leaves no empty slot between commas.
								// Worked example: values "Heading" and then "2" give "Heading"
								// after the first step and "Heading,2" after the second.
								if (dvParameterValue.Count > 0)
									Answer_Value = Conversions.ToString(Interaction.IIf(Operators.CompareString(Answer_Value, "", false) == 0, dvParameterValue[0]["PARAMETER_VALUE"], Operators.ConcatenateObject(Answer_Value + ",", dvParameterValue[0]["PARAMETER_VALUE"])));
							}

							// Dispatch on Function_Name uses binary comparison (the false argument
							// turns off text compare), so the stored name must match exactly,
							// including case. For example, "shadow", "charscaling" and "bookmark"
							// are lowercase keys. A name with no branch runs no probe and leaves
							// blAnswerStatus as it was.
							if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "IsSubscript", false))
							{
								// Sets the pattern most branches use. The expected value comes
								// from the answer row's Answer_Value column, and "" is used when
								// modDeclarations.IsDBNull returns true for its string form.
								// Strings.LCase lowers it through a late-bound call, and the probe
								// result is converted to a string and lowered too, so the binary
								// comparison ignores case. Example: an expected "TRUE" against a
								// probe that returns the Boolean True gives "true" and "true",
								// which passes.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.IsSubscript(Answer_Value, 0))), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "FontName", false))
							{
								// FontName's result goes straight to Strings.LCase without
								// Conversions.ToString, so the probe yields a string here. The
								// font name therefore matches regardless of case.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(objMSWrd.FontName(Answer_Value, 0)), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "LineSpacing", false))
							{
								// LineSpacing is called with the argument string alone, without
								// the second argument 0 that many other probes receive.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.LineSpacing(Answer_Value))), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "FooterDistance", false))
							{
								// FooterDistance takes no argument, so the parameter values
								// gathered for this answer are built but not passed. The expected
								// value is still compared case-insensitively.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.FooterDistance())), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "PaperHeight", false))
							{
								// No lower-casing here. The expected value and the probe result
								// are compared as objects under Visual Basic's late-bound rules
								// with binary text comparison, so string results must match the
								// stored value exactly, including case.
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.PaperHeight(), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "PaperWidth", false))
							{
								// Same as the paper-height branch. Any parameter values collected
								// for this answer are ignored, because PaperWidth takes no
								// argument.
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.PaperWidth(), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "FindWord", false))
							{
								// FindWord receives the joined argument string. Its result is
								// compared with the raw expected value, so case matters.
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.FindWord(Answer_Value), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "GetText", false))
							{
								// GetText receives the argument string and 0, and both the text it
								// returns and the expected text are lowered before comparing.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(objMSWrd.GetText(Answer_Value, 0)), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "IsItalic", false))
							{
								// Italic and bold checks both lower the string form of the probe
								// result, so an expected "True" or "true" matches alike.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.IsItalic(Answer_Value, 0))), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "IsBold", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.IsBold(Answer_Value, 0))), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "IsUnderline", false))
							{
								// Unlike the bold and italic branches, IsUnderline is compared
								// without lower-casing, so the stored expected value must match
								// the case of the probe's result exactly.
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.IsUnderline(Answer_Value, 0), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "IsBullet", false))
							{
								// IsBullet takes only the argument string. Its result is converted
								// to a string and lowered like the other flag checks.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.IsBullet(Answer_Value))), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "IsMisSpelled", false))
							{
								// Only the probe result is trimmed, after lower-casing. The
								// expected value is lowered but not trimmed, so spaces around the
								// stored value still count in the comparison.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.Trim(Strings.LCase(objMSWrd.IsMisSpelled(Answer_Value, 0))), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "BulletType", false))
							{
								// BulletType is compared raw against the expected value, so case
								// and exact form both matter.
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.BulletType(Answer_Value), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "IsSmallCaps", false))
							{
								// Small-caps, strikethrough and superscript follow the same
								// lowered flag pattern, each called with the argument string and
								// 0.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.IsSmallCaps(Answer_Value, 0))), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "IsStrikethrough", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.IsStrikeThrough(Answer_Value, 0))), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "IsSuperscript", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.IsSuperscript(Answer_Value, 0))), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "LeftMargin", false))
							{
								// For the four margins, when IsDBNull returns true the substitute
								// value is the number 0 instead of "". An empty expected value is
								// therefore compared against zero under late-bound object rules
								// rather than against an empty string.
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), 0, dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.LeftMargin(), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "RightMargin", false))
							{
								// Same as the left margin: a 0 fallback, a raw comparison and no
								// argument to the probe.
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), 0, dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.RightMargin(), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "TopMargin", false))
							{
								// Same margin pattern, so the stored expected value is compared to
								// the TopMargin result without any case folding.
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), 0, dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.TopMargin(), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "BottomMargin", false))
							{
								// Same margin pattern for the bottom margin.
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), 0, dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.BottomMargin(), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "HeaderDistance", false))
							{
								// HeaderDistance uses the 0 fallback and a raw comparison, whereas
								// the FooterDistance branch lowers both sides and falls back to
								// "".
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), 0, dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.HeaderDistance(), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "AlignmentType", false))
							{
								// AlignmentType combines the 0 fallback with the argument string,
								// so it is the one zero-fallback check here that receives
								// parameters.
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), 0, dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.AlignmentType(Answer_Value), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "TextColor", false))
							{
								// Both text colour checks pass the argument string and 0 and
								// compare raw, so the expected value must match the probe's output
								// exactly.
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.TextColor(Answer_Value, 0), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "TextBkColor", false))
							{
								// Same as the text colour branch, but for the background colour
								// probe.
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.TextBkColor(Answer_Value, 0), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "PaperOrientation", false))
							{
								// PaperOrientation also uses the 0 fallback and takes no argument.
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), 0, dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.PaperOrientation(), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "PageBgPattern", false))
							{
								// The page background pattern, colour and gradient checks take no
								// argument and compare raw with a "" fallback.
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.PageBgPattern(), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "PageBgColor", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.PageBgColor(), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "PageBgGradient", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.PageBgGradient(), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "PageBgTexture", false))
							{
								// The texture check differs from the other page background checks
								// because both sides are lowered, so case is ignored.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(objMSWrd.PageBgTexture()), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "BorderPattern", false))
							{
								// Border pattern, width and colour take no argument and compare
								// raw.
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.BorderPattern(), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "BorderWidth", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.BorderWidth(), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "BorderColor", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.BorderColor(), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "TableSize", false))
							{
								// TableSize's result is lowered directly, so the expected size
								// text matches regardless of case. No argument is passed.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(objMSWrd.TableSize()), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "CellValue", false))
							{
								// CellValue receives the joined argument string and 0, and both
								// sides are lowered before comparing.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(objMSWrd.CellValue(Answer_Value, 0)), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "ColumnWidth", false))
							{
								// Conversions.ToShort requires Answer_Value to be a number in the
								// Int16 range of -32768 to 32767. An empty string, when no
								// parameter rows exist, or any non-numeric text throws here, and
								// the catch then marks the answer as failed.
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.ColumnWidth(Conversions.ToShort(Answer_Value)), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "RowHeight", false))
							{
								// RowHeight converts the argument string to a short in the same
								// way, so the same range and format rule applies.
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.RowHeight(Conversions.ToShort(Answer_Value)), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "CellBkColor", false))
							{
								// CellBkColor receives the argument string and 0, and both sides
								// are lowered.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(objMSWrd.CellBkColor(Answer_Value, 0)), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "WordCount", false))
							{
								// WordCount also converts the argument string to a short before
								// the call. The result is compared raw with the expected value.
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.WordCount(Conversions.ToShort(Answer_Value)), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "CountHyperlinks", false))
							{
								// CountHyperlinks takes no argument and is compared raw.
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.CountHyperlinks(), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "FontSize", false))
							{
								// FontSize and TextCase each receive the argument string and 0 and
								// compare raw.
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.FontSize(Answer_Value, 0), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "TextCase", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.TextCase(Answer_Value, 0), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "PaperSize", false))
							{
								// PaperSize takes no argument; the comparison is raw.
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.PaperSize(), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "shadow", false))
							{
								// The run of effect checks from shadow through charposition each
								// pass the argument string alone and compare raw. Their
								// Function_Name keys use the exact mixed or lower case shown.
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.shadow(Answer_Value), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "Outline", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.Outline(Answer_Value), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "Emboss", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.Emboss(Answer_Value), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "AllCaps", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.AllCaps(Answer_Value), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "charscaling", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.charscaling(Answer_Value), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "charspacing", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.charspacing(Answer_Value), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "charposition", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.charposition(Answer_Value), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "PageLayout", false))
							{
								// PageLayout and documenttextcolor take no argument and compare
								// raw.
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.PageLayout(), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "documenttextcolor", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.documenttextcolor(), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "insertheader", false))
							{
								// The header and footer checks lower both sides and take no
								// argument, so only the text they return matters, and not its
								// case.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(objMSWrd.insertheader()), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "insertfooter", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(objMSWrd.insertfooter()), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "Blinkbackground", false))
							{
								// Blinkbackground takes no argument and compares raw.
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.Blinkbackground(), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "bookmark", false))
							{
								// The "bookmark" branch calls a probe with no argument. It is a
								// separate key from "BookMarkWord" further down, which passes the
								// argument string and 0.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(objMSWrd.bookmark()), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "HyperlinksAddress", false))
							{
								// The hyperlink address is lowered on both sides, so it matches
								// regardless of case.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(objMSWrd.HyperlinksAddress()), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "ColumnStyle", false))
							{
								// ColumnStyle and ThumbnailView take no argument and compare raw.
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.ColumnStyle(), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "ThumbnailView", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.ThumbnailView(), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "CheckSymbolFont", false))
							{
								// CheckSymbolFont receives the argument string and compares raw.
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.CheckSymbolFont(Answer_Value), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "FootNote", false))
							{
								// FootNote takes no argument and compares raw.
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.FootNote(), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "NewDocumentcontent", false))
							{
								// NewDocumentcontent receives the argument string and compares
								// raw, so the expected content must match exactly, including case.
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.NewDocumentcontent(Answer_Value), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "FolderPath", false))
							{
								// FolderPath is lowered on both sides, so differences in path
								// casing do not fail the check.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(objMSWrd.FolderPath()), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "IsPageBreak", false))
							{
								// IsPageBreak takes no argument and compares raw.
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.IsPageBreak(), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "IsDoubleStrikethrough", false))
							{
								// The dispatch key is "IsDoubleStrikethrough" while the method
								// called is IsDoubleStrikeThrough. The key is matched against the
								// stored Function_Name, not against the method's name.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.IsDoubleStrikeThrough(Answer_Value, 0))), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "DropCapEffect", false))
							{
								// DropCapEffect receives only the argument string, and its result
								// is converted to a string and lowered.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.DropCapEffect(Answer_Value))), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "HyperLinkText", false))
							{
								// HyperLinkText receives the argument string and 0, and both sides
								// are lowered.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(objMSWrd.HyperLinkText(Answer_Value, 0)), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "AddComment", false))
							{
								// AddComment, WordArt, BoxBorders and BackGroundColorImg each take
								// the argument string, and their results are converted to strings
								// and lowered.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.AddComment(Answer_Value))), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "WordArt", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.WordArt(Answer_Value))), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "BoxBorders", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.BoxBorders(Answer_Value))), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "BackGroundColorImg", false))
							{
								// The key is "BackGroundColorImg", but the method called is
								// BackgroundColorImg.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.BackgroundColorImg(Answer_Value))), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "GetNonPrintingChar", false))
							{
								// GetNonPrintingChar takes no argument, and its result is lowered.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.GetNonPrintingChar())), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "GetViewMode", false))
							{
								// The stored name "GetViewMode" maps to the ViewMode probe, so the
								// dispatch key and the method name differ.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.ViewMode())), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "ColumnStyleSpacing", false))
							{
								// ColumnStyleSpacing and ViewZoom take no argument, and their
								// results are converted to strings and lowered.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.ColumnStyleSpacing())), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "ViewZoom", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.ViewZoom())), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "WaterMark", false))
							{
								// The watermark checks take no argument and lower both sides.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(objMSWrd.WaterMark()), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "RemoveWaterMark", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.RemoveWaterMark())), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "WaterMarkLayout", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.WaterMarkLayout())), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "PictureRotation", false))
							{
								// PictureRotation takes no argument, and its converted result is
								// lowered.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.PictureRotation())), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "FooterPageNo", false))
							{
								// Here both sides go through the late-bound LCase, so the
								// FooterPageNo result is passed as an object without first being
								// converted to a string.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { objMSWrd.FooterPageNo() }, null, null, null), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "PrintBkGrdImages", false))
							{
								// PrintBkGrdImages and PictureReference take no argument, and
								// their results are lowered.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.PrintBkGrdImages())), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "PictureReference", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.PictureReference())), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "DefaultSave", false))
							{
								// DefaultSave receives the argument string.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.DefaultSave(Answer_Value))), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "QuoteTextBox", false))
							{
								// QuoteTextBox is called with an empty string as its second
								// argument, not the 0 that other two-argument probes receive.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.QuoteTextBox(Answer_Value, ""))), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "InsertCopyRight", false))
							{
								// InsertCopyRight and Hyphenation take no argument and are lowered
								// on both sides.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(objMSWrd.InsertCopyRight()), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "Hyphenation", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.Hyphenation())), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "DocumentFontSize", false))
							{
								// The document-wide formatting checks, from font size through
								// strikethrough, take no argument. Each result is converted to a
								// string and lowered, so flag values compare without regard to
								// case.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.DocumentFontSize())), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "DocumentBold", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.DocumentBold())), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "DocumentItalic", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.DocumentItalic())), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "DocumentIsUnderline", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.DocumentIsUnderline())), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "DocumentTextBkColor", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.DocumentTextBkColor())), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "DocumentEmboss", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.DocumentEmboss())), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "DocumentIsSubscript", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.DocumentIsSubscript())), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "DocumentStrikeThrough", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.DocumentStrikeThrough())), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "TableCount", false))
							{
								// TableCount and TabStops take no argument and are lowered.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.TableCount())), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "TabStops", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.TabStops())), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "InsertLineNumbering", false))
							{
								// InsertLineNumbering and RemoveShapeOutlineTextBox take no
								// argument and are lowered.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.InsertLineNumbering())), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "RemoveShapeOutlineTextBox", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.RemoveShapeOutlineTextBox())), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "CountCellsOfRow", false))
							{
								// CountCellsOfRow converts the argument string to a short like the
								// column-width branch, so a non-numeric value throws and fails the
								// answer through the catch.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.CountCellsOfRow(Conversions.ToShort(Answer_Value)))), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "PrintHeaderRows", false))
							{
								// PrintHeaderRows, TrackChanges and FullScreenReading take no
								// argument and are lowered.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.PrintHeaderRows())), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "TrackChanges", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.TrackChanges())), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "FullScreenReading", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.FullScreenReading())), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "WebLayoutView", false))
							{
								// WebLayoutView returns a string that is lowered directly, without
								// a conversion call.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(objMSWrd.WebLayoutView()), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "BookMarkWord", false))
							{
								// BookMarkWord receives the argument string and 0, and both sides
								// are lowered.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(objMSWrd.BookMarkWord(Answer_Value, 0)), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "ContentControlCheckBox", false))
							{
								// The two content-control checks take the argument string, and
								// their results are converted to strings and lowered.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.ContentControlCheckBox(Answer_Value))), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "ContentControlPicture", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.ContentControlPicture(Answer_Value))), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "LineSpacingBefore", false))
							{
								// The spacing-before and spacing-after checks take the argument
								// string and compare raw, unlike LineSpacing, which lowers both
								// sides.
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.LineSpacingBefore(Answer_Value), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "LineSpacingAfter", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.LineSpacingAfter(Answer_Value), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "InsertClipArt", false))
							{
								// InsertClipArt and RemoveAllTableBorder take no argument and are
								// lowered.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.InsertClipArt())), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "RemoveAllTableBorder", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.RemoveAllTableBorder())), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "TableRowCount", false))
							{
								// The row and column counts are lowered directly, so these probes
								// yield strings.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(objMSWrd.TableRowCount()), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "TableColumnsCount", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(objMSWrd.TableColumnsCount()), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "TableContentControlDate", false))
							{
								// The four table content-control checks each receive the argument
								// string and 0, and their results are converted to strings and
								// lowered.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.TableContentControlDate(Answer_Value, 0))), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "TableContentControlPicture", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.TableContentControlPicture(Answer_Value, 0))), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "TableContentControlDropDownList", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.TableContentControlDropDownList(Answer_Value, 0))), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "TableContentControlPlainText", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.TableContentControlPlainText(Answer_Value, 0))), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "TableCellValue", false))
							{
								// TableCellValue receives the argument string and 0, and both
								// sides are lowered.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(objMSWrd.TableCellValue(Answer_Value, 0)), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "TemplateName", false))
							{
								// TemplateName takes no argument and is compared without regard to
								// case.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(objMSWrd.TemplateName()), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "ApplyAnyArtBorder", false))
							{
								// ApplyAnyArtBorder takes no argument and compares raw.
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.ApplyAnyArtBorder(), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "WordArtColor", false))
							{
								// WordArtColor, ImageHorizontalFlip and ShapeRotation take the
								// argument string, and their results are converted to strings and
								// lowered.
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.WordArtColor(Answer_Value))), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "ImageHorizontalFlip", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.ImageHorizontalFlip(Answer_Value))), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "WordShapeCount", false))
							{
								// The shape and text-column counts take no argument and compare
								// raw with the expected value.
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.WordShapeCount(), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "WordTextColoumnCount", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.WordTextColoumnCount(), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "ShapeRotation", false))
							{
								if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]) }, null, null, null), Strings.LCase(Conversions.ToString(objMSWrd.ShapeRotation(Answer_Value))), false))
									blAnswerStatus = false;
							}
							else if (Operators.ConditionalCompareObjectEqual(dvFunction[0]["Function_Name"], "IsPageBreakEndDoc", false))
							{
								// IsPageBreakEndDoc takes no argument and compares raw.
								if (Operators.ConditionalCompareObjectNotEqual(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(dtAnswer.Rows[iLoop]["Answer_Value"])), "", dtAnswer.Rows[iLoop]["Answer_Value"]), objMSWrd.IsPageBreakEndDoc(), false))
									blAnswerStatus = false;
							}
							// This break leaves the outer answer loop, not just the branch, so
							// every later answer row goes unchecked once one fails. It tests the
							// field's current value, so if blAnswerStatus was already false on
							// entry, the walk stops after the first answer that has a function
							// row.
							if (!blAnswerStatus)
								break;
						}
					}

					// Each variable refers to the last view or table it was given inside the
					// loops, so only those are disposed. dtFunction, dtGroupFunction and
					// dtParameterValue are the dataset's own tables, while dtAnswer is the sorted
					// copy made by ToTable.
					if (dvParameterValue != null)
						dvParameterValue.Dispose();
					if (dtFunction != null)
						dtFunction.Dispose();
					if (dvFunction != null)
						dvFunction.Dispose();
					if (dtParameterValue != null)
						dtParameterValue.Dispose();
					if (dvGroupFunction != null)
						dvGroupFunction.Dispose();
					if (dtGroupFunction != null)
						dtGroupFunction.Dispose();
					if (dvAnswer != null)
						dvAnswer.Dispose();
					if (dtAnswer != null)
						dtAnswer.Dispose();
				}

				// The dataset is disposed whether or not table 0 held an answer key.
				dsPracticalAnswer.Dispose();
			}
			catch (Exception ex)
			{
				// Records the exception for Visual Basic's Err object, and ClearProjectError
				// resets it once handling is done.
				ProjectData.SetProjectError(ex);
				var exc = ex;
				// The message box is modal, so grading waits until the user dismisses it.
				MessageBox.Show(exc.Message, "Programm Error Message!!!", MessageBoxButtons.OK, MessageBoxIcon.Hand);
				// Any exception, including a failed conversion or probe call, counts as a wrong
				// answer.
				blAnswerStatus = false;
				ProjectData.ClearProjectError();
			}
		}
	}
}
