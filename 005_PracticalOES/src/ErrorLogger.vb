Imports System.IO

Namespace PracticalOES
''' <summary>
''' Appends one line per call to PracticalOES_ErrorLog.txt in the program's folder. Callers run on
''' the UI thread and on worker threads, so writes are serialised; a failed write is dropped, as
''' the callers log from inside their own Catch blocks.
''' </summary>
Public Class ErrorLogger
    Private Shared ReadOnly logLock As New Object

    Public Sub WriteToErrorLog(ByVal message As String, ByVal detail As String, ByVal title As String)
        Try
            Dim line As String = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " | " & title & " | " & message & " | " & detail
            ' The session id and csrf token are secrets of the exam session and never reach the log.
            If Not String.IsNullOrEmpty(sessionId) Then line = line.Replace(sessionId, "***")
            If Not String.IsNullOrEmpty(csrfToken) Then line = line.Replace(csrfToken, "***")
            SyncLock logLock
                File.AppendAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PracticalOES_ErrorLog.txt"), line & Environment.NewLine)
            End SyncLock
        Catch ex As Exception
        End Try
    End Sub
End Class
End Namespace
