' Runs one practical exam question inside a live Office application. The form loads the question's
' case-study XML into useDataset and opens the question file in Word, Excel or PowerPoint, or only
' shows the desktop for Free Form. It then shows a footer form that drives the session. The Check
' functions read the answer rows for currentSkillStep, call the matching inspection method on the
' Office helper object and set blAnswerStatus. Exiting goes through lblExit_Click, which stops the
' footer timer and builds fullStatusReturnUrl before closing the form; FormClosing then restores
' the taskbar, closes the document, kills one leftover Office process owned by the current user
' and returns to the exam client with that URL.
Imports System.Deployment
Imports System.Globalization
Imports System.Resources
Imports System.Math
Imports System.Management
Imports System.Threading
Imports System.ComponentModel

Namespace PracticalOES
''' <summary>
''' A thin strip at the top of the screen that owns the Office helper objects and the footer forms
''' for one practical attempt. Many of its inputs come from shared state set elsewhere, such as
''' practicalType, csFileName, salt, r_parametrs, destFilePath, currentSkillStep and totalTime. Its
''' results flow back through blAnswerStatus, ePortfolioPath, elapsedTime and fullStatusReturnUrl,
''' which FormClosing hands to the exam client.
''' </summary>
Public Class use_frmPerformPractical
    ''' <summary>
    ''' Question text taken from the ITEMTEXT column of the first row of Tables(0) during Load.
    ''' </summary>
    Dim strQuestionText As String
    ''' <summary>
    ''' File name from ITEMFILEPATH, relative to the application's Files folder. PreLoadSettings
    ''' opens it directly in USE mode or copies it in DIY mode, and FormClosing uses it to name the
    ''' Excel workbook to close, with testfile.xls as the fallback when it is empty.
    ''' </summary>
    Dim strPRFileName As String
    ''' <summary>
    ''' Footer form shown for every category except Free Form. Load creates it with a reference to
    ''' this form, FormClosing forwards the closing event to it and closes it, and lblExit_Click
    ''' stops its Timer1 and reads its Label1 and Label3 to work out the time spent.
    ''' </summary>
    Dim frFooter As use_frmPRQuestionFooter
    ''' <summary>
    ''' Created in Load with the isQCMode flag; here it is used to read the case-study XML file,
    ''' together with salt, into useDataset.
    ''' </summary>
    Dim practicalOESService As PracticalOESServiceLayer.PracticalOESServices

    Dim m_TaskID As Object 'variable to hold the assigned task ID of each open process.Used for Closing the corresponding task.
    ''' <summary>
    ''' OpenFolder stores the PID of each explorer process it launches as both key and value.
    ''' CloseFolder walks this table once per entry, so while it is empty CloseFolder terminates
    ''' nothing.
    ''' </summary>
    Dim HTProcess As Hashtable = New Hashtable() 'hashtable to hold the Exp Proc Window handles process ids
    ''' <summary>
    ''' Desktop helper; in this form it is called only for DIY Free Form questions, where
    ''' ShowDesktop takes the place of opening a document.
    ''' </summary>
    Dim objMSWin As clsMSWindows = New clsMSWindows()
    ''' <summary>
    ''' One helper per Office application. PreLoadSettings opens the question file through it, the
    ''' Check functions query it for the state of the document, and FormClosing asks it to close the
    ''' file before any stray process is killed.
    ''' </summary>
    Dim objMSWrd As clsMSWord = New clsMSWord()
    Dim objMSExcl As clsMSExcel = New clsMSExcel()
    Dim objMSPPT As clsMSPowerPoint = New clsMSPowerPoint()
    Dim objMSOutlook As clsMSOutlook = New clsMSOutlook()
    ''' <summary>
    ''' Read by CheckFlash, which needs its strArguments to convert to an integer; the value 1 means
    ''' the step passed.
    ''' </summary>
    Dim objFlash As frmShowFlash
    ''' <summary>
    ''' Set to True just before each open call, or before the copy for DIY PowerPoint. FormClosing
    ''' then asks the helper to close the file even if opening threw part way through.
    ''' </summary>
    Dim blChPRFormFileOpen As Boolean = False 'Variable to hold whether the question paper form file is open or not 
    Dim arrProcIDs() As String 'Array to store initial processes IDs of EXPLORER.EXE before opening any folder in it
    ''' <summary>
    ''' Shared result of CheckMSWord, CheckMSExcel, CheckMSPowerPoint and CheckFlash. Each of them
    ''' overwrites it, and the three Check functions also return it.
    ''' </summary>
    Dim blAnswerStatus As Boolean
    ''' <summary>
    ''' Cell-format count captured whenever an IsDateInserted step is checked in CheckMSExcel. A
    ''' later IsCellFormatApplied step passes only if the count has grown beyond it. The field
    ''' starts at 0, so without an earlier IsDateInserted check any positive count passes.
    ''' </summary>
    Dim previousCellFormatCount As Integer

    Dim frmMsg As use_frmSuccess
    Public frImg As use_frmImageFile

    ''' <summary>
    ''' Footer used instead of frFooter when the category is Free Form. lblExit_Click reads its
    ''' timer labels in the same way, and FormClosing forwards the closing event to it before
    ''' closing it.
    ''' </summary>
    Dim freeFormFooter As use_freeFormQuestionFooter

    Public Sub k()

    End Sub

    ''' <summary>
    ''' Designer constructor. The field initializers above, which create the Office helpers and the
    ''' process table, run before InitializeComponent.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Makes the calling form fully transparent rather than closing or hiding it, while this form
    ''' takes over. The argument must be a Form; anything else makes CType throw
    ''' InvalidCastException before the form is built.
    ''' </summary>
    Public Sub New(ByRef frmExObj As Object)
        InitializeComponent()
        CType(frmExObj, Form).Opacity = 0
    End Sub

    Private Sub use_frmPerformPractical_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    ''' <summary>
    ''' Sets up the strip, loads the question data and opens the practical. Any exception is logged
    ''' with its stack trace and shown, then routed through lblExit_Click with a Nothing sender.
    ''' That path skips the exit confirmation and closes the form, so FormClosing cleanup still
    ''' runs.
    ''' </summary>
    Private Sub use_frmPerformPractical_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            'Set width as the opening form's width
            Me.Left = 0
            Me.Top = 0
            Me.Height = 30
            Me.Width = ApplicationCloser.Instance.OpeningForm.Width

            pnlExit.Width = Me.Width
            lblExit.Left = pnlExit.Width - lblExit.Width - 5

            ' The main MDI window is hidden before any data is loaded, so only this strip and the
            ' footer stay visible during the attempt.
            mdiQOESMain.Hide()

            practicalOESService = New PracticalOESServiceLayer.PracticalOESServices(isQCMode)

            ' USE questions read Files\xmlFiles\<csFileName>.xml and DIY questions read
            ' Files\xmlFiles\DIY_<csFileName>.xml under the application folder. Any other
            ' practicalType leaves useDataset as it already was, so the reads below depend on what
            ' it holds; PreLoadSettings then rejects that type.
            If practicalType = "use" Then
                useDataset = practicalOESService.loadCaseStudyXMLDataFile(My.Application.Info.DirectoryPath & "\Files\xmlFiles\" & csFileName & ".xml", salt)
            ElseIf practicalType = "diy" Then
                useDataset = practicalOESService.loadCaseStudyXMLDataFile(My.Application.Info.DirectoryPath & "\Files\xmlFiles\DIY_" & csFileName & ".xml", salt)
            End If

            ' Only the first row of Tables(0) is read, giving the question text, the file name and
            ' the category. A missing table or row, or a DBNull in these columns, throws and ends
            ' in the Catch, which closes the form.
            strQuestionText = useDataset.Tables(0).Rows(0).Item("ITEMTEXT")
            strPRFileName = useDataset.Tables(0).Rows(0).Item("ITEMFILEPATH")
            strSubjectCategory = useDataset.Tables(0).Rows(0).Item("CATEGORYNAME")

            'Fetching excel Rows and Col from table
            excelRowRange = CShort(Long.Parse(useDataset.Tables(0).Rows(0).Item("EXLROW")))
            ' Each value is parsed as Long and then narrowed with CShort. Text such as "120" gives
            ' 120, a value outside -32768 to 32767 raises OverflowException, and non-numeric text
            ' raises FormatException; both end in the Catch and close the form.
            excelColRange = CShort(Long.Parse(useDataset.Tables(0).Rows(0).Item("EXLCOL")))

            'Loading User Interface
            If PreLoadSettings() Then
                ' Every category except Free Form hides the taskbar and gets the question footer.
                ' Free Form keeps the taskbar, shows an exit hint in lblQuestion and uses its own
                ' footer. FormClosing mirrors this by restoring the taskbar only for categories
                ' other than Free Form.
                If strSubjectCategory <> "Free Form" Then
                    TaskbarHide()
                    frFooter = New use_frmPRQuestionFooter(Me)
                    Call frFooter.Show()
                Else
                    lblQuestion.Text = "To close the application, click the ' X ' button."
                    freeFormFooter = New use_freeFormQuestionFooter(Me)
                    freeFormFooter.Show()
                End If
            Else
                ' PreLoadSettings returned False, which covers an unknown type or category,
                ' PowerPoint reporting another presentation open, or any error while copying or
                ' opening. The attempt is abandoned: lblExit_Click with a Nothing sender builds
                ' the return URL and closes without asking.
                Me.Cursor = Cursors.Default
                lblExit_Click(Nothing, e)
                Exit Sub
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' Load errors are logged and shown, then the form closes the same way as after a
            ' failed PreLoadSettings. The category may already be set at this point, so
            ' FormClosing can still try to close a document.
            use_objLog.WriteToErrorLog("Error while loading USE perform practical Form :- " & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
            MessageBox.Show(ex.Message, "Programm Error Message!!!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            lblExit_Click(Nothing, e)
        End Try
    End Sub

    ''' <summary>
    ''' Cleans up in a fixed order: taskbar, footers, the Office document, then one stray Office
    ''' process, and finally the return to the exam client. This runs however the form closes,
    ''' including after a failed load, when some of these steps find nothing to do.
    ''' </summary>
    Private Sub frmPerformPractical_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Matches Load, which hides the taskbar only for categories other than Free Form.
        If strSubjectCategory <> "Free Form" Then
            TaskbarShow()
        End If
        ' Each footer first gets this form's closing arguments so its own closing logic runs, and
        ' is then closed. A footer that was never created is skipped.
        If frFooter IsNot Nothing Then
            frFooter.frmPRQuestionFooter_FormClosing(sender, e)
            frFooter.Close()
        End If

        If freeFormFooter IsNot Nothing Then
            freeFormFooter.use_freeFormQuestionFooter_FormClosing(sender, e)
            freeFormFooter.Close()
        End If

        ' Only the cleanup for the question's own category runs. Free Form and unknown categories
        ' go straight to the return to the exam client.
        If strSubjectCategory = "MS Word" Then
            ' The helper closes the document only if PreLoadSettings got as far as trying to open
            ' it. Both modes pass Files\testfile.doc here, not strPRFileName.
            If blChPRFormFileOpen Then
                If practicalType = "use" Then
                    objMSWrd.CloseWord(My.Application.Info.DirectoryPath & "\Files\testfile.doc")
                ElseIf practicalType = "diy" Then
                    objMSWrd.CloseWordForDIY(My.Application.Info.DirectoryPath & "\Files\testfile.doc")
                End If
            End If
            ' After the helper has closed the document, each WINWORD process is matched to its
            ' owner through WMI. The first one whose owner SID equals the current Windows user's
            ' SID is killed and the loop stops, so at most one process is killed and other users'
            ' Word processes are left running. Errors here are only logged, so closing carries on.
            Try
                Dim sIDofCurUsr As String = System.Security.Principal.WindowsIdentity.GetCurrent.User.Value
                For Each runProcess As Process In Process.GetProcesses
                    If runProcess.ProcessName = "WINWORD" Then
                        Dim dateCreated As Integer = runProcess.Id
                        Dim OWNER As String
                        Dim Empty1 As String = ""
                        Dim Empty2 As String = ""
                        ' GetProcessInfoByPID returns the owner's SID, "No ID FOUND" if the
                        ' process has already gone, or an empty string if WMI failed. Neither of
                        ' the last two equals a real SID, so such processes are skipped.
                        OWNER = GetProcessInfoByPID(dateCreated, Empty1, Empty2)
                        If runProcess.ProcessName = "WINWORD" And OWNER = sIDofCurUsr Then
                            runProcess.Kill()
                            Exit For
                        End If
                    End If
                Next
            Catch ex As Exception
                use_objLog.WriteToErrorLog("Error while closing MS-Word in USE perform practical Form :- " & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
            End Try
        ElseIf strSubjectCategory = "MS Excel" Then
            If blChPRFormFileOpen Then
                If practicalType = "use" Then
                    ' The workbook to close is Files\ plus strPRFileName, falling back to
                    ' testfile.xls when the question gives no file name. Example: an ITEMFILEPATH
                    ' of "Q12.xlsx" closes Files\Q12.xlsx under the application folder.
                    objMSExcl.CloseExcel(My.Application.Info.DirectoryPath & "\Files\" & IIf(strPRFileName = "", "testfile.xls", strPRFileName))
                ElseIf practicalType = "diy" Then
                    objMSExcl.CloseExcelForDIY(My.Application.Info.DirectoryPath & "\Files\" & IIf(strPRFileName = "", "testfile.xls", strPRFileName))
                End If
            End If
            ' Same owner-SID match as for Word, applied to EXCEL processes; only the first match
            ' is killed.
            Try
                Dim sIDofCurUsr As String = System.Security.Principal.WindowsIdentity.GetCurrent.User.Value
                For Each runProcess As Process In Process.GetProcesses()
                    If runProcess.ProcessName = "EXCEL" Then
                        Dim dateCreated As Integer = runProcess.Id
                        Dim OWNER As String
                        Dim Empty1 As String = ""
                        Dim Empty2 As String = ""
                        OWNER = GetProcessInfoByPID(dateCreated, Empty2, Empty1)
                        If OWNER = sIDofCurUsr Then
                            runProcess.Kill()
                            Exit For
                        End If
                    End If
                Next
            Catch ex As Exception
                use_objLog.WriteToErrorLog("Error while closing MS-Excel in USE perform practical Form :- " & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
            End Try
        ElseIf strSubjectCategory = "MS PowerPoint" Then
            ' The PowerPoint close helpers take no path, unlike the Word and Excel ones.
            If blChPRFormFileOpen Then
                If practicalType = "use" Then
                    objMSPPT.ClosePPT()
                ElseIf practicalType = "diy" Then
                    objMSPPT.ClosePPTForDIY()
                End If
            End If
            ' Same owner-SID match, applied to POWERPNT processes; only the first match is killed.
            Try
                Dim sIDofCurUsr As String = System.Security.Principal.WindowsIdentity.GetCurrent.User.Value
                For Each runProcess As Process In Process.GetProcesses
                    If runProcess.ProcessName = "POWERPNT" Then
                        Dim dateCreated As Integer = runProcess.Id
                        Dim OWNER As String
                        Dim Empty1 As String = ""
                        Dim Empty2 As String = ""
                        OWNER = GetProcessInfoByPID(dateCreated, Empty1, Empty2)
                        If OWNER = sIDofCurUsr Then
                            runProcess.Kill()
                            Exit For
                        End If
                    End If
                Next
            Catch ex As Exception
                use_objLog.WriteToErrorLog("Error while closing MS-Powerpoint in USE perform practical Form :- " & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
            End Try
        End If

        ' Hands back to the exam client with the URL built by lblExit_Click. If the form closes
        ' another way, whatever fullStatusReturnUrl last held is sent.
        ApplicationCloser.Instance.returnToExamClient(Me, fullStatusReturnUrl, False, Nothing, False)
    End Sub

    ''' <summary>
    ''' Opens the working file for the current practicalType and category, and reports whether the
    ''' attempt can go on. It returns False after logging for an unknown type or category, when
    ''' PowerPoint reports another presentation open, or on any exception. USE opens the shipped
    ''' file in place; DIY first copies it to a per-candidate path that also becomes ePortfolioPath.
    ''' Free Form is handled only for DIY, so a USE Free Form question falls into the
    ''' invalid-category branch.
    ''' </summary>
    Function PreLoadSettings() As Boolean
        Dim strModulePath As String
        Try
            If practicalType = "use" Then

                ' USE opens Files\<strPRFileName> under the application folder directly, so the
                ' candidate edits that file itself.
                strModulePath = My.Application.Info.DirectoryPath & "\Files\" & strPRFileName
                If strSubjectCategory = "MS Word" Then
                    ' The flag is raised before the open call, so FormClosing still asks the
                    ' helper to close the document if opening throws.
                    blChPRFormFileOpen = True
                    objMSWrd.OpenMSWord(strModulePath, 1)
                ElseIf strSubjectCategory = "MS Excel" Then

                    blChPRFormFileOpen = True
                    objMSExcl.OpenMSExcel(strModulePath)
                ElseIf strSubjectCategory = "MS PowerPoint" Then
                    blChPRFormFileOpen = True
                    ' OpenPPT returns "EXIT" when it won't go on. The user is told and False is
                    ' returned, which makes Load close the form. The flag is already True at this
                    ' point, so FormClosing still calls ClosePPT.
                    If objMSPPT.OpenPPT(strModulePath) = "EXIT" Then
                        MsgBox("Another power point presentation is already opened. Please save your work and close the power point presentations and try again")
                        Return False
                    End If
                Else
                    ' Any other category is unsupported for USE, Free Form included, and Load then
                    ' closes the form.
                    use_objLog.WriteToErrorLog("Function 'PreLoadSettings' :- No valid subject category found in USE", " ", "ERROR")
                    Return False
                End If
            ElseIf practicalType = "diy" Then
                Dim diySourceFilePath As String
                diySourceFilePath = My.Application.Info.DirectoryPath & "\Files\" & strPRFileName
                Dim arrMainParams As Object
                Dim arrParams() As String
                Dim paramCat As String() 'for storing job role
                Dim paramSkil As String()
                ' r_parametrs must hold at least three &-separated key=value pairs, and only the
                ' value part of each is used. The first, third and second values are joined, in
                ' that order, with csFileName. Example: "a=X&b=Y&c=Z" with csFileName "cs7" gives
                ' destFileName "X_Z_Y_cs7". Fewer pairs, or a pair without "=", throws
                ' IndexOutOfRangeException and the function returns False.
                arrMainParams = Split(r_parametrs, "&")

                paramCat = Split(CStr(arrMainParams(0)), "=")
                arrParams = Split(CStr(arrMainParams(1)), "=")
                paramSkil = Split(CStr(arrMainParams(2)), "=")

                destFileName = paramCat(1) & "_" & paramSkil(1) & "_" & arrParams(1) & "_" & csFileName

                If strSubjectCategory = "MS Word" Then

                    Dim strSrcFilePath As String = ""
                    ' The copy is named destFilePath + "diy_" + destFileName + ".docx", so
                    ' destFilePath must already end with a path separator. CopyFile overwrites an
                    ' earlier copy with the same name, so the copy always begins as the shipped
                    ' file.
                    strSrcFilePath = destFilePath & "diy_" & destFileName & ".docx"

                    'Replace the DIY source file with RP test file
                    My.Computer.FileSystem.CopyFile(diySourceFilePath, strSrcFilePath, True)
                    ' ePortfolioPath points at the copy the candidate edits, not at the shipped
                    ' file.
                    ePortfolioPath = strSrcFilePath

                    blChPRFormFileOpen = True
                    objMSWrd.OpenMSWordForDIY(strSrcFilePath, 1)

                ElseIf strSubjectCategory = "MS Excel" Then
                    Dim strSrcFilePath As String = ""
                    ' Same copy-then-open pattern as Word, with a .xlsx name; the flag is set
                    ' after the copy, so a failed copy leaves it False.
                    strSrcFilePath = destFilePath & "diy_" & destFileName & ".xlsx"
                    'Replace the DIY source file with RP test file
                    My.Computer.FileSystem.CopyFile(diySourceFilePath, strSrcFilePath, True)
                    ePortfolioPath = strSrcFilePath

                    blChPRFormFileOpen = True
                    objMSExcl.OpenMSExcelForDIY(strSrcFilePath)


                ElseIf strSubjectCategory = "MS PowerPoint" Then
                    Dim strSrcFilePath As String = ""
                    ' Here the flag is raised before the copy, so a failed copy still leads
                    ' FormClosing to call ClosePPTForDIY.
                    blChPRFormFileOpen = True
                    strSrcFilePath = destFilePath & "diy_" & destFileName & ".pptx"
                    'Replace the DIY source file with RP test file
                    My.Computer.FileSystem.CopyFile(diySourceFilePath, strSrcFilePath, True)
                    ePortfolioPath = strSrcFilePath

                    objMSPPT.OpenPPTForDIY(strSrcFilePath)
                ElseIf strSubjectCategory = "Free Form" Then
                    ' Free Form has no working file. ePortfolioPath is cleared, the desktop is
                    ' shown and the loading form hidden, and blChPRFormFileOpen stays False.
                    ePortfolioPath = ""
                    objMSWin.ShowDesktop()
                    loading.Hide()
                Else
                    use_objLog.WriteToErrorLog("Function 'PreLoadSettings in USE/DIY' :- No valid subject category found in USE", " ", "ERROR")
                    Return False
                End If
            Else
                ' Reached when practicalType is neither "use" nor "diy".
                use_objLog.WriteToErrorLog("Function 'PreLoadSettings in USE/DIY' :- No valid application Type found to launch", " ", "ERROR")
                Return False
            End If

            ' Success resets the cursor here, and Load resets it again after the footer is shown.
            Me.Cursor = Cursors.Default
            Return True
        Catch ex As Exception
            use_objLog.WriteToErrorLog("Function 'PreLoadSettings' in USE/DIY :-" & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
            Return False
        End Try
    End Function
    'The below function is to find the logged in user
    Function GetProcessInfoByPID(ByVal PID As Integer, ByRef User As String, ByRef Domain As String) As String
        ' Looks the process up through WMI Win32_Process by PID and returns the owner's SID from
        ' GetOwnerSid. The owner's user and domain names from GetOwner are passed back through the
        ' ByRef arguments. It returns "No ID FOUND" when no process has that PID, and the SID
        ' gathered so far, normally an empty string, if WMI throws; the error is logged.
        User = String.Empty
        Domain = String.Empty
        Dim sidString As String = String.Empty
        Try
            Dim processQuery = New ObjectQuery("Select * from Win32_Process Where ProcessID = '" & PID.ToString & "'")
            Dim processSearch = New ManagementObjectSearcher(processQuery)
            If processSearch.[Get].Count = 0 Then
                Return "No ID FOUND"
            End If
            For Each processItem As ManagementObject In processSearch.[Get]()
                ' GetOwner copies its output values back into the passed array, with the user name
                ' in element 0 and the domain in element 1.
                Dim owner = New String(2) {}
                processItem.InvokeMethod("GetOwner", CType(owner, Object()))
                processItem("Name").ToString()
                User = owner(0)
                Domain = owner(1)
                If User = String.Empty Then
                    User = String.Empty
                End If
                If Domain = String.Empty Then
                    Domain = String.Empty
                End If
                ' GetOwnerSid writes the SID string into element 0. Only the first matching
                ' process is examined before the function returns.
                Dim sid = New String(1) {}
                processItem.InvokeMethod("GetOwnerSid", CType(sid, Object()))
                sidString = sid(0)
                Return sidString
            Next
        Catch e As Exception
            use_objLog.WriteToErrorLog("Function 'GetProcessInfoByPID' in USE :-" & Environment.NewLine & e.Message, e.StackTrace, "ERROR")
            Return sidString
        End Try
        Return sidString
    End Function

    ''' <summary>
    ''' Returns the name of the user that owns the given process, read through WMI GetOwner. It
    ''' returns Nothing when no process has that ID or when GetOwner throws. The query and count run
    ''' outside the Try, so errors there reach the caller.
    ''' </summary>
    Private Function GetProcessUserName(ByVal Process As Process) As String
        Dim processQuery = New ObjectQuery("Select * from Win32_Process Where ProcessID = '" & Process.Id & "'")
        Dim processSearch = New ManagementObjectSearcher(processQuery)
        If processSearch.[Get].Count = 0 Then Return Nothing
        Try
            For Each processItem As ManagementObject In processSearch.[Get]()
                Dim owner = New String(1) {}
                processItem.InvokeMethod("GetOwner", CType(owner, Object()))
                Return owner(0)
            Next
        Catch ex As Exception
            use_objLog.WriteToErrorLog("Function 'GetProcessUserName' in USE :-" & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Opens Path in a new explorer process, after recording which explorer processes already
    ''' exist. CloseFolder can then terminate every explorer started after that snapshot.
    ''' </summary>
    Private Sub OpenFolder(Path As String) 'Opens a folder
        Try
            'Setting the registry key value to display the full path in the explorer's title bar
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\CabinetState", "FullPathAddress", 0)
            'Setting the registry key value to open explorer in a seperate process
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced", "SeparateProcess", 1)

            ' The PIDs of all running EXPLORER.EXE processes are joined as "pid~pid~" and split
            ' back into arrProcIDs after the trailing "~" is dropped. Example: PIDs 1234 and 5678
            ' give "1234~5678~", then ["1234","5678"]. With none running, the array holds the
            ' single entry "0".
            Dim str As String = ""
            Dim objWMIService As ManagementObjectSearcher
            Dim objWMIQuery As SelectQuery
            objWMIQuery = New SelectQuery("SELECT * FROM Win32_Process WHERE Name = 'EXPLORER.EXE'")
            objWMIService = New ManagementObjectSearcher(objWMIQuery)
            For Each objItem As ManagementObject In objWMIService.[Get]
                str = str & objItem("ProcessId").ToString().ToLower().Trim() & "~"
            Next objItem
            If str.Length > 1 Then
                arrProcIDs = Strings.Split(Strings.Mid(str, 1, str.ToString.Length - 1), "~")
            Else
                arrProcIDs = New String(0) {}
                arrProcIDs(0) = "0"
            End If
            ' Win32_Process.Create launches explorer rooted at Path, and the processId it returns
            ' is stored in HTProcess. A PID already in the table makes Hashtable.Add throw, which
            ' ends in the Catch.
            Dim objClassInstance As ManagementClass
            Dim objMethodParams As ManagementBaseObject
            Dim objMethodOutParams As ManagementBaseObject
            objClassInstance = New ManagementClass("Win32_Process")
            objMethodParams = objClassInstance.GetMethodParameters("Create")
            objMethodParams("CommandLine") = "explorer.exe /e, /root, " & Path
            objMethodOutParams = objClassInstance.InvokeMethod("Create", objMethodParams, Nothing)
            HTProcess.Add(objMethodOutParams.Item("processId").ToString(), objMethodOutParams.Item("processId").ToString())
        Catch ex As Exception
            ' Any failure marks the question for reloading, adds one to the reload count and
            ' closes the form.
            use_objLog.WriteToErrorLog("Function 'OpenFolder' in USE :-" & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
            blReloadPracticalQuestion = True
            intCountReloadPRQuestions += 1
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Terminates every EXPLORER.EXE whose PID is not in the arrProcIDs snapshot taken by
    ''' OpenFolder, so OpenFolder must run first. While arrProcIDs is still Nothing, Array.IndexOf
    ''' throws and the Catch closes the form. The check sits inside the loop over HTProcess, so
    ''' nothing is terminated while that table is empty.
    ''' </summary>
    Private Sub CloseFolder()
        Try
            Dim objWMIService As ManagementObjectSearcher
            Dim objWMIQuery As SelectQuery
            objWMIQuery = New SelectQuery("SELECT * FROM Win32_Process WHERE Name = 'EXPLORER.EXE'")
            objWMIService = New ManagementObjectSearcher(objWMIQuery)
            For Each objItem As ManagementObject In objWMIService.[Get]
                Dim User = New String(1) {}
                objItem.InvokeMethod("GetOwner", CType(User, Object()))
                Dim str As String = ""
                For Each de As DictionaryEntry In HTProcess
                    str = de.Value.ToString()
                    If objItem("Name").ToString().ToUpper() = "EXPLORER.EXE" Then
                        ' PIDs are compared as lower-cased, trimmed strings, the same form in
                        ' which OpenFolder stored them.
                        If Array.IndexOf(arrProcIDs, objItem("ProcessId").ToString().ToLower().Trim()) < 0 Then
                            objItem.InvokeMethod("Terminate", Nothing)
                        End If
                    End If
                Next
            Next objItem
        Catch e As Exception
            use_objLog.WriteToErrorLog("Function 'CloseFolder' in USE :-" & Environment.NewLine & e.Message, e.StackTrace, "ERROR")
            Me.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Grades the current skill step against the open Word document. It returns False at once when
    ''' Word has no active document. Otherwise it walks the step's answer rows in ANSWER_CODE order,
    ''' builds each row's parameter string, calls the objMSWrd method named by the row's function
    ''' and compares the result with Answer_Value. The first failing row stops the walk. Rows whose
    ''' FUNCTION_CODE is missing from Tables(1), or whose function name has no branch, leave the
    ''' result True. Errors are shown, logged and rethrown.
    ''' </summary>
    Public Function CheckMSWord() As Boolean
        Try
            Dim strParameterValue As String = ""
            If interop_MSWord.ActiveDocument Is Nothing Then 'Check if MS-Word file is open in 'use perform practical form'
                blAnswerStatus = False
                Return blAnswerStatus
            Else
                blAnswerStatus = True
            End If

            ' Tables of useDataset used here: 1 holds functions by FUNCTION_CODE, 2 each
            ' function's parameters, 3 the answer rows per STEPID, and 4 the parameter values for
            ' each answer.
            With useDataset
                Dim dtFunctionInfo As Data.DataTable, dvFunctionInfo As Data.DataView, dtFunctionParamInfo As Data.DataTable
                Dim dvSortedFunctionParamInfo As Data.DataView, dvParamValueInfo As Data.DataView, dtParamValueInfo As Data.DataTable

                ' The step is checked only when the header table has a row; with no rows the
                ' result stays True.
                If .Tables(0).Rows.Count > 0 Then
                    Dim dtStepInfo As Data.DataTable = .Tables(3)
                    ' The answer rows are copied into a clone whose ANSWER_CODE column is Int32,
                    ' so the sort below is numeric. Codes 1, 2 and 10 come out as 1, 2, 10 rather
                    ' than the text order 1, 10, 2.
                    Dim dtClone As Data.DataTable = dtStepInfo.Clone()
                    dtClone.Columns("ANSWER_CODE").DataType = Type.GetType("System.Int32")
                    For Each drStep As Data.DataRow In dtStepInfo.Rows
                        dtClone.ImportRow(drStep)
                    Next
                    dtStepInfo.Dispose()
                    dtStepInfo = dtClone
                    dtClone.Dispose()
                    'Here we will pick each step
                    Dim dvStepInfo As Data.DataView = dtStepInfo.DefaultView
                    ' Only the rows of currentSkillStep are kept, and they are copied into a new
                    ' table in ANSWER_CODE order; intRow indexes that table.
                    dvStepInfo.RowFilter = "STEPID=" & currentSkillStep.ToString()
                    dvStepInfo.Sort = "ANSWER_CODE"
                    dtStepInfo = dvStepInfo.ToTable()
                    For intRow As Integer = 0 To dtStepInfo.Rows.Count - 1

                        strParameterValue = ""
                        dtFunctionInfo = .Tables(1)
                        dvFunctionInfo = dtFunctionInfo.AsDataView
                        ' The filter text is built by concatenation, so FUNCTION_CODE must be
                        ' numeric; other text makes the filter expression invalid and throws into
                        ' the Catch.
                        dvFunctionInfo.RowFilter = "FUNCTION_CODE=" + dtStepInfo.Rows(intRow).Item("FUNCTION_CODE")

                        If dvFunctionInfo.Count > 0 Then

                            dtFunctionParamInfo = .Tables(2)
                            ' The parameter rows are retyped the same way, so they sort
                            ' numerically by SERIALNO and then by PARAMETER_CODE.
                            dtClone = dtFunctionParamInfo.Clone()
                            dtClone.Columns("SERIALNO").DataType = Type.GetType("System.Int32")
                            dtClone.Columns("PARAMETER_CODE").DataType = Type.GetType("System.Int32")
                            For Each drFunction As Data.DataRow In dtFunctionParamInfo.Rows
                                dtClone.ImportRow(drFunction)
                            Next
                            dtFunctionParamInfo.Dispose()
                            dtFunctionParamInfo = dtClone
                            dtClone.Dispose()

                            dvSortedFunctionParamInfo = dtFunctionParamInfo.AsDataView
                            dvSortedFunctionParamInfo.RowFilter = "FUNCTION_CODE=" + dvFunctionInfo(0)("FUNCTION_CODE")
                            dvSortedFunctionParamInfo.Sort = "SERIALNO, PARAMETER_CODE"

                            ' For each parameter of the function, the value for this answer row is
                            ' looked up by FUNCTION_CODE, FKITEMLANGUAGEID, ANSWER_CODE and
                            ' PARAMETER_CODE. Values found are joined with commas in parameter
                            ' order. A parameter without a value is skipped, so later values move
                            ' up one place. Example: values "Calibri" and "12" give "Calibri,12".
                            For indx As Integer = 0 To dvSortedFunctionParamInfo.Count - 1

                                dtParamValueInfo = .Tables(4)

                                dvParamValueInfo = dtParamValueInfo.AsDataView()
                                dvParamValueInfo.RowFilter = "FUNCTION_CODE=" + dtStepInfo.Rows(intRow).Item("FUNCTION_CODE") + " and FKITEMLANGUAGEID=" + dtStepInfo.Rows(intRow).Item("FKITEMLANGUAGEID") + " and ANSWER_CODE=" + dtStepInfo.Rows(intRow).Item("ANSWER_CODE").ToString() + " and PARAMETER_CODE=" + dvSortedFunctionParamInfo(indx).Item("PARAMETER_CODE").ToString()

                                If dvParamValueInfo.Count > 0 Then
                                    ' Only the first matching value row is used for each
                                    ' parameter.
                                    strParameterValue = IIf(strParameterValue = "", dvParamValueInfo(0)("PARAMETER_VALUE"), strParameterValue & "," & dvParamValueInfo(0)("PARAMETER_VALUE"))
                                End If
                            Next

                            ' Each branch calls the objMSWrd method with the same or a closely
                            ' matching name. A DBNull Answer_Value is replaced by 0, or by an
                            ' empty string in a few branches, before the comparison. The
                            ' comparison uses Visual Basic late-bound rules, so stored text is
                            ' converted to match the type the helper returns where needed.
                            If dvFunctionInfo(0).Item("Function_Name") = "TotalPages" Then
                                ' TotalPages passes only when the stored page count equals the
                                ' page count the helper reports; with no stored value the helper
                                ' must report 0.
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.TotalPages() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "PaperOrientation" Then
                                ' The helper's orientation value is turned into text with ToString
                                ' before the comparison.
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.PaperOrientation().ToString() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsShapeRotated" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.IsShapeRotated() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsOpacityAdjusted" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.IsOpacityAdjusted() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "ShapeColorBrightness" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.ShapeGradientStopsBrightness() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "ShapeBringToFront" Then
                                ' Branches that pass strParameterValue hand the joined parameter
                                ' string from above to the helper unparsed; this one also passes 0
                                ' as a second argument.
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.ShapeBringToFront(strParameterValue, 0) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "PaperHeight" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) = objMSWrd.PaperHeight().ToString() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "PaperWidth" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) = objMSWrd.PaperWidth().ToString() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsLeftMargin" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) = objMSWrd.LeftMargin() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsRightMargin" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) = objMSWrd.RightMargin() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsTopMargin" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) = objMSWrd.TopMargin() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsBottomMargin" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) = objMSWrd.BottomMargin() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "RemoveShapeOutline" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.RemoveShapeOutline() Then
                                    blAnswerStatus = False
                                End If

                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsSymbolAdded" Then
                                ' IsSymbolAdded gets the joined parameter string as its only
                                ' argument.
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.IsSymbolAdded(strParameterValue) Then
                                    blAnswerStatus = False
                                End If

                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "TextBoxTextBold" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.TextBoxTextBold() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "TextBoxTextItalic" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.TextBoxTextItalic() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "RemoveTextBoxOutline" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.RemoveTextBoxOutline() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsImageInserted" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.IsImageInserted() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsImageLayoutChanged" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.IsImageLayoutChanged() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsTextInserted" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, CInt(dtStepInfo.Rows(intRow).Item("Answer_Value"))) = objMSWrd.IsTextInserted() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "ShapeInsertCount" Then
                                ' ShapeInsertCount acts as a minimum: the step fails only when the
                                ' stored count is greater than the number of shapes the helper
                                ' reports. Example: a stored 3 passes with 3 or 4 shapes and fails
                                ' with 2.
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, CInt(dtStepInfo.Rows(intRow).Item("Answer_Value"))) > objMSWrd.ShapeInsertCount() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "AlignJustify" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.AlignJustify() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsBulletsInDoc" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.IsBulletsInDoc() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "BoxBorders" Then
                                ' BoxBorders also takes the parameter string, so the border
                                ' details come from Tables(4) rather than from Answer_Value.
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.BoxBorders(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "BorderColor" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) = objMSWrd.BorderColor().ToString() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "PageBgColor" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) = objMSWrd.PageBgColor().ToString() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "DocumentFontName" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) = objMSWrd.DocumentFontName() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "documenttextcolor" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) = objMSWrd.documenttextcolor().ToString() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "DocumentFontSize" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) = objMSWrd.DocumentFontSize().ToString() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "AlignCenter" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.AlignCenter() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsDocTextBold" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.IsDocTextBold() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsDocTextUnderLine" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.IsDocTextUnderLine() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "insertfooter" Then
                                If dtStepInfo.Rows(intRow).Item("Answer_Value") = objMSWrd.insertfooter() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "PageBgTexture" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.PageBgTexture() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "ShapeText" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.ShapeText() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsShapesGrouped" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.IsShapesGrouped() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsShapeInHeader" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.IsShapeInHeader() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsTextInHeader" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.IsTextInHeader() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "GetFontWeightOfHeader" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.GetFontWeightOfHeader() Then
                                    blAnswerStatus = False
                                End If

                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsFonSizeChangedOfHeader" Then
                                ' IsFonSizeChangedOfHeader receives the joined parameters, for
                                ' example "14" or "14,Bold", exactly as built above.
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.IsFonSizeChangedOfHeader(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "ISWaterMarkInserted" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.ISWaterMarkInserted() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsTextBoxInserted" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.IsTextBoxInserted() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "TextBoxFillRemoved" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.TextBoxFillRemoved() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "TextBoxText" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.TextBoxText() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "TextBoxTextFontSize" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) = objMSWrd.TextBoxTextFontSize(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "TextBoxTextFontName" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) = objMSWrd.TextBoxTextFontName(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "TextBoxTextColor" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) = objMSWrd.TextBoxTextColor(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "TextBoxTextAlign" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) = objMSWrd.TextBoxTextAlign() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsExcelImported" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.IsExcelImported() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsCoverPage" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.IsCoverPage() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "GetPageBgColor" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) = objMSWrd.GetPageBgColor() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "insertheader" Then
                                If dtStepInfo.Rows(intRow).Item("Answer_Value") = objMSWrd.insertheader() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsShapeInFooter" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.IsShapeInFooter() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "DocMode" Then
                                ' DocMode and CheckShapeType pass the parameter string and fail on
                                ' any difference from the stored value.
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.DocMode(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "CheckShapeType" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.CheckShapeType(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "TableContent" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.TableContent() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "TableTextFontSize" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.TableTextFontSize() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "TableTextColor" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.TableTextColor() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "TableBkColor" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.TableBkColor() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "checkMailWizardStatus" Then
                                ' checkMailWizardStatus acts as a minimum: it fails only when the
                                ' stored value is greater than getMailWizardStatus. previewLetters
                                ' calls the same helper but needs an exact match. Example: a
                                ' stored 4 passes here when the helper reports 5, but fails
                                ' previewLetters.
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) > objMSWrd.getMailWizardStatus() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "previewLetters" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.getMailWizardStatus() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "ListofRecipients" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.ListofRecipients() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "ListofAddressBlock" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.ListofAddressBlock() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "ISShapeFill" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.ISShapeFill(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsTableInserted" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.IsTableInserted() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "RemoveAllTablesBorder" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.RemoveAllTablesBorder() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "CheckTablesBorderColor" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.CheckTablesBorderColor() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "CheckTablesBorder" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.CheckTablesBorder() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "isTableTextBold" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.isTableTextBold() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "AlignRight" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.AlignRight() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsDocTextItalic" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.IsDocTextItalic() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "ISTextBoxFill" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.ISTextBoxFill(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsShapesGrouped" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), 0, dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSWrd.IsShapesGrouped() Then
                                    blAnswerStatus = False
                                End If
                            End If

                            ' The first failing row ends the walk, so later rows of the step are
                            ' not checked and the helpers behind them are not called.
                            If blAnswerStatus = False Then
                                Exit For
                            End If

                        End If

                    Next

                    ' Each view and table used in the walk is disposed if it was set; rows with no
                    ' matching function leave some of them unset.
                    If dvParamValueInfo IsNot Nothing Then dvParamValueInfo.Dispose()
                    If dtParamValueInfo IsNot Nothing Then dtParamValueInfo.Dispose()
                    If dvFunctionInfo IsNot Nothing Then dvFunctionInfo.Dispose()
                    If dtFunctionInfo IsNot Nothing Then dtFunctionInfo.Dispose()
                    If dvSortedFunctionParamInfo IsNot Nothing Then dvSortedFunctionParamInfo.Dispose()
                    If dtFunctionParamInfo IsNot Nothing Then dtFunctionParamInfo.Dispose()
                    If dtStepInfo IsNot Nothing Then dtStepInfo.Dispose()

                End If

                .Dispose()

            End With
            ' True means every row of the step that matched a function passed.
            Return blAnswerStatus
        Catch ex As Exception
            ' Errors are shown and logged, then rethrown, so the caller sees the exception as
            ' well.
            MessageBox.Show(ex.Message, "Programm Error Message!!!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            use_objLog.WriteToErrorLog("Function 'CheckMSWord' in USE:- " & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Grades the current skill step against the workbook open in Excel, in the same way as
    ''' CheckMSWord. It walks the answer rows of currentSkillStep in numeric ANSWER_CODE order,
    ''' builds a comma-joined parameter string per row, makes one objMSExcl call per function name
    ''' and stops at the first failure. It returns False at once when Excel has no workbook open.
    ''' Most branches lower-case the stored Answer_Value before comparing.
    ''' </summary>
    Public Function CheckMSExcel() As Boolean
        Try
            Dim strParameterValue As String = ""
            ' No open workbook counts as a failed step, and useDataset is not read.
            If interop_MSExcel.Workbooks.Count = 0 Then 'Check if MS-Excel file is open in 'use perform practical form'
                blAnswerStatus = False
                Return blAnswerStatus
            End If
            With useDataset
                Dim dtFunctionInfo As Data.DataTable, dvFunctionInfo As Data.DataView, dtFunctionParamInfo As Data.DataTable
                Dim dvSortedFunctionParamInfo As Data.DataView, dvParamValueInfo As Data.DataView, dtParamValueInfo As Data.DataTable
                ' The result starts True; only a branch that finds a mismatch sets it to False.
                blAnswerStatus = True
                If .Tables(0).Rows.Count > 0 Then
                    Dim dtStepInfo As Data.DataTable = .Tables(3)
                    Dim dtClone As Data.DataTable = dtStepInfo.Clone()
                    dtClone.Columns("ANSWER_CODE").DataType = Type.GetType("System.Int32")
                    For Each drStep As Data.DataRow In dtStepInfo.Rows
                        dtClone.ImportRow(drStep)
                    Next
                    dtStepInfo.Dispose()
                    dtStepInfo = dtClone
                    dtClone.Dispose()
                    'Here we will pick each step
                    Dim dvStepInfo As Data.DataView = dtStepInfo.DefaultView
                    dvStepInfo.RowFilter = "STEPID=" & currentSkillStep.ToString()
                    dvStepInfo.Sort = "ANSWER_CODE"
                    ' Same numeric ANSWER_CODE ordering as in CheckMSWord, limited to
                    ' currentSkillStep.
                    dtStepInfo = dvStepInfo.ToTable()
                    For intRow As Integer = 0 To dtStepInfo.Rows.Count - 1

                        strParameterValue = ""
                        dtFunctionInfo = .Tables(1)
                        dvFunctionInfo = dtFunctionInfo.AsDataView
                        dvFunctionInfo.RowFilter = "FUNCTION_CODE=" + dtStepInfo.Rows(intRow).Item("FUNCTION_CODE")

                        If dvFunctionInfo.Count > 0 Then

                            dtFunctionParamInfo = .Tables(2)
                            dtClone = dtFunctionParamInfo.Clone()
                            dtClone.Columns("SERIALNO").DataType = Type.GetType("System.Int32")
                            dtClone.Columns("PARAMETER_CODE").DataType = Type.GetType("System.Int32")
                            For Each drFunction As Data.DataRow In dtFunctionParamInfo.Rows
                                dtClone.ImportRow(drFunction)
                            Next
                            dtFunctionParamInfo.Dispose()
                            dtFunctionParamInfo = dtClone
                            dtClone.Dispose()

                            dvSortedFunctionParamInfo = dtFunctionParamInfo.AsDataView
                            dvSortedFunctionParamInfo.RowFilter = "FUNCTION_CODE=" + dvFunctionInfo(0)("FUNCTION_CODE")
                            dvSortedFunctionParamInfo.Sort = "SERIALNO, PARAMETER_CODE"

                            For indx As Integer = 0 To dvSortedFunctionParamInfo.Count - 1

                                dtParamValueInfo = .Tables(4)

                                dvParamValueInfo = dtParamValueInfo.AsDataView()
                                ' Same lookup and comma-joining of parameter values as in
                                ' CheckMSWord; several branches below parse this string.
                                dvParamValueInfo.RowFilter = "FUNCTION_CODE=" + dtStepInfo.Rows(intRow).Item("FUNCTION_CODE") + " and FKITEMLANGUAGEID=" + dtStepInfo.Rows(intRow).Item("FKITEMLANGUAGEID") + " and ANSWER_CODE=" + dtStepInfo.Rows(intRow).Item("ANSWER_CODE").ToString() + " and PARAMETER_CODE=" + dvSortedFunctionParamInfo(indx).Item("PARAMETER_CODE").ToString()

                                If dvParamValueInfo.Count > 0 Then
                                    strParameterValue = IIf(strParameterValue = "", dvParamValueInfo(0)("PARAMETER_VALUE"), strParameterValue & "," & dvParamValueInfo(0)("PARAMETER_VALUE"))
                                End If
                            Next
                            ' GetCellcontent is compared case-insensitively, with both sides
                            ' lowered. Example: a stored "Total" matches a cell that reads
                            ' "TOTAL".
                            If dvFunctionInfo(0).Item("Function_Name") = "GetCellcontent" Then
                                If LCase(IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value"))) <> LCase(objMSExcl.GetCellcontent()) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsTextEntered" Then
                                ' From here on most branches lower only the stored value, so the
                                ' helper's result is compared with lower-case text under
                                ' late-bound rules.
                                If LCase(IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value"))) <> objMSExcl.IsTextEntered() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsFontSizeChanged" Then
                                ' IsFontSizeChanged needs the parameter string to be a single
                                ' integer. "12" works, while "12,14" or an empty string makes
                                ' Integer.Parse throw, which ends in the Catch and is rethrown.
                                If LCase(IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value"))) <> objMSExcl.IsFontSizeChanged(Integer.Parse(strParameterValue)) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsFontColorChanged" Then
                                ' IsFontColorChanged and IsFontNameChanged receive the joined
                                ' parameter string unparsed.
                                If LCase(IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value"))) <> objMSExcl.IsFontColorChanged(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsFontNameChanged" Then
                                If LCase(IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value"))) <> objMSExcl.IsFontNameChanged(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsRowHeightChanged" Then
                                ' IsRowHeightChanged converts the parameter with CInt and
                                ' IsColumnWidthChanged with CDbl, both under the current culture.
                                ' CInt rounds, so "15.5" becomes 16.
                                If LCase(IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value"))) <> objMSExcl.IsRowHeightChanged(CInt(strParameterValue)) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsColumnWidthChanged" Then
                                If LCase(IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value"))) <> objMSExcl.IsColumnWidthChanged(CDbl(strParameterValue)) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsCellMergedAndCenter" Then
                                If LCase(IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value"))) <> objMSExcl.IsCellMergedAndCenter() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsTextAlignedCenter" Then
                                If LCase(IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value"))) <> objMSExcl.IsTextAlignedCenter() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsCellBordered" Then
                                If LCase(IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value"))) <> objMSExcl.IsCellBordered() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "BorderColorChanged" Then
                                If LCase(IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value"))) <> objMSExcl.BorderColorChanged() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsShapeInserted" Then
                                If LCase(IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value"))) <> objMSExcl.IsShapeInserted() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsShapeOutLineRemoved" Then
                                If LCase(IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value"))) <> objMSExcl.IsShapeOutLineRemoved() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsCellShadingApplied" Then
                                If LCase(IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value"))) <> objMSExcl.IsCellShadingApplied() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsPictureInserted" Then
                                If LCase(IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value"))) <> objMSExcl.IsPictureInserted() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsPictureEffectInserted" Then
                                ' The joined parameter string is passed unparsed to
                                ' IsPictureEffectInserted.
                                If LCase(IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value"))) <> objMSExcl.IsPictureEffectInserted(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "SheetsCount" Then
                                If LCase(IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value"))) = objMSExcl.SheetsCount() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsDateInserted" Then
                                If LCase(IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value"))) <> objMSExcl.IsDateInserted() Then
                                    blAnswerStatus = False
                                End If
                                ' Runs whether or not the date check passed. It records the
                                ' cell-format count for an IsCellFormatApplied step later in this
                                ' call or in a later call.
                                previousCellFormatCount = objMSExcl.IsCellFormatApplied()
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsSheetRenamed" Then
                                If LCase(IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value"))) <> objMSExcl.IsSheetRenamed() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsCellFormatApplied" Then
                                ' IsCellFormatApplied ignores Answer_Value and passes only when
                                ' the format count has grown since the IsDateInserted check.
                                ' Example: a recorded 3 passes at 5 and fails at 3.
                                If objMSExcl.IsCellFormatApplied() <= previousCellFormatCount Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsFormulaeUsed" Then
                                If LCase(IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value"))) <> objMSExcl.IsFormulaeUsed() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "ISConditionalFormatttingInserted" Then
                                If LCase(IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value"))) <> objMSExcl.ISConditionalFormatttingInserted() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "ChartType" Then
                                ' ChartType compares the lowered stored value with the helper's
                                ' result directly, without lowering the result.
                                If LCase(IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value"))) <> objMSExcl.ChartType() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "ChartStyle" Then
                                If LCase(IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value"))) = objMSExcl.ChartStyle() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "ChartTitle" Then
                                If LCase(IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value"))) = LCase(objMSExcl.ChartTitle()) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "ChartLegend" Then
                                If LCase(IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value"))) = objMSExcl.ChartLegend() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsHyperLinkExists" Then
                                If LCase(IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value"))) <> objMSExcl.IsHyperLinkExists() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "DisplayGridlines" Then
                                If LCase(IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value"))) <> objMSExcl.DisplayGridlines() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "ISListDataValidationInserted" Then
                                If LCase(IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value"))) <> objMSExcl.ISListDataValidationInserted() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "SheetTabColor" Then
                                If dtStepInfo.Rows(intRow).Item("Answer_Value") = objMSExcl.SheetTabColor() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "PageSize" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) = objMSExcl.PageSize() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsTextWrapped" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSExcl.IsTextWrapped() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsTextBold" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSExcl.IsTextBold() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "CheckShapeStyle" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSExcl.CheckShapeStyle() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsShapeEffectInserted" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSExcl.IsShapeEffectInserted(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "CheckPictureBorder" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSExcl.CheckPictureBorder() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsWordArtInserted" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSExcl.IsWordArtInserted() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsGroupCreated" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSExcl.IsGroupCreated() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsTextBoxInserted" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSExcl.IsTextBoxInserted() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsTextBoxHavingText" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSExcl.IsTextBoxHavingText() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsTextFontChanged" Then
                                ' IsTextFontChanged and IsTextFontSizeChanged pass the joined
                                ' parameter string; these later branches compare without lowering
                                ' the stored value.
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSExcl.IsTextFontChanged(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsTextFontSizeChanged" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSExcl.IsTextFontSizeChanged(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsTextAlignCentered" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSExcl.IsTextAlignCentered() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "RemoveTextBoxFill" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSExcl.RemoveTextBoxFill() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsTextBoxOutLineRemoved" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSExcl.IsTextBoxOutLineRemoved() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "TextBoxTextBold" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSExcl.TextBoxTextBold() Then
                                    blAnswerStatus = False
                                End If
                            End If

                            ' The first failing row ends the walk, as in CheckMSWord.
                            If blAnswerStatus = False Then
                                Exit For
                            End If

                        End If

                    Next

                    If dvParamValueInfo IsNot Nothing Then dvParamValueInfo.Dispose()
                    If dtParamValueInfo IsNot Nothing Then dtParamValueInfo.Dispose()
                    If dvFunctionInfo IsNot Nothing Then dvFunctionInfo.Dispose()
                    If dtFunctionInfo IsNot Nothing Then dtFunctionInfo.Dispose()
                    If dvSortedFunctionParamInfo IsNot Nothing Then dvSortedFunctionParamInfo.Dispose()
                    If dtFunctionParamInfo IsNot Nothing Then dtFunctionParamInfo.Dispose()
                    If dtStepInfo IsNot Nothing Then dtStepInfo.Dispose()

                End If

                .Dispose()

            End With
            ' True means every row of the step that matched a function passed.
            Return blAnswerStatus
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Programm Error Message!!!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            use_objLog.WriteToErrorLog("Function 'CheckMSExcel' in USE :- " & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Grades the current skill step against the open PowerPoint presentations, with the same table
    ''' walk as the Word and Excel checks and one objMSPPT call per function name. It returns False
    ''' when no presentation is open. Here Tables(1) is read once before the loop, and the function
    ''' view is rebuilt from it for every row and disposed after that row.
    ''' </summary>
    Public Function CheckMSPowerPoint() As Boolean
        Try
            Dim strParameterValue As String = ""
            If interop_MSPowerPoint.Presentations.Count = 0 Then
                blAnswerStatus = False
                Return blAnswerStatus
            End If
            ' The result starts True; a branch with a mismatch sets it to False and ends the walk.
            blAnswerStatus = True
            With useDataset
                If .Tables(0).Rows.Count > 0 Then
                    Dim dtStepInfo As Data.DataTable = .Tables(3)
                    Dim dvParamValueInfo As Data.DataView, dvFunctionInfo As Data.DataView
                    Dim dtFunctionInfo As Data.DataTable, dtFunctionParamInfo As Data.DataTable
                    Dim dvSortedFunctionParamInfo As Data.DataView
                    Dim dtParamValueInfo As Data.DataTable
                    Dim dtClone As Data.DataTable = dtStepInfo.Clone()
                    dtClone.Columns("ANSWER_CODE").DataType = Type.GetType("System.Int32")
                    For Each drStep As Data.DataRow In dtStepInfo.Rows
                        dtClone.ImportRow(drStep)
                    Next
                    dtStepInfo.Dispose()
                    dtStepInfo = dtClone
                    dtClone.Dispose()
                    'Here we will pick each step
                    Dim dvStepInfo As Data.DataView = dtStepInfo.DefaultView
                    dvStepInfo.RowFilter = "STEPID=" & currentSkillStep.ToString()
                    dvStepInfo.Sort = "ANSWER_CODE"
                    ' The rows of currentSkillStep are put in numeric ANSWER_CODE order, as in the
                    ' other checks.
                    dtStepInfo = dvStepInfo.ToTable()
                    dtFunctionInfo = .Tables(1)
                    For intRow As Integer = 0 To dtStepInfo.Rows.Count - 1
                        strParameterValue = ""
                        dvFunctionInfo = dtFunctionInfo.AsDataView
                        dvFunctionInfo.RowFilter = "FUNCTION_CODE=" + dtStepInfo.Rows(intRow).Item("FUNCTION_CODE")
                        If dvFunctionInfo.Count > 0 Then

                            dtFunctionParamInfo = .Tables(2)
                            dtClone = dtFunctionParamInfo.Clone()
                            dtClone.Columns("SERIALNO").DataType = Type.GetType("System.Int32")
                            dtClone.Columns("PARAMETER_CODE").DataType = Type.GetType("System.Int32")
                            For Each drFunction As Data.DataRow In dtFunctionParamInfo.Rows
                                dtClone.ImportRow(drFunction)
                            Next
                            dtFunctionParamInfo.Dispose()
                            dtFunctionParamInfo = dtClone
                            dtClone.Dispose()

                            dvSortedFunctionParamInfo = dtFunctionParamInfo.AsDataView
                            dvSortedFunctionParamInfo.RowFilter = "FUNCTION_CODE=" + dvFunctionInfo(0)("FUNCTION_CODE")
                            dvSortedFunctionParamInfo.Sort = "SERIALNO, PARAMETER_CODE"
                            ' Tables(4) is taken once per matched row, and a fresh view over it is
                            ' filtered for each parameter.
                            dtParamValueInfo = .Tables(4)

                            For indx As Integer = 0 To dvSortedFunctionParamInfo.Count - 1
                                dvParamValueInfo = dtParamValueInfo.AsDataView
                                dvParamValueInfo.RowFilter = "FUNCTION_CODE=" + dtStepInfo.Rows(intRow).Item("FUNCTION_CODE") + " and FKITEMLANGUAGEID=" + dtStepInfo.Rows(intRow).Item("FKITEMLANGUAGEID") + " and ANSWER_CODE=" + dtStepInfo.Rows(intRow).Item("ANSWER_CODE").ToString() + " and PARAMETER_CODE=" + dvSortedFunctionParamInfo(indx).Item("PARAMETER_CODE").ToString()
                                If dvParamValueInfo.Count > 0 Then
                                    strParameterValue = IIf(strParameterValue = "", dvParamValueInfo(0)("PARAMETER_VALUE"), strParameterValue & "," & dvParamValueInfo(0)("PARAMETER_VALUE"))
                                End If
                            Next

                            ' Most branches here replace a DBNull Answer_Value with an empty
                            ' string and fail on any difference from the helper's result.
                            If dvFunctionInfo(0).Item("Function_Name") = "ViewMode" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.ViewMode() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsSlideSizeChanged" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) = objMSPPT.IsSlideSizeChanged().ToString() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsSlideShapeInserted" Then
                                ' Shape checks such as IsSlideShapeInserted and
                                ' IsShapeFlipVertical receive the joined parameter string.
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.IsSlideShapeInserted(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsShapeFlipVertical" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.IsShapeFlipVertical(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsSlideNoShapeFill" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.IsSlideNoShapeFill(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "RemoveShapeOutline" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.RemoveShapeOutline(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsImageInserted" Then
                                ' IsImageInserted passes the parameter string, while the
                                ' ImageInserted branch calls the same helper with no argument.
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.IsImageInserted(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "ImageInserted" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.IsImageInserted() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsTextBoxTextInserted" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.IsTextBoxTextInserted(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "TextBoxTextAlignmentCenter" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.TextBoxTextAlignmentCenter(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "SlideTextBoxTextColor" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.SlideTextBoxTextColor(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "SlideTextBoxFontSize" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.SlideTextBoxFontSize(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "SlideTextBoxFontFamily" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.SlideTextBoxFontFamily(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "TotalPages" Then
                                ' TotalPages passes only when the presentation has more slides
                                ' than the stored number. Example: a stored 3 passes with 4 slides
                                ' and fails with 3.
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", CByte(dtStepInfo.Rows(intRow).Item("Answer_Value"))) >= objMSPPT.TotalPages() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "PageLayoutPPT" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.PageLayoutPPT(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsGradientStyle" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.IsGradientStyle() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "TextBoxFontColor" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.TextBoxFontColor(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsShapeFillInserted" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.IsShapeFillInserted(strParameterValue) Then
                                    blAnswerStatus = False
                                End If

                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "ShapeOutlineRemove" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.ShapeOutlineRemove() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsShapeFlip" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.IsShapeFlip() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "ShapeEffect" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.ShapeEffect(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "ShapeTextBoxBold" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.ShapeTextBoxBold() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "TextEffect" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.TextEffect() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsBulletInserted" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.IsBulletInserted() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "BulletColor" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.BulletColor(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsExcelSheetImported" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.IsExcelSheetImported() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsSmartArtInserted" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.IsSmartArtInserted() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "PictureEffect" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.PictureEffect(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "InsertFooter" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.InsertFooter() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "AnimationEffect" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.AnimationEffect() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "TransitionEffect" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.TransitionEffect() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "GrayScaleView" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.GrayScaleView() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "ViewSlideShow" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.ViewSlideShow() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "SlideLayout" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.SlideLayout(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "SlideBackground" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.SlideBackground(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "InsertWordArt" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.InsertWordArt() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsImageBorder" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.IsImageBorder() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsShapeInserted" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.IsShapeInserted() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "ShapeGroupCount" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.ShapeGroupCount() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsShapeRotation" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.IsShapeRotation() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsShapeTransparency" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.IsShapeTransparency() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsShapeText" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.IsShapeText() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "ShapeFontName" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.ShapeFontName(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "ShapeFontSize" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.ShapeFontSize(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsTextBoxInserted" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.IsTextBoxInserted() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsTextBoxText" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.IsTextBoxText() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "TextBoxTextFontName" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.TextBoxTextFontName(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "TextBoxTextFontSize" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.TextBoxTextFontSize(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsPageTransition" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.IsPageTransition() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "TextBoxTextColor" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.TextBoxTextColor(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "ShapeTextColor" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.ShapeTextColor(strParameterValue) Then
                                    blAnswerStatus = False
                                End If

                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "FooterText" Then
                                If dtStepInfo.Rows(intRow).Item("Answer_Value") = objMSPPT.FooterText(strParameterValue) Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "IsPictureInserted" Then
                                ' IsPictureInserted lowers the stored value before comparing, as
                                ' most Excel branches do.
                                If LCase(IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value"))) <> objMSPPT.IsPictureInserted() Then
                                    blAnswerStatus = False
                                End If
                            ElseIf dvFunctionInfo(0).Item("Function_Name") = "InsertFooterAllSlide" Then
                                If IIf(IsDBNull(dtStepInfo.Rows(intRow).Item("Answer_Value")), "", dtStepInfo.Rows(intRow).Item("Answer_Value")) <> objMSPPT.InsertFooterAllSlide() Then
                                    blAnswerStatus = False
                                End If
                            End If
                            ' On failure the step table is disposed and the loop is left; it is
                            ' disposed again after the loop.
                            If blAnswerStatus = False Then
                                dtStepInfo.Dispose()
                                Exit For
                            End If
                        End If
                        ' The filter is cleared and the view disposed after each row; the next row
                        ' builds a new view from dtFunctionInfo.
                        dvFunctionInfo.RowFilter = String.Empty
                        dvFunctionInfo.Dispose()
                    Next
                    dtStepInfo.Dispose()
                End If
                .Dispose()
            End With
            ' True means every row of the step that matched a function passed.
            Return blAnswerStatus
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Programm Error Message!!!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            use_objLog.WriteToErrorLog("Function 'CheckMSPowerPoint' in USE:- " & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Maps the flash form's strArguments to blAnswerStatus. A value that converts to 1 passes, any
    ''' other integer fails, and non-numeric text makes CInt throw to the caller, since there is no
    ''' Try here.
    ''' </summary>
    Public Sub CheckFlash()
        If CInt(objFlash.strArguments) = 1 Then
            blAnswerStatus = True
        Else
            blAnswerStatus = False
        End If
    End Sub
    ''' <summary>
    ''' Switches the current thread's UI culture and reloads the three labels from this form's
    ''' resources. For "ar" the labels are right-aligned in a bold Arial Unicode MS font, and
    ''' lblQuestion also reads right-to-left. An unknown culture name, or any other error while
    ''' loading, shows the unsupported-locale message and keeps the label changes made so far.
    ''' </summary>
    Public Sub SetUICulture_CanReg(ByVal culture As String)
        ' Resources are looked up by this form's type; each GetString call uses the UI culture set
        ' just below.
        Dim resources As New ResourceManager(GetType(use_frmPerformPractical))
        Try
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(culture)
            ' Bold 10-point font shared by lblExit and lblTitle for Arabic; lblQuestion gets its
            ' own 9-point font.
            Dim fntTMR As Font = New Font("Arial Unicode MS", 10, FontStyle.Bold)

            Me.lblQuestion.Text = resources.GetString("lblQuestion")
            If culture = "ar" Then
                Me.lblQuestion.Font = New Font("Arial Unicode MS", 9, FontStyle.Bold)
                Me.lblQuestion.TextAlign = ContentAlignment.MiddleRight
                Me.lblQuestion.RightToLeft = RightToLeft.Yes
            End If

            ' lblExit shows the resource named lblSubmit, not one named after the label.
            Me.lblExit.Text = resources.GetString("lblSubmit")
            If culture = "ar" Then
                Me.lblExit.Font = fntTMR
                Me.lblExit.TextAlign = ContentAlignment.MiddleRight
            End If

            Me.lblTitle.Text = resources.GetString("lblTitle")
            If culture = "ar" Then
                Me.lblTitle.Font = fntTMR
                Me.lblTitle.TextAlign = ContentAlignment.MiddleRight
            End If
        Catch
            MessageBox.Show("Locale '" & culture & "' isn't supported", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Ends the attempt. A real click, meaning a non-Nothing sender, before the answer is final
    ''' asks for confirmation, and Cancel keeps the form open. Otherwise the footer timer is
    ''' stopped, the time spent is derived from its labels and fullStatusReturnUrl is built. The
    ''' Finally block then closes the form, and FormClosing sends that URL to the exam client.
    ''' </summary>
    Public Sub lblExit_Click(sender As Object, e As EventArgs) Handles lblExit.Click
        ' Stays 0 unless the confirmation box is shown; only MsgBoxResult.Cancel stops the close
        ' in Finally.
        Dim ans As Integer = Nothing
        Try

            ' Load passes Nothing as the sender after a failure, so that path never asks and
            ' always closes.
            If Not sender Is Nothing And finalansStatus = False Then
                ans = MsgBox("You have not yet Submitted your processfolio." & Environment.NewLine & "Are you sure you want to exit?" & Environment.NewLine & "If you click on Ok, your processfolio will not be saved.", MsgBoxStyle.OkCancel, "Confirmation")
                If ans = MsgBoxResult.Cancel Then
                    ' Exit Sub still runs the Finally block, where ans equal to Cancel prevents
                    ' the close.
                    Exit Sub
                End If
            End If

            If frFooter IsNot Nothing Then
                frFooter.Timer1.Stop()
                ' The time spent, in seconds, is the full time less the minutes and seconds held
                ' by Label1 and Label3. Example: totalTime 30 with "12" and "45" gives 1800 - (720
                ' + 45) = 1035. Non-numeric label text makes CInt throw into the Catch and leaves
                ' elapsedTime unchanged.
                elapsedTime = (totalTime * 60) - (CInt(frFooter.Label1.Text) * 60 + CInt(frFooter.Label3.Text))
            End If
            ' Free Form uses this footer instead, and its labels are read the same way; if both
            ' footers were set, this value would be the one kept.
            If freeFormFooter IsNot Nothing Then
                freeFormFooter.Timer1.Stop()
                elapsedTime = (totalTime * 60) - (CInt(freeFormFooter.Label1.Text) * 60 + CInt(freeFormFooter.Label3.Text))
            End If

            ' The URL carries the case-study ID, the final status, the seconds spent and the
            ' original parameters. Example: csFileName "cs7", finalansStatus True, elapsedTime
            ' 1035 and r_parametrs "a=X&b=Y&c=Z" append
            ' "?csid=cs7&csstatus=True&tspent=1035&a=X&b=Y&c=Z" to eraReturnUrl.
            fullStatusReturnUrl = eraReturnUrl & "?csid=" & csFileName.ToString() & "&csstatus=" & finalansStatus.ToString() & "&tspent=" & elapsedTime.ToString() & "&" & r_parametrs
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Programm Error Message!!!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            use_objLog.WriteToErrorLog("Error while Exiting Application :- " & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
        Finally
            ' The form also closes after an error above, so FormClosing runs with whatever
            ' fullStatusReturnUrl held before.
            If Not ans = MsgBoxResult.Cancel Then
                Me.Close()
            End If
        End Try
    End Sub

End Class
End Namespace
