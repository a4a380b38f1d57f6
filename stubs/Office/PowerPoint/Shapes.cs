// Stands in for PowerPoint's shapes and their formats (Microsoft.Office.Interop.PowerPoint Shapes, ShapeRange,
// GroupShapes, Shape, AnimationSettings, TextFrame, TextFrame2, TextRange, TextEffectFormat, Font, ColorFormat,
// ParagraphFormat, BulletFormat, FillFormat, LineFormat, ShadowFormat, OLEFormat): each keeps what is set on it.
// A shape's text and font are one: TextFrame, TextFrame2 and TextEffect all show the same text, as in PowerPoint.
// A shape starts as PowerPoint draws it: only an AutoShape has outline and fill, none has a shadow.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using Microsoft.Office.Core;

namespace Microsoft.Office.Interop.PowerPoint
{
    public class Shapes : IEnumerable
    {
        private readonly Slide slide;
        private readonly List<Shape> shapes = new List<Shape>();
        private int added;

        internal Shapes(Slide slide)
        {
            this.slide = slide;
        }

        public int Count => shapes.Count;

        /// <summary>A shape by its 1-based position (any number type) or by its name.</summary>
        [IndexerName("Item")]
        public Shape this[object Index] =>
            Index is string name
                ? shapes.Find(s => s.Name == name) ?? throw new COMException("Item " + name + " not found in the Shapes collection.")
                : shapes[Convert.ToInt32(Index) - 1];

        /// <summary>The slide's title placeholder.</summary>
        public Shape Title => shapes.Find(s => s.IsTitle) ?? throw new COMException("Shapes.Title : Invalid request. This slide has no title.");

        public Shape AddTextbox(int Orientation, float Left, float Top, float Width, float Height) => Add(MsoShapeType.msoTextBox, "TextBox");

        /// <summary>Puts the title placeholder (back) on the slide.</summary>
        public Shape AddTitle()
        {
            Shape title = new Shape(slide, MsoShapeType.msoPlaceholder, "Title " + ++added) { IsTitle = true };
            shapes.Insert(0, title);
            return title;
        }

        /// <summary>Index: a position, a name, or an array of them.</summary>
        public ShapeRange Range(object Index)
        {
            IEnumerable<object> indexes = Index is Array many ? many.Cast<object>() : new[] { Index };
            return new ShapeRange(indexes.Select(i => this[i]).ToList(), this);
        }

        internal Shape Add(MsoShapeType type, string name)
        {
            Shape shape = new Shape(slide, type, name + " " + ++added);
            shapes.Add(shape);
            return shape;
        }

        internal void Remove(Shape shape) => shapes.Remove(shape);

        public IEnumerator GetEnumerator() => shapes.ToList().GetEnumerator();
    }

    public class ShapeRange : IEnumerable
    {
        private readonly List<Shape> shapes;
        private readonly Shapes owner;

        internal ShapeRange(List<Shape> shapes, Shapes owner = null)
        {
            this.shapes = shapes;
            this.owner = owner;
        }

        public int Count => shapes.Count;

        [IndexerName("Item")]
        public Shape this[object Index] => shapes[Convert.ToInt32(Index) - 1];

        public FillFormat Fill => shapes[0].Fill;

        /// <summary>Makes the shapes one group shape (msoGroup) whose GroupItems they are.</summary>
        public Shape Group()
        {
            Shape group = owner.Add(MsoShapeType.msoGroup, "Group");
            foreach (Shape shape in shapes)
            {
                owner.Remove(shape);
                group.Items.Add(shape);
            }
            return group;
        }

        public IEnumerator GetEnumerator() => shapes.GetEnumerator();
    }

    public class GroupShapes
    {
        private readonly List<Shape> items;

        internal GroupShapes(List<Shape> items)
        {
            this.items = items;
        }

        public int Count => items.Count;

        [IndexerName("Item")]
        public Shape this[object Index] => items[Convert.ToInt32(Index) - 1];
    }

    public class Shape
    {
        private readonly TextRange2 text = new TextRange2();
        private readonly ParagraphFormat paragraphFormat = new ParagraphFormat();
        private readonly ColorFormat textColor = new ColorFormat();

