// Stands in for Microsoft Excel's embedded charts (Microsoft.Office.Interop.Excel ChartObjects, ChartObject,
// Chart, Legend, Axis, AxisTitle, ChartTitle, SeriesCollection, Series): each keeps what is set on it. An
// embedded chart is also a shape of the sheet (msoChart), as in Excel.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.CompilerServices;
using Microsoft.Office.Core;

namespace Microsoft.Office.Interop.Excel
{
    public class ChartObjects
    {
        private readonly Shapes shapes;

        internal ChartObjects(Shapes shapes)
        {
            this.shapes = shapes;
        }

        private List<ChartObject> Charts => shapes.OfType<Shape>().Where(s => s.ChartObject != null).Select(s => s.ChartObject).ToList();

        public int Count => Charts.Count;

        /// <summary>Object, as in Excel.</summary>
        [IndexerName("Item")]
        public object this[object Index] => Charts[Convert.ToInt32(Index) - 1];

        public ChartObject Add(double Left, double Top, double Width, double Height)
        {
            Shape shape = shapes.Add(MsoShapeType.msoChart, "Chart");
            shape.ChartObject = new ChartObject();
            return shape.ChartObject;
        }
    }

    public class ChartObject
    {
        public Chart Chart { get; } = new Chart();
    }

    public class Chart
    {
        private readonly Dictionary<(int, XlAxisGroup), Axis> axes = new Dictionary<(int, XlAxisGroup), Axis>();
        private readonly SeriesCollection series = new SeriesCollection();

        /// <summary>XlChartType: 51 clustered column, 4 line, 5 pie, ...</summary>
        public int ChartType { get; set; } = 51;
        public object ChartStyle { get; set; } = 2;
        public bool HasLegend { get; set; } = true;
        public Legend Legend { get; } = new Legend();
        public ChartTitle ChartTitle { get; } = new ChartTitle();

        /// <summary>Type: XlAxisType, 1 category, 2 value, 3 series. Object, as in Excel.</summary>
        public object Axes(object Type, XlAxisGroup AxisGroup = XlAxisGroup.xlPrimary)
        {
            var key = (Convert.ToInt32(Type), AxisGroup);
            if (!axes.TryGetValue(key, out Axis axis)) axes[key] = axis = new Axis();
            return axis;
        }

        /// <summary>With no argument the collection, else one series; Object, as in Excel.</summary>
        public object SeriesCollection(object Index = null) => Application.Given(Index) ? (object)series[Index] : series;
    }

    public class Legend
    {
        /// <summary>XlLegendPosition: -4152 right, -4107 bottom, -4131 left, -4160 top, 2 corner.</summary>
        public int Position { get; set; } = -4152;
    }

    public class Axis
    {
        public AxisTitle AxisTitle { get; } = new AxisTitle();
        /// <summary>XlScaleType: -4132 linear, -4133 logarithmic.</summary>
        public int ScaleType { get; set; } = -4132;
        public bool ReversePlotOrder { get; set; }
        public double MaximumScale { get; set; }
        public double MinimumScale { get; set; }
        public double MajorUnit { get; set; }
        public double MinorUnit { get; set; }
    }

    public class AxisTitle
    {
        public string Text { get; set; } = "";
    }

    public class ChartTitle
    {
        public string Text { get; set; } = "";
    }

    public class SeriesCollection
    {
        private readonly List<Series> series = new List<Series>();

        public int Count => series.Count;

        [IndexerName("Item")]
        public Series this[object Index] => series[Convert.ToInt32(Index) - 1];
    }

    public class Series
    {
        public string Name { get; set; } = "";
    }
}
