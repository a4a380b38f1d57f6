' Drives a PowerPoint instance through COM interop. It opens one presentation file in a visible,
' maximized window and then answers many questions about the slides and shapes of the active
' presentation, returning either raw property values or True/False checks. The shared
' interop_MSPowerPoint object is read by every method, and ppt holds the presentation that was
' opened. Callers must first call OpenPPT or OpenPPTForDIY, then run the queries, then call
' ClosePPT or ClosePPTForDIY. Option Strict Off is needed because the code relies on late binding
' and on implicit narrowing, such as String to Byte and Integer to Short.
Option Strict Off
Imports PracticalOESServiceLayer.GeneralFunctions
Imports PracticalOESServiceLayer.Utilities
Imports System.Security
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Core

Namespace PracticalOES
Public Class clsMSPowerPoint
    ''' <summary>
    ''' Presentation opened by OpenPPT or OpenPPTForDIY and released by the two close methods. The
    ''' query methods ignore it and read interop_MSPowerPoint.ActivePresentation instead. ClosePPT
    ''' sets it back to Nothing, so a second ClosePPT skips the close step.
    ''' </summary>
    Dim ppt As Microsoft.Office.Interop.PowerPoint.Presentation


    ''' <summary>
    ''' Fallback cleanup, called only from the Catch in ClosePPT. When the shared application object
    ''' is set, it kills every process named POWERPNT, not only the instance this class started. Any
    ''' exception is ignored.
    ''' </summary>
    Private Sub AggresiveClosePPT()
        Try
            If (interop_MSPowerPoint IsNot Nothing) Then
                Dim popekList() As Process = Process.GetProcessesByName("POWERPNT")

                Dim i As Integer

                ' The Kill calls share one Try. If one process refuses to die, control jumps to
                ' the empty Catch and the remaining processes in popekList are not killed.
                For i = 0 To popekList.Count - 1 Step 1
                    popekList(i).Kill()
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns "EXIT" when PowerPoint is already running and starts nothing. Otherwise it returns
    ''' Nothing, both on success and when creating or opening fails, because the Catch swallows the
    ''' error. Callers can therefore only tell "EXIT" apart from everything else.
    ''' </summary>
    Function OpenPPT(ByVal m_File As String)
        Try
            loading.Show()

            ' Scanning by process name before CreateObject means this method never attaches to a
            ' PowerPoint the user already had open. The early Return still passes through Finally,
            ' so loading is hidden.
            For Each thisProcess As Process In Process.GetProcesses
                If thisProcess.ProcessName = "POWERPNT" Then
                    Return "EXIT"
                End If
            Next

            ' Late-bound creation stored in the shared field. Every query method reaches
            ' PowerPoint through this object, so nothing else works until this line has succeeded.
            interop_MSPowerPoint = CreateObject("PowerPoint.Application")
            'Start PowerPoint

            interop_MSPowerPoint.WindowState = Microsoft.Office.Interop.PowerPoint.PpWindowState.ppWindowMaximized
            interop_MSPowerPoint.Visible = Microsoft.Office.Core.MsoTriState.msoTrue
            ' The file opens read-only and with a window. Untitled is msoFalse, so the
            ' presentation keeps its file name. The window matters because ViewMode,
            ' GetBulletType, LineSpacing and the Select-based queries read ActiveWindow and its
            ' selection.
            ppt = interop_MSPowerPoint.Presentations.Open(m_File, ReadOnly:=Microsoft.Office.Core.MsoTriState.msoTrue, Untitled:=Microsoft.Office.Core.MsoTriState.msoFalse, WithWindow:=Microsoft.Office.Core.MsoTriState.msoTrue)
            ' Brings the new instance to the front so its window becomes the ActiveWindow that the
            ' selection-based queries use.
            interop_MSPowerPoint.Activate()
        Catch ex As Exception

        Finally
            ' Runs on success, on a swallowed failure and on the "EXIT" return alike, so the
            ' loading indicator never stays visible.
            loading.Hide()
        End Try
    End Function
    ''' <summary>
    ''' Same start-up sequence as OpenPPT, with two differences. It does not check for a running
    ''' PowerPoint, and it opens the file writable so that ClosePPTForDIY can save changes back to
    ''' it. The return value is always Nothing.
    ''' </summary>
    Function OpenPPTForDIY(ByVal m_File As String)

        Try
            loading.Show()

            interop_MSPowerPoint = CreateObject("PowerPoint.Application")
            'Start PowerPoint

            interop_MSPowerPoint.WindowState = Microsoft.Office.Interop.PowerPoint.PpWindowState.ppWindowMaximized
            interop_MSPowerPoint.Visible = Microsoft.Office.Core.MsoTriState.msoTrue
            ' ReadOnly is msoFalse here. That is the only difference from OpenPPT's Open call, and
            ' it is what lets ppt.Save in ClosePPTForDIY succeed.
            ppt = interop_MSPowerPoint.Presentations.Open(m_File, ReadOnly:=Microsoft.Office.Core.MsoTriState.msoFalse, Untitled:=Microsoft.Office.Core.MsoTriState.msoFalse, WithWindow:=Microsoft.Office.Core.MsoTriState.msoTrue)
            interop_MSPowerPoint.Activate()
        Catch ex As Exception

        Finally
            loading.Hide()
        End Try
    End Function
    ''' <summary>
    ''' Shuts down in a fixed order: close the presentation, release its COM wrapper, collect
    ''' garbage so the other wrappers created by the queries are finalized, then quit the
    ''' application. If any step throws, for example because the application object is Nothing, the
    ''' kill-by-name fallback runs instead.
    ''' </summary>
    Function ClosePPT()
        Try
            ' The null check lets this run after a failed or skipped open without throwing at
            ' Close.
            If ppt IsNot Nothing Then
                ppt.Close()
                Marshal.ReleaseComObject(ppt)
            End If
            ' WaitForPendingFinalizers blocks until the finalizers queued by Collect have run.
            ' This releases the leftover Shape and Slide wrappers before Quit, which helps the
            ' PowerPoint process actually exit.
            GC.Collect()
            GC.WaitForPendingFinalizers()
            interop_MSPowerPoint.Quit()

            ppt = Nothing
        Catch ex As Exception
            AggresiveClosePPT()
        End Try
    End Function
    ''' <summary>
    ''' Saves and then closes the writable presentation from OpenPPTForDIY. There is no null check
    ''' and no fallback: if ppt is Nothing or Save fails, the empty Catch skips the remaining steps,
    ''' and PowerPoint is neither quit nor killed.
    ''' </summary>
    Function ClosePPTForDIY()
        Try

            ' Save must come before Close, because once the presentation is closed the ppt
            ' reference can no longer save it.
            ppt.Save()
            ppt.Close()

            Marshal.ReleaseComObject(ppt)


            GC.Collect()
            GC.WaitForPendingFinalizers()
            interop_MSPowerPoint.Quit()

            ppt = Nothing
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Slides.Count is narrowed to Byte on assignment. A presentation with 256 or more slides
    ''' raises an overflow, which is rethrown to the caller together with any COM error.
    ''' </summary>
    Function TotalPages() As Byte
        Try
            TotalPages = interop_MSPowerPoint.ActivePresentation.Slides.Count
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the ActiveWindow view type as an Integer. Any error, for example when no window is
    ''' open, leaves the default value 0.
    ''' </summary>
    Function ViewMode() As Integer
        Try
            ViewMode = interop_MSPowerPoint.ActiveWindow.ViewType
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' The layout enum is implicitly converted to String, so the caller receives its numeric text.
    ''' On any error, including a slide number outside the presentation, the result is Nothing.
    ''' </summary>
    Function PageLayoutPPT(ByVal m_slideNo As Byte) As String
        Dim mCount As Byte
        Try
            If interop_MSPowerPoint.ActivePresentation.Slides.Count >= mCount Then
                PageLayoutPPT = interop_MSPowerPoint.ActivePresentation.Slides(m_slideNo).Layout
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' AdvanceOnTime is an Office tri-state: msoTrue (-1) converts to True and msoFalse (0)
    ''' converts to False. Errors return False.
    ''' </summary>
    Function IsPageAutoTime(ByVal m_slideNo As Byte) As Boolean
        Try
            IsPageAutoTime = CBool(interop_MSPowerPoint.ActivePresentation.Slides(m_slideNo).SlideShowTransition.AdvanceOnTime)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns the automatic advance time in whole seconds, or -1 when the slide does not advance
    ''' on time, so callers can tell "no timing" apart from a zero delay.
    ''' </summary>
    Function PageDelay(ByVal m_slideNo As Byte) As Short

        Try
            If interop_MSPowerPoint.ActivePresentation.Slides(m_slideNo).SlideShowTransition.AdvanceOnTime <> 0 Then
                ' CInt rounds half to even before narrowing to Short. For example, 2.6 seconds
                ' gives 3 and 2.5 seconds gives 2.
                PageDelay = CInt(interop_MSPowerPoint.ActivePresentation.Slides(m_slideNo).SlideShowTransition.AdvanceTime)
            Else
                PageDelay = -1
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Reads the slide show's configured start slide. StartSlide and EndSlide both return 0 when
    ''' the property cannot be read.
    ''' </summary>
    Function StartSlide() As Short
        Try
            StartSlide = CInt(interop_MSPowerPoint.ActivePresentation.SlideShowSettings.StartingSlide)
        Catch ex As Exception

        End Try
    End Function

    Function EndSlide() As Short
        Try
            EndSlide = CInt(interop_MSPowerPoint.ActivePresentation.SlideShowSettings.EndingSlide)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Name of the sound attached to the slide transition. Any COM error yields Nothing, which
    ''' callers see as distinct from an empty name.
    ''' </summary>
    Function PageSound(ByVal m_slideNo As Byte) As String
        Try
            PageSound = interop_MSPowerPoint.ActivePresentation.Slides(m_slideNo).SlideShowTransition.SoundEffect.Name
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Raw transition EntryEffect code as an Integer. It is 0 both for a real zero value and for an
    ''' error.
    ''' </summary>
    Function PageTransition(ByVal m_slideNo As Byte) As Integer
        Try
            PageTransition = interop_MSPowerPoint.ActivePresentation.Slides(m_slideNo).SlideShowTransition.EntryEffect
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Hidden tri-state on the transition, converted with CBool: -1 gives True and 0 gives False.
    ''' </summary>
    Function IsExcluded(ByVal m_slideNo As Byte) As Boolean
        Try
            IsExcluded = CBool(interop_MSPowerPoint.ActivePresentation.Slides(m_slideNo).SlideShowTransition.Hidden)
        Catch ex As Exception

        End Try
    End Function

    Function TaskPaneType() As String
        Try
            TaskPaneType = interop_MSPowerPoint.CommandBars.Item("Task Pane").FindControl().Caption
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Reads the bullet type of whatever text the user currently has selected in the active window,
    ''' so the answer depends on UI state rather than on a slide number. With no text selection it
    ''' returns 0.
    ''' </summary>
    Function GetBulletType() As Short
        Try
            GetBulletType = CShort(interop_MSPowerPoint.ActiveWindow.Selection.TextRange.ParagraphFormat.Bullet.Type)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' The slide number arrives as text and is parsed with Val. For example, Val("3") and
    ''' Val("3abc") both give 3, while Val("abc") gives 0, which makes Slides(0) fail and the result
    ''' Nothing.
    ''' </summary>
    Function SlideBkTexture(ByVal m_slideNo As String) As String
        Try
            SlideBkTexture = interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Background.Fill.TextureName
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Gradient style of the slide background, narrowed to Short. Errors, for example on a
    ''' non-gradient fill, return 0.
    ''' </summary>
    Function SlideBkGradient(ByVal m_slideNo As String) As Short
        Try
            SlideBkGradient = CShort(interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Background.Fill.GradientStyle)
        Catch ex As Exception

        End Try
    End Function

    Function SlideZoom() As Short
        Try
            SlideZoom = CShort(interop_MSPowerPoint.ActiveWindow.View.Zoom)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Footer visibility for the slide range currently selected in the window, returned as the
    ''' tri-state number (-1 visible, 0 hidden), or 0 on error.
    ''' </summary>
    Function HideFooter() As Integer
        Try
            HideFooter = interop_MSPowerPoint.ActiveWindow.Selection.SlideRange.HeadersFooters.Footer.Visible
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Shows the "Standard" and "Formatting" command bars and hides every other bar of the same
    ''' kind, except "Menu Bar". It uses classic On Error handling instead of Try.
    ''' </summary>
    Public Sub Display_PPTToolbar()
        Dim CmdBar As Object
        On Error GoTo Err_Renamed
        For Each CmdBar In interop_MSPowerPoint.CommandBars
            ' Only bars whose Type is 0 are touched; bars of other types keep their visibility.
            If CmdBar.Type = 0 Then
                If CmdBar.Name = "Standard" Or CmdBar.Name = "Formatting" Then
                    ' The bar is fetched again by name before changing Visible, so the write goes
                    ' through the application's CommandBars collection.
                    CmdBar = interop_MSPowerPoint.CommandBars(CmdBar.Name)
                    CmdBar.Visible = True
                Else
                    If CmdBar.Name <> "Menu Bar" Then
                        CmdBar = interop_MSPowerPoint.CommandBars(CmdBar.Name)
                        CmdBar.Visible = False
                    End If
                End If
            End If
        Next CmdBar
        Exit Sub
