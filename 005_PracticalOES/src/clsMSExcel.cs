/*
 * Starts a visible Excel application through COM, opens one workbook in it, and reads back
 * properties of the active cell, the active sheet, its embedded charts and shapes, and its page
 * setup. The application object lives in the shared field modDeclarations.interop_MSExcel.
 * OpenMSExcel or OpenMSExcelForDIY assigns that field and most other methods read it, so one of
 * the open methods must run before any query. CloseExcel or CloseExcelForDIY ends the session and
 * releases the COM objects. The opened workbook and its Workbooks collection are held in this
 * instance only so that the close methods can release them. On failure, some queries catch the
 * error and return the type's default, while others rethrow it. Several scan the UsedRange or a
 * grid sized by modDeclarations.excelColRange and excelRowRange, and some of those activate cells
 * as they go.
 */
using PracticalOES.My;
using System;
using System.Collections.Generic;
using System.Data;
using System.Diagnostics;
using System.Drawing;
using Microsoft.Office.Core;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using Microsoft.Office.Interop.Excel;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;


namespace PracticalOES
{
    /// <summary>
    /// Only the workbook and the Workbooks collection from the last open call are stored here. The
    /// Excel application itself is in modDeclarations.interop_MSExcel, so two instances of this
    /// class share one application reference, and whichever opened last has replaced it.
    /// </summary>
    public class clsMSExcel
    {
        /// <summary>
        /// The Workbook returned by the last successful open call. It stays null if opening failed.
        /// CloseExcel checks it for null before closing, but CloseExcelForDIY uses it directly.
        /// </summary>
        private Workbook excel;
        /// <summary>
        /// The application's Workbooks collection, kept so that both close methods can pass it to
        /// Marshal.FinalReleaseComObject together with the workbook and the application.
        /// </summary>
        private	Workbooks workbooks;

        /// <summary>
        /// Tries to kill each process named EXCEL in turn, which includes Excel instances that this
        /// class did not start. It runs only while the shared application reference is non-null.
        /// Any exception, such as a process that has already exited or access being denied, stops
        /// the loop and is swallowed.
        /// </summary>
        private void AggresiveCloseExcel()
        {
            try
            {
                if (modDeclarations.interop_MSExcel != null)
                {
                    // GetProcessesByName takes the process name without the ".exe" extension. It
                    // returns an empty array when nothing matches, and then the loop body does not
                    // run.
                    Process[] excelProcess = Process.GetProcessesByName("EXCEL");

                    for (int i = 0; i <= excelProcess.Count() - 1; i++)
                        excelProcess[i].Kill();
                }
            }
            catch (Exception ex){ }
        }


        /// <summary>
        /// Creates a new Excel application, shows it maximized, and opens m_File read-only.
        /// Failures go to the error log instead of the caller, and the returned object is null on
        /// success and on failure alike, so it carries no success signal.
        /// </summary>
        public object OpenMSExcel(string m_File)
        {
            object functionReturnValue = null;
            try
            {
                // The loading form covers the time that starting Excel takes. The finally block
                // hides it again whether the open succeeds or throws.
                PracticalOES.My.MyProject.Forms.loading.Show();
                object fileName;
                // Despite its name, this local goes into the second argument of Workbooks.Open,
                // which is UpdateLinks. Passing Missing.Value there, and in every later optional
                // slot, lets Excel use its own defaults.
                fileName = Missing.Value;
                // Late-bound CreateObject starts a new Excel process and overwrites the shared
                // reference. An instance started earlier is not closed here and is no longer
                // reachable through the shared field.
                modDeclarations.interop_MSExcel = (Microsoft.Office.Interop.Excel.Application)Interaction.CreateObject("Excel.Application", "");
                modDeclarations.interop_MSExcel.Visible = true;
                // The Workbooks collection is stored before Open is called, so a close call can
                // still release it even if Open throws.
                this.workbooks = modDeclarations.interop_MSExcel.Workbooks;
                // The third argument, ReadOnly, is true, so the user cannot save edits over
                // m_File. The DIY variant passes false here.
                this.excel = this.workbooks.Open(m_File, fileName, true, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value);
                modDeclarations.interop_MSExcel.WindowState = XlWindowState.xlMaximized;
            }
            catch (Exception ex)
            {
                ErrorLogger objErrorLogger = new  ErrorLogger();
                // Only the exception message is logged, with a fixed title and the level "ERROR".
                // The exception is not rethrown.
                objErrorLogger.WriteToErrorLog("MSExcel Loading Message: " + ex.Message, "MSExcel Loading Error", "ERROR");
            }
            finally
            {
                PracticalOES.My.MyProject.Forms.loading.Hide();
            }
            // The return value stays null on every path.
            return functionReturnValue;
        }


        /// <summary>
        /// Follows the same steps as OpenMSExcel but opens the file editable, so CloseExcelForDIY
        /// can save the user's changes back to m_File.
        /// </summary>
        public object OpenMSExcelForDIY(string m_File)
        {
            object functionReturnValue = null;
            try
            {
                PracticalOES.My.MyProject.Forms.loading.Show();
                object fileName;
                fileName = Missing.Value;
                modDeclarations.interop_MSExcel = (Microsoft.Office.Interop.Excel.Application)Interaction.CreateObject("Excel.Application", "");
                modDeclarations.interop_MSExcel.Visible = true;
                this.workbooks = modDeclarations.interop_MSExcel.Workbooks;
                // ReadOnly is false here. This is the only difference from OpenMSExcel.
                this.excel = workbooks.Open(m_File, fileName, false, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value);
                modDeclarations.interop_MSExcel.WindowState = XlWindowState.xlMaximized;
            }
            catch (Exception ex)
            {
                ErrorLogger objErrorLogger = new ErrorLogger();
                objErrorLogger.WriteToErrorLog("MSExcel Loading Message: " + ex.Message, "MSExcel Loading Error", "ERROR");
            }
            finally
            {
                PracticalOES.My.MyProject.Forms.loading.Hide();
            }
            return functionReturnValue;
        }

        /// <summary>
        /// Closes the workbook without saving, releases the workbook, the Workbooks collection and
        /// the application, and quits Excel. Any failure on that path kills every EXCEL process and
        /// clears the shared reference. The parameter plays no part.
        /// </summary>
        public object CloseExcel(string m_File)
        {
            object functionReturnValue = null;
            try
            {
                if (this.excel != null)
                {
                    // The first argument, SaveChanges, is false, so unsaved edits are discarded
                    // without a prompt.
                    this.excel.Close(false, Missing.Value, Missing.Value);
                    Marshal.FinalReleaseComObject(this.excel);
                }
                // This release runs even when the workbook was null. If the Workbooks field itself
                // is null, Marshal.FinalReleaseComObject throws ArgumentNullException and control
                // moves to the process-killing catch.
                Marshal.FinalReleaseComObject(this.workbooks);
                // Collecting and then waiting for finalizers lets any unreferenced runtime
                // callable wrappers drop their COM references before Quit, which gives the Excel
                // process a chance to exit.
                GC.Collect();
                GC.WaitForPendingFinalizers();
                modDeclarations.interop_MSExcel.Quit();
                // On success the shared field keeps pointing at the released object. Only the
                // failure path sets it to null.
                Marshal.FinalReleaseComObject(modDeclarations.interop_MSExcel);
            }
            catch (Exception ex)
            {
                // The kill has to run before the field is cleared, because AggresiveCloseExcel
                // does nothing when the shared reference is already null.
                this.AggresiveCloseExcel();
                modDeclarations.interop_MSExcel = null;
            }
            return functionReturnValue;
        }

        /// <summary>
        /// Saves the workbook to the file it was opened from, then closes and releases everything
        /// as CloseExcel does. The workbook field is used without a null check, so a failed open
        /// leads straight into the catch.
        /// </summary>
        public object CloseExcelForDIY(string m_File)
        {
            object functionReturnValue = null;
            try
            {
                // Save writes to the workbook's own file. That is m_File only when it was opened
                // through OpenMSExcelForDIY, since OpenMSExcel opens it read-only.
                this.excel.Save();
                // The workbook has just been saved, so closing with SaveChanges false loses
                // nothing and raises no prompt.
                this.excel.Close(false, Missing.Value, Missing.Value);
                Marshal.FinalReleaseComObject(this.excel);
                Marshal.FinalReleaseComObject(this.workbooks);
                GC.Collect();
                GC.WaitForPendingFinalizers();
                modDeclarations.interop_MSExcel.Quit();
                Marshal.FinalReleaseComObject(modDeclarations.interop_MSExcel);
            }
            catch (Exception ex)
            {
                // Unlike CloseExcel, this failure path only clears the shared reference. It kills
                // no process.
                modDeclarations.interop_MSExcel = null;
            }
            return functionReturnValue;
        }

        /// <summary>
        /// Walks all CommandBars of the application. Among bars of the normal type, it shows those
        /// named "Standard", "Drawing" and "Formatting" and hides every other one except "Menu
        /// Bar". The first exception ends the walk silently, which leaves the toolbars only partly
        /// changed.
        /// </summary>
        private void Display_MSExcelToolbar()
        {
            CommandBar objCommandBar;
            try
            {
                foreach (CommandBar objCommandBar_loopVariable in modDeclarations.interop_MSExcel.CommandBars)
                {
                    objCommandBar = objCommandBar_loopVariable;
                    // Popup and menu-bar types fail this test and are left as they are.
                    if (objCommandBar.Type == MsoBarType.msoBarTypeNormal)
                    {

                        // The names are compared case-sensitively, because the third argument of
                        // CompareString selects binary comparison. The non-short-circuit |
                        // evaluates all three comparisons, which does not change the result.
                        if (Operators.CompareString(objCommandBar.Name, "Standard", false) == 0 | Operators.CompareString(objCommandBar.Name, "Drawing", false) == 0 | Operators.CompareString(objCommandBar.Name, "Formatting", false) == 0)
                        {
                            // Looking the bar up again by name returns the same bar that the loop
                            // variable already holds.
                            objCommandBar = modDeclarations.interop_MSExcel.CommandBars[objCommandBar.Name];
                            objCommandBar.Visible = true;
                        }
                        else if (Operators.CompareString(objCommandBar.Name, "Menu Bar", false) != 0)
                        {
                            objCommandBar = modDeclarations.interop_MSExcel.CommandBars[objCommandBar.Name];
                            objCommandBar.Visible = false;

                        }
                    }
                }
            }
            catch (Exception ex)
            {

            }
        }

        /// <summary>
        /// m_Row carries "row,column" in one string. For example, "3,2" activates the cell at row
        /// 3, column 2, which is B3. The m_Col argument is overwritten by the second part. A
        /// missing part, or a column outside 0–255, throws inside ToByte or the index and is
        /// swallowed. The result is always null.
        /// </summary>
        public object MoveTo(string m_Row, byte m_Col = 0)
        {
            object functionReturnValue = null;
            try
            {
                // Strings.Split returns a string array, but it is held as object here, so each
                // element is read through late-bound indexing.
                object fileName = Strings.Split(m_Row, ",", -1, CompareMethod.Binary);
                m_Row = Conversions.ToString(NewLateBinding.LateIndexGet(fileName, new object[] { 0 }, null));
                m_Col = Conversions.ToByte(NewLateBinding.LateIndexGet(fileName, new object[] { 1 }, null));
                var sheet = (Microsoft.Office.Interop.Excel.Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                var range = (Microsoft.Office.Interop.Excel.Range)sheet.Cells[m_Row, m_Col];
                // Activating the cell makes it the ActiveCell, which the cell readers below such
                // as GetCellcontent and FontName then inspect.
                range.Activate();
            }
            catch (Exception ex)
            {

            }
            return functionReturnValue;
        }


        /// <summary>
        /// Formula gives the formula text when the cell has one, such as "=A1+1", and otherwise the
        /// constant as typed. Any failure, such as having no active cell, returns null.
        /// </summary>
        public string GetCellcontent()
        {
            string functionReturnValue;
            try
            {

                functionReturnValue = Conversions.ToString(modDeclarations.interop_MSExcel.ActiveCell.Formula);
            }
            catch (Exception ex)
            {

                functionReturnValue = default(string);
            }
            return functionReturnValue;
        }

        /// <summary>
        /// Returns the active cell's displayed Text, trimmed, so number formatting is applied. A
        /// cell showing " 12.50 " yields "12.50". Any failure leaves the result null.
        /// </summary>
        public string GetCellValue()
        {
            string functionReturnValue = default(string);
            try
            {

                string[] fileName = modDeclarations.interop_MSExcel.ActiveCell.Text.ToString().Trim().Split(new string[] { "." }, StringSplitOptions.None);
                functionReturnValue = fileName[0].ToString().Trim();
                // This second assignment decides the result, so the full trimmed text is returned
                // with its decimal part: "12.50" stays "12.50".
                functionReturnValue = modDeclarations.interop_MSExcel.ActiveCell.Text.ToString().Trim();
            }
            catch (Exception ex)
            {
            }
            return functionReturnValue;
        }

