' Shows a thin, borderless, topmost instruction bar while a candidate works on a practical exam
' item, then cleans up whatever that item opened. The dictionary constructor copies launch
' parameters into shared settings, which Load reads through modDeclarations. Load calls the
' service to fetch the question text, file path and subject category, and opens a footer form that
' shows the question. When the bar closes, FormClosing picks a cleanup branch by that category. It
' then returns the close reason, answer status, answer JSON and save status through
' ApplicationCloser.
Option Strict Off
Option Explicit On
Imports System.Management
Imports System.Data.OleDb
Imports INSPIREPQ.OperatingSystem
Imports System.IO

Namespace PracticalOES
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmPerformPractical
    Inherits System.Windows.Forms.Form

	Dim strPRSubjectCode As String
	Dim strPRQuestionCode As String
    ''' <summary>
    ''' Filled from CATEGORYNAME in table 1 during Load. FormClosing compares it to exact category
    ''' strings, so a value that matches none of them skips all application cleanup.
    ''' </summary>
    Dim strSubjectCategory As String
    Dim strCurrentAutoCode As String
	Dim strQuestionText As String
    Dim strQuestionText1 As String
    ''' <summary>
    ''' Filled from ITEMFILEPATH. For INSPIREPQ items it holds a "PQCODE:" prefixed value. For Excel
    ''' items an empty value falls back to testfile.xls when closing.
    ''' </summary>
    Dim strPRFileName As String
    ''' <summary>
    ''' Sent back through returnToExamClient, and replaced with Nothing when the close reason is
    ''' "0".
    ''' </summary>
    Dim answerJSONText As String = String.Empty
    ''' <summary>
    ''' Created in Load and closed first in FormClosing, so it does not outlive the bar.
    ''' </summary>
    Dim frFooter As frmPRQuestionFooter
    Dim practicalOESService As PracticalOESServiceLayer.PracticalOESServices
	Dim m_TaskID As Object
    Dim HTProcess As Hashtable = New Hashtable()
    Dim objMSWin As New clsMSWindows
	Dim objMSWrd As New clsMSWord
	Dim objMSExcl As New clsMSExcel
	Dim objMSPPT As New clsMSPowerPoint
	Dim objMSOutlook As New clsMSOutlook
	Dim objFlash As frmShowFlash
    Dim inspirepq As New INSPIREPQ.OperatingSystem.OperatingSystemChecker
    ''' <summary>
    ''' Gates closing of the Word, Excel, PowerPoint, Database and Internet Explorer items. While it
    ''' is False, FormClosing leaves those applications alone.
    ''' </summary>
    Dim blChPRFormFileOpen As Boolean = False
    Dim objGen As New clsGeneral
    ''' <summary>
    ''' This is the same prefix that FormClosing strips from strPRFileName before resetting an
    ''' INSPIREPQ item.
    ''' </summary>
    Dim pqcode As String = "PQCODE:"
    Dim objLog As New ErrorLogger
    Dim arrProcIDs() As String
    ''' <summary>
    ''' The tracker JSON and template files are deleted during ERATRAC cleanup.
    ''' </summary>
    Dim trackerXTemplateFile As String
    Dim trackerXJsonFile As String
    ''' <summary>
    ''' A process ID of 0 means no process is tracked, and FormClosing skips the kill.
    ''' </summary>
    Dim templateApplicationId As Integer = 0
    Dim trackerApplicationId As Integer = 0
    Dim flagClose As Boolean = False
    Private strSQL, strQstFile As String
    ''' <summary>
    ''' Both flags go to returnToExamClient, and blAnswerStatus is forced to False when the close
    ''' reason is "0".
    ''' </summary>
    Dim blAnswerStatus As Boolean
    Dim blnPracSaveStatus As Boolean

    ''' <summary>
    ''' Every key is optional. A missing key gets 0 for numeric IDs, an empty string for text or
    ''' Nothing for the ApplicationCloser properties. marksPerItem and negMarksPerItem are the
    ''' exceptions and keep their earlier values.
    ''' </summary>
    Public Sub New(ByRef list As Dictionary(Of String, Object))
        MyBase.New()
        ' Clears any earlier close reason, so FormClosing never sees a stale "0" from a previous
        ' item.
        appCloseReason = Nothing

        If list.ContainsKey("ceid") Then
            ' Convert.ToInt64 throws on non-numeric text, and that throw happens before
            ' InitializeComponent runs.
            ceid = Convert.ToInt64(list("ceid").ToString)
        Else
            ceid = 0
        End If

        If list.ContainsKey("iid") Then
            itemID = list("iid").ToString
        Else
            itemID = 0
        End If

        If list.ContainsKey("ciaid") Then
            candidateExamItemID = list("ciaid").ToString
        Else
            candidateExamItemID = 0
        End If

        If list.ContainsKey("eid") Then
            examEventID = list("eid").ToString
        Else
            examEventID = 0
        End If
        If list.ContainsKey("cid") Then
            candID = list("cid").ToString
        Else
            candID = String.Empty
        End If
        If list.ContainsKey("uid") Then
            g_strEnrolmentNo = list("uid").ToString
        Else
            g_strEnrolmentNo = String.Empty
        End If

        If list.ContainsKey("OESUrl") Then
            oesAppUrl = list("OESUrl").ToString
        Else
            oesAppUrl = String.Empty
        End If
        If list.ContainsKey("openingfrm") Then
            ApplicationCloser.Instance.OpeningForm = list("openingfrm")
        Else
            ApplicationCloser.Instance.OpeningForm = Nothing
        End If
        If list.ContainsKey("AppInfo") Then
            ApplicationCloser.Instance.AppInfo = list("AppInfo").ToString
        Else
            ApplicationCloser.Instance.AppInfo = Nothing
        End If
        If list.ContainsKey("marksPerItem") Then
            marksPerItem = list("marksPerItem").ToString
        End If

        If list.ContainsKey("negMarksPerItem") Then
            negativeMarksPerItem = list("negMarksPerItem").ToString
        End If

        If list.ContainsKey("lname") Then
            g_strLanguage = list("lname").ToString
        Else
            g_strLanguage = String.Empty
        End If

        If list.ContainsKey("lid") Then
            languageID = list("lid").ToString
        Else
            languageID = String.Empty
        End If

        If list.ContainsKey("sessionId") Then
            sessionId = list("sessionId").ToString
            ' Only the arrival of the session ID is logged, never its value; the CSRF token below
            ' is handled the same way.
            objLog.WriteToErrorLog("sessionId received", "", "LOG")
        Else
            sessionId = String.Empty
        End If

        If list.ContainsKey("csrfToken") Then
            csrfToken = list("csrfToken").ToString
            objLog.WriteToErrorLog("csrfToken received", "", "LOG")
        Else
            csrfToken = String.Empty
        End If

        If list.ContainsKey("EvidenceAppInfo") Then
            ApplicationCloser.Instance.EvidenceAppInfo = list("EvidenceAppInfo").ToString
        Else
            ApplicationCloser.Instance.EvidenceAppInfo = Nothing
        End If

        If list.ContainsKey("ilid") Then
            itemLanguageID = list("ilid").ToString
        Else
            itemLanguageID = 0
        End If

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Ignores its argument and leaves all shared settings as they were.
    ''' </summary>
    Public Sub New(ByRef frmExObj As Object)
        MyBase.New()
		InitializeComponent()
    End Sub
	
	Public Sub New()
		MyBase.New()
		InitializeComponent()
    End Sub

    Private Sub frmPerformPractical_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The cookies must be set before getPracticalQuestionbyID so that the request carries
            ' the session and CSRF token.
            practicalOESService = New PracticalOESServiceLayer.PracticalOESServices(modDeclarations.isQCMode)
            If Not String.IsNullOrEmpty(modDeclarations.sessionId) Then
                practicalOESService.setCookie(modDeclarations.sessionId)
            End If
            If Not String.IsNullOrEmpty(modDeclarations.csrfToken) Then
                practicalOESService.setCsrfCookie(modDeclarations.csrfToken)
            End If
            Me.Left = 0
            Me.Top = 0
            Me.Height = 20
            ' The bar spans the opening form's width, so a missing OpeningForm throws here and the
            ' error is handled by the Catch block.
            Me.Width = ApplicationCloser.Instance.OpeningForm.Width
            ' Right-aligns the Submit panel and puts Cancel to its left. For a width of 1024,
            ' pnlSubmit (114 wide) goes to 910, pnlCancel (80 wide) goes to 830, and lblQuestion
            ' becomes 860 wide.
            pnlSubmit.Left = Me.Width - pnlSubmit.Width
            pnlCancel.Left = pnlSubmit.Left - pnlCancel.Width

            lblQuestion.Width = pnlSubmit.Left - 50

            mdiQOESMain.Hide()
            objLog.WriteToErrorLog("Perform Practical loaded successfully ", "", "LOG")
            Dim ds As DataSet
            ' Expects at least one row in table 0 and one in table 1. An empty table throws, and
            ' the error is logged, shown and followed by closing the form.
            ds = practicalOESService.getPracticalQuestionbyID(modDeclarations.oesAppUrl, modDeclarations.itemID, modDeclarations.languageID, modDeclarations.itemLanguageID)
            strQuestionText = ds.Tables(0).Rows(0)("ITEMTEXT")
            strPRFileName = ds.Tables(0).Rows(0)("ITEMFILEPATH")
            strSubjectCategory = ds.Tables(1).Rows(0)("CATEGORYNAME")

            ' The footer is sized from the opening form's height and width and shows the question
            ' text.
            frFooter = New frmPRQuestionFooter(ApplicationCloser.Instance.OpeningForm.Height, ApplicationCloser.Instance.OpeningForm.Width, strQuestionText)
            frFooter.Show()

            objLog.WriteToErrorLog("Question Footer loaded successfully ", "", "LOG")

            Cursor = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            objLog.WriteToErrorLog(ex.Message, ex.StackTrace, "ERROR")
            MessageBox.Show(ex.Message, "Programm Error Message!!! Contact your Support Executive", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try
    End Sub

    Private Sub frmPerformPractical_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' The cursor is reset to default only when PreLoadSettings reports failure.
        If Not PreLoadSettings() Then
            Cursor = System.Windows.Forms.Cursors.Default
        End If
    End Sub
	
	Private Sub frmPerformPractical_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If frFooter IsNot Nothing Then
            frFooter.Close()
        End If

        If strSubjectCategory = "MS Windows" Then
            CloseFolder()
            Dim fso As New Scripting.FileSystemObject
            'Deletes files within OES Temp folder
            Dim FSysObj As Scripting.FileSystemObject
            Dim FObj As Scripting.Folder
            Dim SFObj As Scripting.Folder
            Dim FileObj As Scripting.File
            Dim FFObj As Object
            ' Clears the enrolment folder under the temp path in three passes: files in the
            ' folder, files in each subfolder, then the subfolders themselves. Any exception stops
            ' the remaining passes and is only logged.
            Try
                ' Without an enrolment number the folder would be the temp folder itself.
                If g_strEnrolmentNo = "" Then Exit Try
                FSysObj = New Scripting.FileSystemObject
                FObj = FSysObj.GetFolder(System.IO.Path.GetTempPath() & g_strEnrolmentNo)
#Region "****************** Delete file from OES Temp Folder ******************"
                For Each FileObj In FObj.Files
                    FFObj = FileObj.Path
                    ' Runs once per file, because setting FFObj to Nothing makes it compare equal
                    ' to an empty string.
                    While FFObj <> ""
                        FSysObj.DeleteFile(CStr(FFObj), True)
                        FFObj = Nothing
                    End While
                Next
#End Region
#Region "****************** Delete file from OES Temp Subfolders ******************"
                FObj = FSysObj.GetFolder(System.IO.Path.GetTempPath() & g_strEnrolmentNo)
                For Each SFObj In FObj.SubFolders
                    For Each FileObj In SFObj.Files
                        FFObj = FileObj.Path
                        While FFObj <> ""
                            FSysObj.DeleteFile(CStr(FFObj), True)
                            FFObj = Nothing
                        End While
                    Next
                Next
#End Region

#Region "****************** Delete OES Temp sub folder ******************"
                FObj = FSysObj.GetFolder(System.IO.Path.GetTempPath() & g_strEnrolmentNo)
                ' DeleteFolder with force set to True removes each subfolder together with
                ' anything still inside it, including deeper levels.
                For Each SFObj In FObj.SubFolders
                    FFObj = SFObj.Path
                    While FFObj <> ""
                        FSysObj.DeleteFolder(CStr(FFObj), True)
                        FFObj = Nothing
                    End While
                Next
#End Region
            Catch exIO As Exception
                objLog.WriteToErrorLog(exIO.Message, exIO.StackTrace, "ERROR")
            End Try

            Try
                ' Kills every process whose name starts with notepad or calc, whoever started it.
                Dim myprocess() As Process = Process.GetProcesses()

                For Each iprocess As Process In myprocess
                    If iprocess.ProcessName.StartsWith("notepad") Or iprocess.ProcessName.StartsWith("calc") Then
                        iprocess.Kill()
                    End If
                Next
            Catch ex As Exception
                objLog.WriteToErrorLog(ex.Message, ex.StackTrace, "ERROR")
            End Try
        ElseIf strSubjectCategory = "MS Word" Then
            If blChPRFormFileOpen = True Then
                ' Word is always closed using the fixed testfile.doc path, whatever the item's
                ' file name is.
                objMSWrd.CloseWord(My.Application.Info.DirectoryPath & "\Files\testfile.doc")
            End If

        ElseIf strSubjectCategory = "MS Excel" Then
            If blChPRFormFileOpen = True Then
                ' IIf evaluates both branches, which is harmless here because both are plain
                ' strings.
                objMSExcl.CloseExcel(My.Application.Info.DirectoryPath & "\Files\" & IIf(strPRFileName = "", "testfile.xls", strPRFileName))
            End If

        ElseIf strSubjectCategory = "MS PowerPoint" Then
            If blChPRFormFileOpen = True Then
                objMSPPT.ClosePPT()
            End If
        ElseIf strSubjectCategory = "Database" Then
            If blChPRFormFileOpen = True Then
                objFlash.Close()
            End If

        ElseIf strSubjectCategory = "MS Outlook" Then
            ' After CloseOutlook, the first process named exactly OUTLOOK whose owner SID matches
            ' the current user is killed. Exit For stops the loop after that one process.
            objMSOutlook.CloseOutlook()
            'Added For Closing MsOutlook
            Try
                Dim iPID As Integer
                Dim myProcess() As Process = Process.GetProcesses()
                For Each iProcess As Process In myProcess
                    If iProcess.ProcessName = "OUTLOOK" Then
                        iPID = iProcess.Id
                        Dim UnameStr As String = ""
                        Dim DomNameStr As String = ""
                        Dim UNameSID As String = GetProcessInfoByPID(iPID, UnameStr, DomNameStr)
                        ' The current user's SID: an OUTLOOK process is killed only when
                        ' GetProcessInfoByPID returns this same SID.
                        Dim currentUsrSID As System.Security.Principal.SecurityIdentifier = System.Security.Principal.WindowsIdentity.GetCurrent().User
                        Dim structSID As String = currentUsrSID.Value
                        If UNameSID = structSID Then
                            iProcess.Kill()
                            Exit For
                        End If
                    End If
                Next
            Catch ex As Exception
                objLog.WriteToErrorLog(ex.Message, ex.StackTrace, "ERROR")
            End Try
        ElseIf strSubjectCategory = "Internet Explorer" Then
            If blChPRFormFileOpen = True Then
                objFlash.Close()
            End If
        ElseIf strSubjectCategory = "INSPIREPQ" Then
            ' Removes the prefix before resetting, so a value of "PQCODE:ABC" resets "ABC".
            inspirepq.ResetToDefault(strPRFileName.Replace("PQCODE:", ""))
        ElseIf strSubjectCategory = "ERATRAC" Then
            ' The ID is reset to 0 only after a successful kill. If the process is already gone,
            ' GetProcessById throws, the error is logged and the ID stays set.
            If trackerApplicationId <> 0 Then
                Dim p As Process
                Try
                    p = Process.GetProcessById(trackerApplicationId)
                    p.Kill()
                    p.WaitForExit()
                    p.Dispose()
                    trackerApplicationId = 0
                Catch ex As Exception
                    objLog.WriteToErrorLog(ex.Message, ex.StackTrace, "ERROR")
                End Try
            End If
            ' The tracker JSON file is deleted whether or not the kill succeeded.
            If File.Exists(trackerXJsonFile) Then
                File.Delete(trackerXJsonFile)
            End If
            ' The template process is killed only while it is still running. The template file is
            ' deleted whenever a template ID was recorded.
            If templateApplicationId <> 0 Then
                Try
                    If Not System.Diagnostics.Process.GetProcessById(templateApplicationId).HasExited Then
                        Dim p As Process
                        p = Process.GetProcessById(templateApplicationId)
                        p.Kill()
                        p.WaitForExit()
                        p.Dispose()
                        templateApplicationId = 0
                    End If
                Catch ex As Exception
                    objLog.WriteToErrorLog(ex.Message, ex.StackTrace, "ERROR")
                End Try
                If File.Exists(trackerXTemplateFile) Then
                    File.Delete(trackerXTemplateFile)
                End If
            End If
        End If

        ' A close reason of "0" discards the answer, so the exam client receives a False status
        ' and no JSON.
        If appCloseReason = "0" Then
            blAnswerStatus = False
            answerJSONText = Nothing
        End If

        ' Runs for every category after the cleanup, and hands this form and its results back to
        ' ApplicationCloser.
        ApplicationCloser.Instance.returnToExamClient(Me, appCloseReason, blAnswerStatus, answerJSONText, blnPracSaveStatus)

    End Sub
#Region "Windows Form Designer generated code "
	''' <summary>
	''' Disposes the designer components only on an explicit dispose, then lets the base form
	''' release its handle.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblCancel = New System.Windows.Forms.Label()
        Me.pnlSubmit = New System.Windows.Forms.Panel()
        Me.lblSubmit = New System.Windows.Forms.Label()
        Me.pnlCancel = New System.Windows.Forms.Panel()
        Me.lblQuestion = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pnlSubmit.SuspendLayout()
        Me.pnlCancel.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblCancel
        '
        Me.lblCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCancel.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblCancel.ForeColor = System.Drawing.Color.Gold
        Me.lblCancel.Location = New System.Drawing.Point(0, 0)
        Me.lblCancel.Name = "lblCancel"
        Me.lblCancel.Size = New System.Drawing.Size(75, 15)
        Me.lblCancel.TabIndex = 1
        Me.lblCancel.Text = "Cancel"
        Me.lblCancel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlSubmit
        '
        Me.pnlSubmit.Controls.Add(Me.lblSubmit)
        Me.pnlSubmit.Location = New System.Drawing.Point(569, -2)
        Me.pnlSubmit.Name = "pnlSubmit"
        Me.pnlSubmit.Size = New System.Drawing.Size(114, 21)
        Me.pnlSubmit.TabIndex = 12
        '
        'lblSubmit
        '
        Me.lblSubmit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblSubmit.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold)
        Me.lblSubmit.ForeColor = System.Drawing.Color.Gold
        Me.lblSubmit.Location = New System.Drawing.Point(-2, 0)
        Me.lblSubmit.Name = "lblSubmit"
        Me.lblSubmit.Size = New System.Drawing.Size(113, 15)
        Me.lblSubmit.TabIndex = 3
        Me.lblSubmit.Text = "Save & Next"
        Me.lblSubmit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblSubmit.UseMnemonic = False
        '
        'pnlCancel
        '
        Me.pnlCancel.Controls.Add(Me.lblCancel)
        Me.pnlCancel.Location = New System.Drawing.Point(483, -2)
        Me.pnlCancel.Name = "pnlCancel"
        Me.pnlCancel.Size = New System.Drawing.Size(80, 21)
        Me.pnlCancel.TabIndex = 11
        '
        'lblQuestion
        '
        Me.lblQuestion.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblQuestion.ForeColor = System.Drawing.Color.White
        Me.lblQuestion.Location = New System.Drawing.Point(79, 1)
        Me.lblQuestion.Name = "lblQuestion"
        Me.lblQuestion.Size = New System.Drawing.Size(565, 18)
        Me.lblQuestion.TabIndex = 13
        Me.lblQuestion.Text = "Click 'Save & Next' to submit the answer or 'Cancel' to go back. Do not close the" &
    " open application."
        Me.lblQuestion.UseMnemonic = False
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.Location = New System.Drawing.Point(8, 1)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(74, 12)
        Me.lblTitle.TabIndex = 10
        Me.lblTitle.Text = "Instruction : "
        '
        'frmPerformPractical
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Maroon
        Me.ClientSize = New System.Drawing.Size(695, 17)
        Me.Controls.Add(Me.pnlSubmit)
        Me.Controls.Add(Me.pnlCancel)
        Me.Controls.Add(Me.lblQuestion)
        Me.Controls.Add(Me.lblTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPerformPractical"
        Me.ShowInTaskbar = False
        Me.Text = "MS-CIT Exam Header"
        Me.TopMost = True
        Me.pnlSubmit.ResumeLayout(False)
        Me.pnlCancel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' InitializeComponent lays out these controls, and Load then moves the panels to the right
    ''' edge; pnlSubmit and pnlCancel hold the Save &amp; Next and Cancel labels.
    ''' </summary>
    Friend WithEvents lblCancel As System.Windows.Forms.Label
	Friend WithEvents pnlSubmit As System.Windows.Forms.Panel
	Friend WithEvents pnlCancel As System.Windows.Forms.Panel
	Friend WithEvents lblQuestion As System.Windows.Forms.Label
	Friend WithEvents lblTitle As System.Windows.Forms.Label
	Friend WithEvents lblSubmit As System.Windows.Forms.Label
#End Region
End Class
End Namespace
