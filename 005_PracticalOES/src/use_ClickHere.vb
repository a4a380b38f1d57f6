' Places the prompt near the bottom-right of the opening form.
Namespace PracticalOES
Public Class use_ClickHere

    Private Sub use_ClickHere_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Its right edge sits 227 pixels inside the opening form's width: 1024 - 227 - 200 gives
        ' Left 597 for a 200-wide prompt.
        Dim intLeft As Integer = ApplicationCloser.Instance.OpeningForm.Width - 227 - Me.Width
        Dim intTop As Integer = ApplicationCloser.Instance.OpeningForm.Height - 40 - Me.Height
        Me.Location = New Point(intLeft, intTop)
    End Sub
End Class
End Namespace
