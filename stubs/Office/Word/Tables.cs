// Stands in for Microsoft Word's tables: Tables, Table, Rows, Row, Columns, Column, Cells, Cell,
// Shading, Borders and Border. Each keeps what is set on it.
using System;
using System.Collections.Generic;
using System.Runtime.CompilerServices;

namespace Microsoft.Office.Interop.Word
{
    public class Tables : WordCollection<Table>
    {
        /// <summary>Inserts a table of the given size with Word's default grid borders.</summary>
        public Table Add(Range Range, int NumRows, int NumColumns, object DefaultTableBehavior = null, object AutoFitBehavior = null)
        {
            Table table = new Table();
            for (int r = 0; r < NumRows; r++)
            {
                Row row = table.Rows.Add();
                for (int c = 0; c < NumColumns; c++) row.Cells.Add();
            }
            for (int c = 0; c < NumColumns; c++) table.Columns.Add();
            return Keep(table);
        }
    }

    public class Table
    {
        public Rows Rows { get; } = new Rows();
        public Columns Columns { get; } = new Columns();
        public Range Range { get; } = new Range();
        public Shading Shading { get; } = new Shading();
        public Borders Borders { get; } = new Borders(WdLineStyle.wdLineStyleSingle);

        public Cell Cell(int Row, int Column) => Rows[Row].Cells[Column];
    }

    public class Rows : WordCollection<Row>
    {
        public int HeadingFormat { get; set; }
    }

    public class Row
    {
        public Cells Cells { get; } = new Cells();
        public float Height { get; set; }
    }

    public class Columns : WordCollection<Column>
    {
    }

    public class Column
    {
        public float Width { get; set; }
    }

    public class Cells : WordCollection<Cell>
    {
    }

    public class Cell
    {
        public Range Range { get; } = new Range();
        public Shading Shading { get; } = new Shading();
    }

    public class Shading
    {
        /// <summary>WdColorIndex; 0 is automatic (no shading).</summary>
        public int BackgroundPatternColorIndex { get; set; }
    }

    /// <summary>The borders of a table or a page; every border type always exists.</summary>
    public class Borders
    {
        private readonly Dictionary<WdBorderType, Border> items = new Dictionary<WdBorderType, Border>();

        internal Borders(WdLineStyle lineStyle)
        {
            foreach (WdBorderType type in Enum.GetValues(typeof(WdBorderType)))
            {
                bool diagonal = type == WdBorderType.wdBorderDiagonalDown || type == WdBorderType.wdBorderDiagonalUp;
                items[type] = new Border { LineStyle = diagonal ? WdLineStyle.wdLineStyleNone : lineStyle };
            }
        }

        public int InsideColorIndex { get; set; }

        [IndexerName("Item")]
        public Border this[WdBorderType Index] => items[Index];
    }

    public class Border
    {
        public WdLineStyle LineStyle { get; set; }
        /// <summary>WdLineWidth in eighths of a point.</summary>
        public int LineWidth { get; set; } = 4;
        /// <summary>WdColorIndex; 0 is automatic.</summary>
        public int ColorIndex { get; set; }
        /// <summary>WdPageBorderArt; 0 is none.</summary>
        public int ArtStyle { get; set; }
    }
}
