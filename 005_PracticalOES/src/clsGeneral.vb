Namespace PracticalOES
''' <summary>
''' General helpers of the practical forms. The forms each keep one; none of them calls a member
''' yet.
''' </summary>
Public Class clsGeneral
End Class
End Namespace