        internal Shape(Slide slide, MsoShapeType type, string name)
        {
            Slide = slide;
            Type = type;
            Name = name;
            text.Font.Name = "Calibri";
            text.Font.Size = 18;
            MsoTriState drawn = type == MsoShapeType.msoAutoShape ? MsoTriState.msoTrue : MsoTriState.msoFalse;
            Line.Visible = drawn;
            Line.Weight = type == MsoShapeType.msoAutoShape ? 0.75f : 0;
            Fill.Visible = drawn;
            TextEffect = new TextEffectFormat(text);
        }

        /// <summary>Kept as set: SmartArt, an embedded object, ... is made by setting its type.</summary>
        public MsoShapeType Type { get; set; }
        public string Name { get; set; }
        /// <summary>MsoAutoShapeType: 1 rectangle, 9 oval, ...</summary>
        public int AutoShapeType { get; set; } = 1;
        /// <summary>Degrees.</summary>
        public float Rotation { get; set; }
        public MsoTriState VerticalFlip { get; set; } = MsoTriState.msoFalse;
        /// <summary>MsoShapeStyleIndex: 0 when no preset style is applied.</summary>
        public int ShapeStyle { get; set; }

        /// <summary>AutoShapes, callouts, placeholders, WordArt and text boxes hold text; pictures, groups, ... do not.</summary>
        public MsoTriState HasTextFrame =>
            Type == MsoShapeType.msoAutoShape || Type == MsoShapeType.msoCallout || Type == MsoShapeType.msoPlaceholder
            || Type == MsoShapeType.msoTextEffect || Type == MsoShapeType.msoTextBox ? MsoTriState.msoTrue : MsoTriState.msoFalse;

        public MsoTriState HasSmartArt => Type == MsoShapeType.msoSmartArt ? MsoTriState.msoTrue : MsoTriState.msoFalse;

        /// <summary>The shape's text; a shape without text frame fails as in PowerPoint.</summary>
        public TextFrame TextFrame =>
            HasTextFrame == MsoTriState.msoTrue ? new TextFrame(new TextRange(text, textColor, paragraphFormat)) : throw new COMException("This shape does not have a text frame.");

        public TextFrame2 TextFrame2 => new TextFrame2(text);
        public TextEffectFormat TextEffect { get; }
        public AnimationSettings AnimationSettings { get; } = new AnimationSettings();
        public FillFormat Fill { get; } = new FillFormat();
        public LineFormat Line { get; } = new LineFormat();
        public ShadowFormat Shadow { get; } = new ShadowFormat();
        public ReflectionFormat Reflection { get; } = new ReflectionFormat();
        public GlowFormat Glow { get; } = new GlowFormat();
        public SoftEdgeFormat SoftEdge { get; } = new SoftEdgeFormat();
        public SmartArt SmartArt { get; } = new SmartArt();
        public OLEFormat OLEFormat { get; } = new OLEFormat();
        public GroupShapes GroupItems => new GroupShapes(Items);

        internal Slide Slide { get; }
        internal bool IsTitle { get; set; }
        internal List<Shape> Items { get; } = new List<Shape>();

        /// <summary>Selects the shape in the presentation's window (Replace: instead of the shapes selected before).</summary>
        public void Select(MsoTriState Replace = MsoTriState.msoTrue) => Slide.Window.Selection.Select(this, Replace != MsoTriState.msoFalse);
    }

    public class AnimationSettings
    {
        public MsoTriState Animate { get; set; } = MsoTriState.msoFalse;
        /// <summary>PpEntryEffect: 0 none, ...</summary>
        public int EntryEffect { get; set; }
        public PpAdvanceMode AdvanceMode { get; set; } = PpAdvanceMode.ppAdvanceOnClick;
        /// <summary>Seconds.</summary>
        public float AdvanceTime { get; set; }
    }

    public class TextFrame
    {
        internal TextFrame(TextRange textRange)
        {
            TextRange = textRange;
        }

