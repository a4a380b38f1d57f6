' Runs the footer bar of a practical exam. The bar shows the current step's text, a step counter
' and a minutes/seconds countdown, and grades each step when Next is pressed. Load reads the exam
' time and the first step from useDataset, then creates the helper forms that the click handlers
' later show and hide. btnNext_Click gets a pass or fail from the parent use_frmPerformPractical
' for the subject category and opens a success or failure pop-up. The success pop-up can call
' btnNext_Click again with itself as sender, which finishes the exam or moves the display to the
' step held in currentSkillStep. The timer and btnLearn_Click both treat the two countdown labels
' as the only record of remaining time.
Namespace PracticalOES
Public Class use_frmPRQuestionFooter
    ''' <summary>
    ''' Captured once in the constructor from the opening form. These values position the footer and
    ''' size the pop-ups, so later resizing of that form is not reflected.
    ''' </summary>
    Dim intExamFormHeight As Integer
    Dim intExamFormWidth As Integer
    Dim strQuestionText As String
    Dim intHeight As Integer
    Dim intTop As Integer
    Dim intPanelQuestionHeight As Integer
    ''' <summary>
    ''' Created in Load and reused for the whole session. The image toggle only shows and hides it
    ''' and swaps its picture.
    ''' </summary>
    Dim frImg As use_frmImageFile
    Dim picAnsImage(0) As PictureBox
    ''' <summary>
    ''' Stays True until a graded click fails. Both branches of btnNext_Click read it, including the
    ''' callback from the success pop-up, which skips re-grading.
    ''' </summary>
    Dim blAnswerStatus As Boolean
    Public use_frmPerformPractical As use_frmPerformPractical
    Private frmMsg As use_frmSuccess
    Dim objMSWrd As New clsMSWord
    Private frmWrong As use_frmFailure

    Dim quesImage As String
    Dim isLastStep As Boolean
    Dim totalSteps As Short
    Dim skills As String
    Dim practicalOESService As PracticalOESServiceLayer.PracticalOESServices


    '//////////// added for footer /////////////////
    Dim isCollapsed As Boolean
    ''' <summary>
    ''' Created in Load. pbHelp_Click and FormClosing assume Load has already run.
    ''' </summary>
    Dim objFlash As use_showHelp

    ''' <summary>
    ''' Stores the parent practical form that the handlers grade against, and sends it to
    ''' lblExit_Click on any error.
    ''' </summary>
    Public Sub New(ByVal frmPrac As use_frmPerformPractical)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        intExamFormHeight = ApplicationCloser.Instance.OpeningForm.Height
        intExamFormWidth = ApplicationCloser.Instance.OpeningForm.Width
        use_frmPerformPractical = frmPrac
    End Sub
    Private Sub frmPRQuestionFooter_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            ' Puts the footer's bottom-right corner at the opening form's width and height. For
            ' example, a 1366x768 form and a 400x200 footer give a location of (966, 568).
            Dim iLeft As Integer = (intExamFormWidth) - (Me.Width)
            Dim iTop As Integer = (intExamFormHeight) - (Me.Height)
            Me.Location = (New System.Drawing.Point(iLeft, iTop))
            pbImageToggle.Tag = "Up"
            pbImageToggle.Image = My.Resources.output
            ' Must be created before btnNext_Click, which uses it to take the final screenshot.
            practicalOESService = New PracticalOESServiceLayer.PracticalOESServices(isQCMode)

            'sets the time left for the exam
            totalTime = CInt(useDataset.Tables(0).Rows(0).Item("MAXTIME"))
            ' The minutes label starts one below MAXTIME; for example, 30 shows "29". The seconds
            ' label keeps its designer value, and the timer counts down from there.
            Dim minutesCount As Short = CInt(useDataset.Tables(0).Rows(0).Item("MAXTIME")) - 1
            If minutesCount < 10 Then
                Label1.Text = "0" + minutesCount.ToString
            Else
                Label1.Text = minutesCount.ToString
            End If
            Timer1.Start()
            ' Row 0 of table 5 is taken as the first step. Its image name is kept for the image
            ' toggle.
            quesImage = useDataset.Tables(5).Rows(0).Item("STEPIMG").ToString
            currentSkillStep = CInt(useDataset.Tables(5).Rows(0).Item("STEPID").ToString)
            isLastStep = CBool(useDataset.Tables(5).Rows(0).Item("LASTSTEP").ToString)
            lblStep.Text = "Step " + currentSkillStep.ToString + " of " + useDataset.Tables(0).Rows(0).Item("NOOFSTEPS").ToString
            ' Starts as True, so the footer acts as passing until the first graded click.
            blAnswerStatus = True
            clickhere = New use_ClickHere
            clickhere.Show()
            objFlash = New use_showHelp(Me)
            frImg = New use_frmImageFile(Me)
            ' Pipe characters in the step text stand for line breaks.
            lblInfo.Text = useDataset.Tables(5).Rows(0).Item("STEPTEXT").ToString.Replace("|", Environment.NewLine)
        Catch ex As Exception
            ' Any failure while loading, such as a missing table or row, is logged and shown, and
            ' then the whole practical is exited.
            use_objLog.WriteToErrorLog("Error while loading USE practical footer Form :- " & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
            MessageBox.Show(ex.Message, "Programm Error Message!!!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            use_frmPerformPractical.lblExit_Click(Nothing, e)
        End Try
    End Sub


    Public Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        ' This method sets clicked and never clears it. After the first click, a call only reaches
        ' the Else branch, which acts only when the sender is the success pop-up.
        If clicked = False Then
            clicked = True
            clickhere.Hide()
            Dim i As Short
            Dim objClass As Type
            Dim objForm As Form
            Try
                ' A call from the success pop-up skips grading and keeps the earlier
                ' blAnswerStatus.
                If Not sender Is frmMsg Then
                    blAnswerStatus = True 'reset answer status
                    'Check Answer Status 
                    If strSubjectCategory = "MS Word" Then
                        ' Any other category leaves the status as True, so the step counts as
                        ' passed.
                        blAnswerStatus = use_frmPerformPractical.CheckMSWord
                    ElseIf strSubjectCategory = "MS Excel" Then
                        blAnswerStatus = use_frmPerformPractical.CheckMSExcel
                    ElseIf strSubjectCategory = "MS PowerPoint" Then
                        blAnswerStatus = use_frmPerformPractical.CheckMSPowerPoint
                    End If
                    ' The filter must match exactly one step. If no row matches, dv(0) throws and
                    ' the catch block exits the practical.
                    Dim dv As DataView = useDataset.Tables(5).AsDataView
                    dv.RowFilter = "STEPID=" + currentSkillStep.ToString

                    isLastStep = CBool(dv(0).Item("LASTSTEP").ToString())
                    skills = CStr(dv(0).Item("SKILLS"))
                    If blAnswerStatus Then

                        If isLastStep = True Then
                            ' Only a passed last step saves the screenshot. It is written as a
                            ' JPEG to destFilePath with "thb_" before destFileName, and the path
                            ' is kept in finalOutputImg.
                            Dim fullImg As Bitmap = practicalOESService.TakeScreenShot()

                            finalOutputImg = destFilePath & "thb_" & destFileName & ".jpg"


                            fullImg.Save(finalOutputImg, Imaging.ImageFormat.Jpeg)

                        End If

                        ' The sixth argument is the opening form's left edge, which the pop-up is
                        ' centred from.
                        frmMsg = New use_frmSuccess(skills, isLastStep, blAnswerStatus, intExamFormHeight, intExamFormWidth, ApplicationCloser.Instance.OpeningForm.Left, _
                            ApplicationCloser.Instance.OpeningForm.Top, currentSkillStep, Me)
                        frmMsg.Show()
                        frmMsg.TopMost = True
                    ElseIf Not blAnswerStatus Then
                        frmWrong = New use_frmFailure(blAnswerStatus, intExamFormHeight, intExamFormWidth, Not ApplicationCloser.Instance.OpeningForm.Left = 0, ApplicationCloser.Instance.OpeningForm.Top, currentSkillStep, Me)
                        frmWrong.Show()
                        frmWrong.TopMost = True
                    End If
                End If
                ' Runs only on the success pop-up's callback after a passed last step. It greys
                ' out Next, stops the countdown and marks the whole exam as passed.
                If sender.Equals(frmMsg) And isLastStep = True And blAnswerStatus = True Then
                    btnNext.Enabled = False
                    btnNext.BackColor = Color.Silver
                    btnNext.ForeColor = Color.Gray
                    Timer1.Stop()
                    finalansStatus = True
                    Exit Sub
                ElseIf blAnswerStatus = True And isLastStep = False Then
                    Dim totalSteps As Short = CInt(useDataset.Tables(0).Rows(0).Item("NOOFSTEPS").ToString)

                    ' The loop starts at 2, so a currentSkillStep of 1 changes nothing. For
                    ' example, with 4 steps and currentSkillStep 4, the labels become "Step 4 of
                    ' 4" and Next becomes "Submit".
                    For i = 2 To totalSteps
                        ' This filter is set on the table's shared DefaultView, so it stays in
                        ' place for other users of that view. The graded lookup above uses its own
                        ' view.
                        Dim dv As DataView = useDataset.Tables(5).DefaultView
                        If i = currentSkillStep Then

                            dv.RowFilter = "STEPID=" + i.ToString
                            lblStep.Text = "Step " + i.ToString + " of " + totalSteps.ToString
                            quesImage = dv(0).Item("STEPIMG").ToString
                            lblInfo.Text = dv(0).Item("STEPTEXT").ToString.Replace("|", Environment.NewLine)

                            If i = totalSteps Then
                                btnNext.Text = "Submit"
                                lblInfo1.Show()
                            End If
                        End If
                    Next
                End If

            Catch ex As Exception
                use_objLog.WriteToErrorLog("Error while evaluating skill in USE practical footer Form :- " & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
                MessageBox.Show(ex.Message, "Programm Error Message!!!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                use_frmPerformPractical.lblExit_Click(Nothing, e)
            End Try
        Else
            If sender.Equals(frmMsg) And isLastStep = True And blAnswerStatus = True And clicked = True Then
                btnNext.Enabled = False
                btnNext.BackColor = Color.Silver
                btnNext.ForeColor = Color.Gray
                Timer1.Stop()
                finalansStatus = True
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closes every helper window through its own close handler so that media and pop-ups are
    ''' released with the footer. The success pop-up receives the string "Exit" as sender, and the
    ''' others receive this form.
    ''' </summary>
    Public Sub frmPRQuestionFooter_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If frmMsg IsNot Nothing Then
            frmMsg.Button1_Click("Exit", e)
        End If
        If frmWrong IsNot Nothing Then
            frmWrong.Button1_Click(Me, e)
        End If
        If frImg IsNot Nothing Then
            frImg.btnClose_Click(Me, e)
        End If
        If clickhere IsNot Nothing Then
            clickhere.Close()
        End If

        If Not objFlash Is Nothing Then
            objFlash.Close()
        End If

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The labels are the only countdown state, and each tick parses them again. Text that is
        ' not numeric throws, and the catch block exits the practical.
        Dim Sec As Short = Int16.Parse(Label3.Text)
        Dim Min As Short = Int16.Parse(Label1.Text)
        Try
            Sec -= 1
            If Sec < 10 Then
                Label3.Text = "0" & Sec
            Else
                Label3.Text = Sec
            End If
            ' Zero seconds shows for one tick, and the next tick rolls over to the previous
            ' minute. For example, 05:01 ticks to 05:00 and then to 04:59.
            If Sec <= 0 Then
                ' At 00:00 the exam ends. The timer stops, a message is shown and the parent's
                ' exit handler runs.
                If Min = 0 Then
                    Timer1.Stop()
                    Timer1.Enabled = False
                    MessageBox.Show(Me, "Your Time is up.", "Time Up", MessageBoxButtons.OK)
                    use_frmPerformPractical.lblExit_Click(Nothing, e)
                ElseIf Sec < 0 Then
                    Min -= 1
                    If Min < 10 Then
                        Label1.Text = "0" & Min
                    Else
                        Label1.Text = Min
                    End If
                    Sec = 59
                    Label3.Text = Sec
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Programm Error Message!!!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            use_objLog.WriteToErrorLog("Problem in timer. :- " & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
            use_frmPerformPractical.lblExit_Click(Nothing, e)
        End Try
    End Sub

    ''' <summary>
    ''' The Tag holds the toggle state as "Up" or "down". Opening shows the image form, loads the
    ''' step image and plays its media; closing stops the media and hides the form.
    ''' </summary>
    Public Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbImageToggle.Click
        Try
            clickhere.Hide()
            If pbImageToggle.Tag = "Up" Then
                pbImageToggle.Image = My.Resources.outputDown
                pbImageToggle.Tag = "down"
                frImg.Show()
                frImg.BringToFront()
                ' The previous bitmap is disposed first, because Image.FromFile keeps its source
                ' file locked until the image is disposed.
                If frImg.picImgFile.Image IsNot Nothing Then frImg.picImgFile.Image.Dispose()
                frImg.picImgFile.Image = Image.FromFile(My.Application.Info.DirectoryPath & "\Files\xmlFiles\StepFiles\" & quesImage)
                frImg.AxWindowsMediaPlayer1.Ctlcontrols.play()
            ElseIf pbImageToggle.Tag = "down" Then
                pbImageToggle.Image = My.Resources.output
                pbImageToggle.Tag = "Up"
                frImg.AxWindowsMediaPlayer1.Ctlcontrols.stop()
                frImg.Hide()
            End If
        Catch ex As Exception
            use_objLog.WriteToErrorLog("Problem in show Step Image PictureBox Click. :- " & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
            MessageBox.Show(ex.Message, "Programm Error Message!!!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            use_frmPerformPractical.lblExit_Click(Nothing, e)
        End Try

    End Sub

    Private Sub PictureBox1_MouseHover(sender As System.Object, e As System.EventArgs) Handles pbImageToggle.MouseHover
        ToolTip1.BackColor = Color.LemonChiffon
        ToolTip1.Show("Click here to view reference image to solve the step", pbImageToggle)
    End Sub


    Private Sub btnNext_MouseHover(sender As System.Object, e As System.EventArgs) Handles btnNext.MouseHover
        ToolTip1.BackColor = Color.LemonChiffon
        ToolTip1.Show("Move to the next step", btnNext)
    End Sub


    Public Sub pbHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbHelp.Click
        Try
            ' Only a Tag of exactly "Up" opens help. Any other value, including the designer's
            ' starting value if that differs, takes the hide branch and sets the Tag to "Up".
            If pbHelp.Tag = "Up" Then
                pbHelp.Tag = "Down"
                Dim introPath As String = ""

                introPath = My.Application.Info.DirectoryPath & "\files\introMovie.swf"

                objFlash.Show()
                objFlash.BringToFront()
                ' Loads the intro movie into layer 0 of the player, rewinds it and plays it from
                ' the start on each opening.
                objFlash.ShkWavFlashPlayer.LoadMovie(0, introPath)

                objFlash.ShkWavFlashPlayer.Rewind()
                objFlash.ShkWavFlashPlayer.Play()
            Else
                pbHelp.Tag = "Up"
                objFlash.ShkWavFlashPlayer.Stop()
                objFlash.Hide()
            End If
        Catch ex As Exception
            use_objLog.WriteToErrorLog("Problem in show Help PictureBox Click. :- " & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
            MessageBox.Show(ex.Message, "Programm Error Message!!!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            use_frmPerformPractical.lblExit_Click(Nothing, e)
        End Try
    End Sub
    Private Sub pbHelp_MouseHover(sender As System.Object, e As System.EventArgs) Handles pbHelp.MouseHover
        ToolTip1.BackColor = Color.LemonChiffon
        ToolTip1.Show("Help", pbHelp)
    End Sub


    Private Sub btnLearn_Click(sender As System.Object, e As System.EventArgs) Handles btnLearn.Click
        Try
            If Me IsNot Nothing Then
                Timer1.Stop()
                ' Elapsed seconds are the total exam time minus what the labels still show. For
                ' example, a total of 30 minutes with 25:10 left gives 1800 - 1510 = 290.
                elapsedTime = (totalTime * 60) - ((CType(Label1.Text, Integer) * 60) + CType(Label3.Text, Integer))
            End If
            ' Builds the return query from the case-study id, the final pass status, the seconds
            ' spent and the two extra parameter strings.
            fullStatusReturnUrl = eraReturnUrl & "?csid=" & csFileName.ToString _
                    & "&csstatus=" & finalansStatus.ToString _
                    & "&tspent=" & elapsedTime.ToString _
                    & "&" & r_parametrs & "&" & r_laggrID

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Programm Error Message!!!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            use_objLog.WriteToErrorLog("Error while Exiting Application :- " & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
        Finally
            ' The parent form closes even if building the URL failed.
            use_frmPerformPractical.Close()
        End Try


    End Sub

    ''' <summary>
    ''' Collapsing hides the step panels and moves the timer panel to sit directly above the buttons
    ''' panel. Expanding stacks the panels upwards from the buttons again.
    ''' </summary>
    Private Sub pbCollapse_Click(sender As System.Object, e As System.EventArgs) Handles pbCollapse.Click
        If isCollapsed = False Then
            pbCollapse.Image = My.Resources.btnup
            isCollapsed = True
            pnlStep.Hide()
            PnlStepText.Hide()
            PnlTimer.Location = (New System.Drawing.Point(PnlBtns1.Location.X, (PnlBtns1.Location.Y) - PnlTimer.Height))
        Else
            pbCollapse.Image = My.Resources.btndown
            isCollapsed = False
            pnlStep.Show()
            PnlStepText.Show()
            ' Each panel is placed above the one below it. For example, with buttons at Y 300 and
            ' heights of 80, 30 and 40, the step text goes to 220, the step panel to 190 and the
            ' timer to 150.
            PnlStepText.Location = (New System.Drawing.Point(PnlBtns1.Location.X, (PnlBtns1.Location.Y) - PnlStepText.Height))
            pnlStep.Location = (New System.Drawing.Point(PnlBtns1.Location.X, (PnlStepText.Location.Y) - pnlStep.Height))
            PnlTimer.Location = (New System.Drawing.Point(PnlBtns1.Location.X, (pnlStep.Location.Y) - PnlTimer.Height))
        End If
    End Sub

End Class
End Namespace
