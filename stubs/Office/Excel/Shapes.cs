// Stands in for Microsoft Excel's drawing objects (Microsoft.Office.Interop.Excel Shapes, Shape, LineFormat,
// FillFormat, ColorFormat, TextEffectFormat, ShadowFormat): each keeps what is set on it. A shape starts as Excel
// draws it: pictures without outline, other shapes with outline and fill, no shadow.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.CompilerServices;
using Microsoft.Office.Core;

namespace Microsoft.Office.Interop.Excel
{
    public class Shapes : IEnumerable
    {
        private readonly List<Shape> shapes = new List<Shape>();
        private int added;

        public int Count => shapes.Count;

        /// <summary>A shape by its 1-based position or by its name.</summary>
        [IndexerName("Item")]
        public Shape this[object Index] =>
            Index is string name ? shapes.Find(s => s.Name == name) : shapes[Convert.ToInt32(Index) - 1];

        internal Shape Add(MsoShapeType type, string name)
        {
            Shape shape = new Shape(type, name + " " + ++added);
            shapes.Add(shape);
            return shape;
        }

        public IEnumerator GetEnumerator() => shapes.GetEnumerator();
    }

    public class Shape
    {
        internal Shape(MsoShapeType type, string name)
        {
            Type = type;
            Name = name;
            MsoTriState drawn = type == MsoShapeType.msoPicture ? MsoTriState.msoFalse : MsoTriState.msoTrue;
            Line.Visible = drawn;
            Fill.Visible = drawn;
        }

        /// <summary>Kept as set: a group, SmartArt, ... is made by setting its type.</summary>
        public MsoShapeType Type { get; set; }
        public string Name { get; set; }
        /// <summary>MsoShapeStyleIndex: 0 when no preset style is applied.</summary>
        public int ShapeStyle { get; set; }
        public LineFormat Line { get; } = new LineFormat();
        public FillFormat Fill { get; } = new FillFormat();
        public TextEffectFormat TextEffect { get; } = new TextEffectFormat();
        public ShadowFormat Shadow { get; } = new ShadowFormat();
        public ReflectionFormat Reflection { get; } = new ReflectionFormat();
        public GlowFormat Glow { get; } = new GlowFormat();
        public SoftEdgeFormat SoftEdge { get; } = new SoftEdgeFormat();
        internal ChartObject ChartObject { get; set; }
    }

    public class LineFormat
    {
        public MsoTriState Visible { get; set; }
    }

    public class FillFormat
    {
        public MsoTriState Visible { get; set; }
        public ColorFormat BackColor { get; } = new ColorFormat();
    }

    public class ColorFormat
    {
        /// <summary>Office RGB: red + green * 256 + blue * 65536.</summary>
        public int RGB { get; set; }
    }

    public class TextEffectFormat
    {
        public string Text { get; set; } = "";
        /// <summary>MsoPresetTextEffect: 0 to 49 for WordArt styles, -2 for text that is not WordArt.</summary>
        public int PresetTextEffect { get; set; } = -2;
        public string FontName { get; set; } = "Calibri";
        public float FontSize { get; set; } = 11;
        public MsoTriState FontBold { get; set; }
        public MsoTextEffectAlignment Alignment { get; set; } = MsoTextEffectAlignment.msoTextEffectAlignmentLeft;
    }

    public class ShadowFormat
    {
        /// <summary>msoShadowMixed while the shape has no shadow, as Office reports it.</summary>
        public MsoShadowType Type { get; set; } = MsoShadowType.msoShadowMixed;
    }
}
