' Drives Microsoft Word through COM automation, then answers questions about the document open in
' it: page setup, fonts and formatting of single sentences or words, tables, shapes, headers, mail
' merge and content controls. OpenMSWord or OpenMSWordForDIY starts Word, stores the application
' in the shared interop_MSWord and the opened document in m_Doc, and CloseWord or CloseWordForDIY
' ends the session. Nearly every query reads interop_MSWord.ActiveDocument rather than m_Doc, so
' the answers follow whichever document has focus. Many queries take a comma-separated
' "sentence,word" or "row,col" string and split it themselves. Several queries also change Word
' while reading, such as the view, zoom, print options, default path or document text, so the
' order of calls affects later results.
Imports Microsoft.Office.Interop

Namespace PracticalOES
''' <summary>
''' The query methods handle errors in one of two ways. Those with an empty Catch return their
''' type's default (False, 0 or Nothing) on any failure, such as a missing table, a sentence index
''' past the end or an argument without a comma. Those that rethrow pass the Word error to the
''' caller. Moving a method from one group to the other changes what callers see for documents that
''' lack the queried object.
''' </summary>
Public Class clsMSWord
    ''' <summary>
    ''' Used by CopyFile and CheckFile to delete files and to take the name part of a path. Each
    ''' clsMSWord instance creates its own.
    ''' </summary>
    Private FSO As New Scripting.FileSystemObject
    ''' <summary>
    ''' The document opened by OpenMSWord or OpenMSWordForDIY. CloseWord, CloseWordForDIY and
    ''' NewDocumentcontent use it, while the queries read ActiveDocument, which becomes a different
    ''' document once another one takes focus.
    ''' </summary>
    Private m_Doc As Word.Document
    ''' <summary>
    ''' Fallback that CloseWord runs when the orderly shutdown raises. It ends every process named
    ''' WINWORD, not just the instance in interop_MSWord, so every open Word window is closed
    ''' without saving. It does nothing when interop_MSWord is Nothing. If one Kill raises, for
    ''' example because that process has already exited, the loop stops and the remaining processes
    ''' are left running for that call.
    ''' </summary>
    Private Sub AggresiveCloseWord()
        Try
            If Not interop_MSWord Is Nothing Then
                Dim processes() As Process = Process.GetProcessesByName("WINWORD")
                For i As Integer = 0 To processes.Count - 1
                    processes(i).Kill()
                Next
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Starts Word, opens m_File and arranges its window, showing the loading form until Finally
    ''' hides it. A failure is written to the error log and is not rethrown, so the caller is not
    ''' told whether a document is open; in that case m_Doc is Nothing.
    ''' </summary>
    Public Sub OpenMSWord(ByVal m_File As String, ByVal intLanguageType As Integer)
        Try
            loading.Show()
            ' Each call creates a new Word application and overwrites interop_MSWord, so all later
            ' queries and CloseWord act on this instance. An instance started by an earlier call
            ' is not quit here.
            interop_MSWord = CreateObject("Word.Application")
            interop_MSWord.Visible = True
            ' The third argument is ReadOnly, so the file cannot be saved over during inspection.
            ' OpenMSWordForDIY passes False instead. A document of an earlier item is not kept
            ' when this one cannot be opened.
            m_Doc = Nothing
            m_Doc = interop_MSWord.Documents.Open(m_File, , True)
            ' Print layout at 100 percent gives a known starting view, which PageLayout, ViewMode,
            ' ViewZoom, WebLayoutView and DocMode read later.
            interop_MSWord.ActiveWindow.View.Type = Word.WdViewType.wdPrintView
            interop_MSWord.ActiveWindow.View.Zoom.Percentage = 100
            ' A maximized window is left as it is. Otherwise Word is moved to the top-left corner
            ' of the screen and given the opening form's width and height.
            If Not interop_MSWord.WindowState = Word.WdWindowState.wdWindowStateMaximize Then
                interop_MSWord.Width = ApplicationCloser.Instance.OpeningForm.Width
                interop_MSWord.Height = ApplicationCloser.Instance.OpeningForm.Height
                interop_MSWord.Left = 0
                interop_MSWord.Top = 0
            End If
            ' Activate brings the new Word window to the foreground over the application's own
            ' form.
            interop_MSWord.Activate()
        Catch ex As Exception
            ' This log entry is the only trace of a failed open: nothing is returned or rethrown,
            ' and the remaining window steps are skipped.
            Dim errlogger As New ErrorLogger
            errlogger.WriteToErrorLog("MSWord Loading Message: " + ex.Message, "MSWord Loading Error", "ERROR")
        Finally
            ' This runs even when opening failed.
            loading.Hide()
        End Try
    End Sub
    ''' <summary>
    ''' Takes the same steps as OpenMSWord, except that the document opens editable, so changes made
    ''' in Word can be saved by CloseWordForDIY.
    ''' </summary>
    Public Sub OpenMSWordForDIY(ByVal m_File As String, ByVal intLanguageType As Integer)
        Try
            loading.Show()
            interop_MSWord = CreateObject("Word.Application")
            interop_MSWord.Visible = True
            ' Clearing first means that if Open raises, m_Doc is Nothing rather than the previous
            ' document, and CloseWord then skips the document step.
            m_Doc = Nothing
            m_Doc = interop_MSWord.Documents.Open(m_File, , False)
            interop_MSWord.ActiveWindow.View.Type = Word.WdViewType.wdPrintView
            interop_MSWord.ActiveWindow.View.Zoom.Percentage = 100
            If Not interop_MSWord.WindowState = Word.WdWindowState.wdWindowStateMaximize Then
                interop_MSWord.Width = ApplicationCloser.Instance.OpeningForm.Width
                interop_MSWord.Height = ApplicationCloser.Instance.OpeningForm.Height
                interop_MSWord.Left = 0
                interop_MSWord.Top = 0
            End If
            interop_MSWord.Activate()
        Catch ex As Exception
            Dim errlogger As New ErrorLogger
            errlogger.WriteToErrorLog("MSWord Loading Message: " + ex.Message, "MSWord Loading Error", "ERROR")
        Finally
            loading.Hide()
        End Try
    End Sub
    ''' <summary>
    ''' Closes the session in order: close the document without saving, release its COM wrapper,
    ''' collect garbage and wait for finalizers so no leftover wrappers keep Word alive, then quit
    ''' the application. Any exception on this path falls through to AggresiveCloseWord.
    ''' </summary>
    Public Sub CloseWord(ByVal m_File As String)
        Try
            If Not m_Doc Is Nothing Then
                ' False discards any edits made during the session.
                m_Doc.Close(False)
                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_Doc)
            End If
            ' Collect queues the finalizers of unreachable COM wrappers and
            ' WaitForPendingFinalizers lets them run before Quit. Reversing the two calls would
            ' wait on an empty queue.
            GC.Collect()
            GC.WaitForPendingFinalizers()
            ' When m_Doc is Nothing, Word is still quit. When interop_MSWord is Nothing this line
            ' raises and AggresiveCloseWord runs, which then does nothing because of its own
            ' check.
            interop_MSWord.Quit()
        Catch ex As Exception
            AggresiveCloseWord()
        End Try
    End Sub
    ''' <summary>
    ''' Saves the editable document, then closes and quits as CloseWord does. Any failure, including
    ''' m_Doc being Nothing after a failed open, is ignored and no process is killed, so Word may
    ''' keep running.
    ''' </summary>
    Public Sub CloseWordForDIY(ByVal m_File As String)
        Try
            ' Save has to come before Close(False), which would otherwise throw the edits away.
            m_Doc.Save()
            m_Doc.Close(False)
            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_Doc)
            GC.Collect()
            GC.WaitForPendingFinalizers()
            interop_MSWord.Quit()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' m_line is a "sentence,word" pair with 1-based indexes, and a word of 0 tests the whole
    ''' sentence: "3,2" tests the second word of sentence 3, and "3,0" tests all of it. The Optional
    ''' m_Word is always replaced by the split value. An argument without a comma, a word number
    ''' above 255 (the Byte range) or an index past the end raises inside Try, and the result is
    ''' False. The other sentence,word readers below follow the same pattern with the same outcomes.
    ''' </summary>
    Public Function IsSubscript(ByVal m_line As String, Optional ByVal m_Word As Byte = 0) As Boolean
        Try
            'Split line and word 
            Dim strArray As Object
            strArray = Split(m_line, ",")
            m_line = strArray(0)
            m_Word = strArray(1)

            With interop_MSWord.ActiveDocument
                If m_Word = 0 Then

                    ' For a range that is only partly subscript, Word returns its undefined marker
                    ' (9999999) rather than True, so such a sentence gives False.
                    IsSubscript = IIf(.Sentences(CInt(m_line)).Font.Subscript = True, True, False)
                Else
                    IsSubscript = IIf(.Sentences(CInt(m_line)).Words(m_Word).Font.Subscript = True, True, False)

                End If
            End With
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Returns the font name of the sentence or word. Any failure leaves Nothing.
    ''' </summary>
    Public Function FontName(ByVal m_line As String, Optional ByVal m_Word As Byte = 0) As String
        Try
            'Split line and word
            Dim strArray As Object
            strArray = Split(m_line, ",")
            m_line = strArray(0)
            m_Word = strArray(1)
            Dim doc As Word.Document
            doc = interop_MSWord.ActiveDocument
            With doc
                If m_Word = 0 Then
                    FontName = doc.Sentences(CInt(m_line)).Font.Name
                Else
                    FontName = doc.Sentences(CInt(m_line)).Words(m_Word).Font.Name
                End If
            End With
        Catch ex As Exception
        End Try
    End Function

    Public Function LineSpacing(ByVal m_line As String) As Single
        Try
            Dim m_arrTemp As Object

            m_arrTemp = Split(m_line, ",")
            m_line = m_arrTemp(0)
            LineSpacing = CDbl(Math.Round(interop_MSWord.ActiveDocument.Paragraphs(CInt((CDbl(m_line) * 2) - 1)).LineSpacing / 12, 2))
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Divides points by 72 to give inches, rounded to two places: 36 points gives 0.5. Errors
    ''' return 0, while PaperHeight and PaperWidth rethrow.
    ''' </summary>
    Public Function FooterDistance() As Single
        Try
            FooterDistance = Math.Round(CDbl(interop_MSWord.ActiveDocument.PageSetup.FooterDistance / 72), 2)
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Height in inches, rounded to two places: 792 points gives 11.
    ''' </summary>
    Public Function PaperHeight() As Single
        Try
            PaperHeight = Math.Round(CDbl(interop_MSWord.ActiveDocument.PageSetup.PageHeight / 72), 2)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Rounded to one place, unlike the two-place inch values around it: 612 points gives 8.5, and
    ''' 595.3 points (8.268 inches) gives 8.3.
    ''' </summary>
    Public Function PaperWidth() As Single
        Try
            PaperWidth = Math.Round(CDbl(interop_MSWord.ActiveDocument.PageSetup.PageWidth / 72), 1)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Counts every word in every sentence whose trimmed, lower-cased text equals the lower-cased
    ''' m_String. Word keeps the trailing space in a word's text, which is why the document side is
    ''' trimmed. The argument is not trimmed, so a value with spaces around it never matches. The
    ''' result is a Byte: more than 255 matches overflows, the exception is swallowed and 0 is
    ''' returned.
    ''' </summary>
    Public Function FindWord(ByVal m_String As String) As Byte
        Dim m_Word As Object, m_Line As Object
        Dim doc As Word.Document
        Dim m_Count As Object
        Try
            doc = interop_MSWord.ActiveDocument
            m_Count = 0
            For m_Line = 1 To doc.Sentences.Count
                For m_Word = 1 To doc.Sentences(m_Line).Words.Count
                    If Trim(LCase(doc.Sentences(m_Line).Words(m_Word).Text)) = LCase(m_String) Then
                        m_Count = m_Count + 1
                    End If
                Next
            Next
            FindWord = m_Count
        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Trims the result, so the sentence's trailing space or paragraph mark is dropped.
    ''' IsMisSpelled returns the same text without trimming.
    ''' </summary>
    Public Function GetText(ByVal m_line As String, Optional ByVal m_Word As Byte = 0) As String
        Try
            'Split line and word 
            Dim strArray As Object
            strArray = Split(m_line, ",")
            m_line = strArray(0)
            m_Word = strArray(1)
            Dim doc As Word.Document
            doc = interop_MSWord.ActiveDocument
            With doc
                If m_Word = 0 Then
                    GetText = doc.Sentences(CInt(m_line)).Text.Trim
                Else
                    GetText = doc.Sentences(CInt(m_line)).Words(m_Word).Text.Trim
                End If
            End With


        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Reads Italic on the range itself rather than through Font. A partly italic range gives
    ''' Word's undefined marker and so False.
    ''' </summary>
    Public Function IsItalic(ByVal m_line As String, Optional ByVal m_Word As Byte = 0) As Boolean
        Try
            'Split line and word
            Dim strArray As Object
            strArray = Split(m_line, ",")
            m_line = strArray(0)
            m_Word = strArray(1)
            Dim doc As Word.Document
            doc = interop_MSWord.ActiveDocument
            With doc
                If m_Word = 0 Then
                    IsItalic = IIf(doc.Sentences(CInt(m_line)).Italic = True, True, False)
                Else
                    IsItalic = IIf(doc.Sentences(CInt(m_line)).Words(m_Word).Italic = True, True, False)
                End If
            End With
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' True only when the whole sentence or word is bold. A mixed range gives False, as in
    ''' IsItalic.
    ''' </summary>
    Public Function IsBold(ByVal m_line As String, Optional ByVal m_Word As Byte = 0) As Boolean
        Try
            'Split line and word 
            Dim strArray As Object
            strArray = Split(m_line, ",")
            m_line = strArray(0)
            m_Word = strArray(1)
            Dim doc As Word.Document
            doc = interop_MSWord.ActiveDocument
            With doc
                If m_Word = 0 Then
                    IsBold = IIf(doc.Sentences(CInt(m_line)).Bold = True, True, False)
                Else
                    IsBold = IIf(doc.Sentences(CInt(m_line)).Words(m_Word).Bold = True, True, False)
                End If
            End With
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Returns Word's underline code rather than a Boolean: 0 means none and other values name a
    ''' style. A mixed range returns the undefined marker. Failures also return 0, which callers
    ''' cannot tell apart from no underline.
    ''' </summary>
    Public Function IsUnderline(ByVal m_line As String, Optional ByVal m_Word As Byte = 0) As Integer
        Try
            'Split line and word 
            Dim strArray As Object
            strArray = Split(m_line, ",")
            m_line = strArray(0)
            m_Word = strArray(1)
            Dim doc As Word.Document
            doc = interop_MSWord.ActiveDocument
            With doc
                If m_Word = 0 Then

                    IsUnderline = doc.Sentences(CInt(m_line)).Underline
                Else

                    IsUnderline = doc.Sentences(CInt(m_line)).Words(m_Word).Underline
                End If
            End With
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' The argument is not split, so it must be a bare sentence number. A range is built from the
    ''' sentence's start to its end, and any count of numbered list items in it above 0 gives True.
    ''' </summary>
    Public Function IsBullet(ByVal m_line As String) As Boolean
        Try
            Dim doc As Word.Document
            doc = interop_MSWord.ActiveDocument
            With doc
                Dim m_range As Word.Range
                m_range = .Range(.Sentences(CInt(m_line)).Start, .Sentences(CInt(m_line)).End)
                With m_range
                    IsBullet = IIf(.ListFormat.CountNumberedItems = 0, False, True)
                End With
            End With

        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Returns the text of the sentence or word without trimming. No spelling check is made here.
    ''' </summary>
    Public Function IsMisSpelled(ByVal m_line As String, Optional ByVal m_Word As Byte = 0) As String
        Try
            'Split line and word
            Dim doc As Word.Document
            Dim strArray As Object
            strArray = Split(m_line, ",")
            m_line = strArray(0)
            m_Word = strArray(1)
            doc = interop_MSWord.ActiveDocument

            With doc
                If m_Word = 0 Then

                    IsMisSpelled = doc.Sentences(CInt(m_line)).Text
                Else

                    IsMisSpelled = doc.Sentences(CInt(m_line)).Words(m_Word).Text
                End If
            End With
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Returns the list label Word shows for the sentence's range, such as a number with a period
    ''' or a bullet character. Text outside a list gives an empty string. As in IsBullet, the
    ''' argument is not split.
    ''' </summary>
    Public Function BulletType(ByVal m_line As String) As String
        Try
            Dim doc As Word.Document
            doc = interop_MSWord.ActiveDocument
            With doc
                Dim m_range As Word.Range
                m_range = .Range(.Sentences(CInt(m_line)).Start, .Sentences(CInt(m_line)).End)
                With m_range
                    BulletType = .ListFormat.ListString
                End With

            End With
        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Small-caps test using the same sentence,word scheme; a mixed range gives False.
    ''' </summary>
    Public Function IsSmallCaps(ByVal m_line As String, Optional ByVal m_Word As Byte = 0) As Boolean
        Try
            'Split line and word
            Dim doc As Word.Document
            Dim strArray As Object
            strArray = Split(m_line, ",")
            m_line = strArray(0)
            m_Word = strArray(1)
            doc = interop_MSWord.ActiveDocument
            With doc
                If m_Word = 0 Then

                    IsSmallCaps = IIf(doc.Sentences(CInt(m_line)).Font.SmallCaps = True, True, False)
                Else

                    IsSmallCaps = IIf(doc.Sentences(CInt(m_line)).Words(m_Word).Font.SmallCaps = True, True, False)
                End If
            End With
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Single strikethrough only. IsDoubleStrikeThrough reads the double form.
    ''' </summary>
    Public Function IsStrikeThrough(ByVal m_line As String, Optional ByVal m_Word As Byte = 0) As Boolean
        Try
            'Split line and word 
            Dim doc As Word.Document
            Dim strArray As Object
            strArray = Split(m_line, ",")
            m_line = strArray(0)
            m_Word = strArray(1)
            doc = interop_MSWord.ActiveDocument
            With doc
                If m_Word = 0 Then

                    IsStrikeThrough = IIf(doc.Sentences(CInt(m_line)).Font.StrikeThrough = True, True, False)
                Else

                    IsStrikeThrough = IIf(doc.Sentences(CInt(m_line)).Words(m_Word).Font.StrikeThrough = True, True, False)
                End If
            End With
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Superscript counterpart of IsSubscript, with the same rules for mixed ranges and bad input.
    ''' </summary>
    Public Function IsSuperscript(ByVal m_line As String, Optional ByVal m_Word As Byte = 0) As Boolean
        Try
            'Split line and word 
            Dim doc As Word.Document
            Dim strArray As Object
            strArray = Split(m_line, ",")
            m_line = strArray(0)
            m_Word = strArray(1)
            doc = interop_MSWord.ActiveDocument
            With doc
                If m_Word = 0 Then

                    IsSuperscript = IIf(doc.Sentences(CInt(m_line)).Font.Superscript = True, True, False)
                Else

                    IsSuperscript = IIf(doc.Sentences(CInt(m_line)).Words(m_Word).Font.Superscript = True, True, False)
                End If
            End With
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Margin in inches, rounded to two places: 90 points gives 1.25. Errors rethrow.
    ''' </summary>
    Public Function LeftMargin() As Single
        Try
            LeftMargin = Math.Round(CDbl(interop_MSWord.ActiveDocument.PageSetup.LeftMargin / 72), 2)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' The rounded number is converted to the String result, so 72 points returns "1" and 90
    ''' returns "1.25".
    ''' </summary>
    Public Function RightMargin() As String
        Try
            RightMargin = Math.Round(CDbl(interop_MSWord.ActiveDocument.PageSetup.RightMargin / 72), 2)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Same conversion as LeftMargin, for the top margin.
    ''' </summary>
    Public Function TopMargin() As Single
        Try
            TopMargin = Math.Round(CDbl(interop_MSWord.ActiveDocument.PageSetup.TopMargin / 72), 2)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returned as a String, like RightMargin.
    ''' </summary>
    Public Function BottomMargin() As String
        Try
            BottomMargin = Math.Round(CDbl(interop_MSWord.ActiveDocument.PageSetup.BottomMargin / 72), 2)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Same inch conversion as FooterDistance; errors return 0.
    ''' </summary>
    Public Function HeaderDistance() As Single
        Try
            HeaderDistance = Math.Round(CDbl(interop_MSWord.ActiveDocument.PageSetup.HeaderDistance / 72), 2)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Uses the 2n-1 paragraph mapping of LineSpacing but does not split, so the argument must be a
    ''' bare line number. Returns Word's alignment code. Failures return 0, the same code as left
    ''' alignment.
    ''' </summary>
    Public Function AlignmentType(ByVal m_Paragraph As String) As Integer
        Try
            AlignmentType = interop_MSWord.ActiveDocument.Paragraphs(CInt((CDbl(m_Paragraph) * 2) - 1)).Alignment
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Returns Font.Color, Word's colour value, not the palette index that documenttextcolor reads.
    ''' Failures give 0.
    ''' </summary>
    Public Function TextColor(ByVal m_line As String, Optional ByVal m_Word As Byte = 0) As Integer
        Try
            'Split line and word 
            Dim doc As Word.Document
            Dim strArray As Object
            strArray = Split(m_line, ",")
            m_line = strArray(0)
            m_Word = strArray(1)
            doc = interop_MSWord.ActiveDocument
            With doc
                If m_Word = 0 Then
                    TextColor = doc.Sentences(CInt(m_line)).Font.Color
                Else
                    TextColor = doc.Sentences(CInt(m_line)).Words(m_Word).Font.Color
                End If
            End With
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Returns the highlight colour index. A word number of 1 is changed to 0 first, so "4,1" reads
    ''' all of sentence 4, exactly like "4,0". Only words 2 and above are read on their own.
    ''' </summary>
    Public Function TextBkColor(ByVal m_line As String, Optional ByVal m_Word As Byte = 0) As Integer
        Try
            'Split line and word 
            Dim doc As Word.Document
            Dim strArray As Object
            strArray = Split(m_line, ",")
            m_line = strArray(0)
            m_Word = strArray(1)
            doc = interop_MSWord.ActiveDocument
            If m_Word = 1 Then m_Word = 0
            With doc
                If m_Word = 0 Then

                    TextBkColor = doc.Sentences(CInt(m_line)).HighlightColorIndex
                Else

                    TextBkColor = doc.Sentences(CInt(m_line)).Words(m_Word).HighlightColorIndex
                End If
            End With

        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Word's orientation code as a Byte: 0 for portrait, 1 for landscape.
    ''' </summary>
    Public Function PaperOrientation() As Byte
        Try
            PaperOrientation = CByte(interop_MSWord.ActiveDocument.PageSetup.Orientation)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Pattern code of the page background fill. Errors return 0.
    ''' </summary>
    Public Function PageBgPattern() As Short
        Try
            PageBgPattern = CShort(interop_MSWord.ActiveDocument.Background.Fill.Pattern)
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Integer RGB value of the background fill's foreground colour. GetPageBgColor turns the same
    ''' value into a colour name.
    ''' </summary>
    Public Function PageBgColor() As Integer
        Try
            PageBgColor = CInt(interop_MSWord.ActiveDocument.Background.Fill.ForeColor.RGB)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Gradient style code of the page background. Errors return 0.
    ''' </summary>
    Public Function PageBgGradient() As Short
        Try
            PageBgGradient = CShort((interop_MSWord.ActiveDocument.Background.Fill.GradientStyle))
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' The empty assignment comes first, so if reading the texture raises, the function returns ""
    ''' rather than Nothing.
    ''' </summary>
    Public Function PageBgTexture() As String
        Try
            Dim doc As Word.Document
            doc = interop_MSWord.ActiveDocument
            PageBgTexture = ""
            PageBgTexture = doc.Background.Fill.TextureName
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Reads only the left border of section 1 to stand for the page border. ApplyAnyArtBorder
    ''' reads the same value and treats anything above 0 as an art border.
    ''' </summary>
    Public Function BorderPattern() As Integer
        Try
            'Get Page Border Sytle
            BorderPattern = CInt((interop_MSWord.ActiveDocument.Sections(1).Borders(Word.WdBorderType.wdBorderLeft).ArtStyle))
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Colour index of the same left page border of section 1. Errors rethrow.
    ''' </summary>
    Public Function BorderColor() As Integer
        Try
            BorderColor = (interop_MSWord.ActiveDocument.Sections(1).Borders(Microsoft.Office.Interop.Word.WdBorderType.wdBorderLeft).ColorIndex)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Line-width code of the left page border of section 1. Errors return 0.
    ''' </summary>
    Public Function BorderWidth() As Double
        Try
            BorderWidth = (interop_MSWord.ActiveDocument.Sections(1).Borders(Microsoft.Office.Interop.Word.WdBorderType.wdBorderLeft).LineWidth)
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Describes table 1 as "rows,columns", for example "3,4". A document without tables returns
    ''' Nothing.
    ''' </summary>
    Public Function TableSize() As String
        Try
            Dim doc As Word.Document
            doc = interop_MSWord.ActiveDocument
            TableSize = doc.Tables(1).Rows.Count & "," & doc.Tables(1).Columns.Count
        Catch ex As Exception
        End Try
    End Function
    Public Function CellValue(ByVal m_Row As String, Optional ByVal m_Col As Byte = 0) As String
        Try
            Dim strArray As Object, m_Cell As Object
            strArray = Split(m_Row, ",")
            m_Row = strArray(0)
            m_Cell = strArray(1)
            'SAME CODE WORKS IN GETING TEXT FROM CELL(Row, Col)
            With interop_MSWord.ActiveDocument.Tables(1).Rows(CInt(m_Row))
                ' The cell's text ends with its end-of-cell mark (Chr(13) & Chr(7)), which is not
                ' part of the value. The column here is m_Cell, so the column is 1-based.
                CellValue = .Cells(m_Cell).Range.Text.TrimEnd(Chr(13), Chr(7))
            End With
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Width in points of a 1-based column of table 1. Failures return 0.
    ''' </summary>
    Public Function ColumnWidth(ByVal m_Col As Short) As Double
        Try
            ColumnWidth = CDbl((interop_MSWord.ActiveDocument.Tables(1).Columns(m_Col).Width))
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Height in points of a 1-based row of table 1. Failures return 0.
    ''' </summary>
    Public Function RowHeight(ByVal m_Row As Short) As Double
        Try
            RowHeight = CDbl((interop_MSWord.ActiveDocument.Tables(1).Rows(m_Row).Height))
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Takes "row,col" and uses Table.Cell, so both parts are 1-based. The shading colour index is
    ''' returned as text, for example "0". Failures return Nothing.
    ''' </summary>
    Public Function CellBkColor(ByVal m_Row As String, Optional ByVal m_Col As Short = 0) As String
        Try
            Dim strArray As Object, m_Cell As Object
            strArray = Split(m_Row, ",")
            m_Row = strArray(0)
            m_Cell = strArray(1)
            CellBkColor = CStr((interop_MSWord.ActiveDocument.Tables(1).Cell(CInt(m_Row), CInt(m_Cell)).Shading.BackgroundPatternColorIndex))
        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' m_Row is a sentence number. The count covers that sentence's words other than commas,
    ''' periods and the paragraph mark, but only if the sentence begins with its own number.
    ''' </summary>
    Public Function WordCount(ByVal m_Row As Short) As Short
        Try
            Dim doc As Word.Document
            Dim m_Word As Object, m_Count As Object
            doc = interop_MSWord.ActiveDocument


            For m_Word = 1 To doc.Sentences(m_Row).Words.Count
                ' The first word must read as the number m_Row, so sentence 3 has to start with 3.
                ' Otherwise 0 is returned at once.
                If Val(doc.Sentences(m_Row).Words(m_Word).Text) <> m_Row And m_Word = 1 Then Return 0
                ' The leading number itself is counted. For words 3, The, cat, a comma, sat and a
                ' period, the count is 4. Asc raises on an empty word, which ends in the swallowed
                ' Catch with 0.
                If Trim(doc.Sentences(m_Row).Words(m_Word).Text) <> "," And Trim(doc.Sentences(m_Row).Words(m_Word).Text) <> "." And Asc(doc.Sentences(m_Row).Words(m_Word).Text) <> 13 Then
                    m_Count = m_Count + 1
                End If
            Next
            ' m_Count starts as Nothing, which adds as 0, so a sentence with no counted words
            ' still returns 0 through CShort.
            WordCount = CShort(m_Count)
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Number of hyperlinks in the active document. Errors return 0.
    ''' </summary>
    Public Function CountHyperlinks() As Integer
        Try
            CountHyperlinks = CInt((interop_MSWord.ActiveDocument.Hyperlinks.Count))
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' When the range has more than one size, Word returns its undefined marker 9999999 instead of
    ''' a size.
    ''' </summary>
    Public Function FontSize(ByVal m_line As String, Optional ByVal m_Word As Byte = 0) As Double
        Try
            'Split line and word 
            Dim doc As Word.Document
            Dim strArray As Object
            strArray = Split(m_line, ",")
            m_line = strArray(0)
            m_Word = strArray(1)
            doc = interop_MSWord.ActiveDocument
            With doc
                If m_Word = 0 Then
                    FontSize = doc.Sentences(CInt(m_line)).Font.Size
                Else
                    FontSize = doc.Sentences(CInt(m_line)).Words(m_Word).Font.Size
                End If
            End With
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Returns Word's character-case code for the sentence or word.
    ''' </summary>
    Public Function TextCase(ByVal m_line As String, Optional ByVal m_Word As Byte = 0) As Integer
        Try
            Dim doc As Word.Document
            Dim strArray As Object
            'Split line and word 
            strArray = Split(m_line, ",")
            m_line = strArray(0)
            m_Word = strArray(1)
            doc = interop_MSWord.ActiveDocument
            With doc
                If m_Word = 0 Then
                    TextCase = doc.Sentences(CInt(m_line)).Case
                Else
                    TextCase = doc.Sentences(CInt(m_line)).Words(m_Word).Case
                End If
            End With
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Word's paper-size code for the whole document. Errors return 0.
    ''' </summary>
    Public Function PaperSize() As Short
        Try
            PaperSize = CShort((interop_MSWord.ActiveDocument.PageSetup.PaperSize))
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Has no Optional word parameter: the word part stays a String, and comparing it with 0
    ''' converts it to a number, so "5,0" reads all of sentence 5 and "5,2" its second word.
    ''' Outline, Emboss, AllCaps, charscaling, charspacing and charposition use the same scheme.
    ''' </summary>
    Public Function shadow(ByVal m_line As String) As Boolean
        Try
            Dim doc As Word.Document
            Dim strArray As Object, m_Word As Object
            'Split line and word 
            strArray = Split(m_line, ",")
            m_line = strArray(0)
            m_Word = strArray(1)
            doc = interop_MSWord.ActiveDocument
            With doc
                If m_Word = 0 Then
                    shadow = IIf(doc.Sentences(CInt(m_line)).Font.Shadow = True, True, False)
                Else
                    shadow = IIf(doc.Sentences(CInt(m_line)).Words(m_Word).Font.Shadow = True, True, False)
                End If
            End With
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' True only when the whole sentence or word has the outline effect.
    ''' </summary>
    Public Function Outline(ByVal m_line As String) As Boolean
        Try
            Dim doc As Word.Document
            Dim strArray As Object, m_Word As Object
            'Split line and word 
            strArray = Split(m_line, ",")
            m_line = strArray(0)
            m_Word = strArray(1)
            doc = interop_MSWord.ActiveDocument
            With doc
                If m_Word = 0 Then
                    Outline = IIf(doc.Sentences(CInt(m_line)).Font.Outline = True, True, False)
                Else
                    Outline = IIf(doc.Sentences(CInt(m_line)).Words(m_Word).Font.Outline = True, True, False)
                End If
            End With
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Emboss counterpart of shadow and Outline. A mixed range gives False.
    ''' </summary>
    Public Function Emboss(ByVal m_line As String) As Boolean
        Try
            Dim doc As Word.Document
            Dim strArray As Object, m_Word As Object
            'Split line and word 
            strArray = Split(m_line, ",")
            m_line = strArray(0)
            m_Word = strArray(1)
            doc = interop_MSWord.ActiveDocument
            With doc
                If m_Word = 0 Then

                    Emboss = IIf(doc.Sentences(CInt(m_line)).Font.Emboss = True, True, False)
                Else

                    Emboss = IIf(doc.Sentences(CInt(m_line)).Words(m_Word).Font.Emboss = True, True, False)
                End If
            End With
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' True only when the whole range is formatted as all capitals, whatever letters were typed.
    ''' </summary>
    Public Function AllCaps(ByVal m_line As String) As Boolean
        Try
            Dim doc As Word.Document
            Dim strArray As Object, m_Word As Object
            'Split line and word 
            strArray = Split(m_line, ",")
            m_line = strArray(0)
            m_Word = strArray(1)
            doc = interop_MSWord.ActiveDocument
            With doc
                If m_Word = 0 Then

                    AllCaps = IIf(doc.Sentences(CInt(m_line)).Font.AllCaps = True, True, False)
                Else

                    AllCaps = IIf(doc.Sentences(CInt(m_line)).Words(m_Word).Font.AllCaps = True, True, False)
                End If
            End With
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Character width scaling in percent: 100 is normal width, and a mixed range returns the
    ''' undefined marker.
    ''' </summary>
    Public Function charscaling(ByVal m_line As String) As Integer
        Try
            Dim doc As Word.Document
            Dim strArray As Object, m_Word As Object
            'Split line and word
            strArray = Split(m_line, ",")
            m_line = strArray(0)
            m_Word = strArray(1)
            doc = interop_MSWord.ActiveDocument
            With doc
                If m_Word = 0 Then
                    charscaling = doc.Sentences(CInt(m_line)).Font.Scaling
                Else
                    charscaling = doc.Sentences(CInt(m_line)).Words(m_Word).Font.Scaling
                End If
            End With
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Points added between characters: 0 is normal and negative values condense the text.
    ''' </summary>
    Public Function charspacing(ByVal m_line As String) As Single
        Try
            Dim doc As Word.Document
            Dim strArray As Object, m_Word As Object
            'Split line and word 
            strArray = Split(m_line, ",")
            m_line = strArray(0)
            m_Word = strArray(1)
            doc = interop_MSWord.ActiveDocument
            With doc
                If m_Word = 0 Then
                    charspacing = doc.Sentences(CInt(m_line)).Font.Spacing
                Else
                    charspacing = doc.Sentences(CInt(m_line)).Words(m_Word).Font.Spacing
                End If
            End With
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Raise or lower from the baseline in points: 0 is on the baseline, and negative values lower
    ''' the text.
    ''' </summary>
    Public Function charposition(ByVal m_line As String) As Single
        Try
            Dim doc As Word.Document
            Dim strArray As Object, m_Word As Object
            'Split line and word 
            strArray = Split(m_line, ",")
            m_line = strArray(0)
            m_Word = strArray(1)
            doc = interop_MSWord.ActiveDocument
            With doc
                If m_Word = 0 Then
                    charposition = doc.Sentences(CInt(m_line)).Font.Position
                Else
                    charposition = doc.Sentences(CInt(m_line)).Words(m_Word).Font.Position
                End If
            End With
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Reads the document window's view type, which OpenMSWord set to print layout. ViewMode reads
    ''' the same setting through the application's active window.
    ''' </summary>
    Public Function PageLayout() As Short
        Try
            PageLayout = CShort((interop_MSWord.ActiveDocument.ActiveWindow.View.Type))
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Colour index of all the document's text. A document using more than one index returns the
    ''' undefined marker. Errors rethrow.
    ''' </summary>
    Public Function documenttextcolor() As Single
        Dim doc As Word.Document
        Try
            doc = interop_MSWord.ActiveDocument 'bkcolor for que paragraph
            documenttextcolor = doc.Range.Font.ColorIndex
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the text of the primary header of section 1, up to its first paragraph mark.
    ''' </summary>
    Public Function insertheader() As String
        Try
            Dim m_start As Object
            Dim m_header As String

            m_header = interop_MSWord.ActiveDocument.Sections(1).Headers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.Text
            ' For "Chapter 1" followed by a mark, InStr gives 10 and Mid takes 9 characters. An
            ' empty header holds only the mark, so the length is 0 and the result is empty. With
            ' no mark, InStr gives 0, the length becomes -1 and Mid raises; this method rethrows
            ' that.
            m_start = InStr(1, m_header, Chr(13)) - 1

            insertheader = Mid(m_header, 1, m_start)


        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Same extraction from the primary footer of section 1, except that a failure is swallowed and
    ''' Nothing is returned.
    ''' </summary>
    Public Function insertfooter() As String
        Dim m_start As Object
        Dim m_footer As String
        Try
            m_footer = interop_MSWord.ActiveDocument.Sections(1).Footers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.Text
            m_start = InStr(1, m_footer, Chr(13)) - 1
            insertfooter = Mid(m_footer, 1, m_start)

        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Text animation code for the whole document. Errors return 0.
    ''' </summary>
    Public Function Blinkbackground() As Integer
        Try
            Dim doc As Word.Document
            doc = interop_MSWord.ActiveDocument
            Blinkbackground = doc.Range.Font.Animation
        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Number of text columns in the document's page setup: 1 for a normal single-column layout.
    ''' </summary>
    Public Function ColumnStyle() As Short
        Try
            ColumnStyle = CShort((interop_MSWord.ActiveDocument.PageSetup.TextColumns.Count))
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Returns whether thumbnails were showing, then hides them. The read has to come before the
    ''' reset, so a second call returns False.
    ''' </summary>
    Public Function ThumbnailView() As Boolean
        Try
            Dim doc As Word.Document
            doc = interop_MSWord.ActiveDocument
            ThumbnailView = CBool((doc.ActiveWindow.Thumbnails))
            doc.ActiveWindow.Thumbnails = False
            Return ThumbnailView
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Scans every word as FindWord does, but keeps only the last match and returns that word's
    ''' font name. With no match m_LineNum stays Nothing, CInt gives 0, Sentences(0) raises, and
    ''' Nothing is returned.
    ''' </summary>
    Public Function CheckSymbolFont(ByVal m_String As String) As String
        Dim doc As Word.Document
        Dim m_Word As Object, m_Line As Object
        Dim m_LineNum As Object, m_WordNum As Integer
        Try
            doc = interop_MSWord.ActiveDocument
            m_Line = 0
            For m_Line = 1 To doc.Sentences.Count
                For m_Word = 1 To doc.Sentences(m_Line).Words.Count
                    If Trim(LCase(doc.Sentences(m_Line).Words(m_Word).Text)) = LCase(m_String) Then
                        m_LineNum = m_Line
                        m_WordNum = m_Word
                    End If
                Next
            Next
            CheckSymbolFont = doc.Sentences(CInt(m_LineNum)).Words(m_WordNum).Font.Name
        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Text of the first footnote, trimmed, with every period removed: "See page 4." gives "See
    ''' page 4". A document without footnotes returns Nothing.
    ''' </summary>
    Public Function FootNote() As String
        Try
            Dim doc As Word.Document
            doc = interop_MSWord.ActiveDocument
            FootNote = Replace(interop_MSWord.ActiveDocument.Footnotes(1).Range.Text.Trim, ".", "")
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Builds the active document's full path as the return value, then closes the document and
    ''' deletes that file from disk. The path is assigned first, so it is still returned when a
    ''' later step raises into the empty Catch.
    ''' </summary>
    Public Function FolderPath() As String
        Try
            Dim DOC1 As Word.Document
            DOC1 = interop_MSWord.ActiveDocument
            FolderPath = DOC1.Path & "\" & DOC1.Name
            If interop_MSWord.Documents.Count <> 1 Then
                'The close is to stop Word complaining when killing the document. 
                DOC1.Close()
                Kill(FolderPath) 'Need to kill the document if there are more than one 
            End If
            DOC1.Close()
            Kill(FolderPath)
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Deletes one character (unit 1, count 1) at the current selection and returns how many units
    ''' Word removed, 1 or 0. This call changes the document. IsPageBreakEndDoc does the same.
    ''' </summary>
    Public Function IsPageBreak() As Integer
        Try
            Dim selection As Word.Selection
            selection = interop_MSWord.ActiveDocument.ActiveWindow.Selection
            IsPageBreak = selection.Delete(1, 1)
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Double-strikethrough test using the sentence,word scheme. A mixed range gives False.
    ''' </summary>
    Public Function IsDoubleStrikeThrough(ByVal m_line As String, Optional ByVal m_Word As Byte = 0) As Boolean
        Try
            Dim doc As Word.Document
            Dim strArray As Object
            'Split line and word 
            strArray = Split(m_line, ",")
            m_line = strArray(0)
            m_Word = strArray(1)
            doc = interop_MSWord.ActiveDocument
            With doc
                If m_Word = 0 Then

                    IsDoubleStrikeThrough = IIf(doc.Sentences(CInt(m_line)).Font.DoubleStrikeThrough = True, True, False)
                Else

                    IsDoubleStrikeThrough = IIf(doc.Sentences(CInt(m_line)).Words(m_Word).Font.DoubleStrikeThrough = True, True, False)
                End If
            End With

        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Reads paragraph m_line directly, without the 2n-1 mapping of LineSpacing and without
    ''' splitting. Returns the drop-cap position code; 0 means no drop cap, and failures also return
    ''' 0.
    ''' </summary>
    Public Function DropCapEffect(ByVal m_line As String) As Integer
        Try
            DropCapEffect = interop_MSWord.ActiveDocument.Paragraphs(CInt(m_line)).DropCap.Position

        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Index of the first comment attached to the sentence. A sentence without comments raises, and
    ''' 0 is returned.
    ''' </summary>
    Public Function AddComment(ByVal m_line As String) As Integer
        Try
            Dim strArray As Object

            strArray = Split(m_line, ",")
            m_line = strArray(0)
            AddComment = interop_MSWord.ActiveDocument.Sentences(CInt(m_line)).Comments(1).Index

        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Reads the preset text effect of the document's first inline shape, whatever m_line holds. No
    ''' inline shape returns 0.
    ''' </summary>
    Public Function WordArt(Optional ByVal m_line As String = "") As Integer
        Try
            Dim doc As Word.Document
            doc = interop_MSWord.ActiveDocument
            WordArt = doc.Range.InlineShapes(1).TextEffect.PresetTextEffect
        Catch ex As Exception
        End Try
    End Function
    Public Function BoxBorders(ByVal strLRTB As String) As Boolean
        Dim doc As Word.Document
        doc = interop_MSWord.ActiveDocument
        Dim m_LRTB() As String = Split(strLRTB, ",")
        Try
            ' strLRTB needs at least four comma-separated values, compared in order against the
            ' left, right, bottom and top borders. The first three pass when the line style is at
            ' least the given value; top must match exactly. Fewer values raise, and the exception
            ' is rethrown.
            If CInt(doc.Sections(1).Borders(Word.WdBorderType.wdBorderLeft).LineStyle) >= m_LRTB(0) And CInt(doc.Sections(1).Borders(Word.WdBorderType.wdBorderRight).LineStyle) >= m_LRTB(1) And CInt(doc.Sections(1).Borders(Word.WdBorderType.wdBorderBottom).LineStyle) >= m_LRTB(2) And CInt(doc.Sections(1).Borders(Word.WdBorderType.wdBorderTop).LineStyle) = m_LRTB(3) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' True only for a picture fill. Any other fill falls through with the Boolean default False,
    ''' and errors also give False.
    ''' </summary>
    Public Function BackgroundColorImg(ByVal strFile As String) As Boolean
        Try
            If interop_MSWord.ActiveDocument.Background.Fill.Type = Microsoft.Office.Core.MsoFillType.msoFillPicture Then
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Creates the folder, with any missing parent folders, when it does not exist. Errors are
    ''' ignored and nothing is returned.
    ''' </summary>
    Public Function CreateFolder(ByVal m_Folder As String)
        Try
            If System.IO.Directory.Exists(m_Folder) = False Then
                System.IO.Directory.CreateDirectory(m_Folder)
            End If
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' m_Source carries "source,destination", and the Optional destination is replaced by the
    ''' second part. An argument without a comma raises before any file is touched.
    ''' </summary>
    Public Function CopyFile(ByVal m_Source As String, Optional ByVal m_Destination As String = "")
        Dim arrString As Object
        Try
            m_Source = m_Source.Trim
            arrString = Split(m_Source, ",")
            m_Source = arrString(0)
            m_Destination = arrString(1)
            If System.IO.Directory.Exists(m_Source) Then
                System.IO.Directory.Delete(m_Source)
            ElseIf Not System.IO.File.Exists(m_Source) Then
                System.IO.Directory.CreateDirectory(m_Source)
            End If


            ' Dir returns "" for a missing file. The destination is deleted first so the copy
            ' below, which requires Dir(m_Destination) to be empty, can run. The True argument
            ' lets FSO delete a read-only file.
            If Dir(m_Destination) <> "" Then FSO.DeleteFile(m_Destination, True)
            ' The source is looked up in the application's folder, not the current folder: for a
            ' source of a.docx, the a.docx next to the executable is copied to the destination.
            If Dir(My.Application.Info.DirectoryPath & "\" & m_Source) <> "" And Dir(m_Destination) = "" Then
                FileCopy(My.Application.Info.DirectoryPath & "\" & m_Source, m_Destination)
            End If

        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Returns the file-name part of an existing path, so a path ending in \docs\a.docx gives
    ''' "a.docx". Surrounding spaces are trimmed first. A missing file leaves Nothing.
    ''' </summary>
    Public Function CheckFile(ByVal m_File As String) As String
        Dim fsoFile As Object
        Try
            m_File = m_File.Trim

            If Dir(m_File) <> "" Then
                fsoFile = FSO.GetFile(m_File)
                CheckFile = FSO.GetFileName(m_File)
                m_File = ""
            End If
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Returns whether formatting marks were shown, then hides them. There is no Try, so Word
    ''' errors go to the caller.
    ''' </summary>
    Public Function GetNonPrintingChar() As Boolean
        Dim doc As Word.Document
        doc = interop_MSWord.ActiveDocument
        GetNonPrintingChar = CBool(IIf((doc.ActiveWindow.View.ShowAll = True), True, False))
        doc.ActiveWindow.View.ShowAll = False
    End Function
    ''' <summary>
    ''' View type code of the application's active window. Errors return 0.
    ''' </summary>
    Public Function ViewMode() As Integer
        Try
            ViewMode = CInt(interop_MSWord.ActiveWindow.View.Type)
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Column spacing in points, rounded to a whole number with .NET's default round-to-even: 18.5
    ''' gives 18 and 19.5 gives 20.
    ''' </summary>
    Public Function ColumnStyleSpacing() As Short
        Try
            ColumnStyleSpacing = CShort(Math.Round(CDbl(interop_MSWord.ActiveDocument.PageSetup.TextColumns.Spacing)))
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Returns the current zoom, then sets it back to 100, so a second call always returns 100.
    ''' </summary>
    Public Function ViewZoom() As Integer
        Try
            ViewZoom = CInt(interop_MSWord.ActiveWindow.View.Zoom.Percentage)
            interop_MSWord.ActiveWindow.View.Zoom.Percentage = 100
        Catch ex As Exception
        End Try
    End Function
    Public Function PictureReference() As Boolean
        Dim doc As Word.Document
        doc = interop_MSWord.ActiveDocument
    End Function
    Public Function PageBgPicture() As String
        Dim doc As Word.Document
        doc = interop_MSWord.ActiveDocument
    End Function
    ''' <summary>
    ''' Returns the shape count of the first header that the first section's loop yields. Exit
    ''' Function inside the header loop means no other header or section is examined.
    ''' </summary>
    Public Function RemoveWaterMark() As Integer
        Dim shapeDoc = interop_MSWord.ActiveDocument
        Dim shapes As Word.Shapes

        shapes = shapeDoc.Sections(1).Headers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Shapes

        For Each section As Word.Section In shapeDoc.Sections
            For Each header As Word.HeaderFooter In section.Headers
                RemoveWaterMark = header.Shapes.Count
                RemoveWaterMark = RemoveWaterMark
                Exit Function
            Next

        Next

    End Function
    ''' <summary>
    ''' Returns the 3-D Z rotation, rounded by CInt, of the first shape found in any header of any
    ''' section. Headers without shapes are passed over, and with no header shapes at all the result
    ''' is 0.
    ''' </summary>
    Public Function PictureRotation() As Integer
        Dim shapeDoc = interop_MSWord.ActiveDocument   'get number of sections in the document
        Dim shapes As Word.Shapes
        shapes = shapeDoc.Sections(1).Headers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Shapes

        For Each section As Word.Section In shapeDoc.Sections
            For Each header As Word.HeaderFooter In section.Headers
                For Each shape As Word.Shape In header.Shapes
                    PictureRotation = CInt(shape.ThreeD.RotationZ)
                    PictureRotation = PictureRotation
                    Exit Function
                Next
            Next

        Next
    End Function

    Public Function FooterPageNo()

        Dim pageNumberStyle = interop_MSWord.ActiveDocument.Sections(1).Footers(Word.WdHeaderFooterIndex.wdHeaderFooterFirstPage).PageNumbers.Count
    End Function
    ''' <summary>
    ''' Returns Word's print-backgrounds option, then turns it off. The option belongs to the
    ''' application, so it stays off for every later document in this Word instance. Errors return
    ''' False.
    ''' </summary>
    Public Function PrintBkGrdImages() As Boolean
        Try
            Dim m_print As Boolean
            m_print = CBool(IIf(interop_MSWord.Options.PrintBackgrounds = True, True, False))
            interop_MSWord.Options.PrintBackgrounds = False
            Return m_print
        Catch ex As Exception
            Return False
        End Try

    End Function
    Public Function WordPasteObject() As Boolean
        Try
            Dim doc As Word.Document
            doc = interop_MSWord.ActiveDocument

        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function InsertPageBreak()
        Dim doc As Word.Document
        doc = interop_MSWord.ActiveDocument
        Dim pagebreakBefore = CStr(doc.ActiveWindow.Selection.Paragraphs.PageBreakBefore)
    End Function
    Public Function DefaultSave(ByVal strDefaultPath As String) As Boolean
        ' LCase turns the IIf Boolean into "true" or "false", which converts back to the Boolean
        ' result. Both paths are lower-cased before the comparison.
        DefaultSave = LCase(IIf(LCase(interop_MSWord.Options(Word.WdDefaultFilePath.wdDocumentsPath)) = LCase(strDefaultPath), True, False))
        ' The path is reset only after the comparison has read it. Because this is an application
        ' setting, the next DefaultSave compares against the reset value. There is no Try, so
        ' errors go to the caller.
        interop_MSWord.Options(Word.WdDefaultFilePath.wdDocumentsPath) = "c:\"

    End Function
    ''' <summary>
    ''' Returns the first sentence of the active document, lower-cased and trimmed. There is no Try,
    ''' so errors go to the caller.
    ''' </summary>
    Public Function InsertCopyRight() As String
        Dim doc As Word.Document
        Dim strText As String
        doc = interop_MSWord.ActiveDocument
        strText = LCase(doc.Sentences(1).Text.ToString.Trim)
        Return strText
    End Function
    ''' <summary>
    ''' Whether automatic hyphenation is on for the document. There is no Try.
    ''' </summary>
    Public Function Hyphenation() As Boolean
        Dim doc As Word.Document
        doc = interop_MSWord.ActiveDocument
        Hyphenation = CBool(doc.AutoHyphenation)
    End Function
    ''' <summary>
    ''' Number of tables in the active document. There is no Try.
    ''' </summary>
    Public Function TableCount() As Integer
        Dim doc As Word.Document
        doc = interop_MSWord.ActiveDocument
        TableCount = interop_MSWord.ActiveDocument.Tables.Count
    End Function
    Public Function PictureTextWrapping() As Boolean
    End Function
    ''' <summary>
    ''' Size of all the document's text. When the document uses more than one size, Word returns
    ''' 9999999. Errors rethrow.
    ''' </summary>
    Public Function DocumentFontSize() As Single
        Dim doc As Word.Document
        Try
            doc = interop_MSWord.ActiveDocument
            DocumentFontSize = CSng(doc.Range.Font.Size)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' True only when every character is bold: a mixed document gives False here but True in
    ''' IsDocTextBold. Errors give False.
    ''' </summary>
    Public Function DocumentBold() As Boolean
        Dim doc As Word.Document
        Try
            doc = interop_MSWord.ActiveDocument
            DocumentBold = CBool(IIf((doc.Range.Font.Bold = True), True, False))
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' True only when all the text is italic. Errors give False.
    ''' </summary>
    Public Function DocumentItalic() As Boolean
        Dim doc As Word.Document
        Try
            doc = interop_MSWord.ActiveDocument
            DocumentItalic = CBool(IIf((doc.Range.Font.Italic = True), True, False))
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Underline code of the whole document as a Single: 0 means none, and mixed underlining
    ''' returns the undefined marker.
    ''' </summary>
    Public Function DocumentIsUnderline() As Single
        Dim doc As Word.Document
        Try
            doc = interop_MSWord.ActiveDocument
            DocumentIsUnderline = CInt((doc.Range.Font.Underline))
        Catch ex As Exception
        End Try
    End Function


    ''' <summary>
    ''' Highlight colour index of the whole document. There is no Try, so errors go to the caller.
    ''' </summary>
    Public Function DocumentTextBkColor() As Single
        Dim doc As Word.Document
        doc = interop_MSWord.ActiveDocument
        DocumentTextBkColor = CInt((doc.Range.HighlightColorIndex))
    End Function
    ''' <summary>
    ''' True only when all the text is embossed. Errors give False.
    ''' </summary>
    Public Function DocumentEmboss() As Boolean
        Dim doc As Word.Document
        Try
            doc = interop_MSWord.ActiveDocument
            DocumentEmboss = CBool(IIf((doc.Range.Font.Emboss = True), True, False))
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' True only when all the text is subscript. Errors give False.
    ''' </summary>
    Public Function DocumentIsSubscript() As Boolean
        Dim doc As Word.Document
        Try
            doc = interop_MSWord.ActiveDocument
            DocumentIsSubscript = CBool(IIf((doc.Range.Font.Subscript = True), True, False))
        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' True only when all the text has single strikethrough. Errors give False.
    ''' </summary>
    Public Function DocumentStrikeThrough() As Boolean
        Dim doc As Word.Document
        Try
            doc = interop_MSWord.ActiveDocument
            DocumentStrikeThrough = CBool(IIf((doc.Range.Font.StrikeThrough = True), True, False))
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' True only when line numbering is on (-1), starts at 1 and restarts on each page. Numbering
    ''' that restarts at each section or starts at 5 gives False. There is no Try.
    ''' </summary>
    Public Function InsertLineNumbering() As Boolean
        Dim doc As Word.Document
        doc = interop_MSWord.ActiveDocument
        If doc.PageSetup.LineNumbering.Active = -1 And doc.PageSetup.LineNumbering.StartingNumber = 1 And doc.PageSetup.LineNumbering.RestartMode = Word.WdNumberingRule.wdRestartPage Then
            InsertLineNumbering = True
        Else
            InsertLineNumbering = False
        End If
    End Function
    ''' <summary>
    ''' Reads the line of the shapes in the current selection, where 0 means the outline is hidden.
    ''' A selection containing no shape raises and gives False.
    ''' </summary>
    Public Function RemoveShapeOutlineTextBox() As Boolean
        Dim doc As Word.Document

        Try
            doc = interop_MSWord.ActiveDocument
            RemoveShapeOutlineTextBox = CBool(IIf(doc.ActiveWindow.Selection.ShapeRange.Line.Visible = 0, True, False))
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' m_Col is used as a row index into table 1, and the number of cells in that row is returned.
    ''' The count can differ from row to row when cells are merged or split.
    ''' </summary>
    Public Function CountCellsOfRow(ByVal m_Col As Short) As Double
        Try
            Dim doc As Word.Document
            doc = interop_MSWord.ActiveDocument
            CountCellsOfRow = CDbl(doc.Tables(1).Rows(m_Col).Cells.Count)
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Any non-zero value counts as repeating heading rows, including the undefined marker Word
    ''' returns when only some rows repeat.
    ''' </summary>
    Public Function PrintHeaderRows() As Boolean
        Dim doc As Word.Document
        Try
            doc = interop_MSWord.ActiveDocument
            PrintHeaderRows = doc.Tables(1).Rows.HeadingFormat <> 0
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Whether revisions are tracked in the active document. Errors give False.
    ''' </summary>
    Public Function TrackChanges() As Boolean
        Try
            Dim doc As Word.Document
            doc = interop_MSWord.ActiveDocument
            TrackChanges = doc.TrackRevisions
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Whether the document window is in reading layout. Errors give False.
    ''' </summary>
    Public Function FullScreenReading() As Boolean
        Try
            Dim doc As Word.Document
            doc = interop_MSWord.ActiveDocument
            FullScreenReading = doc.ActiveWindow.View.ReadingLayout
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Returns the view code as text, for example "3" for print layout, which OpenMSWord sets.
    ''' </summary>
    Public Function WebLayoutView() As String
        Try
            Dim doc As Word.Document
            doc = interop_MSWord.ActiveDocument
            WebLayoutView = (CInt(doc.ActiveWindow.View.Type))
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Same line-to-paragraph mapping as LineSpacing, but the space before is returned in points
    ''' without dividing: 12 points returns 12.
    ''' </summary>
    Public Function LineSpacingBefore(ByVal m_line As String) As Single
        Try
            Dim m_arrTemp As Object
            m_arrTemp = Split(m_line, ",")
            m_line = m_arrTemp(0)
            LineSpacingBefore = Math.Round(CDbl(interop_MSWord.ActiveDocument.Paragraphs(CInt((CDbl(m_line) * 2) - 1)).SpaceBefore), 2)
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Space after, with the same mapping and units as LineSpacingBefore.
    ''' </summary>
    Public Function LineSpacingAfter(ByVal m_line As String) As Single
        Try
            Dim m_arrTemp As Object
            m_arrTemp = Split(m_line, ",")
            m_line = m_arrTemp(0)
            LineSpacingAfter = Math.Round(CDbl(interop_MSWord.ActiveDocument.Paragraphs(CInt((CDbl(m_line) * 2) - 1)).SpaceAfter), 2)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' True when the document's first inline shape is a picture. A document with no inline shape
    ''' raises and gives False.
    ''' </summary>
    Public Function InsertClipArt() As Boolean
        Try
            If interop_MSWord.ActiveDocument.InlineShapes(1).Type = Word.WdInlineShapeType.wdInlineShapePicture Then
                InsertClipArt = True
            Else
                InsertClipArt = False
            End If
        Catch ex As Exception
            InsertClipArt = False
        End Try
    End Function
    ''' <summary>
    ''' True only when all eight borders of table 1, including the inside and diagonal ones, have no
    ''' line. A document without tables gives False.
    ''' </summary>
    Public Function RemoveAllTableBorder() As Boolean
        Dim doc As Word.Document
        Try
            doc = interop_MSWord.ActiveDocument
            If doc.Tables.Item(1).Borders(Word.WdBorderType.wdBorderTop).LineStyle = Word.WdLineStyle.wdLineStyleNone And doc.Tables.Item(1).Borders(Word.WdBorderType.wdBorderLeft).LineStyle = Word.WdLineStyle.wdLineStyleNone And doc.Tables.Item(1).Borders(Word.WdBorderType.wdBorderBottom).LineStyle = Word.WdLineStyle.wdLineStyleNone And doc.Tables.Item(1).Borders(Word.WdBorderType.wdBorderRight).LineStyle = Word.WdLineStyle.wdLineStyleNone And doc.Tables.Item(1).Borders(Word.WdBorderType.wdBorderHorizontal).LineStyle = Word.WdLineStyle.wdLineStyleNone And doc.Tables.Item(1).Borders(Word.WdBorderType.wdBorderVertical).LineStyle = Word.WdLineStyle.wdLineStyleNone And doc.Tables.Item(1).Borders(Word.WdBorderType.wdBorderDiagonalDown).LineStyle = Word.WdLineStyle.wdLineStyleNone And doc.Tables.Item(1).Borders(Word.WdBorderType.wdBorderDiagonalUp).LineStyle = Word.WdLineStyle.wdLineStyleNone Then
                RemoveAllTableBorder = True
            Else : RemoveAllTableBorder = False
            End If
        Catch ex As Exception
            RemoveAllTableBorder = False
        End Try
    End Function
    ''' <summary>
    ''' Row count of table 1 as text. Failures return Nothing.
    ''' </summary>
    Public Function TableRowCount() As String
        Try
            TableRowCount = CStr((interop_MSWord.ActiveDocument.Tables(1).Rows.Count))
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Column count of table 1 as text. Failures return Nothing.
    ''' </summary>
    Public Function TableColumnsCount() As String
        Try
            TableColumnsCount = CStr((interop_MSWord.ActiveDocument.Tables(1).Columns.Count))
        Catch ex As Exception
        End Try
    End Function
    Public Function TableCellValue(ByVal m_Row As String, Optional ByVal m_Col As Byte = 0) As String
        Try
            'Split row and column
            Dim strArray As Object, m_Cell As Object
            strArray = Split(m_Row, ",")
            m_Row = strArray(0)
            m_Cell = strArray(1)

            ' SAME CODE WORKS IN GETING TEXT FROM CELL(Row, Col)
            With interop_MSWord.ActiveDocument.Tables(1).Rows(CInt(m_Row))
                ' The cell is read as in CellValue. Here the index is the second part of the
                ' "row,col" string and is 0-based, so "2,0" gives the first cell of row 2. Any
                ' error, including an index past the last cell, returns "A".
                Return .Cells(m_Cell + 1).Range.Text.TrimEnd(Chr(13), Chr(7))
            End With
        Catch ex As Exception
            Return "A"
        End Try

    End Function
    ''' <summary>
    ''' Reads the same left page border as BorderPattern. Errors give False.
    ''' </summary>
    Public Function ApplyAnyArtBorder() As Boolean
        Try
            If CInt((interop_MSWord.ActiveDocument.Sections(1).Borders(Word.WdBorderType.wdBorderLeft).ArtStyle)) > 0 Then
                ApplyAnyArtBorder = True
            Else
                ApplyAnyArtBorder = False
            End If
        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Counts floating shapes only; inline pictures are in InlineShapes and are not counted. Errors
    ''' return 0.
    ''' </summary>
    Public Function WordShapeCount() As Integer
        Try
            WordShapeCount = CInt(interop_MSWord.ActiveDocument.Shapes.Count)
        Catch ex As Exception
            WordShapeCount = 0
        End Try
    End Function
    ''' <summary>
    ''' Reads the column count through the selection's page setup, so it reports the section holding
    ''' the selection, whereas ColumnStyle reads the document's setup.
    ''' </summary>
    Public Function WordTextColoumnCount() As Integer
        Try
            WordTextColoumnCount = CInt(interop_MSWord.ActiveDocument.Application.Selection.PageSetup.TextColumns.Count)
        Catch ex As Exception
        End Try
    End Function
    Public Function IsPageBreakEndDoc() As Integer
        Try
            Dim selection As Word.Selection
            selection = interop_MSWord.ActiveDocument.ActiveWindow.Selection
            IsPageBreakEndDoc = selection.Delete(1, 1)
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Returns 1 when any floating shape holds SmartArt and 0 when none does. HasSmartArt is -1 for
    ''' true, which CInt keeps non-zero, so the If passes. Errors return 0.
    ''' </summary>
    Public Function SmartArtRemove() As Integer
        Try
            For Each shape As Word.Shape In interop_MSWord.ActiveDocument.Shapes
                If CInt(shape.HasSmartArt) Then
                    Return 1
                End If
            Next
            Return 0
        Catch ex As Exception

        End Try
    End Function
    Public Function HideRibbon() As Integer
        Try
            ' This code will hide the Word ribbon or restore the Word ribbon to the original state.
            ' Test getting the window height (of the whole window, not just the usable portion).
            With interop_MSWord.ActiveDocument.ActiveWindow
                ' Toggle the ribbon, and get the usable height again.
                Dim heightSave As Long = .UsableHeight
                .ToggleRibbon()
                Dim heightRibbonToggled As Long = .UsableHeight
                ' Toggle the ribbon again to get it back to the original state, if on first try we made the ribbon shorter.
                If heightSave >= heightRibbonToggled Then
                    ' The net effect is a collapsed ribbon. With the ribbon shown at a usable
                    ' height of 600, the toggle collapses it to 700, 600 >= 700 fails, and it
                    ' stays collapsed. With the ribbon collapsed at 700, the toggle shows it at
                    ' 600, 700 >= 600 holds, and it is toggled back.
                    .ToggleRibbon()
                End If
            End With
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' True for a document laid out on two or more pages. Errors rethrow.
    ''' </summary>
    Public Function TotalPages() As Boolean
        Try
            Dim StatisticValue = interop_MSWord.ActiveDocument.ComputeStatistics(Word.WdStatistic.wdStatisticPages, System.Reflection.Missing.Value)
            If StatisticValue > 1 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' True at the first floating shape with any rotation. When none is rotated, the loop ends and
    ''' the Boolean default False is returned.
    ''' </summary>
    Public Function IsShapeRotated() As Boolean
        Try
            For Each shape As Word.Shape In interop_MSWord.ActiveDocument.Shapes
                If shape.Rotation <> 0 Then
                    Return True
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' True at the first floating shape whose fill transparency is not 0. Otherwise False by
    ''' default.
    ''' </summary>
    Public Function IsOpacityAdjusted() As Boolean
        Try
            For Each shape As Word.Shape In interop_MSWord.ActiveDocument.Shapes
                If shape.Fill.Transparency <> 0 Then
                    Return True
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' True when any floating shape has a gradient style code above 0.
    ''' </summary>
    Public Function ShapeGradient() As Boolean
        Try
            For Each shape As Word.Shape In interop_MSWord.ActiveDocument.Shapes
                If CInt(shape.Fill.GradientStyle) > 0 Then
                    Return True
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function RemoveShapeGradientStops() As Boolean
        Try
            For Each shape As Word.Shape In interop_MSWord.ActiveDocument.Shapes
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Brightness runs from -1 to 1 and CInt rounds to even, so 0.3 and 0.5 become 0 and are
    ''' ignored, while 0.6 becomes 1 and gives True.
    ''' </summary>
    Public Function ShapeGradientStopsBrightness() As Boolean
        Try
            For Each shape As Word.Shape In interop_MSWord.ActiveDocument.Shapes
                If CInt(shape.Fill.ForeColor.Brightness) <> 0 Then
                    Return True
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' The argument is "name,count". Returns False when a shape with that name is at the top of the
    ''' z-order, where its position equals the shape count: with 3 shapes, the named shape at
    ''' position 3 gives False. Returns True otherwise, including when no shape has that name.
    ''' </summary>
    Public Function ShapeBringToFront(ByVal m_Name As String, Optional ByVal m_count As Byte = 0) As Boolean
        Dim strArray As Object
        Dim m_Shape As Word.Shape
        Dim m_Pos As Short
        Try
            strArray = Split(m_Name, ",")
            m_Name = strArray(0)
            m_count = strArray(1)
            m_Pos = interop_MSWord.ActiveDocument.Shapes.Count
            For Each m_Shape In interop_MSWord.ActiveDocument.Shapes
                If m_Shape.Name = m_Name And m_Shape.ZOrderPosition = m_Pos Then Return False
            Next
            ShapeBringToFront = True

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' True when some shape other than a text box has its outline hidden (Line.Visible 0).
    ''' RemoveTextBoxOutline tests text boxes only.
    ''' </summary>
    Public Function RemoveShapeOutline() As Boolean
        Try
            For Each shape As Word.Shape In interop_MSWord.ActiveDocument.Shapes
                If shape.Type <> Microsoft.Office.Core.MsoShapeType.msoTextBox Then
                    If CInt(shape.Line.Visible) = 0 Then
                        Return True
                    End If
                End If
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Text-box counterpart of RemoveShapeOutline.
    ''' </summary>
    Public Function RemoveTextBoxOutline() As Boolean
        Try
            For Each shape As Word.Shape In interop_MSWord.ActiveDocument.Shapes
                If shape.Type = Microsoft.Office.Core.MsoShapeType.msoTextBox Then
                    If CInt(shape.Line.Visible) = 0 Then
                        Return True
                    End If
                End If
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' False as soon as one text box has no bold. True otherwise, including when there are no text
    ''' boxes or a box is only partly bold, because Word's undefined marker is not 0.
    ''' </summary>
    Public Function TextBoxTextBold() As Boolean
        Try
            Dim doc As Word.Document = interop_MSWord.ActiveDocument
            If doc.Shapes.Count > 0 Then
                For Each shape As Word.Shape In doc.Shapes
                    If shape.Type = Microsoft.Office.Core.MsoShapeType.msoTextBox Then
                        If shape.TextFrame.TextRange.Font.Bold = 0 Then
                            Return False
                        End If
                    End If
                Next
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Same rule as TextBoxTextBold, for underline.
    ''' </summary>
    Public Function TextBoxTextUnderLine() As Boolean
        Try
            Dim doc As Word.Document = interop_MSWord.ActiveDocument
            If doc.Shapes.Count > 0 Then
                For Each shape As Word.Shape In doc.Shapes
                    If shape.Type = Microsoft.Office.Core.MsoShapeType.msoTextBox Then
                        If CInt(shape.TextFrame.TextRange.Font.Underline) = 0 Then
                            Return False
                        End If
                    End If
                Next
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Same rule as TextBoxTextBold, for italic.
    ''' </summary>
    Public Function TextBoxTextItalic() As Boolean
        Try
            Dim doc As Word.Document = interop_MSWord.ActiveDocument
            If doc.Shapes.Count > 0 Then
                For Each shape As Word.Shape In doc.Shapes
                    If shape.Type = Microsoft.Office.Core.MsoShapeType.msoTextBox Then
                        If shape.TextFrame.TextRange.Font.Italic = 0 Then
                            Return False
                        End If
                    End If
                Next
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Searches only for the part before the first comma. Contains is a case-sensitive ordinal
    ''' match over all the body text.
    ''' </summary>
    Public Function IsSymbolAdded(ByVal symbol As String) As Boolean
        Try
            symbol = Split(symbol, ",")(0)
            Dim doc As Word.Document = interop_MSWord.ActiveDocument
            If doc.Range.Text.Contains(symbol) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Matches shapeType as a case-sensitive substring of each floating shape's name, so "Oval"
    ''' also matches "Oval 3".
    ''' </summary>
    Public Function CheckShapeType(ByVal shapeType As String) As Boolean
        Try
            Dim doc As Word.Document = interop_MSWord.ActiveDocument
            For Each k As Word.Shape In doc.Application.ActiveDocument.Shapes
                If k.Name.Contains(shapeType) Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' End-of-cell marks are Chr(13) &amp; Chr(7). After the Chr(7)s are removed, an empty table
    ''' holds only carriage returns, which Trim removes, so it counts as empty. The first table with
    ''' any other text gives True.
    ''' </summary>
    Public Function TableContent() As Boolean
        Try
            Dim doc As Word.Document = interop_MSWord.ActiveDocument
            For Each table As Word.Table In doc.Tables
                If table.Range.Text.Replace(Chr(7), "").Trim <> "" Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' True when any table's size, rounded by CInt, is not 11: 11.4 counts as 11, while 10.5 rounds
    ''' to even 10 and counts. A table with mixed sizes returns 9999999 and also counts.
    ''' </summary>
    Public Function TableTextFontSize() As Boolean
        Try
            Dim doc As Word.Document = interop_MSWord.ActiveDocument
            For Each table As Word.Table In doc.Tables
                If CInt(table.Range.Font.Size) <> CInt(11) Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Colour index 0 is automatic colour. Any other index in any table gives True.
    ''' </summary>
    Public Function TableTextColor() As Boolean
        Try
            Dim doc As Word.Document = interop_MSWord.ActiveDocument
            For Each table In doc.Tables
                If CInt(table.Range.Font.ColorIndex) <> 0 Then
                    Return True
                End If
            Next

            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' True when any table's shading background colour index is not 0.
    ''' </summary>
    Public Function TableBkColor() As Boolean
        Try

            Dim doc As Word.Document = interop_MSWord.ActiveDocument
            For Each table In doc.Tables
                If CInt(CStr(table.Shading.BackgroundPatternColorIndex)) <> 0 Then
                    Return True
                End If
            Next

            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' A document that is not a mail-merge main document (State 0) returns 0. Otherwise the
    ''' mail-merge wizard's current step is returned.
    ''' </summary>
    Public Function getMailWizardStatus() As Integer
        Dim ws As Integer
        Try
            If interop_MSWord.ActiveDocument.MailMerge.State = 0 Then
                Return ws
            End If
            ws = interop_MSWord.ActiveDocument.MailMerge.WizardState
            Return ws
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' True only when the data source has at least one record. A count of 0 or a negative count
    ''' gives False.
    ''' </summary>
    Public Function ListofRecipients() As Boolean
        Try
            If Not interop_MSWord.ActiveDocument.MailMerge.DataSource.RecordCount > 0 Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' True when the main document holds at least one merge field.
    ''' </summary>
    Public Function ListofAddressBlock() As Boolean
        Try
            If Not interop_MSWord.ActiveDocument.MailMerge.Fields.Count > 0 Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' fillType is compared with each floating shape's fill-type code. The first match gives True.
    ''' </summary>
    Public Function ISShapeFill(ByVal fillType As Integer) As Boolean
        Try
            For Each shape As Word.Shape In interop_MSWord.ActiveDocument.Shapes
                If CInt(shape.Fill.Type) = fillType Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' For text boxes whose fill type matches fillType, a solid fill counts only when its colour is
    ''' not 16777215. Any other matching fill type counts at once.
    ''' </summary>
    Public Function ISTextBoxFill(ByVal fillType As Integer) As Boolean
        Try
            For Each shape As Word.Shape In interop_MSWord.ActiveDocument.Shapes
                If shape.Type = Microsoft.Office.Core.MsoShapeType.msoTextBox Then
                    If CInt(shape.Fill.Type) = fillType Then
                        If shape.Fill.Type = Microsoft.Office.Core.MsoFillType.msoFillSolid Then
                            If shape.Fill.ForeColor.RGB <> 16777215 Then
                                Return True
                            End If
                        Else
                            Return True
                        End If
                    End If
                End If
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' True when the document holds at least one table.
    ''' </summary>
    Public Function IsTableInserted() As Boolean
        Try
            If interop_MSWord.ActiveDocument.Tables.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' True as soon as one table has none of its eight borders drawn. RemoveAllTableBorder checks
    ''' only table 1.
    ''' </summary>
    Public Function RemoveAllTablesBorder() As Boolean
        Try
            Dim doc As Word.Document = interop_MSWord.ActiveDocument
            For Each tables As Word.Table In doc.Tables
                If tables.Borders(Word.WdBorderType.wdBorderTop).LineStyle = Word.WdLineStyle.wdLineStyleNone And _
                    tables.Borders(Word.WdBorderType.wdBorderLeft).LineStyle = Word.WdLineStyle.wdLineStyleNone And _
                    tables.Borders(Word.WdBorderType.wdBorderBottom).LineStyle = Word.WdLineStyle.wdLineStyleNone And _
                    tables.Borders(Word.WdBorderType.wdBorderRight).LineStyle = Word.WdLineStyle.wdLineStyleNone And _
                    tables.Borders(Word.WdBorderType.wdBorderHorizontal).LineStyle = Word.WdLineStyle.wdLineStyleNone And _
                    tables.Borders(Word.WdBorderType.wdBorderVertical).LineStyle = Word.WdLineStyle.wdLineStyleNone And _
                    tables.Borders(Word.WdBorderType.wdBorderDiagonalDown).LineStyle = Word.WdLineStyle.wdLineStyleNone And _
                    tables.Borders(Word.WdBorderType.wdBorderDiagonalUp).LineStyle = Word.WdLineStyle.wdLineStyleNone Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Considers only tables with at least one border line, and returns True for the first of them
    ''' whose inside border colour index is not 0.
    ''' </summary>
    Public Function CheckTablesBorderColor() As Boolean
        Try
            Dim doc As Word.Document = interop_MSWord.ActiveDocument
            For Each tables In doc.Tables
                If Not (tables.Borders(Word.WdBorderType.wdBorderTop).LineStyle = Word.WdLineStyle.wdLineStyleNone And _
                        tables.Borders(Word.WdBorderType.wdBorderLeft).LineStyle = Word.WdLineStyle.wdLineStyleNone And _
                        tables.Borders(Word.WdBorderType.wdBorderBottom).LineStyle = Word.WdLineStyle.wdLineStyleNone And _
                        tables.Borders(Word.WdBorderType.wdBorderRight).LineStyle = Word.WdLineStyle.wdLineStyleNone And _
                        tables.Borders(Word.WdBorderType.wdBorderHorizontal).LineStyle = Word.WdLineStyle.wdLineStyleNone And _
                        tables.Borders(Word.WdBorderType.wdBorderVertical).LineStyle = Word.WdLineStyle.wdLineStyleNone And _
                        tables.Borders(Word.WdBorderType.wdBorderDiagonalDown).LineStyle = Word.WdLineStyle.wdLineStyleNone And _
                        tables.Borders(Word.WdBorderType.wdBorderDiagonalUp).LineStyle = Word.WdLineStyle.wdLineStyleNone) Then
                    If tables.Borders.InsideColorIndex <> 0 Then
                        Return True
                    End If
                End If
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' True when any table has at least one of its eight borders drawn, which is the per-table
    ''' negation of the RemoveAllTablesBorder test.
    ''' </summary>
    Public Function CheckTablesBorder() As Boolean
        Try
            Dim doc As Word.Document = interop_MSWord.ActiveDocument
            For Each tables In doc.Tables
                If Not (tables.Borders(Word.WdBorderType.wdBorderTop).LineStyle = Word.WdLineStyle.wdLineStyleNone And _
                        tables.Borders(Word.WdBorderType.wdBorderLeft).LineStyle = Word.WdLineStyle.wdLineStyleNone And _
                        tables.Borders(Word.WdBorderType.wdBorderBottom).LineStyle = Word.WdLineStyle.wdLineStyleNone And _
                        tables.Borders(Word.WdBorderType.wdBorderRight).LineStyle = Word.WdLineStyle.wdLineStyleNone And _
                        tables.Borders(Word.WdBorderType.wdBorderHorizontal).LineStyle = Word.WdLineStyle.wdLineStyleNone And _
                        tables.Borders(Word.WdBorderType.wdBorderVertical).LineStyle = Word.WdLineStyle.wdLineStyleNone And _
                        tables.Borders(Word.WdBorderType.wdBorderDiagonalDown).LineStyle = Word.WdLineStyle.wdLineStyleNone And _
                        tables.Borders(Word.WdBorderType.wdBorderDiagonalUp).LineStyle = Word.WdLineStyle.wdLineStyleNone) Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Any non-zero Bold counts, so a table that is only partly bold also gives True.
    ''' </summary>
    Public Function isTableTextBold() As Boolean
        Try
            Dim doc As Word.Document = interop_MSWord.ActiveDocument
            For Each table As Word.Table In doc.Tables
                If table.Range.Bold <> 0 Then
                    Return True
                End If
            Next

            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' True when at least one paragraph is right-aligned. AlignJustify and AlignCenter run the same
    ''' scan for their alignments.
    ''' </summary>
    Public Function AlignRight() As Boolean
        Try
            Dim doc As Word.Document = interop_MSWord.ActiveDocument
            For Each para As Word.Paragraph In doc.Paragraphs
                If para.Alignment = Word.WdParagraphAlignment.wdAlignParagraphRight Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' A watermark is taken to be a text-effect shape in any header of any section. The active
    ''' document is fetched before Try, so a failure there reaches the caller directly.
    ''' </summary>
    Public Function ISWaterMarkInserted() As Boolean
        Dim doc As Word.Document = interop_MSWord.ActiveDocument
        Try
            For Each sec As Word.Section In doc.Sections
                For Each h As Word.HeaderFooter In sec.Headers
                    For Each shape As Word.Shape In h.Shapes
                        If shape.Type = Microsoft.Office.Core.MsoShapeType.msoTextEffect Then
                            Return True
                        End If
                    Next
                Next
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Inline pictures are checked first. Floating shapes are checked only when the document has no
    ''' inline shapes at all, so one inline chart plus one floating picture gives False.
    ''' </summary>
    Public Function IsImageInserted() As Boolean
        Try
            Dim doc As Word.Document = interop_MSWord.ActiveDocument
            If doc.InlineShapes.Count > 0 Then
                For Each inlineShape As Word.InlineShape In doc.InlineShapes
                    If inlineShape.Type = Word.WdInlineShapeType.wdInlineShapePicture Then
                        Return True
                    End If
                Next
            ElseIf doc.Shapes.Count > 0 Then
                For Each shape As Word.Shape In doc.Shapes
                    If shape.Type = Microsoft.Office.Core.MsoShapeType.msoPicture Then
                        Return True
                    End If
                Next
            End If
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Statistic 0 asks Word for the word count, so an empty document returns 0 and any text
    ''' returns a positive number.
    ''' </summary>
    Public Function IsTextInserted() As Integer
        Try
            Dim doc As Word.Document = interop_MSWord.ActiveDocument
            Return CInt((doc.ComputeStatistics(0, System.Reflection.Missing.Value)))
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' List type 0 means no list. A document with only some list paragraphs returns a mixed value,
    ''' which is not 0, and gives True.
    ''' </summary>
    Public Function IsBulletsInDoc() As Boolean
        Try
            Dim doc As Word.Document = interop_MSWord.ActiveDocument
            If doc.Range.ListFormat.ListType = 0 Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Any non-zero value counts, so a partly bold document gives True here and False in
    ''' DocumentBold.
    ''' </summary>
    Public Function IsDocTextBold() As Boolean
        Try
            Dim doc As Word.Document = interop_MSWord.ActiveDocument
            If doc.Range.Font.Bold = 0 Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Underline counterpart of IsDocTextBold: any underlining anywhere gives True.
    ''' </summary>
    Public Function IsDocTextUnderLine() As Boolean
        Try
            Dim doc As Word.Document = interop_MSWord.ActiveDocument
            If doc.Range.Font.Underline = 0 Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Italic counterpart of IsDocTextBold.
    ''' </summary>
    Public Function IsDocTextItalic() As Boolean
        Try
            Dim doc As Word.Document = interop_MSWord.ActiveDocument
            If doc.Range.Font.Italic = 0 Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' True when any floating shape is a text box.
    ''' </summary>
    Public Function IsTextBoxInserted() As Boolean
        Try
            Dim doc As Word.Document = interop_MSWord.ActiveDocument
            If doc.Shapes.Count > 0 Then
                For Each shape As Word.Shape In doc.Shapes
                    If shape.Type = Microsoft.Office.Core.MsoShapeType.msoTextBox Then
                        Return True
                    End If
                Next
            End If
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Narrowed through CShort before being returned as Integer, so more than 32767 shapes
    ''' overflows and the exception is rethrown.
    ''' </summary>
    Public Function ShapeInsertCount() As Integer
        Try
            Return CShort(interop_MSWord.ActiveDocument.Shapes.Count)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function AlignJustify() As Boolean
        Try
            Dim doc As Word.Document = interop_MSWord.ActiveDocument
            For Each para As Word.Paragraph In doc.Paragraphs
                If para.Alignment = Word.WdParagraphAlignment.wdAlignParagraphJustify Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Font name of the whole document's text. Errors rethrow.
    ''' </summary>
    Public Function DocumentFontName() As String
        Try
            Dim doc As Word.Document = interop_MSWord.ActiveDocument
            Return doc.Range.Font.Name
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function AlignCenter() As Boolean
        Try
            Dim doc As Word.Document = interop_MSWord.ActiveDocument
            For Each para As Word.Paragraph In doc.Paragraphs
                If para.Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Counts only floating pictures. A picture laid out in line with text is in InlineShapes, not
    ''' Shapes, so it gives False.
    ''' </summary>
    Public Function IsImageLayoutChanged() As Boolean
        Try
            Dim doc As Word.Document = interop_MSWord.ActiveDocument
            If doc.Shapes.Count > 0 Then
                For Each shape As Word.Shape In doc.Shapes
                    If shape.Type = Microsoft.Office.Core.MsoShapeType.msoPicture Then
                        Return True
                    End If
                Next
            End If
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' True for a group of more than one item. Shapes are read through the active window's
    ''' document.
    ''' </summary>
    Public Function IsShapesGrouped() As Boolean
        Try
            Dim doc As Word.Document = interop_MSWord.ActiveDocument
            For Each shape As Word.Shape In interop_MSWord.ActiveWindow.Document.Shapes
                If shape.Type = Microsoft.Office.Core.MsoShapeType.msoGroup Then
                    If shape.GroupItems.Count > 1 Then
                        Return True
                    End If
                End If
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Color.FromArgb takes the integer unchanged, and a colour without a known name reports its
    ''' hexadecimal form as Name, so callers must compare against strings made by the same
    ''' conversion.
    ''' </summary>
    Public Function GetPageBgColor() As String
        Try
            Dim bgr As Color = Color.FromArgb(interop_MSWord.ActiveDocument.Background.Fill.ForeColor.RGB)
            Return bgr.Name
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns the colour name of the first floating shape whose fill RGB is not 12419407, or ""
    ''' when every shape has that value or there are no shapes.
    ''' </summary>
    Public Function ShapeColor(ByVal m_shapeNo As String) As String
        Try
            Dim m_wshape As Word.Shape
            Dim fillColor As Color
            For Each m_wshape In interop_MSWord.ActiveDocument.Shapes
                fillColor = Color.FromArgb(m_wshape.Fill.ForeColor.RGB)
                If m_wshape.Fill.ForeColor.RGB <> 12419407 Then
                    fillColor = Color.FromArgb(m_wshape.Fill.ForeColor.RGB)
                    Return fillColor.Name
                End If
            Next
            Return ""
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' True for a shape other than a text box whose text is longer than one character; an empty
    ''' frame holds only the paragraph mark, length 1. A shape whose text frame cannot be read
    ''' raises to the caller.
    ''' </summary>
    Public Function ShapeText() As Boolean
        Dim m_wshape As Word.Shape
        Try
            For Each m_wshape In interop_MSWord.ActiveDocument.Shapes
                If m_wshape.Type <> Microsoft.Office.Core.MsoShapeType.msoTextBox And (CStr(m_wshape.TextFrame.TextRange.Text)).Count > 1 Then Return True
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Among shapes holding text, returns the first text colour name that differs from clr. Returns
    ''' clr itself when all match or no shape has text.
    ''' </summary>
    Public Function ShapeTextColor(ByVal clr As String) As String
        Try
            Dim m_wshape As Word.Shape
            For Each m_wshape In interop_MSWord.ActiveDocument.Shapes

                If m_wshape.TextFrame.TextRange.Text.Count > 1 Then
                    Dim textClr As Color = Color.FromArgb(m_wshape.TextFrame.TextRange.Font.Fill.ForeColor.RGB)
                    If textClr.Name <> clr Then Return textClr.Name
                End If
            Next
            Return clr
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Sets True when any text box has its fill hidden and keeps scanning. With no match the result
    ''' stays False, and a document without shapes returns False at once.
    ''' </summary>
    Public Function TextBoxFillRemoved() As Boolean
        Try
            Dim m_wshape As Word.Shape
            If interop_MSWord.ActiveDocument.Shapes.Count > 0 Then
                For Each m_wshape In interop_MSWord.ActiveWindow.Document.Shapes
                    If m_wshape.Type = Microsoft.Office.Core.MsoShapeType.msoTextBox And m_wshape.Fill.Visible = Microsoft.Office.Core.MsoTriState.msoFalse Then
                        TextBoxFillRemoved = True
                    End If
                Next
            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' True when any text box holds more than the bare paragraph mark.
    ''' </summary>
    Public Function TextBoxText() As Boolean
        Try
            Dim m_wshape As Word.Shape
            For Each m_wshape In interop_MSWord.ActiveWindow.Document.Shapes
                If m_wshape.Type = Microsoft.Office.Core.MsoShapeType.msoTextBox Then
                    If (CStr(m_wshape.TextFrame.TextRange.Text)).Count > 1 Then Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns the first text-box size that differs from fontSize, or fontSize itself when none
    ''' does: asked for 12 with a box at 10.5, 10.5 comes back.
    ''' </summary>
    Public Function TextBoxTextFontSize(ByVal fontSize As Short) As Double
        Try
            Dim m_wshape As Word.Shape
            For Each m_wshape In interop_MSWord.ActiveWindow.Document.Shapes
                If m_wshape.Type = Microsoft.Office.Core.MsoShapeType.msoTextBox Then
                    If m_wshape.TextFrame.TextRange.Font.Size <> fontSize Then
                        Return CSng((m_wshape.TextFrame.TextRange.Font.Size))
                    End If
                End If
            Next
            Return fontSize
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns the first text-box font name that differs from fontName, or fontName itself when all
    ''' match.
    ''' </summary>
    Public Function TextBoxTextFontName(ByVal fontName As String) As String
        Try
            Dim m_wshape As Word.Shape
            For Each m_wshape In interop_MSWord.ActiveWindow.Document.Shapes
                If m_wshape.Type = Microsoft.Office.Core.MsoShapeType.msoTextBox Then
                    If CStr(m_wshape.TextFrame.TextRange.Font.Name) <> fontName Then
                        Return CStr(m_wshape.TextFrame.TextRange.Font.Name)
                    End If
                End If
            Next
            Return fontName
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns the first text-box colour name that differs from defaultColor, or defaultColor when
    ''' all match or there are no text boxes.
    ''' </summary>
    Public Function TextBoxTextColor(ByVal defaultColor As String) As String
        Try
            Dim m_wshape As Word.Shape
            For Each m_wshape In interop_MSWord.ActiveWindow.Document.Shapes
                If m_wshape.Type = Microsoft.Office.Core.MsoShapeType.msoTextBox Then
                    Dim clr As Color = Color.FromArgb(CInt(m_wshape.TextFrame.TextRange.Font.TextColor.RGB))
                    TextBoxTextColor = clr.Name
                    If clr.Name <> defaultColor Then
                        Return clr.Name
                    End If
                End If
            Next
            Return defaultColor
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns the first non-zero paragraph alignment code found in a text box, or 0 when there is
    ''' none.
    ''' </summary>
    Public Function TextBoxTextAlign() As Integer
        Try
            Dim m_wshape As Word.Shape
            For Each m_wshape In interop_MSWord.ActiveWindow.Document.Shapes
                If m_wshape.Type = Microsoft.Office.Core.MsoShapeType.msoTextBox Then
                    If CInt(m_wshape.TextFrame.TextRange.ParagraphFormat.Alignment) <> 0 Then
                        Return CInt(m_wshape.TextFrame.TextRange.ParagraphFormat.Alignment)
                    End If
                End If
            Next
            Return 0
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Alignment of all paragraphs together. When they differ, Word returns its undefined marker.
    ''' </summary>
    Public Function DocTextAlign() As Integer
        Try
            Return interop_MSWord.ActiveWindow.Document.Paragraphs.Alignment
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' CInt rounds to even: a rotation of 0.4 becomes 0 and is skipped, while 44.6 returns 45.
    ''' </summary>
    Public Function TextBoxRotation() As Integer
        Try
            Dim m_wshape As Word.Shape
            For Each m_wshape In interop_MSWord.ActiveWindow.Document.Shapes
                If m_wshape.Type = Microsoft.Office.Core.MsoShapeType.msoTextBox Then
                    If CInt(m_wshape.Rotation) <> 0 Then
                        Return CInt(m_wshape.Rotation)
                    End If
                End If
            Next
            Return 0
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' True when the document holds at least one table of contents.
    ''' </summary>
    Public Function IsTableOfContentInserted() As Boolean
        Try
            If CInt((interop_MSWord.ActiveDocument.TablesOfContents.Count)) = 0 Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' ViewType is compared with the enumeration member's name, such as "wdPrintView", the view
    ''' OpenMSWord sets. ByRef passes nothing back.
    ''' </summary>
    Public Function DocMode(ByRef ViewType As String) As Boolean
        Try
            If interop_MSWord.ActiveWindow.View.Type.ToString = ViewType Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Looks only at the primary footer of section 1.
    ''' </summary>
    Public Function IsShapeInFooter() As Boolean
        Try
            If interop_MSWord.ActiveDocument.Sections(1).Footers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Shapes.Count <> 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Looks only at the primary header of section 1.
    ''' </summary>
    Public Function IsShapeInHeader() As Boolean
        Try
            If interop_MSWord.ActiveDocument.Sections(1).Headers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Shapes.Count <> 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' True when section 1 uses a different first-page header and footer (-1).
    ''' </summary>
    Public Function IsCoverPage() As Boolean
        Try
            If CInt((interop_MSWord.ActiveDocument.PageSetup.DifferentFirstPageHeaderFooter)) = -1 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Only embedded OLE inline objects with the ProgID "Excel.Sheet.12" count. A workbook embedded
    ''' under any other ProgID, or as a floating shape, gives False.
    ''' </summary>
    Public Function IsExcelImported() As Boolean
        Try
            Dim doc As Word.Document = interop_MSWord.ActiveDocument
            For Each inlineShape As Word.InlineShape In doc.InlineShapes
                If inlineShape.Type = Word.WdInlineShapeType.wdInlineShapeEmbeddedOLEObject Then
                    If inlineShape.OLEFormat.ProgID = "Excel.Sheet.12" Then
                        Return True
                    End If
                End If
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' True at the first paragraph with no space after. Otherwise the loop ends and False is
    ''' returned by default.
    ''' </summary>
    Public Function DocLineSpacingAfter() As Boolean    'not applicable
        Try
            Dim doc As Word.Document = interop_MSWord.ActiveDocument
            For Each para As Word.Paragraph In doc.Paragraphs
                If para.SpaceAfter = 0 Then
                    Return True
                End If
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Same scan as DocLineSpacingAfter, for space before.
    ''' </summary>
    Public Function DocLineSpacingBefore() As Boolean    'not applicable
        Try
            Dim doc As Word.Document = interop_MSWord.ActiveDocument
            For Each para As Word.Paragraph In doc.Paragraphs
                If para.SpaceBefore = 0 Then
                    Return True
                End If
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Trailing paragraph marks are removed first, so an empty header, which holds only a mark,
    ''' gives False.
    ''' </summary>
    Public Function IsTextInHeader() As Boolean
        Try
            If Not String.IsNullOrEmpty(interop_MSWord.ActiveDocument.Sections(1).Headers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.Text.TrimEnd(Chr(13))) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' True only when the whole header is bold (-1). A partly bold header returns 9999999, which
    ''' overflows CShort, and the exception is rethrown.
    ''' </summary>
    Public Function GetFontWeightOfHeader() As Boolean
        Try
            If CShort((interop_MSWord.ActiveDocument.Sections(1).Headers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.Bold)) = -1 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' CShort rounds to even: a size of 10.5 becomes 10, so with font_Size 10 the result is False.
    ''' Mixed sizes return 9999999, which overflows CShort and is rethrown.
    ''' </summary>
    Public Function IsFonSizeChangedOfHeader(ByVal font_Size As Integer) As Boolean
        Try
            If CShort((interop_MSWord.ActiveDocument.Sections(1).Headers(Word.WdHeaderFooterIndex.wdHeaderFooterPrimary).Range.Font.Size)) <> font_Size Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function bookmark() As String
        Try
            ' Name of the document's first bookmark; none gives Nothing.
            bookmark = interop_MSWord.ActiveDocument.Bookmarks(1).Name
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Address of the document's first hyperlink. A document without hyperlinks returns Nothing.
    ''' </summary>
    Public Function HyperlinksAddress() As String
        Try
            HyperlinksAddress = interop_MSWord.ActiveDocument.Hyperlinks(1).Address
        Catch ex As Exception
        End Try
    End Function
    Public Function NewDocumentcontent(ByVal m_line As String) As String
        Try
            Dim doc As Word.Document
            Dim strArray As Object
            strArray = Split(m_line, ",")
            m_line = strArray(0)
            doc = interop_MSWord.ActiveDocument
            ' Only a document other than the one opened for the question counts as new, and the
            ' text of its sentence m_line is returned.
            If doc Is m_Doc Then Return ""
            NewDocumentcontent = doc.Sentences(CInt(m_line)).Text.Trim
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' TextToDisplay of the first hyperlink inside the sentence or word. With no hyperlink there,
    ''' it raises and returns Nothing.
    ''' </summary>
    Public Function HyperLinkText(ByVal m_line As String, Optional ByVal m_Word As Byte = 0) As String
        Try
            'Split line and word
            Dim doc As Word.Document
            Dim strArray As Object
            strArray = Split(m_line, ",")
            m_line = strArray(0)
            m_Word = strArray(1)
            doc = interop_MSWord.ActiveDocument
            With doc
                If m_Word = 0 Then
                    HyperLinkText = doc.Sentences(CInt(m_line)).Hyperlinks(1).TextToDisplay
                Else
                    HyperLinkText = doc.Sentences(CInt(m_line)).Words(m_Word).Hyperlinks(1).TextToDisplay
                End If
            End With
        Catch ex As Exception
        End Try
    End Function
    Public Function WaterMark() As String
        Try
            ' A watermark is a WordArt (text effect) shape in a header; its text is returned.
            WaterMark = ""
            ' The search stops at the first text-effect shape across all sections and headers. If
            ' none is found, the result stays "".
            For Each sec As Word.Section In interop_MSWord.ActiveDocument.Sections
                For Each h As Word.HeaderFooter In sec.Headers
                    For Each shape As Word.Shape In h.Shapes
                        If shape.Type = Microsoft.Office.Core.MsoShapeType.msoTextEffect Then
                            Return shape.TextEffect.Text
                        End If
                    Next
                Next
            Next
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' With no watermark the loops end and 0 is returned, the same value as a horizontal watermark.
    ''' </summary>
    Public Function WaterMarkLayout() As Integer
        Try
            ' The watermark layout is its rotation: 315 for diagonal, 0 for horizontal.
            For Each sec As Word.Section In interop_MSWord.ActiveDocument.Sections
                For Each h As Word.HeaderFooter In sec.Headers
                    For Each shape As Word.Shape In h.Shapes
                        If shape.Type = Microsoft.Office.Core.MsoShapeType.msoTextEffect Then
                            Return CInt(shape.Rotation)
                        End If
                    Next
                Next
            Next
        Catch ex As Exception
        End Try
    End Function
    Public Function QuoteTextBox(ByVal m_Shape As String, Optional ByVal m_Text As String = "") As Boolean
        Try
            ' Callers pass "shape,text": True when that shape is a text box holding the text.
            Dim strArray As Object
            strArray = Split(m_Shape, ",")
            m_Shape = strArray(0)
            m_Text = strArray(1)
            With interop_MSWord.ActiveDocument.Shapes(CInt(m_Shape))
                ' The number before the comma is a 1-based shape index. A shape that is not a text
                ' box leaves the default False.
                If .Type = Microsoft.Office.Core.MsoShapeType.msoTextBox Then
                    QuoteTextBox = IIf(LCase(.TextFrame.TextRange.Text.Trim) = LCase(m_Text.Trim), True, False)
                End If
            End With
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' 36 points gives 0.5. A first paragraph without tab stops raises and returns 0.
    ''' </summary>
    Public Function TabStops() As Single
        Try
            ' Position of the first tab stop of the first paragraph, in inches.
            TabStops = Math.Round(CDbl(interop_MSWord.ActiveDocument.Paragraphs(1).TabStops(1).Position / 72), 2)
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Name of the first bookmark inside the sentence or word. With none, it raises and returns
    ''' Nothing.
    ''' </summary>
    Public Function BookMarkWord(ByVal m_line As String, Optional ByVal m_Word As Byte = 0) As String
        Try
            'Split line and word
            Dim doc As Word.Document
            Dim strArray As Object
            strArray = Split(m_line, ",")
            m_line = strArray(0)
            m_Word = strArray(1)
            doc = interop_MSWord.ActiveDocument
            With doc
                If m_Word = 0 Then
                    BookMarkWord = doc.Sentences(CInt(m_line)).Bookmarks(1).Name
                Else
                    BookMarkWord = doc.Sentences(CInt(m_line)).Words(m_Word).Bookmarks(1).Name
                End If
            End With
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' The part before the comma is a 1-based index over all content controls in the document. An
    ''' index past the end raises and gives False.
    ''' </summary>
    Public Function ContentControlCheckBox(ByVal m_Control As String) As Boolean
        Try
            Dim strArray As Object
            strArray = Split(m_Control, ",")
            m_Control = strArray(0)
            If interop_MSWord.ActiveDocument.ContentControls(CInt(m_Control)).Type = Word.WdContentControlType.wdContentControlCheckBox Then
                ContentControlCheckBox = True
            Else
                ContentControlCheckBox = False
            End If
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Same lookup as ContentControlCheckBox, testing for a picture control.
    ''' </summary>
    Public Function ContentControlPicture(ByVal m_Control As String) As Boolean
        Try
            Dim strArray As Object
            strArray = Split(m_Control, ",")
            m_Control = strArray(0)
            If interop_MSWord.ActiveDocument.ContentControls(CInt(m_Control)).Type = Word.WdContentControlType.wdContentControlPicture Then
                ContentControlPicture = True
            Else
                ContentControlPicture = False
            End If
        Catch ex As Exception
        End Try
    End Function
    Public Function TableContentControlDate(ByVal m_Row As String, Optional ByVal m_Col As Short = 0) As Boolean
        Try
            ' Callers pass "row,col" of table 1; the cell's first content control is checked.
            Dim strArray As Object
            strArray = Split(m_Row, ",")
            m_Row = strArray(0)
            ' The column text is converted to Short here, so "2,3" reads row 2, column 3 of table
            ' 1. A cell without a content control raises and gives False.
            m_Col = strArray(1)
            If interop_MSWord.ActiveDocument.Tables(1).Cell(CInt(m_Row), m_Col).Range.ContentControls(1).Type = Word.WdContentControlType.wdContentControlDate Then
                TableContentControlDate = True
            Else
                TableContentControlDate = False
            End If
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Same cell lookup as TableContentControlDate, testing for a picture control.
    ''' </summary>
    Public Function TableContentControlPicture(ByVal m_Row As String, Optional ByVal m_Col As Short = 0) As Boolean
        Try
            Dim strArray As Object
            strArray = Split(m_Row, ",")
            m_Row = strArray(0)
            m_Col = strArray(1)
            If interop_MSWord.ActiveDocument.Tables(1).Cell(CInt(m_Row), m_Col).Range.ContentControls(1).Type = Word.WdContentControlType.wdContentControlPicture Then
                TableContentControlPicture = True
            Else
                TableContentControlPicture = False
            End If
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Same cell lookup, testing for a drop-down list control.
    ''' </summary>
    Public Function TableContentControlDropDownList(ByVal m_Row As String, Optional ByVal m_Col As Short = 0) As Boolean
        Try
            Dim strArray As Object
            strArray = Split(m_Row, ",")
            m_Row = strArray(0)
            m_Col = strArray(1)
            If interop_MSWord.ActiveDocument.Tables(1).Cell(CInt(m_Row), m_Col).Range.ContentControls(1).Type = Word.WdContentControlType.wdContentControlDropdownList Then
                TableContentControlDropDownList = True
            Else
                TableContentControlDropDownList = False
            End If
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Same cell lookup, testing for a plain-text control.
    ''' </summary>
    Public Function TableContentControlPlainText(ByVal m_Row As String, Optional ByVal m_Col As Short = 0) As Boolean
        Try
            Dim strArray As Object
            strArray = Split(m_Row, ",")
            m_Row = strArray(0)
            m_Col = strArray(1)
            If interop_MSWord.ActiveDocument.Tables(1).Cell(CInt(m_Row), m_Col).Range.ContentControls(1).Type = Word.WdContentControlType.wdContentControlText Then
                TableContentControlPlainText = True
            Else
                TableContentControlPlainText = False
            End If
        Catch ex As Exception
        End Try
    End Function
    Public Function TemplateName() As String
        Try
            ' AttachedTemplate is an Object, so Name is bound at run time.
            TemplateName = interop_MSWord.ActiveDocument.AttachedTemplate.Name
        Catch ex As Exception
        End Try
    End Function
    Public Function WordArtColor(ByVal m_Shape As String) As String
        Try
            ' Text fill colour of the given shape, as a colour name like GetPageBgColor.
            Dim strArray As Object
            strArray = Split(m_Shape, ",")
            m_Shape = strArray(0)
            Dim clr As Color = Color.FromArgb(interop_MSWord.ActiveDocument.Shapes(CInt(m_Shape)).TextFrame.TextRange.Font.Fill.ForeColor.RGB)
            WordArtColor = clr.Name
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Only msoTrue counts as flipped. A shape index past the end raises and gives False.
    ''' </summary>
    Public Function ImageHorizontalFlip(ByVal m_Shape As String) As Boolean
        Try
            Dim strArray As Object
            strArray = Split(m_Shape, ",")
            m_Shape = strArray(0)
            If interop_MSWord.ActiveDocument.Shapes(CInt(m_Shape)).HorizontalFlip = Microsoft.Office.Core.MsoTriState.msoTrue Then
                ImageHorizontalFlip = True
            Else
                ImageHorizontalFlip = False
            End If
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Rotation in degrees, rounded by CInt: 44.6 gives 45. Failures return 0.
    ''' </summary>
    Public Function ShapeRotation(ByVal m_Shape As String) As Integer
        Try
            Dim strArray As Object
            strArray = Split(m_Shape, ",")
            m_Shape = strArray(0)
            ShapeRotation = CInt(interop_MSWord.ActiveDocument.Shapes(CInt(m_Shape)).Rotation)
        Catch ex As Exception
        End Try
    End Function

End Class
End Namespace
