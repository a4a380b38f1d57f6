Imports System.IO
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The exam-server stand-in, in this process, on a free port.
''' </summary>
Public Class ExamServerFixture
    Implements IDisposable

    Public ReadOnly Url As String
    Private ReadOnly recordFile As String = Path.GetTempFileName()
    Private ReadOnly server As ExamServer.Server

    Public Sub New()
        server = New ExamServer.Server(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data"), recordFile)
        Url = "http://127.0.0.1:" & server.Start(0) & "/"
    End Sub

    ''' <summary>The requests the server has recorded so far (saved answers), one JSON line each.</summary>
    Public Function Records() As String()
        Return File.ReadAllLines(recordFile)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Stop()
        File.Delete(recordFile)
    End Sub
End Class

''' <summary>
''' Stands in for the exam client's ThirdPartyAppHandler.CloseApp: records what the practical hands
''' back and closes the practical's form again, as the exam client does.
''' </summary>
Public Class ExamClientStandIn
    Public Shared ReadOnly AppInfo As String = GetType(ExamClientStandIn).Assembly.GetName().Name & "|" & GetType(ExamClientStandIn).FullName & "|CloseApp|PRT1.0"
    Public Shared Returned As Object()
    Public Shared ClosingFormWasClosed As Boolean

    Public Shared Sub CloseApp(openingForm As Form, closingForm As Form, closingID As String, obj As Object, answerStatus As Boolean, answerJSONText As String, itemID As Long, blnPracSaveStatus As Boolean)
        ClosingFormWasClosed = closingForm.IsDisposed
        Returned = {openingForm, closingForm, closingID, obj, answerStatus, answerJSONText, itemID, blnPracSaveStatus}
        closingForm.Close()
    End Sub
End Class

Public Class StartTests
    Implements IClassFixture(Of ExamServerFixture)

    Private Const Question As String = "Change the font of the first sentence to Arial."
    Private ReadOnly server As ExamServerFixture

    Public Sub New(server As ExamServerFixture)
        Me.server = server
    End Sub

    <Fact>
    Public Sub ExamClientStartShowsTheQuestionAndGetsTheCancelBack()
        RunOnUiThread(AddressOf ExamClientStart)
    End Sub

    Private Sub ExamClientStart()
        Dim examClient As New Form With {.Width = 1024, .Height = 700}
        examClient.Show()
        Dim list As New Dictionary(Of String, Object) From {
            {"ceid", "771188738"}, {"iid", "343992"}, {"ciaid", "4944"}, {"eid", "14"}, {"cid", "132"},
            {"uid", "candidate.b76__1"}, {"OESUrl", server.Url}, {"marksPerItem", "1"}, {"negMarksPerItem", "0"},
            {"lname", "English"}, {"lid", "ec0f0fd4-dbe6-446b-be59-a6edea276479"}, {"sessionId", "session-1"},
            {"csrfToken", "token-1"}, {"ilid", "366871"}, {"openingfrm", examClient},
            {"AppInfo", ExamClientStandIn.AppInfo}}
        ExamClientStandIn.Returned = Nothing

        Dim start As New ApplicationStart(list)

        Dim bar As frmPerformPractical = Nothing
        Assert.True(WaitFor(Function()
                                bar = Application.OpenForms.OfType(Of frmPerformPractical)().FirstOrDefault()
                                Return bar IsNot Nothing AndAlso bar.Visible AndAlso FooterQuestion() = Question
                            End Function))

        ' The exam client's forceCloseApp closes the bar; the practical hands the cancel back after
        ' its own close has finished.
        bar.Close()
        Assert.True(WaitFor(Function() ExamClientStandIn.Returned IsNot Nothing))
        Assert.Same(examClient, ExamClientStandIn.Returned(0))
        Assert.Same(bar, ExamClientStandIn.Returned(1))
        Assert.Equal("PRT1.0", ExamClientStandIn.Returned(2))
        Assert.Null(ExamClientStandIn.Returned(3))
        Assert.Equal(343992L, ExamClientStandIn.Returned(6))
        Assert.True(ExamClientStandIn.ClosingFormWasClosed)
        Assert.Empty(Application.OpenForms.OfType(Of frmPRQuestionFooter)())
        examClient.Dispose()
    End Sub

    <Fact>
    Public Sub StandaloneStartShowsTheQuestionFromTheConfiguredServer()
        RunOnUiThread(AddressOf StandaloneStart)
    End Sub

    Private Sub StandaloneStart()
        ' The standalone start asks the server that PracticalOES's OESUrl setting names; here that
        ' is the stand-in.
        Dim settings As Object = GetType(mdiQOESMain).Assembly.GetType("My.MySettings").GetProperty("Default").GetValue(Nothing)
        settings("OESUrl") = server.Url
        Dim main As New mdiQOESMain()
        main.Show()

        Dim bar As frmPerformPractical = Nothing
        Assert.True(WaitFor(Function()
                                bar = Application.OpenForms.OfType(Of frmPerformPractical)().FirstOrDefault()
                                Return bar IsNot Nothing AndAlso bar.Visible AndAlso FooterQuestion() = Question
                            End Function))
        Assert.Same(main, ApplicationCloser.Instance.OpeningForm)

        ' Closing the practical would end the program, so the forms are only disposed.
        For Each frm In Application.OpenForms.Cast(Of Form)().ToList()
            frm.Dispose()
        Next
        main.Dispose()
    End Sub

    Private Shared Function FooterQuestion() As String
        Dim footer = Application.OpenForms.OfType(Of frmPRQuestionFooter)().FirstOrDefault()
        Return If(footer Is Nothing, Nothing, footer.Controls.Find("rtxtQuestion", True)(0).Text)
    End Function
