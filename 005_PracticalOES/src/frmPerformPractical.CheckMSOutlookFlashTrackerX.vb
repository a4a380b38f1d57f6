' The form grades a candidate's practical answer for three kinds of simulation and relabels some
' controls for a chosen culture. CheckMSOutlook reads reference answers, function definitions and
' parameter values from one service DataSet. For each reference row it builds a comma-joined
' argument string, calls the matching objMSOutlook method and compares the result with the
' expected value. CheckFlash reads a flag from objFlash. CheckTrackerX matches step descriptions
' in a local JSON file against saved steps fetched from the service. All three report through the
' shared blAnswerStatus field, and CheckTrackerX also sets blReloadPracticalQuestion and
' appCloseReason before closing the form.
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json
Imports System.IO

Namespace PracticalOES
Partial Public Class frmPerformPractical
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Grades an Outlook simulation by replaying each stored check against objMSOutlook. It only
    ''' ever sets blAnswerStatus to False, never to True. The result is therefore True only if the
    ''' field was already True on entry and every check matched.
    ''' </summary>
    Private Sub CheckMSOutlook()
        'Purpose: This sub routine is used to check the answer provided by IA for MS Outlook simulations

        Dim strFunctionArguments As String = ""
        ' Declared outside the loops so the disposal block after them can reach the last views and
        ' tables built inside.
        Dim dtAnswer As DataTable = Nothing
        Dim dvAnswer As DataView = Nothing
        Dim dvFunctionCode As DataView = Nothing
        Dim dtFunctionCode As DataTable = Nothing
        Dim dtParamCode As DataTable = Nothing
        Dim dvParamCode As DataView = Nothing
        Try
            ' The DataSet is read by position: table 0 holds the item's language id, table 1
            ' function definitions, table 2 their parameters, table 3 the reference answers and
            ' table 4 the parameter values of each answer.
            Dim dsAnswer As DataSet = practicalOESService.checkPracticalAnswer(oesAppUrl, ceid, candidateExamItemID, itemID, itemLanguageID)
            ' When table 0 has no rows no check runs, and blAnswerStatus keeps its incoming value.
            If dsAnswer.Tables(0).Rows.Count > 0 Then
                Dim dtMSOutlookCorrectAnswer As DataTable = dsAnswer.Tables(3)
                Dim dvSoftware As DataView = dtMSOutlookCorrectAnswer.DefaultView
                ' Keeps only reference rows for the language id from table 0. The id is
                ' concatenated unquoted into the filter expression, so it has to be a numeric
                ' value.
                dvSoftware.RowFilter = "FKITEMLANGUAGEID=" & dsAnswer.Tables(0).Rows(0)("FKITEMLANGUAGEID")
                dvSoftware.Sort = "ANSWER_CODE"
                ' ToTable copies the filtered rows in ANSWER_CODE order, which fixes the order in
                ' which checks run and where the loop can stop.
                dtMSOutlookCorrectAnswer = dvSoftware.ToTable()

                For i As Integer = 0 To dtMSOutlookCorrectAnswer.Rows.Count - 1
                    ' Reset for each reference row so arguments from one check never carry into
                    ' the next.
                    strFunctionArguments = ""
                    dtFunctionCode = dsAnswer.Tables(1)
                    dvFunctionCode = dtFunctionCode.AsDataView()
                    dvFunctionCode.RowFilter = "FUNCTION_CODE=" + dtMSOutlookCorrectAnswer.Rows(i)("FUNCTION_CODE")
                    ' A reference row whose function code has no definition in table 1 is skipped
                    ' and leaves the grade unchanged.
                    If dvFunctionCode.Count = 0 Then Continue For
                    dtParamCode = dsAnswer.Tables(2)
                    dvParamCode = dtParamCode.AsDataView()
                    dvParamCode.RowFilter = "FUNCTION_CODE=" + dvFunctionCode(0)("FUNCTION_CODE")
                    ' Ordering by SERIALNO, then PARAMETER_CODE, sets each value's position in the
                    ' argument string.
                    dvParamCode.Sort = "SERIALNO, PARAMETER_CODE"

                    For j As Integer = 0 To dvParamCode.Count - 1
                        dtAnswer = dsAnswer.Tables(4)
                        dvAnswer = dtAnswer.AsDataView()
                        ' Finds the stored value for this answer and parameter. A parameter with
                        ' no stored value is left out, so every later value shifts one position to
                        ' the left.
                        dvAnswer.RowFilter = "FUNCTION_CODE=" & dtMSOutlookCorrectAnswer.Rows(i)("FUNCTION_CODE") & " and FKITEMLANGUAGEID=" & dtMSOutlookCorrectAnswer.Rows(i)("FKITEMLANGUAGEID") & " and ANSWER_CODE=" & dtMSOutlookCorrectAnswer.Rows(i)("ANSWER_CODE") & " and PARAMETER_CODE=" & dvParamCode(j)("PARAMETER_CODE")
                        If dvAnswer.Count > 0 Then
                            ' Joins values with commas, so values "Inbox" then "Archive" in serial
                            ' order give "Inbox,Archive". Values are not escaped, so a comma
                            ' inside a value cannot be told apart from a separator.
                            strFunctionArguments = IIf(strFunctionArguments = "", dvAnswer(0)("PARAMETER_VALUE"), strFunctionArguments & "," & dvAnswer(0)("PARAMETER_VALUE"))
                        End If
                    Next

                    ' Dispatches on the function name to the matching objMSOutlook method. A null
                    ' Answer_Value is compared as an empty string, and both sides are lower-cased,
                    ' so "True" matches "true". A name that matches none of the branches leaves
                    ' the grade unchanged.
                    If dvFunctionCode(0)("Function_Name") = "TotalContacts" Then
                        If LCase(IIf(IsDBNull(dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value")), "", dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value"))) <> LCase(objMSOutlook.TotalContacts(strFunctionArguments)) Then
                            blAnswerStatus = False
                        End If
                    ElseIf dvFunctionCode(0)("Function_Name") = "FolderExists" Then
                        If LCase(IIf(IsDBNull(dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value")), "", dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value"))) <> LCase(objMSOutlook.FolderExist(strFunctionArguments)) Then
                            blAnswerStatus = False
                        End If
                    ElseIf dvFunctionCode(0)("Function_Name") = "MailAccountExists" Then
                        If LCase(IIf(IsDBNull(dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value")), "", dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value"))) <> LCase(objMSOutlook.MailAccountExist(strFunctionArguments)) Then
                            blAnswerStatus = False
                        End If
                    ElseIf dvFunctionCode(0)("Function_Name") = "GetTaskProperty" Then
                        If LCase(IIf(IsDBNull(dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value")), "", dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value"))) <> LCase(objMSOutlook.GetTaskProperty(strFunctionArguments)) Then
                            blAnswerStatus = False
                        End If
                    ElseIf dvFunctionCode(0)("Function_Name") = "GetPropertyCount" Then
                        If LCase(IIf(IsDBNull(dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value")), "", dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value"))) <> LCase(objMSOutlook.GetPropertyCount(strFunctionArguments)) Then
                            blAnswerStatus = False
                        End If
                    ElseIf dvFunctionCode(0)("Function_Name") = "GetContactProperty" Then
                        If LCase(IIf(IsDBNull(dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value")), "", dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value"))) <> LCase(objMSOutlook.GetContactProperty(strFunctionArguments)) Then
                            blAnswerStatus = False
                        End If
                    ElseIf dvFunctionCode(0)("Function_Name") = "GetNoteProperty" Then
                        If LCase(IIf(IsDBNull(dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value")), "", dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value"))) <> LCase(objMSOutlook.GetNoteProperty(strFunctionArguments)) Then
                            blAnswerStatus = False
                        End If
                    ElseIf dvFunctionCode(0)("Function_Name") = "GetAppointmentProperty" Then
                        If LCase(IIf(IsDBNull(dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value")), "", dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value"))) <> LCase(objMSOutlook.GetAppointmentProperty(strFunctionArguments)) Then
                            blAnswerStatus = False
                        End If
                    ElseIf dvFunctionCode(0)("Function_Name") = "GetMailProperty" Then
                        If LCase(IIf(IsDBNull(dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value")), "", dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value"))) <> LCase(objMSOutlook.GetMailProperty(strFunctionArguments)) Then
                            blAnswerStatus = False
                        End If
                    ElseIf dvFunctionCode(0)("Function_Name") = "CreateTask" Then
                        If LCase(IIf(IsDBNull(dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value")), "", dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value"))) <> LCase(objMSOutlook.CreateTask(strFunctionArguments)) Then
                            blAnswerStatus = False
                        End If
                    ElseIf dvFunctionCode(0)("Function_Name") = "CreateContact" Then
                        If LCase(IIf(IsDBNull(dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value")), "", dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value"))) <> LCase(objMSOutlook.CreateContact(strFunctionArguments)) Then
                            blAnswerStatus = False
                        End If
                    ElseIf dvFunctionCode(0)("Function_Name") = "CreateNote" Then
                        If LCase(IIf(IsDBNull(dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value")), "", dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value"))) <> LCase(objMSOutlook.CreateNote(strFunctionArguments)) Then
                            blAnswerStatus = False
                        End If
                    ElseIf dvFunctionCode(0)("Function_Name") = "CreateAppointment" Then
                        If LCase(IIf(IsDBNull(dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value")), "", dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value"))) <> LCase(objMSOutlook.CreateAppointment(strFunctionArguments)) Then
                            blAnswerStatus = False
                        End If
                    ElseIf dvFunctionCode(0)("Function_Name") = "CreateMail" Then
                        If LCase(IIf(IsDBNull(dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value")), "", dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value"))) <> LCase(objMSOutlook.CreateMail(strFunctionArguments)) Then
                            blAnswerStatus = False
                        End If
                    ElseIf dvFunctionCode(0)("Function_Name") = "DeleteAppointment" Then
                        If LCase(IIf(IsDBNull(dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value")), "", dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value"))) <> LCase(objMSOutlook.DeleteAppointment(strFunctionArguments)) Then
                            blAnswerStatus = False
                        End If
                    ElseIf dvFunctionCode(0)("Function_Name") = "DeleteContact" Then
                        If LCase(IIf(IsDBNull(dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value")), "", dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value"))) <> LCase(objMSOutlook.DeleteContact(strFunctionArguments)) Then
                            blAnswerStatus = False
                        End If
                    ElseIf dvFunctionCode(0)("Function_Name") = "DeleteNote" Then
                        If LCase(IIf(IsDBNull(dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value")), "", dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value"))) <> LCase(objMSOutlook.DeleteNote(strFunctionArguments)) Then
                            blAnswerStatus = False
                        End If
                    ElseIf dvFunctionCode(0)("Function_Name") = "DeleteTask" Then
                        If LCase(IIf(IsDBNull(dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value")), "", dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value"))) <> LCase(objMSOutlook.DeleteTask(strFunctionArguments)) Then
                            blAnswerStatus = False
                        End If
                    ElseIf dvFunctionCode(0)("Function_Name") = "DeleteMail" Then
                        If LCase(IIf(IsDBNull(dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value")), "", dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value"))) <> LCase(objMSOutlook.DeleteMail(strFunctionArguments)) Then
                            blAnswerStatus = False
                        End If
                    ElseIf dvFunctionCode(0)("Function_Name") = "MoveMail" Then
                        If LCase(IIf(IsDBNull(dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value")), "", dtMSOutlookCorrectAnswer.Rows(i)("Answer_Value"))) <> LCase(objMSOutlook.MoveMail(strFunctionArguments)) Then
                            blAnswerStatus = False
                        End If
                    End If

                    ' Stops at the first failed check, so the objMSOutlook calls for later
                    ' reference rows are not made once the answer is wrong.
                    If blAnswerStatus = False Then
                        dtMSOutlookCorrectAnswer.Dispose()
                        Exit For
                    End If
                Next

                dtMSOutlookCorrectAnswer.Dispose()
                ' These stay Nothing when no reference row or no parameter was processed.
                dvAnswer?.Dispose()
                dtAnswer?.Dispose()
                dvFunctionCode.Dispose()
                dtFunctionCode.Dispose()
                dvParamCode?.Dispose()
                dtParamCode?.Dispose()
                dtMSOutlookCorrectAnswer.Dispose()
            End If

            ' Reached only when no exception occurred. Any failure goes to the catch, which marks
            ' the answer wrong.
            dsAnswer.Dispose()
        Catch ex As Exception
            ' Any failure is shown to the candidate and graded as wrong.
            MessageBox.Show(ex.Message, "Programm Error Message!!!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            blAnswerStatus = False
        End Try
    End Sub

    ''' <summary>
    ''' Grades a Flash simulation from objFlash.strArguments. CInt rounds, so "1" or "1.4" passes
    ''' and "2" or "0" fails. Text CInt cannot convert raises an exception that this method does not
    ''' catch.
    ''' </summary>
    Private Sub CheckFlash()
        If CInt(objFlash.strArguments) = 1 Then
            blAnswerStatus = True
        Else
            blAnswerStatus = False
        End If
    End Sub

    ''' <summary>
    ''' Switches the current thread's UI culture and reloads four label texts from the form's
    ''' resources. Only the exact name "ar" also changes fonts and alignment. A name such as "ar-SA"
    ''' can get Arabic strings through resource fallback but keeps the left-to-right layout.
    ''' </summary>
    Public Sub SetUICulture_CanReg(ByVal culture As String)

        'Purpose: This Sub Routine is used to change the language based on thread culture

        Dim str As New System.Resources.ResourceManager(GetType(frmPerformPractical)) 'create the res object
        ' the strings are gathered by the ResourceManager
        Try
            ' An unknown culture name throws here, before any label changes. Any exception in this
            ' block, including one from a later resource lookup, ends in the same
            ' unsupported-locale message.
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(culture)
            ' One bold 10-point font is shared by the three labels below, while lblQuestion gets
            ' its own 9-point font.
            Dim btnStyle As Font = New Font("Arial Unicode MS", 10, FontStyle.Bold)
            lblQuestion.Text = str.GetString("lblQuestion")
            If culture = "ar" Then
                lblQuestion.Font = New Drawing.Font("Arial Unicode MS", 9, FontStyle.Bold)
                lblQuestion.TextAlign = ContentAlignment.MiddleRight
                ' Only lblQuestion is switched to right-to-left reading order; the other labels
                ' are only right-aligned.
                lblQuestion.RightToLeft = RightToLeft.Yes
            End If
            lblCancel.Text = str.GetString("lblCancel")
            If culture = "ar" Then
                lblCancel.Font = btnStyle
                lblCancel.TextAlign = ContentAlignment.MiddleRight
            End If
            lblSubmit.Text = str.GetString("lblSubmit")
            If culture = "ar" Then
                lblSubmit.Font = btnStyle
                lblSubmit.TextAlign = ContentAlignment.MiddleRight
            End If
            lblTitle.Text = str.GetString("lblTitle")
            If culture = "ar" Then
                lblTitle.Font = btnStyle
                lblTitle.TextAlign = ContentAlignment.MiddleRight
            End If
        Catch
            MessageBox.Show("Locale '" & culture & "' isn't supported", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Grades a TrackerX simulation. The candidate's steps come from the JSON file at
    ''' trackerXJsonFile and the expected steps from the service's saved answer. The answer passes
    ''' when every expected step's Description appears among the candidate's steps.
    ''' </summary>
    Private Sub CheckTrackerX()
        Try
            Dim strContent = ""
            ' A missing file and an empty file lead to the same branch: reload the question, mark
            ' the answer wrong and close the form.
            If File.Exists(trackerXJsonFile) Then
                strContent = File.ReadAllText(trackerXJsonFile)
            End If
            If Not String.IsNullOrEmpty(strContent) Then
                ' The raw file text is kept in answerJSONText before any grading takes place.
                answerJSONText = strContent
                ' The file's top level must convert to a JSON array. Anything else raises an
                ' exception that reaches the catch below.
                Dim userAnswersObj As JArray = JArray.FromObject(JsonConvert.DeserializeObject(strContent))
                Dim userSavedAnswers As String = ""
                Dim userSavedAnswersObjForChecking As New JArray()
                Dim dsERATracSaveAnswer As New DataSet()
                dsERATracSaveAnswer = practicalOESService.getERATracPracticalAnswer(oesAppUrl, itemID, languageID)
                ' The saved answer is read from the second column of the first row; an empty table
                ' raises an exception here.
                userSavedAnswers = dsERATracSaveAnswer.Tables(0).Rows(0).Item(1).ToString()
                ' The literal "null" covers a JSON null that was stored as text.
                If Not IsDBNull(userSavedAnswers) And Not userSavedAnswers = "null" And Not userSavedAnswers = "" And Not String.IsNullOrEmpty(userSavedAnswers) Then
                    ' Expected steps are read from the "steps" property of the saved JSON object.
                    Dim userSavedAnswersObj As JArray = JArray.FromObject(JsonConvert.DeserializeObject(userSavedAnswers)("steps"))
                    For Each savedAns As JToken In userSavedAnswersObj
                        ' Exit For means each expected step is counted at most once, however many
                        ' candidate steps share its Description.
                        For Each userAns As JToken In userAnswersObj
                            If (savedAns("Description")).Equals(userAns("Description")) Then
                                userSavedAnswersObjForChecking.Add(savedAns)
                                Exit For
                            End If
                        Next
                    Next
                    ' Extra candidate steps do not count against the answer. With 3 expected steps
                    ' and 5 candidate steps that include all 3 descriptions, the counts are 3 and
                    ' 3, so it passes. With one description missing they are 3 and 2, so it fails.
                    ' An empty steps list gives 0 and 0 and passes.
                    If userSavedAnswersObj.Count = userSavedAnswersObjForChecking.Count Then
                        blAnswerStatus = True
                    Else
                        blAnswerStatus = False
                    End If
                Else
                    ' No saved answer exists for this item and language, so the question is
                    ' flagged for reload, graded wrong and the form closes with reason "0".
                    blReloadPracticalQuestion = True
                    blAnswerStatus = False
                    'Purpose: To close this application as question is not found from OES config application
                    appCloseReason = "0"
                    Me.Close()
                End If
            Else
                blReloadPracticalQuestion = True
                blAnswerStatus = False
                'Purpose: To close this application as question is not found from OES config application
                appCloseReason = "0"
                Me.Close()
            End If
        Catch ex As Exception
            ' The error is logged and the question flagged for reload. blAnswerStatus keeps
            ' whatever value it had, and the exception is passed on to the caller.
            objLog.WriteToErrorLog(ex.Message, ex.StackTrace, "ERROR")
            blReloadPracticalQuestion = True
            Throw ex
        End Try
    End Sub


End Class
End Namespace
