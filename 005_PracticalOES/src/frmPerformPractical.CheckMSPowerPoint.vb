' Grades a candidate's PowerPoint answer. It compares expected values returned by the practical
' exam service against values that objMSPPT reads from the presentation open in
' interop_MSPowerPoint. CheckMSPowerPoint first requires at least one open presentation, then
' calls checkPracticalAnswer. It picks the expected answer rows for the item language, ordered by
' ANSWER_CODE. For each row it finds the function definition, joins that function's parameter
' values into a comma-separated string, dispatches on the function name and clears blAnswerStatus
' on a mismatch. The method only ever sets blAnswerStatus to False, so the result relies on the
' value that field held before the call.
Imports System.Drawing.Drawing2D

Namespace PracticalOES
Partial Public Class frmPerformPractical
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks every expected answer for the current item and stops at the first one whose live value
    ''' differs. Every failure path, including exceptions, ends with blAnswerStatus False. A pass
    ''' leaves it untouched.
    ''' </summary>
    Private Sub CheckMSPowerPoint()
        Try
            Dim ds As DataSet
            Dim obj As Object
            Dim j, cp As Integer
            Dim sval As String = ""

            ' With no presentation open there is nothing to inspect, so the answer fails at once
            ' and the service is never called.
            If interop_MSPowerPoint.Presentations.Count = 0 Then
                blAnswerStatus = False
                Exit Sub
            End If

            ' From how the tables are used below: table 0 carries the item-language row. Table 1
            ' holds function definitions keyed by FUNCTION_CODE, and table 2 holds each function's
            ' parameter codes with a SERIALNO. Table 3 holds the expected answers with
            ' Answer_Value, and table 4 holds the parameter values for each answer.
            ds = practicalOESService.checkPracticalAnswer(oesAppUrl, ceid, candidateExamItemID, itemID, itemLanguageID)


            ' If table 0 has no rows, no comparison runs and blAnswerStatus keeps whatever value
            ' it had on entry.
            If ds.Tables(0).Rows.Count > 0 Then

                Dim dtF As DataTable = ds.Tables(3)
                Dim dvF As DataView = dtF.DefaultView
                ' The filter is built by string concatenation, and the value is inserted unquoted,
                ' so the expression treats it as a numeric literal. For example, a language id of
                ' 12 gives the filter FKITEMLANGUAGEID=12.
                dvF.RowFilter = "FKITEMLANGUAGEID=" & ds.Tables(0).Rows(0)("FKITEMLANGUAGEID")
                dvF.Sort = "ANSWER_CODE"
                ' ToTable copies the filtered, sorted rows into a new table, so indexing by cp
                ' below walks the answers in ANSWER_CODE order. Later filters on other views
                ' cannot change this set.
                dtF = dvF.ToTable()

                Dim dtI As DataTable = ds.Tables(1)

                ' One pass per expected answer. sval is rebuilt for each answer, and the
                ' per-answer views are created inside the loop.
                For cp = 0 To dtF.Rows.Count - 1

                    ' Reset here so parameter values from the previous answer do not carry over
                    ' into this answer's argument string.
                    sval = ""

                    Dim dvDbF As DataView = dtI.AsDataView()
                    ' Looks up the definition of the function this answer checks. Its
                    ' Function_Name selects the branch below.
                    dvDbF.RowFilter = "FUNCTION_CODE=" + dtF.Rows(cp)("FUNCTION_CODE")


                    ' An answer whose FUNCTION_CODE has no definition row is skipped entirely. It
                    ' neither passes nor fails the candidate.
                    If dvDbF.Count > 0 Then

                        Dim dvPa As DataView = ds.Tables(2).AsDataView()
                        dvPa.RowFilter = "FUNCTION_CODE=" + dvDbF(0)("FUNCTION_CODE")
                        ' This sort decides the order of values inside sval: by SERIALNO first,
                        ' then by PARAMETER_CODE when serial numbers tie.
                        dvPa.Sort = "SERIALNO, PARAMETER_CODE"

                        Dim dtP1 As DataTable = ds.Tables(4)
                        Dim dvP1 As DataView = dtP1.DefaultView
                        dvP1.RowFilter = "FUNCTION_CODE=" & dtF.Rows(cp)("FUNCTION_CODE") &
                                         " and FKITEMLANGUAGEID=" & dtF.Rows(cp)("FKITEMLANGUAGEID") &
                                         " and ANSWER_CODE=" & dtF.Rows(cp)("ANSWER_CODE")
                        Dim dvP2 As DataView

                        For j = 0 To dvPa.Count - 1

                            ' A fresh view is taken from table 4 on every iteration, so each
                            ' parameter lookup starts from its own filter. The row must match the
                            ' function, language, answer and the current parameter code.
                            dvP2 = dtP1.AsDataView()
                            dvP2.RowFilter = "FUNCTION_CODE=" & dtF.Rows(cp)("FUNCTION_CODE") &
                                                                                     " and FKITEMLANGUAGEID=" & dtF.Rows(cp)("FKITEMLANGUAGEID") &
                                                                                     " and ANSWER_CODE=" & dtF.Rows(cp)("ANSWER_CODE") &
                                                                                     " and PARAMETER_CODE=" & dvPa(j)("PARAMETER_CODE")

                            ' A parameter with no value row for this answer is left out rather
                            ' than added as an empty entry, so sval can hold fewer items than the
                            ' function defines.
                            If dvP2.Count > 0 Then
                                ' Values are joined with commas in the order set above. For
                                ' example, parameter values 2 then Title 1 give sval = "2,Title
                                ' 1". The first value is taken alone so the string does not begin
                                ' with a comma.
                                sval = IIf(sval = "", dvP2(0)("PARAMETER_VALUE"), sval & "," & dvP2(0)("PARAMETER_VALUE"))
                            End If
                        Next

                        ' Dispatch on the function name from table 1. In every branch a DBNull
                        ' Answer_Value is replaced by an empty string before the comparison. A
                        ' name that matches no branch leaves blAnswerStatus unchanged, so that
                        ' answer counts as passed.
                        If dvDbF(0)("Function_Name") = "TotalPages" Then
                            ' Branches without LCase compare the expected value and the live value
                            ' exactly as returned. When both sides are strings, a difference in
                            ' letter case alone makes the answer fail.
                            If IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value")) <> objMSPPT.TotalPages() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "ViewMode" Then
                            ' ViewMode takes no arguments, so the sval built above is not used
                            ' here. The same holds for every branch that calls objMSPPT with empty
                            ' parentheses.
                            If IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value")) <> objMSPPT.ViewMode() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "IsExcluded" Then
                            ' Branches wrapped in LCase compare case-insensitively. For example,
                            ' an expected True and a live value of true count as equal.
                            If LCase(IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value"))) <> LCase(objMSPPT.IsExcluded(sval)) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "PageLayoutPPT" Then
                            If LCase(IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value"))) <> LCase(objMSPPT.PageLayoutPPT(sval)) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "IsPageAutoTime" Then
                            If LCase(IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value"))) <> LCase(objMSPPT.IsPageAutoTime(sval)) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "PageDelay" Then
                            If IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value")) <> objMSPPT.PageDelay(sval) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "IsPageExcluded" Then
                            ' IsPageExcluded is graded through the same IsExcluded call as the
                            ' IsExcluded branch, so both function names give the same result for
                            ' the same parameters.
                            If LCase(IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value"))) <> LCase(objMSPPT.IsExcluded(sval)) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "PageSound" Then
                            If LCase(IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value"))) <> LCase(objMSPPT.PageSound(sval)) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "PageTransition" Then
                            If IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value")) <> objMSPPT.PageTransition(sval) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "ObjectTotal" Then
                            If IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value")) <> objMSPPT.ObjectTotal(sval) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "ObjectCount" Then
                            ' The expected value is held in an Object, so the comparison on the
                            ' next line is resolved at run time from the types both sides actually
                            ' carry.
                            obj = IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value"))
                            ' Object-level checks such as this one receive the joined parameter
                            ' string plus a second argument of 0. Slide-level checks receive only
                            ' sval.
                            If obj <> objMSPPT.ObjectCount(sval, 0) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "ObjTransition" Then
                            If IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value")) <> objMSPPT.ObjTransition(sval, 0) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "ObjDelay" Then
                            If IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value")) <> objMSPPT.ObjDelay(sval, 0) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "ObjWait" Then
                            If IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value")) <> objMSPPT.ObjWait(sval, 0) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "ObjFontName" Then
                            If LCase(IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value"))) <> LCase(objMSPPT.ObjFontName(sval, 0)) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "GetObjText" Then
                            If LCase(IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value"))) <> LCase(objMSPPT.GetObjText(sval, 0)) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "ObjFontSize" Then
                            If IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value")) <> objMSPPT.ObjFontSize(sval, 0) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "ObjBkPattern" Then
                            If IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value")) <> objMSPPT.ObjBkPattern(sval, 0) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "ObjBkGradient" Then
                            If IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value")) <> objMSPPT.ObjBkGradient(sval, 0) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "ObjBkTexture" Then
                            If LCase(IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value"))) <> LCase(objMSPPT.ObjBkTexture(sval, 0)) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "ObjAutoshape" Then
                            If IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value")) <> objMSPPT.ObjAutoshape(sval, 0) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "TaskPaneType" Then
                            ' TaskPaneType, GetBulletType, SlideZoom, HideFooter, SlideOrientation
                            ' and SliedTemplateName read presentation-wide state and take no
                            ' parameters.
                            If IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value")) <> objMSPPT.TaskPaneType() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "GetBulletType" Then
                            If IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value")) <> objMSPPT.GetBulletType() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "SlideBkTexture" Then
                            If IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value")) <> objMSPPT.SlideBkTexture(sval) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "SlideBkGradient" Then
                            If IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value")) <> objMSPPT.SlideBkGradient(sval) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "SlideZoom" Then
                            ' The zoom value is compared as returned, with no conversion, so the
                            ' stored answer has to match that form.
                            If IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value")) <> objMSPPT.SlideZoom() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "HideFooter" Then
                            If IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value")) <> objMSPPT.HideFooter() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "PictureEffectShadow" Then
                            If IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value")) <> objMSPPT.PictureEffectShadow(sval, 0) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "FooterText" Then
                            If LCase(IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value"))) <> LCase(objMSPPT.FooterText(sval)) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "SlideNumbers" Then
                            If LCase(IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value"))) <> LCase(objMSPPT.SlideNumbers(sval)) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "Comment" Then
                            If LCase(IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value"))) <> LCase(objMSPPT.Comment(sval)) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "SlideOrientation" Then
                            If LCase(IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value"))) <> LCase(objMSPPT.SlideOrientation()) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "DeleteObject" Then
                            If LCase(IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value"))) <> LCase(objMSPPT.DeleteObject(sval)) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "objSmartArt" Then
                            ' The function names objSmartArt and objAutoShapeNew start with a
                            ' lower-case letter here. The comparison on Function_Name has to match
                            ' the stored name exactly for the branch to be taken.
                            If LCase(IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value"))) <> LCase(objMSPPT.ObjSmartArt(sval)) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "objAutoShapeNew" Then
                            If LCase(IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value"))) <> LCase(objMSPPT.ObjAutoshapeNew(sval, 0)) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "LineSpacing" Then
                            ' LineSpacing is the only check converted to a number. A null expected
                            ' value becomes 0, and CDbl lets a stored 1.50 equal a live 1.5. A
                            ' non-numeric Answer_Value makes CDbl throw, which lands in the Catch
                            ' and fails the answer.
                            If CDbl(IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), 0, dtF.Rows(cp)("Answer_Value"))) <> objMSPPT.LineSpacing(sval) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "FindWord" Then
                            If LCase(IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value"))) <> LCase(objMSPPT.FindWord(sval)) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "WordArtStyle" Then
                            If LCase(IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value"))) <> LCase(objMSPPT.WordArtStyle(sval)) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "CheckFontCase" Then
                            If LCase(IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value"))) <> LCase(objMSPPT.CheckFontCase(sval, 0)) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "SliedTemplateName" Then
                            ' SliedTemplateName and SliedBkColorRGB are spelled as objMSPPT
                            ' exposes them and as the stored function names must read.
                            If IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value")) <> objMSPPT.SliedTemplateName() Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "SliedBkColorRGB" Then
                            If IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value")) <> objMSPPT.SliedBkColorRGB(sval) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "ObjImageRotation" Then
                            If LCase(IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value"))) <> LCase(objMSPPT.ObjImageRotation(sval)) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "IsBulletTypeNumUnNum" Then
                            ' The bullet checks compare whatever IsBulletTypeNumUnNum and
                            ' IsBulletTypeNone return against the stored value without changing
                            ' case.
                            If IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value")) <> objMSPPT.IsBulletTypeNumUnNum(sval) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "GetShFileName" Then
                            ' The file name from GetShFileName is compared exactly, so names that
                            ' differ only in letter case count as a mismatch.
                            If IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value")) <> objMSPPT.GetShFileName(sval) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "DeleteObjText" Then
                            If IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value")) <> objMSPPT.DeleteObjText(sval, 0) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "ObjTextIsBold" Then
                            If IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value")) <> objMSPPT.ObjTextIsBold(sval, 0) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "ObjTextReflection" Then
                            If IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value")) <> objMSPPT.ObjTextReflection(sval, 0) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "ObjTextIsStrikeThorugh" Then
                            If IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value")) <> objMSPPT.ObjTextIsStrikeThorugh(sval, 0) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "ObjTextCharSpacing" Then
                            If IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value")) <> objMSPPT.ObjTextCharSpacing(sval, 0) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "ObjTextIsItalic" Then
                            If IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value")) <> objMSPPT.ObjTextIsItalic(sval, 0) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "IsBulletTypeNone" Then
                            If IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value")) <> objMSPPT.IsBulletTypeNone(sval) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "FooterTextVisible" Then
                            ' The visibility checks for footer text, slide numbers and date and
                            ' time are compared case-insensitively, so stored flags such as True
                            ' or true both match.
                            If LCase(IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value"))) <> LCase(objMSPPT.FooterTextVisible(sval)) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "SlideNumberVisible" Then
                            If LCase(IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value"))) <> LCase(objMSPPT.SlideNumberVisible(sval)) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "SlideDateAndTimeVisible" Then
                            If LCase(IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value"))) <> LCase(objMSPPT.SlideDateAndTimeVisible(sval)) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "ObjTextGlow" Then
                            If IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value")) <> objMSPPT.ObjTextGlow(sval, 0) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "ObjTextColor" Then
                            If IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value")) <> objMSPPT.ObjTextColor(sval, 0) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "ImageReflection" Then
                            If IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value")) <> objMSPPT.ImageReflection(sval, 0) Then
                                blAnswerStatus = False
                            End If
                        ElseIf dvDbF(0)("Function_Name") = "FindWordPPT" Then
                            ' FindWordPPT is the last recognised name. Any other Function_Name
                            ' falls through every branch without changing the result.
                            If LCase(IIf(IsDBNull(dtF.Rows(cp)("Answer_Value")), "", dtF.Rows(cp)("Answer_Value"))) <> LCase(objMSPPT.FindWordPPT(sval)) Then
                                blAnswerStatus = False
                            End If
                        End If
                        ' Once any answer has failed, the remaining answers cannot change the
                        ' outcome, so the loop stops early. This also means a False value carried
                        ' in from before the call ends the loop after the first answer that has a
                        ' function definition.
                        If blAnswerStatus = False Then
                            dtF.Dispose()
                            Exit For
                        End If

                    End If
                    ' The per-answer view over table 1 is cleared and released before the next
                    ' answer creates its own view.
                    dvDbF.RowFilter = String.Empty
                    dvDbF.Dispose()
                Next
                ' Releases the filtered copy of the expected answers once every row has been
                ' checked or the loop has ended early.
                dtF.Dispose()
            End If

            ' Releases the service result. On this success path, nothing else remains to compare.
            ds.Dispose()
        Catch ex As Exception
            ' Any exception in the service call, a missing column, a failed conversion or a
            ' PowerPoint call is shown to the user. The error is not rethrown, and the answer is
            ' marked as failed, so the caller only sees blAnswerStatus.
            MessageBox.Show(ex.Message, "Programm Error Message!!!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            blAnswerStatus = False
        End Try
    End Sub

End Class
End Namespace
