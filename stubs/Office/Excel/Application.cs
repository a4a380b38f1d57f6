// Stands in for Microsoft Excel (the host program): its Application, Workbooks, Workbook, Sheets, Worksheet,
// Window, PageSetup and Tab objects (Microsoft.Office.Interop.Excel). Each object keeps in memory what is set on
// it, as the candidate's work in Excel would. Opening a workbook records its path and gives it one empty sheet;
// no file format is read or written.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using Microsoft.Office.Core;

namespace Microsoft.Office.Interop.Excel
{
    /// <summary>One Excel instance; CreateObject("Excel.Application") gives a new one, as Excel does.</summary>
    [ProgId("Excel.Application")]
    public class Application
    {
        public Application()
        {
            Workbooks = new Workbooks(this);
        }

        public bool Visible { get; set; }
        public XlWindowState WindowState { get; set; } = XlWindowState.xlNormal;
        public Workbooks Workbooks { get; }
        public CommandBars CommandBars { get; } = new CommandBars();
        /// <summary>XlCutCopyMode: 0 while nothing is cut or copied, 1 copy, 2 cut.</summary>
        public int CutCopyMode { get; set; }
        /// <summary>The chart being edited; Nothing while a worksheet cell is active.</summary>
        public Chart ActiveChart { get; set; }

        public Workbook ActiveWorkbook => Workbooks.Active;
        /// <summary>Object, as in Excel, so that callers reach the sheet's members late-bound.</summary>
        public object ActiveSheet => ActiveWorkbook?.ActiveSheet;
        public Window ActiveWindow => ActiveWorkbook?.Window;
        public Range ActiveCell => (ActiveSheet as Worksheet)?.ActiveCell;
        public Sheets Sheets => ActiveWorkbook?.Sheets;
        public Sheets Worksheets => ActiveWorkbook?.Worksheets;
        public Range Cells => ((Worksheet)ActiveSheet).Cells;
        public Range Rows => ((Worksheet)ActiveSheet).Rows;

        public Range Range(object Cell1, object Cell2 = null) => ((Worksheet)ActiveSheet).Range(Cell1, Cell2);

        /// <summary>Ends the instance: every workbook is closed without saving.</summary>
        public void Quit() => Workbooks.CloseAll();

        internal static bool Given(object argument) => argument != null && !(argument is Missing);
    }

    public class Workbooks : IEnumerable
    {
        private readonly List<Workbook> books = new List<Workbook>();
        private Workbook active;

        internal Workbooks(Application application)
        {
            Application = application;
        }

        public Application Application { get; }
        public int Count => books.Count;

        internal Workbook Active
        {
            get => books.Contains(active) ? active : books.LastOrDefault();
            set => active = value;
        }

        /// <summary>A workbook by its 1-based position or by its name.</summary>
        [IndexerName("Item")]
        public Workbook this[object Index] =>
            Index is string name
                ? books.Find(b => string.Equals(b.Name, name, StringComparison.OrdinalIgnoreCase)) ?? throw new COMException("Subscript out of range", unchecked((int)0x8002000B))
                : books[Convert.ToInt32(Index) - 1];

        /// <summary>Opens the file: its path is recorded, its content is not read. A missing file fails as in Excel.</summary>
        public Workbook Open(string Filename, object UpdateLinks = null, object ReadOnly = null)
        {
            if (!File.Exists(Filename))
                throw new COMException("'" + Filename + "' could not be found.", unchecked((int)0x800A03EC));
            Workbook book = new Workbook(this, Filename, ReadOnly is bool readOnly && readOnly);
            books.Add(book);
            active = book;
            return book;
        }

        internal void Remove(Workbook book) => books.Remove(book);

        internal void CloseAll() => books.Clear();

        public IEnumerator GetEnumerator() => books.GetEnumerator();
    }

    public class Workbook
    {
        private readonly Workbooks owner;

        internal Workbook(Workbooks owner, string fullName, bool readOnly)
        {
            this.owner = owner;
            FullName = fullName;
            ReadOnly = readOnly;
            int cut = Math.Max(fullName.LastIndexOf('\\'), fullName.LastIndexOf('/'));
            Path = cut < 0 ? "" : fullName.Substring(0, cut);
            Name = fullName.Substring(cut + 1);
            Sheets = new Sheets(this);
            Sheets.Add();
        }

