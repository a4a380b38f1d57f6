// Stands in for Microsoft Word's Document and the document-wide objects the code reads: PageSetup,
// Sections, headers and footers, mail merge, tables of contents and the attached template.
// Every value is kept as set; the defaults are those of a new blank Word document.
using System;
using System.Linq;
using System.Runtime.CompilerServices;

namespace Microsoft.Office.Interop.Word
{
    public class Document
    {
        private readonly Range content = new Range();
        private object attachedTemplate = new Template { Name = "Normal.dotm" };

        internal Document(Application application, string fullName)
        {
            Application = application;
            FullName = fullName;
            int cut = fullName.LastIndexOfAny(new[] { '\\', '/' });
            Path = cut < 0 ? "" : fullName.Substring(0, cut);
            Name = fullName.Substring(cut + 1);
            ActiveWindow = new Window(this);
            Sections.Add();
        }

        public Application Application { get; }
        public string FullName { get; }
        public string Path { get; }
        public string Name { get; }
        public bool ReadOnly { get; internal set; }
        public bool Saved { get; set; }
        public Window ActiveWindow { get; }

        public Sentences Sentences => content.Sentences;
        public Paragraphs Paragraphs => content.Paragraphs;
        public InlineShapes InlineShapes => content.InlineShapes;
        public Hyperlinks Hyperlinks => content.Hyperlinks;
        public Bookmarks Bookmarks => content.Bookmarks;
        public ContentControls ContentControls => content.ContentControls;
        public PageSetup PageSetup { get; } = new PageSetup();
        public Shape Background { get; } = new Shape();
        public Sections Sections { get; } = new Sections();
        public Tables Tables { get; } = new Tables();
        public Footnotes Footnotes { get; } = new Footnotes();
        public Shapes Shapes { get; } = new Shapes();
        public MailMerge MailMerge { get; } = new MailMerge();
        public TablesOfContents TablesOfContents { get; } = new TablesOfContents();
        public bool AutoHyphenation { get; set; }
        public bool TrackRevisions { get; set; }

        /// <summary>A Template; may be set to a template's path or name, as in Word.</summary>
        public object AttachedTemplate
        {
            get => attachedTemplate;
            set => attachedTemplate = value as Template ?? new Template { Name = System.IO.Path.GetFileName(Convert.ToString(value).Replace('\\', '/')) };
        }

        /// <summary>The whole document, or the range between two character positions (a sentence when one starts and ends there).</summary>
        public Range Range(object Start = null, object End = null)
        {
            if (!WordError.Given(Start) && !WordError.Given(End)) return content;
            int start = WordError.Given(Start) ? Convert.ToInt32(Start) : 0;
            int end = WordError.Given(End) ? Convert.ToInt32(End) : content.End;
            // Word returns a new Range on each call. Here, a call with no arguments, and a span
            // that matches a stored sentence, return the same shared object each time, so setting
            // one changes the other.
            return Sentences.items.FirstOrDefault(s => s.Start == start && s.End == end) ?? new Range { Start = start, End = end };
        }

        /// <summary>Words counted in the document text; pages are one more than the page breaks (Chr(12)) in it; otherwise characters.</summary>
        public int ComputeStatistics(WdStatistic Statistic, object IncludeFootnotesAndEndnotes = null)
        {
            string text = content.Text ?? "";
            switch (Statistic)
            {
                case WdStatistic.wdStatisticWords:
                    return text.Split(new[] { ' ', '\t', '\r', '\n', '\f', '\v', (char)7 }, StringSplitOptions.RemoveEmptyEntries).Length;
                case WdStatistic.wdStatisticPages:
                    // Word counts pages from the laid-out text, but here only page breaks count.
                    return text.Count(c => c == '\f') + 1;
                default:
                    // Lines, paragraphs and characters all give the full text length here, spaces
                    // included, whereas Word counts lines and paragraphs and leaves spaces out of
                    // wdStatisticCharacters.
                    return text.Length;
            }
        }

        public void Activate()
        {
            Application.ActiveDocument = this;
        }

        public void Save()
        {
            // This only marks the document saved, whereas Word writes the file.
            Saved = true;
        }

        public void Close(object SaveChanges = null, object OriginalFormat = null, object RouteDocument = null)
        {
            // SaveChanges is ignored and nothing is written.
            Application.Documents.Remove(this);
        }
    }

    public class Template
    {
        public string Name { get; set; } = "";
    }

    public class PageSetup
    {
        public float PageWidth { get; set; } = 612;
        public float PageHeight { get; set; } = 792;
        public float LeftMargin { get; set; } = 72;
        public float RightMargin { get; set; } = 72;
        public float TopMargin { get; set; } = 72;
        public float BottomMargin { get; set; } = 72;
        public float HeaderDistance { get; set; } = 36;
        public float FooterDistance { get; set; } = 36;
        /// <summary>WdOrientation: 0 portrait, 1 landscape.</summary>
        public int Orientation { get; set; }
        /// <summary>WdPaperSize: 2 is letter, 7 is A4.</summary>
        public int PaperSize { get; set; } = 2;
        public int DifferentFirstPageHeaderFooter { get; set; }
        public TextColumns TextColumns { get; } = new TextColumns();
        public LineNumbering LineNumbering { get; } = new LineNumbering();
    }

    public class TextColumns
    {
        public int Count { get; set; } = 1;
        public float Spacing { get; set; } = 36;
    }

    public class LineNumbering
    {
        public int Active { get; set; }
        public int StartingNumber { get; set; } = 1;
        public WdNumberingRule RestartMode { get; set; } = WdNumberingRule.wdRestartContinuous;
    }

    public class Sections : WordCollection<Section>
    {
    }

    public class Section
    {
        public Borders Borders { get; } = new Borders(WdLineStyle.wdLineStyleNone);
        public HeadersFooters Headers { get; } = new HeadersFooters();
        public HeadersFooters Footers { get; } = new HeadersFooters();
    }

    /// <summary>The primary, first-page and even-page header (or footer) of a section; all three always exist.</summary>
    public class HeadersFooters : System.Collections.IEnumerable
    {
        private readonly HeaderFooter[] items = { new HeaderFooter(), new HeaderFooter(), new HeaderFooter() };

        [IndexerName("Item")]
        public HeaderFooter this[WdHeaderFooterIndex Index] => items[(int)Index - 1];

        public System.Collections.IEnumerator GetEnumerator() => items.GetEnumerator();
    }

    public class HeaderFooter
    {
        public Range Range { get; } = new Range();
        public Shapes Shapes { get; } = new Shapes();
        public PageNumbers PageNumbers { get; } = new PageNumbers();
    }

    public class PageNumbers : WordCollection<PageNumber>
    {
    }

    public class PageNumber
    {
    }

    public class Footnotes : WordCollection<Footnote>
    {
    }

    public class Footnote
    {
        public Range Range { get; } = new Range();
    }

    public class MailMerge
    {
        /// <summary>WdMailMergeState: 0 is a normal document.</summary>
        public int State { get; set; }
        public int WizardState { get; set; }
        public MailMergeDataSource DataSource { get; } = new MailMergeDataSource();
        public MailMergeFields Fields { get; } = new MailMergeFields();
    }

    public class MailMergeDataSource
    {
        public int RecordCount { get; set; }
    }

    public class MailMergeFields : WordCollection<MailMergeField>
    {
    }

    public class MailMergeField
    {
    }

    public class TablesOfContents : WordCollection<TableOfContents>
    {
    }

    public class TableOfContents
    {
    }
}