        public bool IsItalic()
        {

            bool returnValue;
            try
            {


                // For a single cell, Font.Italic is a Boolean. If it cannot convert, the catch
                // returns false.
                returnValue = Conversions.ToBoolean(modDeclarations.interop_MSExcel.ActiveCell.Font.Italic);
            }
            catch (Exception ex)
            {

                returnValue = default(bool);
            }
            return returnValue;
        }


        public bool IsBold()
        {

            bool returnValue;
            try
            {


                // Reads the active cell's Font.Bold. It returns false both when the cell is not
                // bold and when the read fails.
                returnValue = Conversions.ToBoolean(modDeclarations.interop_MSExcel.ActiveCell.Font.Bold);
            }
            catch (Exception ex)
            {

                returnValue = default(bool);
            }

            return returnValue;
        }

        public int IsUnderline()
        {

            int returnValue;
            try
            {


                // Returns the Underline style value as an integer, without mapping it to any fixed
                // set of values. A failure returns 0.
                returnValue = Conversions.ToInteger(modDeclarations.interop_MSExcel.ActiveCell.Font.Underline);
            }
            catch (Exception ex)
            {

                returnValue = default(int);
            }
            return returnValue;
        }

        public string FontName()
        {

            string returnValue;
            try
            {
                // Returns the font name of the active cell. A failure returns null.
                returnValue = Conversions.ToString(modDeclarations.interop_MSExcel.ActiveCell.Font.Name);
            }
            catch (Exception ex)
            {
                returnValue = default(string);
            }
            return returnValue;
        }

        public byte FontSize()
        {

            byte returnValue;
            try
            {


                // ToByte rounds to even and rejects values above 255. A size of 10.5 gives 10,
                // 11.5 gives 12, and 300 throws and yields 0.
                returnValue = Conversions.ToByte(modDeclarations.interop_MSExcel.ActiveCell.Font.Size);
            }
            catch (Exception ex)
            {

                returnValue = default(byte);
            }

            return returnValue;
        }

        public int AlignmentTypeHorizontal()
        {

            int returnValue;
            try
            {


                // The raw horizontal alignment value of the active cell, as an integer.
                returnValue = Conversions.ToInteger(modDeclarations.interop_MSExcel.ActiveCell.HorizontalAlignment);
            }
            catch (Exception ex)
            {

                returnValue = default(int);
            }

            return returnValue;
        }

        public int AlignmentVertical()
        {

            int returnValue;
            try
            {


                // The raw vertical alignment value of the active cell. A failure returns 0.
                returnValue = Conversions.ToInteger(modDeclarations.interop_MSExcel.ActiveCell.VerticalAlignment);
            }
            catch (Exception ex)
            {
                returnValue = default(int);
            }

            return returnValue;
        }

        public short TextColor()
        {

            short returnValue;
            try
            {

                // ColorIndex is a palette index, not an RGB value, and it is narrowed to short. A
                // failure returns 0.
                returnValue = Conversions.ToShort(modDeclarations.interop_MSExcel.ActiveCell.Font.ColorIndex);
            }
            catch (Exception ex)
            {

                returnValue = default(short);
            }

            return returnValue;
        }

        public short CellBgColor()
        {

            short returnValue;
            try
            {


                // Reads the palette index of the active cell's interior fill, in the same way
                // TextColor reads the font.
                returnValue = Conversions.ToShort(modDeclarations.interop_MSExcel.ActiveCell.Interior.ColorIndex);
            }
            catch (Exception ex)
            {
                returnValue = default(short);
            }

            return returnValue;
        }

        public string ColumnWidth()
        {
            string returnValue;
            try
            {

                // The column width is returned as text, for example "8.43". ColumnWidth1 turns the
                // same value into a "1"/"0" flag.
                returnValue = Conversions.ToString(modDeclarations.interop_MSExcel.ActiveCell.ColumnWidth);
            }
            catch (Exception ex)
            {
                returnValue = default(string);
            }

            return returnValue;
        }

        public float RowHeight()
        {

            float returnValue;
            try
            {


                // The row height of the active cell as a float. A failure returns 0.
                returnValue = Conversions.ToSingle(modDeclarations.interop_MSExcel.ActiveCell.RowHeight);
            }
            catch (Exception ex)
            {
                returnValue = default(float);
            }

            return returnValue;
        }

        public string CellFormat()
        {

            string returnValue;
            try
            {

                // Only the part before the first "." of the number format is kept. "0.00" gives
                // "0", "#,##0.00" gives "#,##0", and "General" is returned whole. CellDateFormat
                // returns the format unsplit.
                string[] fileName = Strings.Split(Conversions.ToString(modDeclarations.interop_MSExcel.ActiveCell.NumberFormat), ".", -1, CompareMethod.Binary);
                returnValue = fileName[0];
            }
            catch (Exception ex)
            {
                returnValue = default(string);
            }

            return returnValue;
        }


       

        /// <summary>
        /// Reads ActiveSheet.Rows(m_Row).Hidden through late binding. A row of 0, or one outside
        /// the sheet, throws and returns false.
        /// </summary>
        public bool IsRowHidden(short m_Row)
        {
            bool functionReturnValue = false;

            try
            {
                object excel = modDeclarations.interop_MSExcel.ActiveSheet;
                // The argument array and the Copy flags form the by-reference copy-back that late
                // binding uses. When Copy[0] is still set after the call, argsRows[0] is copied
                // back into m_Row.
                var argsRows = new object[] { m_Row };
                var Copy = new bool[] { true };
                object rows = NewLateBinding.LateGet(excel, null, "Rows", argsRows, null, null, Copy);
                if (Copy[0])
                    m_Row = (short)Conversions.ChangeType(RuntimeHelpers.GetObjectValue(argsRows[0]), typeof(short));
                // Hidden on one whole row is a plain Boolean, so the conversion succeeds whenever
                // the property can be read.
                functionReturnValue = Conversions.ToBoolean(NewLateBinding.LateGet(rows, null, "Hidden", new object[0], null, null, null));
                return functionReturnValue;
            }
            catch (Exception ex)
            {
            }
            return functionReturnValue;
        }

        /// <summary>
        /// Conversion.Val turns the text into a number, so "3" selects column C. A letter such as
        /// "C" gives Val 0, and Columns(0) fails, which returns false. HideColumn is the method
        /// that accepts letters.
        /// </summary>
        public bool IsColumnHidden(string m_Column)
        {

            bool returnValue;
            try
            {


                returnValue = Conversions.ToBoolean(NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.ActiveSheet, null, "Columns", new object[] { Conversion.Val(m_Column) }, null, null, null), null, "Hidden", new object[0], null, null, null));
            }
            catch (Exception ex)
            {
                returnValue = default(bool);
            }

            return returnValue;
        }

