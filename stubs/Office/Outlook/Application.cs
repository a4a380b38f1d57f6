// Stands in for Microsoft Outlook (host program): Application, NameSpace, the explorer window and the
// current user. Outlook runs once per user, so every Application created (CreateObject is called by
// each member of clsMSOutlook) works on the one mailbox kept in Mailbox.
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace Microsoft.Office.Interop.Outlook
{
    [ProgId("Outlook.Application")]
    public class Application
    {
        /// <summary>The MAPI session of the mailbox.</summary>
        public NameSpace GetNamespace(string Type)
        {
            return Mailbox.Session;
        }

        /// <summary>The window last opened by MAPIFolder.Display, or Nothing when none is open.</summary>
        public object ActiveWindow()
        {
            return Mailbox.ActiveExplorer;
        }

        /// <summary>A new, unsaved item; Save puts it into the default folder of its kind.</summary>
        public object CreateItem(OlItemType ItemType)
        {
            switch (ItemType)
            {
                case OlItemType.olAppointmentItem: return new AppointmentItem();
                case OlItemType.olContactItem: return new ContactItem();
                case OlItemType.olTaskItem: return new TaskItem();
                case OlItemType.olNoteItem: return new NoteItem();
                default: return new MailItem();
            }
        }

        /// <summary>Closes the window; the mailbox keeps its items, as Outlook's store does.</summary>
        public void Quit()
        {
            Mailbox.ActiveExplorer = null;
        }
    }

    public class NameSpace
    {
        internal NameSpace() { }

        public MAPIFolder GetDefaultFolder(OlDefaultFolders FolderType)
        {
            return Mailbox.DefaultFolders[FolderType];
        }

        /// <summary>The stores of the session; the first holds the default folders.</summary>
        public Folders Folders
        {
            get { return Mailbox.Stores; }
        }

        public Recipient CurrentUser
        {
            get { return Mailbox.CurrentUser; }
        }
    }

    /// <summary>The user of the mail account; Address is what the account was set up with.</summary>
    public class Recipient
    {
        internal Recipient() { }

        public string Address { get; set; } = "";
    }

    /// <summary>The Outlook window showing a folder.</summary>
    public class Explorer
    {
        internal Explorer() { }

        /// <summary>0 maximized, 1 minimized, 2 normal.</summary>
        public int WindowState { get; set; } = 2;
    }

    /// <summary>The one mailbox of the running Outlook: a store with the default folders.</summary>
    internal static class Mailbox
    {
        internal static readonly NameSpace Session = new NameSpace();
        internal static readonly Folders Stores = new Folders();
        internal static readonly Dictionary<OlDefaultFolders, MAPIFolder> DefaultFolders = new Dictionary<OlDefaultFolders, MAPIFolder>();
        internal static readonly Recipient CurrentUser = new Recipient();
        internal static Explorer ActiveExplorer;

        static Mailbox()
        {
            MAPIFolder store = Stores.Add("Personal Folders");
            DefaultFolders[OlDefaultFolders.olFolderDeletedItems] = store.Folders.Add("Deleted Items");
            DefaultFolders[OlDefaultFolders.olFolderInbox] = store.Folders.Add("Inbox");
            DefaultFolders[OlDefaultFolders.olFolderOutbox] = store.Folders.Add("Outbox");
            DefaultFolders[OlDefaultFolders.olFolderSentMail] = store.Folders.Add("Sent Items");
            DefaultFolders[OlDefaultFolders.olFolderCalendar] = store.Folders.Add("Calendar");
            DefaultFolders[OlDefaultFolders.olFolderContacts] = store.Folders.Add("Contacts");
            DefaultFolders[OlDefaultFolders.olFolderDrafts] = store.Folders.Add("Drafts");
            DefaultFolders[OlDefaultFolders.olFolderNotes] = store.Folders.Add("Notes");
            DefaultFolders[OlDefaultFolders.olFolderTasks] = store.Folders.Add("Tasks");
        }
    }
}
