Namespace PracticalOES
Public Class mdiQOESMain

    Public Sub New()
        objGen = New clsGeneral
        InitializeComponent()
    End Sub

    Private Sub mdiMSCITMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Every close request is cancelled, so this form stays alive even after its own Close
        ' call below.
        e.Cancel = True
    End Sub

    '#########################################################
    ' Form Load Event
    '#########################################################
    Private Sub mdiMSCITMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        modTaskbar.TaskbarShow()
        ' These session values are all set here, before ApplicationStart is created below. The
        ' exam server address comes from the OESUrl setting in the program's .config file.
        oesAppUrl = My.Settings.OESUrl
        languageID = "ec0f0fd4-dbe6-446b-be59-a6edea276479"
        ceid = 771188738
        itemID = 343992
        candidateExamItemID = 4944
        g_strEnrolmentNo = "candidate.b76__1"
        candID = CStr(132)
        g_strLanguage = "English"
        examEventID = 14

        marksPerItem = 1
        negativeMarksPerItem = 0
        ' This must be set before any use_ClickHere loads, because its Load positions itself
        ' from this form's size.
        ApplicationCloser.Instance.OpeningForm = Me
        practicalType = "prc"
        itemLanguageID = 366871
        ' This is passed by ref as an object, so the call may replace the variable; this form
        ' is hidden afterwards.
        Dim openingForm As Object = Me
        Dim withBlock = New ApplicationStart(openingForm)
        Me.Hide()
        Me.Close()
    End Sub
End Class
End Namespace