End Class

''' <summary>
''' What the tests do on the practical's own UI thread.
''' </summary>
Public Module UiThread
    ''' <summary>
    ''' Runs a test on a thread of its own, which pumps its messages like the program's UI thread,
    ''' and waits at most the given minutes for it: an error message box of the practical then fails
    ''' the test instead of stopping the run.
    ''' </summary>
    Public Sub RunOnUiThread(test As Action, Optional minutes As Integer = 1)
        Dim failure As ExceptionDispatchInfo = Nothing
        Dim ui As New Thread(Sub()
                                 Try
                                     test()
                                 Catch ex As Exception
                                     failure = ExceptionDispatchInfo.Capture(ex)
                                 End Try
                             End Sub)
        ui.IsBackground = True
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        Assert.True(ui.Join(TimeSpan.FromMinutes(minutes)), "The practical's thread was still busy after " & minutes & " minute(s).")
        If failure IsNot Nothing Then failure.Throw()
    End Sub

    ''' <summary>
    ''' Runs this thread's messages until the condition holds, for at most 30 seconds.
    ''' </summary>
    Public Function WaitFor(condition As Func(Of Boolean)) As Boolean
        Dim waited = Stopwatch.StartNew()
        While Not condition() AndAlso waited.Elapsed < TimeSpan.FromSeconds(30)
            Application.DoEvents()
            Thread.Sleep(20)
        End While
        Return condition()
    End Function

    Public Function Find(form As Form, name As String) As Control
        Return form.Controls.Find(name, True).Single()
    End Function

    ''' <summary>A click on a control of a form, as the candidate's.</summary>
    Public Sub Click(form As Form, name As String)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Find(form, name), {EventArgs.Empty})
    End Sub

    ''' <summary>A session value of the practical (modDeclarations), such as the Office application it opened.</summary>
    Public Function Session(name As String) As Object
        Return GetType(ApplicationStart).Assembly.GetType("PracticalOES.modDeclarations").GetField(name, BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
    End Function

    ''' <summary>Sets a session value of the practical, as its host or a new process does.</summary>
    Public Sub SetSession(name As String, value As Object)
        GetType(ApplicationStart).Assembly.GetType("PracticalOES.modDeclarations").GetField(name).SetValue(Nothing, value)
    End Sub
End Module
