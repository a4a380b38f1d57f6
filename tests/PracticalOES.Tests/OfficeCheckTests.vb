Imports System.IO
Imports Microsoft.Office.Interop
Imports Xunit

''' <summary>
''' Checks that Save &amp; Next runs on the candidate's work in Outlook, PowerPoint, Word and Windows,
''' each read from the application or setting the practical drives, as the bar reads it.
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
        ' A draft or a note to edit that is not there.
        Assert.Equal(0, check.CreateMail("edit,Stock report,Body,Sent"))
        Assert.Equal(0, check.CreateNote("edit,Stock report,Body,Sent"))
        task.Delete()
        contact.Delete()
    End Sub

    <Fact>
    Public Sub PowerPointTextBoxChecksReadTheTextBoxOfTheSlide()
        Dim file = Path.Combine(Path.GetTempPath(), "OfficeCheckTests.pptx")
        System.IO.File.WriteAllBytes(file, New Byte() {})
        Dim powerPointApp As New PowerPoint.Application()
        SetSession("interop_MSPowerPoint", powerPointApp)
        Dim presentation = powerPointApp.Presentations.Open(file)
        Dim textBox = presentation.Slides.Add(1, PowerPoint.PpSlideLayout.ppLayoutBlank).Shapes.AddTextbox(1, 10, 10, 400, 40)
        textBox.TextFrame.TextRange.Font.Size = 32
        textBox.TextEffect.Alignment = Microsoft.Office.Core.MsoTextEffectAlignment.msoTextEffectAlignmentWordJustify
        Dim check As New clsMSPowerPoint()

        ' True when a text on the slide has another size than the one given.
        Assert.False(check.ShapeTextBoxFontSize("1,32"))
        Assert.True(check.ShapeTextBoxFontSize("1,18"))
        ' The slide's number comes as text.
        Assert.True(check.TextBoxTextAlignmentJustify("1"))
        presentation.Close()
    End Sub

    <Fact>
    Public Sub WordHeaderCheckFindsNoTextInAHeaderOfOnlyItsParagraphMark()
        Dim document = NewWordDocument()
        Dim header = document.Sections(1).Headers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Range
        Dim check As New clsMSWord()

        header.Text = Chr(13)
        Assert.False(check.IsTextInHeader())
        header.Text = "Sunrise Traders" & Chr(13)
        Assert.True(check.IsTextInHeader())
        document.Close()
    End Sub

    <Fact>
    Public Sub WordOpenLogsADocumentThatCannotBeOpened()
        Dim missing = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".docx")
        RunOnUiThread(Sub() Call New clsMSWord().OpenMSWord(missing, 1))

        Assert.Contains(missing, System.IO.File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PracticalOES_ErrorLog.txt")))
    End Sub

    <Fact>
    Public Sub WordDefaultSaveCheckComparesThePathsWhateverTheirCase()
        Dim wordApp As New Word.Application()
        SetSession("interop_MSWord", wordApp)
        wordApp.Options(Word.WdDefaultFilePath.wdDocumentsPath) = "D:\Reports"

        Assert.True(New clsMSWord().DefaultSave("D:\Reports"))
    End Sub

    <Fact>
    Public Sub WordTableChecksReadTheCellsAndLeaveTheTableWhole()
        Dim document = NewWordDocument()
        Dim table = document.Tables.Add(document.Range(), 2, 2)
        table.Cell(2, 1).Range.Text = "450"
        table.Cell(2, 2).Range.Text = "Pune"
        Dim check As New clsMSWord()

        ' The last cell of a row, then another cell of the same row: reading leaves the row in the table.
        Assert.Equal("Pune", check.CellValue("2,2"))
        Assert.Equal("450", check.TableCellValue("2,0"))
        Assert.Equal("2,2", check.TableSize())
        document.Close()
    End Sub

    <Fact>
    Public Sub WindowsScreenSaverCheckComparesTheConfiguredScreenSaver()
        Dim desktop = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Control Panel\Desktop")
        desktop.SetValue("SCRNSAVE.EXE", "C:\Windows\system32\Mystify.scr")

        Assert.True(New clsMSWindows().GetScreenSaver("C:\Windows\System32\Mystify.scr"))
        desktop.DeleteValue("SCRNSAVE.EXE")
    End Sub

    ''' <summary>
    ''' A new document in a Word of its own, which the checks read as the practical's Word.
    ''' </summary>
    Private Shared Function NewWordDocument() As Word.Document
        Dim wordApp As New Word.Application()
        SetSession("interop_MSWord", wordApp)
        Return wordApp.Documents.Add()
    End Function
End Class