' Each error shows its number and description in a message box. Resume Next then continues with
' the statement after the one that failed, so one bar that cannot be changed does not stop the
' rest of the loop.
Err_Renamed:
        MsgBox(Err.Number & " " & Err.Description)
        Resume Next

    End Sub
    ''' <summary>
    ''' Number of shapes on one slide. The Byte return means that more than 255 shapes, or any COM
    ''' error, gives 0.
    ''' </summary>
    Function ObjectTotal(ByVal m_slideNo As Byte) As Byte
        Try
            ObjectTotal = interop_MSPowerPoint.ActivePresentation.Slides(m_slideNo).Shapes.Count
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Expects "slide,type", for example "2,17". It counts shapes of that MsoShapeType. Because
    ''' m_Type is ByRef, the caller's variable receives the parsed type. A missing comma, or a type
    ''' above 255, is swallowed and returns 0.
    ''' </summary>
    Function ObjectCount(ByVal m_slideNo As String,
                Optional ByRef m_Type As Byte = 0) As Byte

        Dim X As Integer
        Dim mCount As Integer

        Dim mValue() As String
        Try
            ' Split on commas: element 0 is the slide and element 1 the shape type. m_slideNo is
            ' overwritten with the numeric text and parsed with Val again at each use. Non-numeric
            ' type text throws on the Byte conversion and is caught.
            mValue = Split(m_slideNo, ",")
            m_slideNo = Val(mValue(0))
            m_Type = mValue(1)

            ' COM collections are 1-based, so the loop runs from 1 to Count. The upper bound is
            ' evaluated once, before the first pass.
            For X = 1 To interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes.Count
                If interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(X).Type = m_Type Then
                    mCount = mCount + 1
                End If
            Next
            ' The Integer count is narrowed to Byte here. More than 255 matches overflows, and the
            ' Catch leaves the result at 0.
            ObjectCount = mCount
        Catch ex As Exception

        End Try
    End Function


    ''' <summary>
    ''' Shares ObjectCount's "slide,type" format, but m_Type is ByVal, so any argument the caller
    ''' passes is replaced by the parsed value. Returns the entry effect of the first animated shape
    ''' of that type, -1 when no shape qualifies, and 0 on a parse or COM error.
    ''' </summary>
    Function ObjTransition(ByVal m_slideNo As String, Optional ByVal m_Type As Byte = 0) As Integer
        Dim mValue() As String
        Try
            mValue = Split(m_slideNo, ",")
            m_slideNo = Val(mValue(0))
            m_Type = mValue(1)
            Dim i As Integer
            For i = 1 To interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes.Count

                ' Both sides of this And are always evaluated. AnimationSettings is read for every
                ' shape, even one whose type does not match. The first match ends the search, so
                ' later shapes of the same type are never inspected.
                If interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).Type = m_Type And interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).AnimationSettings.Animate = True Then
                    ObjTransition = interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).AnimationSettings.EntryEffect
                    Exit Function
                End If
            Next i
            ' Reached only when the loop ran to the end without a match. An empty slide also lands
            ' here and gives -1.
            ObjTransition = -1
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Needs three conditions on one shape: matching type, animation on, and advance mode set to
    ''' on-time. Its AdvanceTime is then rounded by CInt to whole seconds and narrowed to Short. For
    ''' example, 1.4 gives 1. No qualifying shape returns -1.
    ''' </summary>
    Function ObjDelay(ByVal m_slideNo As String, Optional ByVal m_Type As Byte = 0) As Short
        Dim mValue() As String

        Try
            mValue = Split(m_slideNo, ",")
            m_slideNo = Val(mValue(0))
            m_Type = mValue(1)
            Dim i As Integer
            For i = 1 To interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes.Count
                If interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).Type = m_Type And interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).AnimationSettings.Animate = True And interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).AnimationSettings.AdvanceMode = Microsoft.Office.Interop.PowerPoint.PpAdvanceMode.ppAdvanceOnTime Then
                    ObjDelay = CInt(interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).AnimationSettings.AdvanceTime)
                    Exit Function
                End If
            Next i
            ObjDelay = -1
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns the AdvanceMode of the first shape of the given type, whether or not it is animated.
    ''' No shape of that type gives -1, and an error gives 0.
    ''' </summary>
    Function ObjWait(ByVal m_slideNo As String, Optional ByVal m_Type As Byte = 0) As Short
        Dim mValue() As String
        Try
            mValue = Split(m_slideNo, ",")
            m_slideNo = Val(mValue(0))
            m_Type = mValue(1)
            Dim i As Integer
            For i = 1 To interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes.Count
                If interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).Type = m_Type Then
                    ObjWait = CInt(interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).AnimationSettings.AdvanceMode)
                    Exit Function
                End If
            Next i
            ObjWait = -1
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' For the first shape of the requested type, returns its font name. An empty string means no
    ''' shape matched, while Nothing means parsing or COM access failed.
    ''' </summary>
    Function ObjFontName(ByVal m_slideNo As String, Optional ByVal m_Type As Byte = 0) As String
        Dim mValue() As String
        Try
            mValue = Split(m_slideNo, ",")
            m_slideNo = Val(mValue(0))
            m_Type = mValue(1)
            Dim i As Integer
            For i = 1 To interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes.Count
                If interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).Type = m_Type Then

                    ' Type 15 shapes are read through TextEffect; every other type goes through
                    ' the TextFrame text range. The same split appears in GetObjText, PutObjText
                    ' and ObjFontSize.
                    If (m_Type = 15) Then
                        ObjFontName = interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).TextEffect.FontName

                    Else
                        ObjFontName = (interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).TextFrame.TextRange.Font.Name)

                    End If

                    Exit Function
                End If
            Next i
            ObjFontName = ""
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Text of the first shape of the given type on the slide. Returns "" when there is no match
    ''' and Nothing on error, so callers can tell the two apart.
    ''' </summary>
    Function GetObjText(ByVal m_slideNo As String, Optional ByVal m_Type As Byte = 0) As String
        Dim mValue() As String
        Try
            mValue = Split(m_slideNo, ",")
            m_slideNo = Val(mValue(0))
            m_Type = mValue(1)
            Dim i As Integer
            For i = 1 To interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes.Count
                If interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).Type = m_Type Then
                    If (m_Type = 15) Then
                        GetObjText = interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).TextEffect.Text

                    Else
                        GetObjText = interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).TextFrame.TextRange.Text

                    End If
                    Exit Function
                End If
            Next i
            GetObjText = ""
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Expects three comma parts, "slide,type,text", and writes the text into the first shape of
    ''' that type. Any commas inside the text split it further, so "2,17,Hello, world" writes only
    ''' "Hello". The function returns Nothing in every case.
    ''' </summary>
    Function PutObjText(ByVal m_slideNo As String, Optional ByVal m_Type As Byte = 0, Optional ByVal m_String As String = "")
        Dim mValue() As String
        Try
            mValue = Split(m_slideNo, ",")
            m_slideNo = Val(mValue(0))
            m_Type = mValue(1)
            ' A string with only two parts throws here, before any shape is touched, and the Catch
            ' leaves the slide unchanged.
            m_String = mValue(2)
            Dim i As Integer
            For i = 1 To interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes.Count
                If interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).Type = m_Type Then
                    If (m_Type = 15) Then
                        interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).TextEffect.Text = m_String
                    Else

                        interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).TextFrame.TextRange.Text = m_String

                    End If
                    ' Only the first matching shape is written; other shapes of the same type keep
                    ' their text.
                    Exit For
                End If
            Next i
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Font size of the first shape of the type, rounded by CInt. For example, 10.5 gives 10 and
    ''' 11.5 gives 12. No match returns -1, and an error returns 0.
    ''' </summary>
    Function ObjFontSize(ByVal m_slideNo As String, Optional ByVal m_Type As Byte = 0) As Short
        Dim mValue() As String
        Try
            mValue = Split(m_slideNo, ",")
            m_slideNo = Val(mValue(0))
            m_Type = mValue(1)
            Dim i As Integer
            For i = 1 To interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes.Count
                If interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).Type = m_Type Then
                    If (m_Type = 15) Then
                        ObjFontSize = CInt(interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).TextEffect.FontSize)

                    Else
                        ObjFontSize = CInt(interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).TextFrame.TextRange.Font.Size)

                    End If
                    Exit Function
                End If
            Next i
            ObjFontSize = -1
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Fill pattern of the first shape of the type. A type 15 shape matches but is never read, so
    ''' it returns 0; no match returns -1; an error also returns 0.
    ''' </summary>
    Function ObjBkPattern(ByVal m_slideNo As String, Optional ByVal m_Type As Byte = 0) As Integer
        Dim mValue() As String
        Try
            mValue = Split(m_slideNo, ",")
            m_slideNo = Val(mValue(0))
            m_Type = mValue(1)
            Dim i As Integer
            For i = 1 To interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes.Count
                If interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).Type = m_Type Then
                    If (m_Type <> 15) Then
                        ObjBkPattern = CInt(interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).Fill.Pattern)
                    End If
                    Exit Function
                End If
            Next i
            ObjBkPattern = -1
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Same scheme as ObjBkPattern, but for the fill's gradient style. The result is 0 for a
    ''' matching type 15 shape, -1 for no match, and 0 on error.
    ''' </summary>
    Function ObjBkGradient(ByVal m_slideNo As String, Optional ByVal m_Type As Byte = 0) As Integer
        Dim mValue() As String

        Try
            mValue = Split(m_slideNo, ",")
            m_slideNo = Val(mValue(0))
            m_Type = mValue(1)

            Dim i As Integer
            For i = 1 To interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes.Count
                If interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).Type = m_Type Then

                    If (m_Type <> 15) Then
                        ObjBkGradient = CInt(interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).Fill.GradientStyle)
                    End If
                    Exit Function
                End If
            Next i
            ObjBkGradient = -1
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Texture name of the first matching shape. The -1 below is converted to the string "-1"
    ''' because the return type is String, and a matching type 15 shape returns Nothing.
    ''' </summary>
    Function ObjBkTexture(ByVal m_slideNo As String, Optional ByVal m_Type As Byte = 0) As String
        Dim mValue() As String

        Try
            mValue = Split(m_slideNo, ",")
            m_slideNo = Val(mValue(0))
            m_Type = mValue(1)
            Dim i As Integer

            For i = 1 To interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes.Count
                If interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).Type = m_Type Then
                    If (m_Type <> 15) Then
                        ObjBkTexture = interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).Fill.TextureName
                    End If
                    Exit Function
                End If
            Next i
            ObjBkTexture = -1
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' AutoShapeType of the first shape of the given type. The sentinels match ObjBkPattern: 0 for
    ''' a type 15 match, -1 for no match, and 0 on error.
    ''' </summary>
    Function ObjAutoshape(ByVal m_slideNo As String, Optional ByVal m_Type As Byte = 0) As Integer
        Dim mValue() As String

        Try
            mValue = Split(m_slideNo, ",")
            m_slideNo = Val(mValue(0))
            m_Type = mValue(1)
            Dim i As Integer

            For i = 1 To interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes.Count
                If interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).Type = m_Type Then
                    If (m_Type <> 15) Then
                        ObjAutoshape = CInt(interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).AutoShapeType)
                    End If
                    Exit Function
                End If
            Next i
            ObjAutoshape = -1
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Footer text with surrounding spaces removed. Any error, including an invalid slide number,
    ''' gives "" rather than Nothing.
    ''' </summary>
    Function FooterText(ByVal m_slideNo As String) As String
        Try
            FooterText = interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).HeadersFooters.Footer.Text.Trim
        Catch ex As Exception
            FooterText = ""
        End Try
    End Function
    ''' <summary>
    ''' Unlike most single-slide getters, this function and the next few have no Try. An invalid
    ''' slide number or COM failure reaches the caller as an exception.
    ''' </summary>
    Function SlideNumbers(ByVal m_slideNo As String) As Integer
        SlideNumbers = interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).SlideNumber
    End Function
    ''' <summary>
    ''' Reads only the first comment on the slide. A slide with no comments throws to the caller.
    ''' </summary>
    Function Comment(ByVal m_slideNo As String) As String
        Comment = interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Comments(1).Text.Trim
    End Function

    Function SlideOrientation() As Integer
        SlideOrientation = interop_MSPowerPoint.ActivePresentation.PageSetup.SlideOrientation
    End Function

    ''' <summary>
    ''' Despite the name, nothing is deleted; it returns the slide's current shape count, so the
    ''' caller can compare counts before and after.
    ''' </summary>
    Function DeleteObject(ByVal m_slideNo As String) As Integer
        DeleteObject = interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes.Count
    End Function

    ''' <summary>
    ''' Returns the AutoShapeType of the slide's first shape as text, for example "1". A slide with
    ''' no shapes throws.
    ''' </summary>
    Function ThemeColorScheme(ByVal m_slideNo As String) As String
        ThemeColorScheme = CStr(interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(1).AutoShapeType)

    End Function
    ''' <summary>
    ''' Any non-zero tri-state, which includes msoTrue (-1), maps to True; 0 maps to False.
    ''' </summary>
    Function SnapToGrid() As Boolean
        SnapToGrid = CBool(IIf(interop_MSPowerPoint.ActivePresentation.SnapToGrid <> 0, 1, 0))
    End Function


    Function SlideBkPattern(ByVal m_slideNo As String) As String

    End Function

    ''' <summary>
    ''' Expects "slide,shapeIndex", with a shape position rather than a type as the second part. It
    ''' selects that shape in the window and, if it is SmartArt, returns an AutoShapeType from its
    ''' group items. Otherwise it returns 0, and 0 also on any error.
    ''' </summary>
    Function ObjSmartArt(ByVal m_slideNo As String) As Integer
        Try
            Dim temLoc As Object
            temLoc = Split(m_slideNo, ",")
            m_slideNo = temLoc(0)


            Dim lngLoop As Long
            Dim intCount As Integer
            Dim shpBase As Microsoft.Office.Interop.PowerPoint.Shape

            ' CInt throws on non-numeric text, which the Catch turns into 0. Selecting requires
            ' the presentation window opened by OpenPPT, because the shape is then read back from
            ' ActiveWindow.Selection.
            intCount = CInt(temLoc(1))

            'select the slide in the active presentation
            interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Select()
            'select the shape of interest
            interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(intCount).Select(True)

            'store selected shape in an object variable
            shpBase = interop_MSPowerPoint.ActiveWindow.Selection.ShapeRange(1)

            ObjSmartArt = 0

            With shpBase

                If .Type = MsoShapeType.msoSmartArt Then
                    ' Each pass overwrites the result, so only the last group item's AutoShapeType
                    ' is returned. For items with types 1, 5 and 9, the result is 9.
                    For lngLoop = 1 To .GroupItems.Count
                        ObjSmartArt = .GroupItems(lngLoop).AutoShapeType
                    Next
                End If

            End With

            Return ObjSmartArt
        Catch ex As Exception
            Return 0
        End Try
    End Function


    ''' <summary>
    ''' Adds up AutoShapeType across every shape of the type, instead of stopping at the first. For
    ''' example, two shapes with AutoShapeType 1 give 2. No match, type 15, or an error leaves 0.
    ''' </summary>
    Function ObjAutoshapeNew(ByVal m_slideNo As String, Optional ByVal m_Type As Byte = 0) As Integer
        Dim mValue() As String
        Try
            mValue = Split(m_slideNo, ",")
            m_slideNo = Val(mValue(0))
            m_Type = mValue(1)
            Dim i As Integer

            For i = 1 To interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes.Count
                If interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).Type = m_Type Then
                    If m_Type <> 15 Then
                        ObjAutoshapeNew = ObjAutoshapeNew + CInt(interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).AutoShapeType)
                    End If

                End If

            Next i

        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Selects the slide and then its title placeholder, and reads the paragraph SpaceWithin from
    ''' the window selection. A slide without a title throws inside Try, so the result is 0.
    ''' </summary>
    Function LineSpacing(ByVal m_SlideNo As String) As Single
        Try

            interop_MSPowerPoint.ActivePresentation.Slides(Val(m_SlideNo)).Select()
            interop_MSPowerPoint.ActivePresentation.Slides(Val(m_SlideNo)).Shapes.Title.Select(True)
            LineSpacing = interop_MSPowerPoint.ActiveWindow.Selection.TextRange.ParagraphFormat.SpaceWithin


        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Selects the title, then reads its TextEffect text directly and trims it. It returns Nothing
    ''' when the slide has no title. FindWordPPT below has the same body.
    ''' </summary>
    Function FindWord(ByVal m_SlideNo As String) As String
        Try
            interop_MSPowerPoint.ActivePresentation.Slides(Val(m_SlideNo)).Select()
            interop_MSPowerPoint.ActivePresentation.Slides(Val(m_SlideNo)).Shapes.Title.Select(True)
            FindWord = interop_MSPowerPoint.ActivePresentation.Slides(Val(m_SlideNo)).Shapes.Title.TextEffect.Text.Trim

        Catch ex As Exception

        End Try
    End Function
    Function FindWordPPT(ByVal m_SlideNo As String) As String
        Try
            interop_MSPowerPoint.ActivePresentation.Slides(Val(m_SlideNo)).Select()
            interop_MSPowerPoint.ActivePresentation.Slides(Val(m_SlideNo)).Shapes.Title.Select(True)
            FindWordPPT = interop_MSPowerPoint.ActivePresentation.Slides(Val(m_SlideNo)).Shapes.Title.TextEffect.Text.Trim

        Catch ex As Exception

        End Try
    End Function


    ''' <summary>
    ''' Shadow style of the first shape of the given type. Unlike ObjBkPattern, there is no -1
    ''' sentinel: no match, a type 15 match and an error all return 0.
    ''' </summary>
    Function PictureEffectShadow(ByVal m_slideNo As String, Optional ByVal m_type As Byte = 0) As Integer
        Dim mValue() As String
        Try
            mValue = Split(m_slideNo, ",")
            m_slideNo = Val(mValue(0))
            m_type = mValue(1)
            Dim i As Integer
            For i = 1 To interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes.Count
                If interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).Type = m_type Then
                    If (m_type <> 15) Then
                        PictureEffectShadow = interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).Shadow.Style

                    End If
                    Exit For
                End If
            Next i
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' ShapeStyle of the first matching shape, with the same zero-for-everything fallback as
    ''' PictureEffectShadow.
    ''' </summary>
    Function PictureStyle(ByVal m_slideNo As String, Optional ByVal m_type As Byte = 0) As Integer
        Dim mValue() As String
        Try
            mValue = Split(m_slideNo, ",")
            m_slideNo = Val(mValue(0))
            m_type = mValue(1)
            Dim i As Integer
            For i = 1 To interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes.Count
                If interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).Type = m_type Then
                    If (m_type <> 15) Then
                        PictureStyle = interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).ShapeStyle

                    End If
                    Exit For
                End If
            Next i
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Expects "slide,text". It finds the first shape whose TextEffect text equals the given text
    ''' exactly and returns its WordArt format number, or -1 when none matches or reading fails.
    ''' </summary>
    Function WordArtStyle(strParaVal As String) _
                    As Integer

        Dim styleorder As Integer = -1
        ' The split and both element reads happen before the Try, so input without a comma throws
        ' to the caller instead of returning -1. Text containing commas is cut at the first one.
        Dim mValue = Split(strParaVal, ",")
        Dim slide As String = mValue(0)
        Dim text As String = mValue(1)

        Try
            For k As Integer = 1 To interop_MSPowerPoint.ActivePresentation.Slides(Val(slide)).Shapes.Count

                If interop_MSPowerPoint.ActivePresentation.Slides(Val(slide)).Shapes(k).TextEffect.Text = text Then
                    ' WordArtFormat is reached through CObj, so the call is late-bound and depends
                    ' on Option Strict Off.
                    styleorder = CObj(interop_MSPowerPoint.ActivePresentation.Slides(Val(slide)).Shapes(k).TextFrame2.TextRange.Font).WordArtFormat
                    Exit For
                End If
            Next
            Return styleorder


        Catch ex As Exception

            Return styleorder
        End Try
    End Function


    ''' <summary>
    ''' Expects four parts, "slide,caseName,type,text". It returns 1 when caseName is one of the
    ''' four accepted labels and some shape of that type has text equal to the given text after
    ''' trimming both sides; otherwise it returns 0.
    ''' </summary>
    Function CheckFontCase(ByVal m_slideNo As String, Optional ByVal m_type As Byte = 0) As Integer
        Dim result = 0
        Dim mValue() As String
        Dim i As Integer
        Dim shapename = ""
        Dim valuee As String

        Try

            ' Split indexes 0 to 3 are all required. Fewer parts throw, and the Catch returns the
            ' initial 0.
            mValue = Split(m_slideNo, ",")
            m_slideNo = Val(mValue(0))
            valuee = mValue(1)
            m_type = mValue(2)
            shapename = mValue(3)
            Dim desc = ""


            For i = 1 To interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes.Count
                If interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).Type = m_type Then

                    desc = interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(i).TextFrame2.TextRange.Text.ToString()

                    ' The case of the letters is tested only through exact string equality with
                    ' shapename. For example, "2,UpperCase,17,HELLO" gives 1 only if a type 17
                    ' shape on slide 2 holds exactly "HELLO".
                    If (valuee = "UpperCase" Or valuee = "LowerCase" Or valuee = "Capitalize Each Word" Or valuee = "Toggle Case") AndAlso desc.Trim = shapename.Trim Then
                        result = 1
                    End If
                End If
            Next i
            Return result
        Catch ex As Exception
            Return result
        End Try


    End Function

    ''' <summary>
    ''' Name of the template applied to the active presentation. Returns Nothing on error.
    ''' </summary>
    Function SliedTemplateName() As String
        Try
            SliedTemplateName = interop_MSPowerPoint.ActivePresentation.TemplateName
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Background back-colour as the Office RGB integer, in which red is the low byte. Returns 0 on
    ''' error.
    ''' </summary>
    Function SliedBkColorRGB(ByVal m_slideNo As String) As Integer
        Try
            SliedBkColorRGB = interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Background.Fill.BackColor.RGB
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Expects "slide,shapeIndex" and returns that shape's rotation rounded by CInt. For example,
    ''' 44.5 degrees gives 44. Any failure, including a bad index, gives 0.
    ''' </summary>
    Function ObjImageRotation(ByVal m_slideNo As String) As Integer
        Try
            Dim temLoc As Object
            temLoc = Split(m_slideNo, ",")
            m_slideNo = temLoc(0)

            Dim intCount As Integer
            intCount = CInt(temLoc(1))

            'select the slide in the active presentation
            interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Select()
            ObjImageRotation = CInt(interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(intCount).Rotation)

        Catch ex As Exception
            ObjImageRotation = 0
        End Try
    End Function


    ''' <summary>
    ''' Expects "slide,shapeIndex". True only when the shape's bullets are ppBulletUnnumbered;
    ''' numbered bullets, no bullets, and errors all give False.
    ''' </summary>
    Function IsBulletTypeNumUnNum(ByVal m_slideNo As String) As Boolean
        Try
            Dim temLoc As Object
            temLoc = Split(m_slideNo, ",")
            m_slideNo = temLoc(0)

            Dim intCount As Integer
            intCount = CInt(temLoc(1))

            If (interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(intCount).TextFrame.TextRange.ParagraphFormat.Bullet.Type = Microsoft.Office.Interop.PowerPoint.PpBulletType.ppBulletUnnumbered) Then
                IsBulletTypeNumUnNum = True
            Else
                IsBulletTypeNumUnNum = False
            End If


        Catch ex As Exception
            IsBulletTypeNumUnNum = False
        End Try
    End Function


    ''' <summary>
    ''' Expects "slide,shapeName" and reports whether any shape on the slide has exactly that name.
    ''' A slide with no shapes returns the default False.
    ''' </summary>
    Function GetShFileName(ByVal m_slideNo As String) As Boolean
        Dim shapeName As String

        Try
            Dim temLoc As Object
            temLoc = Split(m_slideNo, ",")
            m_slideNo = temLoc(0)
            shapeName = temLoc(1)

            For Each shape As Microsoft.Office.Interop.PowerPoint.Shape In interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes
                If shape.Name = shapeName Then
                    GetShFileName = True
                    Exit For
                Else
                    GetShFileName = False
                End If
            Next
        Catch ex As Exception
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Here the second comma part is used as a shape index, not as a type, despite the parameter
    ''' name. Returns True when that shape's TextEffect text is empty.
    ''' </summary>
    Function DeleteObjText(ByVal m_slideNo As String, Optional ByVal m_Type As Byte = 0) As Boolean
        Dim mValue() As String
        Try
            mValue = Split(m_slideNo, ",")
            m_slideNo = Val(mValue(0))
            m_Type = mValue(1)
            If interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(m_Type).TextEffect.Text = "" Then
                DeleteObjText = True
            Else
                DeleteObjText = False
            End If

        Catch ex As Exception
            DeleteObjText = False
        End Try

    End Function

    ''' <summary>
    ''' The second part indexes a shape. FontBold is a tri-state, so -1 converts to True; errors
    ''' give False.
    ''' </summary>
    Function ObjTextIsBold(ByVal m_slideNo As String, Optional ByVal m_Type As Byte = 0) As Boolean
        Dim mValue() As String
        Try
            mValue = Split(m_slideNo, ",")
            m_slideNo = Val(mValue(0))
            m_Type = mValue(1)
            ObjTextIsBold = CBool(interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(m_Type).TextEffect.FontBold)
        Catch ex As Exception
            ObjTextIsBold = False
        End Try

    End Function

    ''' <summary>
    ''' Reflection type of the text in the shape at the given index, read through TextFrame2.
    ''' Returns 0 on any failure.
    ''' </summary>
    Function ObjTextReflection(ByVal m_slideNo As String, Optional ByVal m_Type As Byte = 0) As Integer
        Dim mValue() As String
        Try
            mValue = Split(m_slideNo, ",")
            m_slideNo = Val(mValue(0))
            m_Type = mValue(1)
            ObjTextReflection = CInt(interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(m_Type).TextFrame2.TextRange.Font.Reflection.Type)
        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Strikethrough state of the text in the shape at the given index, converted with CBool. Any
    ''' error leaves False.
    ''' </summary>
    Function ObjTextIsStrikeThorugh(ByVal m_slideNo As String, Optional ByVal m_Type As Byte = 0) As Boolean
        Dim mValue() As String
        Try
            mValue = Split(m_slideNo, ",")
            m_slideNo = Val(mValue(0))
            m_Type = mValue(1)
            ObjTextIsStrikeThorugh = CBool(interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(m_Type).TextFrame2.TextRange.Font.StrikeThrough)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Character spacing of the shape's text, rounded by CInt. Returns 0 on error.
    ''' </summary>
    Function ObjTextCharSpacing(ByVal m_slideNo As String, Optional ByVal m_Type As Byte = 0) As Integer
        Dim mValue() As String
        Try
            mValue = Split(m_slideNo, ",")
            m_slideNo = Val(mValue(0))
            m_Type = mValue(1)
            ObjTextCharSpacing = CInt(interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(m_Type).TextFrame2.TextRange.Font.Spacing)
        Catch ex As Exception
        End Try
    End Function

    Function ObjTextIsItalic(ByVal m_slideNo As String, Optional ByVal m_Type As Byte = 0) As Boolean
        Dim mValue() As String
        Try
            mValue = Split(m_slideNo, ",")
            m_slideNo = Val(mValue(0))
            m_Type = mValue(1)
            ObjTextIsItalic = CBool(interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(m_Type).TextFrame2.TextRange.Font.Italic)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Expects "slide,shapeIndex". True when the bullet type compares equal to msoBulletNone; any
    ''' other type or any error gives False.
    ''' </summary>
    Function IsBulletTypeNone(ByVal m_slideNo As String) As Boolean
        Try
            Dim temLoc As Object
            temLoc = Split(m_slideNo, ",")
            m_slideNo = temLoc(0)


            Dim intCount As Integer
            intCount = CInt(temLoc(1))

            If (interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(intCount).TextFrame.TextRange.ParagraphFormat.Bullet.Type = MsoBulletType.msoBulletNone) Then
                IsBulletTypeNone = True
            Else
                IsBulletTypeNone = False
            End If


        Catch ex As Exception
            IsBulletTypeNone = False
        End Try
    End Function
    ''' <summary>
    ''' Footer, slide-number and date visibility checks all convert the tri-state with CBool, so -1
    ''' gives True. Errors leave False.
    ''' </summary>
    Function FooterTextVisible(ByVal m_slideNo As String) As Boolean
        Try
            FooterTextVisible = CBool(interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).HeadersFooters.Footer.Visible)
        Catch ex As Exception
        End Try

    End Function
    Function SlideNumberVisible(ByVal m_slideNo As String) As Boolean
        Try
            SlideNumberVisible = CBool(interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).HeadersFooters.SlideNumber.Visible)
        Catch ex As Exception
        End Try

    End Function

    Function SlideDateAndTimeVisible(ByVal m_slideNo As String) As Boolean
        Try
            SlideDateAndTimeVisible = CBool(interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).HeadersFooters.DateAndTime.Visible)
        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Font colour of the indexed shape's text as the Office RGB integer. Returns 0 on error.
    ''' </summary>
    Function ObjTextColor(ByVal m_slideNo As String, Optional ByVal m_Type As Byte = 0) As Integer
        Dim mValue() As String
        Try
            mValue = Split(m_slideNo, ",")
            m_slideNo = Val(mValue(0))
            m_Type = mValue(1)
            ObjTextColor = CInt(interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(m_Type).TextFrame.TextRange.Font.Color.RGB)
        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Reflection type of the shape itself, not of its text, for the shape at the given index.
    ''' </summary>
    Function ImageReflection(ByVal m_slideNo As String, Optional ByVal m_Type As Byte = 0) As Integer
        Dim mValue() As String
        Try
            mValue = Split(m_slideNo, ",")
            m_slideNo = Val(mValue(0))
            m_Type = mValue(1)
            ImageReflection = interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(m_Type).Reflection.Type
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' True when the indexed shape has a glow radius above zero. A parse or COM error leaves False.
    ''' </summary>
    Function ObjTextGlow(ByVal m_slideNo As String, Optional ByVal m_Type As Byte = 0) As Boolean
        Dim mValue() As String
        Try
            mValue = Split(m_slideNo, ",")
            m_slideNo = Val(mValue(0))
            m_Type = mValue(1)
            If interop_MSPowerPoint.ActivePresentation.Slides(Val(m_slideNo)).Shapes(m_Type).Glow.Radius > 0 Then
                ObjTextGlow = True
            Else
                ObjTextGlow = False
            End If
        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' From here on, most checks rethrow errors instead of swallowing them, so callers must handle
    ''' exceptions. This one returns the PageSetup slide size enum value.
    ''' </summary>
    Function IsSlideSizeChanged() As Integer
        Try
            Return interop_MSPowerPoint.ActivePresentation.PageSetup.SlideSize
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Per-slide overload: True as soon as one picture shape is found on the given slide, otherwise
    ''' False. The parameterless overload further down scans every slide.
    ''' </summary>
    Function IsImageInserted(ByVal slideNo As Integer) As Boolean
        Try
            Dim _slide As Microsoft.Office.Interop.PowerPoint.Slide
            _slide = interop_MSPowerPoint.ActivePresentation.Slides(slideNo)
            For Each _shp As Microsoft.Office.Interop.PowerPoint.Shape In _slide.Shapes
                If _shp.Type = MsoShapeType.msoPicture Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' True on the first text box whose TextEffect alignment is word-justify. If none qualifies,
    ''' the function ends without Return and gives the default False.
    ''' </summary>
    Function TextBoxTextAlignmentJustify(ByVal slideNo As String) As Boolean
        Try
            Dim _slide As Microsoft.Office.Interop.PowerPoint.Slide
            _slide = interop_MSPowerPoint.ActivePresentation.Slides(Val(slideNo))

            For Each _shape As Microsoft.Office.Interop.PowerPoint.Shape In _slide.Shapes
                If _shape.Type = MsoShapeType.msoTextBox Then
                    If _shape.TextEffect.Alignment = MsoTextEffectAlignment.msoTextEffectAlignmentWordJustify Then
                        Return True
                    End If
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Same scan as the justify check, but for centred alignment. The slide number arrives as an
    ''' Integer instead of text.
    ''' </summary>
    Function TextBoxTextAlignmentCenter(ByVal slideNo As Integer) As Boolean
        Try
            Dim _slide As Microsoft.Office.Interop.PowerPoint.Slide
            _slide = interop_MSPowerPoint.ActivePresentation.Slides(slideNo)

            For Each _shape As Microsoft.Office.Interop.PowerPoint.Shape In _slide.Shapes
                If _shape.Type = MsoShapeType.msoTextBox Then
                    If _shape.TextEffect.Alignment = MsoTextEffectAlignment.msoTextEffectAlignmentCentered Then
                        Return True
                    End If
                End If
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True when a text box on the slide has a text frame holding at least one character.
    ''' </summary>
    Function IsTextBoxTextInserted(ByVal slideNo As Integer) As Boolean
        Try
            Dim _slide As Microsoft.Office.Interop.PowerPoint.Slide
            _slide = interop_MSPowerPoint.ActivePresentation.Slides(slideNo)

            For Each _shape As Microsoft.Office.Interop.PowerPoint.Shape In _slide.Shapes
                If _shape.Type = MsoShapeType.msoTextBox Then
                    ' The non-short-circuit And reads TextFrame even when HasTextFrame is false.
                    If (_shape.HasTextFrame = MsoTriState.msoTrue) And (_shape.TextFrame.TextRange.Text.Length > 0) Then
                        Return True
                    End If
                End If
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True when some non-picture shape on the slide has its outline hidden. Pictures are ignored
    ''' even if their line is off.
    ''' </summary>
    Function RemoveShapeOutline(ByVal slideNo As Integer) As Boolean
        Try
            Dim _slide As Microsoft.Office.Interop.PowerPoint.Slide
            _slide = interop_MSPowerPoint.ActivePresentation.Slides(slideNo)

            For Each _shape As Microsoft.Office.Interop.PowerPoint.Shape In _slide.Shapes
                If (_shape.Type <> MsoShapeType.msoPicture) Then
                    If _shape.Line.Visible = MsoTriState.msoFalse Then
                        Return True
                    End If
                End If

            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Expects "slide,rgb", with the colour as a decimal Office RGB integer. For example, "1,0"
    ''' returns True if any text box on slide 1 has a font colour other than 0.
    ''' </summary>
    Function SlideTextBoxTextColor(ByVal slideNoTextColor As String) As Boolean
        Try
            Dim slideNoValue = slideNoTextColor.Split(",")
            Dim _slide As Microsoft.Office.Interop.PowerPoint.Slide
            ' CInt, unlike Val, throws on non-numeric slide text. The exception is rethrown to the
            ' caller.
            _slide = interop_MSPowerPoint.ActivePresentation.Slides(CInt(slideNoValue(0)))

            For Each _shape As Microsoft.Office.Interop.PowerPoint.Shape In _slide.Shapes
                If (_shape.Type = MsoShapeType.msoTextBox) Then
                    If (_shape.TextFrame.TextRange.Font.Color.RGB <> CInt(slideNoValue(1))) Then
                        Return True
                    End If
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Expects "slide,size". The size is rounded by CInt and compared with the font size. For
    ''' example, "1,18" matches an 18-point box, but a 10.5-point box gives True against "1,10".
    ''' </summary>
    Function SlideTextBoxFontSize(ByVal slideNoFontSize As String) As Boolean
        Try
            Dim slideNoValue = slideNoFontSize.Split(",")
            Dim _slide As Microsoft.Office.Interop.PowerPoint.Slide
            _slide = interop_MSPowerPoint.ActivePresentation.Slides(CInt(slideNoValue(0)))

            For Each _shape As Microsoft.Office.Interop.PowerPoint.Shape In _slide.Shapes
                If (_shape.Type = MsoShapeType.msoTextBox) Then
                    If (_shape.TextFrame.TextRange.Font.Size <> CInt(slideNoValue(1))) Then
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
    ''' Expects "slide,fontName". True on the first text box whose font name differs from the name
    ''' after the comma. Without a match, it ends without Return and gives False.
    ''' </summary>
    Function SlideTextBoxFontFamily(ByVal slideNoFamily As String) As Boolean
        Try
            Dim slideNoValue = slideNoFamily.Split(",")
            Dim _slide As Microsoft.Office.Interop.PowerPoint.Slide
            _slide = interop_MSPowerPoint.ActivePresentation.Slides(CInt(slideNoValue(0)))

            For Each _shape As Microsoft.Office.Interop.PowerPoint.Shape In _slide.Shapes
                If (_shape.Type = MsoShapeType.msoTextBox) Then
                    If (_shape.TextFrame.TextRange.Font.Name <> slideNoValue(1)) Then
                        Return True
                    End If
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' True when any non-picture shape on the slide is flipped vertically.
    ''' </summary>
    Function IsShapeFlipVertical(ByVal slideNo As Integer) As Boolean
        Try
            Dim _slide As Microsoft.Office.Interop.PowerPoint.Slide
            _slide = interop_MSPowerPoint.ActivePresentation.Slides(slideNo)

            For Each _shape As Microsoft.Office.Interop.PowerPoint.Shape In _slide.Shapes
                If _shape.Type <> MsoShapeType.msoPicture Then
                    If _shape.VerticalFlip = MsoTriState.msoTrue Then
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
    ''' Expects "slide,fillType". For example, "2,1" asks whether any shape on slide 2 that is
    ''' neither a picture nor a text box has msoFillSolid (1). The loop does not stop early, but the
    ''' result only ever goes from False to True.
    ''' </summary>
    Function IsSlideNoShapeFill(ByVal SlideNofillType As String) As Boolean
        Try
            IsSlideNoShapeFill = False
            Dim slideNoValue = SlideNofillType.Split(",")
            Dim _slide As Microsoft.Office.Interop.PowerPoint.Slide
            _slide = interop_MSPowerPoint.ActivePresentation.Slides(CInt(slideNoValue(0)))

            For Each _shape As Microsoft.Office.Interop.PowerPoint.Shape In _slide.Shapes
                ' Not binds looser than =, so each Not negates a whole type comparison.
                If Not _shape.Type = MsoShapeType.msoPicture And Not _shape.Type = MsoShapeType.msoTextBox Then
                    If _shape.Fill.Type = CInt(slideNoValue(1)) Then
                        IsSlideNoShapeFill = True

                    End If
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True when the slide holds any shape that is not a picture, including text boxes and
    ''' placeholders.
    ''' </summary>
    Function IsSlideShapeInserted(ByVal slideNo As Integer) As Boolean
        Try
            Dim _slide As Microsoft.Office.Interop.PowerPoint.Slide
            _slide = interop_MSPowerPoint.ActivePresentation.Slides(slideNo)
            For Each _shp As Microsoft.Office.Interop.PowerPoint.Shape In _slide.Shapes
                If Not _shp.Type = MsoShapeType.msoPicture Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Scans every shape with a text frame and returns True on the first PresetTextEffect value
    ''' from 30 to 49. The other shape checks below skip exactly this range.
    ''' </summary>
    Function InsertWordArt() As Boolean
        Try
            Dim num As Integer
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                For Each shape As Microsoft.Office.Interop.PowerPoint.Shape In slide.Shapes
                    If shape.HasTextFrame Then
                        num = shape.TextEffect.PresetTextEffect
                        If (num > 29) And (num < 50) Then

                            Return True
                        End If
                    End If
                Next
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the TextEffect alignment of the first shape, in slide order, that is not centred.
    ''' When every shape is centred, it falls back to 2, the value of
    ''' msoTextEffectAlignmentCentered.
    ''' </summary>
    Function ShapeTextAlignment() As Integer
        Try
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                For Each shape As Microsoft.Office.Interop.PowerPoint.Shape In slide.Shapes

                    If shape.TextEffect.Alignment <> Microsoft.Office.Core.MsoTextEffectAlignment.msoTextEffectAlignmentCentered Then
                        Return shape.TextEffect.Alignment
                    End If

                Next
            Next
            Return 2
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Whole-presentation overload: True if any slide contains a picture. IsPictureInserted further
    ''' down performs the same scan.
    ''' </summary>
    Function IsImageInserted() As Boolean

        Try
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                For Each shape As Microsoft.Office.Interop.PowerPoint.Shape In slide.Shapes
                    If shape.Type = MsoShapeType.msoPicture Then
                        Return True
                    End If
                Next
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True when a picture has an outline weight above zero points.
    ''' </summary>
    Function IsImageBorder() As Boolean
        Try
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                For Each shape As Microsoft.Office.Interop.PowerPoint.Shape In slide.Shapes
                    If shape.Type = MsoShapeType.msoPicture Then
                        If shape.Line.Weight > 0 Then
                            Return True
                        End If
                    End If
                Next
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns True on the first non-picture shape, or non-picture group member, that either has no
    ''' text or has a PresetTextEffect outside 30 to 49. Pictures, and text shapes inside that
    ''' range, are skipped.
    ''' </summary>
    Function IsShapeInserted() As Boolean
        Try
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                For Each shape As Microsoft.Office.Interop.PowerPoint.Shape In slide.Shapes
                    If shape.Type = MsoShapeType.msoGroup Then
                        ' Group members are walked one level deep; nested groups are not opened
                        ' further.
                        For i As Integer = 1 To shape.GroupItems.Count
                            If shape.GroupItems.Item(i).Type <> MsoShapeType.msoPicture Then

                                Dim groupItem As Microsoft.Office.Interop.PowerPoint.Shape = shape.GroupItems.Item(i)
                                If groupItem.TextFrame.HasText = True Then
                                    Dim effectType As Integer = groupItem.TextEffect.PresetTextEffect
                                    If effectType >= 30 And effectType <= 49 Then

                                    Else
                                        Return True
                                    End If
                                Else
                                    Return True
                                End If

                            End If
                        Next
                    Else
                        If shape.Type <> MsoShapeType.msoPicture Then

                            If shape.TextFrame.HasText = True Then
                                Dim t1 As Integer = shape.TextEffect.PresetTextEffect
                                If t1 >= 30 And t1 <= 49 Then

                                Else
                                    Return True
                                End If

                            Else
                                Return True
                            End If

                        End If
                    End If

                Next
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True when any group contains more than one member.
    ''' </summary>
    Function ShapeGroupCount() As Boolean
        Try
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                For Each shape As Microsoft.Office.Interop.PowerPoint.Shape In slide.Shapes
                    If shape.Type = MsoShapeType.msoGroup Then
                        If shape.GroupItems.Count > 1 Then
                            Return True
                        End If
                    End If
                Next
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Function IsTextBoxInserted() As Boolean
        Try
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                For Each shape As Microsoft.Office.Interop.PowerPoint.Shape In slide.Shapes
                    If shape.Type = MsoShapeType.msoTextBox Then
                        Return True

                    End If
                Next
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True when any slide background has the given MsoFillType number, for example 3 for
    ''' msoFillGradient.
    ''' </summary>
    Function SlideBackground(ByVal fillType As Integer) As Boolean
        Try
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                If slide.Background.Fill.Type = fillType Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the font colour, as decimal RGB text, of the first shape whose PresetTextEffect is
    ''' between 30 and 49. If there is none, it returns the string "False" instead of a colour.
    ''' </summary>
    Function WordArtColor() As String

        Try
            Dim x As Integer
            Dim shape As Microsoft.Office.Interop.PowerPoint.Shape

            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                For Each shape In slide.Shapes
                    x = shape.TextEffect.PresetTextEffect
                    If x > 29 And x < 50 Then


                        Return CStr(shape.TextFrame.TextRange.Font.Color.RGB)

                    End If
                Next
            Next
            Return CStr(False)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the colour name of the very first shape's fill and does not look further. An empty
    ''' presentation gives "".
    ''' </summary>
    Function ShapeColor() As String

        Try
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                For Each shape As Microsoft.Office.Interop.PowerPoint.Shape In slide.Shapes

                    Dim c As System.Drawing.Color
                    ' FromArgb reads the Office value as ARGB with alpha 0, so Name is its hex
                    ' text. For example, Office red 255 lands in the blue byte and gives "ff", and
                    ' 0 gives "0". ShapeTextBoxColor and BulletColor compare against names built
                    ' the same way.
                    c = System.Drawing.Color.FromArgb(CInt(shape.Fill.ForeColor.RGB))
                    Return c.Name

                Next
            Next
            Return ""
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True when any shape, pictures included, has its outline hidden.
    ''' </summary>
    Function ShapeOutlineRemove() As Boolean
        Try
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                For Each shape As Microsoft.Office.Interop.PowerPoint.Shape In slide.Shapes
                    If shape.Line.Visible = MsoTriState.msoFalse Then
                        Return True
                    End If
                Next
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Uses the same shape filter as IsShapeInserted and returns True when a qualifying shape has a
    ''' fill transparency other than 0.
    ''' </summary>
    Function IsShapeTransparency() As Boolean

        Try
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                For Each shape As Microsoft.Office.Interop.PowerPoint.Shape In slide.Shapes

                    If shape.Type = MsoShapeType.msoGroup Then
                        Dim x As Integer
                        Dim shap As Microsoft.Office.Interop.PowerPoint.Shape
                        For i As Integer = 1 To shape.GroupItems.Count
                            If shape.GroupItems.Item(i).Type <> MsoShapeType.msoPicture Then
                                shap = shape.GroupItems.Item(i)
                                If shap.TextFrame.HasText = True Then
                                    x = shap.TextEffect.PresetTextEffect
                                    If x >= 30 And x <= 49 Then

                                    Else
                                        ' The empty Then branch stands for "opaque, keep
                                        ' scanning"; only a non-zero transparency returns.
                                        If shap.Fill.Transparency = 0 Then
                                        Else
                                            Return True
                                        End If
                                    End If
                                Else
                                    If shap.Fill.Transparency <> 0 Then
                                        Return True
                                    End If

                                End If

                            End If

                        Next
                    Else
                        If shape.Type <> MsoShapeType.msoPicture Then


                            If shape.TextFrame.HasText = True Then

                                Dim t1 As Integer = shape.TextEffect.PresetTextEffect
                                If t1 >= 30 And t1 <= 49 Then
                                Else
                                    If shape.Fill.Transparency = 0 Then
                                    Else
                                        Return True
                                    End If

                                End If

                            Else

                                If shape.Fill.Transparency <> 0 Then
                                    Return True
                                End If
                            End If
                        End If
                    End If

                Next
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True when any non-picture shape, or group member, holds text whose PresetTextEffect lies
    ''' outside 30 to 49.
    ''' </summary>
    Function IsShapeText() As Boolean


        Try

            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                For Each shape As Microsoft.Office.Interop.PowerPoint.Shape In slide.Shapes
                    If shape.Type = MsoShapeType.msoGroup Then
                        Dim x As Integer
                        For i As Integer = 1 To shape.GroupItems.Count
                            If shape.GroupItems.Item(i).Type <> MsoShapeType.msoPicture Then
                                Dim groupItem As Microsoft.Office.Interop.PowerPoint.Shape = shape.GroupItems.Item(i)
                                If groupItem.TextFrame.HasText = True Then
                                    x = groupItem.TextEffect.PresetTextEffect
                                    If x < 30 Or x > 49 Then
                                        Return True
                                    End If

                                End If

                            End If
                        Next
                    Else
                        If shape.Type <> MsoShapeType.msoPicture Then
                            If shape.TextFrame.HasText = True Then
                                Dim x As Integer = shape.TextEffect.PresetTextEffect
                                If x < 30 Or x > 49 Then
                                    Return True
                                End If

                            End If
                        End If
                    End If
                Next
            Next

            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Among text-bearing, non-picture shapes outside preset 30 to 49, returns True on the first
    ''' font name that differs from fontName.
    ''' </summary>
    Function ShapeFontName(ByVal fontName As String) As Boolean
        Try
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                For Each shape As Microsoft.Office.Interop.PowerPoint.Shape In slide.Shapes
                    If shape.Type = MsoShapeType.msoGroup Then
                        Dim z As Integer
                        For i As Integer = 1 To shape.GroupItems.Count
                            If shape.GroupItems.Item(i).Type <> MsoShapeType.msoPicture Then
                                Dim shap As Microsoft.Office.Interop.PowerPoint.Shape
                                shap = shape.GroupItems.Item(i)
                                If shap.TextFrame.HasText = True Then
                                    z = shap.TextEffect.PresetTextEffect

                                    If z >= 30 And z <= 49 Then
                                    Else
                                        If shap.TextFrame.TextRange.Font.Name <> fontName Then
                                            Return True
                                        End If
                                    End If
                                End If

                            End If
                        Next
                    Else
                        If shape.Type <> MsoShapeType.msoPicture Then

                            If shape.TextFrame.HasText = True Then
                                Dim x As Integer = shape.TextEffect.PresetTextEffect

                                If x >= 30 And x <= 49 Then
                                Else
                                    If shape.TextFrame.TextRange.Font.Name <> fontName Then

                                        Return True
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Same filter as ShapeFontName, comparing font size exactly against a Double. For example, a
    ''' 10.5-point shape differs from 10.
    ''' </summary>
    Function ShapeFontSize(ByVal fontSize As Double) As Boolean
        Try
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                For Each shape As Microsoft.Office.Interop.PowerPoint.Shape In slide.Shapes
                    If shape.Type = MsoShapeType.msoGroup Then
                        Dim z As Integer
                        For i As Integer = 1 To shape.GroupItems.Count
                            If shape.GroupItems.Item(i).Type <> MsoShapeType.msoPicture Then
                                Dim shap As Microsoft.Office.Interop.PowerPoint.Shape
                                shap = shape.GroupItems.Item(i)
                                If shap.TextFrame.HasText = True Then
                                    z = shap.TextEffect.PresetTextEffect
                                    If z >= 30 And z <= 49 Then
                                    Else
                                        If shap.TextFrame.TextRange.Font.Size <> fontSize Then

                                            Return True
                                        End If
                                    End If
                                End If

                            End If
                        Next
                    Else
                        If shape.Type <> MsoShapeType.msoPicture Then
                            If shape.TextFrame.HasText = True Then
                                Dim x As Integer = shape.TextEffect.PresetTextEffect
                                If x >= 30 And x <= 49 Then

                                Else
                                    If shape.TextFrame.TextRange.Font.Size <> fontSize Then

                                        Return True
                                    End If
                                End If

                            End If
                        End If
                    End If
                Next
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Same filter again, comparing the font RGB integer with textColor. A group member and a
    ''' top-level shape are treated the same way.
    ''' </summary>
    Function ShapeTextColor(ByVal textColor As Integer) As Boolean
        Try
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                For Each shape As Microsoft.Office.Interop.PowerPoint.Shape In slide.Shapes
                    If shape.Type = MsoShapeType.msoGroup Then
                        Dim z As Integer
                        For i As Integer = 1 To shape.GroupItems.Count
                            If shape.GroupItems.Item(i).Type <> MsoShapeType.msoPicture Then
                                Dim shap As Microsoft.Office.Interop.PowerPoint.Shape
                                shap = shape.GroupItems.Item(i)
                                If shap.TextFrame.HasText = True Then
                                    z = shap.TextEffect.PresetTextEffect

                                    If z >= 30 And z <= 49 Then
                                    Else
                                        If shap.TextFrame.TextRange.Font.Color.RGB <> textColor Then
                                            Return True
                                        End If
                                    End If
                                End If

                            End If
                        Next
                    Else
                        If shape.Type <> MsoShapeType.msoPicture Then

                            If shape.TextFrame.HasText = True Then
                                Dim x As Integer = shape.TextEffect.PresetTextEffect

                                If x >= 30 And x <= 49 Then

                                Else
                                    If shape.TextFrame.TextRange.Font.Color.RGB <> textColor Then
                                        Return True
                                    End If
                                End If

                            End If
                        End If
                    End If
                Next
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Count on the text string counts its characters, so any text box with at least one character
    ''' returns True.
    ''' </summary>
    Function IsTextBoxText() As Boolean
        Try
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                For Each shape As Microsoft.Office.Interop.PowerPoint.Shape In slide.Shapes
                    If shape.Type = MsoShapeType.msoTextBox Then
                        If shape.TextFrame.TextRange.Text.Count > 0 Then
                            Return True
                        End If
                    End If
                Next
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Only non-empty text boxes are compared. True on the first font size that is not exactly
    ''' fontSize.
    ''' </summary>
    Function TextBoxTextFontSize(ByVal fontSize As Double) As Boolean
        Try
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                For Each shape As Microsoft.Office.Interop.PowerPoint.Shape In slide.Shapes
                    If shape.Type = MsoShapeType.msoTextBox Then
                        If shape.TextFrame.TextRange.Text.Count > 0 Then
                            If shape.TextFrame.TextRange.Font.Size <> fontSize Then
                                Return True
                            End If
                        End If
                    End If
                Next
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Non-empty text boxes only. True on the first font name that differs from fontName.
    ''' </summary>
    Function TextBoxTextFontName(ByVal fontName As String) As Boolean
        Try
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                For Each shape As Microsoft.Office.Interop.PowerPoint.Shape In slide.Shapes
                    If shape.Type = MsoShapeType.msoTextBox Then
                        If shape.TextFrame.TextRange.Text.Count > 0 Then
                            If shape.TextFrame.TextRange.Font.Name <> fontName Then
                                Return True
                            End If
                        End If
                    End If
                Next
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True when any slide has a transition EntryEffect greater than zero.
    ''' </summary>
    Function IsPageTransition() As Boolean
        Try
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                If slide.SlideShowTransition.EntryEffect > 0 Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True when any slide's transition lasts longer than zero seconds.
    ''' </summary>
    Function IsTransitionDuration() As Boolean
        Try
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                If slide.SlideShowTransition.Duration > 0 Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True when any slide advances on mouse click.
    ''' </summary>
    Function IsOnMouseClickForTransition() As Boolean


        Try
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                If slide.SlideShowTransition.AdvanceOnClick = MsoTriState.msoTrue Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' True when any shape, pictures included, has a rotation other than zero degrees.
    ''' </summary>
    Function IsShapeRotation() As Boolean
        Try
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                For Each shape As Microsoft.Office.Interop.PowerPoint.Shape In slide.Shapes
                    If shape.Rotation <> 0 Then
                        Return True
                    End If
                Next
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Compares the enum member name produced by ToString, for example "ppLayoutTitle", not its
    ''' number. Callers must pass that name with exact spelling.
    ''' </summary>
    Function SlideLayout(ByVal layout As String) As Boolean
        Try
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                If slide.Layout.ToString() = layout Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' fontColor is text holding a decimal Office RGB value. Option Strict Off converts it for the
    ''' numeric comparison, and non-numeric text throws.
    ''' </summary>
    Function TextBoxTextColor(ByVal fontColor As String) As Boolean
        Try
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                For Each shape As Microsoft.Office.Interop.PowerPoint.Shape In slide.Shapes
                    If shape.Type = MsoShapeType.msoTextBox Then
                        If shape.TextFrame.TextRange.Text.Count > 0 Then
                            If shape.TextFrame.TextRange.Font.Color.RGB <> fontColor Then
                                Return True
                            End If
                        End If
                    End If
                Next
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Expects a comma list of effect names, such as "Glow,Shadow". Names are matched with exact,
    ''' case-sensitive Equals, so unknown or differently cased names are ignored. Returns True on
    ''' the first shape that has any listed effect.
    ''' </summary>
    Function ShapeEffect(ByVal list As String) As Boolean


        Try
            Dim shape_effect = list.Split(",")
            ShapeEffect = False
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                For Each shape As Microsoft.Office.Interop.PowerPoint.Shape In slide.Shapes
                    For Each effect As String In shape_effect
                        If effect.Equals("Reflection") Then
                            If shape.Reflection.Type <> MsoReflectionType.msoReflectionTypeNone Then
                                Return True

                            End If
                        ElseIf effect.Equals("Glow") Then
                            If shape.Glow.Radius <> 0 Then
                                Return True

                            End If
                        ElseIf effect.Equals("Soft Edge") Then
                            If shape.SoftEdge.Type <> MsoSoftEdgeType.msoSoftEdgeTypeNone Then
                                Return True

                            End If
                        ElseIf effect.Equals("Shadow") Then
                            ' Shadow counts as present whenever Shadow.Type differs from
                            ' msoShadowMixed.
                            If shape.Shadow.Type <> MsoShadowType.msoShadowMixed Then
                                Return True

                            End If
                        End If
                    Next

                Next
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True when any shape on any slide carries SmartArt.
    ''' </summary>
    Function IsSmartArtInserted() As Boolean
        IsSmartArtInserted = False
        Try
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                For Each shape As Microsoft.Office.Interop.PowerPoint.Shape In slide.Shapes
                    If shape.HasSmartArt = Microsoft.Office.Core.MsoTriState.msoTrue Then
                        Return True
                    End If
                Next
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Same effect list as ShapeEffect, but only pictures are examined, and here Shadow counts when
    ''' its type is non-zero.
    ''' </summary>
    Function PictureEffect(ByVal list As String) As Boolean
        Try
            Dim picture_effect = list.Split(",")
            PictureEffect = False
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides

                For Each shape As Microsoft.Office.Interop.PowerPoint.Shape In slide.Shapes
                    If shape.Type = Microsoft.Office.Core.MsoShapeType.msoPicture Then

                        For Each effect As String In picture_effect
                            If effect.Equals("Reflection") Then
                                If shape.Reflection.Type <> MsoReflectionType.msoReflectionTypeNone Then
                                    Return True

                                End If
                            ElseIf effect.Equals("Glow") Then
                                If shape.Glow.Radius <> 0 Then
                                    Return True

                                End If
                            ElseIf effect.Equals("Soft Edge") Then
                                If shape.SoftEdge.Type <> MsoSoftEdgeType.msoSoftEdgeTypeNone Then
                                    Return True

                                End If
                            ElseIf effect.Equals("Shadow") Then
                                If shape.Shadow.Type <> 0 Then
                                    Return True

                                End If
                            End If

                        Next
                    End If

                Next
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' True when a shape that has a text frame also has a visible shadow.
    ''' </summary>
    Function TextEffect() As Boolean
        Try
            TextEffect = False
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                For Each shape As Microsoft.Office.Interop.PowerPoint.Shape In slide.Shapes
                    If shape.HasTextFrame = MsoTriState.msoTrue Then
                        If shape.Shadow.Visible = MsoTriState.msoTrue Then
                            Return True
                        End If
                    End If
                Next
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Walks slides in order. If the slide whose SlideNumber is 1 shows its number, the answer is
    ''' False straight away; otherwise the first other slide showing a number gives True. For
    ''' example, slide 1 hidden and slide 2 shown gives True.
    ''' </summary>
    Function InsertFooter() As Boolean

        Try
            InsertFooter = False
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                If slide.SlideNumber = 1 Then
                    If slide.HeadersFooters.SlideNumber.Visible = MsoTriState.msoTrue Then
                        Return False
                    End If
                ElseIf slide.HeadersFooters.SlideNumber.Visible = MsoTriState.msoTrue Then
                    Return True
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True when any slide shows its slide number.
    ''' </summary>
    Function InsertFooterAllSlide() As Boolean
        Try

            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                If slide.HeadersFooters.SlideNumber.Visible = MsoTriState.msoTrue Then
                    Return True
                End If

            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Looks only at the last slide and returns True when one of its shapes is animated. An empty
    ''' presentation makes Slides(0) throw, and the error is rethrown.
    ''' </summary>
    Function AnimationEffect() As Boolean
        AnimationEffect = False
        Try
            Dim slidecount As Integer = interop_MSPowerPoint.ActivePresentation.Slides.Count
            Dim _slide As Microsoft.Office.Interop.PowerPoint.Slide
            _slide = interop_MSPowerPoint.ActivePresentation.Slides(slidecount)
            AnimationEffect = False
            For Each shape As Microsoft.Office.Interop.PowerPoint.Shape In _slide.Shapes
                If shape.AnimationSettings.Animate = True Then
                    Return True
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try


    End Function

    ''' <summary>
    ''' Also checks only the last slide, for a non-zero transition entry effect.
    ''' </summary>
    Function TransitionEffect() As Boolean
        TransitionEffect = False
        Try
            Dim slidecount As Integer = interop_MSPowerPoint.ActivePresentation.Slides.Count


            If interop_MSPowerPoint.ActivePresentation.Slides(slidecount).SlideShowTransition.EntryEffect <> 0 Then
                Return True
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' True when any window of the active presentation is in black-and-white view. The loop keeps
    ''' going after a match but never resets the result.
    ''' </summary>
    Function GrayScaleView() As Boolean
        GrayScaleView = False

        Try

            For Each docWindow As Microsoft.Office.Interop.PowerPoint.DocumentWindow In interop_MSPowerPoint.ActivePresentation.Windows
                If docWindow.BlackAndWhite = MsoTriState.msoTrue Then
                    GrayScaleView = True
                End If
            Next


        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Looks for embedded OLE objects whose ProgID is exactly "Excel.Sheet.12". Any other ProgID
    ''' string does not count.
    ''' </summary>
    Function IsExcelSheetImported() As Boolean
        Try
            IsExcelSheetImported = False
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                For Each shape As Microsoft.Office.Interop.PowerPoint.Shape In slide.Shapes
                    If shape.Type = MsoShapeType.msoEmbeddedOLEObject Then
                        If shape.OLEFormat.ProgID = "Excel.Sheet.12" Then
                            Return True
                        End If
                    End If
                Next
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' For each running process named POWERPNT, it obtains an Application object through New and
    ''' sets the result by whether any slide show window is open. Each matching process overwrites
    ''' the result, so the last one decides, and errors there give False.
    ''' </summary>
    Function ViewSlideShow() As Boolean
        ViewSlideShow = False
        Try
            For Each thisProcess As Process In Process.GetProcesses
                If thisProcess.ProcessName = "POWERPNT" Then

                    Try
                        Dim powerpointapplication As Microsoft.Office.Interop.PowerPoint.Application
                        powerpointapplication = New Microsoft.Office.Interop.PowerPoint.Application
                        Select Case powerpointapplication.SlideShowWindows.Count
                            Case Is > 0
                                ViewSlideShow = True
                            Case Else
                                ViewSlideShow = False
                        End Select
                    Catch ex As Exception
                        ViewSlideShow = False
                    End Try
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' The first shape that contains text decides the answer: Bold 0 returns False and anything
    ''' else returns True. Later shapes are not examined.
    ''' </summary>
    Function ShapeTextBoxBold() As Boolean

        Try
            ShapeTextBoxBold = False
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides

                For Each shape As Microsoft.Office.Interop.PowerPoint.Shape In slide.Shapes
                    If shape.TextFrame.TextRange.Text.Length > 0 Then

                        If shape.TextFrame.TextRange.Font.Bold = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                Next
            Next

        Catch ex As Exception

            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Expects "slide,size" and returns True when a shape whose text range count is above 0 has a
    ''' font size different from the rounded size.
    ''' </summary>
    Function ShapeTextBoxFontSize(ByVal slideNoFontSize As String) As Boolean
        Try
            ShapeTextBoxFontSize = False
            Dim slideNoValue = slideNoFontSize.Split(",")
            Dim _slide As Microsoft.Office.Interop.PowerPoint.Slide
            _slide = interop_MSPowerPoint.ActivePresentation.Slides(CInt(slideNoValue(0)))

            For Each _shape As Microsoft.Office.Interop.PowerPoint.Shape In _slide.Shapes
                If _shape.TextFrame.TextRange.Count > 0 Then
                    If _shape.TextFrame.TextRange.Font.Size <> CInt(slideNoValue(1)) Then
                        Return True
                    End If
                End If
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Expects "slide,colourName", with the colour name in the hex form described at ShapeColor.
    ''' For example, "1,0" returns True if a shape on slide 1 has text that is not Office RGB 0.
    ''' </summary>
    Function ShapeTextBoxColor(ByVal slideNoTextColor As String) As Boolean

        Try
            ShapeTextBoxColor = False
            Dim slideNoValue = slideNoTextColor.Split(",")
            Dim _slide As Microsoft.Office.Interop.PowerPoint.Slide
            _slide = interop_MSPowerPoint.ActivePresentation.Slides(CInt(slideNoValue(0)))

            For Each _shape As Microsoft.Office.Interop.PowerPoint.Shape In _slide.Shapes
                If _shape.TextFrame.TextRange.Count > 0 Then
                    Dim c As System.Drawing.Color
                    c = System.Drawing.Color.FromArgb(CInt(_shape.TextFrame.TextRange.Font.Color.RGB))
                    If c.Name <> slideNoValue(1) Then
                        Return True
                    End If
                End If
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True when any shape's outline weight is anything other than exactly 1 point.
    ''' </summary>
    Function ShapeLineWeight() As Boolean
        Try
            ShapeLineWeight = False
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                For Each shape As Microsoft.Office.Interop.PowerPoint.Shape In slide.Shapes
                    If shape.Line.Weight <> 1 Then
                        Return True
                    End If
                Next
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Checks shapes whose bullet type is not 0. It returns True when a bullet's colour name, built
    ''' as in ShapeColor, differs from bulletCol.
    ''' </summary>
    Function BulletColor(ByVal bulletCol As String) As Boolean


        Try
            BulletColor = False
            Dim c As System.Drawing.Color
            For Each cSlide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                For Each cShape As Microsoft.Office.Interop.PowerPoint.Shape In cSlide.Shapes
                    If cShape.HasTextFrame = True Then
                        If cShape.TextFrame.TextRange.ParagraphFormat.Bullet.Type <> 0 Then
                            c = System.Drawing.Color.FromArgb(CInt(cShape.TextFrame.TextRange.ParagraphFormat.Bullet.Font.Color.RGB))
                            If c.Name <> bulletCol Then
                                Return True
                            End If
                        End If
                    End If
                Next
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Function SmartArtColor() As Boolean
        Dim bulletCol As Object

        Try
            SmartArtColor = False
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                For Each shape As Microsoft.Office.Interop.PowerPoint.Shape In slide.Shapes
                    If (shape.HasSmartArt = Microsoft.Office.Core.MsoTriState.msoTrue) AndAlso (shape.SmartArt.Color.Name <> bulletCol(1)) Then
                        Return True
                    End If
                Next
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True when a SmartArt shape's text is anything other than the literal "Text".
    ''' </summary>
    Function IsSmartArtTextInserted() As Boolean
        Try
            IsSmartArtTextInserted = False
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                For Each shape As Microsoft.Office.Interop.PowerPoint.Shape In slide.Shapes
                    If shape.HasSmartArt = Microsoft.Office.Core.MsoTriState.msoTrue AndAlso shape.TextFrame.TextRange.Text <> "Text" Then
                        Return True
                    End If
                Next
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True when any shape's fill has the given MsoFillType number.
    ''' </summary>
    Function IsShapeFillInserted(ByVal fillType As Integer) As Boolean
        Try
            IsShapeFillInserted = False
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                For Each shape As Microsoft.Office.Interop.PowerPoint.Shape In slide.Shapes
                    If shape.Fill.Type = fillType Then
                        Return True
                    End If
                Next
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True when any slide background uses a gradient fill. Shape fills are not examined.
    ''' </summary>
    Function IsGradientStyle() As Boolean
        Try
            IsGradientStyle = False
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                If slide.Background.Fill.Type = MsoFillType.msoFillGradient Then
                    Return True
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' defaultColor is a hex colour name as described at ShapeTextBoxColor, for example "0" for
    ''' Office RGB 0. Returns True when any shape with text differs from it. Shapes with no text
    ''' frame, such as pictures, are skipped.
    ''' </summary>
    Function TextBoxFontColor(ByVal defaultColor As String) As Boolean
        Try
            TextBoxFontColor = False

            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                For Each shape As Microsoft.Office.Interop.PowerPoint.Shape In slide.Shapes
                    ' AndAlso guards the TextFrame read, so shapes without a text frame are
                    ' skipped instead of throwing.
                    If shape.HasTextFrame = Microsoft.Office.Core.MsoTriState.msoTrue AndAlso shape.TextFrame.TextRange.Text.Length > 0 Then
                        Dim c As System.Drawing.Color
                        c = System.Drawing.Color.FromArgb(CInt(shape.TextFrame.TextRange.Font.Color.RGB))
                        If c.Name <> defaultColor Then
                            Return True
                        End If
                    End If
                Next
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Unlike IsShapeFlipVertical, pictures are included, so a vertically flipped picture also
    ''' gives True.
    ''' </summary>
    Function IsShapeFlip() As Boolean
        Try
            IsShapeFlip = False
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                For Each shape As Microsoft.Office.Interop.PowerPoint.Shape In slide.Shapes
                    If shape.VerticalFlip = MsoTriState.msoTrue Then
                        Return True
                    End If
                Next
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Function IsPictureInserted() As Boolean
        Try
            IsPictureInserted = False
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                For Each shape As Microsoft.Office.Interop.PowerPoint.Shape In slide.Shapes
                    If shape.Type = Microsoft.Office.Core.MsoShapeType.msoPicture Then
                        Return True
                    End If
                Next
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Only text boxes are examined. Any bullet type other than 0 on their text range counts as
    ''' inserted.
    ''' </summary>
    Function IsBulletInserted() As Boolean
        Try
            IsBulletInserted = False
            For Each slide As Microsoft.Office.Interop.PowerPoint.Slide In interop_MSPowerPoint.ActivePresentation.Slides
                For Each shape As Microsoft.Office.Interop.PowerPoint.Shape In slide.Shapes
                    If shape.Type = MsoShapeType.msoTextBox Then
                        If shape.TextFrame.TextRange.ParagraphFormat.Bullet.Type <> 0 Then
                            Return True
                        End If
                    End If
                Next

            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
End Namespace
