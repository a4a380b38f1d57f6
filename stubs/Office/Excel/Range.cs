// Stands in for Microsoft Excel's Range and the cell objects reached from it (Microsoft.Office.Interop.Excel
// Range, Font, Interior, Borders, Hyperlinks, Hyperlink, FormatConditions, FormatCondition, Validation). A Range
// is a block of a worksheet: what is set on it is kept for each of its cells, and what is read from a block of
// several cells is their common value, or DBNull when they differ, as in Excel.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Runtime.CompilerServices;
using Microsoft.VisualBasic.CompilerServices;

namespace Microsoft.Office.Interop.Excel
{
    internal enum RangeKind { Cells, Rows, Columns }

    /// <summary>What a Font, Interior, Borders, ... reads and writes: the cells of a Range, or a FormatCondition.</summary>
    internal interface IProperties
    {
        object Get(string key, object byDefault);
        void Set(string key, object value);
    }

    internal sealed class PropertyBag : IProperties
    {
        private readonly Dictionary<string, object> values = new Dictionary<string, object>();

        public object Get(string key, object byDefault) => values.TryGetValue(key, out object value) ? value : byDefault;

        public void Set(string key, object value) => values[key] = value;
    }

    public class Range : IEnumerable, IProperties
    {
        internal readonly Worksheet Sheet;
        internal readonly int R1, C1, R2, C2;
        private readonly RangeKind kind;

        internal Range(Worksheet sheet, int r1, int c1, int r2, int c2, RangeKind kind = RangeKind.Cells)
        {
            Sheet = sheet;
            R1 = r1;
            C1 = c1;
            R2 = r2;
            C2 = c2;
            this.kind = kind;
        }

        /// <summary>
        /// The default member: Cells(row, column), Rows(n), Columns(n) or Columns("C:D"), relative to this range;
        /// Object, as in Excel. Setting it sets the cell's Value.
        /// </summary>
        [IndexerName("Item")]
        public object this[object RowIndex, object ColumnIndex = null]
        {
            get
            {
                if (kind == RangeKind.Rows)
                {
                    int row = R1 + Convert.ToInt32(RowIndex) - 1;
                    return new Range(Sheet, row, C1, row, C2);
                }
                if (kind == RangeKind.Columns)
                {
                    if (RowIndex is string letters && !letters.All(char.IsDigit))
                    {
                        Range block = Sheet.Parse(letters);
                        return new Range(Sheet, R1, block.C1, R2, block.C2, RangeKind.Columns);
                    }
                    int column = C1 + Convert.ToInt32(RowIndex) - 1;
                    return new Range(Sheet, R1, column, R2, column, RangeKind.Columns);
                }
                int r, c;
                if (!Application.Given(ColumnIndex))
                {
                    int n = Convert.ToInt32(RowIndex) - 1, width = C2 - C1 + 1;
                    r = R1 + n / width;
                    c = C1 + n % width;
                }
                else
                {
                    r = R1 + Convert.ToInt32(RowIndex) - 1;
                    c = C1 + (ColumnIndex is string letter && !letter.All(char.IsDigit) ? Sheet.Parse(letter).C1 : Convert.ToInt32(ColumnIndex)) - 1;
                }
                return new Range(Sheet, r, c, r, c);
            }
            set => ((Range)this[RowIndex, ColumnIndex]).Value = value;
        }

        /// <summary>Compares the range's Value, as Excel's default member does in "Cells(r, c) = x".</summary>
        public static bool operator ==(Range range, object value) =>
            Operators.ConditionalCompareObjectEqual(ReferenceEquals(range, null) ? null : range.Value, value, false);

        public static bool operator !=(Range range, object value) => !(range == value);

        public object Value
        {
            // On a block of several cells this gives their shared value or DBNull, unlike Excel,
            // which gives a two-dimensional array of the cells' values.
            get => Get("Value", null);
            set
            {
                Set("Value", value);
                Set("Formula", null);
            }
        }

        /// <summary>The formula ("=SUM(A1:A3)") of a cell that has one, else its value as text.</summary>
        public object Formula
        {
            // Numbers are turned to text with the current culture here, unlike Excel, whose
            // Formula uses US English, so 1.5 reads "1,5" under a culture with a decimal comma.
            get => Each((r, c) => Sheet.Lookup(r, c, "Formula", null) ?? Convert.ToString(Sheet.Lookup(r, c, "Value", null), CultureInfo.CurrentCulture));
            set
            {
                if (value is string text && text.StartsWith("=")) Set("Formula", text);
                else Value = value;
            }
        }

