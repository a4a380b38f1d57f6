// Stands in for Microsoft Outlook's folders (MAPIFolder, Folders) and their Items collection.
using System.Collections;
using System.Collections.Generic;
using System.Runtime.CompilerServices;

namespace Microsoft.Office.Interop.Outlook
{
    public class MAPIFolder
    {
        internal MAPIFolder(string name)
        {
            Name = name;
        }

        public string Name { get; set; }

        public Items Items { get; } = new Items();

        public Folders Folders { get; } = new Folders();

        /// <summary>Opens the folder in the Outlook window.</summary>
        public void Display()
        {
            Mailbox.ActiveExplorer = new Explorer();
        }
    }

    public class Folders : IEnumerable
    {
        private readonly List<MAPIFolder> folders = new List<MAPIFolder>();

        internal Folders() { }

        public int Count
        {
            get { return folders.Count; }
        }

        /// <summary>The folder at a 1-based position.</summary>
        [IndexerName("Item")]
        public MAPIFolder this[int Index]
        {
            get { return folders[Index - 1]; }
        }

        /// <summary>Creates a folder here, as the user does with New Folder.</summary>
        public MAPIFolder Add(string Name)
        {
            MAPIFolder folder = new MAPIFolder(Name);
            folders.Add(folder);
            return folder;
        }

        public IEnumerator GetEnumerator()
        {
            return folders.ToArray().GetEnumerator();
        }
    }

    public class Items : IEnumerable
    {
        private readonly List<OutlookItem> items = new List<OutlookItem>();

        internal Items() { }

        public int Count
        {
            get { return items.Count; }
        }

        /// <summary>The item at a 1-based position.</summary>
        [IndexerName("Item")]
        public object this[int Index]
        {
            get { return items[Index - 1]; }
        }

        /// <summary>Walks a copy, so items may be deleted or moved while walking.</summary>
        public IEnumerator GetEnumerator()
        {
            return items.ToArray().GetEnumerator();
        }

        internal void Add(OutlookItem item)
        {
            items.Add(item);
        }

        internal void Remove(OutlookItem item)
        {
            items.Remove(item);
        }
    }
}
