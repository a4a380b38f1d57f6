Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports PracticalOES

''' <summary>
''' Plays the host program that opens PracticalOES's guided practice: it encrypts the case study as
''' the host ships it, sets the practical's session values and opens the practical with
''' ApplicationStart, as mdiQOESMain does for "prc". When the practical hands back, the host prints the
''' return address and ends.
''' Usage: GuidedPractice.exe [cs_word|cs_excel|cs_powerpoint|cs_freeform] [use|diy]
''' ("cs_freeform" runs only as "diy").
''' </summary>
Module Host

    Sub Main(args() As String)
        Dim caseStudy As String = If(args.Length > 0, args(0), "cs_word")
        Dim practiceType As String = If(args.Length > 1, args(1), "use")
        Dim program As Assembly = GetType(ApplicationStart).Assembly
        Dim files As String = Path.Combine(Path.GetDirectoryName(program.Location), "Files")

        ' The case studies are shipped encrypted under the practical's salt; "diy" reads the DIY_ copy.
        Dim salt As String = program.GetType("PracticalOES.modDeclarations").GetField("salt", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Directory.CreateDirectory(Path.Combine(files, "xmlFiles"))
        Dim encrypted As String = Path.Combine(files, "xmlFiles", If(practiceType = "diy", "DIY_", "") & caseStudy & ".xml")
        Dim service As New PracticalOESServiceLayer.PracticalOESServices(False)
        If Not service.encryptFile(Path.Combine(files, "xmlFiles-plain", caseStudy & ".xml"), encrypted, salt) Then
            Console.WriteLine("No case study " & caseStudy)
            Exit Sub
        End If

        ' The candidate's portfolio folder: "diy" copies the task file there and both types save the
        ' screenshot of the finished work there.
        Dim portfolio As String = Path.Combine(Path.GetTempPath(), "GuidedPractice") & Path.DirectorySeparatorChar
        Directory.CreateDirectory(portfolio)
        SetSession("practicalType", practiceType)
        SetSession("csFileName", caseStudy)
        SetSession("eraReturnUrl", "http://127.0.0.1/ERA/caseStudyStatus")
        SetSession("r_parametrs", "jobrole=DataEntryOperator&pid=7&skill=OfficeBasics")
        SetSession("r_laggrID", "laggrid=12")
        SetSession("destFilePath", portfolio)

        Dim window As New Form With {.Text = "Host", .StartPosition = FormStartPosition.Manual, .Bounds = Screen.PrimaryScreen.Bounds}
        window.Show()
        ApplicationCloser.Instance.OpeningForm = window
        ApplicationCloser.Instance.AppInfo = GetType(Host).Assembly.GetName().Name & "|" & GetType(Host).FullName & "|Returned|GUIDED"
        Dim openingForm As Object = window
        Dim start As New ApplicationStart(openingForm)
        Application.Run(window)
    End Sub

    ''' <summary>
    ''' Called by ApplicationCloser when the practical hands back; reason is the return address.
    ''' </summary>
    Public Sub Returned(openingForm As Form, closingForm As Form, key As String, reason As Object, answerStatus As Boolean, answerJSONText As String, itemID As Long, saved As Boolean)
        Console.WriteLine("Returned: " & CStr(reason))
        openingForm.Close()
    End Sub

    Private Sub SetSession(name As String, value As Object)
        GetType(ApplicationStart).Assembly.GetType("PracticalOES.modDeclarations").GetField(name).SetValue(Nothing, value)
    End Sub
End Module
