' Drives a separate Excel instance over COM and reads back the state of the workbook it opened.
' OpenMSExcel or OpenMSExcelForDIY start Excel and store the application in interop_MSExcel, which
' is declared outside this class. They also keep the Workbook and Workbooks objects in this
' class's fields. The query functions then read the active cell, rows, ranges, page setup,
' windows, charts, shapes and used range through interop_MSExcel, so they only work between an
' open call and a close call. CloseExcel or CloseExcelForDIY release the COM objects and quit
' Excel. Many queries swallow exceptions and return their type's default (False, 0 or Nothing),
' while the chart, shape and used-range checks rethrow.
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel

Namespace PracticalOES
''' <summary>
''' Its only state is the two workbook fields. All other access goes through interop_MSExcel, which
''' is not a member here, so separate instances of this class read and replace the same application
''' reference.
''' </summary>
Public Class clsMSExcel
    ''' <summary>
    ''' The workbook opened by one of the Open functions. The Close functions close it and release
    ''' it.
    ''' </summary>
    Dim excel As Workbook
    ''' <summary>
    ''' The application's Workbooks collection, kept so that the Close functions can release it
    ''' explicitly with FinalReleaseComObject.
    ''' </summary>
    Dim workbooks As Workbooks

    ''' <summary>
    ''' Fallback teardown used when CloseExcel fails. If an application reference is present, it
    ''' kills every running process named EXCEL, not only the instance this class started, so any
    ''' other open Excel windows end too. Errors while killing are swallowed.
    ''' </summary>
    Private Sub AggresiveCloseExcel()
        Try
            If Not interop_MSExcel Is Nothing Then
                Dim procs() As Process
                procs = Process.GetProcessesByName("EXCEL")
                For i As Integer = 0 To procs.Count - 1
                    procs(i).Kill() ' za excel.exe
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Starts a new Excel instance with CreateObject, makes it visible, opens m_File read-only and
    ''' maximizes the window, showing the loading form meanwhile. Any failure is written to the
    ''' error log and the function returns Nothing, with interop_MSExcel left in whatever state was
    ''' reached. The Finally block hides the loading form on both paths.
    ''' </summary>
    Public Function OpenMSExcel(ByVal m_File As String)
        Try
            loading.Show()
            ' Missing.Value fills the UpdateLinks position, so only ReadOnly has to be given by
            ' name.
            Dim missing As Object = System.Reflection.Missing.Value
            interop_MSExcel = CreateObject("Excel.Application")
            interop_MSExcel.Visible = True
            ' Cached so that CloseExcel or CloseExcelForDIY can release the collection itself, not
            ' only the workbook.
            workbooks = interop_MSExcel.Workbooks
            ' ReadOnly:=True means Excel will not write to m_File from this session. CloseExcel
            ' relies on this and closes without saving.
            excel = workbooks.Open(m_File, missing, ReadOnly:=True)
            interop_MSExcel.WindowState = Microsoft.Office.Interop.Excel.XlWindowState.xlMaximized
        Catch ex As Exception
            Dim errlogger As New ErrorLogger
            errlogger.WriteToErrorLog("MSExcel Loading Message: " + ex.Message, "MSExcel Loading Error", "ERROR")
        Finally
            loading.Hide()
        End Try
    End Function
    ''' <summary>
    ''' Same sequence as OpenMSExcel, but opens m_File writable. Edits made in the window are then
    ''' kept by CloseExcelForDIY, which saves before closing.
    ''' </summary>
    Public Function OpenMSExcelForDIY(ByVal m_File As String)
        Try
            loading.Show()
            Dim missing As Object = System.Reflection.Missing.Value
            interop_MSExcel = CreateObject("Excel.Application")
            interop_MSExcel.Visible = True
            workbooks = interop_MSExcel.Workbooks
            excel = workbooks.Open(m_File, missing, ReadOnly:=False)
            interop_MSExcel.WindowState = Microsoft.Office.Interop.Excel.XlWindowState.xlMaximized
        Catch ex As Exception
            Dim errlogger As New ErrorLogger
            errlogger.WriteToErrorLog("MSExcel Loading Message: " + ex.Message, "MSExcel Loading Error", "ERROR")
        Finally
            loading.Hide()
        End Try
    End Function

    ''' <summary>
    ''' Tears down in dependency order. It closes the workbook without saving and releases it, then
    ''' releases the Workbooks collection. A forced garbage collection then lets remaining runtime
    ''' wrappers finalize, and only after that does it call Quit and release the application.
    ''' Outstanding COM references can keep the Excel process alive after Quit, which is why the
    ''' children go first. Any exception falls back to AggresiveCloseExcel and clears
    ''' interop_MSExcel.
    ''' </summary>
    Public Function CloseExcel(ByVal m_File As String)

        Try
            ' Skips closing when no workbook was opened, so the release and Quit steps below still
            ' run.
            If Not excel Is Nothing Then
                ' False discards changes without a prompt, which matches the read-only open.
                excel.Close(False)
                Marshal.FinalReleaseComObject(excel)
            End If
            Marshal.FinalReleaseComObject(workbooks)
            ' Collect followed by WaitForPendingFinalizers runs the finalizers of wrappers for
            ' intermediate objects (sheets, ranges, shapes) that the query functions obtained.
            ' Those objects then stop holding Excel open before Quit.
            GC.Collect()
            GC.WaitForPendingFinalizers()

            interop_MSExcel.Quit()
            Marshal.FinalReleaseComObject(interop_MSExcel)

        Catch ex As Exception
            ' The process is ended by force and the reference dropped, so a later Open call starts
            ' a fresh instance.
            AggresiveCloseExcel()
            interop_MSExcel = Nothing
        End Try

    End Function
    ''' <summary>
    ''' Saves the workbook opened by OpenMSExcelForDIY back to its file, then follows the same
    ''' release, collect and Quit order as CloseExcel. On failure it only clears interop_MSExcel;
    ''' unlike CloseExcel it kills no process.
    ''' </summary>
    Public Function CloseExcelForDIY(ByVal m_File As String)

        Try
            ' Save must come before Close(False). The False then only skips the change prompt,
            ' because nothing is left unsaved.
            excel.Save()
            excel.Close(False)
            Marshal.FinalReleaseComObject(excel)
            Marshal.FinalReleaseComObject(workbooks)
            GC.Collect()
            GC.WaitForPendingFinalizers()

            interop_MSExcel.Quit()
            Marshal.FinalReleaseComObject(interop_MSExcel)

        Catch ex As Exception
            interop_MSExcel = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Shows the Standard, Drawing and Formatting bars and hides every other bar of type code 0
    ''' except Menu Bar; bars of other types are left alone. The values 1 and 0 convert to True and
    ''' False for Visible. A failure on any bar ends the loop silently, leaving the later bars
    ''' unchanged.
    ''' </summary>
    Private Sub Display_MSExcelToolbar()
        Try
            Dim CmdBar As CommandBar
            For Each CmdBar In interop_MSExcel.CommandBars
                If CmdBar.Type = 0 Then
                    If (CmdBar.Name = "Standard") Or _
                       (CmdBar.Name = "Drawing") Or _
                       (CmdBar.Name = "Formatting") Then
                        ' Each bar is fetched again by name from CommandBars before Visible is
                        ' set, rather than set through the loop variable.
                        CmdBar = interop_MSExcel.CommandBars.Item(CmdBar.Name)
                        CmdBar.Visible = 1
                    ElseIf CmdBar.Name <> "Menu Bar" Then
                        CmdBar = interop_MSExcel.CommandBars.Item(CmdBar.Name)
                        CmdBar.Visible = 0
                    End If
                End If
            Next CmdBar
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Activates one cell on the active sheet from a "row,column" string, and the second field
    ''' always replaces the optional m_Col. Example: "3,2" gives row 3, column 2, so B3 becomes
    ''' active. The call fails silently and the previous cell stays active if the string has no
    ''' comma, a part is not numeric, or the column exceeds 255 (m_Col is a Byte).
    ''' </summary>
    Public Function MoveTo(ByVal m_Row As String, Optional ByVal m_Col As Byte = 0)
        Try
            Dim m_Cell = Split(m_Row, ",")
            m_Row = m_Cell(0)
            m_Col = m_Cell(1)
            DirectCast(DirectCast(interop_MSExcel.ActiveSheet, Worksheet).Cells.Item(m_Row, m_Col), Range).Activate()
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns the active cell's Formula property. For a formula cell that is the formula text,
    ''' such as "=A1+1"; otherwise it is the entered constant. Errors give Nothing.
    ''' </summary>
    Public Function GetCellcontent() As String
        Try
            GetCellcontent = interop_MSExcel.ActiveCell.Formula
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns the active cell's displayed text, trimmed, as rendered by its number format. A value
    ''' of 0.5 shown as "50%" returns "50%", not "0.5".
    ''' </summary>
    Public Function GetCellValue() As String
        Try
            GetCellValue = Split(interop_MSExcel.ActiveCell.Text.ToString.Trim, ".")(0).ToString.Trim
            GetCellValue = interop_MSExcel.ActiveCell.Text.ToString.Trim
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Converts the active cell's Font.Italic to Boolean. If the read or the conversion fails, the
    ''' result is False.
    ''' </summary>
    Public Function IsItalic() As Boolean
        Try
            IsItalic = interop_MSExcel.ActiveCell.Font.Italic
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Converts the active cell's Font.Bold to Boolean. If the read or the conversion fails, the
    ''' result is False.
    ''' </summary>
    Public Function IsBold() As Boolean
        Try
            IsBold = interop_MSExcel.ActiveCell.Font.Bold
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns Excel's underline style code for the active cell as an Integer, not a yes/no flag.
    ''' Errors give 0.
    ''' </summary>
    Public Function IsUnderline() As Integer
        Try
            IsUnderline = interop_MSExcel.ActiveCell.Font.Underline
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Font name of the active cell. Errors give Nothing.
    ''' </summary>
    Public Function FontName() As String
        Try
            FontName = interop_MSExcel.ActiveCell.Font.Name
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns the font size as a Byte. The conversion rounds half to even, so 10.5 becomes 10. A
    ''' size that does not fit a Byte, or any failure, gives 0.
    ''' </summary>
    Public Function FontSize() As Byte
        Try
            FontSize = interop_MSExcel.ActiveCell.Font.Size
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns Excel's horizontal alignment code for the active cell. Errors give 0.
    ''' </summary>
    Public Function AlignmentTypeHorizontal() As Integer
        Try
            AlignmentTypeHorizontal = interop_MSExcel.ActiveCell.HorizontalAlignment
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns Excel's vertical alignment code for the active cell. Errors give 0.
    ''' </summary>
    Public Function AlignmentVertical() As Integer
        Try
            AlignmentVertical = interop_MSExcel.ActiveCell.VerticalAlignment
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns the font colour as a palette ColorIndex, not an RGB value, narrowed to Short.
    ''' </summary>
    Public Function TextColor() As Short
        Try
            TextColor = interop_MSExcel.ActiveCell.Font.ColorIndex
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns the fill colour of the active cell as a palette ColorIndex narrowed to Short. Errors
    ''' give 0.
    ''' </summary>
    Public Function CellBgColor() As Short
        Try
            CellBgColor = interop_MSExcel.ActiveCell.Interior.ColorIndex
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Column width in Excel's character units, returned as its string form, for example "8.43".
    ''' </summary>
    Public Function ColumnWidth() As String
        Try
            ColumnWidth = interop_MSExcel.ActiveCell.ColumnWidth
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Row height of the active cell in points.
    ''' </summary>
    Public Function RowHeight() As Single
        Try
            RowHeight = interop_MSExcel.ActiveCell.RowHeight
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Keeps only the number format before the first period. "0.00" gives "0" and "#,##0.00" gives
    ''' "#,##0", so formats differing only in decimal places compare equal.
    ''' </summary>
    Public Function CellFormat() As String
        Try
            CellFormat = Split(interop_MSExcel.ActiveCell.NumberFormat, ".")(0)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' m_Row is a 1-based row number on the active sheet. Because it is a Short, rows above 32767
    ''' cannot be passed.
    ''' </summary>
    Public Function IsRowHidden(ByVal m_Row As Short) As Boolean
        Try
            IsRowHidden = interop_MSExcel.ActiveSheet.Rows(m_Row).Hidden
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Val reads only the leading number of m_Column. "3" gives column 3 (C), while a letter such
    ''' as "C" gives 0, and that lookup fails into the catch, returning False.
    ''' </summary>
    Public Function IsColumnHidden(ByVal m_Column As String) As Boolean
        Try
            IsColumnHidden = interop_MSExcel.ActiveSheet.Columns(Val(m_Column)).Hidden
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Checks for a numeric sequence. Input is "row,col,start,end,direction"; the optional
    ''' parameters are overwritten from the string and m_Start and m_End are passed back ByRef.
    ''' Example: "2,1,1,5,C" expects A2..A6 to hold 1, 2, 3, 4, 5. Any missing field or conversion
    ''' error lands in the catch and returns False.
    ''' </summary>
    Public Function CheckAutoFill(ByVal m_Row As String, Optional ByVal m_Col As Short = 0, Optional ByRef m_Start As Short = 0, Optional ByRef m_End As Short = 0, Optional ByVal m_Direction As String = "") As Boolean
        Try
            Dim temp As Integer
            Dim m_Cell = Split(m_Row, ",")
            m_Row = m_Cell(0)
            m_Col = m_Cell(1)
            m_Start = m_Cell(2)
            m_End = m_Cell(3)
            m_Direction = m_Cell(4)

            Dim ActiveSheet As Worksheet = interop_MSExcel.ActiveSheet

            Dim isMatch As Boolean = True

            ' The range is inclusive. If start is greater than end the body never runs, and the
            ' result is True.
            For temp = m_Start To m_End
                ' The first cell whose value differs from the counter ends the check with False.
                If Not ActiveSheet.Cells(m_Row, m_Col).Value = temp Then
                    isMatch = False
                    Exit For
                End If
                ' "C" in any case walks down the column by raising the row. Any other direction
                ' walks right along the row.
                If UCase(m_Direction) = "C" Then
                    m_Row = m_Row + 1
                Else
                    m_Col = m_Col + 1
                End If
            Next

            CheckAutoFill = isMatch
            Exit Function
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Checks a run of cells against expected entries. Input is "row,col,values,direction", and the
    ''' values are separated by backticks because commas already separate the fields. Example:
    ''' "2,1,Apple`Pear,C" compares A2 with "apple" and A3 with "pear". Failures return False.
    ''' </summary>
    Public Function CheckValues(ByVal m_Row As String, Optional ByVal m_Col As Short = 0, Optional ByVal m_String As String = "", Optional ByVal m_Direction As String = "") As Boolean
        Try
            Dim temp As Integer
            Dim m_Cell = Split(m_Row, ",")
            m_Row = m_Cell(0)
            m_Col = m_Cell(1)
            m_String = m_Cell(2)
            m_Direction = m_Cell(3)

            ' An empty values field still splits into one empty element, which matches an empty
            ' cell.
            Dim m_Elements = Split(m_String, "`")

            Dim ActiveSheet As Worksheet = interop_MSExcel.ActiveSheet

            Dim isMatch As Boolean = True

            For temp = 0 To UBound(m_Elements)
                ' Compares each cell's Formula lower-cased on both sides. Case differences are
                ' ignored, and a formula cell must match its formula text, not its result.
                If Not LCase(ActiveSheet.Cells(m_Row, m_Col).Formula) = LCase(m_Elements(temp)) Then
                    isMatch = False
                    Exit For
                End If
                If UCase(m_Direction) = "C" Then
                    m_Row = m_Row + 1
                Else
                    m_Col = m_Col + 1
                End If
            Next

            CheckValues = isMatch
            Exit Function
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Reads the type of the first embedded chart on the active sheet. When the sheet has no
    ''' embedded charts, it falls back to ActiveChart, which covers a chart sheet or a selected
    ''' chart. If ChartObjects is Nothing, the result is 0.
    ''' </summary>
    Public Function ChartType() As Integer
        Try
            If interop_MSExcel.ActiveSheet.ChartObjects IsNot Nothing Then
                If interop_MSExcel.ActiveSheet.ChartObjects.Count > 0 Then
                    ChartType = DirectCast(interop_MSExcel.ActiveSheet.ChartObjects(1).Chart, Chart).ChartType
                    Exit Function
                Else
                    ChartType = interop_MSExcel.ActiveChart.ChartType
                    Exit Function
                End If
            End If
        Catch ex As Exception
            ' Rethrowing with Throw ex hands the error to the caller, but the stack trace restarts
            ' at this line.
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Checks only the first embedded chart. Without embedded charts, or on error, the result is
    ''' False.
    ''' </summary>
    Public Function IsLegendVisible() As Boolean
        Try
            If interop_MSExcel.ActiveSheet.ChartObjects.Count > 0 Then
                IsLegendVisible = DirectCast(interop_MSExcel.ActiveSheet.ChartObjects(1).Chart, Chart).HasLegend
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns the legend position code of the first embedded chart. If the chart has no legend,
    ''' the access fails and the result is 0.
    ''' </summary>
    Public Function LegendPlacement() As Integer
        Try
            If interop_MSExcel.ActiveSheet.ChartObjects.Count > 0 Then
                LegendPlacement = DirectCast(interop_MSExcel.ActiveSheet.ChartObjects(1).Chart, Chart).Legend.Position
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' m_AxisNo is passed to Axes as the axis kind, and only the primary axis group is read. An
    ''' axis without a title, or a sheet without embedded charts, gives Nothing.
    ''' </summary>
    Public Function AxisTitle(ByVal m_AxisNo As Byte) As String
        Try
            If interop_MSExcel.ActiveSheet.ChartObjects.Count > 0 Then
                AxisTitle = DirectCast(DirectCast(interop_MSExcel.ActiveSheet.ChartObjects(1).Chart, Chart).Axes(m_AxisNo, XlAxisGroup.xlPrimary), Axis).AxisTitle.Text
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Title text of the first embedded chart. A chart without a title raises, and that error is
    ''' rethrown rather than swallowed.
    ''' </summary>
    Public Function ChartTitle() As String
        Try
            If interop_MSExcel.ActiveSheet.ChartObjects.Count > 0 Then
                ChartTitle = DirectCast(interop_MSExcel.ActiveSheet.ChartObjects(1).Chart, Chart).ChartTitle.Text
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the scale type code of the chosen primary axis on the first embedded chart. Errors
    ''' or no chart give 0.
    ''' </summary>
    Public Function AxisScaleType(ByVal m_AxisNo As Byte) As Integer
        Try
            If interop_MSExcel.ActiveSheet.ChartObjects.Count > 0 Then
                AxisScaleType = DirectCast(DirectCast(interop_MSExcel.ActiveSheet.ChartObjects(1).Chart, Chart).Axes(m_AxisNo, XlAxisGroup.xlPrimary), Axis).ScaleType
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns True when ReversePlotOrder is False, so an axis plotted in reverse returns False.
    ''' Both IIf branches are constants, so evaluating both has no side effect.
    ''' </summary>
    Public Function AxisIsAscending(ByVal m_AxisNo As Byte) As Boolean
        Try
            If interop_MSExcel.ActiveSheet.ChartObjects.Count > 0 Then
                AxisIsAscending = IIf(DirectCast(DirectCast(interop_MSExcel.ActiveSheet.ChartObjects(1).Chart, Chart).Axes(m_AxisNo, XlAxisGroup.xlPrimary), Axis).ReversePlotOrder = False, True, False)
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' MaximumScale of the chosen primary axis. Errors or no chart give 0.
    ''' </summary>
    Public Function AxisMaximum(ByVal m_AxisNo As Byte) As Double
        Try
            If interop_MSExcel.ActiveSheet.ChartObjects.Count > 0 Then
                AxisMaximum = DirectCast(DirectCast(interop_MSExcel.ActiveSheet.ChartObjects(1).Chart, Chart).Axes(m_AxisNo, XlAxisGroup.xlPrimary), Axis).MaximumScale
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' MinimumScale of the chosen primary axis. Errors or no chart give 0.
    ''' </summary>
    Public Function AxisMinimum(ByVal m_AxisNo As Byte) As Double
        Try
            If interop_MSExcel.ActiveSheet.ChartObjects.Count > 0 Then
                AxisMinimum = DirectCast(DirectCast(interop_MSExcel.ActiveSheet.ChartObjects(1).Chart, Chart).Axes(m_AxisNo, XlAxisGroup.xlPrimary), Axis).MinimumScale
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' MajorUnit, the spacing of major gridlines and ticks, of the chosen primary axis. Errors give
    ''' 0.
    ''' </summary>
    Public Function AxisMajorInterval(ByVal m_AxisNo As Byte) As Double
        Try
            If interop_MSExcel.ActiveSheet.ChartObjects.Count > 0 Then
                AxisMajorInterval = DirectCast(DirectCast(interop_MSExcel.ActiveSheet.ChartObjects(1).Chart, Chart).Axes(m_AxisNo, XlAxisGroup.xlPrimary), Axis).MajorUnit
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' MinorUnit of the chosen primary axis. Errors or no chart give 0.
    ''' </summary>
    Public Function AxisMinorInterval(ByVal m_AxisNo As Byte) As Double
        Try
            If interop_MSExcel.ActiveSheet.ChartObjects.Count > 0 Then
                AxisMinorInterval = DirectCast(DirectCast(interop_MSExcel.ActiveSheet.ChartObjects(1).Chart, Chart).Axes(m_AxisNo, XlAxisGroup.xlPrimary), Axis).MinorUnit
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Number of series in the first embedded chart, narrowed to Byte, so counts above 255 fail and
    ''' give 0.
    ''' </summary>
    Public Function TotalSeries() As Byte
        Try
            If interop_MSExcel.ActiveSheet.ChartObjects.Count > 0 Then
                TotalSeries = DirectCast(DirectCast(interop_MSExcel.ActiveSheet.ChartObjects(1).Chart, Chart).SeriesCollection, SeriesCollection).Count
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Checks that the active cell holds a formula starting with m_Formula, ignoring case. Example:
    ''' for "=SUM(A1:A3)" and m_Formula "sum", characters 2 to 4 read "SUM" and the first character
    ''' is "=", so the result is True. A formula entered with a leading "+" is also accepted.
    ''' </summary>
    Public Function IsFormula(ByVal m_Formula As String) As Boolean
        Try
            If (LCase(Mid(interop_MSExcel.ActiveCell.Formula, 2, Len(m_Formula))) = LCase(m_Formula)) And ((Mid(interop_MSExcel.ActiveCell.Formula, 1, 1) = "=") Or (Mid(interop_MSExcel.ActiveCell.Formula, 1, 1) = "+")) Then
                IsFormula = True
            Else
                IsFormula = False
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Converts the strikethrough flag of the active cell's font to Boolean. Errors give False.
    ''' </summary>
    Public Function IsStrikeThrough() As Boolean
        Try
            IsStrikeThrough = interop_MSExcel.ActiveCell.Font.Strikethrough
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Uses the application-level Rows, which refers to the active sheet. It returns the whole
    ''' row's font ColorIndex for 1-based rowid.
    ''' </summary>
    Public Function RowForeColor(ByVal rowid As Short) As Short
        Try
            RowForeColor = interop_MSExcel.Rows(rowid).Font.ColorIndex
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns 0 when the row's fill index reads as DBNull. IIf evaluates both branches, so the
    ''' property is read twice.
    ''' </summary>
    Public Function RowBackColor(ByVal rowid As Short) As Short
        Try
            RowBackColor = IIf(IsDBNull(interop_MSExcel.Rows(rowid).Interior.ColorIndex), 0, interop_MSExcel.Rows(rowid).Interior.ColorIndex)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Font.Bold of the whole row. If the read or the conversion to Boolean fails, the result is
    ''' False.
    ''' </summary>
    Public Function Rowbold(ByVal rowid As Short) As Boolean
        Try
            Rowbold = interop_MSExcel.Rows(rowid).Font.Bold
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Font.Italic of the whole row. If the read or the conversion to Boolean fails, the result is
    ''' False.
    ''' </summary>
    Public Function Rowitalic(ByVal rowid As Short) As Boolean
        Try
            Rowitalic = interop_MSExcel.Rows(rowid).Font.Italic
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' rowid is "row,column". For example, "2,3" reads the Interior.Pattern of C2, and DBNull is
    ''' returned as 0.
    ''' </summary>
    Public Function CellPattern(ByVal rowid As String) As Integer
        Try
            Dim xrowid, xcolid As Object
            Dim cellid = Split(rowid, ",")
            xrowid = cellid(0)
            xcolid = cellid(1)
            CellPattern = IIf(IsDBNull(interop_MSExcel.Cells(xrowid, xcolid).Interior.Pattern), 0, interop_MSExcel.Cells(xrowid, xcolid).Interior.Pattern)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns the row's font name, or an empty string when it reads as DBNull.
    ''' </summary>
    Public Function RowFont(ByVal rowid As Short) As String
        Try
            RowFont = IIf(IsDBNull(interop_MSExcel.Rows(rowid).Font.Name), "", interop_MSExcel.Rows(rowid).Font.Name)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Font size of the whole row narrowed to Short. Errors give 0.
    ''' </summary>
    Public Function RowSize(ByVal rowid As Short) As Short
        Try
            RowSize = interop_MSExcel.Rows(rowid).Font.Size
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns the underline style code of the whole row as an Integer, whatever the style. Errors
    ''' give 0.
    ''' </summary>
    Public Function Rowdoubleunderline(ByVal rowid As Short) As Integer
        Try
            Rowdoubleunderline = interop_MSExcel.Rows(rowid).Font.Underline
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' The two comma-separated parts are the corners passed to Range. "A1,B2" reads the
    ''' NumberFormat of A1:B2.
    ''' </summary>
    Public Function Rangenumberformat(ByVal rowid As String) As String
        Try
            Dim xrowid, xcolid As Object
            Dim cellid() = Split(rowid, ",")
            xrowid = cellid(0)
            xcolid = cellid(1)
            Rangenumberformat = interop_MSExcel.Range(xrowid, xcolid).NumberFormat
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Row height of the entire active sheet, or an empty string when it reads as DBNull. The
    ''' untyped function returns Object.
    ''' </summary>
    Public Function Rowheightsheet()
        Try
            Rowheightsheet = IIf(IsDBNull(interop_MSExcel.Rows.RowHeight), "", interop_MSExcel.Rows.RowHeight)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Compares the first format condition of a range with expected settings and returns that
    ''' condition's font ColorIndex as text. The input has five fields: two range corners, the
    ''' operator, Formula1 and Formula2. Example: "A1,A5,1,10,20" checks A1:A5 for operator 1
    ''' between 10 and 20. When nothing matches, or on error, the result is Nothing.
    ''' </summary>
    Public Function conditionalFormat(ByVal m_Row As String) As String
        Try
            Dim c_Cell = Split(m_Row, ",")
            Dim temp_sheetname = c_Cell(0)
            Dim temp_col = c_Cell(1)
            Dim temp_row = c_Cell(2)
            Dim temp_brush = c_Cell(3)
            Dim temp_formula = c_Cell(4)

            ' Only FormatConditions(1) is examined. A range with no conditions fails here, so the
            ' result stays Nothing.
            Dim cf_type As Object = interop_MSExcel.Range(temp_sheetname, temp_col).FormatConditions(1).Type

            ' Type code 1 compares operator and formulas before returning the colour. Type code 2
            ' returns the colour without any comparison. Any other type returns Nothing.
            If cf_type = 1 Then
                ' Operator code 1 is the only case that also compares Formula2. Every other
                ' operator checks Formula1 alone.
                If temp_row = 1 Then
                    With interop_MSExcel.Range(temp_sheetname, temp_col).FormatConditions(1)
                        If (.Operator = temp_row) And _
                            (.Formula1 = temp_brush) And _
                            (.Formula2 = temp_formula) Then
                            conditionalFormat = interop_MSExcel.Range(temp_sheetname, temp_col).FormatConditions(1).Font.ColorIndex
                        End If
                    End With
                Else
                    With interop_MSExcel.Range(temp_sheetname, temp_col).FormatConditions(1)
                        If (.Operator = temp_row) And _
                            (.Formula1 = temp_brush) Then

                            conditionalFormat = interop_MSExcel.Range(temp_sheetname, temp_col).FormatConditions(1).Font.ColorIndex
                        End If
                    End With
                End If
            ElseIf cf_type = 2 Then
                conditionalFormat = interop_MSExcel.Range(temp_sheetname, temp_col).FormatConditions(1).Font.ColorIndex
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' The two comma-separated parts are the corners of the range. If HasFormula cannot become a
    ''' single Boolean, the conversion fails and the result is False.
    ''' </summary>
    Public Function ifrange(ByVal range As String) As Boolean
        Try
            Dim Temp_sheetname, temp_col As Object
            Dim c_Cell() = Split(range, ",")
            temp_col = c_Cell(0)
            Temp_sheetname = c_Cell(1)

            ifrange = interop_MSExcel.Range(temp_col, Temp_sheetname).HasFormula
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns True when the application has more than one workbook open.
    ''' </summary>
    Public Function WorkBook() As Boolean
        Try
            WorkBook = IIf(interop_MSExcel.Workbooks.Count > 1, True, False)
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Returns the name of the second workbook in the collection, or Nothing when only one is open.
    ''' </summary>
    Public Function WorkBookName() As String
        Try
            If interop_MSExcel.Workbooks.Count > 1 Then
                WorkBookName = interop_MSExcel.Workbooks(2).Name
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns the active sheet's name only when the workbook has more than one worksheet;
    ''' otherwise Nothing.
    ''' </summary>
    Public Function NewWorksheetName() As String
        Try
            If interop_MSExcel.Worksheets.Count > 1 Then
                NewWorksheetName = interop_MSExcel.ActiveSheet().Name
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Active sheet's name, returned as Object because the function has no declared type.
    ''' </summary>
    Public Function SheetRename()
        Try
            SheetRename = interop_MSExcel.ActiveSheet().Name
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Horizontal alignment code of the range between the two comma-separated corners. When the
    ''' value reads as DBNull the result is 500; errors give 0.
    ''' </summary>
    Public Function HorizontalAlignrange(ByVal rowid As String) As Integer
        Try
            Dim temp_sheetname, temp_col As Object
            Dim c_Cell = Split(rowid, ",")
            temp_col = c_Cell(0)
            temp_sheetname = c_Cell(1)
            HorizontalAlignrange = IIf(IsDBNull(interop_MSExcel.Range(temp_col, temp_sheetname).HorizontalAlignment), 500, interop_MSExcel.Range(temp_col, temp_sheetname).HorizontalAlignment)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Vertical alignment code of the range between the two corners. Unlike HorizontalAlignrange it
    ''' has no DBNull case, so such a value fails conversion and the result is 0.
    ''' </summary>
    Public Function VerticalAlignrange(ByVal rowid As String) As Integer
        Try
            Dim temp_sheetname, temp_col As Object
            Dim c_Cell = Split(rowid, ",")
            temp_col = c_Cell(0)
            temp_sheetname = c_Cell(1)
            VerticalAlignrange = interop_MSExcel.Range(temp_col, temp_sheetname).VerticalAlignment
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns True when the active sheet has at least one embedded chart. A chart sheet counts
    ''' only through its embedded charts.
    ''' </summary>
    Public Function IsChart() As Boolean
        Try
            IsChart = IIf(interop_MSExcel.ActiveSheet.ChartObjects.Count > 0, True, False)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Selects rangeAddress, for example "A1:C3", on the active sheet and returns Select's result
    ''' converted to Boolean. An invalid address gives False.
    ''' </summary>
    Public Function SelectedCellRange(ByVal rangeAddress As String) As Boolean
        Try
            SelectedCellRange = interop_MSExcel.ActiveSheet.range(rangeAddress).select()
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Text orientation of the active cell narrowed to Short. Errors give 0.
    ''' </summary>
    Public Function GetCellOrientation() As Short
        Try
            GetCellOrientation = interop_MSExcel.ActiveCell.Orientation
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns the full NumberFormat string of the active cell, unlike CellFormat, which cuts it at
    ''' the first period.
    ''' </summary>
    Public Function CellDateFormat() As String
        Try
            CellDateFormat = interop_MSExcel.ActiveCell.NumberFormat
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns 1 while Excel's CutCopyMode is nonzero, meaning a copy or cut is pending, and 0
    ''' otherwise.
    ''' </summary>
    Public Function FormatPaint() As Byte
        Try
            FormatPaint = IIf(interop_MSExcel.CutCopyMode <> 0, 1, 0)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Centre header text of the active sheet's page setup.
    ''' </summary>
    Public Function CenterHeader() As String
        Try
            CenterHeader = DirectCast(interop_MSExcel.ActiveSheet, Worksheet).PageSetup.CenterHeader
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Centre footer text of the active sheet's page setup.
    ''' </summary>
    Public Function CenterFooter() As String
        Try
            CenterFooter = DirectCast(interop_MSExcel.ActiveSheet, Worksheet).PageSetup.CenterFooter
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Converts the footer margin from points to inches at 72 points per inch, rounded to two
    ''' places. For example, 36 points gives 0.5.
    ''' </summary>
    Public Function FooterMargin() As Double
        Try
            FooterMargin = Math.Round(DirectCast(interop_MSExcel.ActiveSheet, Worksheet).PageSetup.FooterMargin / 72, 2)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Converts the header margin from points to inches at 72 points per inch, rounded to two
    ''' places. For example, 21.6 points gives 0.3.
    ''' </summary>
    Public Function HeaderMargin() As Double
        Try
            HeaderMargin = Math.Round(DirectCast(interop_MSExcel.ActiveSheet, Worksheet).PageSetup.HeaderMargin / 72, 2)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' FitToPagesWide setting of the active sheet returned as Double. Errors give 0.
    ''' </summary>
    Public Function PagesWide() As Double
        Try
            PagesWide = DirectCast(interop_MSExcel.ActiveSheet, Worksheet).PageSetup.FitToPagesWide
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' FitToPagesTall setting of the active sheet returned as Double. Errors give 0.
    ''' </summary>
    Public Function PagesTall() As Double
        Try
            PagesTall = DirectCast(interop_MSExcel.ActiveSheet, Worksheet).PageSetup.FitToPagesTall
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Rows set to repeat at the top of each printed page, as Excel's address string.
    ''' </summary>
    Public Function PrintTitle() As String
        Try
            PrintTitle = DirectCast(interop_MSExcel.ActiveSheet, Worksheet).PageSetup.PrintTitleRows
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Builds the full path of the active workbook from Path and Name. If the application does not
    ''' have exactly one workbook open, it also closes the active workbook and deletes that file
    ''' from disk with Kill. The path is returned in both cases; errors give Nothing.
    ''' </summary>
    Public Function FolderPath() As String

        Try
            Dim workbook As Microsoft.Office.Interop.Excel.Workbook = interop_MSExcel.ActiveWorkbook

            FolderPath = workbook.Path & "\" & workbook.Name
            If interop_MSExcel.Workbooks.Count <> 1 Then
                workbook.Close()
                Kill(FolderPath)
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns "1" when the active cell's column is at least 11.43 character units wide, otherwise
    ''' "0". For example, 8.43 gives "0" and 12 gives "1".
    ''' </summary>
    Public Function ColumnWidth1() As String

        Try
            ColumnWidth1 = interop_MSExcel.ActiveCell.ColumnWidth
            If CDbl(ColumnWidth1) >= 11.43 Then
                ColumnWidth1 = 1
            Else
                ColumnWidth1 = 0
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Activates the cell given as "row,column" and returns the Address of its first hyperlink. For
    ''' example, "4,2" activates B4. A cell without links makes Hyperlinks.Item(1) fail, and the
    ''' result is an empty string.
    ''' </summary>
    Public Function HyperLinkText(ByVal m_row As String, Optional ByVal m_column As Byte = 0) As String
        Try
            Dim m_Cell = Split(m_row, ",")
            m_row = m_Cell(0)
            m_column = m_Cell(1)
            Dim r As Excel.Range = DirectCast(interop_MSExcel.ActiveSheet, Worksheet).Cells.Item(m_row, m_column)
            r.Activate()
            Dim h As Excel.Hyperlink
            h = r.Hyperlinks.Item(1)

            Return h.Address
        Catch ex As Exception
            HyperLinkText = ""
        End Try
    End Function


    ''' <summary>
    ''' Chart style number of the first embedded chart, or of ActiveChart when the sheet has none.
    ''' Errors are rethrown.
    ''' </summary>
    Public Function ChartStyle() As Integer
        Try
            If interop_MSExcel.ActiveSheet.ChartObjects.Count > 0 Then
                Return DirectCast(interop_MSExcel.ActiveSheet.ChartObjects(1).Chart, Chart).ChartStyle
            Else
                Return interop_MSExcel.ActiveChart.ChartStyle
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Legend position from the same chart choice as ChartStyle. A chart without a legend raises,
    ''' and that error goes to the caller.
    ''' </summary>
    Public Function ChartLegend() As Integer
        Try
            If interop_MSExcel.ActiveSheet.ChartObjects.Count > 0 Then
                Return DirectCast(interop_MSExcel.ActiveSheet.ChartObjects(1).Chart, Chart).Legend.Position
            Else
                Return interop_MSExcel.ActiveChart.Legend.Position
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Colour of the active sheet's tab converted to Integer. Errors are rethrown.
    ''' </summary>
    Public Function SheetTabColor() As Integer
        Try
            SheetTabColor = DirectCast(interop_MSExcel.ActiveSheet, Worksheet).Tab.Color
            Return SheetTabColor
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Calls printpreview late-bound on the active sheet and returns the call's result converted to
    ''' Boolean.
    ''' </summary>
    Public Function PrintPreview() As Boolean
        Try
            Dim printPV As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)
            PrintPreview = interop_MSExcel.ActiveSheet.printpreview
            Return PrintPreview
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Page orientation code of the active sheet narrowed to Byte. Errors give 0.
    ''' </summary>
    Public Function PageOrientation() As Byte
        Try
            PageOrientation = DirectCast(interop_MSExcel.ActiveSheet, Worksheet).pageSetup.Orientation
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Joins the active window's SplitColumn and SplitRow with no separator. For example, a split
    ''' after column 1 and row 2 gives "12", and no split gives "00".
    ''' </summary>
    Public Function FreezePanes() As String

        Try
            Dim workSheet2 As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)
            Dim blah As String = workSheet2.Application.ActiveWindow.SplitColumn & workSheet2.Application.ActiveWindow.SplitRow

            FreezePanes = blah
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Returns the active window's view code: normal, page break preview or page layout.
    ''' </summary>
    Public Function PageBreakPreview() As Integer
        Try
            Dim WorkSheet1 As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)
            PageBreakPreview = WorkSheet1.Application.ActiveWindow.View
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Unlike the other margin functions this stays in points, and CInt rounds half to even, so
    ''' 36.5 becomes 36.
    ''' </summary>
    Public Function LeftMargin() As Integer
        Try
            LeftMargin = CInt(DirectCast(interop_MSExcel.ActiveSheet, Worksheet).PageSetup.LeftMargin)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Zoom percentage of the active window narrowed to Short.
    ''' </summary>
    Public Function XLSZoom() As Short
        Try
            XLSZoom = interop_MSExcel.ActiveWindow.Zoom
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns the name of the last sheet in tab order. There is no Try, so errors reach the
    ''' caller.
    ''' </summary>
    Public Function MoveWorksheetName() As String
        Dim intGetSheetCnt As Integer
        intGetSheetCnt = interop_MSExcel.Sheets.Count
        MoveWorksheetName = interop_MSExcel.Sheets(intGetSheetCnt).name
    End Function

    ''' <summary>
    ''' WrapText flag of the active cell, with no error handling.
    ''' </summary>
    Public Function WrapText() As Boolean
        WrapText = interop_MSExcel.ActiveCell.WrapText
    End Function

    ''' <summary>
    ''' strColumn is a column reference such as "C" or "C:C". The result is the Hidden flag of that
    ''' whole column, and errors propagate.
    ''' </summary>
    Public Function HideColumn(ByVal strColumn As String) As Boolean
        HideColumn = DirectCast(DirectCast(interop_MSExcel.ActiveSheet, Worksheet).Columns(strColumn), Range).EntireColumn.Hidden
    End Function

    ''' <summary>
    ''' MergeCells for the address in strCells. A range that is only partly merged cannot convert to
    ''' Boolean and ends in the catch with False.
    ''' </summary>
    Public Function MergeCells(ByVal strCells As String) As Boolean
        Try
            MergeCells = DirectCast(interop_MSExcel.ActiveSheet, Worksheet).Range(strCells).MergeCells
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Indent level of the range at strCells. Errors give 0.
    ''' </summary>
    Public Function CellIndent(ByVal strCells As String) As Integer
        Try
            CellIndent = DirectCast(interop_MSExcel.ActiveSheet, Worksheet).Range(strCells).IndentLevel
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Print area address of the active sheet, with no error handling.
    ''' </summary>
    Public Function PrintArea() As String
        PrintArea = DirectCast(interop_MSExcel.ActiveSheet, Worksheet).PageSetup.PrintArea
    End Function

    ''' <summary>
    ''' Returns True if strFileName exists in the user's Documents folder, then deletes it
    ''' permanently. A missing file makes DeleteFile throw, so the catch returns False. True
    ''' therefore requires both that the file existed and that the deletion succeeded.
    ''' </summary>
    Public Function PrintFile(ByVal strFileName As String) As Boolean
        Try
            If My.Computer.FileSystem.FileExists(My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & strFileName) Then
                PrintFile = True
            Else
                PrintFile = False
            End If
            My.Computer.FileSystem.DeleteFile(My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & strFileName, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Gridline flag of the active window. Errors are rethrown.
    ''' </summary>
    Public Function DisplayGridlines() As Boolean
        Try
            DisplayGridlines = interop_MSExcel.ActiveWindow.DisplayGridlines
            Return DisplayGridlines
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True when the active window is split into panes. Errors give False.
    ''' </summary>
    Public Function IsSplitWorkSheet() As Boolean
        Try
            IsSplitWorkSheet = interop_MSExcel.ActiveWindow.Split
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' SheetNo is a 1-based position in Sheets. It returns True when that sheet has at least one
    ''' embedded chart.
    ''' </summary>
    Public Function IsChartWorkSheet(ByVal SheetNo As Integer) As Boolean
        Try
            IsChartWorkSheet = IIf(interop_MSExcel.Sheets(SheetNo).chartObjects.Count > 0, True, False)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Number of sheets of all kinds in the active workbook, chart sheets included.
    ''' </summary>
    Public Function SheetsCount() As Integer
        Try
            Return interop_MSExcel.Sheets.Count
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Top margin of the active sheet's page setup in inches, from points divided by 72 and rounded
    ''' to two places.
    ''' </summary>
    Public Function TopMargin() As Double
        Try
            TopMargin = Math.Round(DirectCast(interop_MSExcel.ActiveSheet, Worksheet).PageSetup.TopMargin / 72, 2)
            Return TopMargin
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Returns True if any cell in the used range has bold font.
    ''' </summary>
    Public Function IsTextBold() As Boolean
        Try
            Dim activeSheet As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)
            ' The query is lazy. Count() then walks every used cell, reading each property through
            ' a separate COM call, so large used ranges are slow.
            Dim q = From Cell As Range In activeSheet.UsedRange.Cells Where Cell.Font.Bold = True
            If q.Count() > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns True at the first text box whose outline is invisible. Other shape types are
    ''' ignored.
    ''' </summary>
    Public Function IsTextBoxOutLineRemoved() As Boolean
        Try
            Dim activeSheet As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)
            For Each shape As Shape In activeSheet.Shapes
                If shape.Type = MsoShapeType.msoTextBox Then
                    If shape.Line.Visible = Microsoft.Office.Core.MsoTriState.msoFalse Then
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
    ''' Scans columns 1 to excelColRange and rows 1 to excelRowRange, activating each cell in turn.
    ''' The last visited cell, or the matching one, stays active. Address, or for a link within the
    ''' workbook the sheet part of SubAddress, must equal sheetName exactly.
    ''' </summary>
    Public Function IsHyperLinkSetToOtherSheet(ByVal sheetName As String) As Boolean
        Try
            Dim workSheet As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)
            IsHyperLinkSetToOtherSheet = False

            Dim xlCell As Excel.Range

            ' excelColRange and excelRowRange bound the scan, so links outside that block are
            ' never found. The loop goes column by column and activates each cell it visits.
            For columnInd As Integer = 1 To excelColRange
                For rowInd As Integer = 1 To excelRowRange
                    xlCell = workSheet.Cells(rowInd, columnInd)
                    xlCell.Activate()

                    If xlCell.Hyperlinks.Count > 0 Then
                        For Each hyperlink As Hyperlink In xlCell.Hyperlinks
                            ' Example: a SubAddress of "'Sheet 2'!A1" splits at "!" to "'Sheet
                            ' 2'", and trimming the quotes leaves "Sheet 2". A link to an external
                            ' file is compared through its Address instead.
                            If hyperlink.Address = sheetName Or Split(hyperlink.SubAddress, "!")(0).Trim("'"c) = sheetName Then
                                Return True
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
    ''' Looks at autoshapes with non-empty text effect text and returns True if any has a preset
    ''' text effect number from 30 to 49 inclusive. The loop does not stop early, but the flag once
    ''' set stays True.
    ''' </summary>
    Public Function IsWordArtInserted() As Boolean
        Try

            Dim activeSheet As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)
            Dim retVal As Boolean = False
            Dim msoTextEffect As Integer
            For Each shape As Shape In activeSheet.Shapes
                If shape.Type = MsoShapeType.msoAutoShape Then
                    If shape.TextEffect.Text.Length > 0 Then
                        msoTextEffect = shape.TextEffect.PresetTextEffect
                        If msoTextEffect > 29 And msoTextEffect < 50 Then
                            retVal = True
                        End If
                    End If
                End If
            Next
            Return retVal
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Stops at the first used cell with WrapText True.
    ''' </summary>
    Public Function IsTextWrapped() As Boolean
        Try
            Dim isWrapText As Boolean = False
            Dim usedRange As Range = DirectCast(interop_MSExcel.ActiveSheet, Worksheet).UsedRange
            For Each cell As Microsoft.Office.Interop.Excel.Range In usedRange.Cells
                If cell.WrapText = True Then
                    isWrapText = True
                    Exit For
                End If
            Next

            Return isWrapText
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' list names the effects to test, comma-separated, such as "Reflection,Glow". Names must match
    ''' exactly, so " Glow" with a leading space is never tested and unknown names are skipped. The
    ''' first shape with any requested effect returns True.
    ''' </summary>
    Public Function IsShapeEffectInserted(ByVal list As String) As Boolean
        Try
            Dim parameters As Object = list.Split(",")


            IsShapeEffectInserted = False

            Dim activeSheet As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)
            For Each shape As Shape In activeSheet.Shapes
                For Each param As String In parameters
                    If param.Equals("Reflection") Then
                        If Not shape.Reflection.Type = 0 Then
                            Return True
                        End If
                    ElseIf param.Equals("Glow") Then
                        ' False converts to 0 here, so any nonzero glow radius counts as a glow.
                        If Not shape.Glow.Radius = False Then
                            Return True
                        End If
                    ElseIf param.Equals("Soft Edge") Then
                        If Not shape.SoftEdge.Type = 0 Then
                            Return True
                        End If
                    ElseIf param.Equals("Shadow") Then
                        ' Any shadow type other than msoShadowMixed counts as a shadow.
                        If Not shape.Shadow.Type = MsoShadowType.msoShadowMixed Then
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
    ''' Paper size code from the active sheet's page setup, narrowed to Short.
    ''' </summary>
    Public Function PageSize() As Short
        Try
            PageSize = DirectCast(interop_MSExcel.ActiveSheet, Worksheet).PageSetup.PaperSize
            Return PageSize
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Scans the excelColRange by excelRowRange block column by column, activating each cell, and
    ''' returns True at the first cell whose Borders.LineStyle is not none. That cell stays active.
    ''' </summary>
    Public Function BorderLineStyle() As Boolean
        Try
            Dim activeSheet As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)
            BorderLineStyle = False

            For cellCol As Integer = 1 To excelColRange
                For cellRow As Integer = 1 To excelRowRange
                    Dim cell As Range = activeSheet.Cells(cellRow, cellCol)
                    cell.Activate()
                    If Not cell.Borders.LineStyle = XlLineStyle.xlLineStyleNone Then
                        Return True
                    End If
                Next
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Counts used cells with a border style that is not none and a border colour other than 0.
    ''' Color.FromArgb(0).Name is "0", so borders with RGB value 0 do not count.
    ''' </summary>
    Public Function BorderColorChanged() As Boolean
        Try
            BorderColorChanged = False


            Dim q = From cell As Range In DirectCast(interop_MSExcel.ActiveSheet, Worksheet).UsedRange.Cells Where cell.Borders.Value <> XlLineStyle.xlLineStyleNone And Not (Color.FromArgb(cell.Borders.Color).Name = "0")

            If q.Count() > 0 Then
                BorderColorChanged = True
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Scans the same block as BorderLineStyle. It returns True at the first cell whose
    ''' Borders.LineStyle equals none, so a single unbordered cell inside the block is enough.
    ''' </summary>
    Public Function IsBorderRemoved() As Boolean
        Try
            Dim activeSheet As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)
            IsBorderRemoved = False

            For cellCol As Integer = 1 To excelColRange
                For cellRow As Integer = 1 To excelRowRange
                    Dim cell As Range = activeSheet.Cells(cellRow, cellCol)
                    cell.Activate()
                    If Not (cell.Borders.LineStyle = XlLineStyle.xlLineStyleNone) Then

                    Else
                        Return True
                    End If
                Next
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns True if any shape on the active sheet has type code 13. The loop runs through all
    ''' shapes.
    ''' </summary>
    Public Function IsPictureInserted() As Boolean
        Try
            IsPictureInserted = False
            Dim activeSheet As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)
            For Each shape As Shape In activeSheet.Shapes
                If shape.Type = 13 Then
                    IsPictureInserted = True
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True if any msoPicture shape has a visible outline.
    ''' </summary>
    Public Function CheckPictureBorder() As Boolean
        Try
            CheckPictureBorder = False
            Dim activeSheet As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)
            For Each shape As Shape In activeSheet.Shapes
                If shape.Type = MsoShapeType.msoPicture Then
                    If shape.Line.Visible = MsoTriState.msoTrue Then
                        CheckPictureBorder = True
                    End If
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Matches colorName against System.Drawing's name for each shape's fill back colour, for
    ''' shapes of type code 13. An RGB value read as ARGB has no alpha byte, so names come out as
    ''' hex. For example, 255 gives "ff".
    ''' </summary>
    Public Function AdjustPictureColor(ByVal colorName As String) As Boolean
        Try
            AdjustPictureColor = False
            Dim activeSheet As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)
            Dim color As Color

            For Each shape As Shape In activeSheet.Shapes
                color = System.Drawing.Color.FromArgb(shape.Fill.BackColor.RGB)
                If shape.Type = 13 And color.Name = colorName Then
                    AdjustPictureColor = True
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True if any shape has a ShapeStyle other than 0.
    ''' </summary>
    Public Function CheckShapeStyle() As Boolean
        Try
            CheckShapeStyle = False
            Dim activeSheet As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)
            For Each shape As Shape In activeSheet.Shapes
                If shape.ShapeStyle <> 0 Then
                    CheckShapeStyle = True
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True if any shape on the active sheet has type code 6.
    ''' </summary>
    Public Function IsGroupCreated() As Boolean
        Try
            IsGroupCreated = False
            Dim activeSheet As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)
            For Each shape As Shape In activeSheet.Shapes
                If shape.Type = 6 Then
                    IsGroupCreated = True
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True if the active sheet contains at least one text box.
    ''' </summary>
    Public Function IsTextBoxInserted() As Boolean
        Try
            IsTextBoxInserted = False
            Dim activeSheet As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)
            For Each shape As Shape In activeSheet.Shapes
                If shape.Type = MsoShapeType.msoTextBox Then
                    IsTextBoxInserted = True
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True if any text box has text in its TextEffect.
    ''' </summary>
    Public Function IsTextBoxHavingText() As Boolean
        Try
            IsTextBoxHavingText = False
            Dim activeSheet As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)
            For Each shape As Shape In activeSheet.Shapes
                If shape.Type = MsoShapeType.msoTextBox Then
                    If shape.TextEffect.Text.Length > 0 Then
                        IsTextBoxHavingText = True
                    End If
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True if any text box's TextEffect font name differs from defaultFont.
    ''' </summary>
    Public Function IsTextFontChanged(ByVal defaultFont As String) As Boolean
        Try
            IsTextFontChanged = False
            Dim activeSheet As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)
            For Each shape As Shape In activeSheet.Shapes
                If shape.Type = MsoShapeType.msoTextBox Then
                    If Not shape.TextEffect.FontName = defaultFont Then
                        IsTextFontChanged = True
                    End If
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True if any text box's font size differs from defaultFontSize. For example, with 11, a box
    ''' at 11.5 counts.
    ''' </summary>
    Public Function IsTextFontSizeChanged(ByVal defaultFontSize As Single) As Boolean
        Try
            IsTextFontSizeChanged = False
            Dim activeSheet As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)
            For Each shape As Shape In activeSheet.Shapes
                If shape.Type = MsoShapeType.msoTextBox Then
                    If Not shape.TextEffect.FontSize = defaultFontSize Then
                        IsTextFontSizeChanged = True
                    End If
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True if any text box uses centred text effect alignment.
    ''' </summary>
    Public Function IsTextAlignCentered() As Boolean
        Try
            IsTextAlignCentered = False
            Dim activeSheet As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)
            For Each shape As Shape In activeSheet.Shapes
                If shape.Type = MsoShapeType.msoTextBox Then
                    If shape.TextEffect.Alignment = MsoTextEffectAlignment.msoTextEffectAlignmentCentered Then
                        IsTextAlignCentered = True
                    End If
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' False converts to 0, which matches msoFalse. The result is True when any text box has its
    ''' fill switched off.
    ''' </summary>
    Public Function RemoveTextBoxFill() As Boolean
        Try
            RemoveTextBoxFill = False
            Dim activeSheet As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)
            For Each shape As Shape In activeSheet.Shapes
                If shape.Type = MsoShapeType.msoTextBox Then
                    If shape.Fill.Visible = False Then
                        RemoveTextBoxFill = True
                    End If
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Each text box overwrites the result, so only the last text box in the Shapes order decides
    ''' it. With no text boxes the result is False.
    ''' </summary>
    Public Function TextBoxTextBold() As Boolean
        Try
            TextBoxTextBold = False
            Dim activeSheet As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)
            For Each shape As Shape In activeSheet.Shapes
                If shape.Type = MsoShapeType.msoTextBox Then
                    If shape.TextEffect.FontBold = 0 Then
                        TextBoxTextBold = False
                    Else
                        TextBoxTextBold = True
                    End If

                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Compares each used row's height in points with row_Height. For example, with 15, a row of 20
    ''' or 15.75 makes the result True. If every row matches, the result is the default False.
    ''' </summary>
    Public Function IsRowHeightChanged(ByVal row_Height As Integer) As Boolean
        Try
            Dim q = From row As Range In DirectCast(interop_MSExcel.ActiveSheet, Worksheet).UsedRange.Rows Where row.RowHeight <> row_Height

            If q.Count() > 0 Then
                IsRowHeightChanged = True
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Always checks columns A to Z through the range A1:Z1, whatever the used range is. It stops
    ''' at the first width different from col_Width.
    ''' </summary>
    Public Function IsColumnWidthChanged(ByVal col_Width As Double) As Boolean
        Try
            IsColumnWidthChanged = False
            Dim usedRange As Range = DirectCast(interop_MSExcel.ActiveSheet, Worksheet).Columns.Range("A1:Z1")
            For Each cell As Range In usedRange.Cells
                If Not cell.ColumnWidth = col_Width Then
                    'width changed
                    IsColumnWidthChanged = True
                    Exit For
                End If
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True at the first used cell whose displayed text is not empty.
    ''' </summary>
    Public Function IsTextEntered() As Boolean
        Try
            IsTextEntered = False
            Dim usedRange As Range = DirectCast(interop_MSExcel.ActiveSheet, Worksheet).UsedRange
            For Each cell As Range In usedRange.Cells
                If Not String.IsNullOrEmpty(cell.Text) Then
                    IsTextEntered = True
                    Exit For
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Every used cell is compared, including empty ones, so formatting on a blank cell inside the
    ''' used range also counts.
    ''' </summary>
    Public Function IsFontSizeChanged(ByVal font_size As Integer) As Boolean
        Try
            Dim activeSheet As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)
            Dim t = From Cell As Range In activeSheet.UsedRange.Cells Where Cell.Font.Size <> font_size

            If t.Count() > 0 Then
                Return True
            End If

            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Only cells with non-blank text are compared, so colour on empty cells is ignored.
    ''' </summary>
    Public Function IsFontColorChanged(ByVal font_color As Short) As Boolean
        Try
            Dim activeSheet As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)
            Dim t = From Cell As Range In activeSheet.UsedRange.Cells Where Not String.IsNullOrEmpty(Cell.Text.ToString.Trim) And Cell.Font.ColorIndex <> font_color

            If t.Count() > 0 Then
                Return True
            End If

            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True if any used cell's font name differs from font_Name.
    ''' </summary>
    Public Function IsFontNameChanged(ByVal font_Name As String) As Boolean
        Try
            Dim activeSheet As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)
            Dim t = From Cell As Range In activeSheet.UsedRange.Cells Where Cell.Font.Name <> font_Name

            If t.Count() > 0 Then
                Return True
            End If

            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' A merged cell counts if it is centred horizontally or vertically; either one is enough.
    ''' </summary>
    Public Function IsCellMergedAndCenter() As Boolean
        Try
            Dim activeSheet As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)
            Dim q = From Cell As Range In activeSheet.UsedRange.Cells Where (Cell.HorizontalAlignment = XlHAlign.xlHAlignCenter Or Cell.VerticalAlignment = XlVAlign.xlVAlignCenter) And Cell.MergeCells = True
            If q.Count() > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Unlike IsCellMergedAndCenter, a cell needs both horizontal and vertical centring, and it
    ''' does not have to be merged.
    ''' </summary>
    Public Function IsTextAlignedCenter() As Boolean
        Try
            Dim activeSheet As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)
            Dim q = From Cell As Range In activeSheet.UsedRange.Cells Where Cell.HorizontalAlignment = XlHAlign.xlHAlignCenter And Cell.VerticalAlignment = XlVAlign.xlVAlignCenter
            If q.Count() > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Skips cells whose Borders.Value gives an empty string, as DBNull does, before the numeric
    ''' test. AndAlso keeps that comparison from running on those cells.
    ''' </summary>
    Public Function IsCellBordered() As Boolean
        Try
            IsCellBordered = False

            Dim usedRange As Range = DirectCast(interop_MSExcel.ActiveSheet, Worksheet).UsedRange
            For Each cell As Range In usedRange.Cells
                If Not cell.Borders.Value.ToString = String.Empty AndAlso cell.Borders.Value <> XlLineStyle.xlLineStyleNone Then
                    Return True
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Counts every kind of shape, including pictures, charts and text boxes.
    ''' </summary>
    Public Function IsShapeInserted() As Boolean
        Try
            If DirectCast(interop_MSExcel.ActiveSheet, Worksheet).Shapes.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True at the first shape with non-empty TextEffect text. The parameter is not read.
    ''' </summary>
    Public Function IsShapeHavingText(ByVal paramters As String) As Boolean
        Try
            Dim activeSheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet).Shapes

            For Each shape As Shape In activeSheet
                If Not String.IsNullOrEmpty(shape.TextEffect.Text.ToString) Then
                    Return True
                End If
            Next

            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Compares each used cell's interior ColorIndex with the xlLineStyleNone constant and returns
    ''' True if any differs.
    ''' </summary>
    Public Function IsCellShadingApplied() As Boolean
        Try
            Dim activeSheet As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)
            Dim q = From Cell As Range In activeSheet.UsedRange.Cells Where Cell.Interior.ColorIndex <> XlLineStyle.xlLineStyleNone
            If q.Count() > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Scans the excelColRange by excelRowRange block column by column, activating each cell. On a
    ''' hit it returns with that cell still active; only when nothing is found does it go back to
    ''' A1.
    ''' </summary>
    Public Function IsItalicOrBold() As Boolean
        Try
            Dim activeSheet As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)
            Dim cell As Range

            For cellCol As Integer = 1 To excelColRange
                For cellRow As Integer = 1 To excelRowRange
                    cell = activeSheet.Cells(cellRow, cellCol)
                    cell.Activate()
                    If interop_MSExcel.ActiveCell.Font.Italic Or interop_MSExcel.ActiveCell.Font.Bold _
                    Then
                        Return True
                    End If
                Next
            Next

            ' Return back to A1 after browsing each cell
            activeSheet.Cells(1, 1).Activate()
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True if any used cell's trimmed displayed text passes IsDate, which follows the current
    ''' culture's date formats.
    ''' </summary>
    Public Function IsDateInserted() As Boolean
        Try
            Dim activeSheet As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)
            Dim q = From Cell As Range In activeSheet.UsedRange.Cells Where IsDate(Cell.Text.ToString.Trim)

            If q.Count() > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Only the sheets at positions 1 and 2 are checked, against "Sheet1" and "Sheet2". Any other
    ''' sheets are ignored. A chart sheet in Sheets fails the cast to Worksheet, and that error is
    ''' rethrown.
    ''' </summary>
    Public Function IsSheetRenamed() As Boolean
        Try
            IsSheetRenamed = False
            For Each activeSheet As Worksheet In interop_MSExcel.Sheets
                Select Case activeSheet.Index
                    Case 1
                        If Not activeSheet.Name = "Sheet1" Then
                            IsSheetRenamed = True
                        End If
                    Case 2
                        If Not activeSheet.Name = "Sheet2" Then
                            IsSheetRenamed = True
                        End If
                End Select
            Next
            Return IsSheetRenamed
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the number of used cells whose NumberFormat before the first period is not
    ''' "General". For example, "0.00" reads as "0" and is counted.
    ''' </summary>
    Public Function IsCellFormatApplied() As Integer
        Try
            Dim activeSheet As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)
            Dim q = From Cell As Range In activeSheet.UsedRange.Cells Where Not Split(Cell.NumberFormat, ".")(0) = "General"

            Return q.Count()
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True if any used cell contains a formula.
    ''' </summary>
    Public Function IsFormulaeUsed() As Boolean
        Try

            Dim activeSheet As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)
            Dim q = From Cell As Range In activeSheet.UsedRange.Cells Where Cell.HasFormula = True

            If q.Count() > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True if any used cell has at least one hyperlink.
    ''' </summary>
    Public Function IsHyperLinkExists() As Boolean
        Try
            Dim activeSheet As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)
            Dim q = From Cell As Range In activeSheet.UsedRange.Cells Where Cell.Hyperlinks.Count > 0

            If q.Count() > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Compares the active cell's validation type code with the given type. A match returns True
    ''' converted to Integer, which is -1; otherwise the result is 0.
    ''' </summary>
    Public Function ISDataValidationInserted(ByVal type As Integer) As Integer
        Try

            Dim activeSheet As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)

            Dim cellVal = interop_MSExcel.ActiveCell.Validation

            If interop_MSExcel.ActiveCell.Validation.Type = type Then
                Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True at the first shape that is not an msoPicture and has an invisible outline.
    ''' </summary>
    Public Function IsShapeOutLineRemoved() As Boolean
        Try
            Dim activeSheet As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)
            For Each shape As Shape In activeSheet.Shapes
                If shape.Type <> MsoShapeType.msoPicture Then
                    If shape.Line.Visible = MsoTriState.msoFalse Then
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
    ''' Works like IsShapeEffectInserted but only tests shapes of type code 13. Effect names again
    ''' must match exactly.
    ''' </summary>
    Public Function IsPictureEffectInserted(ByVal list As String) As Boolean
        Try
            IsPictureEffectInserted = False
            Dim parameters As Object = Split(list, ",")
            Dim activeSheet As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)
            For Each shape As Shape In activeSheet.Shapes
                If shape.Type = 13 Then
                    For Each param As String In parameters
                        If param.Equals("Reflection") Then
                            If Not shape.Reflection.Type = 0 Then
                                Return True
                            End If
                        ElseIf param.Equals("Glow") Then
                            If Not shape.Glow.Radius = False Then
                                Return True
                            End If
                        ElseIf param.Equals("Soft Edge") Then
                            If Not shape.SoftEdge.Type = 0 Then
                                Return True
                            End If
                        ElseIf param.Equals("Shadow") Then
                            If Not shape.Shadow.Type = MsoShadowType.msoShadowMixed Then
                                Return True
                            End If
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True at the first used cell whose validation type code is 3.
    ''' </summary>
    Public Function ISListDataValidationInserted() As Boolean
        Try
            Dim usedRange As Range = DirectCast(interop_MSExcel.ActiveSheet, Worksheet).UsedRange
            For Each cell As Range In usedRange.Cells
                If cell.Validation.Type = 3 Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' True if any used cell carries at least one conditional format.
    ''' </summary>
    Public Function ISConditionalFormatttingInserted() As Boolean
        Try
            Dim activeSheet As Worksheet = DirectCast(interop_MSExcel.ActiveSheet, Worksheet)
            Dim q = From Cell As Range In activeSheet.UsedRange.Cells Where Cell.FormatConditions.Count <> 0

            If q.Count() > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
End Namespace
