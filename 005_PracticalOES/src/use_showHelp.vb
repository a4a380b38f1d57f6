' Help window that hosts a Shockwave Flash player at 100 percent zoom. It keeps the command and
' arguments of the last FSCommand in public fields for callers to read. Whenever it loses
' activation, it hands control back to the question footer's help handler.
Imports Microsoft.Office.Core
Namespace PracticalOES
Public Class use_showHelp
    Public strCmdValue As String
    Public strArguments As String
    Private _frm As use_frmPRQuestionFooter
    Public Sub New(frm As use_frmPRQuestionFooter)

        ' This call is required by the designer.
        InitializeComponent()
        _frm = frm
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub use_showHelp_Load(sender As Object, e As EventArgs) Handles Me.Load
        ShkWavFlashPlayer.Zoom(100)
        Me.BringToFront()


    End Sub
    Private Sub ShkWavFlashPlayer_FSCommand(sender As Object, e As AxShockwaveFlashObjects._IShockwaveFlashEvents_FSCommandEvent) Handles ShkWavFlashPlayer.FSCommand
        strCmdValue = e.command
        strArguments = e.args
    End Sub

    Private Sub use_showHelp_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate
        _frm.pbHelp_Click(sender, e)
    End Sub


End Class
End Namespace
