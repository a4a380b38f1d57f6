Namespace PracticalOES
''' <summary>
''' The "please wait" window shown while an application of the practical is being opened.
''' </summary>
Public Class loading
End Class
End Namespace