        public Application Application => owner.Application;
        public string FullName { get; }
        public string Path { get; }
        public string Name { get; }
        public bool ReadOnly { get; }
        /// <summary>True once Save has run; nothing is written to the file.</summary>
        public bool Saved { get; set; }
        public Sheets Sheets { get; }
        public Sheets Worksheets => Sheets;
        public object ActiveSheet => Sheets.Active;
        internal Window Window { get; } = new Window();

        public void Activate() => owner.Active = this;

        public void Save() => Saved = true;

        public void Close(object SaveChanges = null, object Filename = null, object RouteWorkbook = null) => owner.Remove(this);
    }

    public class Sheets : IEnumerable
    {
        private readonly List<Worksheet> sheets = new List<Worksheet>();
        private Worksheet active;
        private int added;

        internal Sheets(Workbook workbook)
        {
            Workbook = workbook;
        }

        internal Workbook Workbook { get; }
        public int Count => sheets.Count;

        internal Worksheet Active
        {
            get => sheets.Contains(active) ? active : sheets.FirstOrDefault();
            set => active = value;
        }

        /// <summary>A sheet by its 1-based position or by its name; Object, as in Excel.</summary>
        [IndexerName("Item")]
        public object this[object Index] => Find(Index);

        /// <summary>A new sheet "SheetN", before the active sheet unless Before or After names another; it becomes active.</summary>
        public object Add(object Before = null, object After = null, object Count = null, object Type = null)
        {
            Worksheet sheet = new Worksheet(this, "Sheet" + ++added);
            sheets.Insert(Position(Before, After), sheet);
            active = sheet;
            return sheet;
        }

        internal int IndexOf(Worksheet sheet) => sheets.IndexOf(sheet) + 1;

        internal void Move(Worksheet sheet, object Before, object After)
        {
            sheets.Remove(sheet);
            sheets.Insert(Application.Given(Before) || Application.Given(After) ? Position(Before, After) : sheets.Count, sheet);
        }

        private int Position(object Before, object After) =>
            Application.Given(Before) ? sheets.IndexOf(Find(Before))
            : Application.Given(After) ? sheets.IndexOf(Find(After)) + 1
            : Active == null ? sheets.Count : sheets.IndexOf(Active);

        private Worksheet Find(object Index) =>
            Index is Worksheet sheet ? sheet
            : Index is string name ? sheets.Find(s => string.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase)) ?? throw new COMException("Subscript out of range", unchecked((int)0x8002000B))
            : sheets[Convert.ToInt32(Index) - 1];

        public IEnumerator GetEnumerator() => sheets.GetEnumerator();
    }

    public class Window
    {
        public int SplitColumn { get; set; }
        public int SplitRow { get; set; }
        public bool Split { get; set; }
        /// <summary>XlWindowView: 1 normal, 2 page-break preview, 3 page layout.</summary>
        public int View { get; set; } = 1;
        public object Zoom { get; set; } = 100;
        public bool DisplayGridlines { get; set; } = true;

        public void Activate()
        {
        }
    }

    /// <summary>Margins in points, as in Excel; the defaults are Excel's "Normal" margins on Letter paper.</summary>
    public class PageSetup
    {
        public string CenterHeader { get; set; } = "";
        public string CenterFooter { get; set; } = "";
        public double HeaderMargin { get; set; } = 21.6;
        public double FooterMargin { get; set; } = 21.6;
        public double LeftMargin { get; set; } = 50.4;
        public double TopMargin { get; set; } = 54;
        public object FitToPagesWide { get; set; } = 1;
        public object FitToPagesTall { get; set; } = 1;
        public string PrintTitleRows { get; set; } = "";
        public string PrintArea { get; set; } = "";
        /// <summary>XlPageOrientation: 1 portrait, 2 landscape.</summary>
        public int Orientation { get; set; } = 1;
        /// <summary>XlPaperSize: 1 Letter, 9 A4, ...</summary>
        public int PaperSize { get; set; } = 1;
    }

    public class Tab
    {
        /// <summary>The tab's RGB colour; False while the tab has none, as in Excel.</summary>
        public object Color { get; set; } = false;
    }
}