        /// <summary>
        /// The first argument packs "row,column,start,end,direction". For example, "2,1,1,5,C"
        /// checks that A2 down to A6 hold 1 to 5. The parsed start and end are written back to the
        /// caller through the ref parameters. Fewer than five parts, or a non-numeric part, returns
        /// false.
        /// </summary>
        public bool CheckAutoFill(string m_Row, [Optional, DefaultParameterValue((short)0)] short m_Col, [Optional, DefaultParameterValue((short)0)] ref short m_Start, [Optional, DefaultParameterValue((short)0)] ref short m_End, string m_Direction = "")
        {
            bool functionReturnValue;
            try
            {
                int j;
                object fileName = Strings.Split(m_Row, ",", -1, CompareMethod.Binary);
                m_Row = Conversions.ToString(NewLateBinding.LateIndexGet(fileName, new object[] { 0 }, null));
                m_Col = Conversions.ToShort(NewLateBinding.LateIndexGet(fileName, new object[] { 1 }, null));
                m_Start = Conversions.ToShort(NewLateBinding.LateIndexGet(fileName, new object[] { 2 }, null));
                m_End = Conversions.ToShort(NewLateBinding.LateIndexGet(fileName, new object[] { 3 }, null));
                m_Direction = Conversions.ToString(NewLateBinding.LateIndexGet(fileName, new object[] { 4 }, null));
                var sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                // The flag starts as true, so when start is greater than end the loop does not run
                // and the result is true.
                bool exists = true;
                int loopTo = m_End;
                for (j = m_Start; j <= loopTo; j++)
                {
                    // The cell's Value is read late-bound and compared with the counter. A cell
                    // holding the text "1" is compared under VB rules, not as a plain object
                    // comparison.
                    if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(sheet.Cells[m_Row, m_Col], null, "Value", new object[0], null, null, null), j, false))
                    {
                        exists = false;
                        break;
                    }
                    // Only "C" or "c" steps down a row. Any other direction text, including empty,
                    // steps right one column. The row text goes through a Double, so "2" becomes
                    // "3".
                    if (Operators.CompareString(Strings.UCase(m_Direction), "C", false) == 0)
                        m_Row = Conversions.ToString(Conversions.ToDouble(m_Row) + 1.0);
                    else
                        m_Col = (short)(m_Col + 1);
                }
                functionReturnValue = exists;
            }
            catch (Exception ex)
            {
                functionReturnValue = default(bool);
            }
            return functionReturnValue;
        }

        /// <summary>
        /// The first argument packs "row,column,values,direction", with the values separated by
        /// backticks. For example, "1,1,Apple`Pear,R" checks that A1 is "apple" and B1 is "pear",
        /// ignoring case. Fewer than four parts returns false.
        /// </summary>
        public bool CheckValues(string m_Row, short m_Col = 0, string m_String = "", string m_Direction = "")
        {
            bool returnValue;
            try
            {
                int j;
                object fileName = Strings.Split(m_Row, ",", -1, CompareMethod.Binary);
                m_Row = Conversions.ToString(NewLateBinding.LateIndexGet(fileName, new object[] { 0 }, null));
                m_Col = Conversions.ToShort(NewLateBinding.LateIndexGet(fileName, new object[] { 1 }, null));
                m_String = Conversions.ToString(NewLateBinding.LateIndexGet(fileName, new object[] { 2 }, null));
                m_Direction = Conversions.ToString(NewLateBinding.LateIndexGet(fileName, new object[] { 3 }, null));
                string[] values = Strings.Split(m_String, "`", -1, CompareMethod.Binary);
                var sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                bool exists = true;
                // UBound on the split values sets the loop bound, so the number of cells checked
                // equals the number of backtick-separated items.
                int loopTo = Information.UBound(values, 1);
                for (j = 0; j <= loopTo; j++)
                {
                    // The Formula property is compared, so for a computed cell the expected item
                    // has to be the formula text, such as "=sum(a1:a3)", not its result.
                    string cellFormula = Strings.LCase(Conversions.ToString(NewLateBinding.LateGet(sheet.Cells[m_Row, m_Col], null, "Formula", new object[0], null, null, null)));
                    string expectedValue = Strings.LCase(values[j]);
                    // Both sides were lower-cased first, so this binary comparison ends up
                    // case-insensitive.
                    if (Operators.CompareString(cellFormula, expectedValue, false) != 0)
                    {
                        exists = false;
                        break;
                    }
                    if (Operators.CompareString(Strings.UCase(m_Direction), "C", false) == 0)
                        m_Row = Conversions.ToString(Conversions.ToDouble(m_Row) + 1.0);
                    else
                        m_Col = (short)(m_Col + 1);
                }
                returnValue = exists;
            }
            catch (Exception ex)
            {
                returnValue = default(bool);
            }
            return returnValue;
        }

        /// <summary>
        /// Returns the type of the first embedded chart on the active sheet, or, when there are
        /// none, the type of the ActiveChart. If that lookup fails, for example because no chart is
        /// active, the exception goes to the caller.
        /// </summary>
        public int ChartType()
        {
            int functionReturnValue = default(int);
            try
            {
                // When the ChartObjects lookup returns null, neither branch runs and the result
                // stays 0.
                if (NewLateBinding.LateGet(modDeclarations.interop_MSExcel.ActiveSheet, null, "ChartObjects", new object[0], null, null, null) != null)
                {
                    if (Operators.ConditionalCompareObjectGreater(NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.ActiveSheet, null, "ChartObjects", new object[0], null, null, null), null, "Count", new object[0], null, null, null), 0, false))
                    {
                        // ChartObjects is indexed from 1, so this is the first embedded chart. The
                        // same lookup is repeated in the chart readers below.
                        var chart = (Microsoft.Office.Interop.Excel.Chart)NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.ActiveSheet, null, "ChartObjects", new object[]{
                        1
                    }, null, null, null), null, "Chart", new object[0], null, null, null);
                        functionReturnValue = (int)chart.ChartType;
                    }
                    else
                    {
                        // This branch covers a chart that is active without being embedded on the
                        // sheet, such as a chart sheet.
                        functionReturnValue = (int)modDeclarations.interop_MSExcel.ActiveChart.ChartType;
                    }
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return functionReturnValue;
        }

        /// <summary>
        /// Reads HasLegend from the first embedded chart. It does not fall back to ActiveChart as
        /// ChartType does, so a sheet without embedded charts, or any failure, gives false.
        /// </summary>
        public bool IsLegendVisible()
        {

            bool returnValue = default;
            try
            {
                if (Operators.ConditionalCompareObjectGreater(NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.ActiveSheet, null, "ChartObjects", new object[0], null, null, null), null, "Count", new object[0], null, null, null), 0, false))
                {
                    var chart = (Microsoft.Office.Interop.Excel.Chart)NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.ActiveSheet, null, "ChartObjects", new object[]{
                    1
                }, null, null, null), null, "Chart", new object[0], null, null, null);
                    returnValue = chart.HasLegend;
                }
            }
            catch (Exception ex)
            {
            }

            return returnValue;
        }

        /// <summary>
        /// Returns the legend position of the first embedded chart as an integer. If the chart's
        /// Legend cannot be read, for example because the chart has no legend, the catch leaves the
        /// result at 0.
        /// </summary>
        public int LegendPlacement()
        {
            int functionReturnValue = default(int);
            try
            {
                if (Operators.ConditionalCompareObjectGreater(NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.ActiveSheet, null, "ChartObjects", new object[0], null, null, null), null, "Count", new object[0], null, null, null), 0, false))
                {
                    var chart = (Microsoft.Office.Interop.Excel.Chart)NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.ActiveSheet, null, "ChartObjects", new object[]{
                    1
                }, null, null, null), null, "Chart", new object[0], null, null, null);
                    functionReturnValue = (int)chart.Legend.Position;
                }
            }
            catch (Exception ex)
            {
            }
            return functionReturnValue;
        }

        /// <summary>
        /// m_AxisNo is passed to Chart.Axes as the axis type, in the primary axis group. An axis
        /// without a title throws when AxisTitle is read, and the method returns null.
        /// </summary>
        public string AxisTitle(byte m_AxisNo)
        {

            string returnValue = default(string);
            try
            {
                if (Operators.ConditionalCompareObjectGreater(NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.ActiveSheet, null, "ChartObjects", new object[0], null, null, null), null, "Count", new object[0], null, null, null), 0, false))
                {
                    var chart = (Microsoft.Office.Interop.Excel.Chart)NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.ActiveSheet, null, "ChartObjects", new object[]{
                    1
                }, null, null, null), null, "Chart", new object[0], null, null, null);
                    var axis = (Microsoft.Office.Interop.Excel.Axis)chart.Axes(m_AxisNo, XlAxisGroup.xlPrimary);
                    returnValue = axis.AxisTitle.Text;
                }
            }
            catch (Exception ex)
            {
                returnValue = default(string);
            }

            return returnValue;
        }

        /// <summary>
        /// Returns the title text of the first embedded chart, or null when the sheet has none.
        /// Reading ChartTitle on a chart without a title throws, and here the exception goes to the
        /// caller instead of becoming null.
        /// </summary>
        public string ChartTitle()
        {

            string returnValue = default(string);
            try
            {
                if (Operators.ConditionalCompareObjectGreater(NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.ActiveSheet, null, "ChartObjects", new object[0], null, null, null), null, "Count", new object[0], null, null, null), 0, false))
                {
                    var chart = (Microsoft.Office.Interop.Excel.Chart)NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.ActiveSheet, null, "ChartObjects", new object[]{
                    1
                }, null, null, null), null, "Chart", new object[0], null, null, null);
                    returnValue = chart.ChartTitle.Text;
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }


            return returnValue;
        }

        /// <summary>
        /// Returns the numeric ScaleType of the chosen primary axis of the first embedded chart.
        /// Any failure returns 0.
        /// </summary>
        public int AxisScaleType(byte m_AxisNo)
        {
            int returnValue = default(int);
            try
            {
                if (Operators.ConditionalCompareObjectGreater(NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.ActiveSheet, null, "ChartObjects", new object[0], null, null, null), null, "Count", new object[0], null, null, null), 0, false))
                {
                    var chart = (Microsoft.Office.Interop.Excel.Chart)NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.ActiveSheet, null, "ChartObjects", new object[]{
                    1
                }, null, null, null), null, "Chart", new object[0], null, null, null);
                    var axis = (Microsoft.Office.Interop.Excel.Axis)chart.Axes(m_AxisNo, XlAxisGroup.xlPrimary);
                    returnValue = (int)axis.ScaleType;
                }
            }
            catch (Exception ex)
            {
                returnValue = default(int);
            }

            return returnValue;
        }

        public bool AxisIsAscending(byte m_AxisNo)
        {
            bool returnValue = default(bool);
            try
            {

                if (Operators.ConditionalCompareObjectGreater(NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.ActiveSheet, null, "ChartObjects", new object[0], null, null, null), null, "Count", new object[0], null, null, null), 0, false))
                {
                    var chart = (Microsoft.Office.Interop.Excel.Chart)NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.ActiveSheet, null, "ChartObjects", new object[]{
                    1
                }, null, null, null), null, "Chart", new object[0], null, null, null);
                    var axis = (Microsoft.Office.Interop.Excel.Axis)chart.Axes(m_AxisNo, XlAxisGroup.xlPrimary);
                    // The result is the negation of ReversePlotOrder. An axis plotted in reverse
                    // returns false, and a normal axis returns true.
                    returnValue = Conversions.ToBoolean(Interaction.IIf(!axis.ReversePlotOrder, true, false));
                }
            }
            catch (Exception ex)
            {
                returnValue = default(bool);
            }


            return returnValue;
        }

        /// <summary>
        /// Returns MaximumScale of the chosen primary axis. An axis that rejects the property, or a
        /// sheet without embedded charts, returns 0.
        /// </summary>
        public double AxisMaximum(byte m_AxisNo)
        {
            double functionReturnValue = default(double);
            try
            {
                if (Operators.ConditionalCompareObjectGreater(NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.ActiveSheet, null, "ChartObjects", new object[0], null, null, null), null, "Count", new object[0], null, null, null), 0, false))
                {
                    var chart = (Microsoft.Office.Interop.Excel.Chart)NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.ActiveSheet, null, "ChartObjects", new object[]{
                    1
                }, null, null, null), null, "Chart", new object[0], null, null, null);
                    var axis = (Microsoft.Office.Interop.Excel.Axis)chart.Axes(m_AxisNo, XlAxisGroup.xlPrimary);
                    functionReturnValue = axis.MaximumScale;
                }
            }
            catch (Exception ex)
            {
                functionReturnValue = default(double);
            }
            return functionReturnValue;
        }

        /// <summary>
        /// Reads MinimumScale the same way AxisMaximum reads MaximumScale, with 0 for a missing
        /// chart or any failure.
        /// </summary>
        public double AxisMinimum(byte m_AxisNo)
        {
            double functionReturnValue = default(double);
            try
            {
                if (Operators.ConditionalCompareObjectGreater(NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.ActiveSheet, null, "ChartObjects", new object[0], null, null, null), null, "Count", new object[0], null, null, null), 0, false))
                {
                    var chart = (Microsoft.Office.Interop.Excel.Chart)NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.ActiveSheet, null, "ChartObjects", new object[]{
                    1
                }, null, null, null), null, "Chart", new object[0], null, null, null);
                    var axis = (Microsoft.Office.Interop.Excel.Axis)chart.Axes(m_AxisNo, XlAxisGroup.xlPrimary);
                    functionReturnValue = axis.MinimumScale;
                }
            }
            catch (Exception ex)
            {
                functionReturnValue = default(double);
            }
            return functionReturnValue;
        }

        /// <summary>
        /// MajorUnit is the spacing between major tick marks. Any failure returns 0.
        /// </summary>
        public double AxisMajorInterval(byte m_AxisNo)
        {
            double returnValue = default(double);
            try
            {
                if (Operators.ConditionalCompareObjectGreater(NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.ActiveSheet, null, "ChartObjects", new object[0], null, null, null), null, "Count", new object[0], null, null, null), 0, false))
                {
                    var chart = (Microsoft.Office.Interop.Excel.Chart)NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.ActiveSheet, null, "ChartObjects", new object[]{
                    1
                }, null, null, null), null, "Chart", new object[0], null, null, null);
                    var axis = (Microsoft.Office.Interop.Excel.Axis)chart.Axes(m_AxisNo, XlAxisGroup.xlPrimary);
                    returnValue = axis.MajorUnit;
                }
            }
            catch (Exception ex)
            {
                returnValue = default(double);
            }
            return returnValue;
        }

        /// <summary>
        /// MinorUnit of the chosen axis, read in the same way as AxisMajorInterval.
        /// </summary>
        public double AxisMinorInterval(byte m_AxisNo)
        {
            double returnValue = default(double);
            try
            {
                if (Operators.ConditionalCompareObjectGreater(NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.ActiveSheet, null, "ChartObjects", new object[0], null, null, null), null, "Count", new object[0], null, null, null), 0, false))
                {
                    var chart = (Microsoft.Office.Interop.Excel.Chart)NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.ActiveSheet, null, "ChartObjects", new object[]{
                    1
                }, null, null, null), null, "Chart", new object[0], null, null, null);
                    var axis = (Microsoft.Office.Interop.Excel.Axis)chart.Axes(m_AxisNo, XlAxisGroup.xlPrimary);
                    returnValue = axis.MinorUnit;
                }
            }
            catch (Exception ex)
            {
                returnValue = default(double);
            }
            return returnValue;
        }

        /// <summary>
        /// Counts the series in the first embedded chart. The count is narrowed to byte, so more
        /// than 255 series overflows and returns 0.
        /// </summary>
        public byte TotalSeries()
        {
            byte functionReturnValue = default(byte);
            try
            {
                if (Operators.ConditionalCompareObjectGreater(NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.ActiveSheet, null, "ChartObjects", new object[0], null, null, null), null, "Count", new object[0], null, null, null), 0, false))
                {
                    var chart = (Microsoft.Office.Interop.Excel.Chart)NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.ActiveSheet, null, "ChartObjects", new object[]{
                    1
                }, null, null, null), null, "Chart", new object[0], null, null, null);
                    // Passing Missing.Value as the index returns the whole SeriesCollection
                    // instead of a single series.
                    var seriesCollection = (Microsoft.Office.Interop.Excel.SeriesCollection)chart.SeriesCollection(RuntimeHelpers.GetObjectValue(Missing.Value));
                    functionReturnValue = Conversions.ToByte(seriesCollection.Count);
                }
            }
            catch (Exception ex)
            {

                functionReturnValue = default(byte);
            }

            return functionReturnValue;
        }

        /// <summary>
        /// The non-short-circuit &amp; and | mean all comparisons run, and ActiveCell.Formula is
        /// read three times. A constant "xsum" with m_Formula "sum" matches at character 2 but
        /// fails because its first character is neither "=" nor "+".
        /// </summary>
        public bool IsFormula(string m_Formula)
        {
            bool functionReturnValue= default;
            try
            {
                // This is true when the formula text from the second character starts with
                // m_Formula, ignoring case, and the formula also begins with "=" or "+".
                // With m_Formula "sum" and the formula "=SUM(A1)", characters 2 to 4 are "SUM",
                // which matches.
                if (Operators.CompareString(Strings.LCase(Strings.Mid(Conversions.ToString(modDeclarations.interop_MSExcel.ActiveCell.Formula), 2, Strings.Len(m_Formula))), Strings.LCase(m_Formula), false) == 0 & (Operators.CompareString(Strings.Mid(Conversions.ToString(modDeclarations.interop_MSExcel.ActiveCell.Formula), 1, 1), "=", false) == 0 | Operators.CompareString(Strings.Mid(Conversions.ToString(modDeclarations.interop_MSExcel.ActiveCell.Formula), 1, 1), "+", false) == 0))
                {
                    functionReturnValue = true;
                }
                else
                {
                    functionReturnValue = false;
                }
            }
            catch (Exception ex)
            {

                functionReturnValue = default(bool);
            }
            return functionReturnValue;
        }

        public bool IsStrikeThrough()
        {

            bool returnValue;
            try
            {

                // Reads the active cell's Strikethrough flag as a Boolean, with false on failure.
                returnValue = Conversions.ToBoolean(modDeclarations.interop_MSExcel.ActiveCell.Font.Strikethrough);
            }
            catch (Exception ex)
            {
                returnValue = default(bool);
            }

            return returnValue;
        }
        /// <summary>
        /// Application.Rows refers to the rows of the active sheet. Font.ColorIndex of a whole row
        /// is read late-bound, and if the row's value cannot convert to short, the method returns
        /// 0.
        /// </summary>
        public short RowForeColor(short rowid)
        {
            short functionReturnValue;
            try
            {
                functionReturnValue = Conversions.ToShort(NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.Rows[rowid], null, "Font", new object[0], null, null, null), null, "ColorIndex", new object[0], null, null, null));
            }
            catch (Exception ex)
            {
                functionReturnValue = default(short);
            }
            return functionReturnValue;
        }

        public short RowBackColor(short rowid)
        {
            short functionReturnValue;
            try
            {
                // The colour index is fetched twice. The first read, turned into a string, goes to
                // modDeclarations.IsDBNull, and a true result gives 0. IIf evaluates both
                // branches, so the second late-bound read happens in every case.
                functionReturnValue = Conversions.ToShort(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.Rows[rowid], null, "Interior", new object[0], null, null, null), null, "ColorIndex", new object[0], null, null, null))), 0, NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.Rows[rowid], null, "Interior", new object[0], null, null, null), null, "ColorIndex", new object[0], null, null, null)));
            }
            catch (Exception ex)
            {
                functionReturnValue = default(short);
            }
            return functionReturnValue;
        }

        public bool Rowbold(short rowid)
        {
            bool functionReturnValue;
            try
            {
                // Reads Font.Bold for the whole row through late binding. A value that does not
                // convert to Boolean ends as false.
                functionReturnValue = Conversions.ToBoolean(NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.Rows[rowid], null, "Font", new object[0], null, null, null), null, "Bold", new object[0], null, null, null));
            }
            catch (Exception ex)
            {
                functionReturnValue = default(bool);
            }
            return functionReturnValue;
        }

        public bool Rowitalic(short rowid)
        {
            bool functionReturnValue;
            try
            {
                // Reads the whole row's Font.Italic in the same way Rowbold reads Bold.
                functionReturnValue = Conversions.ToBoolean(NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.Rows[rowid], null, "Font", new object[0], null, null, null), null, "Italic", new object[0], null, null, null));
            }
            catch (Exception ex)
            {
                functionReturnValue = default(bool);
            }
            return functionReturnValue;
        }

        /// <summary>
        /// The argument is "first,second" cell text, such as "A1,C3", which becomes
        /// Range("A1","C3") on the active sheet. When modDeclarations.IsDBNull accepts the pattern
        /// text, 0 is returned. Otherwise the pattern value is returned, and a malformed argument
        /// also gives 0.
        /// </summary>
        public int CellPattern(string rowid)
        {

            int returnValue;
            try
            {

                object fileName = Strings.Split(rowid, ",", -1, CompareMethod.Binary);
                object secondCell;
                object firstCell;
                firstCell = RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(fileName, new object[]{
                0
            }, null));
                secondCell = RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(fileName, new object[]{
                1
            }, null));
                returnValue = Conversions.ToInteger(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(modDeclarations.interop_MSExcel.get_Range(RuntimeHelpers.GetObjectValue(firstCell), RuntimeHelpers.GetObjectValue(secondCell)).Interior.Pattern)), 0, modDeclarations.interop_MSExcel.get_Range(RuntimeHelpers.GetObjectValue(firstCell), RuntimeHelpers.GetObjectValue(secondCell)).Interior.Pattern));
            }
            catch (Exception ex)
            {

                returnValue = default(int);
            }

            return returnValue;
        }

        public string RowFont(short rowid)
        {

            string returnValue;
            try
            {

                // The same IsDBNull test as in RowBackColor is applied to the row's font name, and
                // an empty string is returned when it matches. Any failure returns null instead.
                returnValue = Conversions.ToString(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.Rows[rowid], null, "Font", new object[0], null, null, null), null, "Name", new object[0], null, null, null))), "", NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.Rows[rowid], null, "Font", new object[0], null, null, null), null, "Name", new object[0], null, null, null)));
            }
            catch (Exception ex)
            {

                returnValue = default(string);
            }

            return returnValue;
        }

        public short RowSize(short rowid)
        {

            short returnValue;
            try
            {
                // The row's font size is narrowed to short with rounding to even, so 10.5 becomes
                // 10. A failure returns 0.
                returnValue = Conversions.ToShort(NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.Rows[rowid], null, "Font", new object[0], null, null, null), null, "Size", new object[0], null, null, null));
            }
            catch (Exception ex)
            {
                returnValue = default(short);
            }

            return returnValue;
        }

        public int Rowdoubleunderline(short rowid)
        {
            int functionReturnValue;
            try
            {
                // Returns the row's Underline value, whatever the underline style is. It does not
                // test for a particular style.
                functionReturnValue = Conversions.ToInteger(NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.Rows[rowid], null, "Font", new object[0], null, null, null), null, "Underline", new object[0], null, null, null));
            }
            catch (Exception ex)
            {
                functionReturnValue = default(int);
            }
            return functionReturnValue;
        }

        /// <summary>
        /// Takes the same "first,second" form as CellPattern and returns the range's full
        /// NumberFormat without splitting it on ".".
        /// </summary>
        public string Rangenumberformat(string rowid)
        {

            string returnValue;
            try
            {
                object fileName = Strings.Split(rowid, ",", -1, CompareMethod.Binary);
                object secondCell;
                object firstCell;
                firstCell = RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(fileName, new object[]{
                0
            }, null));
                secondCell = RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(fileName, new object[]{
                1
            }, null));
                returnValue = Conversions.ToString(modDeclarations.interop_MSExcel.get_Range(RuntimeHelpers.GetObjectValue(firstCell), RuntimeHelpers.GetObjectValue(secondCell)).NumberFormat);
            }
            catch (Exception ex)
            {

                returnValue = default(string);
            }

            return returnValue;
        }

        public object Rowheightsheet()
        {

            object returnValue;
            try
            {
                // Reads RowHeight for all rows of the active sheet. When modDeclarations.IsDBNull
                // matches the text, an empty string is returned. Otherwise the height object is
                // returned, so callers receive either a string or a number.
                returnValue = RuntimeHelpers.GetObjectValue(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(modDeclarations.interop_MSExcel.Rows.RowHeight)), "", modDeclarations.interop_MSExcel.Rows.RowHeight));
            }
            catch (Exception ex)
            {
                returnValue = default(string);
            }

            return returnValue;
        }

        /// <summary>
        /// The argument packs "firstCell,secondCell,operator,formula1,formula2". Only the first
        /// FormatCondition of the range is examined. When it matches, the method returns that
        /// condition's font ColorIndex as text. Otherwise it returns null, as it does when there
        /// are fewer than five parts or the range has no conditions.
        /// </summary>
        public string conditionalFormat(string m_Row)
        {

            string returnValue = default(string);
            try
            {
                object fileName = Strings.Split(m_Row, ",", -1, CompareMethod.Binary);
                object conditionType;
                object formula2;
                object formula1;
                object operatorValue;
                object secondCell;
                object firstCell;
                firstCell = RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(fileName, new object[]{0}, null));
                secondCell = RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(fileName, new object[]{1}, null));
                operatorValue = RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(fileName, new object[]{2}, null));
                formula1 = RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(fileName, new object[]{3}, null));
                formula2 = RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(fileName, new object[]{4}, null));
                // The Type of FormatConditions(1) decides the branch. A value of 1 compares the
                // condition's details, a value of 2 returns its colour directly, and any other
                // value leaves the result null.
                conditionType = RuntimeHelpers.GetObjectValue(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.get_Range(RuntimeHelpers.GetObjectValue(firstCell), RuntimeHelpers.GetObjectValue(secondCell)).FormatConditions[1], null, "Type", new object[0], null, null, null));
                if (Operators.ConditionalCompareObjectEqual(conditionType, 1, false))
                {
                    // The operator text is compared with a number under VB rules, so "1" converts
                    // to 1 and matches. Only operator 1 also requires Formula2 to match.
                    if (Operators.ConditionalCompareObjectEqual(operatorValue, 1, false))
                    {
                        object cfc;
                        cfc = modDeclarations.interop_MSExcel.get_Range(RuntimeHelpers.GetObjectValue(firstCell), RuntimeHelpers.GetObjectValue(secondCell)).FormatConditions[1];
                        // Operator, Formula1 and Formula2 all have to equal the expected parts.
                        // Formula1 usually comes back with a leading "=", such as "=10", so the
                        // caller's parts have to use that form.
                        if (Conversions.ToBoolean(Operators.AndObject(Operators.AndObject(Operators.CompareObjectEqual(NewLateBinding.LateGet(cfc, null, "Operator", new object[0], null, null, null), operatorValue, false), Operators.CompareObjectEqual(NewLateBinding.LateGet(cfc, null, "Formula1", new object[0], null, null, null), formula1, false)), Operators.CompareObjectEqual(NewLateBinding.LateGet(cfc, null, "Formula2", new object[0], null, null, null), formula2, false))))
                            returnValue = Conversions.ToString(NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.get_Range(RuntimeHelpers.GetObjectValue(firstCell), RuntimeHelpers.GetObjectValue(secondCell)).FormatConditions[1], null, "Font", new object[0], null, null, null), null, "ColorIndex", new object[0], null, null, null));
                        cfc = null;
                    }
                    else
                    {
                        object cfc;
                        cfc = modDeclarations.interop_MSExcel.get_Range(RuntimeHelpers.GetObjectValue(firstCell), RuntimeHelpers.GetObjectValue(secondCell)).FormatConditions[1];
                        if (Conversions.ToBoolean(Operators.AndObject(Operators.CompareObjectEqual(NewLateBinding.LateGet(cfc, null, "Operator", new object[0], null, null, null), operatorValue, false), Operators.CompareObjectEqual(NewLateBinding.LateGet(cfc, null, "Formula1", new object[0], null, null, null), formula1, false))))
                            returnValue = Conversions.ToString(NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.get_Range(RuntimeHelpers.GetObjectValue(firstCell), RuntimeHelpers.GetObjectValue(secondCell)).FormatConditions[1], null, "Font", new object[0], null, null, null), null, "ColorIndex", new object[0], null, null, null));
                        cfc = null;
                    }
                }
                else if (Operators.ConditionalCompareObjectEqual(conditionType, 2, false))
                {
                    // A type 2 condition returns its font colour without comparing operator or
                    // formulas, but the argument still has to contain five parts, or the index
                    // lookups throw first.
                    returnValue = Conversions.ToString(NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.get_Range(RuntimeHelpers.GetObjectValue(firstCell), RuntimeHelpers.GetObjectValue(secondCell)).FormatConditions[1], null, "Font", new object[0], null, null, null), null, "ColorIndex", new object[0], null, null, null));
                }
            }
            catch (Exception ex)
            {
                returnValue = default(string);
            }

            return returnValue;
        }

        /// <summary>
        /// Takes "first,second" cells and reads HasFormula for that range. Only a range that Excel
        /// reports as entirely made of formulas gives true. Any value that does not convert to
        /// Boolean, or a malformed argument, gives false.
        /// </summary>
        public bool ifrange(string range)
        {
            bool returnValue;
            try
            {
                object fileName = Strings.Split(range, ",", -1, CompareMethod.Binary);
                object secondCell;
                object firstCell;
                firstCell = RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(fileName, new object[]{
                0
            }, null));
                secondCell = RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(fileName, new object[]{
                1
            }, null));
                returnValue = Conversions.ToBoolean(modDeclarations.interop_MSExcel.get_Range(RuntimeHelpers.GetObjectValue(firstCell), RuntimeHelpers.GetObjectValue(secondCell)).HasFormula);
            }
            catch (Exception ex)
            {

                returnValue = default(bool);
            }

            return returnValue;
        }

        public bool WorkBook()
        {
            bool returnValue;
            try
            {

                // True when this Excel instance has more than one workbook open, for example after
                // the user creates or opens a second one.
                returnValue = Conversions.ToBoolean(Interaction.IIf(modDeclarations.interop_MSExcel.Workbooks.Count > 1, true, false));
            }
            catch (Exception ex)
            {

                returnValue = default(bool);
            }

            return returnValue;
        }

        public string WorkBookName()
        {

            string returnValue = default(string);
            try
            {
                // Workbooks is indexed from 1, so this returns the name of the second workbook,
                // but only when at least two are open. Otherwise the result is null.
                if (modDeclarations.interop_MSExcel.Workbooks.Count > 1)
                    returnValue = modDeclarations.interop_MSExcel.Workbooks[2].Name;
            }
            catch (Exception ex)
            {
                returnValue = default(string);
            }

            return returnValue;
        }

        public string NewWorksheetName()
        {

            string returnValue = default(string);
            try
            {
                // The Worksheets count covers the active workbook. The active sheet's name is
                // returned only when that workbook has more than one worksheet, and null
                // otherwise.
                if (modDeclarations.interop_MSExcel.Worksheets.Count > 1)
                    returnValue = Conversions.ToString(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.ActiveSheet, null, "Name", new object[0], null, null, null));
            }
            catch (Exception ex)
            {
                returnValue = default(string);
            }

            return returnValue;
        }

        public object SheetRename()
        {

            object returnValue;
            try
            {


                // Returns the active sheet's name with no count check, as a late-bound object. A
                // failure returns null.
                returnValue = RuntimeHelpers.GetObjectValue(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.ActiveSheet, null, "Name", new object[0], null, null, null));
            }
            catch (Exception ex)
            {
                returnValue = default(object);
            }


            return returnValue;
        }

        public int HorizontalAlignrange(string rowid)
        {

            int returnValue;
            try
            {
                object fileName = Strings.Split(rowid, ",", -1, CompareMethod.Binary);
                object secondCell;
                object firstCell;
                firstCell = RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(fileName, new object[]{
                0
            }, null));
                secondCell = RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(fileName, new object[]{
                1
            }, null));
                // When IsDBNull accepts the range's alignment text, the value 500 is returned.
                // Errors return 0, so callers can tell that case apart from a failed call.
                returnValue = Conversions.ToInteger(Interaction.IIf(modDeclarations.IsDBNull(Conversions.ToString(modDeclarations.interop_MSExcel.get_Range(RuntimeHelpers.GetObjectValue(firstCell), RuntimeHelpers.GetObjectValue(secondCell)).HorizontalAlignment)), 500, modDeclarations.interop_MSExcel.get_Range(RuntimeHelpers.GetObjectValue(firstCell), RuntimeHelpers.GetObjectValue(secondCell)).HorizontalAlignment));
            }
            catch (Exception ex)
            {

                returnValue = default(int);
            }

            return returnValue;
        }

        public int VerticalAlignrange(string rowid)
        {

            int returnValue;
            try
            {
                object fileName = Strings.Split(rowid, ",", -1, CompareMethod.Binary);
                object secondCell;
                object firstCell;
                firstCell = RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(fileName, new object[]{
                0
            }, null));
                secondCell = RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(fileName, new object[]{
                1
            }, null));
                // Unlike HorizontalAlignrange there is no IsDBNull check. A value that cannot
                // convert to an integer falls into the catch and returns 0.
                returnValue = Conversions.ToInteger(modDeclarations.interop_MSExcel.get_Range(RuntimeHelpers.GetObjectValue(firstCell), RuntimeHelpers.GetObjectValue(secondCell)).VerticalAlignment);
            }
            catch (Exception ex)
            {

                returnValue = default(int);
            }

            return returnValue;
        }

        public bool IsChart()
        {
            bool returnValue;
            try
            {

                // True when the active sheet has at least one embedded chart. A failure returns
                // false.
                returnValue = Conversions.ToBoolean(Interaction.IIf(Operators.ConditionalCompareObjectGreater(NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.ActiveSheet, null, "ChartObjects", new object[0], null, null, null), null, "Count", new object[0], null, null, null), 0, false), true, false));
            }
            catch (Exception ex)
            {
                returnValue = default(bool);
            }

            return returnValue;
        }

        /// <summary>
        /// Calls ActiveSheet.range(a).Select through late binding, where a is an address such as
        /// "B2:D4". The Boolean result of Select is returned, and a bad address gives false.
        /// Late-bound member names are matched without regard to case, so "range" resolves to
        /// Range.
        /// </summary>
        public bool SelectedCellRange(string a)
        {
            bool returnValue = default;
            try
            {
                object activeSheet = modDeclarations.interop_MSExcel.ActiveSheet;
                var argsa = new object[] { a };
                var Copy = new bool[] { true };
                object range = NewLateBinding.LateGet(activeSheet, null, "range", argsa, null, null, Copy);
                // This is the same copy-back pattern as in IsRowHidden. The possibly changed
                // argument is written back into a.
                if (Copy[0])
                    a = (string)Conversions.ChangeType(RuntimeHelpers.GetObjectValue(argsa[0]), typeof(string));
                returnValue = Conversions.ToBoolean(NewLateBinding.LateGet(range, null, "Select", new object[0], null, null, null));
            }
            catch (Exception ex)
            {
            }
            return returnValue;
        }

        public short GetCellOrientation()
        {
            short returnValue;
            try
            {


                // Returns the text orientation of the active cell as a short. A failure returns 0.
                returnValue = Conversions.ToShort(modDeclarations.interop_MSExcel.ActiveCell.Orientation);
            }
            catch (Exception ex)
            {
                returnValue = default(short);
            }

            return returnValue;
        }

        public string CellDateFormat()
        {

            string returnValue;


            try
            {

                // Returns the active cell's complete NumberFormat string. CellFormat returns only
                // the part before the first dot.
                returnValue = Conversions.ToString(modDeclarations.interop_MSExcel.ActiveCell.NumberFormat);
            }
            catch (Exception ex)
            {
                returnValue = default(string);
            }

            return returnValue;
        }

        public byte FormatPaint()
        {

            byte returnValue;
            try
            {
                // CutCopyMode converts to 0 when nothing is on the copy or cut clipboard. Any copy
                // or cut in progress makes the result 1.
                returnValue = Conversions.ToByte(Interaction.IIf(Conversions.ToInteger(modDeclarations.interop_MSExcel.CutCopyMode) != 0, 1, 0));
            }
            catch (Exception ex)
            {
                returnValue = default(byte);
            }

            return returnValue;
        }

        public string CenterHeader()
        {
            string functionReturnValue;
            try
            {
                var sheet = (Microsoft.Office.Interop.Excel.Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                // Returns the centre header text from the page setup, and an empty header gives an
                // empty string. A failure returns null.
                functionReturnValue = sheet.PageSetup.CenterHeader;
            }
            catch (Exception ex)
            {
                functionReturnValue = default(String);
            }
            return functionReturnValue;
        }

        public string CenterFooter()
        {
            string functionReturnValue;
            try
            {
                var sheet = (Microsoft.Office.Interop.Excel.Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                // Returns the centre footer text in the same way CenterHeader returns the header.
                functionReturnValue = sheet.PageSetup.CenterFooter;
            }
            catch (Exception ex)
            {

                functionReturnValue = default(String);
            }
            return functionReturnValue;
        }

        public double FooterMargin()
        {
            double functionReturnValue;
            try
            {
                var sheet = (Microsoft.Office.Interop.Excel.Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                // Page-setup margins are in points. Dividing by 72 gives inches, rounded to two
                // places, so 36 points gives 0.5 and 21.6 gives 0.3.
                functionReturnValue = Math.Round(sheet.PageSetup.FooterMargin / 72.0, 2);
            }
            catch (Exception ex)
            {
                functionReturnValue = default(double);
            }
            return functionReturnValue;
        }

        public double HeaderMargin()
        {
            double functionReturnValue;
            try
            {
                var sheet = (Microsoft.Office.Interop.Excel.Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                // Converts the header margin from points to inches in the same way as
                // FooterMargin: 54 points gives 0.75.
                functionReturnValue = Math.Round(sheet.PageSetup.HeaderMargin / 72.0, 2);
            }
            catch (Exception ex)
            {
                functionReturnValue = default(double);
            }
            return functionReturnValue;
        }

        public double PagesWide()
        {
            double functionReturnValue;
            try
            {
                var sheet = (Microsoft.Office.Interop.Excel.Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                // FitToPagesWide is converted with VB rules. When it holds False instead of a
                // count, it becomes 0.
                functionReturnValue = Conversions.ToDouble(sheet.PageSetup.FitToPagesWide);
            }
            catch (Exception ex)
            {
                functionReturnValue = default(double);
            }
            return functionReturnValue;
        }

        public double PagesTall()
        {
            double functionReturnValue;
            try
            {
                var sheet = (Microsoft.Office.Interop.Excel.Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                // FitToPagesTall is converted in the same way as FitToPagesWide, with a failure
                // giving 0.
                functionReturnValue = Conversions.ToDouble(sheet.PageSetup.FitToPagesTall);
            }
            catch (Exception ex)
            {
                functionReturnValue = default(double);
            }
            return functionReturnValue;
        }

        public string PrintTitle()
        {
            string functionReturnValue;
            try
            {
                var sheet = (Microsoft.Office.Interop.Excel.Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                // PrintTitleRows is returned as Excel reports it, an absolute row reference such
                // as "$1:$1". A failure returns null.
                functionReturnValue = sheet.PageSetup.PrintTitleRows;
            }
            catch (Exception ex)
            {

                functionReturnValue = default(String);
            }
            return functionReturnValue;
        }


        /// <summary>
        /// The attribute stops the JIT from inlining or optimizing this method.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining | MethodImplOptions.NoOptimization)]
        public string FolderPath()
        {

            string returnValue = default(string);
            try
            {
                Workbook activeWorkbook = (Microsoft.Office.Interop.Excel.Workbook)modDeclarations.interop_MSExcel.ActiveWorkbook;
                // The full path is built as Path, a backslash and Name. An unsaved workbook has an
                // empty Path, which gives a value such as "\Book2".
                returnValue = activeWorkbook.Path + "\\" + activeWorkbook.Name;

                // When more than one workbook is open, the active workbook is closed and its file
                // on disk is deleted. The path built above is still returned. Close with no
                // SaveChanges argument can prompt the user when the workbook has unsaved edits.
                if (modDeclarations.interop_MSExcel.Workbooks.Count != 1)
                {


                    activeWorkbook.Close(RuntimeHelpers.GetObjectValue(Missing.Value), RuntimeHelpers.GetObjectValue(Missing.Value), RuntimeHelpers.GetObjectValue(Missing.Value));
                    // FileSystem.Kill deletes the file at the built path. If the deletion fails,
                    // the exception is swallowed and the path is returned anyway.
                    FileSystem.Kill(returnValue);
                }
            }
            catch (Exception ex)
            {
            }
            return returnValue;
        }

        public string ColumnWidth1()
        {

            string returnValue = default(string);
            try
            {

                returnValue = Conversions.ToString(modDeclarations.interop_MSExcel.ActiveCell.ColumnWidth);
                // Widths of at least 11.43 give "1" and narrower widths give "0". For example,
                // 8.43 gives "0" and 12 gives "1". If reading or converting fails, the result
                // stays null.
                if (Conversions.ToDouble(returnValue) >= 11.43)
                {
                    returnValue = Conversions.ToString(1);
                }
                else
                {
                    returnValue = Conversions.ToString(0);
                }
            }
            catch (Exception ex)
            {
            }

            return returnValue;
        }

        /// <summary>
        /// Takes "row,column" in the same form as MoveTo. It activates that cell and returns the
        /// Address of the cell's first hyperlink. A cell without a hyperlink, or a malformed
        /// argument, returns an empty string. SubAddress is not read here, unlike in
        /// IsHyperLinkSetToOtherSheet.
        /// </summary>
        public string HyperLinkText(string m_row, byte m_column = 0)
        {
            string functionReturnValue;
            try
            {
                object fileName = Strings.Split(m_row, ",", -1, CompareMethod.Binary);
                m_row = Conversions.ToString(NewLateBinding.LateIndexGet(fileName, new object[] { 0 }, null));
                m_column = Conversions.ToByte(NewLateBinding.LateIndexGet(fileName, new object[] { 1 }, null));
                var sheet = (Microsoft.Office.Interop.Excel.Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                var range = (Microsoft.Office.Interop.Excel.Range)sheet.Cells[m_row, m_column];
                range.Activate();
                functionReturnValue = range.Hyperlinks[1].Address;
            }
            catch (Exception ex)
            {
                functionReturnValue = string.Empty;
            }
            return functionReturnValue;
        }

        /// <summary>
        /// Uses the same two-way lookup as ChartType: the first embedded chart, or otherwise
        /// ActiveChart. Failures go to the caller.
        /// </summary>
        public int ChartStyle()
        {

            int returnValue;
            try
            {
                if (Operators.ConditionalCompareObjectGreater(NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.ActiveSheet, null, "ChartObjects", new object[0], null, null, null), null, "Count", new object[0], null, null, null), 0, false))
                {
                    var chart = (Microsoft.Office.Interop.Excel.Chart)NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.ActiveSheet, null, "ChartObjects", new object[]{
                    1
                }, null, null, null), null, "Chart", new object[0], null, null, null);
                    returnValue = Conversions.ToInteger(chart.ChartStyle);
                }
                else
                {
                    returnValue = Conversions.ToInteger(modDeclarations.interop_MSExcel.ActiveChart.ChartStyle);
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }


            return returnValue;
        }

        /// <summary>
        /// Reads the legend position as LegendPlacement does, but falls back to ActiveChart and
        /// lets exceptions reach the caller.
        /// </summary>
        public int ChartLegend()
        {

            int returnValue;
            try
            {
                if (Operators.ConditionalCompareObjectGreater(NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.ActiveSheet, null, "ChartObjects", new object[0], null, null, null), null, "Count", new object[0], null, null, null), 0, false))
                {
                    var chart = (Microsoft.Office.Interop.Excel.Chart)NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.ActiveSheet, null, "ChartObjects", new object[]{
                    1
                }, null, null, null), null, "Chart", new object[0], null, null, null);
                    returnValue = (int)chart.Legend.Position;
                }
                else
                {
                    returnValue = (int)modDeclarations.interop_MSExcel.ActiveChart.Legend.Position;
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }


            return returnValue;
        }

        public int SheetTabColor()
        {
            int functionReturnValue = 0;
            try
            {
                var sheet = (Microsoft.Office.Interop.Excel.Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                // The tab colour is converted to an integer under VB rules. Any failure is
                // rethrown.
                functionReturnValue = Conversions.ToInteger(sheet.Tab.Color);
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return functionReturnValue;
        }

        public bool PrintPreview()
        {
            bool functionReturnValue = false;
            Worksheet sheet;
            {

                try
                {
                    sheet = (Microsoft.Office.Interop.Excel.Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                    // Calls PrintPreview on the active sheet through late binding and converts
                    // whatever comes back to Boolean. The result stays false if the call or the
                    // conversion fails.
                    functionReturnValue = Conversions.ToBoolean(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.ActiveSheet, null, "printpreview", new object[0], null, null, null));
                }
                catch (Exception ex)
                {

                }
            }


            return functionReturnValue;
        }

        public byte PageOrientation()
        {

            byte returnValue;
            try
            {
                var sheet = (Microsoft.Office.Interop.Excel.Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                // The checked cast throws on an orientation value above 255, and the catch then
                // returns 0.
                returnValue = checked((byte)sheet.PageSetup.Orientation);
            }
            catch (Exception ex)
            {
                returnValue = default(byte);
            }

            return returnValue;
        }

        public string FreezePanes()
        {

            string returnValue;
            try
            {
                var sheet = (Microsoft.Office.Interop.Excel.Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                // The split column and split row are joined as text, so SplitColumn 1 and SplitRow
                // 2 give "12", and a window with no split gives "00".
                returnValue = Conversions.ToString(sheet.Application.ActiveWindow.SplitColumn) + Conversions.ToString(sheet.Application.ActiveWindow.SplitRow);
            }
            catch (Exception ex)
            {

                returnValue = default(String);
            }

            return returnValue;
        }

        public int PageBreakPreview()
        {

            int returnValue;
            try
            {
                var sheet = (Microsoft.Office.Interop.Excel.Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                // Returns the active window's View setting as an integer, and 0 on failure.
                returnValue = (int)sheet.Application.ActiveWindow.View;
            }
            catch (Exception ex)
            {

                returnValue = default(int);
            }

            return returnValue;
        }

        public int LeftMargin()
        {
            int functionReturnValue;
            try
            {
                var sheet = (Microsoft.Office.Interop.Excel.Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                // Unlike TopMargin, the left margin stays in points and is rounded to an integer.
                // Math.Round rounds halves to even, so 54.5 gives 54.
                functionReturnValue = Convert.ToInt32(Math.Round(sheet.PageSetup.LeftMargin));
            }
            catch (Exception ex)
            {
                functionReturnValue = default(int);
            }
            return functionReturnValue;
        }

        public short XLSZoom()
        {
            short functionReturnValue;
            try
            {
                // Returns the zoom setting of the active window, converted to short. A value that
                // cannot convert returns 0.
                functionReturnValue = Conversions.ToShort(modDeclarations.interop_MSExcel.ActiveWindow.Zoom);
            }
            catch (Exception ex)
            {
                functionReturnValue = default(short);
            }
            return functionReturnValue;
        }

        public string MoveWorksheetName()
        {
            // Sheets counts chart sheets as well as worksheets, so this returns the name of the
            // last sheet of either kind. There is no try block here, so errors reach the caller.
            int sheetCount = modDeclarations.interop_MSExcel.Sheets.Count;
            return Conversions.ToString(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.Sheets[sheetCount], null, "name", new object[0], null, null, null));
        }

        public bool WrapText()
        {
            // Reads WrapText of the active cell with no error handling.
            return Conversions.ToBoolean(modDeclarations.interop_MSExcel.ActiveCell.WrapText);
        }

        public bool HideColumn(string strColumn)
        {
            Range rg = default;
            var sheet = (Microsoft.Office.Interop.Excel.Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
            // strColumn is a column letter such as "C", or a span such as "C:D". The method only
            // reads whether the column is Hidden and changes nothing.
            rg = (Microsoft.Office.Interop.Excel.Range)sheet.Columns[strColumn, RuntimeHelpers.GetObjectValue(Missing.Value)];
            return Conversions.ToBoolean(rg.EntireColumn.Hidden);
        }

        public bool MergeCells(string strCells)
        {
            bool functionReturnValue;
            try
            {
                Range rg = default;
                var sheet = (Microsoft.Office.Interop.Excel.Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                // strCells is an address such as "A1:B2". The result is true only when the whole
                // range reports merged. Any value that does not convert to Boolean ends in the
                // catch as false.
                rg = sheet.Range[strCells, RuntimeHelpers.GetObjectValue(Missing.Value)];
                functionReturnValue = Conversions.ToBoolean(rg.MergeCells);
            }
            catch (Exception ex)
            {
                functionReturnValue = false;
            }
            return functionReturnValue;
        }

        public int CellIndent(string strCells)
        {

            int returnValue;
            try
            {

                Range rg = default;
                var sheet = (Microsoft.Office.Interop.Excel.Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                rg = sheet.Range[strCells, RuntimeHelpers.GetObjectValue(Missing.Value)];
                // Returns the IndentLevel of the addressed range. A bad address or a value that
                // does not convert gives 0.
                returnValue = Conversions.ToInteger(rg.IndentLevel);
            }
            catch (Exception ex)
            {
                returnValue = default(int);
            }

            return returnValue;
        }

        public string PrintArea()
        {
            var sheet = (Microsoft.Office.Interop.Excel.Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
            // Returns the print area text of the active sheet. There is no error handling, so
            // failures reach the caller.
            return sheet.PageSetup.PrintArea;
        }

        public bool PrintFile(string strFileName)
        {
            bool functionReturnValue;
            try
            {

                // The result records only whether the file existed in My Documents before the
                // delete.
                if (PracticalOES.My.MyProject.Computer.FileSystem.FileExists(PracticalOES.My.MyProject.Computer.FileSystem.SpecialDirectories.MyDocuments + "\\" + strFileName))
                {
                    functionReturnValue = true;
                }
                else
                {
                    functionReturnValue = false;
                }
                // The file is deleted permanently, without going to the Recycle Bin, whether or
                // not it existed. A missing file makes DeleteFile throw, and the catch returns
                // false, which matches the existence result anyway.
                PracticalOES.My.MyProject.Computer.FileSystem.DeleteFile(PracticalOES.My.MyProject.Computer.FileSystem.SpecialDirectories.MyDocuments + "\\" + strFileName, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently);
            }
            catch (Exception ex)
            {
                functionReturnValue = false;
            }
            return functionReturnValue;
        }

        public bool DisplayGridlines()
        {

            try
            {

                return modDeclarations.interop_MSExcel.ActiveWindow.DisplayGridlines;
            }
            catch (Exception ex)
            {
                // Errors reading the gridline flag are rethrown to the caller.
                throw ex;
            }

        }

        public bool IsSplitWorkSheet()
        {
            bool functionReturnValue;
            try
            {

                // True when the active window is split. A failure returns false.
                functionReturnValue = Conversions.ToBoolean(modDeclarations.interop_MSExcel.ActiveWindow.Split);
            }
            catch (Exception ex)
            {
                functionReturnValue = false;
            }
            return functionReturnValue;
        }

        public bool IsChartWorkSheet(int SheetNo)
        {
            bool functionReturnValue;
            try
            {
                // SheetNo is a 1-based sheet index. The sheet counts when it holds at least one
                // chart object. An index outside the workbook, or any other failure, returns
                // false.
                functionReturnValue = Conversions.ToBoolean(Interaction.IIf(Operators.ConditionalCompareObjectGreater(NewLateBinding.LateGet(NewLateBinding.LateGet(modDeclarations.interop_MSExcel.Sheets.get__Default(SheetNo), null, "chartObjects", new object[0], null, null, null), null, "Count", new object[0], null, null, null), 0, false), true, false));
            }
            catch (Exception ex)
            {
                functionReturnValue = false;
            }
            return functionReturnValue;
        }

        public int SheetsCount()
        {

            try
            {


                // The count includes chart sheets. Failures are rethrown.
                return modDeclarations.interop_MSExcel.Sheets.Count;
            }
            catch (Exception ex)
            {
                throw ex;
            }

        }

        public double TopMargin()
        {

            try
            {

                Worksheet objWorkSheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                // Converts the top margin from points to inches in the same way as FooterMargin
                // and HeaderMargin. Unlike those two methods, failures are rethrown.
                return Math.Round(objWorkSheet.PageSetup.TopMargin / 72.0, 2);
            }
            catch (Exception ex)
            {
                throw ex;
            }

        }

        public bool IsTextBold()
        {
            bool functionReturnValue;
            try
            {
                var sheet = (Microsoft.Office.Interop.Excel.Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                var excelRange = sheet.UsedRange;
                // Enumerable.Count visits every cell of the UsedRange without stopping early, and
                // counts cells whose Font.Bold equals True under VB comparison. On an empty sheet
                // the UsedRange is the single cell A1.
                int excelCellsCount = checked(Enumerable.Count(excelRange.Cells.Cast<Range>(), cell => Operators.ConditionalCompareObjectEqual(cell.Font.Bold, true, false)));
                if (excelCellsCount > 0)
                {
                    functionReturnValue = true;
                }
                else
                {
                    functionReturnValue = false;
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return functionReturnValue;
        }

        public bool IsTextBoxOutLineRemoved()
        {
            Worksheet sheet;
            try
            {
                sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                // Returns true at the first text box whose outline is not visible. If no such text
                // box exists, it returns false.
                foreach (Microsoft.Office.Interop.Excel.Shape shp in sheet.Shapes)
                {
                    if (shp.Type == Microsoft.Office.Core.MsoShapeType.msoTextBox)
                        if (shp.Line.Visible == Microsoft.Office.Core.MsoTriState.msoFalse)
                            return true;
                }
                return false;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }


        /// <summary>
        /// Walks columns 1 to excelColRange and, within each, rows 1 to excelRowRange, activating
        /// each cell. It stops at the first hyperlink that points to sheetName. The active cell is
        /// left on the match, or on the last cell scanned.
        /// </summary>
        public bool IsHyperLinkSetToOtherSheet(string sheetName)
        {
            bool functionReturnValue;
            try
            {
                var sheet = (Microsoft.Office.Interop.Excel.Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                functionReturnValue = false;

                int loopTo = modDeclarations.excelColRange;
                for (int j = 1; j <= loopTo; j++)
                {
                    int loopTo1 = modDeclarations.excelRowRange;
                    for (int i = 1; i <= loopTo1; i++)
                    {
                        var range = (Microsoft.Office.Interop.Excel.Range)sheet.Cells[i, j];
                        // Activating every cell in the grid moves the selection, so after this
                        // method the user's previous selection is lost.
                        range.Activate();
                        int hyplinkCount = range.Hyperlinks.Count;
                        if (hyplinkCount > 0)
                        {
                            // For a SubAddress of "'My Sheet'!A1", splitting on "!" gives "'My
                            // Sheet'", and trimming the quotes gives "My Sheet".
                            foreach (Microsoft.Office.Interop.Excel.Hyperlink hyper in range.Hyperlinks)
                            {
                                // The hyperlink Address, or the sheet part of its SubAddress,
                                // must equal sheetName exactly and case-sensitively.
                                if (Operators.CompareString(hyper.Address, sheetName, false) == 0 | Operators.CompareString(Strings.Split(hyper.SubAddress, "!", -1, CompareMethod.Binary)[0].Trim('\''), sheetName, false) == 0)
                                {
                                    functionReturnValue = true;
                                    return functionReturnValue;
                                }
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return functionReturnValue;
        }



        /// <summary>
        /// Counts an AutoShape only when its TextEffect has text and its PresetTextEffect value
        /// lies strictly between 29 and 50, that is from 30 to 49. Any matching shape sets the
        /// flag, and the loop continues to the end.
        /// </summary>
        public bool IsWordArtInserted()
        {
            bool functionReturnValue;
            Worksheet sheet;
            try
            {
                sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                functionReturnValue = false;
                foreach (Microsoft.Office.Interop.Excel.Shape shp in sheet.Shapes)
                {
                    if (shp.Type == Microsoft.Office.Core.MsoShapeType.msoAutoShape)
                        if (shp.TextEffect.Text.Length > 0)
                        {
                            int TransformedShapeType = (int)shp.TextEffect.PresetTextEffect;
                            if (TransformedShapeType > 29 & TransformedShapeType < 50)
                                functionReturnValue = true;
                        }
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return functionReturnValue;
        }

        public bool IsTextWrapped()
        {
            bool functionReturnValue;
            try
            {
                functionReturnValue = false;
                var sheet = (Microsoft.Office.Interop.Excel.Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                var excelRange = sheet.UsedRange;
                // Walks the UsedRange cell by cell and stops at the first cell whose WrapText is
                // True.
                foreach (Microsoft.Office.Interop.Excel.Range cell in excelRange.Cells)
                {
                    if (Operators.ConditionalCompareObjectEqual(cell.WrapText, true, false))
                    {
                        functionReturnValue = true;
                        break;
                    }
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return functionReturnValue;
        }


        /// <summary>
        /// Takes a comma-separated list of effect names. It returns true at the first shape of any
        /// kind that has a listed effect. The names are matched exactly and are not trimmed, so
        /// "Glow, Shadow" yields " Shadow", which matches nothing.
        /// </summary>
        public bool IsShapeEffectInserted(string list)
        {
            bool functionReturnValue;
            try
            {
                var sheet = (Microsoft.Office.Interop.Excel.Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                string[] effects = list.Split(new char[] { ',' });
                functionReturnValue = false;
                foreach (Microsoft.Office.Interop.Excel.Shape cell in sheet.Shapes)
                {
                    foreach (var effect in effects)
                    {
                        string name;
                        name = Conversions.ToString(effect);
                        // A Reflection or SoftEdge type that is non-zero counts as applied, as
                        // does a Glow radius other than 0.
                        if (name.Equals("Reflection"))
                            if ((int)cell.Reflection.Type != 0)
                            {
                                functionReturnValue = true;
                                return functionReturnValue;
                            }
                        if (name.Equals("Glow"))
                            if (!cell.Glow.Radius.Equals(0))
                            {
                                functionReturnValue = true;
                                return functionReturnValue;
                            }
                        if (name.Equals("Soft Edge"))
                            if ((int)cell.SoftEdge.Type != 0)
                            {
                                functionReturnValue = true;
                                return functionReturnValue;
                            }
                        // Any shadow type other than msoShadowMixed counts as applied.
                        if (name.Equals("Shadow"))
                            if (!cell.Shadow.Type.Equals(MsoShadowType.msoShadowMixed))
                            {
                                functionReturnValue = true;
                                return functionReturnValue;
                            }
                    }
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return functionReturnValue;
        }

        public short PageSize()
        {

            try
            {


                Worksheet sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                // The PaperSize value is converted to Int16. Failures are rethrown.
                return Convert.ToInt16(sheet.PageSetup.PaperSize);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Walks the same column-by-row grid as IsHyperLinkSetToOtherSheet, activating each cell.
        /// It returns true at the first cell whose Borders.LineStyle is anything other than
        /// xlLineStyleNone.
        /// </summary>
        public bool BorderLineStyle()
        {
            bool functionReturnValue;
            try
            {
                functionReturnValue = false;
                Worksheet sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;

                int loopTo = modDeclarations.excelColRange;
                for (int j = 1; j <= loopTo; j++)
                {
                    int loopTo1 = modDeclarations.excelRowRange;
                    for (int i = 1; i <= loopTo1; i++)
                    {
                        Range range = (Microsoft.Office.Interop.Excel.Range)sheet.Cells[i, j];
                        range.Activate();
                        {
                            object lineStyle = range.Borders.LineStyle;
                            if (Operators.ConditionalCompareObjectNotEqual(lineStyle, XlLineStyle.xlLineStyleNone, false))
                            {
                                functionReturnValue = true;
                                return functionReturnValue;
                            }
                        }

                    }
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }

            return functionReturnValue;
        }

        public bool BorderColorChanged()
        {
            bool functionReturnValue;
            try
            {
                functionReturnValue = false;
                Worksheet sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                var excelRange = sheet.UsedRange;
                // A cell counts when its Borders.Value differs from -4142 and the name of its
                // border colour is not "0". Color.FromArgb(0).Name is "0", so colour value 0 is
                // excluded, while a value such as 255 gives the name "ff" and counts.
                int excelCellsCount = Enumerable.Count(excelRange.Cells.Cast<Range>(), cell => Conversions.ToBoolean(Operators.AndObject(Operators.CompareObjectNotEqual(cell.Borders.Value, -4142, false), Operators.CompareString(Color.FromArgb(Conversions.ToInteger(cell.Borders.Color)).Name, "0", false) != 0)));
                if (excelCellsCount > 0)
                {
                    functionReturnValue = true;
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return functionReturnValue;
        }

        /// <summary>
        /// Returns true at the first grid cell whose border line style equals xlLineStyleNone. It
        /// returns false only when all cells in the grid report some other line style.
        /// </summary>
        public bool IsBorderRemoved()
        {
            bool functionReturnValue;
            try
            {
                functionReturnValue = false;
                Worksheet sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;

                int loopTo = modDeclarations.excelColRange;
                for (int j = 1; j <= loopTo; j++)
                {
                    int loopTo1 = modDeclarations.excelRowRange;
                    for (int i = 1; i <= loopTo1; i++)
                    {
                        Range range = (Range)sheet.Cells[i, j];
                        range.Activate();
                        {
                            object lineStyle = range.Borders.LineStyle;
                            if (Operators.ConditionalCompareObjectEqual(lineStyle, XlLineStyle.xlLineStyleNone, false))
                            {
                                functionReturnValue = true;
                                return functionReturnValue;
                            }
                        }

                    }
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }

            return functionReturnValue;
        }

        public bool IsPictureInserted()
        {

            bool functionReturnValue;
            Worksheet sheet;
            try
            {
                functionReturnValue = false;
                {
                    sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                    // Visits all shapes without stopping early. Any picture shape sets the flag.
                    foreach (Microsoft.Office.Interop.Excel.Shape shp in sheet.Shapes)
                        if (shp.Type == Microsoft.Office.Core.MsoShapeType.msoPicture)
                            functionReturnValue = true;
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return functionReturnValue;
        }

        public bool CheckPictureBorder()
        {

            bool functionReturnValue;
            Worksheet sheet;
            try
            {
                functionReturnValue = false;
                {
                    sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                    // True when at least one picture has a visible outline.
                    foreach (Microsoft.Office.Interop.Excel.Shape shp in sheet.Shapes)
                        if (shp.Type == Microsoft.Office.Core.MsoShapeType.msoPicture)
                            if (shp.Line.Visible == Microsoft.Office.Core.MsoTriState.msoTrue)
                                functionReturnValue = true;
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return functionReturnValue;
        }

        /// <summary>
        /// colorName has to equal the System.Drawing colour name built from the fill's RGB value,
        /// which for an unnamed colour is lowercase hex, such as "ff" for the value 255.
        /// </summary>
        public bool AdjustPictureColor(string colorName)
        {
            bool functionReturnValue;
            Worksheet sheet;
            Color name;
            try
            {
                functionReturnValue = false;
                {
                    sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                    foreach (Microsoft.Office.Interop.Excel.Shape imgFront in sheet.Shapes)
                    {
                        // Each shape's fill colour is read. Any COM failure is rethrown.
                        name = Color.FromArgb(imgFront.Fill.BackColor.RGB);
                        // A picture shape counts when its fill colour name equals colorName.
                        if (imgFront.Type == Microsoft.Office.Core.MsoShapeType.msoPicture & Operators.CompareString(name.Name, colorName, false) == 0)
                            functionReturnValue = true;
                    }
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return functionReturnValue;
        }

        public bool CheckShapeStyle()
        {

            bool functionReturnValue;
            Worksheet sheet;
            try
            {
                functionReturnValue = false;
                {
                    sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                    // Any shape with a non-zero ShapeStyle value makes the result true.
                    foreach (Microsoft.Office.Interop.Excel.Shape shp in sheet.Shapes)
                        if ((int)shp.ShapeStyle != 0)
                            functionReturnValue = true;
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return functionReturnValue;
        }

        public bool IsGroupCreated()
        {

            bool functionReturnValue;
            Worksheet sheet;
            try
            {
                functionReturnValue = false;
                {
                    sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                    // True when the sheet contains at least one grouped shape.
                    foreach (Microsoft.Office.Interop.Excel.Shape shp in sheet.Shapes)
                        if (shp.Type == Microsoft.Office.Core.MsoShapeType.msoGroup)
                            functionReturnValue = true;
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return functionReturnValue;
        }

        public bool IsTextBoxInserted()
        {
            bool functionReturnValue;
            Worksheet sheet;
            try
            {
                functionReturnValue = false;
                {
                    sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                    // True when the sheet contains at least one text box.
                    foreach (Microsoft.Office.Interop.Excel.Shape shp in sheet.Shapes)
                        if (shp.Type == Microsoft.Office.Core.MsoShapeType.msoTextBox)
                            functionReturnValue = true;
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return functionReturnValue;
        }

        public bool IsTextBoxHavingText()
        {
            bool functionReturnValue;

            Worksheet sheet;
            try
            {
                functionReturnValue = false;
                {
                    sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                    // A text box counts only when its TextEffect text is non-empty.
                    foreach (Microsoft.Office.Interop.Excel.Shape shp in sheet.Shapes)
                        if (shp.Type == Microsoft.Office.Core.MsoShapeType.msoTextBox)
                            if (shp.TextEffect.Text.Length > 0)
                                functionReturnValue = true;
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return functionReturnValue;
        }

        public bool IsTextFontChanged(string defaultFont)
        {
            bool functionReturnValue;
            Worksheet sheet;
            try
            {
                functionReturnValue = false;
                {
                    sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                    // The font name is compared case-sensitively. Any text box with a different
                    // font makes the result true.
                    foreach (Microsoft.Office.Interop.Excel.Shape shp in sheet.Shapes)
                        if (shp.Type == Microsoft.Office.Core.MsoShapeType.msoTextBox)
                            if (Operators.CompareString(shp.TextEffect.FontName, defaultFont, false) != 0)
                                functionReturnValue = true;
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return functionReturnValue;
        }

        public bool IsTextFontSizeChanged(float defaultFontSize)
        {
            bool functionReturnValue;
            Worksheet sheet;
            try
            {
                functionReturnValue = false;
                {
                    sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                    // The float comparison is exact, so a size of 11 matches 11.0 but 11.5 does
                    // not.
                    foreach (Microsoft.Office.Interop.Excel.Shape shp in sheet.Shapes)
                        if (shp.Type == Microsoft.Office.Core.MsoShapeType.msoTextBox)
                            if (!shp.TextEffect.FontSize.Equals(defaultFontSize))
                                functionReturnValue = true;
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return functionReturnValue;
        }

        public bool IsTextAlignCentered()
        {
            bool functionReturnValue;
            Worksheet sheet;
            try
            {
                functionReturnValue = false;
                {
                    sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                    // True when any text box has its text effect alignment set to centred.
                    foreach (Microsoft.Office.Interop.Excel.Shape shp in sheet.Shapes)
                        if (shp.Type == Microsoft.Office.Core.MsoShapeType.msoTextBox)
                            if (shp.TextEffect.Alignment == Microsoft.Office.Core.MsoTextEffectAlignment.msoTextEffectAlignmentCentered)
                                functionReturnValue = true;
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return functionReturnValue;
        }

        public bool RemoveTextBoxFill()
        {
            bool functionReturnValue;
            Worksheet sheet;
            try
            {
                functionReturnValue = false;
                {
                    sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                    // This only reads: a text box whose fill is not visible makes the result true.
                    foreach (Microsoft.Office.Interop.Excel.Shape shp in sheet.Shapes)
                        if (shp.Type == Microsoft.Office.Core.MsoShapeType.msoTextBox)
                            if (shp.Fill.Visible == Microsoft.Office.Core.MsoTriState.msoFalse)
                                functionReturnValue = true;
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return functionReturnValue;
        }

        public bool TextBoxTextBold()
        {
            bool functionReturnValue;
            Worksheet sheet;
            try
            {
                functionReturnValue = false;
                {
                    sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                    // Each text box overwrites the result, so only the last text box visited
                    // decides it. A bold box followed by a plain one gives false. Any FontBold
                    // value other than msoFalse, including mixed, counts as bold.
                    foreach (Microsoft.Office.Interop.Excel.Shape shp in sheet.Shapes)
                        if (shp.Type == Microsoft.Office.Core.MsoShapeType.msoTextBox)
                            if (shp.TextEffect.FontBold == Microsoft.Office.Core.MsoTriState.msoFalse)
                                functionReturnValue = false;
                            else
                            {
                                functionReturnValue = true;
                            }
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return functionReturnValue;
        }

        public bool IsRowHeightChanged(int row_Height)
        {
            try
            {
                Worksheet sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                var excelRange = sheet.UsedRange;
                // Counts UsedRange rows whose height differs from row_Height under VB numeric
                // comparison. A height of 15.0 equals 15, while 14.4 does not.
                if (Enumerable.Count(excelRange.Rows.Cast<Range>(), d => Operators.ConditionalCompareObjectNotEqual(d.RowHeight, row_Height, false)) > 0)
                    return true;
                return false;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        public bool IsColumnWidthChanged(double col_Width)
        {

            try
            {
                Worksheet sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                // A range taken relative to the whole Columns object, so "A1:Z1" covers the first
                // 26 columns. The loop returns true at the first column whose width differs from
                // col_Width.
                Range cell = sheet.Columns.Range["A1:Z1", RuntimeHelpers.GetObjectValue(Missing.Value)];
                foreach (Microsoft.Office.Interop.Excel.Range item in cell.Cells)
                    if (Operators.ConditionalCompareObjectNotEqual(item.ColumnWidth, col_Width, false))
                        return true;
                return false;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        public bool IsTextEntered()
        {

            try
            {
                Worksheet sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                var excelRange = sheet.UsedRange;
                object cellText;
                foreach (Microsoft.Office.Interop.Excel.Range cell in excelRange.Cells)
                {
                    // The displayed Text is not trimmed, so a cell holding only spaces counts as
                    // entered text.
                    cellText = RuntimeHelpers.GetObjectValue(cell.Text);
                    if (!string.IsNullOrEmpty(Conversions.ToString(cellText)))
                        return true;
                }
                return false;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        public bool IsFontSizeChanged(int font_size)
        {
            try
            {
                Worksheet sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                var excelRange = sheet.UsedRange;
                // Counts all UsedRange cells, including blank ones, whose font size differs from
                // font_size.
                int excelCellsCount = Enumerable.Count(excelRange.Cells.Cast<Range>(), cell => Operators.ConditionalCompareObjectNotEqual(cell.Font.Size, font_size, false));
                if (excelCellsCount > 0)
                    return true;
                return false;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        public bool IsFontColorChanged(short font_color)
        {
            try
            {
                Worksheet sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                var excelRange = sheet.UsedRange;
                // Only cells with non-blank trimmed text can count. AndObject does not
                // short-circuit, so ColorIndex is still read for blank cells.
                int excelCellsCount = Enumerable.Count(excelRange.Cells.Cast<Range>(), d => Conversions.ToBoolean(Operators.AndObject(!string.IsNullOrEmpty(d.Text.ToString().Trim()), Operators.CompareObjectNotEqual(d.Font.ColorIndex, font_color, false))));
                if (excelCellsCount > 0)
                    return true;
                return false;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        public bool IsFontNameChanged(string font_Name)
        {

            try
            {
                Worksheet sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                var excelRange = sheet.UsedRange;
                // Font names are compared case-sensitively, and blank cells are included, so an
                // empty cell with a different font also counts.
                int excelCellsCount = Enumerable.Count(excelRange.Cells.Cast<Range>(), cell => Operators.ConditionalCompareObjectNotEqual(cell.Font.Name, font_Name, false));
                if (excelCellsCount > 0)
                    return true;
                return false;
            }
            catch (Exception ex)
            {
                throw ex;
            }

        }

        public bool IsCellMergedAndCenter()
        {
            bool functionReturnValue;
            try
            {
                Worksheet sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                var excelRange = sheet.UsedRange;
                // A cell counts when it is merged and centred in either direction, horizontally or
                // vertically.
                var excelMergedCount = Enumerable.Count(excelRange.Cells.Cast<Range>(), a => Conversions.ToBoolean(Operators.AndObject(Operators.OrObject(Operators.CompareObjectEqual(a.HorizontalAlignment, XlHAlign.xlHAlignCenter, false), Operators.CompareObjectEqual(a.VerticalAlignment, XlVAlign.xlVAlignCenter, false)), Operators.CompareObjectEqual(a.MergeCells, true, false))));
                if (excelMergedCount > 0)
                {
                    functionReturnValue = true;
                }
                else
                {
                    functionReturnValue = false;
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return functionReturnValue;
        }

        public bool IsTextAlignedCenter()
        {
            bool functionReturnValue;
            try
            {
                Worksheet sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                var excelRange = sheet.UsedRange;
                // Unlike IsCellMergedAndCenter, a cell here has to be centred both horizontally
                // and vertically, and merging plays no part.
                var excelAlignCenterCount = Enumerable.Count(excelRange.Cells.Cast<Range>(), cell => Conversions.ToBoolean(Operators.AndObject(Operators.CompareObjectEqual(cell.HorizontalAlignment, XlHAlign.xlHAlignCenter, false), Operators.CompareObjectEqual(cell.VerticalAlignment, XlVAlign.xlVAlignCenter, false))));
                if (excelAlignCenterCount > 0)
                {
                    functionReturnValue = true;
                }
                else
                {
                    functionReturnValue = false;
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return functionReturnValue;
        }

        public bool IsCellBordered()
        {
            Worksheet sheet;
            Range excelRange;
            try
            {
                {
                    sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                    excelRange = sheet.UsedRange;
                    foreach (Microsoft.Office.Interop.Excel.Range cell in excelRange.Cells)
                    {
                        // A Borders.Value that comes back as DBNull turns into an empty string, so
                        // those cells are skipped. Otherwise, any value other than -4142 returns
                        // true at once.
                        if (Operators.CompareString(cell.Borders.Value.ToString(), string.Empty, false) != 0)
                            if (Operators.ConditionalCompareObjectNotEqual(cell.Borders.Value, -4142, false))
                                return true;
                    }
                    return false;
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        public bool IsShapeInserted()
        {

            try
            {
                Worksheet sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                var excelRange = sheet.Shapes.Count;
                // True when the active sheet has any shape at all, of whatever type.
                if (Operators.ConditionalCompareObjectGreater(excelRange, 0, false))
                    return true;
                return false;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        public bool IsShapeHavingText(string paramters)
        {
            Worksheet excelSheet;
            var excelRange = default(Object);
            string textCheck;
            try
            {
                excelSheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                excelRange = excelSheet.Shapes;
                foreach (Microsoft.Office.Interop.Excel.Shape excelCell in (System.Collections.IEnumerable)excelRange)
                {
                    // Returns true at the first shape whose TextEffect text is non-empty.
                    // Exceptions from shapes are rethrown.
                    textCheck = excelCell.TextEffect.Text.ToString();
                    if (!string.IsNullOrEmpty(textCheck))
                        return true;
                }
                return false;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        public bool IsCellShadingApplied()
        {
            bool functionReturnValue;
            Worksheet sheet;
            Range excelRange;
            try
            {
                sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                excelRange = sheet.UsedRange;
                // Counts UsedRange cells whose interior ColorIndex is anything other than -4142.
                int excelCellsCount = Enumerable.Count(excelRange.Cells.Cast<Range>(), cell => Operators.ConditionalCompareObjectNotEqual(cell.Interior.ColorIndex, -4142, false));
                if (excelCellsCount > 0)
                {
                    functionReturnValue = true;
                }
                else
                {
                    functionReturnValue = false;
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return functionReturnValue;
        }

        public bool IsItalicOrBold()
        {
            try
            {
                Worksheet sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;

                int loopTo = modDeclarations.excelColRange;
                for (int j = 1; j <= loopTo; j++)
                {
                    int loopTo1 = modDeclarations.excelRowRange;
                    for (int i = 1; i <= loopTo1; i++)
                    {
                        Range range = (Microsoft.Office.Interop.Excel.Range)sheet.Cells[i, j];
                        range.Activate();
                        // The Italic and Bold values of the cell just activated are combined with
                        // OrObject, and either one being True ends the scan with that cell left
                        // active.
                        if (Conversions.ToBoolean(Operators.OrObject(modDeclarations.interop_MSExcel.ActiveCell.Font.Italic, modDeclarations.interop_MSExcel.ActiveCell.Font.Bold)))
                            return true;
                    }
                }
                // When nothing matched, A1 is activated again so the scan does not leave the last
                // grid cell selected.
                NewLateBinding.LateCall(sheet.Cells[1, 1], null, "Activate", new object[0], null, null, null, true);
                return false;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        public bool IsDateInserted()
        {
            bool functionReturnValue;
            try
            {
                Worksheet sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                var excelRange = sheet.UsedRange;
                // IsDate parses the trimmed displayed text under the current culture, so whether a
                // cell counts depends on how its display format renders.
                int excelCellsCount = Enumerable.Count(excelRange.Cells.Cast<Range>(), cell => Information.IsDate(cell.Text.ToString().Trim()));
                if (excelCellsCount > 0)
                {
                    functionReturnValue = true;
                }
                else
                {
                    functionReturnValue = false;
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return functionReturnValue;
        }

        public bool IsSheetRenamed()
        {
            bool functionReturnValue;
            try
            {
                functionReturnValue = false;
                // The foreach casts every member of Sheets to Worksheet, so a workbook containing
                // a chart sheet throws here and the exception is rethrown.
                foreach (Microsoft.Office.Interop.Excel.Worksheet sheet in modDeclarations.interop_MSExcel.Sheets)
                {
                    // Only the sheets at positions 1 and 2 are checked, against the exact names
                    // "Sheet1" and "Sheet2". A change to either one makes the result true.
                    switch (sheet.Index)
                    {
                        case 1:
                            {
                                if (Operators.CompareString(sheet.Name, "Sheet1", false) != 0)
                                    functionReturnValue = true;
                                break;
                            }

                        case 2:
                            {
                                if (Operators.CompareString(sheet.Name, "Sheet2", false) != 0)
                                    functionReturnValue = true;
                                break;
                            }
                    }
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return functionReturnValue;
        }

        public int IsCellFormatApplied()
        {
            int functionReturnValue;
            Worksheet sheet;
            Range excelRange;
            try
            {
                sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                excelRange = sheet.UsedRange;
                // Returns a count, not a flag. A cell counts when its number format, cut at the
                // first ".", is not exactly "General". For example, "0.00" becomes "0" and counts.
                var excelCellsCount = Enumerable.Count(excelRange.Cells.Cast<Range>(), cell => Operators.CompareString(Strings.Split(Conversions.ToString(cell.NumberFormat), ".", -1, CompareMethod.Binary)[0], "General", false) != 0);
                functionReturnValue = Conversions.ToInteger(excelCellsCount);
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return functionReturnValue;
        }

        public bool IsFormulaeUsed()
        {
            bool functionReturnValue;
            Worksheet sheet;
            Range excelRange;
            try
            {
                sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                excelRange = sheet.UsedRange;
                // True when any cell in the UsedRange has a formula.
                var excelCellsCount = Enumerable.Count(excelRange.Cells.Cast<Range>(), cell => Operators.ConditionalCompareObjectEqual(cell.HasFormula, true, false));
                if (excelCellsCount > 0)
                {
                    functionReturnValue = true;
                }
                else
                {
                    functionReturnValue = false;
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return functionReturnValue;
        }

        public bool IsHyperLinkExists()
        {
            bool functionReturnValue;
            try
            {
                Worksheet sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                var excelRange = sheet.UsedRange;
                // True when any cell in the UsedRange has at least one hyperlink.
                var excelHyperLinkCount = Enumerable.Count(excelRange.Cells.Cast<Range>(), cell => cell.Hyperlinks.Count > 0);
                if (excelHyperLinkCount > 0)
                {
                    functionReturnValue = true;
                }
                else
                {
                    functionReturnValue = false;
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return functionReturnValue;
        }

        public int ISDataValidationInserted(int type)
        {
            int functionReturnValue = 0;
            try
            {
                var sheet = (Microsoft.Office.Interop.Excel.Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                var validation = modDeclarations.interop_MSExcel.ActiveCell.Validation;
                // Returns -1, the VB integer value of True, when the active cell's validation type
                // equals type, and 0 otherwise. If Excel refuses to report the Type, the exception
                // is rethrown.
                if (modDeclarations.interop_MSExcel.ActiveCell.Validation.Type == type)
                {
                    functionReturnValue = -1;
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return functionReturnValue;
        }

        public bool IsShapeOutLineRemoved()
        {

            Worksheet sheet;
            try
            {
                sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                foreach (Microsoft.Office.Interop.Excel.Shape shp in sheet.Shapes)
                {
                    // Pictures are excluded. Any other shape with an invisible outline returns
                    // true at once.
                    if (shp.Type != Microsoft.Office.Core.MsoShapeType.msoPicture)
                        if (shp.Line.Visible == Microsoft.Office.Core.MsoTriState.msoFalse)
                            return true;
                }
                return false;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Applies the same effect tests as IsShapeEffectInserted, but only to picture shapes. The
        /// list is split with Strings.Split, and the names are matched exactly without trimming.
        /// </summary>
        public bool IsPictureEffectInserted(string list)
        {
            bool functionReturnValue;
            try
            {
                functionReturnValue = false;
                string[] effects = Strings.Split(list, ",", -1, CompareMethod.Binary);
                Worksheet sheet;
                {
                    sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                    foreach (Microsoft.Office.Interop.Excel.Shape cell in sheet.Shapes)
                    {
                        if (cell.Type == Microsoft.Office.Core.MsoShapeType.msoPicture)
                            foreach (var effect in effects)
                            {
                                string name;
                                name = Conversions.ToString(effect);
                                if (name.Equals("Reflection"))
                                    if ((int)cell.Reflection.Type != 0)
                                    {
                                        functionReturnValue = true;
                                        return functionReturnValue;
                                    }
                                if (name.Equals("Glow"))
                                    if (!cell.Glow.Radius.Equals(0))
                                    {
                                        functionReturnValue = true;
                                        return functionReturnValue;
                                    }
                                if (name.Equals("Soft Edge"))
                                    if ((int)cell.SoftEdge.Type != 0)
                                    {
                                        functionReturnValue = true;
                                        return functionReturnValue;
                                    }
                                if (name.Equals("Shadow"))
                                    if (!cell.Shadow.Type.Equals(MsoShadowType.msoShadowMixed))
                                    {
                                        functionReturnValue = true;
                                        return functionReturnValue;
                                    }
                            }
                    }
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }

            return functionReturnValue;
        }

        public bool ISListDataValidationInserted()
        {
            try
            {
                Worksheet sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                var excelRange = sheet.UsedRange;
                foreach (Microsoft.Office.Interop.Excel.Range cell in excelRange.Cells)
                {
                    // Returns true at the first UsedRange cell whose validation type is 3. An
                    // error while reading a cell's validation is rethrown.
                    if (cell.Validation.Type == 3)
                        return true;
                }
                return false;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        public bool ISConditionalFormatttingInserted()
        {
            bool functionReturnValue;
            Worksheet sheet;
            Range excelRange;
            try
            {
                sheet = (Worksheet)modDeclarations.interop_MSExcel.ActiveSheet;
                excelRange = sheet.UsedRange;
                // A cell counts when it has at least one format condition. Every cell in the
                // UsedRange is visited.
                var excelCFCount = Enumerable.Count(excelRange.Cells.Cast<Range>(), cell => cell.FormatConditions.Count != 0);
                if (excelCFCount > 0)
                {
                    functionReturnValue = true;
                }
                else
                {
                    functionReturnValue = false;
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return functionReturnValue;
        }
    }
}
