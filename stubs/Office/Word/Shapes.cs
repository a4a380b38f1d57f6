// Stands in for Microsoft Word's drawing objects: Shapes, Shape, InlineShapes, InlineShape, ShapeRange,
// GroupShapes and their formats (fill, colour, line, 3-D, text frame, text effect, OLE). Each keeps what is set on it.
using Microsoft.Office.Core;

namespace Microsoft.Office.Interop.Word
{
    /// <summary>
    /// Keeps what is set on Word drawing objects and draws nothing; Add gives a new shape the
    /// collection's Count as its z-order position, and GroupItems is made on first read.
    /// </summary>
    public class Shapes : WordCollection<Shape>
    {
        /// <summary>Adds a shape of the given kind on top of the others.</summary>
        public Shape Add(MsoShapeType Type)
        {
            Shape shape = Add();
            shape.Type = Type;
            shape.ZOrderPosition = Count;
            return shape;
        }
    }

    public class ShapeRange : WordCollection<Shape>
    {
        /// <summary>
        /// Reads only the first shape's line format, whereas Word's line formatting on a range
        /// covers every shape in it.
        /// </summary>
        public LineFormat Line => this[1].Line;
    }

    public class GroupShapes : WordCollection<Shape>
    {
    }

    public class Shape
    {
        private GroupShapes groupItems;

        public MsoShapeType Type { get; set; }
        public string Name { get; set; } = "";
        public int ZOrderPosition { get; set; }
        public float Rotation { get; set; }
        public MsoTriState HorizontalFlip { get; set; }
        public MsoTriState HasSmartArt { get; set; }
        public FillFormat Fill { get; } = new FillFormat();
        public LineFormat Line { get; } = new LineFormat();
        public ThreeDFormat ThreeD { get; } = new ThreeDFormat();
        public TextFrame TextFrame { get; } = new TextFrame();
        public TextEffectFormat TextEffect { get; } = new TextEffectFormat();
        public GroupShapes GroupItems => groupItems ?? (groupItems = new GroupShapes());
    }

    public class InlineShapes : WordCollection<InlineShape>
    {
    }

    public class InlineShape
    {
        public WdInlineShapeType Type { get; set; } = WdInlineShapeType.wdInlineShapePicture;
        public TextEffectFormat TextEffect { get; } = new TextEffectFormat();
        public OLEFormat OLEFormat { get; } = new OLEFormat();
    }

    public class FillFormat
    {
        public MsoFillType Type { get; set; } = MsoFillType.msoFillSolid;
        public MsoTriState Visible { get; set; } = MsoTriState.msoTrue;
        public ColorFormat ForeColor { get; } = new ColorFormat();
        public MsoGradientStyle GradientStyle { get; set; }
        /// <summary>MsoPatternType; 0 is none.</summary>
        public int Pattern { get; set; }
        public string TextureName { get; set; } = "";
        public float Transparency { get; set; }
    }

    public class ColorFormat
    {
        /// <summary>Office RGB: red + green * 256 + blue * 65536.</summary>
        public int RGB { get; set; }
        public float Brightness { get; set; }
    }

    public class LineFormat
    {
        public MsoTriState Visible { get; set; } = MsoTriState.msoTrue;
    }

    public class ThreeDFormat
    {
        public float RotationZ { get; set; }
    }

    public class TextFrame
    {
        public Range TextRange { get; } = new Range();
    }

    public class TextEffectFormat
    {
        public string Text { get; set; } = "";
        /// <summary>MsoPresetTextEffect.</summary>
        public int PresetTextEffect { get; set; }
    }

    public class OLEFormat
    {
        public string ProgID { get; set; } = "";
    }
}
