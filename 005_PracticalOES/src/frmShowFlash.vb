' Shows a Flash movie across the whole form and keeps the last FSCommand the movie raises, so code
' holding the form can read the command and its arguments afterwards.
Namespace PracticalOES
Public Class frmShowFlash

    ''' <summary>
    ''' Each new FSCommand overwrites this and strArguments.
    ''' </summary>
    Public strCmdValue As String

    Public strArguments As String

    Private Sub frmShowFlash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The player starts 12 pixels above the form's top.
        ShkWavFlashPlayer.Top = -12
        ShkWavFlashPlayer.Height = Me.Height
        ShkWavFlashPlayer.Left = 0
        ShkWavFlashPlayer.Width = Me.Width
        ShkWavFlashPlayer.Zoom(100)
    End Sub

    Private Sub ShkWavFlashPlayer_FSCommand(ByVal sender As Object, ByVal e As AxShockwaveFlashObjects._IShockwaveFlashEvents_FSCommandEvent) Handles ShkWavFlashPlayer.FSCommand
        strCmdValue = e.command
        strArguments = e.args
    End Sub
End Class
End Namespace
