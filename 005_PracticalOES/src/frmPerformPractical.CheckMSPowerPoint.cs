/*
 * Grades a presentation exercise against an answer key that the practical service returns as a
 * dataset of five tables. The answer rows are narrowed to the item's language and checked in
 * answer-code order. For each row the method finds the function row, joins that function's
 * parameter values into one comma-separated string, and uses the exact Function_Name text to pick
 * one objMSPPT call. Each call's result is compared with the row's Answer_Value: text checks
 * lowercase both sides, and the others compare late-bound objects. Inputs come from
 * modDeclarations fields, and the result is written to blAnswerStatus.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Data;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace PracticalOES
{
    public partial class frmPerformPractical : Form
    {
        /// <summary>
        /// Compares every expected property from the answer key with the open presentation. This
        /// method only ever sets blAnswerStatus to false and never back to true, so the caller must
        /// set it to true before calling. If nothing mismatches and nothing throws, the flag keeps
        /// whatever value it had.
        /// </summary>
        private void CheckMSPowerPoint()
        {
            // Everything runs inside one try block. A failure anywhere below, from reading the
            // presentation count to the last comparison, goes to the catch at the end and never
            // reaches the caller.
            try
            {
                // param is declared once for the whole method and rebuilt for each answer row.
                // Branches use it either whole, as the comma-joined text, or converted to a single
                // byte.
                string param = "";
                // With no open presentation there is nothing to inspect, so the answer is marked
                // wrong at once and the service is never called.
                if (modDeclarations.interop_MSPowerPoint.Presentations.Count == 0)
                {
                    blAnswerStatus = false;
                    // The return happens before the service call, so no dataset exists yet to
                    // dispose and the catch block plays no part.
                    return;
                }
                // The tables are read by position. Table 0 holds the item row, table 1 the
                // function rows (with Function_Name), table 2 the function-to-parameter grouping,
                // table 3 the expected answer codes, and table 4 the parameter values. Reordering
                // the tables on the service side would break every lookup below.
                var practicalDataset = practicalOESService.checkPracticalAnswer(modDeclarations.oesAppUrl, modDeclarations.ceid, modDeclarations.candidateExamItemID, modDeclarations.itemID, modDeclarations.itemLanguageID);
                // An empty item table means nothing is checked, and blAnswerStatus is left as the
                // caller set it.
                if (practicalDataset.Tables[0].Rows.Count > 0)
                {
                    // answerCodes first refers to table 3 itself. It is replaced a few lines down
                    // by a filtered copy, so every later Dispose on answerCodes acts on that copy,
                    // not on the dataset's own table.
                    var answerCodes = practicalDataset.Tables[3];
                    // DefaultView is the table's shared view, so the filter and sort set on it
                    // stay attached to table 3 for as long as this dataset lives.
                    var filteredAnswerCodes = answerCodes.DefaultView;
                    // The filter text is built by concatenation, with the key value inserted
                    // unquoted, so the column must hold numbers. For an item language id of 7 the
                    // filter reads "FKITEMLANGUAGEID=7".
                    filteredAnswerCodes.RowFilter = Conversions.ToString(Operators.AddObject("FKITEMLANGUAGEID=", practicalDataset.Tables[0].Rows[0]["FKITEMLANGUAGEID"]));
                    // The sort fixes the order of the checks. With answer codes 3, 1 and 2 the
                    // rows run as 1, then 2, then 3, and a mismatch at 2 means the objMSPPT call
                    // for 3 is never made.
                    filteredAnswerCodes.Sort = "ANSWER_CODE";
                    // ToTable copies the rows the view currently shows, in view order, into a new
                    // table. loopCounter can then index answerCodes.Rows directly and still follow
                    // the sorted, language-filtered order.
                    answerCodes = filteredAnswerCodes.ToTable();
                    // funcCodes stays the dataset's table 1 for every pass. Each pass takes a
                    // fresh view of it and does not touch the table's default view.
                    var funcCodes = practicalDataset.Tables[1];
                    // Each pass checks one expected answer row. The first mismatch ends the loop
                    // (see the break further down).
                    for (int loopCounter = 0; loopCounter <= answerCodes.Rows.Count - 1; loopCounter++)
                    {
                        // The parameter list is reset for every answer row so values from the
                        // previous row never carry into the next function call.
                        param = "";
                        // A new view is made for each answer row, so the filter from the previous
                        // row can never select the wrong function here.
                        var filteredFncCodes = funcCodes.AsDataView();
                        // The function code is inserted unquoted, as with the language filter, so
                        // FUNCTION_CODE must be numeric.
                        filteredFncCodes.RowFilter = Conversions.ToString(Operators.AddObject("FUNCTION_CODE=", answerCodes.Rows[loopCounter]["FUNCTION_CODE"]));
                        // An answer row whose function code has no function row is skipped without
                        // a check, and the flag is left unchanged.
                        if (filteredFncCodes.Count > 0)
                        {
                            // Table 2 is read through a new view for each answer row that has a
                            // function row. The view is keyed by the same function code.
                            var funcGrp = practicalDataset.Tables[2];
                            var filteredFncGrp = funcGrp.AsDataView();
                            // filteredFncCodes was filtered by the answer row's FUNCTION_CODE, so
                            // this filter uses the same code. Indexing filteredFncCodes[0] works
                            // only because the Count check above ensures a row at index 0.
                            filteredFncGrp.RowFilter = Conversions.ToString(Operators.AddObject("FUNCTION_CODE=", filteredFncCodes[0]["FUNCTION_CODE"]));
                            // This sort sets the order in which parameter values are joined into
                            // param. Parameters are taken by SERIALNO first, then by
                            // PARAMETER_CODE.
                            filteredFncGrp.Sort = "SERIALNO, PARAMETER_CODE";
                            // Table 4 holds the parameter values for every function, language and
                            // answer code. It is read in two ways below: through its default view
                            // for a row count, and through a new view for each parameter.
                            var paramArrays = practicalDataset.Tables[4];
                            // filteredParmArray uses table 4's default view, while paramValues
                            // below uses separate views, so setting one filter does not change the
                            // rows the other sees.
                            var filteredParmArray = paramArrays.DefaultView;
                            // This view restricts table 4 to the current function, language and
                            // answer code. Only its row count is used, to bound the parameter
                            // loop.
                            filteredParmArray.RowFilter = Conversions.ToString(Operators.AddObject(Operators.AddObject(Operators.AddObject(Operators.AddObject(Operators.AddObject("FUNCTION_CODE=", answerCodes.Rows[loopCounter]["FUNCTION_CODE"]), " and FKITEMLANGUAGEID="), answerCodes.Rows[loopCounter]["FKITEMLANGUAGEID"]), " and ANSWER_CODE="), answerCodes.Rows[loopCounter]["ANSWER_CODE"]));

                            // The loop runs as many times as the smaller of two counts: the value
                            // rows for this answer and the grouped parameters. With 3 grouped
                            // parameters and 2 value rows it runs for indexes 0 and 1, so only the
                            // first two parameters in group order are looked up, whichever
                            // parameters those 2 value rows belong to.
                            for (int funcGrpCounter = 0; funcGrpCounter <= Math.Min(filteredParmArray.Count, filteredFncGrp.Count) - 1; funcGrpCounter++)
                            {
                                // A fresh view is taken for each parameter, so its five-part
                                // filter leaves the counting view above unchanged.
                                var paramValues = paramArrays.AsDataView();
                                // This narrows the match further to a single parameter code, taken
                                // in the order set by the group sort above.
                                paramValues.RowFilter = Conversions.ToString(Operators.AddObject(Operators.AddObject(Operators.AddObject(Operators.AddObject(Operators.AddObject(Operators.AddObject(Operators.AddObject("FUNCTION_CODE=", answerCodes.Rows[loopCounter]["FUNCTION_CODE"]), " and FKITEMLANGUAGEID="), answerCodes.Rows[loopCounter]["FKITEMLANGUAGEID"]), " and ANSWER_CODE="), answerCodes.Rows[loopCounter]["ANSWER_CODE"]), " and PARAMETER_CODE="), filteredFncGrp[funcGrpCounter]["PARAMETER_CODE"]));
                                // Only the first matching value per parameter is used. The first
                                // value goes in alone, and later ones are appended after a comma.
                                // For values "2" and "5" in serial order, param becomes "2,5".
                                if (paramValues.Count > 0)
                                    param = Conversions.ToString(Interaction.IIf(Operators.CompareString(param, "", false) == 0, RuntimeHelpers.GetObjectValue(paramValues[0]["PARAMETER_VALUE"]), Operators.ConcatenateObject(param + ",", paramValues[0]["PARAMETER_VALUE"])));
                            }

                            // strLCase holds the expected answer as the chosen branch prepares it.
                            // Some branches lowercase it and others keep the stored value and
                            // type, so its content depends on the branch.
                            object strLCase;
                            // objectValue is the expected value passed through
                            // RuntimeHelpers.GetObjectValue, which returns a boxed copy for a
                            // boxed value type and the same reference otherwise. Most branches
                            // compare this value rather than strLCase.
                            object objectValue;
                            // The branches are chosen by exact Function_Name text, compared
                            // case-sensitively (the false argument means a binary compare). A name
                            // with different casing matches no branch, and that row is not
                            // checked.
                            if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "TotalPages", false))
                            {
                                // A database null in Answer_Value is treated as an empty expected
                                // value. The comparison is a late-bound Visual Basic object
                                // compare, so an expected "3" equals a returned number 3.
                                strLCase = Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"]));
                                // TotalPages takes no argument, so the param string built above is
                                // not used by this branch even when the key lists parameter values
                                // for it.
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                // Any difference between the expected and actual value marks the
                                // whole answer wrong.
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, objMSPPT.TotalPages(), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "ViewMode", false))
                            {
                                // Interaction.IIf is an ordinary method call, so both value
                                // arguments are evaluated before it chooses, and Answer_Value is
                                // read even when the null test picks the empty string. ViewMode
                                // also takes no argument.
                                strLCase = Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"]));
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                // The expected value is not lowercased here. When both sides are
                                // strings the compare is binary, so the key must match the
                                // returned text letter for letter, including case.
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, objMSPPT.ViewMode(), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "IsExcluded", false))
                            {
                                // Both sides are lowercased, so this check ignores case. The
                                // expected value is lowercased through a late-bound call, and the
                                // returned value is converted to text and then lowercased.
                                strLCase = NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"])) }, null, null, null);
                                // The expected value is read once per answer row. A second answer
                                // row naming IsExcluded for another page builds its own param and
                                // makes its own call.
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                // Conversions.ToByte requires param to be one number from 0 to
                                // 255. Empty or non-numeric text throws, and the catch below then
                                // marks the answer wrong.
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, Strings.LCase(Conversions.ToString(objMSPPT.IsExcluded(Conversions.ToByte(param)))), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "PageLayoutPPT", false))
                            {
                                // PageLayoutPPT takes the page as a byte. A param of "300" is
                                // outside 0 to 255, so Conversions.ToByte throws and the catch
                                // marks the answer wrong before any call is made.
                                strLCase = NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"])) }, null, null, null);
                                // objectValue already holds lowercased text here, so the
                                // comparison is between two lowercased strings.
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                // The parameter must again convert to a single byte. The returned
                                // layout text is lowercased before it is compared.
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, Strings.LCase(objMSPPT.PageLayoutPPT(Conversions.ToByte(param))), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "IsPageAutoTime", false))
                            {
                                // The expected value is lowercased through the same late-bound
                                // LCase call used in the IsExcluded branch.
                                strLCase = NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"])) }, null, null, null);
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                // The result is turned into text before lowercasing. If
                                // IsPageAutoTime returns a Boolean, Conversions.ToString gives
                                // "True" or "False", so a key of "TRUE" or "true" matches either
                                // way.
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, Strings.LCase(Conversions.ToString(objMSPPT.IsPageAutoTime(Conversions.ToByte(param)))), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "PageDelay", false))
                            {
                                // PageDelay takes the same single-byte page parameter as the page
                                // checks above, but its expected value keeps the stored type and
                                // case.
                                strLCase = Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"]));
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                // The expected delay is compared as an object, without
                                // lowercasing. Numeric text and a numeric result are compared by
                                // value.
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, objMSPPT.PageDelay(Conversions.ToByte(param)), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "IsPageExcluded", false))
                            {
                                // The expected value for this name is lowercased in the same way
                                // as in the IsExcluded branch, so both names match keys written in
                                // any case.
                                strLCase = NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"])) }, null, null, null);
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                // This branch calls IsExcluded, the same call as the IsExcluded
                                // branch, so both function names give the same result for the same
                                // parameter.
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, Strings.LCase(Conversions.ToString(objMSPPT.IsExcluded(Conversions.ToByte(param)))), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "PageSound", false))
                            {
                                // PageSound's result goes straight into Strings.LCase without
                                // Conversions.ToString, so it is used as text and compared without
                                // regard to case.
                                strLCase = NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"])) }, null, null, null);
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, Strings.LCase(objMSPPT.PageSound(Conversions.ToByte(param))), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "PageTransition", false))
                            {
                                // PageTransition is compared without lowercasing. A text key must
                                // therefore match a text result in exact case, while a numeric
                                // result is compared by value.
                                strLCase = Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"]));
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, objMSPPT.PageTransition(Conversions.ToByte(param)), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "ObjectTotal", false))
                            {
                                // ObjectTotal takes a single-byte parameter, so param must hold
                                // one value between 0 and 255 for this branch to reach the call.
                                strLCase = Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"]));
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, objMSPPT.ObjectTotal(Conversions.ToByte(param)), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "ObjectCount", false))
                            {
                                // The expected count keeps its stored type and case and is
                                // compared as an object with the value that ObjectCount returns.
                                strLCase = Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"]));
                                // pageCount is passed by reference to ObjectCount. Its value is
                                // not read after the call.
                                var pageCount = new byte();
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                // param is passed as the full comma-joined text here, not
                                // converted to a byte as in the single-page branches.
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, objMSPPT.ObjectCount(param, ref pageCount), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "ObjTransition", false))
                            {
                                // From here on, the object-level checks get the whole comma-joined
                                // param, for example "2,5" built from two parameter values,
                                // instead of a single byte.
                                strLCase = Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"]));
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                // The object-level branches pass the joined parameter text with a
                                // second argument of 0.
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, objMSPPT.ObjTransition(param, 0), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "ObjDelay", false))
                            {
                                // Each branch calls objMSPPT afresh for every answer row. Nothing
                                // is cached, so two answer rows that name the same function make
                                // two separate calls.
                                strLCase = Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"]));
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, objMSPPT.ObjDelay(param, 0), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "ObjWait", false))
                            {
                                // ObjWait is compared as an object with no lowercasing, in the
                                // same way as ObjDelay just above.
                                strLCase = Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"]));
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, objMSPPT.ObjWait(param, 0), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "ObjFontName", false))
                            {
                                // ObjFontName's result goes straight into Strings.LCase. A key of
                                // "Arial" and a result of "ARIAL" both become "arial" and count as
                                // equal.
                                strLCase = NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"])) }, null, null, null);
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                // Font names are compared without regard to case.
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, Strings.LCase(objMSPPT.ObjFontName(param, 0)), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "GetObjText", false))
                            {
                                // Only letter case is ignored. Spaces and punctuation in the key
                                // must match the object's text exactly, because the lowercased
                                // strings are compared with a binary compare.
                                strLCase = NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"])) }, null, null, null);
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                // The object text is compared without regard to case.
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, Strings.LCase(objMSPPT.GetObjText(param, 0)), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "ObjFontSize", false))
                            {
                                // Font size is compared without lowercasing or conversion. The
                                // late-bound compare decides how a text key is matched against the
                                // value returned.
                                strLCase = Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"]));
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, objMSPPT.ObjFontSize(param, 0), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "ObjBkPattern", false))
                            {
                                // The background-pattern result is compared as an object with the
                                // stored value, so no case folding takes place.
                                strLCase = Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"]));
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, objMSPPT.ObjBkPattern(param, 0), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "ObjBkGradient", false))
                            {
                                // ObjBkGradient is compared as stored, like ObjBkPattern.
                                // ObjBkTexture just below is the background check that lowercases
                                // both sides.
                                strLCase = Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"]));
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, objMSPPT.ObjBkGradient(param, 0), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "ObjBkTexture", false))
                            {
                                // The texture result is lowercased, so texture names in the key
                                // may use any case.
                                strLCase = NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"])) }, null, null, null);
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, Strings.LCase(objMSPPT.ObjBkTexture(param, 0)), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "ObjAutoshape", false))
                            {
                                // This branch matches only the exact name "ObjAutoshape". The name
                                // "objAutoShapeNew" further down is a separate branch that calls
                                // ObjAutoshapeNew.
                                strLCase = Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"]));
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, objMSPPT.ObjAutoshape(param, 0), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "TaskPaneType", false))
                            {
                                // TaskPaneType takes no argument, so it reports one value for the
                                // whole application state, however the key lists parameters.
                                strLCase = Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"]));
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, objMSPPT.TaskPaneType(), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "GetBulletType", false))
                            {
                                // GetBulletType takes no argument, whereas IsBulletTypeNumUnNum
                                // and IsBulletTypeNone further down both receive param.
                                strLCase = Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"]));
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, objMSPPT.GetBulletType(), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "SlideBkTexture", false))
                            {
                                // The slide background checks pass param alone, without the second
                                // argument of 0 that the object-level branches pass.
                                strLCase = Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"]));
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, objMSPPT.SlideBkTexture(param), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "SlideBkGradient", false))
                            {
                                // SlideBkGradient is compared as an object without lowercasing, in
                                // the same way as SlideBkTexture just above.
                                strLCase = Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"]));
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, objMSPPT.SlideBkGradient(param), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "SlideZoom", false))
                            {
                                // SlideZoom takes no argument and is compared with the stored
                                // value as it is.
                                strLCase = Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"]));
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, objMSPPT.SlideZoom(), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "HideFooter", false))
                            {
                                // HideFooter is checked without parameters and without
                                // lowercasing, while FooterTextVisible further down takes param
                                // and compares lowercased text.
                                strLCase = Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"]));
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, objMSPPT.HideFooter(), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "PictureEffectShadow", false))
                            {
                                // PictureEffectShadow takes the joined param with a second
                                // argument of 0 and is compared without lowercasing.
                                strLCase = Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"]));
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, objMSPPT.PictureEffectShadow(param, 0), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "FooterText", false))
                            {
                                // The expected footer text is lowercased through the late-bound
                                // call. The returned text is lowercased directly, because it is
                                // already text.
                                strLCase = NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"])) }, null, null, null);
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                // Footer text is compared without regard to case.
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, Strings.LCase(objMSPPT.FooterText(param)), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "SlideNumbers", false))
                            {
                                // SlideNumbers' result is turned into text with
                                // Conversions.ToString before lowercasing, so non-text results
                                // compare by their text form.
                                strLCase = NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"])) }, null, null, null);
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, Strings.LCase(Conversions.ToString(objMSPPT.SlideNumbers(param))), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "Comment", false))
                            {
                                // The comment text returned for param is lowercased and compared
                                // with the lowercased key, so only letter case is ignored.
                                strLCase = NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"])) }, null, null, null);
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, Strings.LCase(objMSPPT.Comment(param)), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "SlideOrientation", false))
                            {
                                // SlideOrientation takes no argument. Its result is turned into
                                // text and lowercased, so the key must hold the text form of the
                                // orientation.
                                strLCase = NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"])) }, null, null, null);
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, Strings.LCase(Conversions.ToString(objMSPPT.SlideOrientation())), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "DeleteObject", false))
                            {
                                // DeleteObject's result is converted to text and lowercased before
                                // the compare, in the same way as the visibility checks further
                                // down.
                                strLCase = NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"])) }, null, null, null);
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, Strings.LCase(Conversions.ToString(objMSPPT.DeleteObject(param))), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "objSmartArt", false))
                            {
                                // This branch name begins with a lowercase "obj", while the method
                                // it calls is ObjSmartArt. The key's Function_Name must use the
                                // lowercase spelling, because branch names are compared with case.
                                strLCase = NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"])) }, null, null, null);
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, Strings.LCase(Conversions.ToString(objMSPPT.ObjSmartArt(param))), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "objAutoShapeNew", false))
                            {
                                // As with objSmartArt, the branch name starts in lowercase. It
                                // also differs from "ObjAutoshape" above, so the two names reach
                                // different methods.
                                strLCase = NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"])) }, null, null, null);
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, Strings.LCase(Conversions.ToString(objMSPPT.ObjAutoshapeNew(param, 0))), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "LineSpacing", false))
                            {
                                // Unlike the other branches, a null answer becomes 0 here, and the
                                // comparison is numeric as a double. An expected "1.5" equals a
                                // returned 1.5, and non-numeric expected text throws and is caught
                                // below.
                                strLCase = Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), 0, RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"]));
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                // Exact double equality is used, so the key and the presentation
                                // must give exactly the same spacing value.
                                if (!(Conversions.ToDouble(objectValue) == objMSPPT.LineSpacing(param)))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "FindWord", false))
                            {
                                // FindWord and FindWordPPT are separate branches that call
                                // different methods. Both compare lowercased text.
                                strLCase = NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"])) }, null, null, null);
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                // Word search results are compared without regard to case.
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, Strings.LCase(objMSPPT.FindWord(param)), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "WordArtStyle", false))
                            {
                                // The WordArt style result is converted to text and lowercased, so
                                // the key may give the style name in any case.
                                strLCase = NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"])) }, null, null, null);
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, Strings.LCase(Conversions.ToString(objMSPPT.WordArtStyle(param))), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "CheckFontCase", false))
                            {
                                // Answers that differ only in letter case count as equal here,
                                // because both the key and the returned value are lowercased.
                                strLCase = NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"])) }, null, null, null);
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, Strings.LCase(Conversions.ToString(objMSPPT.CheckFontCase(param, 0))), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "SliedTemplateName", false))
                            {
                                // The branch name is spelled "SliedTemplateName" and matches only
                                // a Function_Name with that exact spelling. The template name is
                                // compared without lowercasing.
                                strLCase = Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"]));
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, objMSPPT.SliedTemplateName(), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "SliedBkColorRGB", false))
                            {
                                // SliedBkColorRGB receives param and is compared as an object, so
                                // a numeric result is matched by value against a numeric key.
                                strLCase = Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"]));
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, objMSPPT.SliedBkColorRGB(param), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "ObjImageRotation", false))
                            {
                                // The rotation result is converted to text and lowercased before
                                // it is compared with the lowercased key.
                                strLCase = NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"])) }, null, null, null);
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, Strings.LCase(Conversions.ToString(objMSPPT.ObjImageRotation(param))), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "IsBulletTypeNumUnNum", false))
                            {
                                // IsBulletTypeNumUnNum receives param and is compared as an object
                                // without lowercasing.
                                strLCase = Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"]));
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, objMSPPT.IsBulletTypeNumUnNum(param), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "GetShFileName", false))
                            {
                                // The shape file name is compared without lowercasing. If both
                                // sides are strings, a key that differs only in case counts as
                                // wrong.
                                strLCase = Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"]));
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, objMSPPT.GetShFileName(param), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "DeleteObjText", false))
                            {
                                // DeleteObjText takes the joined param with a second argument of 0
                                // and compares its result as an object.
                                strLCase = Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"]));
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, objMSPPT.DeleteObjText(param, 0), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "ObjTextIsBold", false))
                            {
                                // The text-style checks from here to ObjTextIsItalic neither turn
                                // the result into text nor lowercase it. The visibility checks
                                // further down do both.
                                strLCase = Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"]));
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, objMSPPT.ObjTextIsBold(param, 0), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "ObjTextReflection", false))
                            {
                                // ObjTextReflection is compared as an object, in the same way as
                                // the other text-style checks.
                                strLCase = Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"]));
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, objMSPPT.ObjTextReflection(param, 0), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "ObjTextIsStrikeThorugh", false))
                            {
                                // The branch name is spelled "ObjTextIsStrikeThorugh" and matches
                                // only a Function_Name with that exact spelling.
                                strLCase = Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"]));
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, objMSPPT.ObjTextIsStrikeThorugh(param, 0), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "ObjTextCharSpacing", false))
                            {
                                // Character spacing is compared as an object, so numeric text in
                                // the key is matched by value against a numeric result.
                                strLCase = Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"]));
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, objMSPPT.ObjTextCharSpacing(param, 0), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "ObjTextIsItalic", false))
                            {
                                // ObjTextIsItalic follows the same pattern as ObjTextIsBold: the
                                // joined param with 0 and an object compare.
                                strLCase = Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"]));
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, objMSPPT.ObjTextIsItalic(param, 0), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "IsBulletTypeNone", false))
                            {
                                // IsBulletTypeNone receives param alone and is compared without
                                // lowercasing.
                                strLCase = Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"]));
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, objMSPPT.IsBulletTypeNone(param), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "FooterTextVisible", false))
                            {
                                // The visibility checks from here on convert the result to text
                                // and lowercase it. If the result is a Boolean, a key of "TRUE"
                                // matches a result of true.
                                strLCase = NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"])) }, null, null, null);
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, Strings.LCase(Conversions.ToString(objMSPPT.FooterTextVisible(param))), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "SlideNumberVisible", false))
                            {
                                // SlideNumberVisible is prepared in the same way as
                                // FooterTextVisible: both sides are lowercased text.
                                strLCase = NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"])) }, null, null, null);
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, Strings.LCase(Conversions.ToString(objMSPPT.SlideNumberVisible(param))), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "SlideDateAndTimeVisible", false))
                            {
                                // The date-and-time visibility result is handled like the other
                                // visibility checks, as lowercased text.
                                strLCase = NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"])) }, null, null, null);
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, Strings.LCase(Conversions.ToString(objMSPPT.SlideDateAndTimeVisible(param))), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "ObjTextGlow", false))
                            {
                                // ObjTextGlow takes the joined param with 0 and compares as an
                                // object, without lowercasing.
                                strLCase = Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"]));
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, objMSPPT.ObjTextGlow(param, 0), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "ObjTextColor", false))
                            {
                                // The text color is compared as an object. A numeric color value
                                // in the key is matched by value against a numeric result.
                                strLCase = Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"]));
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, objMSPPT.ObjTextColor(param, 0), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "ImageReflection", false))
                            {
                                // ImageReflection takes the joined param with a second argument of
                                // 0 and compares without lowercasing.
                                strLCase = Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"]));
                                objectValue = RuntimeHelpers.GetObjectValue(strLCase);
                                if (Operators.ConditionalCompareObjectNotEqual(objectValue, objMSPPT.ImageReflection(param, 0), false))
                                    blAnswerStatus = false;
                            }
                            else if (Operators.ConditionalCompareObjectEqual(filteredFncCodes[0]["Function_Name"], "FindWordPPT", false))
                                if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(answerCodes.Rows[loopCounter]["Answer_Value"])), "", RuntimeHelpers.GetObjectValue(answerCodes.Rows[loopCounter]["Answer_Value"])) }, null, null, null), Strings.LCase(objMSPPT.FindWordPPT(param)), false))
                                    blAnswerStatus = false;
                            // The loop stops at the first mismatch, because one wrong property
                            // already makes the whole answer wrong. The answer table is disposed
                            // before leaving the loop.
                            if (!blAnswerStatus)
                            {
                                answerCodes.Dispose();
                                // The break leaves only the answer-row loop. Control then reaches
                                // the disposal that follows the loop, and the dataset is disposed
                                // after it.
                                break;
                            }
                        }
                        // The filter is cleared before the view is disposed, so it no longer
                        // applies to the underlying function table.
                        filteredFncCodes.RowFilter = string.Empty;
                        // Each pass disposes its own function view once the filter is cleared. The
                        // next answer row builds a new one.
                        filteredFncCodes.Dispose();
                    }
                    // The answer table is disposed on the normal path, after every row has been
                    // checked.
                    answerCodes.Dispose();
                }
                // The dataset is disposed only when no exception occurs, because the catch block
                // does not dispose it.
                practicalDataset.Dispose();
            }
            catch (Exception exception)
            {
                // Recording the exception in ProjectData keeps the Visual Basic Err object in
                // step. It is cleared again after handling.
                ProjectData.SetProjectError(exception);
                // ex refers to the same exception object and is used only for its message.
                Exception ex = exception;
                // Any failure is shown to the user, whether it comes from the service, a table
                // lookup, a type conversion or the presentation call.
                MessageBox.Show(ex.Message, "Programm Error Message!!!", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                // An error during checking always counts as a wrong answer, never as a pass.
                blAnswerStatus = false;
                // The project error is cleared after the flag is set, so the Visual Basic Err
                // object is empty for whatever runs next.
                ProjectData.ClearProjectError();
            }
        }
    }
}
