Imports WMPLib
Imports System.Data.OleDb
Imports PracticalOESServiceLayer
Imports Word = Microsoft.Office.Interop.Word
Imports Excel = Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Core
Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.Office.Interop
Imports PracticalOESServiceLayer.PracticalOESService


Namespace PracticalOES
Partial Public Class frmPerformPractical
    Inherits Form


    ''' <summary>
    ''' Grades the open Word document against the expected answers for the current exam item. The
    ''' method only ever sets blAnswerStatus to False, never to True, so the caller must set it to
    ''' True beforehand for a correct answer to pass. When the service returns no rows in its first
    ''' table, the method returns with the status unchanged.
    ''' </summary>
    Private Sub CheckMSWord()
        ' dt3 and view3 start unset, unlike the other three pairs, because they are assigned only
        ' inside the Tables(0) branch, and their disposal checks sit inside that same branch,
        ' after both are certain to hold values. dt3 first names the service's Tables(3) and is
        ' then replaced by a filtered, sorted copy, so the dt3 disposed at the end is that copy,
        ' not the table held by the DataSet.
        Dim dt3 As DataTable, view3 As DataView
        ' Starting at Nothing lets the disposal checks after the loops tell whether a view or
        ' table was ever assigned. With an empty Tables(3), or no matching function or parameter,
        ' these stay Nothing.
        Dim dt4 As DataTable = Nothing, view4 As DataView = Nothing
        ' dt1 and view1 are reassigned for every answer row, whether or not the function is found.
        ' After the loop they refer to the Tables(1) table and view from the last row visited,
        ' which is the failing row when the loop stops early.
        Dim dt1 As DataTable = Nothing, view1 As DataView = Nothing
        ' dt2 and view2 are assigned only when an answer row's FUNCTION_CODE is found in
        ' Tables(1). They stay Nothing when no answer row names a known function, and the disposal
        ' checks then pass over them.
        Dim dt2 As DataTable = Nothing, view2 As DataView = Nothing
        ' The Try wraps the Word document test, the service call, every row filter and every
        ' checker call. An exception at any of these steps lands in the single Catch at the end
        ' rather than in the grading loop.
        Try
            ' strMSWrdFuns carries the comma-joined parameter values for the answer row being
            ' checked. It is cleared at the top of each row, so its starting value here matters
            ' only until the first row begins.
            Dim dstAnswer As DataSet, strMSWrdFuns = ""
            ' With no active document there is nothing to grade, so the answer fails before the
            ' service is called. If Word raises an error here instead, the Catch below also marks
            ' the answer wrong.
            If interop_MSWord.ActiveDocument Is Nothing Then
                blAnswerStatus = False
                ' Exit Sub leaves from inside the Try without entering the Catch, so no message
                ' box appears for this case. The Dispose of dstAnswer further down is also
                ' skipped, since no DataSet has been requested yet at this point.
                Exit Sub
            End If
            ' The returned tables are used by position: 0 for the item's language ID, 1 for
            ' function names, 2 for each function's parameter list, 3 for the expected answers and
            ' 4 for the parameter values of each answer.
            dstAnswer = practicalOESService.checkPracticalAnswer(oesAppUrl, ceid, candidateExamItemID, itemID, itemLanguageID)
            ' With no rows in the first table no check runs, and blAnswerStatus keeps whatever
            ' value it had on entry.
            If dstAnswer.Tables(0).Rows.Count > 0 Then
                ' Only Tables(0) is tested for rows. The other tables are used without a count
                ' check, so an empty Tables(3) just gives the loop zero passes and leaves the
                ' status as it was. A DataSet with fewer tables than the indexes used here raises
                ' an error, which the Catch turns into a failed answer.
                dt3 = dstAnswer.Tables(3)
                ' view3 is the DefaultView of the service's Tables(3), so the filter and sort set
                ' on it stay on that table even after the method switches to the copy made below.
                view3 = dt3.DefaultView
                ' Only the language ID from the first row of Tables(0) goes into this filter.
                view3.RowFilter = "FKITEMLANGUAGEID=" & dstAnswer.Tables(0).Rows(0).Item("FKITEMLANGUAGEID")
                ' Sorting by ANSWER_CODE fixes the order in which the checks run. Because the
                ' first failure stops the loop, this order decides which checker calls are reached
                ' and which row is the last one checked.
                view3.Sort = "ANSWER_CODE"
                ' ToTable copies only the rows the view shows, in the view's order, into a new
                ' table. The loop indexes that copy, because indexing the original Rows collection
                ' would ignore both the language filter and the sort. For example, rows for this
                ' language with ANSWER_CODE 3, 1 and 2 are visited as 1, 2, 3.
                dt3 = view3.ToTable()
                ' Inside this With block every .Rows reference means the filtered copy, not
                ' dstAnswer.Tables(3), and k is a row position within that copy.
                With dt3
                    ' Each row of Tables(3) is one expected result, carrying FUNCTION_CODE,
                    ' ANSWER_CODE, FKITEMLANGUAGEID and Answer_Value.
                    For k = 0 To .Rows.Count - 1
                        ' Cleared for each answer row so that parameter values from one check
                        ' never carry into the next.
                        strMSWrdFuns = ""
                        ' Tables(1) is fetched again for every answer row. dt1 always ends up
                        ' naming the same table of the DataSet, so the reassignment changes
                        ' nothing between rows.
                        dt1 = dstAnswer.Tables(1)
                        ' The view built here serves only the current answer row. After its
                        ' filter, view1.Item(0) is the function row whose Function_Name selects
                        ' the checker branch and whose FUNCTION_CODE filters the parameter list.
                        view1 = dt1.AsDataView
                        ' The code is spliced into the filter without quotes, so the filter
                        ' expression reads it as a number, not as quoted text. The filters on
                        ' Tables(2) and Tables(4) build their values the same way.
                        view1.RowFilter = "FUNCTION_CODE=" + .Rows(k).Item("FUNCTION_CODE")
                        ' A FUNCTION_CODE with no row in Tables(1) is skipped. No parameters are
                        ' built, no check runs, and the answer is not failed for it.
                        If view1.Count > 0 Then
                            ' Tables(2) is filtered by FUNCTION_CODE alone, so every answer row
                            ' that uses the same function walks the same parameter list. Only the
                            ' values looked up in Tables(4) can differ between those rows.
                            dt2 = dstAnswer.Tables(2)
                            ' DefaultView is the single shared view of the table, so setting
                            ' RowFilter here replaces the filter left from the previous answer
                            ' row. AsDataView, used for view1 and view4, returns a new view on
                            ' each call.
                            view2 = dt2.DefaultView
                            ' The code is read from view1's first row rather than from the answer
                            ' row. The earlier filter makes the two equal, so either source
                            ' selects the same parameter rows.
                            view2.RowFilter = "FUNCTION_CODE=" + view1.Item(0).Item("FUNCTION_CODE")
                            ' This sort order sets the position of each value in the comma list
                            ' passed to the checker.
                            view2.Sort = "SERIALNO, PARAMETER_CODE"
                            ' When the function has no parameter rows, this loop runs zero times
                            ' and strMSWrdFuns stays as cleared for this row. With three parameter
                            ' rows, j runs 0, 1, 2 and at most three values are appended.
                            For j = 0 To view2.Count - 1
                                ' Tables(4) is read again for each parameter, so dt4 always names
                                ' the same table of the DataSet. Only the reference left after the
                                ' last pass is disposed at the end.
                                dt4 = dstAnswer.Tables(4)
                                ' Each parameter lookup gets a fresh view, because the four-key
                                ' filter set next changes with both the parameter position j and
                                ' the answer row k.
                                view4 = dt4.AsDataView
                                ' The four keys select the stored value for this parameter of this
                                ' particular answer, so two answers using the same function can
                                ' supply different parameter values. Only the first matching row
                                ' is used.
                                view4.RowFilter = "FUNCTION_CODE=" & .Rows(k).Item("FUNCTION_CODE") & " and FKITEMLANGUAGEID=" & .Rows(k).Item("FKITEMLANGUAGEID") & " and ANSWER_CODE=" & .Rows(k).Item("ANSWER_CODE") & " and PARAMETER_CODE=" & view2.Item(j).Item("PARAMETER_CODE")
                                ' A zero count here is not treated as an error. Grading goes on
                                ' and the checker just receives fewer values. For example, with
                                ' parameters A, B and C where only B has no value row, values 5
                                ' and 9 arrive as "5,9" and not as three slots.
                                If view4.Count > 0 Then
                                    ' Parameter values are joined with commas, in SERIALNO then
                                    ' PARAMETER_CODE order, and handed over as one string, so each
                                    ' checker reads them by position. For example, values 2 and
                                    ' Arial give "2,Arial". A parameter with no value row for this
                                    ' answer is left out rather than given an empty slot, which
                                    ' moves every later value one place to the left.
                                    strMSWrdFuns = IIf(strMSWrdFuns = "", view4.Item(0).Item("PARAMETER_VALUE"), strMSWrdFuns & "," & view4.Item(0).Item("PARAMETER_VALUE"))
                                End If
                            Next
                            ' Function_Name chooses the branch. Each branch calls the objMSWrd
                            ' member of the same name, except GetViewMode, which reads ViewMode. A
                            ' name that matches no branch runs no check and leaves the status as
                            ' it is. Branches that wrap both sides in LCase ignore case. The
                            ' others compare raw values, so "Arial" against "arial" fails there. A
                            ' DBNull Answer_Value becomes an empty string, or 0 in the margin,
                            ' header distance, alignment and orientation branches.
                            If view1.Item(0).Item("Function_Name") = "IsSubscript" Then
                                ' IIf evaluates both of its value arguments before choosing, so
                                ' Answer_Value is read in every case and only the result depends
                                ' on IsDBNull. The checker runs once for this answer row and
                                ' receives the parameter list and 0. For example, a stored True
                                ' and a checker result of TRUE both become true, and the row
                                ' passes.
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.IsSubscript(strMSWrdFuns, 0)) Then
                                    ' A mismatch has no effect other than this assignment. Only
                                    ' one branch of the If chain runs per row, and the loop is
                                    ' left by the status test after the chain, not here.
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "FontName" Then
                                ' Both sides are lowercased, so a stored Arial matches a result of
                                ' ARIAL. Spaces and any other characters must still match exactly.
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.FontName(strMSWrdFuns, 0)) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "LineSpacing" Then
                                ' LineSpacing takes only the parameter list, with no second
                                ' argument, and is compared case-insensitively. LineSpacingBefore
                                ' and LineSpacingAfter further down compare raw instead.
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.LineSpacing(strMSWrdFuns)) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "FooterDistance" Then
                                ' FooterDistance takes no parameters, so any values gathered into
                                ' strMSWrdFuns for this row are built but not passed. LCase turns
                                ' a numeric result into text before the comparison, so a result of
                                ' 36 becomes "36". A stored "36" then matches, while a stored
                                ' "36.0" does not.
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.FooterDistance) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "PaperHeight" Then
                                ' Unlike FooterDistance, neither side goes through LCase here, so
                                ' the comparison is worked out at run time from the types of the
                                ' stored value and the checker's result. The same holds for every
                                ' branch below that compares raw.
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.PaperHeight Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "PaperWidth" Then
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.PaperWidth Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "FindWord" Then
                                ' FindWord receives the parameter list and is compared raw, so the
                                ' stored value and the result must agree without any case folding.
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.FindWord(strMSWrdFuns) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "GetText" Then
                                ' GetText's result is lowercased along with the stored text. The
                                ' check accepts any letter case of the expected text but still
                                ' needs the same spacing and punctuation.
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.GetText(strMSWrdFuns, 0)) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "IsItalic" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.IsItalic(strMSWrdFuns, 0)) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "IsBold" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.IsBold(strMSWrdFuns, 0)) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "IsUnderline" Then
                                ' IsBold and IsItalic are compared through LCase, but IsUnderline
                                ' is not. A result that differs from the stored value only in
                                ' letter case fails this branch but would pass those two.
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.IsUnderline(strMSWrdFuns, 0) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "IsBullet" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.IsBullet(strMSWrdFuns)) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "IsMisSpelled" Then
                                ' Only the checker's result is trimmed. Spaces around what it
                                ' returns are ignored, while spaces in the stored answer still
                                ' count.
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> Trim(LCase(objMSWrd.IsMisSpelled(strMSWrdFuns, 0))) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "BulletType" Then
                                ' BulletType takes only the parameter list, with no second
                                ' argument, and its result is compared raw.
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.BulletType(strMSWrdFuns) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "IsSmallCaps" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.IsSmallCaps(strMSWrdFuns, 0)) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "IsStrikethrough" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.IsStrikeThrough(strMSWrdFuns, 0)) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "IsSuperscript" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.IsSuperscript(strMSWrdFuns, 0)) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "LeftMargin" Then
                                ' A missing expected margin counts as 0, so it matches a document
                                ' whose checker returns 0.
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), 0, .Rows(k).Item("Answer_Value")) <> objMSWrd.LeftMargin Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "RightMargin" Then
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), 0, .Rows(k).Item("Answer_Value")) <> objMSWrd.RightMargin Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "TopMargin" Then
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), 0, .Rows(k).Item("Answer_Value")) <> objMSWrd.TopMargin Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "BottomMargin" Then
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), 0, .Rows(k).Item("Answer_Value")) <> objMSWrd.BottomMargin Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "HeaderDistance" Then
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), 0, .Rows(k).Item("Answer_Value")) <> objMSWrd.HeaderDistance Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "AlignmentType" Then
                                ' A missing expected alignment counts as 0 here, not as an empty
                                ' string.
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), 0, .Rows(k).Item("Answer_Value")) <> objMSWrd.AlignmentType(strMSWrdFuns) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "TextColor" Then
                                ' TextColor and TextBkColor both receive the parameter list and 0
                                ' and compare raw. A colour value that differs only in letter case
                                ' from the stored one fails the row.
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.TextColor(strMSWrdFuns, 0) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "TextBkColor" Then
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.TextBkColor(strMSWrdFuns, 0) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "PaperOrientation" Then
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), 0, .Rows(k).Item("Answer_Value")) <> objMSWrd.PaperOrientation Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "PageBgPattern" Then
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.PageBgPattern Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "PageBgColor" Then
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.PageBgColor Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "PageBgGradient" Then
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.PageBgGradient Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "PageBgTexture" Then
                                ' PageBgTexture is the only page background branch that lowercases
                                ' both sides. PageBgPattern, PageBgColor and PageBgGradient
                                ' compare raw, and none of the four passes any parameters.
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.PageBgTexture) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "BorderPattern" Then
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.BorderPattern Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "BorderWidth" Then
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.BorderWidth Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "BorderColor" Then
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.BorderColor Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "TableSize" Then
                                ' TableSize takes no parameters and is compared
                                ' case-insensitively, so the stored text and the checker's result
                                ' need only agree once both are lowercased.
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.TableSize) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "CellValue" Then
                                ' CellValue, CellBkColor and TableCellValue each get the parameter
                                ' list and 0 and lowercase both sides. The position of each value
                                ' in strMSWrdFuns is all that tells a checker which part of the
                                ' document to read.
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.CellValue(strMSWrdFuns, 0)) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "ColumnWidth" Then
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.ColumnWidth(strMSWrdFuns) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "RowHeight" Then
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.RowHeight(strMSWrdFuns) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "CellBkColor" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.CellBkColor(strMSWrdFuns, 0)) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "WordCount" Then
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.WordCount(strMSWrdFuns) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "CountHyperlinks" Then
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.CountHyperlinks Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "FontSize" Then
                                ' FontSize gets the parameter list and 0 and compares raw.
                                ' DocumentFontSize, further down, takes no parameters and
                                ' lowercases both sides, so the two font size branches follow
                                ' different rules.
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.FontSize(strMSWrdFuns, 0) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "TextCase" Then
                                ' Because TextCase's result is compared raw, a result that differs
                                ' from the stored value only in letter case fails the row.
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.TextCase(strMSWrdFuns, 0) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "PaperSize" Then
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.PaperSize Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "shadow" Then
                                ' The branches shadow, Outline, Emboss, AllCaps, charscaling,
                                ' charspacing and charposition all pass just the parameter list
                                ' and compare raw. They differ only in which checker runs, and the
                                ' stored Function_Name has to be spelled as the literal in each
                                ' branch.
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.shadow(strMSWrdFuns) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "Outline" Then
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.Outline(strMSWrdFuns) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "Emboss" Then
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.Emboss(strMSWrdFuns) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "AllCaps" Then
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.AllCaps(strMSWrdFuns) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "charscaling" Then
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.charscaling(strMSWrdFuns) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "charspacing" Then
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.charspacing(strMSWrdFuns) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "charposition" Then
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.charposition(strMSWrdFuns) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "PageLayout" Then
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.PageLayout Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "documenttextcolor" Then
                                ' documenttextcolor takes no parameters and compares raw. The
                                ' insertheader and insertfooter branches just below also take none
                                ' but lowercase both sides.
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.documenttextcolor Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "insertheader" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.insertheader) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "insertfooter" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.insertfooter) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "Blinkbackground" Then
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.Blinkbackground Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "bookmark" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.bookmark) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "HyperlinksAddress" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.HyperlinksAddress) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "ColumnStyle" Then
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.ColumnStyle Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "ThumbnailView" Then
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.ThumbnailView Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "CheckSymbolFont" Then
                                ' CheckSymbolFont receives the parameter list and compares raw, so
                                ' no case folding is applied to either side.
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.CheckSymbolFont(strMSWrdFuns) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "FootNote" Then
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.FootNote Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "NewDocumentcontent" Then
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.NewDocumentcontent(strMSWrdFuns) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "FolderPath" Then
                                ' Both the stored path and the checker's result are lowercased, so
                                ' two paths that differ only in letter case count as equal.
                                ' Separators and spacing must still match character for character.
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.FolderPath) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "IsPageBreak" Then
                                ' IsPageBreak takes no parameters and compares raw, as does
                                ' IsPageBreakEndDoc at the end of the chain.
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.IsPageBreak Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "IsDoubleStrikethrough" Then
                                ' The stored name must match the literal IsDoubleStrikethrough.
                                ' The member is written IsDoubleStrikeThrough, which Visual Basic
                                ' resolves to the same member because identifiers ignore case.
                                ' IsStrikethrough and BackGroundColorImg follow the same pattern.
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.IsDoubleStrikeThrough(strMSWrdFuns, 0)) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "DropCapEffect" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.DropCapEffect(strMSWrdFuns)) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "HyperLinkText" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.HyperLinkText(strMSWrdFuns, 0)) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "AddComment" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.AddComment(strMSWrdFuns)) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "WordArt" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.WordArt(strMSWrdFuns)) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "BoxBorders" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.BoxBorders(strMSWrdFuns)) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "BackGroundColorImg" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.BackgroundColorImg(strMSWrdFuns)) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "GetNonPrintingChar" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.GetNonPrintingChar) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "GetViewMode" Then
                                ' The stored name GetViewMode maps to the ViewMode member, so
                                ' renaming either side breaks this match.
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.ViewMode) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "ColumnStyleSpacing" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.ColumnStyleSpacing) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "ViewZoom" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.ViewZoom) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "WaterMark" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.WaterMark) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "RemoveWaterMark" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.RemoveWaterMark) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "WaterMarkLayout" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.WaterMarkLayout) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "PictureRotation" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.PictureRotation) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "FooterPageNo" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.FooterPageNo) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "PrintBkGrdImages" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.PrintBkGrdImages) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "PictureReference" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.PictureReference) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "DefaultSave" Then
                                ' DefaultSave receives the parameter list and its result is
                                ' lowercased, so the expected value can be stored in any letter
                                ' case.
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.DefaultSave(strMSWrdFuns)) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "QuoteTextBox" Then
                                ' QuoteTextBox takes an empty string as its second argument, where
                                ' the other two-argument checkers take 0.
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.QuoteTextBox(strMSWrdFuns, "")) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "InsertCopyRight" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.InsertCopyRight) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "Hyphenation" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.Hyphenation) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "DocumentFontSize" Then
                                ' The Document branches for font size, bold, italic, underline,
                                ' text background colour, emboss, subscript and strikethrough take
                                ' no parameters and all lowercase both sides.
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.DocumentFontSize) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "DocumentBold" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.DocumentBold) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "DocumentItalic" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.DocumentItalic) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "DocumentIsUnderline" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.DocumentIsUnderline) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "DocumentTextBkColor" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.DocumentTextBkColor) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "DocumentEmboss" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.DocumentEmboss) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "DocumentIsSubscript" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.DocumentIsSubscript) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "DocumentStrikeThrough" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.DocumentStrikeThrough) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "TableCount" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.TableCount) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "TabStops" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.TabStops) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "InsertLineNumbering" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.InsertLineNumbering) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "RemoveShapeOutlineTextBox" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.RemoveShapeOutlineTextBox) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "CountCellsOfRow" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.CountCellsOfRow(strMSWrdFuns)) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "PrintHeaderRows" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.PrintHeaderRows) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "TrackChanges" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.TrackChanges) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "FullScreenReading" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.FullScreenReading) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "WebLayoutView" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.WebLayoutView) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "BookMarkWord" Then
                                ' BookMarkWord passes the parameter list and 0, while the bookmark
                                ' branch above passes nothing. Both lowercase both sides before
                                ' comparing.
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.BookMarkWord(strMSWrdFuns, 0)) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "ContentControlCheckBox" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.ContentControlCheckBox(strMSWrdFuns)) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "ContentControlPicture" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.ContentControlPicture(strMSWrdFuns)) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "LineSpacingBefore" Then
                                ' LineSpacingBefore and LineSpacingAfter compare raw, while
                                ' LineSpacing lowercases both sides. A textual result matched by
                                ' LineSpacing in any case must match exactly here.
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.LineSpacingBefore(strMSWrdFuns) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "LineSpacingAfter" Then
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.LineSpacingAfter(strMSWrdFuns) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "InsertClipArt" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.InsertClipArt) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "RemoveAllTableBorder" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.RemoveAllTableBorder) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "TableRowCount" Then
                                ' TableRowCount, TableColumnsCount and TableCount go through
                                ' LCase, so a numeric result is compared as text. For example, a
                                ' result of 4 becomes "4", which matches a stored "4" but not a
                                ' stored "04".
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.TableRowCount) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "TableColumnsCount" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.TableColumnsCount) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "TableContentControlDate" Then
                                ' The four TableContentControl branches each pass the parameter
                                ' list and 0 and lowercase both sides. Only the checker that is
                                ' called differs between them.
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.TableContentControlDate(strMSWrdFuns, 0)) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "TableContentControlPicture" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.TableContentControlPicture(strMSWrdFuns, 0)) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "TableContentControlDropDownList" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.TableContentControlDropDownList(strMSWrdFuns, 0)) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "TableContentControlPlainText" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.TableContentControlPlainText(strMSWrdFuns, 0)) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "TableCellValue" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.TableCellValue(strMSWrdFuns, 0)) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "TemplateName" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.TemplateName) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "ApplyAnyArtBorder" Then
                                ' ApplyAnyArtBorder takes no parameters and compares raw, unlike
                                ' the WordArtColor and ImageHorizontalFlip branches just below,
                                ' which pass the parameter list and lowercase both sides.
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.ApplyAnyArtBorder Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "WordArtColor" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.WordArtColor(strMSWrdFuns)) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "ImageHorizontalFlip" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.ImageHorizontalFlip(strMSWrdFuns)) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "WordShapeCount" Then
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.WordShapeCount Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "WordTextColoumnCount" Then
                                ' The stored name must match the literal WordTextColoumnCount
                                ' exactly as spelled here. The checker takes no parameters and is
                                ' compared raw.
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.WordTextColoumnCount Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "ShapeRotation" Then
                                If LCase(IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value"))) <> LCase(objMSWrd.ShapeRotation(strMSWrdFuns)) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf view1.Item(0).Item("Function_Name") = "IsPageBreakEndDoc" Then
                                ' This is the last branch. A Function_Name that matches none of
                                ' the names above falls through the whole chain, and the status
                                ' test below runs on the unchanged value.
                                If IIf(IsDBNull(.Rows(k).Item("Answer_Value")), "", .Rows(k).Item("Answer_Value")) <> objMSWrd.IsPageBreakEndDoc Then
                                    blAnswerStatus = False
                                End If
                            End If
                            ' This Exit For leaves the outer loop over answer rows, because the
                            ' parameter loop has already closed, so the first failed check ends
                            ' grading. The status is never reset, so if it was already False on
                            ' entry, the loop stops after the first row whose function is found.
                            If blAnswerStatus = False Then
                                ' k is the loop's own counter, so leaving here skips the remaining
                                ' rows of the copy. Control goes to the disposal lines after Next,
                                ' which still run before the With block closes.
                                Exit For
                            End If
                        End If
                    Next
                    ' These lines run only when Tables(0) had rows. Each variable holds just the
                    ' last view or table assigned in the loops, and the DataSet itself is disposed
                    ' after the If.
                    If Not (view4 Is Nothing) Then view4.Dispose()
                    ' view4 is the view from the last parameter lookup only. It is Nothing only
                    ' when no parameter loop ever ran a pass, that is, when no answer row's
                    ' function had a parameter row.
                    If Not (dt4 Is Nothing) Then dt4.Dispose()
                    If Not (view1 Is Nothing) Then view1.Dispose()
                    ' dt1, dt2 and dt4 refer to tables held by dstAnswer itself rather than to
                    ' copies, so these calls act on tables that still belong to the DataSet
                    ' disposed after this block.
                    If Not (dt1 Is Nothing) Then dt1.Dispose()
                    If Not (view2 Is Nothing) Then view2.Dispose()
                    If Not (dt2 Is Nothing) Then dt2.Dispose()
                    ' view3 is the DefaultView of the service's Tables(3) and stays attached to
                    ' that table. dt3, disposed next, is the separate table produced by ToTable.
                    If Not (view3 Is Nothing) Then view3.Dispose()
                    If Not (dt3 Is Nothing) Then dt3.Dispose()
                End With
            End If
            ' This line runs whether or not Tables(0) had rows. An exception anywhere above jumps
            ' straight to the Catch and passes over this call.
            dstAnswer.Dispose()
        Catch ex As Exception
            ' MessageBox.Show is modal, so the status is set to False only after the user closes
            ' the message. Any error, whether from the service, a row filter or a checker, fails
            ' the answer.
            MessageBox.Show(ex.Message, "Programm Error Message!!!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' No code after the Try changes the status, so on the error path the caller always
            ' reads False once the message box is closed.
            blAnswerStatus = False
        End Try
    End Sub

End Class
End Namespace
