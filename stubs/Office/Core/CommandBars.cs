// Stands in for Microsoft Office's command bars (Microsoft.Office.Core.CommandBars, CommandBar,
// CommandBarControls, CommandBarControl): bars and controls keep in memory what is set on them.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.CompilerServices;

namespace Microsoft.Office.Core
{
    public class CommandBars : IEnumerable
    {
        private readonly List<CommandBar> bars = new List<CommandBar>();

        public int Count => bars.Count;

        /// <summary>A bar by its 1-based position or by its name, as in Office.</summary>
        [IndexerName("Item")]
        public CommandBar this[object Index]
        {
            get
            {
                if (Index is string name)
                {
                    CommandBar bar = bars.Find(b => string.Equals(b.Name, name, StringComparison.OrdinalIgnoreCase));
                    if (bar == null) throw new ArgumentException("Invalid command bar: " + name);
                    return bar;
                }
                return bars[Convert.ToInt32(Index) - 1];
            }
        }

        /// <summary>
        /// Position, MenuBar and Temporary are ignored here, unlike Office, which uses them for the
        /// bar's place, type and lifetime.
        /// </summary>
        public CommandBar Add(object Name = null, object Position = null, object MenuBar = null, object Temporary = null)
        {
            CommandBar bar = new CommandBar { Name = Convert.ToString(Name) };
            bars.Add(bar);
            return bar;
        }

        public IEnumerator GetEnumerator() => bars.GetEnumerator();
    }

    public class CommandBar
    {
        public string Name { get; set; }
        public MsoBarType Type { get; set; }
        public bool Visible { get; set; }
        public CommandBarControls Controls { get; } = new CommandBarControls();

        /// <summary>The first control of the bar that matches the given type and id (any when omitted).</summary>
        public CommandBarControl FindControl(object Type = null, object Id = null, object Tag = null, object Visible = null, object Recursive = null)
        {
            foreach (CommandBarControl control in Controls)
            {
                // Tag, Visible and Recursive are ignored here, unlike Office, which matches them
                // too.
                if ((Type == null || control.Type == Convert.ToInt32(Type)) && (Id == null || control.Id == Convert.ToInt32(Id)))
                    return control;
            }
            return null;
        }
    }

    public class CommandBarControls : IEnumerable
    {
        private readonly List<CommandBarControl> controls = new List<CommandBarControl>();

        public int Count => controls.Count;

        [IndexerName("Item")]
        public CommandBarControl this[object Index] => controls[Convert.ToInt32(Index) - 1];

        public CommandBarControl Add(object Type = null, object Id = null, object Parameter = null, object Before = null, object Temporary = null)
        {
            CommandBarControl control = new CommandBarControl
            {
                Type = Type == null ? 1 : Convert.ToInt32(Type),
                Id = Id == null ? 1 : Convert.ToInt32(Id)
            };
            // Before is ignored and the control always goes last, unlike Office, which inserts it
            // at that position.
            controls.Add(control);
            return control;
        }

        public IEnumerator GetEnumerator() => controls.GetEnumerator();
    }

    public class CommandBarControl
    {
        public string Caption { get; set; }
        public int Type { get; set; }
        public int Id { get; set; }
    }
}