        public TextRange TextRange { get; }
        public MsoTriState HasText => TextRange.Text.Length > 0 ? MsoTriState.msoTrue : MsoTriState.msoFalse;
    }

    public class TextFrame2
    {
        internal TextFrame2(TextRange2 textRange)
        {
            TextRange = textRange;
        }

        public TextRange2 TextRange { get; }
    }

    public class TextRange
    {
        private readonly TextRange2 text;

        internal TextRange(TextRange2 text, ColorFormat color, ParagraphFormat paragraphFormat)
        {
            this.text = text;
            Font = new Font(text.Font, color);
            ParagraphFormat = paragraphFormat;
        }

        public string Text { get => text.Text; set => text.Text = value ?? ""; }
        public Font Font { get; }
        public ParagraphFormat ParagraphFormat { get; }
        /// <summary>A text range counts as one range.</summary>
        public int Count => 1;
    }

    public class TextEffectFormat
    {
        private readonly TextRange2 text;

        internal TextEffectFormat(TextRange2 text)
        {
            this.text = text;
        }

        public string Text { get => text.Text; set => text.Text = value ?? ""; }
        public string FontName { get => text.Font.Name; set => text.Font.Name = value; }
        public float FontSize { get => text.Font.Size; set => text.Font.Size = value; }
        public MsoTriState FontBold { get => text.Font.Bold; set => text.Font.Bold = value; }
        /// <summary>MsoPresetTextEffect: 0 to 49 for WordArt styles, -2 for text that is not WordArt.</summary>
        public int PresetTextEffect { get; set; } = -2;
        public MsoTextEffectAlignment Alignment { get; set; } = MsoTextEffectAlignment.msoTextEffectAlignmentLeft;
    }

    public class Font
    {
        private readonly Font2 font;

        internal Font(Font2 font, ColorFormat color)
        {
            this.font = font;
            Color = color;
        }

        public string Name { get => font.Name; set => font.Name = value; }
        public float Size { get => font.Size; set => font.Size = value; }
        public MsoTriState Bold { get => font.Bold; set => font.Bold = value; }
        public ColorFormat Color { get; }
    }

    public class ColorFormat
    {
        /// <summary>Office RGB: red + green * 256 + blue * 65536.</summary>
        public int RGB { get; set; }
    }

    public class ParagraphFormat
    {
        public BulletFormat Bullet { get; } = new BulletFormat();
        /// <summary>Lines.</summary>
        public float SpaceWithin { get; set; } = 1;
    }

    public class BulletFormat
    {
        public PpBulletType Type { get; set; } = PpBulletType.ppBulletNone;
        public Font Font { get; } = new Font(new Font2(), new ColorFormat());
    }

    public class FillFormat
    {
        public MsoTriState Visible { get; set; }
        public MsoFillType Type { get; set; } = MsoFillType.msoFillSolid;
        /// <summary>MsoPatternType: -2 while the fill is not a pattern.</summary>
        public int Pattern { get; set; } = -2;
        public MsoGradientStyle GradientStyle { get; set; } = MsoGradientStyle.msoGradientMixed;
        public string TextureName { get; set; } = "";
        /// <summary>0 opaque to 1 clear.</summary>
        public float Transparency { get; set; }
        public ColorFormat ForeColor { get; } = new ColorFormat();
        public ColorFormat BackColor { get; } = new ColorFormat();
    }

    public class LineFormat
    {
        public MsoTriState Visible { get; set; }
        /// <summary>Points.</summary>
        public float Weight { get; set; }
    }

    public class ShadowFormat
    {
        public MsoTriState Visible { get; set; } = MsoTriState.msoFalse;
        /// <summary>msoShadowMixed while the shape has no shadow, as Office reports it.</summary>
        public MsoShadowType Type { get; set; } = MsoShadowType.msoShadowMixed;
        /// <summary>MsoShadowStyle: 1 inner, 2 outer.</summary>
        public int Style { get; set; }
    }

    public class OLEFormat
    {
        /// <summary>The embedded object's kind, e.g. "Excel.Sheet.12".</summary>
        public string ProgID { get; set; } = "";
    }
}
