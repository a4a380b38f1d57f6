' Shows a short celebration popup after a practical step is recorded, then floats it up the
' screen. Load picks the message, picture and sound by whether this was the last step. It centres
' the form horizontally over the exam window and places its top at the footer's bottom edge. Each
' timer tick lifts the form 7 pixels; on the last step the 100th tick stops the timer and triggers
' the footer's Next instead. For other steps the 100th tick pauses five seconds, then the form
' keeps rising until the Move handler sees it fully above the screen, shows the shared click
' prompt and closes it.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace PracticalOES
Public Class use_frmSuccess


    Private blans As Boolean
    Dim intExamFormHeight As Integer
    Dim intExamFormWidth As Integer
    Dim intExLeft As Integer
    Dim intExTop As Integer
    Dim frmpqf As use_frmPRQuestionFooter
    Dim frmffqf As use_freeFormQuestionFooter
    Dim frmprac As use_frmPerformPractical
    Dim x As Integer
    Dim y As Integer
    Dim x1 As Integer
    Dim cnt As Long
    Dim ls As Boolean
    Dim skills As String
    ''' <summary>
    ''' Footer-based variant; the footer must not be Nothing, because its Bottom sets the starting
    ''' height.
    ''' </summary>
    Public Sub New(skillsinStep As String, lastStep As Boolean, blAnswerStatus As Boolean, ByVal intExHeight As Integer, ByVal intExWidth As Integer, ByVal intleft As Integer, ByVal inttop As Integer, skil As Integer, frmPRQFooter As use_frmPRQuestionFooter)

        ls = lastStep
        ' This call is required by the designer.
        blans = blAnswerStatus
        InitializeComponent()
        intExamFormHeight = intExHeight
        intExamFormWidth = intExWidth
        intExLeft = intleft
        intExTop = inttop
        frmpqf = frmPRQFooter
        skills = skillsinStep
        ' Add any initialization after the InitializeComponent() call.
        y = frmpqf.Bottom


    End Sub
    ''' <summary>
    ''' Free-form variant; skills stays unset here, so a non-last step shows an empty skills label.
    ''' </summary>
    Public Sub New(lastStep As Boolean, blAnswerStatus As Boolean, ByVal intExHeight As Integer, ByVal intExWidth As Integer, ByVal intleft As Integer, ByVal inttop As Integer, skil As Integer, frmFFQFooter As use_freeFormQuestionFooter)

        ls = lastStep
        ' This call is required by the designer.
        blans = blAnswerStatus
        InitializeComponent()
        intExamFormHeight = intExHeight
        intExamFormWidth = intExWidth
        intExLeft = intleft
        intExTop = inttop
        frmffqf = frmFFQFooter
        ' Add any initialization after the InitializeComponent() call.
        y = frmffqf.Bottom

    End Sub
    ''' <summary>
    ''' Only a sender equal to the string "Exit" just closes the form; any other sender also
    ''' advances through the question footer's Next handler.
    ''' </summary>
    Public Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs)
        If sender.Equals("Exit") Then
            Close()
        Else
            Close()
            frmpqf.btnNext_Click(Me, e)
        End If
    End Sub


    Private Sub frmMessage_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            If ls = True Then
                Label2.Visible = True
                ' Free-form callers get this fixed text; footer callers keep the label's existing
                ' text.
                If frmpqf Is Nothing Then
                    Label2.Text = "You have recorded your Process Folio successfully. Click on ' X ' button to go back to learning."
                End If
                LblSkills.Visible = False

                PictureBox2.Image = My.Resources.small_task


                Me.AxWindowsMediaPlayer1.URL = My.Application.Info.DirectoryPath & "/Files/lastStepMusic.mp3"
            ElseIf ls = False Then
                Label2.Visible = False
                LblSkills.Text = skills
                LblSkills.Visible = True
                PictureBox2.Image = My.Resources.bird_png
                currentSkillStep += 1S
                Me.AxWindowsMediaPlayer1.URL = My.Application.Info.DirectoryPath & "/Files/stepMusic.mp3"
            End If

            AxWindowsMediaPlayer1.Visible = False
            Me.AxWindowsMediaPlayer1.settings.volume = 100
            Me.AxWindowsMediaPlayer1.Ctlcontrols.play()
            ' Centres the form over the exam form: with left 100, width 1000 and its own width
            ' 400, x is 100 + (1000 - 400) \ 2 = 400.
            x = intExLeft + (intExamFormWidth - Me.Width) \ 2
            Me.Location = New Point(x, y)

            Timer1.Start()


            cnt = 0

        Catch ex As Exception
            use_objLog.WriteToErrorLog("Problem while loading Form Success. :- " & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
            Throw ex
        End Try
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Try
            cnt += 1

            ' Before the 100th tick a last step also falls to the Else branch, so it rises 99
            ' times (693 pixels) before Next is called.
            If cnt = 100 And ls Then
                Timer1.Stop()
                If frmpqf Is Nothing Then
                    frmffqf.btnNext_Click(Me, e)
                Else
                    frmpqf.btnNext_Click(Me, e)
                End If

            Else
                Me.Location = New Point(Me.Location.X, (Me.Location.Y - 7))
                If cnt = 100 Then
                    Timer1.Stop()


                    ' Blocks the calling thread for five seconds. After the restart cnt is already
                    ' past 100, so the form rises on every tick until the Move handler closes it.
                    System.Threading.Thread.Sleep(5000)
                    Timer1.Start()
                End If
            End If
        Catch ex As Exception
            use_objLog.WriteToErrorLog("Problem in Timer of Form Success. :- " & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
            Throw ex
        End Try
    End Sub
    Private Sub use_frmSuccess_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Resets the shared clicked flag on every close, whichever path closed the form.
        clicked = False
        Dispose()
    End Sub
    Private Sub use_frmSuccess_Move(sender As Object, e As EventArgs) Handles Me.Move
        Try
            ' Once the form is fully above the screen top, it shows the click prompt, stops rising
            ' and closes after the move that raised this event is over.
            If Me.Bottom < 0 Then
                clickhere.Show()
                Me.Timer1.Enabled = False
                Me.Timer1.Stop()
                AxWindowsMediaPlayer1.Dispose()
                BeginInvoke(New MethodInvoker(AddressOf Close))
            End If
        Catch ex As Exception
            use_objLog.WriteToErrorLog("Problem in Form Success move. :- " & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
            Throw ex
        End Try
    End Sub
End Class
End Namespace
