' A footer window for a free-form practical step. On load it docks to the bottom of the working
' area, shows the step text from the first row of useDataset, and starts Timer1, which counts
' minutes in Label1 and seconds in Label3 down to zero. Submit stays disabled until the tick
' counter reaches a point derived from half the total time. Submitting saves the bitmap from
' TakeScreenShot as a JPEG and opens a use_frmSuccess given this footer. A later call to
' btnNext_Click with that success form as sender stops the timer and sets finalansStatus.
Namespace PracticalOES
Public Class use_freeFormQuestionFooter

    ''' <summary>
    ''' Opening form size, captured once in the constructor; used to place this footer and handed to
    ''' the success form.
    ''' </summary>
    Private intExamFormHeight As Integer
    Private intExamFormWidth As Integer

    Private strQuestionText As String
    Private intHeight, intTop, intPanelQuestionHeight As Integer
    Private frImg As use_frmImageFile

    Private picAnsImage(0) As PictureBox
    Private blAnswerStatus As Boolean

    Public use_frmPerformPractical As use_frmPerformPractical
    Private frmMsg As use_frmSuccess

    Private objMSWrd As New clsMSWord
    Private frmWrong As use_frmFailure

    Private quesImage As String
    Private isLastStep As Boolean
    Private totalSteps As Short
    Private skills As String
    Private practicalOESService As PracticalOESServiceLayer.PracticalOESServices

    Private isCollapsed As Boolean
    ''' <summary>
    ''' Half of totalTime (in minutes) expressed in seconds; always whole, since totalTime * 60 is
    ''' even.
    ''' </summary>
    Private halfTimeSecs As Short
    ''' <summary>
    ''' Ticks elapsed since load, starting at 1.
    ''' </summary>
    Private secCounter As Short
    Private objFlash As use_showHelp


    Public Sub New(ByVal frmPrac As use_frmPerformPractical)

        ' This call is required by the designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        intExamFormHeight = ApplicationCloser.Instance.OpeningForm.Height
        intExamFormWidth = ApplicationCloser.Instance.OpeningForm.Width
        Me.use_frmPerformPractical = frmPrac
    End Sub


    Private Sub use_freeFormQuestionFooter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try


            ' The right edge lines up at the opening form's width, and the bottom sits on the
            ' primary screen's working-area bottom.
            Dim intLeft As Integer = intExamFormWidth - Width
            Dim intTop As Integer = Screen.PrimaryScreen.WorkingArea.Bottom - Height
            Me.Location = New Point(intLeft, intTop)

            practicalOESService = New PracticalOESServiceLayer.PracticalOESServices(isQCMode)
            ' Each "|" in ITEMTEXT becomes a line break.
            lblInfo.Text = useDataset.Tables(0).Rows(0)("ITEMTEXT").ToString.Replace("|", Environment.NewLine)

            totalTime = CInt(useDataset.Tables(0).Rows(0)("MAXTIME"))
            ' Minutes start one below MAXTIME and are zero-padded, e.g. MAXTIME 5 shows "04" and
            ' MAXTIME 15 shows "14".
            Dim timeToDisplay As Short = CInt(useDataset.Tables(0).Rows(0)("MAXTIME")) - 1

            If timeToDisplay < 10 Then
                Label1.Text = "0" & timeToDisplay.ToString
            Else
                Label1.Text = timeToDisplay.ToString
            End If

            'Time chart code
            halfTimeSecs = CShort((totalTime * 60) / 2)

            ' Submit is only enabled later by Timer1_Tick.
            btnNext.Enabled = False

            secCounter = 1
            Timer1.Start()

        Catch ex As Exception
            use_objLog.WriteToErrorLog("Error while loading USE practical footer Form :- " & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
            MessageBox.Show(ex.Message, "Programm Error Message!!!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            use_frmPerformPractical.lblExit_Click(Nothing, e)
        End Try
    End Sub

    Public Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        ' The clicked flag lets the screenshot and success form be created only once. Any later
        ' call only reaches the ElseIf, which finalizes when the sender is frmMsg.
        If clicked = False Then
            clicked = True
            Try
                ' A click from the button itself, rather than from the success form, captures the
                ' result.
                If Not sender Is frmMsg Then
                    blAnswerStatus = True
                    isLastStep = True

                    Dim img As Bitmap = practicalOESService.TakeScreenShot
                    ' The JPEG path is destFilePath + "thb_" + destFileName + ".jpg".
                    finalOutputImg = destFilePath & "thb_" & destFileName & ".jpg"
                    img.Save(finalOutputImg, Imaging.ImageFormat.Jpeg)

                    frmMsg = New use_frmSuccess(True, blAnswerStatus, intExamFormHeight, intExamFormWidth, ApplicationCloser.Instance.OpeningForm.Left, ApplicationCloser.Instance.OpeningForm.Top, currentSkillStep, Me)
                    frmMsg.Show()
                    frmMsg.TopMost = True
                End If
                ' On the first pass frmMsg has only just been created, so a button click never
                ' matches here. Finalizing happens when frmMsg is the sender.
                If (sender.Equals(frmMsg) And isLastStep = True And blAnswerStatus = True) Then
                    btnNext.Enabled = False
                    btnNext.BackColor = Color.Silver
                    btnNext.ForeColor = Color.Gray
                    Timer1.Stop()

                    finalansStatus = True
                End If
            Catch ex As Exception
                use_objLog.WriteToErrorLog("Error while evaluating skill in Free-Form footer Form :- " & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
                MessageBox.Show(ex.Message, "Programm Error Message!!!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                use_frmPerformPractical.lblExit_Click(Nothing, e)
            End Try
        ElseIf (sender.Equals(frmMsg) And isLastStep = True And blAnswerStatus = True And clicked = True) Then
            btnNext.Enabled = False
            btnNext.BackColor = Color.Silver
            btnNext.ForeColor = Color.Gray
            Timer1.Stop()

            finalansStatus = True
        End If
    End Sub

    Public Sub use_freeFormQuestionFooter_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not frmMsg Is Nothing Then
            ' The close is forwarded to the success form as an "Exit" click, with the closing
            ' arguments passed along.
            frmMsg.Button1_Click("Exit", e)
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Both labels must hold numeric text; the displayed values are the countdown state.
        Dim timeSeconds As Short = Short.Parse(Label3.Text)
        Dim timeminus As Short = Short.Parse(Label1.Text)


        'Time chart formula uses timeminus
        If CShort(halfTimeSecs) - timeminus = secCounter Then
            btnNext.Enabled = True
        End If
        secCounter += 1


        Try

            If timeSeconds = 0 Then
                ' At 00:00 the timer stops and the user is asked to save. Yes sets finalansStatus;
                ' either answer then exits through the practical form.
                If timeminus = 0 Then
                    Timer1.Stop()
                    Timer1.Enabled = False
                    If MsgBox("Your Time is up...!!!" & Environment.NewLine & "You have not yet Submitted your processfolio. Click on Yes to save your processfolio." & Environment.NewLine & _
                              "If you click on No, your processfolio will not be saved and application will exit.", MsgBoxStyle.YesNo, "Confirmation") = MsgBoxResult.Yes Then
                        finalansStatus = True


                    End If
                    use_frmPerformPractical.lblExit_Click(Nothing, e)
                Else
                    ' When seconds reach zero the minutes drop by one and seconds wrap to 59, e.g.
                    ' 03:00 becomes 02:59.
                    timeminus -= 1
                    If timeminus < 10 Then
                        Label1.Text = "0" & timeminus
                    Else
                        Label1.Text = timeminus
                    End If
                    timeSeconds = 59
                    Label3.Text = timeSeconds
                End If
            Else
                ' Values below 10 get a leading zero, so 10 then becomes "09".
                timeSeconds -= 1
                If timeSeconds < 10 Then
                    Label3.Text = "0" & timeSeconds
                Else
                    Label3.Text = timeSeconds
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Programm Error Message!!!", MessageBoxButtons.OK, MessageBoxIcon.Error)

            use_objLog.WriteToErrorLog("Problem in timer. :- " & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
            use_frmPerformPractical.lblExit_Click(Nothing, e)
        End Try
    End Sub

    Private Sub btnNext_MouseHover(sender As Object, e As EventArgs) Handles btnNext.MouseHover
        ToolTip1.BackColor = Color.LemonChiffon
        ToolTip1.Show("Submit", btnNext)
    End Sub

    Private Sub pbCollapse_Click(sender As Object, e As EventArgs) Handles pbCollapse.Click


        ' Collapsing hides the step text and moves the timer panel to sit directly on PnlBtns2.
        ' For example, with PnlBtns2 at Y 300 and PnlTimer 40 high, the timer goes to Y 260.
        If isCollapsed = False Then
            pbCollapse.Image = My.Resources.btnup
            isCollapsed = True
            Me.PnlStepText.Hide()
            Me.PnlTimer.Location = New Point(PnlBtns2.Location.X, PnlBtns2.Location.Y - PnlTimer.Height)

        Else
            pbCollapse.Image = My.Resources.btndown
            isCollapsed = False
            Me.PnlStepText.Show()
            ' Expanding stacks the step text above the buttons and the timer above the step text.
            ' For example, with PnlStepText 120 high, the step text goes to Y 180 and the timer to
            ' Y 140.
            Me.PnlStepText.Location = New Point(PnlBtns2.Location.X, PnlBtns2.Location.Y - PnlStepText.Height)
            Me.PnlTimer.Location = New Point(PnlBtns2.Location.X, PnlStepText.Location.Y - PnlTimer.Height)

        End If


    End Sub
End Class
End Namespace
