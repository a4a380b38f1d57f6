' Pop-up that shows a guided step's image without a control box. It plays a spoken cue whose
' language is read from the case study name. It keeps the footer that opened it, and when it loses
' activation it calls that footer's PictureBox1_Click, so clicking away hands control back to the
' footer.
Namespace PracticalOES
Public Class use_frmImageFile

    Public Sub New(ByVal frm As use_frmPRQuestionFooter)
        InitializeComponent()
        ' The footer is kept so that Deactivate can call back into it.
        _frm = frm
    End Sub

    ' Load image file
    Private Sub frmImageFile_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' to hide close button
        ControlBox = False
        Try
            ' for audio
            If csFileName.Contains("_mr") Then
                AxWindowsMediaPlayer1.URL = My.Application.Info.DirectoryPath & "/Files/showImageMusic_mr.mp3"
            ElseIf csFileName.Contains("_hi") Then
                AxWindowsMediaPlayer1.URL = My.Application.Info.DirectoryPath & "/Files/showImageMusic_hi.mp3"
            Else
                AxWindowsMediaPlayer1.URL = My.Application.Info.DirectoryPath & "/Files/showImageMusic_en.mp3"
            End If
            AxWindowsMediaPlayer1.Visible = False
            ' The Windows Media Player volume runs from 0 to 100, so this is full volume.
            AxWindowsMediaPlayer1.settings.volume = 100
            AxWindowsMediaPlayer1.Ctlcontrols.play()
            ' play audio
            BringToFront()
        Catch ex As Exception
            ' The error is logged, then rethrown to whatever is loading the form.
            use_objLog.WriteToErrorLog("Error while loading Image file Form :- " & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
            Throw ex
        End Try
    End Sub

    ' Method to make the form TopMost without the Focus
    Private Sub MakeTopMost(ByRef lngHwnd As Integer)
        Dim x As Integer
        Dim Y As Integer
        Dim cx As Object
        Dim cy As Integer
        x = Me.Left
        Y = Me.Top
        cx = Me.Width
        cy = Me.Height
        SetWindowPos(lngHwnd, HWND_TOPMOST, x, cx, Y, cy, CInt(TOPMOST_FLAGS))
        Me.Width = cx
    End Sub

    Public Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Disposing the player first stops the audio before the form closes.
        AxWindowsMediaPlayer1.Dispose()
        Close()
    End Sub

    Private Sub use_frmImageFile_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
    End Sub

    Private Sub use_frmImageFile_Deactivate(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Deactivate
        ' Any switch away from the image, such as a click elsewhere, runs the footer's
        ' picture-click handler with this form as sender.
        _frm.PictureBox1_Click(sender, e)
    End Sub
End Class
End Namespace
