' Handles the practical form's Submit and Cancel actions and prepares the desktop before a
' question is attempted. On submit, the subject category picks a checker, candidate evidence is
' gathered, and blAnswerStatus is saved through practicalOESService. The form closes on every
' path, and appCloseReason becomes "1" only when nothing failed. PreLoadSettings runs first:
' Windows tasks replay server-defined file and folder operations and open an Explorer window,
' while other categories open the task file, a Flash player, an external module or the tracker
' threads. OpenFolder snapshots the user's running Explorer processes in arrProcIDs, and
' CloseFolder later terminates only Explorer processes missing from that snapshot.
Imports System
Imports System.IO
Imports System.Collections
Imports System.Runtime.InteropServices
Imports System.Diagnostics
Imports System.Threading
Imports System.Data.OleDb
Imports System.Management
Imports Microsoft.Win32

Namespace PracticalOES
Partial Public Class frmPerformPractical
    Inherits System.Windows.Forms.Form


    Private Sub lblSubmit_Click(sender As Object, e As System.EventArgs) Handles lblSubmit.Click
        ' Only the error branches clear this flag, and the Finally block reads it to decide
        ' whether appCloseReason is set to "1".
        Dim appCloseStatus As Boolean = True
        Try
            ' Starts as True before dispatch, so a category that matches none of the branches
            ' below is saved as True; the INSPIREPQ branch overwrites it with GetResult.
            blAnswerStatus = True
            If strSubjectCategory = "MS Windows" Then
                CheckMSWindows()
            Else
                If strSubjectCategory = "MS Word" Then
                    Try
                        ' Activating the document makes a COM call into Word before checking, so a
                        ' blocked Word raises its COMException here and the Catch below handles
                        ' it.
                        interop_MSWord.ActiveDocument.Activate()
                        CheckMSWord()
                    Catch ex As Runtime.InteropServices.COMException
                        ' Only this one error code is treated as recoverable: the user sees the
                        ' close-pop-up message and the submission is abandoned without a failure
                        ' reason. Any other code is rethrown to the outer Catch, which logs it and
                        ' sets appCloseReason to "0".
                        Select Case ex.ErrorCode
                            Case -2147418111
                                MessageBox.Show(My.Resources.CloseModalPopupMsg.ToString, "Incomplete Operation", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                appCloseStatus = False
                            Case Else
                                Throw ex
                        End Select
                        ' Exit Sub skips evidence and saving, but Finally still closes the form;
                        ' appCloseStatus is False, so appCloseReason keeps its earlier value.
                        Exit Sub
                    End Try

                Else
                    If strSubjectCategory = "MS Excel" Then
                        Try
                            interop_MSExcel.ActiveWindow.Activate()
                            CheckMSExcel()
                        Catch ex As Runtime.InteropServices.COMException
                            Select Case ex.ErrorCode
                                ' Excel is matched on a different error code than the one used for
                                ' Word and PowerPoint.
                                Case -2146777998
                                    MessageBox.Show(My.Resources.CloseModalPopupMsg.ToString, "Incomplete Operation", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    appCloseStatus = False
                                Case Else
                                    Throw ex
                            End Select
                            Exit Sub
                        End Try
                    Else
                        If strSubjectCategory = "MS PowerPoint" Then
                            Try
                                interop_MSPowerPoint.ActiveWindow.Activate()
                                CheckMSPowerPoint()
                            Catch ex As Runtime.InteropServices.COMException
                                Select Case ex.ErrorCode
                                    Case -2147418111
                                        MessageBox.Show(My.Resources.CloseModalPopupMsg.ToString, "Incomplete Operation", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        appCloseStatus = False
                                    Case Else
                                        Throw ex
                                End Select
                                Exit Sub
                            End Try
                        Else
                            If strSubjectCategory = "Database" Then
                                ' Database questions are evaluated through CheckFlash, the same
                                ' routine used for Internet Explorer below.
                                CheckFlash()
                            Else
                                If strSubjectCategory = "MS Outlook" Then
                                    CheckMSOutlook()
                                Else
                                    If strSubjectCategory = "Internet Explorer" Then
                                        CheckFlash()
                                    Else
                                        If strSubjectCategory = "INSPIREPQ" Then

                                            Try
                                                ' The "PQCODE:" prefix is stripped to form the code
                                                ' passed to the module, so "PQCODE:123" becomes
                                                ' "123". This matches the stripping done in
                                                ' PreLoadSettings when the module is invoked.
                                                blAnswerStatus = inspirepq.GetResult(strPRFileName.Replace("PQCODE:", ""))

                                            Catch ex As Exception
                                                ' Any failure from the module is logged and treated
                                                ' like a blocked application. Return skips saving,
                                                ' while Finally still closes the form without
                                                ' changing appCloseReason.
                                                objLog.WriteToErrorLog(ex.Message, ex.StackTrace, "INSPIREPQ : ERROR")
                                                MessageBox.Show(My.Resources.CloseModalPopupMsg.ToString(), "INSPIREPQ : Incomplete Operation", MessageBoxButtons.OK, MessageBoxIcon.Error)

                                                appCloseStatus = False
                                                Return

                                            End Try


                                        Else
                                            If strSubjectCategory = "ERATRAC" Then
                                                ' A running tracker is killed and waited on before
                                                ' CheckTrackerX evaluates. The id is cleared
                                                ' afterwards so a later submit does not try to stop
                                                ' it again.
                                                If trackerApplicationId <> Nothing Then                       'If tracker x localy and instance id is there
                                                    ' GetProcessById throws if the tracker has already
                                                    ' exited; nothing is left to stop then.
                                                    Try
                                                        Dim objTrackerProcess = Process.GetProcessById(trackerApplicationId)
                                                        objTrackerProcess.Kill()
                                                        objTrackerProcess.WaitForExit()
                                                        objTrackerProcess.Dispose()
                                                    Catch ex As ArgumentException
                                                    End Try
                                                    trackerApplicationId = Nothing
                                                End If
                                                CheckTrackerX()
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            ' Evidence is collected before the save so it is captured while the task applications
            ' are still in their submitted state.
            ApplicationCloser.Instance.getCandidateEvidencesOnSubmitClick(Me, True, itemID)
            ' Sends the pass/fail flag together with the item's marks and negative marks. A False
            ' return is turned into an exception so that it takes the same logging, reload and
            ' reason "0" path as any other failure.
            blnPracSaveStatus = practicalOESService.savecandidateAnswer(oesAppUrl, ceid, candidateExamItemID, candID, examEventID, itemID, blAnswerStatus, marksPerItem, negativeMarksPerItem, answerJSONText)

            If Not blnPracSaveStatus Then
                Throw New Exception("Unable to save answer!")
            End If
        Catch ex As Exception
            objLog.WriteToErrorLog(ex.Message, ex.StackTrace, "ERROR")
            blReloadPracticalQuestion = True
            ' "Cannot find table 0." is the message a DataSet gives when it has no tables, so it
            ' is shown to the candidate as a missing answer.
            If ex.Message = "Cannot find table 0." Then
                MessageBox.Show("Answer for evaluation is missing", "Program Error Message!!! Contact your Support Executive", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show(ex.Message, "Programm Error Message!!! Contact your Support Executive", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            appCloseStatus = False
            ' Marks a failed submission; since appCloseStatus is False, Finally does not overwrite
            ' this with "1".
            appCloseReason = "0"
        Finally
            If appCloseStatus = True Then
                appCloseReason = "1"
            End If
            ' Runs on every path, including the Exit Sub and Return statements inside the inner
            ' Catch blocks.
            Me.Close()
        End Try

    End Sub

    Private Sub lblCancel_Click(sender As Object, e As System.EventArgs) Handles lblCancel.Click
        ' Cancelling uses the same reason "0" as a failed submission.
        appCloseReason = "0"
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns True when the question environment is ready. On most failures it sets
    ''' blReloadPracticalQuestion and increments intCountReloadPRQuestions before returning False.
    ''' The PowerPoint-in-use and ERATRAC cases skip the flag, and the PowerPoint case also leaves
    ''' the counter alone.
    ''' </summary>
    Public Function PreLoadSettings() As Boolean
        Try
            ' Default task file path, used by Excel, PowerPoint and the Flash players; the Word
            ' branch rebuilds it with a lowercase "files" folder.
            Dim strFilePath As String = My.Application.Info.DirectoryPath & "\Files\" & strPRFileName
            If strSubjectCategory = "MS Windows" Then

                Dim strParameterValue As String = ""
                strSQL = ""

                ' The settings DataSet is read as four tables: 0 lists the functions to run, 1
                ' holds each function's Function_Name, 2 lists the parameters per function, and 3
                ' holds parameter values keyed by test, function, language and parameter code.
                Dim dsNew As DataSet = practicalOESService.getPracticalPreLoadSettings(oesAppUrl, candID, ceid, candidateExamItemID, itemID, itemLanguageID)

                Dim myDataView As DataView
                Dim myDataTable As DataTable
                Dim PreLoadDataView As DataView
                Dim PreLoadDataTable As DataTable
                Dim strViewName As DataTable
                Dim strDView As DataView

                For intRow As Integer = 0 To dsNew.Tables(0).Rows.Count - 1
                    strParameterValue = ""

                    myDataTable = dsNew.Tables(1)
                    myDataView = myDataTable.AsDataView()

                    ' Codes are concatenated unquoted, so the filter expression compares them as
                    ' numeric literals.
                    myDataView.RowFilter = "FUNCTION_CODE=" + dsNew.Tables(0).Rows(intRow)("FUNCTION_CODE")
                    strSQL = ""
                    If myDataView.Count > 0 Then

                        strSQL = ""

                        PreLoadDataTable = dsNew.Tables(2)
                        PreLoadDataView = PreLoadDataTable.DefaultView

                        ' Parameters are gathered in the row order of table 2 for the function
                        ' matched in table 1.
                        PreLoadDataView.RowFilter = "FUNCTION_CODE=" + myDataView(0)("FUNCTION_CODE")

                        For i As Integer = 0 To PreLoadDataView.Count - 1
                            strViewName = dsNew.Tables(3)

                            strDView = strViewName.AsDataView()

                            strDView.RowFilter = "TEST_CODE=" & dsNew.Tables(0).Rows(intRow)("TEST_CODE") & " and FUNCTION_CODE=" & dsNew.Tables(0).Rows(intRow)("FUNCTION_CODE") & " and FKITEMLANGUAGEID=" & dsNew.Tables(0).Rows(intRow)("FKITEMLANGUAGEID") & " and PARAMETER_CODE=" & PreLoadDataView(i)("PARAMETER_CODE")
                            If strDView.Count > 0 Then
                                ' Values are joined with commas in that order, so values "C:\A"
                                ' and "B" give "C:\A,B". A parameter with no value row in table 3
                                ' is skipped, which shortens the list.
                                strParameterValue = IIf(strParameterValue = "", strDView(0)("PARAMETER_VALUE"), strParameterValue & "," & strDView(0)("PARAMETER_VALUE"))
                            End If
                        Next
                        ' Function_Name selects the objMSWin operation to run. An "Error" result
                        ' (False for the wallpaper calls) stops the loop at once, so later
                        ' functions are not run; unrecognised names are silently ignored.
                        If myDataView(0)("Function_Name") = "DeleteFolder" Then
                            If objMSWin.DeleteFolder(strParameterValue) = "Error" Then
                                blReloadPracticalQuestion = True
                                intCountReloadPRQuestions = intCountReloadPRQuestions + 1
                                Return False
                            End If
                        ElseIf myDataView(0)("Function_Name") = "CreateFolder" Then
                            If objMSWin.CreateFolder(strParameterValue) = "Error" Then
                                blReloadPracticalQuestion = True
                                intCountReloadPRQuestions = intCountReloadPRQuestions + 1
                                Return False
                            End If
                        ElseIf myDataView(0)("Function_Name") = "CreateFile" Then
                            If objMSWin.CreateFile(strParameterValue) = "Error" Then
                                blReloadPracticalQuestion = True
                                intCountReloadPRQuestions = intCountReloadPRQuestions + 1
                                Return False
                            End If
                        ElseIf myDataView(0)("Function_Name") = "DeleteFile" Then
                            If objMSWin.DeleteFile(strParameterValue) = "Error" Then
                                blReloadPracticalQuestion = True
                                intCountReloadPRQuestions = intCountReloadPRQuestions + 1
                                Return False
                            End If
                        ElseIf myDataView(0)("Function_Name") = "DeleteShortcut" Then
                            ' DeleteShortcut and CopyFile receive the joined parameter string plus
                            ' an empty second argument.
                            If objMSWin.DeleteShortcut(strParameterValue, "") = "Error" Then
                                blReloadPracticalQuestion = True
                                intCountReloadPRQuestions = intCountReloadPRQuestions + 1
                                Return False
                            End If
                        ElseIf myDataView(0)("Function_Name") = "CopyFile" Then
                            If objMSWin.CopyFile(strParameterValue, "") = "Error" Then
                                blReloadPracticalQuestion = True
                                intCountReloadPRQuestions = intCountReloadPRQuestions + 1
                                Return False
                            End If
                        ElseIf myDataView(0)("Function_Name") = "OpenApplication" Then
                            If objMSWin.OpenApplication(strParameterValue) = "Error" Then
                                blReloadPracticalQuestion = True
                                intCountReloadPRQuestions = intCountReloadPRQuestions + 1
                                Return False
                            End If
                        ElseIf myDataView(0)("Function_Name") = "CheckCenterWallPaper" Then
                            ' The centre, full and tiles wallpaper functions all make the same
                            ' SetDesktopWallpaper call with the joined value.
                            If objMSWin.SetDesktopWallpaper(strParameterValue) = False Then
                                blReloadPracticalQuestion = True
                                intCountReloadPRQuestions = intCountReloadPRQuestions + 1
                                Return False
                            End If
                        ElseIf myDataView(0)("Function_Name") = "CheckFullWallPaper" Then
                            If objMSWin.SetDesktopWallpaper(strParameterValue) = False Then
                                blReloadPracticalQuestion = True
                                intCountReloadPRQuestions = intCountReloadPRQuestions + 1
                                Return False
                            End If
                        ElseIf myDataView(0)("Function_Name") = "CheckTilesWallPaper" Then
                            If objMSWin.SetDesktopWallpaper(strParameterValue) = False Then
                                blReloadPracticalQuestion = True
                                intCountReloadPRQuestions = intCountReloadPRQuestions + 1
                                Return False
                            End If
                        End If
                    End If
                Next
                ' Each view and table is disposed only if assigned; when table 0 has no rows, none
                ' of them were set.
                If PreLoadDataView IsNot Nothing Then PreLoadDataView.Dispose()
                If PreLoadDataTable IsNot Nothing Then PreLoadDataTable.Dispose()
                If strDView IsNot Nothing Then strDView.Dispose()
                If strViewName IsNot Nothing Then strViewName.Dispose()
                If myDataView IsNot Nothing Then myDataView.Dispose()
                If myDataTable IsNot Nothing Then myDataTable.Dispose()
                dsNew.Dispose()
                ' OpenFolder reports failure only by incrementing the counter inside its own
                ' Catch, so comparing the counter before and after is how a failure is detected
                ' here.
                Dim intReloadsBeforeOpen As Integer = intCountReloadPRQuestions
                OpenFolder(Path.GetTempPath() & g_strEnrolmentNo)
                If intCountReloadPRQuestions <> intReloadsBeforeOpen Then
                    Return False
                End If
                objLog.WriteToErrorLog("OpenFolder executed successfully ", "", "LOG")

                ' The loading screen is hidden only after the folder opened without error.
                loading.Hide()
            ElseIf strSubjectCategory = "MS Word" Then
                strFilePath = ""
                strFilePath = My.Application.Info.DirectoryPath & "\files\" & strPRFileName
                ' Set before opening so the flag is already True while Word starts.
                blChPRFormFileOpen = True
                objMSWrd.OpenMSWord(strFilePath, 1)
            ElseIf strSubjectCategory = "MS Excel" Then
                blChPRFormFileOpen = True
                objMSExcl.OpenMSExcel(strFilePath)
            ElseIf strSubjectCategory = "MS PowerPoint" Then
                blChPRFormFileOpen = True
                ' "EXIT" from OpenPPT means another presentation is open. The form closes and
                ' False is returned without setting the reload flag or counter.
                If objMSPPT.OpenPPT(strFilePath) = "EXIT" Then
                    MessageBox.Show("Another power point presentation is already opened. Please save your work and close the power point presentations and try again.", "Power Point Already In Use !!!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    blChPRFormFileOpen = False
                    Me.Close()
                    Return False
                End If
            ElseIf strSubjectCategory = "Database" Then
                blChPRFormFileOpen = True
                ' Each call creates a new frmShowFlash and plays the task file from strFilePath;
                ' the Internet Explorer branch does the same and also logs it.
                objFlash = New frmShowFlash
                objFlash.Show()
                objFlash.BringToFront()
                objFlash.ShkWavFlashPlayer.LoadMovie(0, strFilePath)
                objFlash.ShkWavFlashPlayer.Play()
                loading.Hide()
            ElseIf strSubjectCategory = "MS Outlook" Then
                ' Outlook is opened without a task file and without setting blChPRFormFileOpen.
                objMSOutlook.OpenOutlook()
                loading.Hide()
            ElseIf strSubjectCategory = "Internet Explorer" Then
                blChPRFormFileOpen = True
                objFlash = New frmShowFlash
                objFlash.Show()
                objFlash.BringToFront()
                objFlash.ShkWavFlashPlayer.LoadMovie(0, strFilePath)
                objFlash.ShkWavFlashPlayer.Play()
                objLog.WriteToErrorLog("Flash File Loaded Successfully ", "", "LOG")
                loading.Hide()

            ElseIf strSubjectCategory = "INSPIREPQ" Then

                ' The same "PQCODE:" stripping is used here as in the submit handler, so both
                ' calls receive the same code.
                inspirepq.Invoke(strPRFileName.Replace("PQCODE:", ""))
                loading.Hide()

            ElseIf strSubjectCategory = "ERATRAC" Then
                ' The tracker and the template application start concurrently, and the two joins
                ' block until both threads finish.
                Dim trackerObject1 As System.Threading.Thread = New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf startTrackerX))
                trackerObject1.Start()
                Dim trackerObject2 As System.Threading.Thread = New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf startTemplateApplication))
                trackerObject2.Start()
                trackerObject1.Join()
                trackerObject2.Join()
                loading.Hide()
                ' A reason of "0" after both joins is treated as a failed start. Only the counter
                ' is incremented; blReloadPracticalQuestion is not set here.
                If appCloseReason = "0" Then
                    intCountReloadPRQuestions = intCountReloadPRQuestions + 1
                    Return False
                End If
            End If

            ' The cursor is reset only on the success path.
            Me.Cursor = Cursors.Default
            Return True
        Catch ex As Exception
            ' Any unexpected exception becomes a reload request through the same flag and counter
            ' used by the explicit failures.
            objLog.WriteToErrorLog("Function 'PreLoadSettings' :-" & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
            blReloadPracticalQuestion = True
            intCountReloadPRQuestions = intCountReloadPRQuestions + 1
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Looks the PID up through WMI Win32_Process and fills User and Domain from GetOwner. It
    ''' returns the owner SID from GetOwnerSid, "No ID FOUND" when no process matches, and an empty
    ''' string if an exception occurs before the SID is read.
    ''' </summary>
    Public Function GetProcessInfoByPID(ByVal PID As Integer, ByRef User As String, ByRef Domain As String) As String
        ' The ByRef outputs are cleared first, so they are empty on every failure path.
        User = String.Empty
        Domain = String.Empty
        GetProcessInfoByPID = String.Empty
        Dim ID As String = String.Empty
        Try
            Dim objQuery As New System.Management.ObjectQuery("Select * from Win32_Process Where ProcessID = '" & PID.ToString & "'")
            Dim objSearcher As New System.Management.ManagementObjectSearcher(objQuery)
            If objSearcher.Get().Count = 0 Then
                GetProcessInfoByPID = "No ID FOUND"
                Exit Function
            End If
            For Each objItem As System.Management.ManagementObject In objSearcher.Get()
                ' GetOwner writes its output parameters into this array: the user at index 0 and
                ' the domain at index 1.
                Dim s(2) As String

                objItem.InvokeMethod("GetOwner", s)
                Dim processName As String = objItem("Name").ToString
                User = s(0)
                Domain = s(1)
                If User = String.Empty Then
                    User = String.Empty
                End If
                If Domain = String.Empty Then Domain = String.Empty
                Dim r(1) As String

                ' GetOwnerSid writes the SID string into index 0 of this array.
                objItem.InvokeMethod("GetOwnerSid", r)
                ID = r(0)
                ' Only the first matching object is used, since a PID identifies one running
                ' process at a time.
                GetProcessInfoByPID = ID
                Exit Function
            Next
        Catch

            Return ID

        End Try

        Return ID

    End Function

    ''' <summary>
    ''' Returns the owner's user name via WMI GetOwner. It returns vbNullString when the PID is not
    ''' found, and Nothing when GetOwner throws, because the function then ends without a Return.
    ''' </summary>
    Private Function GetProcessUserName(ByVal Process As System.Diagnostics.Process) As String
        Dim objQuery As New System.Management.ObjectQuery("Select * from Win32_Process Where ProcessID = '" & Process.Id & "'")
        Dim objSearcher As New System.Management.ManagementObjectSearcher(objQuery)
        If objSearcher.Get().Count = 0 Then Return vbNullString
        Try
            For Each objItem As System.Management.ManagementObject In objSearcher.Get()
                Dim s(1) As String
                objItem.InvokeMethod("GetOwner", s)
                Return s(0)
            Next
        Catch
        End Try
    End Function

    Private Sub OpenFolder(ByVal Path As String)
        Try
            ' These are the Explorer settings for showing the full path in the title bar and
            ' launching folder windows in a separate process. The separate process setting lets
            ' the window opened below get its own explorer.exe process id.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\CabinetState", "FullPathAddress", 0)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced", "SeparateProcess", 1)
            'Taking Care if explorer if opened already then we dont wont to close it but to avoid removing it from hashtable we are setting new value for that already open app. So that we will not close that app because of value gets replaced.
            Dim ProcId As String = ""
            ' Ids of the current user's Explorer processes are joined with "~"; for ids 1234 and
            ' 5678 the string "1234~5678~" loses its last "~" and splits into {"1234","5678"}.
            Dim query As New SelectQuery("SELECT * FROM Win32_Process WHERE Name = 'EXPLORER.EXE'")
            Dim searcher As New ManagementObjectSearcher(query)
            For Each objProcess As ManagementObject In searcher.Get()
                Dim s(1) As String

                objProcess.InvokeMethod("GetOwner", s)
                If s(0) = Environment.UserName Then
                    ProcId = ProcId & objProcess("ProcessId").ToString.ToLower.Trim & "~"
                End If
            Next
            ' Any collected id leaves at least two characters. When none exist, arrProcIDs gets
            ' the single entry "0", so it is never empty when CloseFolder searches it.
            If ProcId.Length > 1 Then
                arrProcIDs = Split(Mid(ProcId, 1, ProcId.ToString.Length - 1), "~")
            Else
                ReDim arrProcIDs(0)
                arrProcIDs(0) = "0"
            End If
            Dim objPM As New ManagementClass("Win32_Process")
            Dim inParams, outParams As ManagementBaseObject
            inParams = objPM.GetMethodParameters("Create")
            ' Quotes are removed from the path so that it cannot break the quote pair wrapped
            ' around it on the command line; /e with /root opens Explorer rooted at that folder.
            inParams("CommandLine") = "explorer.exe /e, /root, """ & Path.Replace("""", "") & """"
            outParams = objPM.InvokeMethod("Create", inParams, Nothing)
            ' The new process id is stored as both key and value. Hashtable.Add throws on a
            ' duplicate key, which lands in the Catch below.
            HTProcess.Add(outParams("processId").ToString, outParams("processId").ToString)
        Catch ex As Exception
            ' Failure is reported through the reload flag and counter, which PreLoadSettings
            ' checks, and the form is closed.
            objLog.WriteToErrorLog("Function 'OpenFolder' :-" & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
            blReloadPracticalQuestion = True
            intCountReloadPRQuestions = intCountReloadPRQuestions + 1
            Me.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Terminates each explorer.exe owned by the current user whose id was not in the snapshot
    ''' OpenFolder took. The inner loop runs once per HTProcess entry, but its test depends only on
    ''' the outer process, so nothing is terminated when HTProcess is empty.
    ''' </summary>
    Private Sub CloseFolder()
        Try
            Dim query As New SelectQuery("SELECT * FROM Win32_Process WHERE Name = 'EXPLORER.EXE'")
            Dim searcher As New ManagementObjectSearcher(query)
            For Each objProcess As ManagementObject In searcher.Get()
                Dim s(1) As String
                objProcess.InvokeMethod("GetOwner", s)
                Dim v As DictionaryEntry
                Dim p_ As IDictionaryEnumerator = HTProcess.GetEnumerator()
                Dim Pid As String
                While p_.MoveNext()
                    v = p_.Current()
                    Pid = v.Value.ToString
                    If objProcess("Name").ToString.ToUpper = "EXPLORER.EXE" Then
                        ' The id is lowercased and trimmed the same way OpenFolder stored it, so
                        ' Array.IndexOf matches the snapshot entries.
                        If Array.IndexOf(arrProcIDs, objProcess("ProcessId").ToString.ToLower.Trim) < 0 Then
                            If s(0) = Environment.UserName Then
                                objProcess.InvokeMethod("Terminate", Nothing)
                            End If
                        End If
                    End If
                End While
            Next
        Catch ex As Exception
            ' Errors take the same reload flag, counter and form-closing path as OpenFolder.
            objLog.WriteToErrorLog("Function 'CloseFolder' :-" & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
            blReloadPracticalQuestion = True
            intCountReloadPRQuestions = intCountReloadPRQuestions + 1
            Me.Close()
        End Try

    End Sub

End Class
End Namespace
