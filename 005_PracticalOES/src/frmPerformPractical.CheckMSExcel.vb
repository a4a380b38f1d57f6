Namespace PracticalOES
Partial Public Class frmPerformPractical
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Marks the spreadsheet answer. It fetches the expected answers and check parameters from the
    ''' exam service, compares each against the open workbook through objMSExcl, and stops at the
    ''' first mismatch. This method only ever sets blAnswerStatus to False. A True result therefore
    ''' depends on the value it held before the call.
    ''' </summary>
    Private Sub CheckMSExcel()
        ' ds receives all five tables from one service call. Every view and table below is taken
        ' from it, so nothing is fetched from the service twice.
        Dim ds As DataSet
        ' Holds the comma-joined parameter values of the answer being checked, in the order set by
        ' the parameter sort. The checks that take arguments receive it as one string.
        Dim MultipleParametervalue As String
        ' dv and dvFunctionMst are fresh views built for each use, while dvAnswers and dvParameter
        ' are the tables' shared default views.
        Dim dv, dvAnswers, dvParameter, dvFunctionMst As DataView
        ' dtAnswers first points at table 3 and is then replaced by a filtered, sorted copy.
        ' dtParameters and dtFunctions point at tables 2 and 1 themselves.
        Dim dtAnswers, dtParameters, dtFunctions As DataTable
        ' Points at table 4, the stored parameter values, once the first parameter lookup runs.
        ' Locals start as Nothing on each call, and the disposal checks near the end rely on that.
        Dim dtResults As DataTable

        ' The Try also covers the workbook count, so a failure reading interop_MSExcel reaches the
        ' same Catch and marks the answer wrong.
        Try
            MultipleParametervalue = ""
            ' With no workbook open there is nothing to inspect. The answer is marked wrong before
            ' the service is called.
            If interop_MSExcel.Workbooks.Count = 0 Then
                ' Setting False here makes the result independent of blAnswerStatus on entry,
                ' unlike the path where the service returns no item row.
                blAnswerStatus = False
                ' ds is still unassigned at this point, so leaving before the disposal steps below
                ' leaves nothing undisposed.
                Exit Sub
            End If

            ' The table positions used below are fixed: 0 holds the item row, 1 the function
            ' master, 2 the parameters per function, 3 the expected answers and 4 the parameter
            ' values per answer. A missing table throws, and the Catch block then marks the answer
            ' wrong.
            ds = practicalOESService.checkPracticalAnswer(oesAppUrl, ceid, candidateExamItemID, itemID, itemLanguageID)

            ' If the service returns no item row, no check runs and blAnswerStatus keeps whatever
            ' value it had on entry.
            If ds.Tables(0).Rows.Count > 0 Then
                'get expectedanswers and compare with the given answers
                dtAnswers = ds.Tables(3)
                ' Only the first item row of table 0 supplies the language filter, and any further
                ' rows there are ignored.
                dvAnswers = dtAnswers.DefaultView
                ' The key goes into the filter text without quotes, so it must be a value the
                ' filter syntax reads as a literal, such as a number. DefaultView belongs to the
                ' table, so this filter and sort stay on it after the method ends.
                dvAnswers.RowFilter = "FKITEMLANGUAGEID=" & ds.Tables(0).Rows(0).Item("FKITEMLANGUAGEID")
                ' The sort sets the order in which answers are walked. A numeric column gives 1,
                ' 2, 10; a text column gives "1", "10", "2".
                dvAnswers.Sort = "ANSWER_CODE"
                ' ToTable copies only the rows the filter lets through, in sort order, into a new
                ' table. iAns therefore indexes answers in ANSWER_CODE order, and later changes to
                ' the view cannot shift them.
                dtAnswers = dvAnswers.ToTable()
                ' With no answers left after the filter, the loop runs zero times and
                ' blAnswerStatus keeps its entry value. If blAnswerStatus is already False on
                ' entry, the exit test below ends the loop after the first answer whose function
                ' code has a master row.
                For iAns = 0 To dtAnswers.Rows.Count - 1
                    ' Reset for each answer, so parameters joined for one answer never leak into
                    ' the next.
                    MultipleParametervalue = ""
                    ' The same table is fetched on every pass, and only the view built from it
                    ' next differs.
                    dtFunctions = ds.Tables(1)
                    ' AsDataView builds a new view on each call, so this filter is separate from
                    ' any other view of the table.
                    dvFunctionMst = dtFunctions.AsDataView
                    ' An answer whose function code has no master row is skipped entirely. It is
                    ' not counted as wrong.
                    dvFunctionMst.RowFilter = "FUNCTION_CODE=" + dtAnswers.Rows(iAns).Item("FUNCTION_CODE")
                    ' When several master rows share a function code, only the first in the view's
                    ' order is used, through Item(0), both for the parameter lookup and for the
                    ' dispatch below.
                    If dvFunctionMst.Count > 0 Then
                        ' Table 2 lists the parameters each function defines, independent of any
                        ' particular answer.
                        dtParameters = ds.Tables(2)
                        ' This is the table's shared default view, so each pass replaces the
                        ' filter and sort left by the previous answer.
                        dvParameter = dtParameters.DefaultView
                        ' The function code taken from the master row equals the answer's own
                        ' code, because the master view was filtered on it. This therefore selects
                        ' that function's parameter list.
                        dvParameter.RowFilter = "FUNCTION_CODE=" + dvFunctionMst.Item(0).Item("FUNCTION_CODE")
                        ' This sort fixes the order in which parameter values are joined. SERIALNO
                        ' comes first, and PARAMETER_CODE breaks ties.
                        dvParameter.Sort = "SERIALNO, PARAMETER_CODE"
                        ' Each parameter defined for the function is looked up among this answer's
                        ' values. One answer row can only be matched against one set of
                        ' parameters.
                        For iPMST = 0 To dvParameter.Count - 1
                            ' Table 4 is fetched again for each parameter and a new view is built
                            ' each time. Only the view from the last pass stays in dv for the
                            ' disposal at the end.
                            dtResults = ds.Tables(4)
                            ' For example, function 7, language 3, answer 2 and parameter 5 give
                            ' the filter FUNCTION_CODE=7 and FKITEMLANGUAGEID=3 and ANSWER_CODE=2
                            ' and PARAMETER_CODE=5. When several rows match all four keys, only
                            ' the first in the view is used.
                            dv = dtResults.AsDataView
                            ' All four keys must match, so a value is taken only when it was
                            ' stored for this function, language, answer and parameter together.
                            ' These keys also go in unquoted.
                            dv.RowFilter = "FUNCTION_CODE=" & dtAnswers.Rows(iAns).Item("FUNCTION_CODE") & " and FKITEMLANGUAGEID=" & dtAnswers.Rows(iAns).Item("FKITEMLANGUAGEID") & " and ANSWER_CODE=" & dtAnswers.Rows(iAns).Item("ANSWER_CODE") & " and PARAMETER_CODE=" & dvParameter.Item(iPMST).Item("PARAMETER_CODE")

                            ' A parameter with no stored value is left out, not joined as an empty
                            ' slot. The joined string can then hold fewer entries than the
                            ' function defines.
                            If dv.Count > 0 Then
                                ' The first value is taken as is, and later ones are appended
                                ' after a comma. For example, values A1 then C5 give "A1,C5".
                                MultipleParametervalue = IIf(MultipleParametervalue = "", dv.Item(0).Item("PARAMETER_VALUE"), MultipleParametervalue + "," & dv.Item(0).Item("PARAMETER_VALUE"))

                            End If

                        Next

                        ' Dispatch uses the exact Function_Name string from the master table. A
                        ' name matching no branch performs no check and leaves blAnswerStatus
                        ' unchanged.
                        If dvFunctionMst.Item(0).Item("Function_Name") = "MoveTo" Then

                            ' This branch never compares anything and never marks the answer
                            ' wrong. It only passes the joined parameters on, so its effect on the
                            ' checks that follow depends on the order in which answer rows are
                            ' walked.
                            objMSExcl.MoveTo(MultipleParametervalue, 0)

                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "GetCellcontent" Then
                            ' A null expected value is treated as an empty string. LCase on both
                            ' sides makes this a case-insensitive text match.
                            If LCase((IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")))) <> LCase(objMSExcl.GetCellcontent()) Then
                                ' Setting False does not leave the If chain at once. The exit test
                                ' after the chain is what ends the answer loop.
                                blAnswerStatus = False
                            End If

                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "GetCellValue" Then
                            ' GetCellValue and GetCellcontent take no argument, so the parameters
                            ' joined for this answer are gathered but not passed to the call.
                            If LCase((IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")))) <> LCase(objMSExcl.GetCellValue()) Then
                                blAnswerStatus = False
                            End If

                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "IsItalic" Then
                            ' If the check returns a Boolean, LCase first turns it into text, so
                            ' True becomes "true" and a stored "True" or "TRUE" matches it.
                            If LCase((IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")))) <> LCase(objMSExcl.IsItalic()) Then
                                blAnswerStatus = False
                            End If

                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "IsBold" Then
                            ' This uses the same lower-case comparison as IsItalic, and only the
                            ' check called differs.
                            If LCase((IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")))) <> LCase(objMSExcl.IsBold()) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "IsUnderline" Then
                            ' Unlike the bold and italic checks, this one applies no LCase. A text
                            ' result must therefore match the stored value's case exactly.
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.IsUnderline() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "FontName" Then
                            ' For example, a stored "Arial" matches a check result of "ARIAL",
                            ' because both sides are lower-cased.
                            If LCase((IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")))) <> LCase(objMSExcl.FontName()) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "FontSize" Then
                            ' FontSize takes no argument. The raw stored value is compared, with
                            ' only a null turned into an empty string.
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.FontSize() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "AlignmentTypeHorizontal" Then
                            ' Without LCase, a stored "center" does not match a result of
                            ' "Center". The stored value must follow the exact text the check
                            ' returns.
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.AlignmentTypeHorizontal() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "TextColor" Then
                            ' TextColor and CellBgColor compare their result with the stored value
                            ' directly, so the stored form must match the form the check produces.
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.TextColor() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "CellBgColor" Then
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.CellBgColor() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "ColumnWidth" Then
                            ' ColumnWidth takes no parameters here. ColumnWidth1 further down is
                            ' dispatched as a separate name.
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.ColumnWidth() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "RowHeight" Then
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.RowHeight() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "CellFormat" Then
                            ' CellFormat folds case on both sides, unlike ColumnWidth and
                            ' RowHeight just above it.
                            If LCase((IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")))) <> LCase(objMSExcl.CellFormat()) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "IsRowHidden" Then
                            ' Checks that take arguments receive the whole comma-joined parameter
                            ' string as a single argument.
                            If LCase((IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")))) <> LCase(objMSExcl.IsRowHidden(MultipleParametervalue)) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "IsColumnHidden" Then
                            ' For example, stored parameter values 3 then 5 reach IsColumnHidden
                            ' as the one string "3,5".
                            If LCase((IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")))) <> LCase(objMSExcl.IsColumnHidden(MultipleParametervalue)) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "CheckAutoFill" Then
                            ' The literal arguments after the joined parameters are passed the
                            ' same way for every answer of this function.
                            If LCase((IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")))) <> LCase(objMSExcl.CheckAutoFill(MultipleParametervalue, 0, 0, 0, "")) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "CheckValues" Then
                            ' CheckValues gets the joined parameters plus the fixed arguments 0,
                            ' "" and "" on every call.
                            If LCase((IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")))) <> LCase(objMSExcl.CheckValues(MultipleParametervalue, 0, "", "")) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "ChartType" Then
                            ' ChartType is compared as is, while the chart checks IsLegendVisible,
                            ' AxisTitle and ChartTitle below fold case.
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.ChartType() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "IsLegendVisible" Then
                            ' IsLegendVisible folds case, while LegendPlacement just below
                            ' compares exactly.
                            If LCase((IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")))) <> LCase(objMSExcl.IsLegendVisible()) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "LegendPlacement" Then
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.LegendPlacement() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "AxisTitle" Then
                            ' AxisTitle receives the joined parameters, while ChartTitle below
                            ' takes none.
                            If LCase((IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")))) <> LCase(objMSExcl.AxisTitle(MultipleParametervalue)) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "ChartTitle" Then
                            If LCase((IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")))) <> LCase(objMSExcl.ChartTitle()) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "AxisScaleType" Then
                            ' AxisScaleType, AxisMaximum, AxisMinimum and both interval checks
                            ' pass the joined parameters and compare without case folding. Among
                            ' the axis checks, only AxisIsAscending lowers case.
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.AxisScaleType(MultipleParametervalue) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "AxisIsAscending" Then
                            If LCase((IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")))) <> LCase(objMSExcl.AxisIsAscending(MultipleParametervalue)) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "AxisMaximum" Then
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.AxisMaximum(MultipleParametervalue) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "AxisMinimum" Then
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.AxisMinimum(MultipleParametervalue) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "AxisMajorInterval" Then
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.AxisMajorInterval(MultipleParametervalue) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "AxisMinorInterval" Then
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.AxisMinorInterval(MultipleParametervalue) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "TotalSeries" Then
                            ' TotalSeries and AlignmentVertical take no argument and compare the
                            ' raw values.
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.TotalSeries() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "AlignmentVertical" Then
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.AlignmentVertical() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "IsFormula" Then
                            ' IsFormula receives the parameters but compares without LCase, unlike
                            ' IsStrikeThrough below.
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.IsFormula(MultipleParametervalue) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "IsStrikeThrough" Then
                            If LCase((IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")))) <> LCase(objMSExcl.IsStrikeThrough()) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "RowBackColor" Then
                            ' The row checks from RowBackColor through Rowdoubleunderline all pass
                            ' the joined parameters and fold case on both sides.
                            If LCase((IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")))) <> LCase(objMSExcl.RowBackColor(MultipleParametervalue)) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "RowForeColor" Then
                            If LCase((IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")))) <> LCase(objMSExcl.RowForeColor(MultipleParametervalue)) Then
                                blAnswerStatus = False
                            End If

                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "Rowbold" Then
                            ' The name must be "Rowbold" exactly. It is a separate branch from
                            ' "IsBold", which checks without parameters.
                            If LCase((IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")))) <> LCase(objMSExcl.Rowbold(MultipleParametervalue)) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "Rowitalic" Then
                            If LCase((IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")))) <> LCase(objMSExcl.Rowitalic(MultipleParametervalue)) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "CellPattern" Then
                            If LCase((IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")))) <> LCase(objMSExcl.CellPattern(MultipleParametervalue)) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "RowFont" Then
                            If LCase((IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")))) <> LCase(objMSExcl.RowFont(MultipleParametervalue)) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "RowSize" Then
                            If LCase((IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")))) <> LCase(objMSExcl.RowSize(MultipleParametervalue)) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "Rowdoubleunderline" Then
                            If LCase((IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")))) <> LCase(objMSExcl.Rowdoubleunderline(MultipleParametervalue)) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "Rangenumberformat" Then
                            ' Rangenumberformat passes the parameters, while CellFormat earlier
                            ' does not. Both fold case.
                            If LCase((IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")))) <> LCase(objMSExcl.Rangenumberformat(MultipleParametervalue)) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "SheetRename" Then
                            ' SheetRename takes no argument, and its result is compared with the
                            ' stored value with case folded on both sides.
                            If LCase((IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")))) <> LCase(objMSExcl.SheetRename()) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "HorizontalAlignrange" Then
                            If LCase((IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")))) <> LCase(objMSExcl.HorizontalAlignrange(MultipleParametervalue)) Then
                                blAnswerStatus = False
                            End If

                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "VerticalAlignrange" Then
                            ' VerticalAlignrange, like HorizontalAlignrange, takes the joined
                            ' parameters. AlignmentVertical earlier takes none and keeps case.
                            If LCase((IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")))) <> LCase(objMSExcl.VerticalAlignrange(MultipleParametervalue)) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "Rowheightsheet" Then
                            ' Rowheightsheet takes no argument, unlike RowSize earlier.
                            If LCase((IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")))) <> LCase(objMSExcl.Rowheightsheet()) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "conditionalFormat" Then
                            ' The names conditionalFormat and ifrange begin in lower case, and
                            ' Function_Name must spell them that way to reach these branches.
                            If LCase((IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")))) <> LCase(objMSExcl.conditionalFormat(MultipleParametervalue)) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "ifrange" Then
                            If LCase((IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")))) <> LCase(objMSExcl.ifrange(MultipleParametervalue)) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "WorkBook" Then
                            ' Like the other comparisons without LCase, this is a case-sensitive
                            ' match on the raw stored value.
                            If IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")) <> objMSExcl.WorkBook() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "WorkBookName" Then
                            ' WorkBookName folds case, whereas WorkBook just above does not.
                            If LCase((IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")))) <> LCase(objMSExcl.WorkBookName()) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "NewWorksheetName" Then
                            If LCase((IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")))) <> LCase(objMSExcl.NewWorksheetName()) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "IsChart" Then
                            ' IsChart takes no argument, while IsChartWorkSheet further down
                            ' receives the joined parameters.
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.IsChart() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "SelectedCellRange" Then
                            ' SelectedCellRange gets the joined parameters and compares the result
                            ' exactly.
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.SelectedCellRange(MultipleParametervalue) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "GetCellOrientation" Then
                            ' GetCellOrientation compares the raw value, while CellDateFormat just
                            ' below folds case.
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.GetCellOrientation() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "CellDateFormat" Then
                            If LCase((IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")))) <> LCase(objMSExcl.CellDateFormat()) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "FolderPath" Then
                            ' FolderPath is compared in lower case, so stored and returned text
                            ' that differ only in case still match.
                            If LCase((IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")))) <> LCase(objMSExcl.FolderPath()) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "FormatPaint" Then
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.FormatPaint() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "CenterHeader" Then
                            ' CenterHeader folds case on both sides, as CenterFooter does at the
                            ' end of the chain.
                            If LCase((IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")))) <> LCase(objMSExcl.CenterHeader()) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "FooterMargin" Then
                            ' The page setup checks FooterMargin, HeaderMargin, PagesWide,
                            ' PagesTall and PrintTitle take no argument and compare without case
                            ' folding.
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.FooterMargin() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "HeaderMargin" Then
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.HeaderMargin() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "PagesWide" Then
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.PagesWide() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "PagesTall" Then
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.PagesTall() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "PrintTitle" Then
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.PrintTitle() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "ColumnWidth1" Then
                            ' ColumnWidth1 is a separate check from ColumnWidth. Both take no
                            ' argument and compare raw values.
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.ColumnWidth1() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "HyperLinkText" Then
                            ' HyperLinkText gets the joined parameters and a fixed 0 as its second
                            ' argument.
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.HyperLinkText(MultipleParametervalue, 0) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "ChartStyle" Then
                            ' ChartStyle, ChartLegend and SheetTabColor take no argument and use
                            ' the raw comparison.
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.ChartStyle() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "ChartLegend" Then
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.ChartLegend() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "SheetTabColor" Then
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.SheetTabColor() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "PrintPreview" Then
                            ' PrintPreview, PageOrientation, FreezePanes, PageBreakPreview,
                            ' LeftMargin and XLSZoom each take no argument and use the raw
                            ' comparison.
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.PrintPreview() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "PageOrientation" Then
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.PageOrientation() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "FreezePanes" Then
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.FreezePanes() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "PageBreakPreview" Then
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.PageBreakPreview() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "LeftMargin" Then
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.LeftMargin() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "XLSZoom" Then
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.XLSZoom() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "MoveWorksheetName" Then
                            ' Here both sides are upper-cased rather than lower-cased. UCase is
                            ' applied only when the stored value is not null; a null still becomes
                            ' an empty string.
                            If IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", UCase(dtAnswers.Rows(iAns).Item("Answer_Value"))) <> UCase(objMSExcl.MoveWorksheetName()) Then
                                ' For example, a stored "sheet2" matches a returned "Sheet2",
                                ' since both sides become "SHEET2".
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "WrapText" Then
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.WrapText() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "MergeCells" Then
                            ' MergeCells and CellIndent pass the joined parameters and compare
                            ' exactly.
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.MergeCells(MultipleParametervalue) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "CellIndent" Then
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.CellIndent(MultipleParametervalue) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "DisplayGridlines" Then
                            ' DisplayGridlines and IsSplitWorkSheet take no argument and compare
                            ' the raw values.
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.DisplayGridlines() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "IsSplitWorkSheet" Then
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.IsSplitWorkSheet() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "IsChartWorkSheet" Then
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.IsChartWorkSheet(MultipleParametervalue) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "SheetsCount" Then
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.SheetsCount() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "PrintArea" Then
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.PrintArea() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "PrintFile" Then
                            ' PrintFile receives the joined parameters, while PrintArea just above
                            ' takes none.
                            If (IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value"))) <> objMSExcl.PrintFile(MultipleParametervalue) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvFunctionMst.Item(0).Item("Function_Name") = "CenterFooter" Then
                            ' CenterFooter is the last name tested. Any other Function_Name falls
                            ' through every branch and goes straight to the exit test.
                            If LCase((IIf(IsDBNull(dtAnswers.Rows(iAns).Item("Answer_Value")), "", dtAnswers.Rows(iAns).Item("Answer_Value")))) <> LCase(objMSExcl.CenterFooter()) Then
                                blAnswerStatus = False
                            End If
                        End If
                        ' At this point the parameter loop has already ended, so Exit For leaves
                        ' the answer loop. The answers after the first mismatch are never
                        ' evaluated.
                        If blAnswerStatus = False Then Exit For
                    End If
                Next
                ' Each of these variables holds only the object from the last pass that reached
                ' it. A variable stays Nothing if no answer ever reached its assignment, for
                ' example when no function code matched.
                If Not dv Is Nothing Then dv.Dispose()
                ' dtResults is ds.Tables(4) itself, taken on the last parameter lookup, not a
                ' copy.
                If Not dtResults Is Nothing Then dtResults.Dispose()
                ' dvFunctionMst holds the view built for the last answer that was processed.
                If Not dvFunctionMst Is Nothing Then dvFunctionMst.Dispose()
                ' dtFunctions is ds.Tables(1) itself, as fetched on the last pass.
                If Not dtFunctions Is Nothing Then dtFunctions.Dispose()
                ' dvParameter is the default view of table 2 and still carries the filter and sort
                ' of the last function checked.
                If Not dvParameter Is Nothing Then dvParameter.Dispose()
                ' dtParameters is ds.Tables(2) itself.
                If Not dtParameters Is Nothing Then dtParameters.Dispose()
                ' dvAnswers is the default view of table 3 and still carries the language filter
                ' and the ANSWER_CODE sort.
                If Not dvAnswers Is Nothing Then dvAnswers.Dispose()
                ' dtAnswers refers to the filtered copy made by ToTable, not to ds.Tables(3),
                ' because it was reassigned before the loop.
                If Not dtAnswers Is Nothing Then dtAnswers.Dispose()


            End If
            ' This call is reached only when no exception occurs, including when table 0 is empty.
            ds.Dispose()
        Catch ex As Exception
            ' Any failure, whether in the service call, a filter expression or a workbook check,
            ' is shown to the user and treated as a wrong answer.
            MessageBox.Show(ex.Message, "Programm Error Message!!!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' MessageBox.Show blocks until the user closes the message, so the False result is set
            ' only after that. The user sees only ex.Message, not the stack trace.
            blAnswerStatus = False
        End Try
    End Sub
End Class
End Namespace
