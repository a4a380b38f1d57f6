// Stands in for Microsoft Word's Application, Documents, Options, Window, View, Zoom and Selection.
// CreateObject("Word.Application") finds Application by its ProgId. Opening a file records its path; the
// file must exist, as in Word, but it is not read.
using System;
using System.Collections.Generic;
using System.IO;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Microsoft.Office.Interop.Word
{
    [ComVisible(true)]
    [ProgId("Word.Application")]
    public class Application
    {
        public Application()
        {
            Documents = new Documents(this);
        }

        public bool Visible { get; set; }
        public WdWindowState WindowState { get; set; }
        public int Width { get; set; }
        public int Height { get; set; }
        public int Left { get; set; }
        public int Top { get; set; }
        public Documents Documents { get; }
        public Options Options { get; } = new Options();

        /// <summary>The document in front; Nothing when none is open.</summary>
        public Document ActiveDocument { get; internal set; }

        public Window ActiveWindow => (ActiveDocument ?? throw WordError.NoDocument()).ActiveWindow;

        public Selection Selection => ActiveWindow.Selection;

        public void Activate()
        {
        }

        /// <summary>Closes every document and ends Word.</summary>
        public void Quit(object SaveChanges = null, object OriginalFormat = null, object RouteDocument = null)
        {
            foreach (Document doc in new List<Document>(Documents.items)) doc.Close(SaveChanges);
            Visible = false;
        }
    }

    public class Documents : System.Collections.IEnumerable
    {
        private readonly Application application;
        internal readonly List<Document> items = new List<Document>();

        internal Documents(Application application)
        {
            this.application = application;
        }

        public int Count => items.Count;

        [IndexerName("Item")]
        public Document this[object Index]
        {
            get
            {
                int i = Convert.ToInt32(Index);
                if (i < 1 || i > items.Count) throw WordError.NoSuchMember();
                return items[i - 1];
            }
        }

        /// <summary>Opens a file: the document records its path and becomes the active one.</summary>
        public Document Open(object FileName, object ConfirmConversions = null, object ReadOnly = null, object AddToRecentFiles = null,
            object PasswordDocument = null, object PasswordTemplate = null, object Revert = null, object WritePasswordDocument = null,
            object WritePasswordTemplate = null, object Format = null, object Encoding = null, object Visible = null)
        {
            string file = Convert.ToString(FileName);
            if (!File.Exists(file)) throw new COMException("Sorry, we couldn't find your file. (" + file + ")", unchecked((int)0x800A1436));
            Document doc = new Document(application, file) { ReadOnly = WordError.Given(ReadOnly) && Convert.ToBoolean(ReadOnly) };
            items.Add(doc);
            doc.Activate();
            return doc;
        }

        /// <summary>A new blank document, as File > New makes it; it becomes the active one.</summary>
        public Document Add(object Template = null, object NewTemplate = null, object DocumentType = null, object Visible = null)
        {
            Document doc = new Document(application, "Document" + (items.Count + 1));
            items.Add(doc);
            doc.Activate();
            return doc;
        }

        internal void Remove(Document doc)
        {
            items.Remove(doc);
            if (application.ActiveDocument == doc) application.ActiveDocument = items.Count > 0 ? items[items.Count - 1] : null;
        }

        public System.Collections.IEnumerator GetEnumerator() => items.GetEnumerator();
    }

    public class Options
    {
        private readonly Dictionary<WdDefaultFilePath, string> paths = new Dictionary<WdDefaultFilePath, string>();

        public bool PrintBackgrounds { get; set; }

        /// <summary>Word's DefaultFilePath(Path); also the default member, as the code calls it.</summary>
        [IndexerName("DefaultFilePath")]
        public string this[WdDefaultFilePath Path]
        {
            get => paths.TryGetValue(Path, out string value) ? value : "";
            set => paths[Path] = value;
        }
    }

    public class Window
    {
        internal Window(Document document)
        {
            Document = document;
            Selection = new Selection(document);
        }

        public Document Document { get; }
        public View View { get; } = new View();
        public Selection Selection { get; }
        public bool Thumbnails { get; set; }
        public int UsableHeight { get; set; }

        public void ToggleRibbon()
        {
        }
    }

    public class View
    {
        public WdViewType Type { get; set; } = WdViewType.wdPrintView;
        public Zoom Zoom { get; } = new Zoom();
        public bool ShowAll { get; set; }
        public bool ReadingLayout { get; set; }
    }

    public class Zoom
    {
        public int Percentage { get; set; } = 100;
    }

    public class Selection
    {
        private readonly Document document;

        internal Selection(Document document)
        {
            this.document = document;
        }

        /// <summary>The text at the insertion point, as the candidate left it (a page break is Chr(12)).</summary>
        public string Text { get; set; } = "";
        public Paragraphs Paragraphs { get; } = new Paragraphs();
        public ShapeRange ShapeRange { get; } = new ShapeRange();
        public PageSetup PageSetup => document.PageSetup;

        /// <summary>Deletes up to Count characters of the selection and returns how many went.</summary>
        public int Delete(object Unit = null, object Count = null)
        {
            int n = Math.Min(WordError.Given(Count) ? Convert.ToInt32(Count) : 1, Text.Length);
            Text = Text.Substring(n);
            return n;
        }
    }
}