        public object HasFormula => Each((r, c) => Sheet.Lookup(r, c, "Formula", null) != null);
        /// <summary>
        /// NumberFormat is not consulted here, unlike Excel, whose Text is the value as formatted
        /// and shown in the cell.
        /// </summary>
        public object Text => Each((r, c) => Convert.ToString(Sheet.Lookup(r, c, "Value", null), CultureInfo.CurrentCulture));

        public object NumberFormat { get => Get("NumberFormat", "General"); set => Set("NumberFormat", value); }
        public object HorizontalAlignment { get => Get("HorizontalAlignment", (int)XlHAlign.xlHAlignGeneral); set => Set("HorizontalAlignment", value); }
        public object VerticalAlignment { get => Get("VerticalAlignment", (int)XlVAlign.xlVAlignBottom); set => Set("VerticalAlignment", value); }
        /// <summary>Degrees, or xlHorizontal (-4128).</summary>
        public object Orientation { get => Get("Orientation", -4128); set => Set("Orientation", value); }
        public object WrapText { get => Get("WrapText", false); set => Set("WrapText", value); }
        /// <summary>
        /// Setting it True only records the flag for each cell, and the other cells keep their
        /// values, unlike Excel, where merging keeps only the upper-left value.
        /// </summary>
        public object MergeCells { get => Get("MergeCells", false); set => Set("MergeCells", value); }
        public object IndentLevel { get => Get("IndentLevel", 0); set => Set("IndentLevel", value); }

        public object ColumnWidth { get => GetSize(true, "Width", 8.43); set => Sheet.SetSize(true, C1, C2, "Width", value); }
        public object RowHeight { get => GetSize(false, "Height", 15.0); set => Sheet.SetSize(false, R1, R2, "Height", value); }

        /// <summary>Whether the range's columns (for whole columns) or rows are hidden.</summary>
        public object Hidden
        {
            get => GetSize(ColumnWise, "Hidden", false);
            // On a range that is neither whole rows nor whole columns, this hides its rows, unlike
            // Excel, which fails unless the range spans entire rows or columns.
            set => Sheet.SetSize(ColumnWise, ColumnWise ? C1 : R1, ColumnWise ? C2 : R2, "Hidden", value);
        }

        public Range Cells => new Range(Sheet, R1, C1, R2, C2);
        public Range Rows => new Range(Sheet, R1, C1, R2, C2, RangeKind.Rows);
        public Range EntireColumn => new Range(Sheet, 1, C1, Worksheet.MaxRows, C2, RangeKind.Columns);

        public Font Font => new Font(this);
        public Interior Interior => new Interior(this);
        public Borders Borders => new Borders(this);
        public Hyperlinks Hyperlinks => new Hyperlinks(this);
        public FormatConditions FormatConditions => new FormatConditions(this);
        public Validation Validation => new Validation(this);

        /// <summary>Makes the range's first cell the active cell of its sheet.</summary>
        public object Activate()
        {
            Sheet.ActivateCell(R1, C1);
            return true;
        }

        /// <summary>
        /// Only the first cell becomes active and no selection of the whole range is kept, unlike
        /// Excel.
        /// </summary>
        public object Select() => Activate();

        public IEnumerator GetEnumerator()
        {
            if (kind == RangeKind.Rows)
                for (int r = R1; r <= R2; r++) yield return new Range(Sheet, r, C1, r, C2);
            else if (kind == RangeKind.Columns)
                for (int c = C1; c <= C2; c++) yield return new Range(Sheet, R1, c, R2, c, RangeKind.Columns);
            else
                for (int r = R1; r <= R2; r++)
                    for (int c = C1; c <= C2; c++) yield return new Range(Sheet, r, c, r, c);
        }

        object IProperties.Get(string key, object byDefault) => Get(key, byDefault);

        void IProperties.Set(string key, object value) => Set(key, value);

        internal object Get(string key, object byDefault) => Each((r, c) => Sheet.Lookup(r, c, key, byDefault));

