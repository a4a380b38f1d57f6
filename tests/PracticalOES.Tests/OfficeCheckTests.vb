Imports System.IO
Imports Microsoft.Office.Interop
Imports Xunit

''' <summary>
''' Checks that Save &amp; Next runs on the candidate's work in Outlook, PowerPoint and Word, each read
''' from the application the practical drives, as the bar reads it.
''' </summary>
Public Class OfficeCheckTests
    <Fact>
    Public Sub OutlookChecksReadTheAskedPropertyOfTheItem()
        Dim outlookApp As New Outlook.Application()
        Dim task As Outlook.TaskItem = outlookApp.CreateItem(Outlook.OlItemType.olTaskItem)
        task.Subject = "Stock report"
        task.StartDate = New Date(2027, 1, 4)
        task.DueDate = New Date(2027, 1, 8)
        task.Save()
        Dim contact As Outlook.ContactItem = outlookApp.CreateItem(Outlook.OlItemType.olContactItem)
        contact.Subject = "Neha Rao"
        contact.CompanyName = "Rao Stores"
        contact.Save()
        Dim check As New clsMSOutlook()

        ' The due date is compared with the task's due date, not with its start date.
        Assert.Equal(1, check.CreateTask(",Stock report,DueDate," & task.DueDate.ToShortDateString()))
        Assert.Equal(0, check.CreateTask(",Stock report,DueDate," & task.StartDate.ToShortDateString()))
        ' A property of an item in a folder that holds no tasks.
        Assert.Equal("Rao Stores", check.GetPropertyCount("Contacts,Neha Rao,CompanyName"))
        task.Delete()
        contact.Delete()
    End Sub

    <Fact>
    Public Sub PowerPointFontSizeCheckReadsTheTextsFontSize()
        Dim file = Path.Combine(Path.GetTempPath(), "OfficeCheckTests.pptx")
        System.IO.File.WriteAllBytes(file, New Byte() {})
        Dim powerPointApp As New PowerPoint.Application()
        SetSession("interop_MSPowerPoint", powerPointApp)
        Dim presentation = powerPointApp.Presentations.Open(file)
        presentation.Slides.Add(1, PowerPoint.PpSlideLayout.ppLayoutBlank).Shapes.AddTextbox(1, 10, 10, 400, 40).TextFrame.TextRange.Font.Size = 32
        Dim check As New clsMSPowerPoint()

        ' True when a text on the slide has another size than the one given.
        Assert.False(check.ShapeTextBoxFontSize("1,32"))
        Assert.True(check.ShapeTextBoxFontSize("1,18"))
        presentation.Close()
    End Sub

    <Fact>
    Public Sub WordHeaderCheckFindsNoTextInAHeaderOfOnlyItsParagraphMark()
        Dim wordApp As New Word.Application()
        SetSession("interop_MSWord", wordApp)
        Dim document = wordApp.Documents.Add()
        Dim header = document.Sections(1).Headers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Range
        Dim check As New clsMSWord()

        header.Text = Chr(13)
        Assert.False(check.IsTextInHeader())
        header.Text = "Sunrise Traders" & Chr(13)
        Assert.True(check.IsTextInHeader())
        document.Close()
    End Sub
End Class
