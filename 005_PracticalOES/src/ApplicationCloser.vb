Imports System.Reflection

Namespace PracticalOES
''' <summary>
''' Keeps the exam-client form that opened the practical and hands control and the result back
''' to it. AppInfo and EvidenceAppInfo name a static method of the exam client as
''' "assembly|type|method|key". With no AppInfo the practical was started on its own, and closing
''' it ends the program.
''' </summary>
Public Class ApplicationCloser
    Public Shared ReadOnly Instance As New ApplicationCloser

    Public Property OpeningForm As Form
    Public Property AppInfo As String
    Public Property EvidenceAppInfo As String

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Called from the closing form's FormClosing. The exam client closes that form again, so its
    ''' method is queued on the opening form and runs once this close has finished.
    ''' </summary>
    Public Sub returnToExamClient(ByVal closingForm As Form, ByVal reason As Object, ByVal answerStatus As Boolean, ByVal answerJSONText As String, ByVal pracSaveStatus As Boolean)
        If String.IsNullOrEmpty(AppInfo) Then
            End
        End If
        Dim key As String = Nothing
        Dim method As MethodInfo = FindMethod(AppInfo, key)
        Dim args() As Object = {OpeningForm, closingForm, key, reason, answerStatus, answerJSONText, itemID, pracSaveStatus}
        OpeningForm.BeginInvoke(New MethodInvoker(Sub()
                                                      Try
                                                          method.Invoke(Nothing, args)
                                                      Catch ex As Exception
                                                          use_objLog.WriteToErrorLog("Return to exam client :- " & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
                                                      End Try
                                                  End Sub))
    End Sub

    ''' <summary>
    ''' Asks the exam client to capture its evidence for the item being submitted. Nothing is
    ''' captured when the exam client gave no EvidenceAppInfo.
    ''' </summary>
    Public Sub getCandidateEvidencesOnSubmitClick(ByVal callingForm As Form, ByVal obj As Object, ByVal itemID As Long)
        If String.IsNullOrEmpty(EvidenceAppInfo) Then
            Exit Sub
        End If
        FindMethod(EvidenceAppInfo, Nothing).Invoke(Nothing, New Object() {OpeningForm, callingForm, obj, itemID})
    End Sub

    ''' <summary>
    ''' Finds the static method that an "assembly|type|method|key" string names among the loaded
    ''' assemblies, and returns its key.
    ''' </summary>
    Private Function FindMethod(ByVal info As String, ByRef key As String) As MethodInfo
        Dim parts() As String = info.Split("|"c)
        key = parts(3)
        Dim asm As Assembly = AppDomain.CurrentDomain.GetAssemblies().First(Function(a) a.GetName().Name = parts(0))
        Return asm.GetType(parts(1), True).GetMethod(parts(2), BindingFlags.Public Or BindingFlags.Static)
    End Function

End Class
End Namespace