        internal void Set(string key, object value) => Sheet.SetCells(R1, C1, R2, C2, key, value);

        private bool ColumnWise => kind == RangeKind.Columns || (R1 == 1 && R2 == Worksheet.MaxRows && !(C1 == 1 && C2 == Worksheet.MaxColumns));

        private object GetSize(bool column, string key, object byDefault)
        {
            int first = column ? C1 : R1, last = Math.Max(first, Math.Min(column ? C2 : R2, Sheet.LastSized(column) + 1));
            return Common(Enumerable.Range(first, last - first + 1).Select(i => Sheet.Size(column, i, key, byDefault)));
        }

        private object Each(Func<int, int, object> read) => Common(Sheet.Positions(R1, C1, R2, C2).Select(p => read(p.Row, p.Column)));

        /// <summary>The value all cells share, or DBNull when they differ.</summary>
        private static object Common(IEnumerable<object> values)
        {
            bool first = true;
            object common = null;
            foreach (object value in values)
            {
                if (first)
                {
                    common = value;
                    first = false;
                }
                else if (!Same(common, value))
                {
                    return DBNull.Value;
                }
            }
            return common;
        }

        private static bool Same(object a, object b)
        {
            if (a == null || b == null) return a == b;
            if (a is IConvertible && b is IConvertible && !(a is string || b is string || a is bool || b is bool || a is DBNull || b is DBNull))
                return Convert.ToDouble(a) == Convert.ToDouble(b);
            return a.Equals(b);
        }
    }

    public static class RangeExtensions
    {
        /// <summary>Range.Range(address): the address taken relative to the range's first cell, as in Excel.</summary>
        public static Range Range(this Range range, object Cell1, object Cell2 = null)
        {
            Range block = range.Sheet.Range(Cell1, Cell2);
            int rows = range.R1 - 1, columns = range.C1 - 1;
            return new Range(range.Sheet, block.R1 + rows, block.C1 + columns,
                Math.Min(block.R2 + rows, Worksheet.MaxRows), Math.Min(block.C2 + columns, Worksheet.MaxColumns));
        }
    }

    public class Font
    {
        private readonly IProperties cells;

        internal Font(IProperties cells)
        {
            this.cells = cells;
        }

        public object Bold { get => cells.Get("Font.Bold", false); set => cells.Set("Font.Bold", value); }
        public object Italic { get => cells.Get("Font.Italic", false); set => cells.Set("Font.Italic", value); }
        public object Strikethrough { get => cells.Get("Font.Strikethrough", false); set => cells.Set("Font.Strikethrough", value); }
        /// <summary>XlUnderlineStyle: -4142 none, 2 single, -4119 double, ...</summary>
        public object Underline { get => cells.Get("Font.Underline", -4142); set => cells.Set("Font.Underline", value); }
        public object Name { get => cells.Get("Font.Name", "Calibri"); set => cells.Set("Font.Name", value); }
        public object Size { get => cells.Get("Font.Size", 11.0); set => cells.Set("Font.Size", value); }
        public object ColorIndex { get => cells.Get("Font.ColorIndex", 1); set => cells.Set("Font.ColorIndex", value); }
    }

    public class Interior
    {
        private readonly IProperties cells;

        internal Interior(IProperties cells)
        {
            this.cells = cells;
        }

        /// <summary>-4142 (xlColorIndexNone) while the cells have no fill.</summary>
        public object ColorIndex { get => cells.Get("Interior.ColorIndex", -4142); set => cells.Set("Interior.ColorIndex", value); }
        /// <summary>XlPattern: -4142 (xlPatternNone) while the cells have no fill, 1 solid, ...</summary>
        public object Pattern { get => cells.Get("Interior.Pattern", -4142); set => cells.Set("Interior.Pattern", value); }
    }

    /// <summary>The borders of the cells taken together (Value is the same as LineStyle, as in Excel).</summary>
    public class Borders
    {
        private readonly IProperties cells;

        internal Borders(IProperties cells)
        {
            this.cells = cells;
        }

        public object LineStyle { get => cells.Get("Borders.LineStyle", (int)XlLineStyle.xlLineStyleNone); set => cells.Set("Borders.LineStyle", value); }
        public object Value { get => LineStyle; set => LineStyle = value; }
        public object Color { get => cells.Get("Borders.Color", 0); set => cells.Set("Borders.Color", value); }
    }

