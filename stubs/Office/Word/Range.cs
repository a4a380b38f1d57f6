// Stands in for Microsoft Word's Range and what hangs on it: Font, ListFormat, Sentences, Words,
// Paragraphs, comments, hyperlinks, bookmarks, content controls and tab stops. A range keeps the text
// and formatting set on it; the formatting flags are Word's integers (0 false, -1 true, 9999999 mixed).
using System;

namespace Microsoft.Office.Interop.Word
{
    public class Range
    {
        private Sentences sentences;
        private Words words;
        private Paragraphs paragraphs;
        private InlineShapes inlineShapes;
        private Hyperlinks hyperlinks;
        private Bookmarks bookmarks;
        private ContentControls contentControls;
        private Comments comments;

        public string Text { get; set; } = "";
        public int Start { get; set; }
        public int End { get; set; }
        public Font Font { get; } = new Font();
        public ListFormat ListFormat { get; } = new ListFormat();
        public ParagraphFormat ParagraphFormat { get; } = new ParagraphFormat();
        /// <summary>WdColorIndex; 0 is no highlight.</summary>
        public int HighlightColorIndex { get; set; }
        /// <summary>WdCharacterCase.</summary>
        public int Case { get; set; }

        public int Bold { get => Font.Bold; set => Font.Bold = value; }
        public int Italic { get => Font.Italic; set => Font.Italic = value; }
        public int Underline { get => Font.Underline; set => Font.Underline = value; }

        public Sentences Sentences => sentences ?? (sentences = new Sentences(this));
        public Words Words => words ?? (words = new Words(this));
        public Paragraphs Paragraphs => paragraphs ?? (paragraphs = new Paragraphs());
        public InlineShapes InlineShapes => inlineShapes ?? (inlineShapes = new InlineShapes());
        public Hyperlinks Hyperlinks => hyperlinks ?? (hyperlinks = new Hyperlinks());
        public Bookmarks Bookmarks => bookmarks ?? (bookmarks = new Bookmarks());
        public ContentControls ContentControls => contentControls ?? (contentControls = new ContentControls());
        public Comments Comments => comments ?? (comments = new Comments());
    }

    public class Font
    {
        public string Name { get; set; } = "Calibri";
        public float Size { get; set; } = 11;
        public int Bold { get; set; }
        public int Italic { get; set; }
        /// <summary>WdUnderline; 0 is none.</summary>
        public int Underline { get; set; }
        public int Subscript { get; set; }
        public int Superscript { get; set; }
        public int SmallCaps { get; set; }
        public int AllCaps { get; set; }
        public int StrikeThrough { get; set; }
        public int DoubleStrikeThrough { get; set; }
        public int Shadow { get; set; }
        public int Outline { get; set; }
        public int Emboss { get; set; }
        /// <summary>WdColor; -16777216 is automatic.</summary>
        public int Color { get; set; } = -16777216;
        /// <summary>WdColorIndex; 0 is automatic.</summary>
        public int ColorIndex { get; set; }
        public int Scaling { get; set; } = 100;
        public float Spacing { get; set; }
        public int Position { get; set; }
        /// <summary>WdAnimation; 0 is none.</summary>
        public int Animation { get; set; }
        public FillFormat Fill { get; } = new FillFormat();
        public ColorFormat TextColor { get; } = new ColorFormat();
    }

    public class ListFormat
    {
        /// <summary>WdListType; 0 is no list.</summary>
        public int ListType { get; set; }
        public string ListString { get; set; } = "";

        /// <summary>The numbered or bulleted paragraphs in the range: one when the range is in a list.</summary>
        public int CountNumberedItems(object NumberType = null, object Level = null) => ListType == 0 ? 0 : 1;
    }

    /// <summary>Sentences or words of a range, one after the other from the range's start.</summary>
    public abstract class TextUnits : WordCollection<Range>
    {
        private readonly Range owner;

        internal TextUnits(Range owner)
        {
            this.owner = owner;
        }

