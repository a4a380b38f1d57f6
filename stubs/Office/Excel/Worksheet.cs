// Stands in for Microsoft Excel's worksheet (Microsoft.Office.Interop.Excel.Worksheet). The sheet keeps what is
// set on its cells, rows and columns: a value set on a whole row or column applies to each of its cells, as in
// Excel, and a cell's own value comes first.
using System;
using System.Collections.Generic;
using System.Linq;

namespace Microsoft.Office.Interop.Excel
{
    public class Worksheet
    {
        internal const int MaxRows = 1048576, MaxColumns = 16384;

        private readonly Sheets sheets;
        private readonly Dictionary<(int Row, int Column), Dictionary<string, object>> cells = new Dictionary<(int, int), Dictionary<string, object>>();
        private readonly Dictionary<int, Dictionary<string, object>> rowFormats = new Dictionary<int, Dictionary<string, object>>();
        private readonly Dictionary<int, Dictionary<string, object>> columnFormats = new Dictionary<int, Dictionary<string, object>>();
        private readonly Dictionary<string, object> sheetFormat = new Dictionary<string, object>();
        private readonly Dictionary<int, Dictionary<string, object>> rowSizes = new Dictionary<int, Dictionary<string, object>>();
        private readonly Dictionary<int, Dictionary<string, object>> columnSizes = new Dictionary<int, Dictionary<string, object>>();
        private readonly ChartObjects chartObjects;
        private int activeRow = 1, activeColumn = 1;

        internal Worksheet(Sheets sheets, string name)
        {
            this.sheets = sheets;
            Name = name;
            Shapes = new Shapes();
            chartObjects = new ChartObjects(Shapes);
        }

        public string Name { get; set; }
        public int Index => sheets.IndexOf(this);
        public Application Application => sheets.Workbook.Application;
        public PageSetup PageSetup { get; } = new PageSetup();
        public Tab Tab { get; } = new Tab();
        public Shapes Shapes { get; }

        public Range Cells => new Range(this, 1, 1, MaxRows, MaxColumns, RangeKind.Cells);
        public Range Rows => new Range(this, 1, 1, MaxRows, MaxColumns, RangeKind.Rows);
        public Range Columns => new Range(this, 1, 1, MaxRows, MaxColumns, RangeKind.Columns);

        /// <summary>The smallest block holding every cell that has a value or a format; A1 on an empty sheet.</summary>
        public Range UsedRange =>
            cells.Count == 0
                ? new Range(this, 1, 1, 1, 1)
                : new Range(this, cells.Keys.Min(k => k.Row), cells.Keys.Min(k => k.Column), cells.Keys.Max(k => k.Row), cells.Keys.Max(k => k.Column));

        internal Range ActiveCell => new Range(this, activeRow, activeColumn, activeRow, activeColumn);

        /// <summary>An address ("B3", "A1:C4", "C:D", "2:2") or a Range, and optionally a second corner.</summary>
        public Range Range(object Cell1, object Cell2 = null)
        {
            // Only A1-style addresses are read here, with their parts joined by colons. Excel also
            // accepts defined names and comma-separated areas, which this stub does not parse.
            Range first = Cell1 as Range ?? Parse(Convert.ToString(Cell1));
            if (!Application.Given(Cell2)) return first;
            Range second = Cell2 as Range ?? Parse(Convert.ToString(Cell2));
            return new Range(this, Math.Min(first.R1, second.R1), Math.Min(first.C1, second.C1), Math.Max(first.R2, second.R2), Math.Max(first.C2, second.C2));
        }

        /// <summary>With no argument the sheet's ChartObjects collection, else one ChartObject; Object, as in Excel.</summary>
        public object ChartObjects(object Index = null) => Application.Given(Index) ? chartObjects[Index] : chartObjects;

        /// <summary>Excel shows the print preview until the user closes it; here nothing is shown.</summary>
        public void PrintPreview(object EnableChanges = null)
        {
        }

        public void Activate()
        {
            sheets.Active = this;
            sheets.Workbook.Activate();
        }

        public void Move(object Before = null, object After = null) => sheets.Move(this, Before, After);

        internal void ActivateCell(int row, int column)
        {
            Activate();
            activeRow = row;
            activeColumn = column;
        }

        internal Range Parse(string address)
        {
            int r1 = MaxRows, c1 = MaxColumns, r2 = 1, c2 = 1;
            foreach (string part in address.Replace("$", "").Split(':'))
            {
                int i = 0, column = 0;
                while (i < part.Length && char.IsLetter(part[i]))
                    column = column * 26 + char.ToUpperInvariant(part[i++]) - 'A' + 1;
                // A row part that is not a number makes int.Parse throw a FormatException here,
                // where Excel throws a COMException for a bad address.
                int row = i < part.Length ? int.Parse(part.Substring(i)) : 0;
                r1 = Math.Min(r1, row == 0 ? 1 : row);
                r2 = Math.Max(r2, row == 0 ? MaxRows : row);
                c1 = Math.Min(c1, column == 0 ? 1 : column);
                c2 = Math.Max(c2, column == 0 ? MaxColumns : column);
            }
            return new Range(this, r1, c1, r2, c2);
        }

