// Stands in for Microsoft PowerPoint (the host program): its Application, Presentations, Presentation, document
// windows, selection and slide show (Microsoft.Office.Interop.PowerPoint). Each object keeps in memory what is
// set on it, as the candidate's work in PowerPoint would. Opening a presentation records its path and gives it
// no slides; no file format is read or written.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using Microsoft.Office.Core;

namespace Microsoft.Office.Interop.PowerPoint
{
    /// <summary>
    /// PowerPoint runs once per user: every Application object, from CreateObject or New, is that one instance.
    /// </summary>
    [ProgId("PowerPoint.Application")]
    public class Application
    {
        private static readonly Presentations presentations = new Presentations();
        private static readonly CommandBars commandBars = new CommandBars();
        private static PpWindowState windowState = PpWindowState.ppWindowNormal;
        private static MsoTriState visible = MsoTriState.msoFalse;

        public PpWindowState WindowState { get => windowState; set => windowState = value; }
        public MsoTriState Visible { get => visible; set => visible = value; }
        public Presentations Presentations => presentations;
        public CommandBars CommandBars => commandBars;
        /// <summary>
        /// Gives null when no presentation is open, where PowerPoint raises an error.
        /// </summary>
        public Presentation ActivePresentation => presentations.Active;
        public DocumentWindow ActiveWindow => ActivePresentation?.Windows.OfType<DocumentWindow>().FirstOrDefault();
        public SlideShowWindows SlideShowWindows => new SlideShowWindows(presentations);

        /// <summary>
        /// Does nothing here; in PowerPoint it brings the application window to the front.
        /// </summary>
        public void Activate()
        {
        }

        /// <summary>Ends PowerPoint: every presentation is closed without saving.</summary>
        public void Quit()
        {
            foreach (Presentation presentation in presentations.OfType<Presentation>().ToList()) presentation.Close();
            visible = MsoTriState.msoFalse;
            windowState = PpWindowState.ppWindowNormal;
        }
    }

    public class Presentations : IEnumerable
    {
        private readonly List<Presentation> open = new List<Presentation>();

        public int Count => open.Count;

        internal Presentation Active => open.LastOrDefault();

        /// <summary>
        /// A name that matches no open presentation gives null here, where PowerPoint raises an
        /// error.
        /// </summary>
        [IndexerName("Item")]
        public Presentation this[object Index] =>
            Index is string name ? open.Find(p => string.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase)) : open[Convert.ToInt32(Index) - 1];

        /// <summary>Opens the file: its path is recorded, its content is not read. A missing file fails as in PowerPoint.</summary>
        public Presentation Open(string FileName, MsoTriState ReadOnly = MsoTriState.msoFalse, MsoTriState Untitled = MsoTriState.msoFalse, MsoTriState WithWindow = MsoTriState.msoTrue)
        {
            if (!File.Exists(FileName))
                throw new COMException("PowerPoint could not open the file " + FileName + ".", unchecked((int)0x80004005));
            // Untitled is ignored, so FullName and Name stay those of the file, whereas PowerPoint
            // opens an untitled copy.
            Presentation presentation = new Presentation(this, FileName, ReadOnly, WithWindow == MsoTriState.msoTrue);
            open.Add(presentation);
            return presentation;
        }

        internal void Remove(Presentation presentation) => open.Remove(presentation);

