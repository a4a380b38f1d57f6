// Stands in for the way Microsoft Word's collections behave: 1-based items, an error for an item that
// does not exist, and For Each over the items. What a candidate creates in Word is added with Add.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Microsoft.Office.Interop.Word
{
    public abstract class WordCollection<T> : IEnumerable where T : class, new()
    {
        internal readonly List<T> items = new List<T>();

        public int Count => items.Count;

        [IndexerName("Item")]
        public T this[object Index]
        {
            get
            {
                int i = Convert.ToInt32(Index);
                if (i < 1 || i > items.Count) throw WordError.NoSuchMember();
                return items[i - 1];
            }
        }

        /// <summary>Adds a new item, as the candidate's action in Word would.</summary>
        public T Add()
        {
            T item = new T();
            items.Add(item);
            return item;
        }

        internal T Keep(T item)
        {
            items.Add(item);
            return item;
        }

        public IEnumerator GetEnumerator() => items.GetEnumerator();
    }

    internal static class WordError
    {
        internal static COMException NoSuchMember() =>
            new COMException("The requested member of the collection does not exist.", unchecked((int)0x800A1735));

        internal static COMException NoDocument() =>
            new COMException("This command is not available because no document is open.", unchecked((int)0x800A1098));

        /// <summary>True when an optional argument was given (not omitted and not Missing.Value).</summary>
        internal static bool Given(object value) => value != null && !(value is Missing);
    }
}
