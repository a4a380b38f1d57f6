// Stands in for Microsoft Office's shared text and effect objects (Microsoft.Office.Core.TextRange2, Font2,
// ReflectionFormat, GlowFormat, SoftEdgeFormat, SmartArt, SmartArtColor): each keeps what is set on it.
namespace Microsoft.Office.Core
{
    public class TextRange2
    {
        public string Text { get; set; } = "";
        public Font2 Font { get; } = new Font2();
    }

    public class Font2
    {
        public string Name { get; set; } = "";
        public float Size { get; set; }
        public MsoTriState Bold { get; set; }
        public MsoTriState Italic { get; set; }
        /// <summary>MsoTextStrike in Office: 0 none, 1 single, 2 double.</summary>
        public int StrikeThrough { get; set; }
        public float Spacing { get; set; }
        public ReflectionFormat Reflection { get; } = new ReflectionFormat();
        /// <summary>MsoPresetTextEffect in Office.</summary>
        public int WordArtformat { get; set; }
    }

    public class ReflectionFormat
    {
        public MsoReflectionType Type { get; set; }
    }

    public class GlowFormat
    {
        public float Radius { get; set; }
    }

    public class SoftEdgeFormat
    {
        public MsoSoftEdgeType Type { get; set; }
    }

    public class SmartArt
    {
        public SmartArtColor Color { get; set; } = new SmartArtColor();
    }

    public class SmartArtColor
    {
        public string Name { get; set; } = "";
    }
}