        /// <summary>Adds the next piece of text the candidate typed; its Start follows the previous one.</summary>
        public Range Add(string Text)
        {
            int start = items.Count > 0 ? items[items.Count - 1].End : owner.Start;
            return Keep(new Range { Text = Text, Start = start, End = start + Text.Length });
        }
    }

    public class Sentences : TextUnits
    {
        internal Sentences(Range owner) : base(owner)
        {
        }
    }

    public class Words : TextUnits
    {
        internal Words(Range owner) : base(owner)
        {
        }
    }

    public class Paragraphs : WordCollection<Paragraph>
    {
        public WdParagraphAlignment Alignment { get; set; }
        public int PageBreakBefore { get; set; }
    }

    public class Paragraph
    {
        public WdParagraphAlignment Alignment { get; set; }
        /// <summary>In points; 12 is single spacing.</summary>
        public float LineSpacing { get; set; } = 12;
        public float SpaceBefore { get; set; }
        public float SpaceAfter { get; set; }
        public int PageBreakBefore { get; set; }
        public DropCap DropCap { get; } = new DropCap();
        public TabStops TabStops { get; } = new TabStops();
    }

    public class ParagraphFormat
    {
        public WdParagraphAlignment Alignment { get; set; }
    }

    public class DropCap
    {
        /// <summary>WdDropPosition: 0 none, 1 dropped, 2 in margin.</summary>
        public int Position { get; set; }
    }

    public class TabStops : WordCollection<TabStop>
    {
        public TabStop Add(float Position, object Alignment = null, object Leader = null) => Keep(new TabStop { Position = Position });
    }

    public class TabStop
    {
        /// <summary>In points from the left margin.</summary>
        public float Position { get; set; }
    }

    public class Comments : WordCollection<Comment>
    {
        public Comment Add(Range Range, object Text = null) => Keep(new Comment { Index = Count + 1 });
    }

    public class Comment
    {
        public int Index { get; set; } = 1;
    }

    public class Hyperlinks : WordCollection<Hyperlink>
    {
        /// <summary>Links the anchor range to an address; the link is also found through the anchor's Hyperlinks.</summary>
        public Hyperlink Add(object Anchor, object Address = null, object SubAddress = null, object ScreenTip = null, object TextToDisplay = null, object Target = null)
        {
            Range anchor = Anchor as Range;
            Hyperlink link = new Hyperlink
            {
                Address = WordError.Given(Address) ? Convert.ToString(Address) : "",
                TextToDisplay = WordError.Given(TextToDisplay) ? Convert.ToString(TextToDisplay) : anchor?.Text ?? ""
            };
            if (anchor != null && anchor.Hyperlinks != this) anchor.Hyperlinks.Keep(link);
            return Keep(link);
        }
    }

    public class Hyperlink
    {
        public string Address { get; set; } = "";
        public string TextToDisplay { get; set; } = "";
    }

    public class Bookmarks : WordCollection<Bookmark>
    {
        /// <summary>Names a range; the bookmark is also found through the range's Bookmarks.</summary>
        public Bookmark Add(string Name, object Range = null)
        {
            Range range = Range as Range ?? new Range();
            Bookmark mark = new Bookmark { Name = Name, Range = range };
            if (range.Bookmarks != this) range.Bookmarks.Keep(mark);
            return Keep(mark);
        }
    }

    public class Bookmark
    {
        public string Name { get; set; } = "";
        public Range Range { get; set; } = new Range();
    }

    public class ContentControls : WordCollection<ContentControl>
    {
        /// <summary>Puts a content control on a range; it is also found through the range's ContentControls.</summary>
        public ContentControl Add(WdContentControlType Type = WdContentControlType.wdContentControlRichText, object Range = null)
        {
            Range range = Range as Range ?? new Range();
            ContentControl control = new ContentControl { Type = Type, Range = range };
            if (range.ContentControls != this) range.ContentControls.Keep(control);
            return Keep(control);
        }
    }

    public class ContentControl
    {
        public WdContentControlType Type { get; set; }
        public Range Range { get; set; } = new Range();
    }
}
