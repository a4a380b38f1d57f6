Namespace PracticalOES
''' <summary>
''' Hides the Windows taskbar while a step-by-step practical is on screen and shows it again
''' afterwards. A taskbar that cannot be found or switched is logged and left as it is.
''' </summary>
Module modTaskbar
    Private Declare Function FindWindow Lib "user32.dll" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    Private Declare Function ShowWindow Lib "user32.dll" (ByVal hwnd As IntPtr, ByVal nCmdShow As Integer) As Integer
    Private Const SW_HIDE As Integer = 0
    Private Const SW_SHOW As Integer = 5

    Public Sub TaskbarShow()
        SetTaskbar(SW_SHOW)
    End Sub

    Public Sub TaskbarHide()
        SetTaskbar(SW_HIDE)
    End Sub

    Private Sub SetTaskbar(ByVal nCmdShow As Integer)
        Try
            ShowWindow(FindWindow("Shell_TrayWnd", Nothing), nCmdShow)
        Catch ex As Exception
            use_objLog.WriteToErrorLog("Taskbar :- " & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
        End Try
    End Sub
End Module
End Namespace
