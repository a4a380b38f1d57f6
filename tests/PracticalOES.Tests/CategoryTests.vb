Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports AxShockwaveFlashObjects
Imports Microsoft.Office.Interop
Imports Newtonsoft.Json.Linq
Imports Xunit

''' <summary>
''' Each practical category from the exam client's start to the saved answer: the bar opens the task,
''' the candidate works in it, and Save &amp; Next checks the work against the server's answer rows, saves
''' the result and hands control back to the exam client.
''' </summary>
Public Class CategoryTests
    Implements IClassFixture(Of ExamServerFixture)

    ' The server's item of each category (stubs/ExamServer/data); its candidate exam item is 4950 + n and
    ' its item language 366880 + n for item 344000 + n.
    Private Shared ReadOnly Items As New Dictionary(Of String, Integer) From {
        {"MS Word", 344001}, {"MS Excel", 344002}, {"MS PowerPoint", 344003}, {"MS Outlook", 344004},
        {"INSPIREPQ", 344006}, {"Database", 344007}, {"Internet Explorer", 344008}, {"ERATRAC", 344009}}
    Private Const Steps As String = "[{""Description"":""Open Start menu""},{""Description"":""Open Control Panel""},{""Description"":""Change date format""}]"
    Private Const FirstStep As String = "[{""Description"":""Open Start menu""}]"
    Private ReadOnly server As ExamServerFixture

    Public Sub New(server As ExamServerFixture)
        Me.server = server
    End Sub

    <Theory>
    <InlineData("MS Word", True)>
    <InlineData("MS Word", False)>
    <InlineData("MS Excel", True)>
    <InlineData("MS Excel", False)>
    <InlineData("MS PowerPoint", True)>
    <InlineData("MS PowerPoint", False)>
    <InlineData("MS Outlook", True)>
    <InlineData("MS Outlook", False)>
    <InlineData("INSPIREPQ", True)>
    <InlineData("INSPIREPQ", False)>
    <InlineData("Database", True)>
    <InlineData("Database", False)>
    <InlineData("Internet Explorer", True)>
    <InlineData("Internet Explorer", False)>
    <InlineData("ERATRAC", True)>
    <InlineData("ERATRAC", False)>
    Public Sub SaveAndNextSavesTheCheckedAnswerAndReturnsToTheExamClient(category As String, right As Boolean)
        Dim saved = RunItem(Items(category), Sub() DoTask(category, right), "lblSubmit")

        Assert.NotNull(saved)
        Assert.Equal(Items(category).ToString(), saved("itemID").ToString())
        Assert.Equal(right.ToString(), saved("isCorrect").ToString())
        Assert.Equal("1", saved("marksPerItem").ToString())
        Assert.Equal("1", ExamClientStandIn.Returned(3))
        Assert.Equal(right, ExamClientStandIn.Returned(4))
        If category = "ERATRAC" Then
            Assert.Equal(If(right, Steps, FirstStep), saved("answerJSONText").ToString())
        End If
    End Sub

    <Fact>
    Public Sub SaveAndNextChecksOnlyTheAnswerRowsOfTheItemsLanguage()
        ' Item 344010 is item 344003 with its answer rows in Hindi as well.
        Dim saved = RunItem(344010, Sub() DoTask("MS PowerPoint", True), "lblSubmit")

        Assert.Equal("True", saved("isCorrect").ToString())
    End Sub

    <Fact>
    Public Sub SaveAndNextSavesTheAnswerWhenTrackerXHasAlreadyEnded()
        Dim saved = RunItem(Items("ERATRAC"), Sub()
                                                  DoTask("ERATRAC", True)
                                                  ' The candidate has closed TrackerX before Save & Next.
                                                  Dim bar = Application.OpenForms.OfType(Of frmPerformPractical)().Last()
                                                  Dim tracker = Process.GetProcessById(GetType(frmPerformPractical).GetField("trackerApplicationId", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(bar))
                                                  tracker.Kill()
                                                  tracker.WaitForExit()
                                              End Sub, "lblSubmit")

        Assert.Equal("True", saved("isCorrect").ToString())
        Assert.Equal(Steps, saved("answerJSONText").ToString())
    End Sub

    <Fact>
    Public Sub CancelSavesNothingAndReturnsReasonZero()
        Dim saved = RunItem(Items("MS Word"), Sub() DoTask("MS Word", True), "lblCancel")

        Assert.Null(saved)
        Assert.Equal("0", ExamClientStandIn.Returned(3))
        Assert.Equal(False, ExamClientStandIn.Returned(4))
        Assert.Null(Session("interop_MSWord").ActiveDocument)
    End Sub

    ''' <summary>
    ''' The candidate's work in the task of the category: the answer the server expects when right, a
    ''' different one when not.
    ''' </summary>
    Private Shared Sub DoTask(category As String, right As Boolean)
        Select Case category
            Case "MS Word"
                Dim doc = Session("interop_MSWord").ActiveDocument
                Dim sentence = doc.Sentences.Add("Dear Sir, ")
                If right Then sentence.Font.Name = "Arial"
                Dim table = doc.Tables.Add(doc.Range(), 2, 2)
                table.Cell(2, 1).Range.Text = "450"
                ' The check reads the second column's width; the first keeps its own.
                table.Columns(2).Width = 200
            Case "MS Excel"
                Session("interop_MSExcel").Range("B3").Formula = If(right, "=SUM(B1:B2)", "=B1*B2")
            Case "MS PowerPoint"
                Dim slide = New PowerPoint.Application().ActivePresentation.Slides.Add(1, PowerPoint.PpSlideLayout.ppLayoutBlank)
                slide.Shapes.AddTextbox(1, 10, 10, 400, 40).TextFrame.TextRange.Text = If(right, "Quarterly results", "Quarterly figures")
            Case "MS Outlook"
                Dim contacts = New Outlook.Application().GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts).Items
                For i = 1 To contacts.Count
                    If contacts(i).Subject = If(right, "Manoj", "Kiran Joshi") Then
                        contacts(i).Delete()
                        Exit For
                    End If
                Next
            Case "INSPIREPQ"
                ' The check reads the desktop folder, which a Windows account always has.
                Dim desktop = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
                Directory.CreateDirectory(If(right, Path.Combine(desktop, "Miscellaneous"), desktop))
            Case "Database", "Internet Explorer"
                Dim movie = Application.OpenForms.OfType(Of frmShowFlash)().Last().Controls.OfType(Of AxShockwaveFlash)().First()
                movie.RaiseOnFSCommand("result", If(right, "1", "0"))
            Case "ERATRAC"
                ' TrackerX records the candidate's steps into its file; here they are written as it would.
                Dim folder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TrackerX", "json")
                Dim recording As String = Nothing
                Assert.True(WaitFor(Function()
                                        recording = If(Directory.Exists(folder), Directory.GetFiles(folder).OrderBy(Function(f) f).LastOrDefault(), Nothing)
                                        Return recording IsNot Nothing AndAlso File.ReadAllText(recording) = "[]"
                                    End Function))
                File.WriteAllText(recording, If(right, Steps, FirstStep))
        End Select
    End Sub

    ''' <summary>
    ''' Opens the item as the exam client does, lets the candidate work once the task is open, clicks the
    ''' bar's button and waits until the practical has handed back to the exam client. Returns the answer
    ''' the server saved, or Nothing when none was saved. The practical runs on a thread of its own, as on
    ''' the program's UI thread, so that an error message box fails the test after a minute instead of
    ''' stopping the run.
    ''' </summary>
    Private Function RunItem(item As Integer, task As Action, button As String) As JObject
        Dim savedBefore = server.Records().Length
        ExamClientStandIn.Returned = Nothing
        RunOnUiThread(Sub()
                          Dim examClient As New Form With {.Width = 1024, .Height = 700}
                          examClient.Show()
                          Dim list As New Dictionary(Of String, Object) From {
                              {"ceid", "771188738"}, {"iid", item}, {"ciaid", item - 344000 + 4950}, {"eid", "14"}, {"cid", "132"},
                              {"uid", "candidate.b76__1"}, {"OESUrl", server.Url}, {"marksPerItem", "1"}, {"negMarksPerItem", "0"},
                              {"lname", "English"}, {"lid", "ec0f0fd4-dbe6-446b-be59-a6edea276479"}, {"ilid", item - 344000 + 366880},
                              {"openingfrm", examClient}, {"AppInfo", ExamClientStandIn.AppInfo}}
                          Dim start As New ApplicationStart(list)
                          ' The bar prepares the task when it is first shown; that has run once the messages are handled.
                          Application.DoEvents()
                          Dim bar = Application.OpenForms.OfType(Of frmPerformPractical)().Last()
                          task()
                          Click(bar, button)
                          Assert.True(WaitFor(Function() ExamClientStandIn.Returned IsNot Nothing))
                          Assert.True(bar.IsDisposed)
                          examClient.Dispose()
                      End Sub)
        Dim saved = server.Records()
        Return If(saved.Length > savedBefore, JObject.Parse(saved.Last()), Nothing)
    End Function
End Class
