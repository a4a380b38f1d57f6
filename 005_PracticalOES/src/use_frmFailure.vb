' Pop-up for a guided step that is not yet done. It centres itself on the exam form's size and
' plays the wrong-step sound through a hidden media player. Its button stops the sound, clears the
' shared clicked flag and closes the form.
Namespace PracticalOES
Public Class use_frmFailure
    Dim blans As Boolean
    Dim intExamFormHeight As Integer
    Dim intExamFormWidth As Integer
    Dim intExLeft As Integer
    Dim intExTop As Integer
    Dim frmpqf As use_frmPRQuestionFooter
    Dim frmprac As use_frmPerformPractical
    Private x As Integer
    Private y As Integer
    Private x1 As Integer
    Private cnt As Short

    Public Sub New(ByVal blAnswerStatus As Boolean, ByVal intExHeight As Integer, ByVal intExWidth As Integer, ByVal intleft As Boolean, ByVal inttop As Integer, ByVal skil As Integer, ByVal frmPRQFooter As use_frmPRQuestionFooter)
        blans = blAnswerStatus
        InitializeComponent()
        ' The exam form's size is kept for centring in Load.
        intExamFormHeight = intExHeight
        intExamFormWidth = intExWidth
        intExLeft = intleft
        intExTop = inttop
        frmpqf = frmPRQFooter
    End Sub

    Public Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' Disposing the player stops the sound before the form closes, and clicked is set back to
        ' False.
        AxWindowsMediaPlayer1.Dispose()
        clicked = False
        Me.Close()
    End Sub

    Private Sub frmWrong_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Integer division centres on size only: a 1024-wide exam form and a 400-wide pop-up give
        ' Left 312.
        Left = (intExamFormWidth - Width) \ 2
        Top = (intExamFormHeight - Height) \ 2

        Try
            AxWindowsMediaPlayer1.URL = My.Application.Info.DirectoryPath & "/Files/wrongStepMusic.mp3"
            ' The player is hidden so only its sound shows.
            AxWindowsMediaPlayer1.Visible = False
            AxWindowsMediaPlayer1.settings.volume = 100
            AxWindowsMediaPlayer1.Ctlcontrols.play()
        Catch ex As Exception
            ' The error is logged, then rethrown to whatever is loading the form.
            use_objLog.WriteToErrorLog("Error while loading Failure Form :- " & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
            Throw ex
        End Try
    End Sub
End Class
End Namespace
