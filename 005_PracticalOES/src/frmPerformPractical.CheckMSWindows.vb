' Grades a Windows practical by fetching the expected answers for the current exam item from
' practicalOESService as one DataSet and re-checking each answer against the live machine through
' objMSWin. Tables(0) supplies the item language, Tables(3) the expected answers, Tables(1) the
' function each answer uses, Tables(2) that function's ordered parameter list and Tables(4) each
' answer's parameter values. For each answer, the parameter values are folded into one string,
' strPath. The objMSWin method chosen by Function_Name is called, and its result is compared,
' ignoring case, with the stored Answer_Value. The only shared state written is blAnswerStatus,
' which drops to False at the first mismatch. The form fields oesAppUrl, ceid,
' candidateExamItemID, itemID and itemLanguageID are read as the lookup keys.
Imports System.Data.SqlClient
Imports System.IO
Imports AxWMPLib

Namespace PracticalOES
Partial Public Class frmPerformPractical
    Inherits Form

#Region "Check MS Windows Practical"
    ''' <summary>
    ''' Reports its result only through the form field blAnswerStatus and never sets it to True. A
    ''' caller reading it afterwards sees False after any mismatch, and otherwise whatever value it
    ''' held before the call.
    ''' </summary>
    Sub CheckMSWindows()

        Dim dsAnswer As DataSet
        Dim dtFunc As DataTable
        Dim dvFunc As DataView
        Dim dtParam As DataTable
        Dim dvParam As DataView

        Dim strPath As String = ""

        Dim dtAnswer As DataTable
        Dim dvAnswer As DataView

        Dim dtAnsStruct As DataTable
        Dim dvAnsStruct As DataView

        ' Every table read below comes from this one returned DataSet, so all lookups during
        ' grading are in-memory DataView filters.
        dsAnswer = practicalOESService.checkPracticalAnswer(oesAppUrl,
                                                          ceid,
                                                          candidateExamItemID,
                                                          itemID,
                                                          itemLanguageID)

        ' An empty Tables(0) skips grading entirely and leaves blAnswerStatus unchanged; only the
        ' DataSet disposal at the end still runs.
        If dsAnswer.Tables(0).Rows.Count > 0 Then

            '************* Answer *******************
            dtAnswer = dsAnswer.Tables(3)
            ' DefaultView is the table's shared view, so the filter and sort set here stay on
            ' Tables(3) itself. ToTable then takes an ordered snapshot that the loop indexes by
            ' position.
            dvAnswer = dtAnswer.DefaultView
            ' The language key comes from the first row of Tables(0) only. It is concatenated
            ' without quotes, so the filter expression reads it as a numeric literal.
            dvAnswer.RowFilter = "FKITEMLANGUAGEID=" & dsAnswer.Tables(0).Rows(0)("FKITEMLANGUAGEID")
            ' Sorting by ANSWER_CODE fixes the order the checks run in, and so which failing check
            ' stops the loop when several would fail.
            dvAnswer.Sort = "ANSWER_CODE"
            dtAnswer = dvAnswer.ToTable()

            ' Each row is one expected outcome. A failing branch below leaves this loop, so once
            ' one answer fails the later ones are not checked.
            For i = 0 To dtAnswer.Rows.Count - 1

                ' Each answer builds its own strPath.
                strPath = ""
                dtAnsStruct = dsAnswer.Tables(1)
                ' AsDataView builds a fresh view on each pass, so unlike DefaultView this filter
                ' is not left on Tables(1). Tables(1) maps a FUNCTION_CODE to the Function_Name
                ' that selects the check.
                dvAnsStruct = dtAnsStruct.AsDataView
                dvAnsStruct.RowFilter = "FUNCTION_CODE=" & dtAnswer.Rows(i)("FUNCTION_CODE")

                ' An answer whose FUNCTION_CODE has no row in Tables(1) is skipped without
                ' failing. Only the first matching row's Function_Name is used.
                If dvAnsStruct.Count > 0 Then

                    '************* Answer Params *******************
                    dtParam = dsAnswer.Tables(2)
                    ' Tables(2) lists the parameters a function takes. Its shared DefaultView is
                    ' refiltered for each answer, which overwrites the previous answer's filter.
                    dvParam = dtParam.DefaultView
                    dvParam.RowFilter = "FUNCTION_CODE=" & dvAnsStruct.Item(0)("FUNCTION_CODE")
                    ' SERIALNO order decides the order in which values are joined into strPath,
                    ' with PARAMETER_CODE breaking ties.
                    dvParam.Sort = "SERIALNO, PARAMETER_CODE"

                    ' strPath is fully assembled from all parameters before any check runs, so
                    ' each check sees only its final value.
                    For j = 0 To dvParam.Count - 1

                        '************* Answer Param Val *******************
                        dtFunc = dsAnswer.Tables(4)
                        dvFunc = dtFunc.AsDataView
                        ' Values are keyed by function, language, answer and parameter, so two
                        ' answers using the same function can supply different paths. All four
                        ' keys are embedded without quotes, as numbers.
                        dvFunc.RowFilter = "FUNCTION_CODE=" & dtAnswer.Rows(i)("FUNCTION_CODE") & " and FKITEMLANGUAGEID=" & dtAnswer.Rows(i)("FKITEMLANGUAGEID") & " and ANSWER_CODE=" & dtAnswer.Rows(i)("ANSWER_CODE") & " and PARAMETER_CODE=" & dvParam.Item(j)("PARAMETER_CODE")

                        ' A parameter with no value row for this answer adds nothing to strPath,
                        ' and the next parameter continues from what was built so far.
                        If dvFunc.Count > 0 Then
                            ' A rooted value restarts strPath and discards anything joined before
                            ' it.
                            If Path.IsPathRooted(dvFunc(0)("PARAMETER_VALUE")) = True Then
                                strPath = dvFunc(0)("PARAMETER_VALUE")
                            Else
                                ' Relative values are comma-joined, not combined as path segments.
                                ' For example, values C:\Exam, Notes and Old give C:\Exam, then
                                ' C:\Exam,Notes, then C:\Exam,Notes,Old. A further value D:\Work
                                ' would reset strPath to just D:\Work.
                                strPath = IIf(strPath = "", dvFunc(0)("PARAMETER_VALUE"), strPath & "," & dvFunc(0)("PARAMETER_VALUE"))
                            End If
                        End If

                    Next j

                    '************  Check Folder  *************
                    If dvAnsStruct.Item(0)("Function_Name") = "CheckFolder" Then
                        ' Every branch has this shape: a DBNull Answer_Value counts as an empty
                        ' string, both sides are lower-cased, and exact equality means pass. A
                        ' stored True matches a returned true, but a null answer passes only if
                        ' the call returns an empty string. Spaces are not trimmed, so they must
                        ' match too.
                        If LCase(IIf(IsDBNull(dtAnswer.Rows(i)("Answer_Value")) = True, "", dtAnswer.Rows(i)("Answer_Value"))) = LCase(objMSWin.CheckFolder(strPath)) Then
                            'continue
                        Else
                            ' Reached only on a mismatch. On a pass, the empty branch falls
                            ' through to the next answer.
                            blAnswerStatus = False
                            ' This Exit For leaves the answer loop, because the parameter loop has
                            ' already ended at Next j; no later answer is checked.
                            Exit For
                        End If

                        '************  Check File  *************
                    ElseIf dvAnsStruct.Item(0)("Function_Name") = "CheckFile" Then
                        If LCase(IIf(IsDBNull(dtAnswer.Rows(i)("Answer_Value")) = True, "", dtAnswer.Rows(i)("Answer_Value"))) = LCase(objMSWin.CheckFile(strPath)) Then
                            'continue
                        Else
                            blAnswerStatus = False
                            Exit For
                        End If

                        '************  Check Shortcut  *************
                    ElseIf dvAnsStruct.Item(0)("Function_Name") = "CheckShortcut" Then
                        ' Some checks take a second argument, passed as an empty string here.
                        ' Others take strPath alone or no argument at all.
                        If LCase(IIf(IsDBNull(dtAnswer.Rows(i)("Answer_Value")) = True, "", dtAnswer.Rows(i)("Answer_Value"))) = LCase(objMSWin.CheckShortcut(strPath, "")) Then
                            'continue
                        Else
                            blAnswerStatus = False
                            Exit For
                        End If

                        '************  Folder/File Attributes  *************
                    ElseIf dvAnsStruct.Item(0)("Function_Name") = "CheckAttribute" Then
                        If LCase(IIf(IsDBNull(dtAnswer.Rows(i)("Answer_Value")) = True, "", dtAnswer.Rows(i)("Answer_Value"))) = LCase(objMSWin.CheckAttribute(strPath, "")) Then
                            'continue
                        Else
                            blAnswerStatus = False
                            Exit For
                        End If

                        '************  Folder File View  *************
                    ElseIf dvAnsStruct.Item(0)("function_name") = "FilesView" Then
                        ' The ElseIf above spells function_name in lower case; DataRow column
                        ' lookup by name ignores case, so it reads the same column as the other
                        ' branches.
                        If LCase(IIf(IsDBNull(dtAnswer.Rows(i)("Answer_Value")) = True, "", dtAnswer.Rows(i)("Answer_Value"))) = LCase(objMSWin.FilesView(strPath, "")) Then
                            'continue
                        Else
                            blAnswerStatus = False
                            Exit For
                        End If


                        '************  Font  *************
                    ElseIf dvAnsStruct.Item(0)("Function_Name") = "CheckFont" Then
                        If LCase(IIf(IsDBNull(dtAnswer.Rows(i)("Answer_Value")) = True, "", dtAnswer.Rows(i)("Answer_Value"))) = LCase(objMSWin.CheckFont(strPath)) Then
                            'continue
                        Else
                            blAnswerStatus = False
                            Exit For
                        End If

                        '************  Txt File  *************
                    ElseIf dvAnsStruct.Item(0)("Function_Name") = "CheckTFile" Then
                        If LCase(IIf(IsDBNull(dtAnswer.Rows(i)("Answer_Value")) = True, "", dtAnswer.Rows(i)("Answer_Value"))) = LCase(objMSWin.CheckTFile(strPath, "")) Then
                            'continue
                        Else
                            blAnswerStatus = False
                            Exit For
                        End If

                        '************  RTF File  *************
                    ElseIf dvAnsStruct.Item(0)("Function_Name") = "CheckRTFFile" Then
                        If LCase(IIf(IsDBNull(dtAnswer.Rows(i)("Answer_Value")) = True, "", dtAnswer.Rows(i)("Answer_Value"))) = LCase(objMSWin.CheckRTFFile(strPath, "")) Then
                            'continue
                        Else
                            blAnswerStatus = False
                            Exit For
                        End If

                        '************  Check Mouse Pointer Type  *************
                    ElseIf dvAnsStruct.Item(0)("Function_Name") = "CheckMousePointer" Then
                        If LCase(IIf(IsDBNull(dtAnswer.Rows(i)("Answer_Value")) = True, "", dtAnswer.Rows(i)("Answer_Value"))) = LCase(objMSWin.CheckMousePointer(strPath)) Then
                            'continue
                        Else
                            blAnswerStatus = False
                            Exit For
                        End If

                        '************  OS Version Details  *************
                    ElseIf dvAnsStruct.Item(0)("Function_Name") = "CheckOS" Then
                        If LCase(IIf(IsDBNull(dtAnswer.Rows(i)("Answer_Value")) = True, "", dtAnswer.Rows(i)("Answer_Value"))) = LCase(objMSWin.OSVersion(strPath, "")) Then
                            'continue
                        Else
                            blAnswerStatus = False
                            Exit For
                        End If

                        '************  Screen Resolution  *************
                    ElseIf dvAnsStruct.Item(0)("Function_Name") = "CheckScreenRes" Then
                        If LCase(IIf(IsDBNull(dtAnswer.Rows(i)("Answer_Value")) = True, "", dtAnswer.Rows(i)("Answer_Value"))) = LCase(objMSWin.ScreenResolution(strPath, "")) Then
                            'continue
                        Else
                            blAnswerStatus = False
                            Exit For
                        End If

                        '************  Check Currency Type  *************
                    ElseIf dvAnsStruct.Item(0)("Function_Name") = "CheckCurrency" Then
                        If LCase(IIf(IsDBNull(dtAnswer.Rows(i)("Answer_Value")) = True, "", dtAnswer.Rows(i)("Answer_Value"))) = LCase(objMSWin.CheckCurrency(strPath)) Then
                            'continue
                        Else
                            blAnswerStatus = False
                            Exit For
                        End If

                        '************  Screen Saver  *************
                    ElseIf dvAnsStruct.Item(0)("Function_Name") = "ScreenSaver" Then
                        If LCase(IIf(IsDBNull(dtAnswer.Rows(i)("Answer_Value")) = True, "", dtAnswer.Rows(i)("Answer_Value"))) = LCase(objMSWin.GetScreenSaver(strPath)) Then
                            'continue
                        Else
                            blAnswerStatus = False
                            Exit For
                        End If

                        '************  File Size  *************
                    ElseIf dvAnsStruct.Item(0)("Function_Name") = "FileSize" Then
                        If LCase(IIf(IsDBNull(dtAnswer.Rows(i)("Answer_Value")) = True, "", dtAnswer.Rows(i)("Answer_Value"))) = LCase(objMSWin.FileSize(strPath)) Then
                            'continue
                        Else
                            blAnswerStatus = False
                            Exit For
                        End If

                        '************  RAM Size  *************
                    ElseIf dvAnsStruct.Item(0)("Function_Name") = "CheckRam" Then
                        If LCase(IIf(IsDBNull(dtAnswer.Rows(i)("Answer_Value")) = True, "", dtAnswer.Rows(i)("Answer_Value"))) = LCase(objMSWin.RAM(strPath)) Then
                            'continue
                        Else
                            blAnswerStatus = False
                            Exit For
                        End If

                        '************  Date Time Format  *************
                    ElseIf dvAnsStruct.Item(0)("Function_Name") = "CheckDtFormat" Then
                        ' This check, like several below, calls objMSWin without strPath, so the
                        ' parameter values gathered for it have no effect on the result.
                        If LCase(IIf(IsDBNull(dtAnswer.Rows(i)("Answer_Value")) = True, "", dtAnswer.Rows(i)("Answer_Value"))) = LCase(objMSWin.DateFormatPC()) Then
                            'continue
                        Else
                            blAnswerStatus = False
                            Exit For
                        End If

                        '************** Desktop Wallpaper *************
                    ElseIf dvAnsStruct.Item(0)("Function_Name") = "CheckWPaper" Then
                        If LCase(IIf(IsDBNull(dtAnswer.Rows(i)("Answer_Value")) = True, "", dtAnswer.Rows(i)("Answer_Value"))) = LCase(objMSWin.GetDesktopWallpaper()) Then
                            'continue
                        Else
                            blAnswerStatus = False
                            Exit For
                        End If

                        '************** My Documents Path *************
                    ElseIf dvAnsStruct.Item(0)("Function_Name") = "CheckmyDocuments" Then
                        If LCase(IIf(IsDBNull(dtAnswer.Rows(i)("Answer_Value")) = True, "", dtAnswer.Rows(i)("Answer_Value"))) = LCase(objMSWin.MyDocuments(strPath)) Then
                            'continue
                        Else
                            blAnswerStatus = False
                            Exit For
                        End If

                        '***************** Application Process *************
                    ElseIf dvAnsStruct.Item(0)("Function_Name") = "CheckApplicationProcess" Then
                        If LCase(IIf(IsDBNull(dtAnswer.Rows(i)("Answer_Value")) = True, "", dtAnswer.Rows(i)("Answer_Value"))) = LCase(objMSWin.CheckApplicationProcess(strPath)) Then
                            'continue
                        Else
                            blAnswerStatus = False
                            Exit For
                        End If

                        '***************** RAM *************
                    ElseIf dvAnsStruct.Item(0)("Function_Name") = "CheckRam" Then
                        If LCase(IIf(IsDBNull(dtAnswer.Rows(i)("Answer_Value")) = True, "", dtAnswer.Rows(i)("Answer_Value"))) = LCase(objMSWin.RAM(strPath)) Then
                            'continue
                        Else
                            blAnswerStatus = False
                            Exit For
                        End If

                        '*********** Desktop Resize Wallpaper ********************
                    ElseIf dvAnsStruct.Item(0)("Function_Name") = "CheckCenterWallPaper" Then
                        ' The Check*WallPaper names here and the Get*Wallpaper names further down
                        ' call the same objMSWin methods, so either spelling in Tables(1) grades
                        ' the same way.
                        If LCase(IIf(IsDBNull(dtAnswer.Rows(i)("Answer_Value")) = True, "", dtAnswer.Rows(i)("Answer_Value"))) = LCase(objMSWin.GetDesktopCenterWallpaper(strPath)) Then
                            'continue
                        Else
                            blAnswerStatus = False
                            Exit For
                        End If

                    ElseIf dvAnsStruct.Item(0)("Function_Name") = "CheckFullWallPaper" Then
                        If LCase(IIf(IsDBNull(dtAnswer.Rows(i)("Answer_Value")) = True, "", dtAnswer.Rows(i)("Answer_Value"))) = LCase(objMSWin.GetDesktopFullWallpaper(strPath)) Then
                            'continue
                        Else
                            blAnswerStatus = False
                            Exit For
                        End If

                    ElseIf dvAnsStruct.Item(0)("Function_Name") = "CheckTilesWallPaper" Then
                        If LCase(IIf(IsDBNull(dtAnswer.Rows(i)("Answer_Value")) = True, "", dtAnswer.Rows(i)("Answer_Value"))) = LCase(objMSWin.GetDesktopTilesWallpaper(strPath)) Then
                            'continue
                        Else
                            blAnswerStatus = False
                            Exit For
                        End If

                        '***************** Calculator *************
                    ElseIf dvAnsStruct.Item(0)("Function_Name") = "CheckCalcView" Then
                        If LCase(IIf(IsDBNull(dtAnswer.Rows(i)("Answer_Value")) = True, "", dtAnswer.Rows(i)("Answer_Value"))) = LCase(objMSWin.CheckCalcView) Then
                            'continue
                        Else
                            blAnswerStatus = False
                            Exit For
                        End If

                        '***************** Machine Name *************
                    ElseIf dvAnsStruct.Item(0)("Function_Name") = "CheckMachineName" Then
                        If LCase(IIf(IsDBNull(dtAnswer.Rows(i)("Answer_Value")) = True, "", dtAnswer.Rows(i)("Answer_Value"))) = LCase(objMSWin.MachineName(strPath)) Then
                            'continue
                        Else
                            blAnswerStatus = False
                            Exit For
                        End If


                    '*************** Imaged Based Question ********** 
                ElseIf dvAnsStruct.Item(0)("Function_Name") = "GetDesktopCenterWallpaper" Then
                    ' Despite the shallower indentation, this ElseIf still belongs to the same
                    ' Function_Name chain. A Function_Name that matches no branch does not fail
                    ' the answer, and the loop moves on.
                    If LCase(IIf(IsDBNull(dtAnswer.Rows(i)("Answer_Value")) = True, "", dtAnswer.Rows(i)("Answer_Value"))) = LCase(objMSWin.GetDesktopCenterWallpaper(strPath)) Then
                        'continue
                    Else
                        blAnswerStatus = False
                        Exit For
                    End If

                ElseIf dvAnsStruct.Item(0)("Function_Name") = "GetDesktopFullWallpaper" Then
                    If LCase(IIf(IsDBNull(dtAnswer.Rows(i)("Answer_Value")) = True, "", dtAnswer.Rows(i)("Answer_Value"))) = LCase(objMSWin.GetDesktopFullWallpaper(strPath)) Then
                        'continue
                    Else
                        blAnswerStatus = False
                        Exit For
                    End If

                ElseIf dvAnsStruct.Item(0)("Function_Name") = "GetDesktopTilesWallpaper" Then
                    If LCase(IIf(IsDBNull(dtAnswer.Rows(i)("Answer_Value")) = True, "", dtAnswer.Rows(i)("Answer_Value"))) = LCase(objMSWin.GetDesktopTilesWallpaper(strPath)) Then
                        'continue
                    Else
                        blAnswerStatus = False
                        Exit For
                    End If

                ElseIf dvAnsStruct.Item(0)("Function_Name") = "GetScreenSaverText" Then
                    ' The screen saver text and the background theme below both read machine state
                    ' without any parameter.
                    If LCase(IIf(IsDBNull(dtAnswer.Rows(i)("Answer_Value")) = True, "", dtAnswer.Rows(i)("Answer_Value"))) = LCase(objMSWin.GetScreenSaverText()) Then
                        'continue
                    Else
                        blAnswerStatus = False
                        Exit For
                    End If

                ElseIf dvAnsStruct.Item(0)("Function_Name") = "GetDesktopBGTheme" Then
                    If LCase(IIf(IsDBNull(dtAnswer.Rows(i)("Answer_Value")) = True, "", dtAnswer.Rows(i)("Answer_Value"))) = LCase(objMSWin.GetDesktopBGTheme()) Then
                        'continue
                    Else
                        blAnswerStatus = False
                        Exit For
                    End If

                    End If
                End If
            Next
            ' The Nothing checks cover variables a loop never assigned, such as a function with no
            ' parameters or an answer table with no rows. Only the views from the last pass are
            ' disposed here; views created by AsDataView in earlier passes are not.
            If Not (dvFunc Is Nothing) Then
                dvFunc.Dispose()
            End If
            If Not (dtFunc Is Nothing) Then
                dtFunc.Dispose()
            End If

            If Not (dvAnsStruct Is Nothing) Then
                dvAnsStruct.Dispose()
            End If
            If Not (dtAnsStruct Is Nothing) Then
                dtAnsStruct.Dispose()
            End If
            If Not (dvParam Is Nothing) Then
                dvParam.Dispose()
            End If
            If Not (dtParam Is Nothing) Then
                dtParam.Dispose()
            End If
            ' dtAnswer is the filtered copy made by ToTable, not one of the DataSet's own tables.
            If Not (dtAnswer Is Nothing) Then
                dtAnswer.Dispose()
            End If

        End If
        ' Runs whether or not grading happened, so it also covers the empty Tables(0) case.
        dsAnswer.Dispose()
    End Sub

#End Region

End Class
End Namespace
