// Stands in for PowerPoint's slides (Microsoft.Office.Interop.PowerPoint Slides, Slide, SlideShowTransition,
// SoundEffect, HeadersFooters, HeaderFooter, Comments, Comment): each keeps what is set on it.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using Microsoft.Office.Core;

namespace Microsoft.Office.Interop.PowerPoint
{
    public class Slides : IEnumerable
    {
        private readonly List<Slide> slides = new List<Slide>();
        private int added;

        internal Slides(Presentation presentation)
        {
            Presentation = presentation;
        }

        internal Presentation Presentation { get; }
        public int Count => slides.Count;

        /// <summary>A slide by its 1-based index (any number type) or, for a String, by its name, as in PowerPoint.</summary>
        [IndexerName("Item")]
        public Slide this[object Index] =>
            Index is string name
                ? slides.Find(s => s.Name == name) ?? throw new COMException("Item " + name + " not found in the Slides collection.")
                : slides[Convert.ToInt32(Index) - 1];

        public Slide Add(int Index, PpSlideLayout Layout)
        {
            Slide slide = new Slide(this, "Slide" + ++added) { Layout = Layout };
            // An Index out of range throws ArgumentOutOfRangeException here, from Insert and from
            // the indexer, where PowerPoint raises a COMException.
            slides.Insert(Index - 1, slide);
            return slide;
        }

        internal int IndexOf(Slide slide) => slides.IndexOf(slide) + 1;

        public IEnumerator GetEnumerator() => slides.ToList().GetEnumerator();
    }

    public class Slide
    {
        private readonly Slides slides;
        private readonly Shape background;

        internal Slide(Slides slides, string name)
        {
            this.slides = slides;
            Name = name;
            Shapes = new Shapes(this);
            background = new Shape(this, MsoShapeType.msoAutoShape, "Background");
        }

        public string Name { get; set; }
        public PpSlideLayout Layout { get; set; }
        public int SlideIndex => slides.IndexOf(this);
        /// <summary>
        /// Always equals SlideIndex in this stub, whereas PowerPoint also adds the presentation's
        /// first slide number, less one.
        /// </summary>
        public int SlideNumber => SlideIndex;
        public Shapes Shapes { get; }
        /// <summary>The slide's background, whose Fill is read and set.</summary>
        public ShapeRange Background => new ShapeRange(new List<Shape> { background });
        public SlideShowTransition SlideShowTransition { get; } = new SlideShowTransition();
        public HeadersFooters HeadersFooters { get; } = new HeadersFooters();
        public Comments Comments { get; } = new Comments();
        internal Presentation Presentation => slides.Presentation;

        /// <summary>Makes this the current slide of the presentation's window.</summary>
        public void Select() => Window.Selection.Select(this);

        internal DocumentWindow Window =>
            Presentation.Windows.OfType<DocumentWindow>().FirstOrDefault() ?? throw new COMException("Slide.Select : Invalid request. The window must be in slide or notes view.");
    }

    public class SlideShowTransition
    {
        public MsoTriState AdvanceOnClick { get; set; } = MsoTriState.msoTrue;
        public MsoTriState AdvanceOnTime { get; set; } = MsoTriState.msoFalse;
        /// <summary>Seconds.</summary>
        public float AdvanceTime { get; set; }
        /// <summary>Seconds.</summary>
        public float Duration { get; set; }
        /// <summary>PpEntryEffect: 0 none, ...</summary>
        public int EntryEffect { get; set; }
        public MsoTriState Hidden { get; set; } = MsoTriState.msoFalse;
        public SoundEffect SoundEffect { get; } = new SoundEffect();
    }

    public class SoundEffect
    {
        public string Name { get; set; } = "";
    }

    public class HeadersFooters
    {
        public HeaderFooter Footer { get; } = new HeaderFooter();
        public HeaderFooter SlideNumber { get; } = new HeaderFooter();
        public HeaderFooter DateAndTime { get; } = new HeaderFooter();
    }

    public class HeaderFooter
    {
        public string Text { get; set; } = "";
        public MsoTriState Visible { get; set; } = MsoTriState.msoFalse;
    }

    public class Comments
    {
        /// <summary>
        /// Nothing fills this list and the stub has no Add, so Count stays 0, unlike PowerPoint,
        /// whose Comments.Add puts comments on a slide.
        /// </summary>
        private readonly List<Comment> comments = new List<Comment>();

        public int Count => comments.Count;

        [IndexerName("Item")]
        public Comment this[int Index] => comments[Index - 1];
    }

    public class Comment
    {
        public string Text { get; set; }
    }
}
