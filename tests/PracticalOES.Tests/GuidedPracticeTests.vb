Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Imports Xunit

''' <summary>
''' The guided practice ("use" and "diy") as its host opens it: the host encrypts the case study, sets
''' the session values and calls ApplicationStart with its own form; the candidate works in the task
''' and goes through the steps with the footer; closing the bar hands the return address to the host.
''' </summary>
Public Class GuidedPracticeTests
    Private Const EraReturnUrl As String = "http://127.0.0.1/ERA/caseStudyStatus"
    Private Const Parameters As String = "jobrole=DataEntryOperator&pid=7&skill=OfficeBasics"
    Private Shared ReadOnly Portfolio As String = Path.Combine(Path.GetTempPath(), "GuidedPracticeTests") & Path.DirectorySeparatorChar

    <Theory>
    <InlineData("cs_word")>
    <InlineData("cs_excel")>
    <InlineData("cs_powerpoint")>
    Public Sub AStepFailsUntilTheCandidateHasDoneItAndThenLeadsToTheNextStep(caseStudy As String)
        Dim url = Practise(caseStudy, "use", Sub(bar, footer)
                                                 Click(footer, "btnNext")
                                                 Assert.Equal("Step 1 of 2", Find(footer, "lblStep").Text)
                                                 Click(Application.OpenForms.OfType(Of use_frmFailure)().Single(), "Button1")
                                                 DoStep(caseStudy, 1)
                                                 Click(footer, "btnNext")
                                                 ' The success pop-up is centred over the host's form.
                                                 Dim success = Application.OpenForms.OfType(Of use_frmSuccess)().Single()
                                                 Assert.Equal(100 + (1024 - success.Width) \ 2, success.Left)
                                                 Assert.Equal("Step 2 of 2", Find(footer, "lblStep").Text)
                                                 Assert.Equal("Submit", Find(footer, "btnNext").Text)
                                             End Sub)
        Assert.StartsWith(EraReturnUrl & "?csid=" & caseStudy & "&csstatus=False&", url)
    End Sub

    <Fact>
    Public Sub SubmitOnTheLastStepFinishesTheCaseStudyAndTheXHandsItsStatusToTheHost()
        Dim url = Practise("cs_word", "diy", Sub(bar, footer)
                                                 ' "diy" works on a copy of the task in the portfolio folder.
                                                 Assert.Equal(Portfolio & "diy_DataEntryOperator_OfficeBasics_7_cs_word.docx", Session("interop_MSWord").ActiveDocument.FullName)
                                                 DoStep("cs_word", 1)
                                                 Click(footer, "btnNext")
                                                 ' Next is free again once the success pop-up has risen off the screen and
                                                 ' closed itself.
                                                 Assert.True(WaitFor(Function() Not Application.OpenForms.OfType(Of use_frmSuccess)().Any()))
                                                 Assert.False(Session("clicked"))
                                                 DoStep("cs_word", 2)
                                                 Click(footer, "btnNext")
                                                 Assert.True(WaitFor(Function() Session("finalansStatus")))
                                                 Assert.False(Find(footer, "btnNext").Enabled)
                                                 ' The screenshot of the finished work is a JPEG, as its name says.
                                                 Assert.Equal(New Byte() {&HFF, &HD8}, File.ReadAllBytes(Portfolio & "thb_DataEntryOperator_OfficeBasics_7_cs_word.jpg").Take(2))
                                                 Click(bar, "lblExit")
                                             End Sub)
        Assert.Matches("^" & EraReturnUrl & "\?csid=cs_word&csstatus=True&tspent=\d+&" & Parameters & "$", url)
    End Sub

    <Fact>
    Public Sub TheCountdownShowsTheZeroSecondOfEachMinute()
        Practise("cs_word", "use", Sub(bar, footer)
                                       Dim minutes = Find(footer, "Label1")
                                       Dim seconds = Find(footer, "Label3")
                                       minutes.Text = "01"
                                       seconds.Text = "01"
                                       Assert.True(WaitFor(Function() seconds.Text <> "01"))
                                       Assert.Equal("01:00", minutes.Text & ":" & seconds.Text)
                                       Assert.True(WaitFor(Function() seconds.Text <> "00"))
                                       Assert.Equal("00:59", minutes.Text & ":" & seconds.Text)
                                   End Sub)
    End Sub

    ''' <summary>
    ''' The candidate's work for a step of a case study, done in the Office application the practical opened.
    ''' </summary>
    Private Shared Sub DoStep(caseStudy As String, stepNo As Integer)
        Select Case caseStudy & stepNo
            Case "cs_word1"
                Session("interop_MSWord").ActiveDocument.Range().Text = "© Sunrise Traders"
            Case "cs_word2"
                Session("interop_MSWord").ActiveDocument.Range().Font.Bold = -1
            Case "cs_excel1"
                Session("interop_MSExcel").Range("A1").Value = "Sales"
            Case "cs_excel2"
                Session("interop_MSExcel").Range("A1").Font.Size = 14
            Case "cs_powerpoint1"
                Session("interop_MSPowerPoint").ActivePresentation.Slides.Add(1, PowerPoint.PpSlideLayout.ppLayoutBlank).Shapes.AddTextbox(1, 10, 10, 400, 40)
            Case "cs_powerpoint2"
                Dim text = Session("interop_MSPowerPoint").ActivePresentation.Slides(1).Shapes(1).TextFrame.TextRange
                text.Text = "Results"
                text.Font.Size = 32
        End Select
    End Sub

    ''' <summary>
    ''' Plays the host: encrypts the case study with the service layer, sets the session values as in a new
    ''' process, opens the practical with its own form and lets the candidate act on the bar and footer.
    ''' Closes the bar if the candidate left it open and returns the address it handed to the host. The
    ''' practical runs on a thread of its own, so that an error message box fails the test instead of
    ''' stopping the run.
    ''' </summary>
    Private Function Practise(caseStudy As String, practiceType As String, candidate As Action(Of use_frmPerformPractical, Form)) As String
        ExamClientStandIn.Returned = Nothing
        RunOnUiThread(Sub()
                          Dim files = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Files")
                          Directory.CreateDirectory(Path.Combine(files, "xmlFiles"))
                          Dim encrypted = Path.Combine(files, "xmlFiles", If(practiceType = "diy", "DIY_", "") & caseStudy & ".xml")
                          Assert.True(New PracticalOESServiceLayer.PracticalOESServices(False).encryptFile(Path.Combine(files, "xmlFiles-plain", caseStudy & ".xml"), encrypted, Session("salt")))
                          If Directory.Exists(Portfolio) Then Directory.Delete(Portfolio, True)
                          Directory.CreateDirectory(Portfolio)
                          For Each value In New Dictionary(Of String, Object) From {
                              {"practicalType", practiceType}, {"csFileName", caseStudy}, {"eraReturnUrl", EraReturnUrl},
                              {"r_parametrs", Parameters}, {"r_laggrID", "laggrid=12"}, {"destFilePath", Portfolio},
                              {"finalansStatus", False}, {"clicked", False}}
                              SetSession(value.Key, value.Value)
                          Next
                          Dim host As New Form With {.StartPosition = FormStartPosition.Manual, .Left = 100, .Width = 1024, .Height = 700}
                          host.Show()
                          ApplicationCloser.Instance.OpeningForm = host
                          ApplicationCloser.Instance.AppInfo = ExamClientStandIn.AppInfo
                          Dim openingForm As Object = host
                          Dim start As New ApplicationStart(openingForm)
                          Application.DoEvents()
                          Dim bar = Application.OpenForms.OfType(Of use_frmPerformPractical)().Last()
                          candidate(bar, Application.OpenForms.Cast(Of Form)().Last(Function(f) TypeOf f Is use_frmPRQuestionFooter OrElse TypeOf f Is use_freeFormQuestionFooter))
                          If Not bar.IsDisposed Then bar.lblExit_Click(Nothing, EventArgs.Empty)
                          Assert.True(WaitFor(Function() ExamClientStandIn.Returned IsNot Nothing))
                          Assert.Same(host, ExamClientStandIn.Returned(0))
                          host.Dispose()
                      End Sub, 2)
        Return ExamClientStandIn.Returned(3)
    End Function
End Class
