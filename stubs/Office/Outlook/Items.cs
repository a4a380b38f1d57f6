// Stands in for Microsoft Outlook's items (contact, task, note, appointment, mail), their
// ItemProperties and a mail's Attachments. Each item keeps its fields by name; the typed properties
// and ItemProperties read and write the same fields, as in Outlook.
using System;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace Microsoft.Office.Interop.Outlook
{
    /// <summary>What every Outlook item has: Subject, Body, ItemProperties, Save and Delete.</summary>
    public abstract class OutlookItem
    {
        /// <summary>Outlook's "None" date, held by date fields that were never set.</summary>
        internal static readonly DateTime NoDate = new DateTime(4501, 1, 1);

        /// <summary>
        /// Holds only Class and the fields each kind passes in, so ItemProperties.Count is small
        /// here; Outlook's ItemProperties lists every built-in property of the item.
        /// </summary>
        private readonly OlDefaultFolders home;
        private readonly List<string> names = new List<string>();
        private readonly Dictionary<string, object> values = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
        internal MAPIFolder Parent;

        internal OutlookItem(OlDefaultFolders home, int objectClass, params string[] fields)
        {
            this.home = home;
            names.Add("Class");
            values["Class"] = objectClass;
            foreach (string field in fields)
            {
                names.Add(field);
                values[field] = field.EndsWith("Date") || field == "Start" || field == "End" ? (object)NoDate : "";
            }
        }

        public string Subject
        {
            get { return Convert.ToString(GetValue("Subject")); }
            set { SetValue("Subject", value); }
        }

        public string Body
        {
            get { return Convert.ToString(GetValue("Body")); }
            set { SetValue("Body", value); }
        }

        /// <summary>All fields of the item, 0-based; index 0 is Class.</summary>
        public ItemProperties ItemProperties
        {
            get { return new ItemProperties(this, names); }
        }

        /// <summary>Stores a new item in the default folder of its kind.</summary>
        public void Save()
        {
            if (Parent == null)
            {
                MoveTo(Mailbox.DefaultFolders[home]);
            }
        }

        /// <summary>Moves the item to Deleted Items; deleting it there removes it.</summary>
        public void Delete()
        {
            MAPIFolder deleted = Mailbox.DefaultFolders[OlDefaultFolders.olFolderDeletedItems];
            if (Parent == deleted)
            {
                Parent.Items.Remove(this);
                Parent = null;
            }
            else
            {
                MoveTo(deleted);
            }
        }

        internal void MoveTo(MAPIFolder folder)
        {
            Parent?.Items.Remove(this);
            Parent = folder;
            folder.Items.Add(this);
        }

        internal virtual object GetValue(string name)
        {
            return values[name];
        }

        internal virtual void SetValue(string name, object value)
        {
            values[name] = values[name] is DateTime && !(value is DateTime) ? Convert.ToDateTime(value) : value;
        }

        internal DateTime GetDate(string name)
        {
            return (DateTime)GetValue(name);
        }
    }

    public class ContactItem : OutlookItem
    {
        internal ContactItem()
            : base(OlDefaultFolders.olFolderContacts, 40, "Subject", "FullName", "CompanyName", "MobileTelephoneNumber",
                "BusinessTelephoneNumber", "HomeTelephoneNumber", "Email1Address", "Body") { }

        public string FullName
        {
            get { return Convert.ToString(GetValue("FullName")); }
            set { SetValue("FullName", value); }
        }

        public string CompanyName
        {
            get { return Convert.ToString(GetValue("CompanyName")); }
            set { SetValue("CompanyName", value); }
        }

        public string MobileTelephoneNumber
        {
            get { return Convert.ToString(GetValue("MobileTelephoneNumber")); }
            set { SetValue("MobileTelephoneNumber", value); }
        }

        public string BusinessTelephoneNumber
        {
            get { return Convert.ToString(GetValue("BusinessTelephoneNumber")); }
            set { SetValue("BusinessTelephoneNumber", value); }
        }

        public string HomeTelephoneNumber
        {
            get { return Convert.ToString(GetValue("HomeTelephoneNumber")); }
            set { SetValue("HomeTelephoneNumber", value); }
        }

        public string Email1Address
        {
            get { return Convert.ToString(GetValue("Email1Address")); }
            set { SetValue("Email1Address", value); }
        }
    }

    public class TaskItem : OutlookItem
    {
        internal TaskItem()
            : base(OlDefaultFolders.olFolderTasks, 48, "Subject", "StartDate", "DueDate", "Body") { }

        public DateTime StartDate
        {
            get { return GetDate("StartDate"); }
            set { SetValue("StartDate", value); }
        }

        public DateTime DueDate
        {
            get { return GetDate("DueDate"); }
            set { SetValue("DueDate", value); }
        }
    }

    /// <summary>A note's Subject is the first line of its Body and cannot be set.</summary>
    public class NoteItem : OutlookItem
    {
        internal NoteItem()
            : base(OlDefaultFolders.olFolderNotes, 44, "Subject", "Body") { }

        internal override object GetValue(string name)
        {
            if (!string.Equals(name, "Subject", StringComparison.OrdinalIgnoreCase)) return base.GetValue(name);
            return Body.Split(new[] { "\r\n", "\n" }, StringSplitOptions.None)[0];
        }

        internal override void SetValue(string name, object value)
        {
            if (string.Equals(name, "Subject", StringComparison.OrdinalIgnoreCase))
                throw new InvalidOperationException("The Subject of a note is read-only.");
            base.SetValue(name, value);
        }
    }

    public class AppointmentItem : OutlookItem
    {
        internal AppointmentItem()
            : base(OlDefaultFolders.olFolderCalendar, 26, "Subject", "Start", "End", "Body") { }

        public DateTime Start
        {
            get { return GetDate("Start"); }
            set { SetValue("Start", value); }
        }

        public DateTime End
        {
            get { return GetDate("End"); }
            set { SetValue("End", value); }
        }
    }

    public class MailItem : OutlookItem
    {
        internal MailItem()
            : base(OlDefaultFolders.olFolderDrafts, 43, "Subject", "To", "Body") { }

        public Attachments Attachments { get; } = new Attachments();

        /// <summary>Moves the mail into another folder and returns it.</summary>
        public object Move(MAPIFolder DestFldr)
        {
            MoveTo(DestFldr);
            return this;
        }
    }

    public class ItemProperties
    {
        private readonly OutlookItem item;
        private readonly List<string> names;

        internal ItemProperties(OutlookItem item, List<string> names)
        {
            this.item = item;
            this.names = names;
        }

        public int Count
        {
            get { return names.Count; }
        }

        /// <summary>The field at a 0-based position.</summary>
        [IndexerName("Item")]
        public ItemProperty this[int Index]
        {
            // Only a position is taken here; Outlook's ItemProperties also takes a field name.
            get { return new ItemProperty(item, names[Index]); }
        }
    }

    [DefaultMember("Value")]
    public class ItemProperty
    {
        private readonly OutlookItem item;

        internal ItemProperty(OutlookItem item, string name)
        {
            this.item = item;
            Name = name;
        }

        public string Name { get; }

        public object Value
        {
            get { return item.GetValue(Name); }
            set { item.SetValue(Name, value); }
        }
    }

    /// <summary>A mail's attachments; nothing the program calls adds one.</summary>
    public class Attachments
    {
        /// <summary>
        /// Nothing here adds to this list, so Count is always 0 and every index fails, unlike
        /// Outlook, whose Attachments.Add attaches a file.
        /// </summary>
        private readonly List<Attachment> attachments = new List<Attachment>();

        internal Attachments() { }

        public int Count
        {
            get { return attachments.Count; }
        }

        /// <summary>The attachment at a 1-based position.</summary>
        [IndexerName("Item")]
        public Attachment this[int Index]
        {
            get { return attachments[Index - 1]; }
        }
    }

    public class Attachment
    {
        internal Attachment() { }

        /// <summary>
        /// Never set, so it is always null here; in Outlook it gives the attached file's name.
        /// </summary>
        public string FileName { get; }
    }
}