        // Cell formats and values: a cell's own value, else its row's, else its column's, else the sheet's.
        internal object Lookup(int row, int column, string key, object byDefault)
        {
            if (cells.TryGetValue((row, column), out var bag) && bag.TryGetValue(key, out object value)) return value;
            if (rowFormats.TryGetValue(row, out bag) && bag.TryGetValue(key, out value)) return value;
            if (columnFormats.TryGetValue(column, out bag) && bag.TryGetValue(key, out value)) return value;
            return sheetFormat.TryGetValue(key, out value) ? value : byDefault;
        }

        /// <summary>The cells that stand for a block: those set, and the first one past them, which is like all the rest.</summary>
        internal IEnumerable<(int Row, int Column)> Positions(int r1, int c1, int r2, int c2)
        {
            int lastRow = cells.Keys.Select(k => k.Row).Concat(rowFormats.Keys).DefaultIfEmpty(0).Max() + 1;
            int lastColumn = cells.Keys.Select(k => k.Column).Concat(columnFormats.Keys).DefaultIfEmpty(0).Max() + 1;
            for (int r = r1; r <= Math.Max(r1, Math.Min(r2, lastRow)); r++)
                for (int c = c1; c <= Math.Max(c1, Math.Min(c2, lastColumn)); c++)
                    yield return (r, c);
        }

        internal void SetCells(int r1, int c1, int r2, int c2, string key, object value)
        {
            bool wholeRows = c1 == 1 && c2 == MaxColumns, wholeColumns = r1 == 1 && r2 == MaxRows;
            if (wholeRows && wholeColumns)
            {
                sheetFormat[key] = value;
                foreach (var bag in cells.Values.Concat(rowFormats.Values).Concat(columnFormats.Values)) bag.Remove(key);
                DropEmptyCells();
            }
            else if (wholeRows)
            {
                for (int r = r1; r <= r2; r++) Bag(rowFormats, r)[key] = value;
                foreach (var cell in cells.Where(c => c.Key.Row >= r1 && c.Key.Row <= r2)) cell.Value[key] = value;
            }
            else if (wholeColumns)
            {
                for (int c = c1; c <= c2; c++) Bag(columnFormats, c)[key] = value;
                foreach (var cell in cells.Where(c => c.Key.Column >= c1 && c.Key.Column <= c2)) cell.Value[key] = value;
                foreach (int r in rowFormats.Where(f => f.Value.ContainsKey(key)).Select(f => f.Key).ToList())
                    for (int c = c1; c <= c2; c++) Cell(r, c)[key] = value;
            }
            else
            {
                for (int r = r1; r <= r2; r++)
                    for (int c = c1; c <= c2; c++)
                        if (value == null) Cell(r, c).Remove(key);
                        else Cell(r, c)[key] = value;
                DropEmptyCells();
            }
        }

        // Row heights, column widths and hidden rows/columns belong to the rows and columns themselves.
        internal object Size(bool column, int index, string key, object byDefault)
        {
            var sizes = column ? columnSizes : rowSizes;
            if (sizes.TryGetValue(index, out var bag) && bag.TryGetValue(key, out object value)) return value;
            return sizes.TryGetValue(0, out bag) && bag.TryGetValue(key, out value) ? value : byDefault;
        }

        internal int LastSized(bool column) => (column ? columnSizes : rowSizes).Keys.DefaultIfEmpty(0).Max();

        internal void SetSize(bool column, int first, int last, string key, object value)
        {
            var sizes = column ? columnSizes : rowSizes;
            if (first == 1 && last == (column ? MaxColumns : MaxRows))
            {
                foreach (var bag in sizes.Values) bag.Remove(key);
                first = last = 0;
            }
            for (int i = first; i <= last; i++) Bag(sizes, i)[key] = value;
        }

        private Dictionary<string, object> Cell(int row, int column)
        {
            if (!cells.TryGetValue((row, column), out var bag)) cells[(row, column)] = bag = new Dictionary<string, object>();
            return bag;
        }

        private static Dictionary<string, object> Bag(Dictionary<int, Dictionary<string, object>> bags, int index)
        {
            if (!bags.TryGetValue(index, out var bag)) bags[index] = bag = new Dictionary<string, object>();
            return bag;
        }

        private void DropEmptyCells()
        {
            foreach (var key in cells.Where(c => c.Value.Count == 0).Select(c => c.Key).ToList()) cells.Remove(key);
        }
    }
}