    public class Hyperlinks : IEnumerable
    {
        private readonly IProperties cells;

        internal Hyperlinks(IProperties cells)
        {
            this.cells = cells;
        }

        /// <summary>
        /// Cells whose link lists differ (or where some have none) give DBNull, read as an empty
        /// list, so Count is 0 over such a range, unlike Excel, which counts every link in it.
        /// </summary>
        private List<Hyperlink> Links => cells.Get("Hyperlinks", null) as List<Hyperlink> ?? new List<Hyperlink>();

        public int Count => Links.Count;

        [IndexerName("Item")]
        public Hyperlink this[object Index] => Links[Convert.ToInt32(Index) - 1];

        /// <summary>Adds a link to the Anchor cells (or to these cells).</summary>
        public Hyperlink Add(object Anchor, string Address, object SubAddress = null, object ScreenTip = null, object TextToDisplay = null)
        {
            IProperties target = (IProperties)(Anchor as Range) ?? cells;
            Hyperlink link = new Hyperlink { Address = Address, SubAddress = Convert.ToString(SubAddress), TextToDisplay = Convert.ToString(TextToDisplay) };
            // A cell that already has a link gets a second one, unlike Excel, where a cell holds
            // one hyperlink and the new one replaces it; the cell's Value is also not set to
            // TextToDisplay, as Excel does.
            List<Hyperlink> links = new List<Hyperlink>(target.Get("Hyperlinks", null) as List<Hyperlink> ?? new List<Hyperlink>()) { link };
            target.Set("Hyperlinks", links);
            return link;
        }

        public IEnumerator GetEnumerator() => Links.GetEnumerator();
    }

    public class Hyperlink
    {
        /// <summary>The link's target outside the workbook (URL or file).</summary>
        public string Address { get; set; }
        /// <summary>The place inside the workbook, e.g. "Sheet2!A1".</summary>
        public string SubAddress { get; set; }
        public string TextToDisplay { get; set; }
    }

    public class FormatConditions
    {
        private readonly IProperties cells;

        internal FormatConditions(IProperties cells)
        {
            this.cells = cells;
        }

        private List<FormatCondition> Conditions => cells.Get("FormatConditions", null) as List<FormatCondition> ?? new List<FormatCondition>();

        public int Count => Conditions.Count;

        /// <summary>Object, as in Excel.</summary>
        [IndexerName("Item")]
        public object this[object Index] => Conditions[Convert.ToInt32(Index) - 1];

        /// <summary>Type: XlFormatConditionType (1 cell value, 2 expression); Operator: XlFormatConditionOperator (1 between, ...).</summary>
        public object Add(int Type, object Operator = null, object Formula1 = null, object Formula2 = null)
        {
            FormatCondition condition = new FormatCondition
            {
                Type = Type,
                Operator = Application.Given(Operator) ? Convert.ToInt32(Operator) : 0,
                Formula1 = Convert.ToString(Formula1),
                Formula2 = Convert.ToString(Formula2)
            };
            List<FormatCondition> conditions = new List<FormatCondition>(Conditions) { condition };
            cells.Set("FormatConditions", conditions);
            return condition;
        }
    }

    public class FormatCondition
    {
        public int Type { get; set; }
        public int Operator { get; set; }
        public string Formula1 { get; set; }
        public string Formula2 { get; set; }
        public Font Font { get; } = new Font(new PropertyBag());
    }

    public class Validation
    {
        private readonly IProperties cells;

        internal Validation(IProperties cells)
        {
            this.cells = cells;
        }

        /// <summary>XlDVType: 0 any value, 1 whole number, 2 decimal, 3 list, 4 date, ...</summary>
        public object Type => cells.Get("Validation.Type", 0);

        /// <summary>
        /// Only Type is kept, AlertStyle, Operator and the formulas are dropped, and a second Add
        /// overwrites, unlike Excel, which keeps them all and fails while the cells already have
        /// validation.
        /// </summary>
        public void Add(int Type, object AlertStyle = null, object Operator = null, object Formula1 = null, object Formula2 = null) =>
            cells.Set("Validation.Type", Type);
    }
}
