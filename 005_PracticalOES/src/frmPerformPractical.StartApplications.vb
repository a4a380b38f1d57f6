Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Data.OleDb
Imports System.Diagnostics
Imports INSPIREPQ
Imports System.Drawing.Printing
Imports WMPLib
Imports System.Data.SqlClient
Imports PracticalOESServiceLayer
Imports Newtonsoft.Json

Namespace PracticalOES
Partial Public Class frmPerformPractical
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on its own thread from PreLoadSettings for the ERATRAC category. It starts TrackerX
    ''' with a new JSON path as its only argument and records the process id that the submit handler
    ''' later kills.
    ''' </summary>
    Private Sub startTrackerX()

        Try
            ' The tick count gives each start a new JSON file name.
            trackerXJsonFile = My.Application.Info.DirectoryPath + "\TrackerX\json\" + DateTime.Now.Ticks.ToString() + ".json"
            ' The path is quoted so that it stays one argument, also when the folder name has spaces.
            trackerApplicationId = Process.Start(My.Application.Info.DirectoryPath + "\TrackerX\TrackerX.exe", """" + trackerXJsonFile + """").Id
            ' Blocks until TrackerX is idle for input, so the Join in PreLoadSettings returns only
            ' after the tracker is ready.
            Process.GetProcessById(trackerApplicationId).WaitForInputIdle()
        Catch ex As Exception
            objLog.WriteToErrorLog(ex.Message, ex.StackTrace, "ERROR")
            MessageBox.Show(ex.Message, "Program Error Message!!! Contact your Support Executive", MessageBoxButtons.OK, MessageBoxIcon.Error)
            blReloadPracticalQuestion = True
            ' After both threads join, PreLoadSettings treats a close reason of 0 as a failed
            ' start and counts a reload.
            appCloseReason = 0
        End Try
    End Sub

    ''' <summary>
    ''' Downloads the item's template into the TrackerX templates folder and opens it with its
    ''' associated application, in parallel with startTrackerX.
    ''' </summary>
    Private Sub startTemplateApplication()

        Try
            ' An empty, whitespace-only or "null" name skips the template entirely.
            If strPRFileName <> "" And strPRFileName <> "null" And IsDBNull(strPRFileName) = False And Not String.IsNullOrEmpty(strPRFileName) And Not String.IsNullOrWhiteSpace(strPRFileName) Then

                ' GetFullPath resolves ".." parts, so a name such as "..\a.txt" lands outside this
                ' folder and fails the StartsWith check below.
                Dim templatesFolder As String = IO.Path.GetFullPath(My.Application.Info.DirectoryPath + "\TrackerX\templates\")
                trackerXTemplateFile = IO.Path.GetFullPath(IO.Path.Combine(templatesFolder, strPRFileName))
                If Not trackerXTemplateFile.StartsWith(templatesFolder, StringComparison.OrdinalIgnoreCase) Then
                    Throw New IO.IOException("Invalid template file name: " + strPRFileName)
                End If
                ' The two-argument DownloadFile does not overwrite an existing file, so an old
                ' copy is removed first.
                If (IO.File.Exists(trackerXTemplateFile)) Then
                    IO.File.Delete(trackerXTemplateFile)
                End If
                My.Computer.Network.DownloadFile(oesAppUrl + "resources/WebFiles/images/" + strPRFileName, trackerXTemplateFile)
                ' No process comes back when an application that is already running opens the file.
                Dim objTemplate As Process = Process.Start(trackerXTemplateFile)
                If objTemplate IsNot Nothing Then
                    templateApplicationId = objTemplate.Id
                    Process.GetProcessById(templateApplicationId).WaitForInputIdle()
                End If
            End If
        Catch ex As Exception
            objLog.WriteToErrorLog(ex.Message, ex.StackTrace, "ERROR")
            MessageBox.Show(ex.Message, "Program Error Message!!! Contact your Support Executive", MessageBoxButtons.OK, MessageBoxIcon.Error)
            blReloadPracticalQuestion = True
            ' Either thread's failure can make PreLoadSettings count a reload, because both
            ' threads set the same flags.
            appCloseReason = 0
        End Try
    End Sub


End Class
End Namespace
