Namespace PracticalOES
''' <summary>
''' Opens a practical question. The exam client passes its query values as a list; the
''' standalone start passes the form that has already set the session values. Both show the
''' practical modelessly and return at once, so the caller goes on with its own work.
''' </summary>
Public Class ApplicationStart

    Public Sub New(ByRef list As Dictionary(Of String, Object))
        Dim frmPractical As New frmPerformPractical(list)
        frmPractical.Show()
    End Sub

    ''' <summary>
    ''' "use" and "diy" open the instruction bar of the step-by-step practical; every other type
    ''' opens the question bar.
    ''' </summary>
    Public Sub New(ByRef openingForm As Object)
        If practicalType = "use" Or practicalType = "diy" Then
            Dim frmUse As New use_frmPerformPractical(openingForm)
            frmUse.Show()
        Else
            Dim frmPractical As New frmPerformPractical(openingForm)
            frmPractical.Show()
        End If
    End Sub

End Class
End Namespace