        public IEnumerator GetEnumerator() => open.ToList().GetEnumerator();
    }

    public class Presentation
    {
        private readonly Presentations owner;

        internal Presentation(Presentations owner, string fullName, MsoTriState readOnly, bool withWindow)
        {
            this.owner = owner;
            FullName = fullName;
            ReadOnly = readOnly;
            int cut = Math.Max(fullName.LastIndexOf('\\'), fullName.LastIndexOf('/'));
            Path = cut < 0 ? "" : fullName.Substring(0, cut);
            Name = fullName.Substring(cut + 1);
            Slides = new Slides(this);
            SlideShowSettings = new SlideShowSettings(this);
            Windows = new DocumentWindows();
            if (withWindow) Windows.Add(new DocumentWindow(this));
        }

        public string FullName { get; }
        public string Path { get; }
        public string Name { get; }
        public MsoTriState ReadOnly { get; }
        /// <summary>msoTrue once Save has run; nothing is written to the file.</summary>
        public MsoTriState Saved { get; set; }
        public Slides Slides { get; }
        public SlideShowSettings SlideShowSettings { get; }
        public PageSetup PageSetup { get; } = new PageSetup();
        public DocumentWindows Windows { get; }
        public MsoTriState SnapToGrid { get; set; } = MsoTriState.msoTrue;
        public string TemplateName { get; set; } = "";
        internal bool ShowRunning { get; set; }

        public void Save() => Saved = MsoTriState.msoTrue;

        public void Close()
        {
            ShowRunning = false;
            owner.Remove(this);
        }
    }

    public class PageSetup
    {
        /// <summary>MsoOrientation: 1 horizontal, 2 vertical.</summary>
        public int SlideOrientation { get; set; } = 1;
        /// <summary>PpSlideSizeType: 1 on-screen, 2 letter, 3 A4, ...</summary>
        public int SlideSize { get; set; } = 1;
    }

    public class SlideShowSettings
    {
        private readonly Presentation presentation;
        private int? endingSlide;

        internal SlideShowSettings(Presentation presentation)
        {
            this.presentation = presentation;
        }

        public int StartingSlide { get; set; } = 1;
        public int EndingSlide { get => endingSlide ?? presentation.Slides.Count; set => endingSlide = value; }

        /// <summary>Starts the slide show; it runs until the presentation is closed.</summary>
        public SlideShowWindow Run()
        {
            presentation.ShowRunning = true;
            return new SlideShowWindow(presentation);
        }
    }

    public class SlideShowWindows
    {
        private readonly Presentations presentations;

        internal SlideShowWindows(Presentations presentations)
        {
            this.presentations = presentations;
        }

        public int Count => presentations.OfType<Presentation>().Count(p => p.ShowRunning);
    }

    public class SlideShowWindow
    {
        internal SlideShowWindow(Presentation presentation)
        {
            Presentation = presentation;
        }

        public Presentation Presentation { get; }
    }

    public class DocumentWindows : IEnumerable
    {
        private readonly List<DocumentWindow> windows = new List<DocumentWindow>();

        public int Count => windows.Count;

        [IndexerName("Item")]
        public DocumentWindow this[int Index] => windows[Index - 1];

        internal void Add(DocumentWindow window) => windows.Add(window);

        public IEnumerator GetEnumerator() => windows.GetEnumerator();
    }

    public class DocumentWindow
    {
        internal DocumentWindow(Presentation presentation)
        {
            Presentation = presentation;
            Selection = new Selection(presentation);
        }

        public Presentation Presentation { get; }
        /// <summary>PpViewType: 9 normal, 7 slide sorter, 10 notes page, ...</summary>
        public int ViewType { get; set; } = 9;
        public View View { get; } = new View();
        public Selection Selection { get; }
        public MsoTriState BlackAndWhite { get; set; } = MsoTriState.msoFalse;

        /// <summary>
        /// Does nothing here; in PowerPoint it makes this window the active one. ActiveWindow is
        /// always the presentation's first window.
        /// </summary>
        public void Activate()
        {
        }
    }

    public class View
    {
        public int Zoom { get; set; } = 100;
    }

    /// <summary>What is selected in a window: the current slide and the shapes selected on it.</summary>
    public class Selection
    {
        private readonly Presentation presentation;
        private readonly List<Shape> shapes = new List<Shape>();
        private Slide slide;

        internal Selection(Presentation presentation)
        {
            this.presentation = presentation;
        }

        /// <summary>The text of the first selected shape.</summary>
        public TextRange TextRange =>
            shapes.Count > 0 ? shapes[0].TextFrame.TextRange : throw new COMException("Nothing appropriate is currently selected.");

        public SlideRange SlideRange => new SlideRange(slide ?? presentation.Slides.OfType<Slide>().First());
        public ShapeRange ShapeRange => new ShapeRange(shapes.ToList());

        internal void Select(Slide selected)
        {
            slide = selected;
            shapes.Clear();
        }

        internal void Select(Shape shape, bool replace)
        {
            if (replace || slide != shape.Slide) Select(shape.Slide);
            shapes.Add(shape);
        }
    }

    public class SlideRange
    {
        private readonly Slide slide;

        internal SlideRange(Slide slide)
        {
            this.slide = slide;
        }

        public HeadersFooters HeadersFooters => slide.HeadersFooters;
    }
}
