/*
 * Drives Outlook through COM interop to add sample contacts, read item properties, test and save,
 * create, delete and move items in the default MAPI folders, and empty several folders before
 * quitting. Every public method first gets an Outlook.Application through CreateObject and stores
 * it in the shared modDeclarations.interop_MSOutlook field, then works from the MAPI namespace, so
 * no method needs another to have run before it. Most methods take their arguments as one
 * comma-separated string, split with Strings.Split and read by position. Several pick a default
 * folder by comparing a name case-sensitively against a fixed list. Item lookups scan the 1-based
 * Items collection comparing Subject while ignoring case, and results come back as a bool, a
 * count, a property value as text with "" for no match, or a byte of 1 for success and 0
 * otherwise.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Outlook = Microsoft.Office.Interop.Outlook;
using System;

namespace PracticalOES
{
    /// <summary>
    /// Its methods keep their COM objects in locals, fetched again on every call; the only value
    /// they leave behind is the Application reference written to modDeclarations.interop_MSOutlook,
    /// which each call overwrites.
    /// </summary>
    public class clsMSOutlook
    {
        private object hwnd;


        [System.Runtime.InteropServices.DllImport("user32.dll", CharSet = System.Runtime.InteropServices.CharSet.Ansi, EntryPoint = "ShowWindow", ExactSpelling = true, SetLastError = true)]
        private static extern long ShowWindow(long hwnd, long nCmdShow);
        /// <summary>
        /// Standard Win32 nCmdShow values for ShowWindow: 1 shows a normal window and 3 maximizes
        /// it.
        /// </summary>
        private const int SW_NORMAL = 1;
        private const int SW_MAXIMIZE = 3;

        [System.Runtime.InteropServices.DllImport("user32.dll", CharSet = System.Runtime.InteropServices.CharSet.Ansi, EntryPoint = "FindWindowA", ExactSpelling = true, SetLastError = true)]
        private static extern long FindWindow([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)] ref string lpClassName,
                                        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)] ref string lpWindowName);



        /// <summary>
        /// Opens the default Contacts folder in an Outlook window, sets that window's state, and
        /// adds four contact items. The return value is always null, so callers learn of a failure
        /// only through exceptions thrown by the COM calls.
        /// </summary>
        public object OpenOutlook()
        {
            object returnValueFnc = null;
            Outlook.NameSpace objNamespace = null;
            Outlook.MAPIFolder fMail = null;

            // CreateObject with an empty server name asks COM for Outlook.Application on the local
            // machine; the reference goes into the shared field rather than a local, so it
            // outlives this call.
            modDeclarations.interop_MSOutlook = (Outlook.Application)Interaction.CreateObject("Outlook.Application", "");
            // MAPI is the only namespace name Outlook accepts, and the returned session object is
            // the route to every default folder used below.
            objNamespace = modDeclarations.interop_MSOutlook.GetNamespace("MAPI");
            fMail = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts);
            // Display opens the folder in an explorer window, and it has to come before
            // ActiveWindow is read on the next line, since that window is the one whose state is
            // changed.
            fMail.Display();

            // ActiveWindow returns an untyped object that can be an Explorer or an Inspector, so
            // WindowState is set through late binding; 0 is olMaximized in Outlook's OlWindowState
            // enumeration.
            NewLateBinding.LateSetComplex(modDeclarations.interop_MSOutlook.ActiveWindow(), null, "WindowState", new object[] { 0 }, null, null, false, true);
            // maximize the window

            //' show new contact item 
            var Item = (Outlook.ContactItem)(modDeclarations.interop_MSOutlook.CreateItem(Outlook.OlItemType.olContactItem));
            // Each of the four blocks builds a new ContactItem from CreateItem, fills Subject,
            // FullName, CompanyName, the mobile, business and home numbers and Email1Address, then
            // saves it. The lookup and delete methods below find contacts by Subject, which each
            // block sets to the same text as FullName.
            Item.Subject = "Anil Sharma";
            Item.FullName = "Anil Sharma";
            Item.CompanyName = "Sample Traders Ltd";
            Item.MobileTelephoneNumber = "9000000101";
            Item.BusinessTelephoneNumber = "200000101";
            Item.HomeTelephoneNumber = "07000-000101";
            Item.Email1Address = "anil@mail.example";
            // Save commits the new contact to the default Contacts folder; before it the item
            // exists only in memory.
            Item.Save();

            //' show new contact item 
            var ItemGS = (Outlook.ContactItem)(modDeclarations.interop_MSOutlook.CreateItem(Outlook.OlItemType.olContactItem));
            // Each Save adds a separate item, so calling OpenOutlook twice leaves contacts with
            // duplicate subjects, and the subject lookups elsewhere then act on whichever
            // duplicate comes first in Items order.
            ItemGS.Subject = "Ravi Kulkarni";
            ItemGS.FullName = "Ravi Kulkarni";
            ItemGS.CompanyName = "Northwind Systems";
            ItemGS.MobileTelephoneNumber = "9000000202";
            ItemGS.BusinessTelephoneNumber = "091-00000202";
            ItemGS.HomeTelephoneNumber = "022-000000202";
            ItemGS.Email1Address = "ravi@mail.example";
            ItemGS.Save();

            //' show new contact item 
            var ItemJM = (Outlook.ContactItem)(modDeclarations.interop_MSOutlook.CreateItem(Outlook.OlItemType.olContactItem));
            ItemJM.Subject = "Vikram";
            ItemJM.FullName = "Vikram";
            ItemJM.CompanyName = "Bluebell Textiles";
            ItemJM.MobileTelephoneNumber = "90000000303";
            ItemJM.BusinessTelephoneNumber = "091-00000303";
            ItemJM.HomeTelephoneNumber = "022-0000000303";
            ItemJM.Email1Address = "vikram@bluebell.example";
            ItemJM.Save();

            //' show new contact item 
            var ItemMM = (Outlook.ContactItem)(modDeclarations.interop_MSOutlook.CreateItem(Outlook.OlItemType.olContactItem));
            ItemMM.Subject = "Nitin Patil";
            ItemMM.FullName = "Nitin Patil";
            ItemMM.CompanyName = "Greenfield Industries";
            ItemMM.MobileTelephoneNumber = "";
            ItemMM.BusinessTelephoneNumber = "";
            ItemMM.HomeTelephoneNumber = "022-0000000404";
            ItemMM.Email1Address = "nitin_p@mail.example";
            ItemMM.Save();

            return returnValueFnc;
        }

        /// <summary>
        /// Empties the default Contacts, Calendar, Drafts, Notes, Tasks and Outbox folders, then
        /// quits Outlook. Inbox, Sent Items and Deleted Items are not touched, and Delete moves
        /// items from these folders into Deleted Items rather than purging them.
        /// </summary>
        public void CloseOutlook()
        {
            // A fresh Application reference is fetched here as well, so this method works whether
            // or not OpenOutlook ran first.
            modDeclarations.interop_MSOutlook = (Outlook.Application)Interaction.CreateObject("Outlook.Application", "");
            Outlook.NameSpace objNamespace = modDeclarations.interop_MSOutlook.GetNamespace("MAPI");
            Outlook.MAPIFolder fMail = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts);
            // Deleting items while foreach walks the same Items collection shifts the remaining
            // entries, so a single pass can leave some behind; the while condition reads Count
            // again and repeats passes until the folder reports zero items.
            while ((fMail.Items.Count > 0))
            {
                // Delete is invoked late-bound because a folder can hold more than one item class,
                // such as a distribution list among contacts, and each class exposes its own
                // Delete.
                foreach (object obj in fMail.Items)
                    NewLateBinding.LateCall(obj, null, "Delete", new object[] { }, null, null, null, true);
            }

            // The same clear-until-empty block repeats for each remaining folder; another default
            // folder can be cleared by adding a block of this shape before Quit.
            fMail = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderCalendar);
            while ((fMail.Items.Count > 0))
            {
                foreach (object obj in fMail.Items)
                    NewLateBinding.LateCall(obj, null, "Delete", new object[] { }, null, null, null, true);
            }

            fMail = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDrafts);
            while ((fMail.Items.Count > 0))
            {
                foreach (object obj in fMail.Items)
                    NewLateBinding.LateCall(obj, null, "Delete", new object[] { }, null, null, null, true);
            }

            fMail = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderNotes);
            while ((fMail.Items.Count > 0))
            {
                foreach (object obj in fMail.Items)
                    NewLateBinding.LateCall(obj, null, "Delete", new object[] { }, null, null, null, true);
            }

            fMail = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderTasks);
            while ((fMail.Items.Count > 0))
            {
                foreach (object obj in fMail.Items)
                    NewLateBinding.LateCall(obj, null, "Delete", new object[] { }, null, null, null, true);
            }

            fMail = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderOutbox);
            while ((fMail.Items.Count > 0))
            {
                foreach (object obj in fMail.Items)
                    NewLateBinding.LateCall(obj, null, "Delete", new object[] { }, null, null, null, true);
            }

            // Quit closes the Outlook instance behind this reference, while the shared field still
            // holds it afterwards; the other methods do not reuse it, since each creates its own.
            modDeclarations.interop_MSOutlook.Quit();
        }

        /// <summary>
        /// Returns the number of items in the default folder named by m_String, of any item class,
        /// not only contacts. The recognised names are Contacts, Calendar, Drafts, Inbox, Notes,
        /// Outbox, Tasks, Deleted and Sent; "Inbox" counts the Inbox, but "inbox" matches no branch
        /// and leaves fMail null.
        /// </summary>
        public long TotalContacts(string m_String)
        {
            modDeclarations.interop_MSOutlook = (Outlook.Application)Interaction.CreateObject("Outlook.Application", "");

            Outlook.NameSpace objNamespace = modDeclarations.interop_MSOutlook.GetNamespace("MAPI");
            Outlook.MAPIFolder fMail = null;

            // CompareString with false as its last argument is a binary, case-sensitive comparison
            // that returns 0 only when the two strings are equal.
            if (Operators.CompareString(m_String, "Contacts", false) == 0)
                fMail = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts);
            else if (Operators.CompareString(m_String, "Calendar", false) == 0)
                fMail = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderCalendar);
            else if (Operators.CompareString(m_String, "Drafts", false) == 0)
                fMail = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDrafts);
            else if (Operators.CompareString(m_String, "Inbox", false) == 0)
                fMail = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox);
            else if (Operators.CompareString(m_String, "Notes", false) == 0)
                fMail = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderNotes);
            else if (Operators.CompareString(m_String, "Outbox", false) == 0)
                fMail = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderOutbox);
            else if (Operators.CompareString(m_String, "Tasks", false) == 0)
                fMail = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderTasks);
            else if (Operators.CompareString(m_String, "Deleted", false) == 0)
                fMail = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDeletedItems);
            else if (Operators.CompareString(m_String, "Sent", false) == 0)
                fMail = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderSentMail);

            // Items.Count covers every entry in the folder; the int result is widened to the long
            // return type.
            return fMail.Items.Count;
        }

        /// <summary>
        /// Checks for a folder in the first store, one or two levels deep. m_String is a folder
        /// name or "parent,child": "Projects,Archive" is true only if a top-level folder named
        /// Projects, compared ignoring case, has a direct subfolder named Archive. Anything after a
        /// second comma is ignored.
        /// </summary>
        public bool FolderExist(string m_String)
        {
            object vList = Strings.Split(m_String, ",", -1, Constants.vbBinaryCompare);
            string m_Name = "", m_SubName = "";
            // A UBound of 0 means Split produced one element, so the whole string is the folder
            // name and m_SubName stays empty, which makes a top-level match enough.
            if (Information.UBound((Array)vList, 1) == 0)
                m_Name = m_String;
            else
            {
                m_Name = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 0 }, null));
                m_SubName = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 1 }, null));
            }

            modDeclarations.interop_MSOutlook = (Outlook.Application)Interaction.CreateObject("Outlook.Application", "");
            var objNamespace = modDeclarations.interop_MSOutlook.GetNamespace("MAPI");
            // The namespace's Folders collection holds the top-level folder of each store in the
            // profile, such as a mailbox or a data file.
            var fmail = ((Microsoft.Office.Interop.Outlook.Folders)objNamespace.Folders);

            // i stays fixed at 1, so only the folders of the first store are searched.
            int i = 1;
            // Outlook Folders collections are 1-based, so j runs from 1 through Count inclusive;
            // the bound is read once before the loop.
            for (int j = 1, loopTo1 = fmail[i].Folders.Count; j <= loopTo1; j++)
            {
                if (Operators.CompareString(Strings.LCase(fmail[i].Folders[j].Name), Strings.LCase(m_Name), false) == 0)
                {
                    // When no subfolder was asked for, a top-level name match ends the search.
                    if (Operators.CompareString(m_SubName, "", false) == 0)
                        return true;
                    // Otherwise only the direct children of the matched folder are scanned; deeper
                    // levels are not visited, and a miss continues with the next top-level folder.
                    for (int k = 1, loopTo2 = fmail[i].Folders[j].Folders.Count; k <= loopTo2; k++)
                    {
                        if (Operators.CompareString(Strings.LCase(fmail[i].Folders[j].Folders[k].Name), Strings.LCase(m_SubName), false) == 0)
                            return true;
                    }
                }
            }

            // Reached when no top-level folder matches, or when none of the matching ones holds
            // the requested subfolder.
            return false;
        }

        /// <summary>
        /// Reports whether the current user's address equals m_String exactly, case included.
        /// </summary>
        public bool MailAccountExist(string m_String)
        {
            modDeclarations.interop_MSOutlook = (Outlook.Application)Interaction.CreateObject("Outlook.Application", "");
            var objNamespace = modDeclarations.interop_MSOutlook.GetNamespace("MAPI");
            var fmail = ((Microsoft.Office.Interop.Outlook.Folders)objNamespace.Folders);

            // The comparison is binary, so "User@host" and "user@host" differ; IIf returns a boxed
            // bool that ToBoolean unboxes.
            return Conversions.ToBoolean(Interaction.IIf(Operators.CompareString(objNamespace.CurrentUser.Address, m_String, false) == 0, true, false));
        }

        /// <summary>
        /// Returns true if any contact in the default Contacts folder exposes an item property
        /// whose name equals m_String ignoring case, including user-defined fields, which
        /// ItemProperties lists along with built-in ones; false if none does or the folder is
        /// empty.
        /// </summary>
        public bool CheckUserfield(string m_String)
        {
            modDeclarations.interop_MSOutlook = (Outlook.Application)Interaction.CreateObject("Outlook.Application", "");
            var objNamespace = modDeclarations.interop_MSOutlook.GetNamespace("MAPI");
            var fmail = objNamespace.GetDefaultFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderContacts);
            Outlook.ContactItem Item = null;
            // Each entry is cast to ContactItem, so the folder must hold only contacts for the
            // scan to reach its end.
            for (int i = 1, loopTo = fmail.Items.Count; i <= loopTo; i++)
            {
                Item = (Outlook.ContactItem)fmail.Items[i];
                // ItemProperties is scanned from index 0 to Count - 1; for a contact with no
                // properties the range is empty, and checked makes the subtraction throw instead
                // of wrapping on overflow.
                for (int j = 0, loopTo1 = checked(Item.ItemProperties.Count - 1); j <= loopTo1; j++)
                {
                    if (Operators.CompareString(Strings.LCase(Item.ItemProperties[j].Name), Strings.LCase(m_String), false) == 0)
                        return true;
                }
            }

            return false;
        }

        /// <summary>
        /// m_String is "subject,property"; returns the named property of the first task whose
        /// subject matches ignoring case and which has that property, as text, or "" when none
        /// does. With fewer than two comma-separated parts the read of element 1 throws.
        /// </summary>
        public string GetTaskProperty(string m_String)
        {
            object vList = Strings.Split(m_String, ",", -1, Constants.vbBinaryCompare);
            // vList is typed object, so elements are fetched through LateIndexGet and converted
            // with ToString; element 0 is the subject and element 1 the property name.
            string m_Subject = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 0 }, null));
            string m_Key = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 1 }, null));
            modDeclarations.interop_MSOutlook = (Outlook.Application)Interaction.CreateObject("Outlook.Application", "");
            var objNamespace = modDeclarations.interop_MSOutlook.GetNamespace("MAPI");
            var fTask = objNamespace.GetDefaultFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderTasks);
            Outlook.TaskItem Item = null;
            // A subject match that lacks the requested property does not end the scan, so a later
            // task with the same subject can still supply the value.
            for (int i = 1, loopTo = fTask.Items.Count; i <= loopTo; i++)
            {
                Item = (Outlook.TaskItem)fTask.Items[i];
                if (Operators.CompareString(Strings.LCase(Item.Subject), Strings.LCase(m_Subject), false) == 0)
                {
                    for (int j = 1, loopTo1 = checked(Item.ItemProperties.Count - 1); j <= loopTo1; j++)
                    {
                        // Conversions.ToString renders the property with VB rules, so a date value
                        // comes back in the current culture's format.
                        if (Operators.CompareString(Strings.LCase(Item.ItemProperties[j].Name), Strings.LCase(m_Key), false) == 0)
                            return Conversions.ToString(Item.ItemProperties[j].Value);
                    }
                }
            }

            return "";
        }

        /// <summary>
        /// Returns the value of one property, not a count: m_String is "folder,subject,property",
        /// and "Calendar,Review,Location" returns the Location of the first calendar item whose
        /// subject is Review, ignoring case, or "" if none has it.
        /// </summary>
        public string GetPropertyCount(string m_String)
        {
            object vList = Strings.Split(m_String, ",", -1, Constants.vbBinaryCompare);
            string m_The = "", m_Subject = "", m_Item = "";
            m_The = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 0 }, null));
            m_Subject = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 1 }, null));
            m_Item = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 2 }, null));
            modDeclarations.interop_MSOutlook = (Outlook.Application)Interaction.CreateObject("Outlook.Application", "");
            Outlook.NameSpace objNameSpace = modDeclarations.interop_MSOutlook.GetNamespace("MAPI");
            Outlook.MAPIFolder fFolder = null;
            // Seven names are recognised here, case-sensitively; Deleted and Sent, which
            // TotalContacts accepts, select no folder in this method and leave fFolder null.
            if (Operators.CompareString(m_The, "Contacts", false) == 0)
                fFolder = objNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts);
            else if (Operators.CompareString(m_The, "Calendar", false) == 0)
                fFolder = objNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderCalendar);
            else if (Operators.CompareString(m_The, "Drafts", false) == 0)
                fFolder = objNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDrafts);
            else if (Operators.CompareString(m_The, "Inbox", false) == 0)
                fFolder = objNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox);
            else if (Operators.CompareString(m_The, "Notes", false) == 0)
                fFolder = objNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderNotes);
            else if (Operators.CompareString(m_The, "Outbox", false) == 0)
                fFolder = objNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderOutbox);
            else if (Operators.CompareString(m_The, "Tasks", false) == 0)
                fFolder = objNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderTasks);


            dynamic Item = null;
            for (int i = 1, loopTo = fFolder.Items.Count; i <= loopTo; i++)
            {
                // The item is read late-bound, so every kind of item in the folder is looked up.
                Item = fFolder.Items[i];
                if (Operators.CompareString(Strings.LCase(Item.Subject), Strings.LCase(m_Subject), false) == 0)
                {
                    for (int j = 0, loopTo1 = checked(Item.ItemProperties.Count - 1); j <= loopTo1; j++)
                    {
                        if (Operators.CompareString(Strings.LCase(Item.ItemProperties[j].Name), Strings.LCase(m_Item), false) == 0)
                        {
                            // The property's Value is read through LateGet and converted with
                            // Conversions.ToString, so dates and numbers come back in VB's default
                            // text form.
                            object ItemProperty = Item.ItemProperties[j];
                            return Conversions.ToString(NewLateBinding.LateGet(ItemProperty, null, "Value", new object[] { }, null, null, null));
                        }
                    }
                }
            }

            return "";
        }

        /// <summary>
        /// m_String is "folder,subject,property,value", and all four parts must be present because
        /// each is read before any folder work. Both branches search the default Contacts folder;
        /// the first part only chooses how the match is made.
        /// </summary>
        public string GetContactProperty(string m_String)
        {
            object vList = Strings.Split(m_String, ",", -1, Constants.vbBinaryCompare);
            string m_The = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 0 }, null));
            string m_String1 = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 1 }, null));
            string m_Key = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 2 }, null));
            string m_No = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 3 }, null));
            modDeclarations.interop_MSOutlook = (Outlook.Application)Interaction.CreateObject("Outlook.Application", "");
            Outlook.NameSpace objNamespace = modDeclarations.interop_MSOutlook.GetNamespace("MAPI");
            Outlook.MAPIFolder fMail = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts);
            // When the first part is "contacts" in any case, the method acts as a check: it
            // returns the property's value only when it already equals the fourth part ignoring
            // case, so "Contacts,Supplier,CompanyName,north ltd" on a contact whose CompanyName is
            // North Ltd returns "North Ltd".
            if (Operators.CompareString(Strings.LCase(m_The), "contacts", false) == 0)
            {
                for (int i = 1, loopTo = fMail.Items.Count; i <= loopTo; i++)
                {
                    // The Subject is fetched late-bound and passed to Strings.LCase through
                    // LateGet, so an entry of any class can be tested before the cast to
                    // ContactItem that follows a match.
                    if (Operators.ConditionalCompareObjectEqual(NewLateBinding.LateGet((object)null, typeof(Strings), "LCase", new object[] { NewLateBinding.LateGet(fMail.Items[i], null, "Subject", new object[] { }, null, null, null) }, null, null, null), Strings.LCase(m_String1), false))
                    {
                        var Item = (Outlook.ContactItem)fMail.Items[i];
                        for (int j = 1, loopTo1 = checked(Item.ItemProperties.Count - 1); j <= loopTo1; j++)
                        {
                            if (Operators.CompareString(Strings.LCase(Item.ItemProperties[j].Name), Strings.LCase(m_Key), false) == 0)
                            {
                                var ItemProperty = Item.ItemProperties[j];
                                if (Operators.ConditionalCompareObjectEqual(NewLateBinding.LateGet((object)null, typeof(Strings), "LCase", new object[] { ItemProperty.Value }, null, null, null), Strings.LCase(m_No), false))
                                    return Conversions.ToString(Item.ItemProperties[j].Value);
                            }
                        }
                    }
                }
            }
            else
            {
                // Any other first part skips the value test: the fourth part plays no role, and
                // the first property whose name matches is returned, read entirely through late
                // binding so entries that are not contacts are never cast.
                for (int i = 1, loopTo2 = fMail.Items.Count; i <= loopTo2; i++)
                {
                    if (Operators.ConditionalCompareObjectEqual(NewLateBinding.LateGet((object)null, typeof(Strings), "LCase", new object[] { NewLateBinding.LateGet(fMail.Items[i], null, "Subject", new object[] { }, null, null, null) }, null, null, null), Strings.LCase(m_String1), false))
                    {
                        object Item = fMail.Items[i];
                        // The upper bound is the late-bound ItemProperties Count minus one,
                        // converted with ToInteger; calling ItemProperties with j as its argument
                        // fetches a single property by index.
                        for (int j = 1, loopTo3 = checked(Conversions.ToInteger(NewLateBinding.LateGet(NewLateBinding.LateGet(Item, null, "ItemProperties", new object[] { }, null, null, null), null, "Count", new object[] { }, null, null, null)) - 1); j <= loopTo3; j++)
                        {
                            if (Operators.ConditionalCompareObjectEqual(NewLateBinding.LateGet((object)null, typeof(Strings), "LCase", new object[] { NewLateBinding.LateGet(NewLateBinding.LateGet(Item, null, "ItemProperties", new object[] { j }, null, null, null), null, "Name", new object[] { }, null, null, null) }, null, null, null), Strings.LCase(m_Key), false))
                                return Conversions.ToString(NewLateBinding.LateGet(NewLateBinding.LateGet(Item, null, "ItemProperties", new object[] { j }, null, null, null), null, "Value", new object[] { }, null, null, null));
                        }
                    }
                }
            }

            return "";
        }

        /// <summary>
        /// m_String is "subject,property"; searches the default Notes folder for a note whose
        /// subject matches ignoring case and returns the property's value as text, or "".
        /// </summary>
        public string GetNoteProperty(string m_String)
        {
            object vList = Strings.Split(m_String, ",", -1, Constants.vbBinaryCompare);
            string m_Subject = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 0 }, null));
            string m_Key = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 1 }, null));
            modDeclarations.interop_MSOutlook = (Outlook.Application)Interaction.CreateObject("Outlook.Application", "");
            Outlook.NameSpace objNamespace = modDeclarations.interop_MSOutlook.GetNamespace("MAPI");
            Outlook.MAPIFolder fNote = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderNotes);
            Outlook.NoteItem Item = null;
            for (int i = 1, loopTo = fNote.Items.Count; i <= loopTo; i++)
            {
                // Outlook derives a note's Subject from the first line of its body, which is why
                // CreateNote below writes the subject text into Body.
                Item = (Outlook.NoteItem)fNote.Items[i];
                if (Operators.CompareString(Strings.LCase(Item.Subject), Strings.LCase(m_Subject), false) == 0)
                {
                    for (int j = 1, loopTo1 = checked(Item.ItemProperties.Count - 1); j <= loopTo1; j++)
                    {
                        if (Operators.CompareString(Strings.LCase(Item.ItemProperties[j].Name), Strings.LCase(m_Key), false) == 0)
                            return Conversions.ToString(Item.ItemProperties[j].Value);
                    }
                }
            }
            return "";
        }

        /// <summary>
        /// Same lookup as GetNoteProperty over the default Calendar folder: "Review,Location"
        /// returns the Location of the first appointment titled Review, ignoring case, that has
        /// that property.
        /// </summary>
        public string GetAppointmentProperty(string m_String)
        {
            object vList = Strings.Split(m_String, ",", -1, Constants.vbBinaryCompare);
            string m_Subject = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 0 }, null));
            string m_Key = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 1 }, null));
            modDeclarations.interop_MSOutlook = (Outlook.Application)Interaction.CreateObject("Outlook.Application", "");
            Outlook.NameSpace objNamespace = modDeclarations.interop_MSOutlook.GetNamespace("MAPI");
            Outlook.MAPIFolder fAppointment = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderCalendar);
            Outlook.AppointmentItem Item = null;
            for (int i = 1, loopTo = fAppointment.Items.Count; i <= loopTo; i++)
            {
                // Without IncludeRecurrences set on Items, a recurring appointment appears once as
                // its master item, so its subject is matched only once.
                Item = (Outlook.AppointmentItem)fAppointment.Items[i];
                if (Operators.CompareString(Strings.LCase(Item.Subject), Strings.LCase(m_Subject), false) == 0)
                {
                    for (int j = 1, loopTo1 = checked(Item.ItemProperties.Count - 1); j <= loopTo1; j++)
                    {
                        if (Operators.CompareString(Strings.LCase(Item.ItemProperties[j].Name), Strings.LCase(m_Key), false) == 0)
                            return Conversions.ToString(Item.ItemProperties[j].Value);
                    }
                }
            }
            return "";
        }

        /// <summary>
        /// m_String is "folder,subject,property" with folder one of Drafts, Inbox, Outbox, Deleted
        /// or Sent, matched case-sensitively. Every entry of that folder is cast to MailItem before
        /// its subject is compared, so the folder must hold only mail items for the scan to
        /// complete.
        /// </summary>
        public string GetMailProperty(string m_String)
        {
            object vList = Strings.Split(m_String, ",", -1, Constants.vbBinaryCompare);
            string m_The = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 0 }, null));
            string m_Subject = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 1 }, null));
            string m_Key = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 2 }, null));
            modDeclarations.interop_MSOutlook = (Outlook.Application)Interaction.CreateObject("Outlook.Application", "");
            Outlook.NameSpace objNamespace = modDeclarations.interop_MSOutlook.GetNamespace("MAPI");
            Outlook.MAPIFolder fFolder = null;
            if (Operators.CompareString(m_The, "Drafts", false) == 0)
                fFolder = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDrafts);
            else if (Operators.CompareString(m_The, "Inbox", false) == 0)
                fFolder = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox);
            else if (Operators.CompareString(m_The, "Outbox", false) == 0)
                fFolder = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderOutbox);
            else if (Operators.CompareString(m_The, "Deleted", false) == 0)
                fFolder = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDeletedItems);
            else if (Operators.CompareString(m_The, "Sent", false) == 0)
                fFolder = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderSentMail);

            Outlook.MailItem Item = null;
            for (int i = 1, loopTo = fFolder.Items.Count; i <= loopTo; i++)
            {
                Item = (Outlook.MailItem)fFolder.Items[i];
                if (Operators.CompareString(Strings.LCase(Item.Subject), Strings.LCase(m_Subject), false) == 0)
                {
                    for (int j = 1, loopTo1 = checked(Item.ItemProperties.Count - 1); j <= loopTo1; j++)
                    {
                        if (Operators.CompareString(Strings.LCase(Item.ItemProperties[j].Name), Strings.LCase(m_Key), false) == 0)
                            return Conversions.ToString(Item.ItemProperties[j].Value);
                    }
                }
            }

            return "";
        }

        /// <summary>
        /// m_String is "folder,subject,extension"; returns "1" if a mail in that folder whose
        /// subject matches ignoring case has an attachment whose file name ends with the given
        /// three characters, and "" otherwise. Folder names follow the same five-name list as
        /// GetMailProperty.
        /// </summary>
        public string GetAttachmentProperty(string m_String)
        {
            object vList = Strings.Split(m_String, ",", -1, Constants.vbBinaryCompare);
            string m_From = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 0 }, null));
            string m_The = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 1 }, null));
            string m_Format = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 2 }, null));
            modDeclarations.interop_MSOutlook = (Outlook.Application)Interaction.CreateObject("Outlook.Application", "");
            Outlook.NameSpace objNamespace = modDeclarations.interop_MSOutlook.GetNamespace("MAPI");
            Outlook.MAPIFolder fFolder = null;
            if (Operators.CompareString(m_From, "Drafts", false) == 0)
                fFolder = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDrafts);
            else if (Operators.CompareString(m_From, "Inbox", false) == 0)
                fFolder = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox);
            else if (Operators.CompareString(m_From, "Outbox", false) == 0)
                fFolder = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderOutbox);
            else if (Operators.CompareString(m_From, "Deleted", false) == 0)
                fFolder = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDeletedItems);
            else if (Operators.CompareString(m_From, "Sent", false) == 0)
                fFolder = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderSentMail);

            Outlook.MailItem Item = null;
            Outlook.Attachment Attach = null;
            for (int i = 1, loopTo = fFolder.Items.Count; i <= loopTo; i++)
            {
                Item = (Outlook.MailItem)fFolder.Items[i];
                if (Operators.CompareString(Strings.LCase(Item.Subject), Strings.LCase(m_The), false) == 0)
                {
                    // j runs from 0 while Attachments is 1-based, hence the j + 1 index; a mail
                    // without attachments gives an empty range.
                    for (int j = 0, loopTo1 = checked(Item.Attachments.Count - 1); j <= loopTo1; j++)
                    {
                        Attach = Item.Attachments[checked(j + 1)];
                        // Only the last three characters of FileName are compared, lowercased on
                        // both sides: "Report.PDF" matches "pdf", while "notes.docx" yields "ocx"
                        // and so never matches "docx".
                        if (Operators.CompareString(Strings.LCase(Strings.Right(Attach.FileName, 3)), Strings.LCase(m_Format), false) == 0)
                            return "1";
                    }
                }
            }
            return "";
        }

        /// <summary>
        /// m_String is "command,subject,property,value". Looks for a task whose subject matches and
        /// whose named property already holds the given value; on a hit that task is saved as it
        /// stands and 1 is returned, otherwise 0. No property is assigned here.
        /// </summary>
        public byte CreateTask(string m_String)
        {
            byte CreateTaskRet = 0;
            Outlook.TaskItem Item = null;

            object vList = Strings.Split(m_String, ",", -1, Constants.vbBinaryCompare);
            string m_Subject = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 1 }, null));
            string m_Key = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 2 }, null));
            string m_Value = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 3 }, null));
            string m_Check = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 0 }, null));
            modDeclarations.interop_MSOutlook = (Outlook.Application)Interaction.CreateObject("Outlook.Application", "");
            Outlook.NameSpace objNamespace = modDeclarations.interop_MSOutlook.GetNamespace("MAPI");
            Outlook.MAPIFolder fTask = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderTasks);
            // Item is assigned by the first test and used by the second, which repeats the same
            // comparison, so Item always points at the current matching task whenever the inner
            // loop runs.
            for (int i = 1, loopTo = fTask.Items.Count; i <= loopTo; i++)
            {
                if (Operators.ConditionalCompareObjectEqual(NewLateBinding.LateGet((object)null, typeof(Strings), "LCase", new object[] { NewLateBinding.LateGet(fTask.Items[i], null, "subject", new object[] { }, null, null, null) }, null, null, null), Strings.LCase(m_Subject), false))
                    Item = (Outlook.TaskItem)fTask.Items[i];
                if (Operators.ConditionalCompareObjectEqual(NewLateBinding.LateGet((object)null, typeof(Strings), "LCase", new object[] { NewLateBinding.LateGet(fTask.Items[i], null, "subject", new object[] { }, null, null, null) }, null, null, null), Strings.LCase(m_Subject), false))
                {
                    for (int j = 1, loopTo1 = checked(Item.ItemProperties.Count - 1); j <= loopTo1; j++)
                    {
                        if (Operators.CompareString(Strings.LCase(Item.ItemProperties[j].Name), Strings.LCase(m_Key), false) == 0)
                        {
                            // StartDate and DueDate, matched by exact case, get a date comparison
                            // before the general text check; m_Value must then parse through
                            // Conversions.ToDate in the current culture, or the call throws.
                            if (Operators.CompareString(Item.ItemProperties[j].Name, "StartDate", false) == 0 || Operators.CompareString(Item.ItemProperties[j].Name, "DueDate", false) == 0)
                            {
                                // StartDate goes through ToShortDateString, dropping its time,
                                // while DueDate goes through ToString and keeps it; both are
                                // compared with the parsed m_Value, and a failed date test falls
                                // through to the text comparison below.
                                if ((Operators.CompareString(Item.ItemProperties[j].Name, "StartDate", false) == 0 && DateTime.Compare(Conversions.ToDate(Item.StartDate.ToShortDateString()), Conversions.ToDate(m_Value)) == 0) || (Operators.CompareString(Item.ItemProperties[j].Name, "DueDate", false) == 0 && DateTime.Compare(Conversions.ToDate(Item.DueDate.ToString()), Conversions.ToDate(m_Value)) == 0))
                                {
                                    Item.Save();
                                    CreateTaskRet = 1;
                                    return CreateTaskRet;
                                }
                            }

                            // Value is an object, so it is lowercased through a late-bound LCase
                            // call and compared with the lowercased m_Value; a Subject or Body of
                            // "High" thus equals "high".
                            if (Operators.ConditionalCompareObjectEqual(NewLateBinding.LateGet((object)null, typeof(Strings), "LCase", new object[] { Item.ItemProperties[j].Value }, null, null, null), Strings.LCase(m_Value), false))
                            {
                                Item.Save();
                                CreateTaskRet = 1;
                                return CreateTaskRet;
                            }
                        }
                    }
                }
            }

            return CreateTaskRet;
        }

        /// <summary>
        /// Same check-and-save as CreateTask over the default Contacts folder, without date
        /// handling: "x,Supplier,CompanyName,north ltd" saves and returns 1 for the first contact
        /// titled Supplier whose CompanyName is North Ltd, ignoring case.
        /// </summary>
        public byte CreateContact(string m_String)
        {
            byte CreateContactRet = 0;
            Outlook.ContactItem Item = null;

            object vList = Strings.Split(m_String, ",", -1, Constants.vbBinaryCompare);
            string m_Subject = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 1 }, null));
            string m_Key = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 2 }, null));
            string m_Value = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 3 }, null));
            string m_Check = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 0 }, null));
            modDeclarations.interop_MSOutlook = (Outlook.Application)Interaction.CreateObject("Outlook.Application", "");
            Outlook.NameSpace objNamespace = modDeclarations.interop_MSOutlook.GetNamespace("MAPI");
            Outlook.MAPIFolder fContact = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts);
            for (int i = 1, loopTo = fContact.Items.Count; i <= loopTo; i++)
            {
                // The subject is read late-bound, so every entry can be tested, and only a
                // matching entry is cast to ContactItem.
                if (Operators.ConditionalCompareObjectEqual(NewLateBinding.LateGet((object)null, typeof(Strings), "LCase", new object[] { NewLateBinding.LateGet(fContact.Items[i], null, "subject", new object[] { }, null, null, null) }, null, null, null), Strings.LCase(m_Subject), false))
                    Item = (Outlook.ContactItem)fContact.Items[i];
                if (Operators.ConditionalCompareObjectEqual(NewLateBinding.LateGet((object)null, typeof(Strings), "LCase", new object[] { NewLateBinding.LateGet(fContact.Items[i], null, "subject", new object[] { }, null, null, null) }, null, null, null), Strings.LCase(m_Subject), false))
                {
                    for (int j = 1, loopTo1 = checked(Item.ItemProperties.Count - 1); j <= loopTo1; j++)
                    {
                        if (Operators.CompareString(Strings.LCase(Item.ItemProperties[j].Name), Strings.LCase(m_Key), false) == 0)
                        {
                            if (Operators.ConditionalCompareObjectEqual(NewLateBinding.LateGet((object)null, typeof(Strings), "LCase", new object[] { Item.ItemProperties[j].Value }, null, null, null), Strings.LCase(m_Value), false))
                            {
                                Item.Save();
                                CreateContactRet = 1;
                                return CreateContactRet;
                            }
                        }
                    }
                }
            }

            return CreateContactRet;
        }

        /// <summary>
        /// Same check-and-save over the default Calendar folder, with extra date and time tests
        /// when the property is Start or End.
        /// </summary>
        public byte CreateAppointment(string m_String)
        {
            byte CreateAppointmentRet = 0;
            Outlook.AppointmentItem Item = null;

            object vList = Strings.Split(m_String, ",", -1, Constants.vbBinaryCompare);
            string m_Subject = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 1 }, null));
            string m_Key = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 2 }, null));
            string m_Value = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 3 }, null));
            string m_Check = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 0 }, null));
            modDeclarations.interop_MSOutlook = (Outlook.Application)Interaction.CreateObject("Outlook.Application", "");
            Outlook.NameSpace objNamespace = modDeclarations.interop_MSOutlook.GetNamespace("MAPI");
            Outlook.MAPIFolder objAppointment = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderCalendar);
            for (int i = 1, loopTo = objAppointment.Items.Count; i <= loopTo; i++)
            {
                if (Operators.ConditionalCompareObjectEqual(NewLateBinding.LateGet((object)null, typeof(Strings), "LCase", new object[] { NewLateBinding.LateGet(objAppointment.Items[i], null, "Subject", new object[] { }, null, null, null) }, null, null, null), Strings.LCase(m_Subject), false))
                    Item = (Outlook.AppointmentItem)objAppointment.Items[i];
                if (Operators.ConditionalCompareObjectEqual(NewLateBinding.LateGet((object)null, typeof(Strings), "LCase", new object[] { NewLateBinding.LateGet(objAppointment.Items[i], null, "Subject", new object[] { }, null, null, null) }, null, null, null), Strings.LCase(m_Subject), false))
                {
                    for (int j = 1, loopTo1 = checked(Item.ItemProperties.Count - 1); j <= loopTo1; j++)
                    {
                        if (Operators.CompareString(Strings.LCase(Item.ItemProperties[j].Name), Strings.LCase(m_Key), false) == 0)
                        {
                            // For Start or End the value is tested as a date and then as a time.
                            // The date test looks at the short date of both Start and End, so a
                            // key of Start also succeeds when only End falls on the given date.
                            if (Operators.CompareString(Item.ItemProperties[j].Name, "Start", false) == 0 || Operators.CompareString(Item.ItemProperties[j].Name, "End", false) == 0)
                            {
                                if (DateTime.Compare(Conversions.ToDate(Item.Start.ToShortDateString()), Conversions.ToDate(m_Value)) == 0 || DateTime.Compare(Conversions.ToDate(Item.End.ToShortDateString()), Conversions.ToDate(m_Value)) == 0)
                                {
                                    Item.Save();
                                    CreateAppointmentRet = 1;
                                    return CreateAppointmentRet;
                                }

                                // The time test compares text: ToShortTimeString in the current
                                // culture must equal m_Value exactly, such as "9:30 AM" under an
                                // en-US culture for a 9:30 start. Since the date test runs first,
                                // m_Value has to parse as a date or time to reach this line.
                                if (Operators.CompareString(Item.Start.ToShortTimeString(), m_Value, false) == 0 || Operators.CompareString(Item.End.ToShortTimeString(), m_Value, false) == 0)
                                {
                                    Item.Save();
                                    CreateAppointmentRet = 1;
                                    return CreateAppointmentRet;
                                }
                            }

                            if (Operators.ConditionalCompareObjectEqual(NewLateBinding.LateGet((object)null, typeof(Strings), "LCase", new object[] { Item.ItemProperties[j].Value }, null, null, null), Strings.LCase(m_Value), false))
                            {
                                Item.Save();
                                CreateAppointmentRet = 1;
                                return CreateAppointmentRet;
                            }
                        }
                    }
                }
            }

            return CreateAppointmentRet;
        }

        /// <summary>
        /// m_String is "command,subject,property,value". The subject text becomes the note's body
        /// and the named property is set to the value; 1 is returned once the note is saved.
        /// </summary>
        public byte CreateNote(string m_String)
        {
            byte CreateNoteRet = 0;
            Outlook.NameSpace objNamespace = default;
            Outlook.MAPIFolder fNote = default;
            Outlook.NoteItem Item = null;

            object vList = Strings.Split(m_String, ",", -1, Constants.vbBinaryCompare);
            string m_Command = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 0 }, null));
            string m_Subject = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 1 }, null));
            string m_Key = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 2 }, null));
            string m_Value = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 3 }, null));
            modDeclarations.interop_MSOutlook = (Outlook.Application)Interaction.CreateObject("Outlook.Application", "");
            objNamespace = modDeclarations.interop_MSOutlook.GetNamespace("MAPI");
            fNote = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderNotes);
            // Any command other than exactly "new", which is case-sensitive, edits the first note
            // whose subject matches. If no note matches, Item stays null and 0 is returned.
            if (Operators.CompareString(m_Command, "new", false) != 0)
            {
                for (int i = 1, loopTo = fNote.Items.Count; i <= loopTo; i++)
                {
                    if (Operators.ConditionalCompareObjectEqual(NewLateBinding.LateGet((object)null, typeof(Strings), "LCase", new object[] { NewLateBinding.LateGet(fNote.Items[i], null, "Subject", new object[] { }, null, null, null) }, null, null, null), Strings.LCase(m_Subject), false))
                    {
                        Item = (Outlook.NoteItem)fNote.Items[i];
                        break;
                    }
                }
            }
            else
            {
                // CreateItem returns an unsaved note, which lands in the Notes folder only when
                // Save below runs.
                Item = (Outlook.NoteItem)modDeclarations.interop_MSOutlook.CreateItem(Outlook.OlItemType.olNoteItem);
            }

            if (Item == null)
                return CreateNoteRet;
            // NoteItem has no settable Subject; Outlook derives it from the body, so writing
            // m_Subject into Body is what lets GetNoteProperty and DeleteNote find the note by
            // that text. For an existing note this replaces its whole body.
            Item.Body = m_Subject;
            for (int j = 1, loopTo1 = checked(Item.ItemProperties.Count - 1); j <= loopTo1; j++)
            {
                // Save sits inside the match, so when no property is named m_Key the note, new or
                // edited, is not saved and 0 is returned.
                if (Operators.CompareString(Strings.LCase(Item.ItemProperties[j].Name), Strings.LCase(m_Key), false) == 0)
                {
                    Item.ItemProperties[j].Value = m_Value;
                    Item.Save();
                    CreateNoteRet = 1;
                    break;
                }
            }

            return CreateNoteRet;

        }

        /// <summary>
        /// Same flow as CreateNote over the default Drafts folder: "new" creates a MailItem, any
        /// other command edits the first draft whose subject matches ignoring case. Saving an
        /// unsent new mail stores it in Drafts, where the lookups in this class can then find it.
        /// </summary>
        public byte CreateMail(string m_String)
        {
            byte CreateMailRet = 0;
            Outlook.NameSpace objNamespace = default;
            Outlook.MAPIFolder fMail = default;
            Outlook.MailItem Item = null;

            object vList = Strings.Split(m_String, ",", -1, Constants.vbBinaryCompare);
            string m_Command = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 0 }, null));
            string m_Subject = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 1 }, null));
            string m_Key = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 2 }, null));
            string m_Value = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 3 }, null));
            modDeclarations.interop_MSOutlook = (Outlook.Application)Interaction.CreateObject("Outlook.Application", "");
            objNamespace = modDeclarations.interop_MSOutlook.GetNamespace("MAPI");
            fMail = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDrafts);
            if (Operators.CompareString(m_Command, "new", false) != 0)
            {
                for (int i = 1, loopTo = fMail.Items.Count; i <= loopTo; i++)
                {
                    if (Operators.ConditionalCompareObjectEqual(NewLateBinding.LateGet((object)null, typeof(Strings), "LCase", new object[] { NewLateBinding.LateGet(fMail.Items[i], null, "Subject", new object[] { }, null, null, null) }, null, null, null), Strings.LCase(m_Subject), false))
                    {
                        Item = (Outlook.MailItem)fMail.Items[i];
                        break;
                    }
                }
            }
            else
            {
                Item = (Outlook.MailItem)modDeclarations.interop_MSOutlook.CreateItem(Outlook.OlItemType.olMailItem);
            }

            if (Item == null)
                return CreateMailRet;
            // For an existing draft this writes the given subject back, which can change the case
            // of its subject text.
            Item.Subject = m_Subject;
            for (int j = 1, loopTo1 = checked(Item.ItemProperties.Count - 1); j <= loopTo1; j++)
            {
                if (Operators.CompareString(Strings.LCase(Item.ItemProperties[j].Name), Strings.LCase(m_Key), false) == 0)
                {
                    Item.ItemProperties[j].Value = m_Value;
                    Item.Save();
                    CreateMailRet = 1;
                    break;
                }
            }

            return CreateMailRet;
        }

        /// <summary>
        /// Deletes the first appointment whose subject equals the whole of m_String, commas
        /// included, ignoring case; returns 1 after a deletion and 0 when nothing matches.
        /// </summary>
        public byte DeleteAppointment(string m_String)
        {
            byte DeleteAppointmentRet = 0;
            var vList = Strings.Split(m_String, ",", -1, Constants.vbBinaryCompare);
            modDeclarations.interop_MSOutlook = (Outlook.Application)Interaction.CreateObject("Outlook.Application", "");
            Outlook.NameSpace objNamespace = modDeclarations.interop_MSOutlook.GetNamespace("MAPI");
            Outlook.MAPIFolder objAppointment = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderCalendar);
            // The loop bound is fixed at the starting Count, and the break right after Delete
            // keeps the loop from indexing past the shortened collection.
            for (int i = 1, loopTo = objAppointment.Items.Count; i <= loopTo; i++)
            {
                if (Operators.ConditionalCompareObjectEqual(NewLateBinding.LateGet((object)null, typeof(Strings), "LCase", new object[] { NewLateBinding.LateGet(objAppointment.Items[i], null, "Subject", new object[] { }, null, null, null) }, null, null, null), Strings.LCase(m_String), false))
                {
                    Outlook.AppointmentItem Item = (Outlook.AppointmentItem)objAppointment.Items[i];
                    Item.Delete();
                    DeleteAppointmentRet = 1;
                    break;
                }
            }
            return DeleteAppointmentRet;
        }

        /// <summary>
        /// Counterpart of DeleteAppointment for the default Contacts folder; Delete moves the
        /// matched contact to Deleted Items.
        /// </summary>
        public byte DeleteContact(string m_String)
        {
            byte DeleteContactRet = 0;
            var vList = Strings.Split(m_String, ",", -1, Constants.vbBinaryCompare);
            modDeclarations.interop_MSOutlook = (Outlook.Application)Interaction.CreateObject("Outlook.Application", "");
            Outlook.NameSpace objNamespace = modDeclarations.interop_MSOutlook.GetNamespace("MAPI");
            Outlook.MAPIFolder objContact = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts);
            for (int i = 1, loopTo = objContact.Items.Count; i <= loopTo; i++)
            {
                // The item's Subject is passed to LCase here, so matching ignores case.
                if (Operators.ConditionalCompareObjectEqual(NewLateBinding.LateGet((object)null, typeof(Strings), "LCase", new object[] { NewLateBinding.LateGet(objContact.Items[i], null, "Subject", new object[] { }, null, null, null) }, null, null, null), Strings.LCase(m_String), false))
                {
                    Outlook.ContactItem Item = (Outlook.ContactItem)objContact.Items[i];
                    Item.Delete();
                    DeleteContactRet = 1;
                    break;
                }
            }
            return DeleteContactRet;
        }

        /// <summary>
        /// Deletes the first note whose subject, taken by Outlook from the first line of its body,
        /// equals m_String ignoring case; returns 1 after a deletion, else 0.
        /// </summary>
        public byte DeleteNote(string m_String)
        {
            modDeclarations.interop_MSOutlook = (Outlook.Application)Interaction.CreateObject("Outlook.Application", "");
            byte DeleteNoteRet = 0;
            Outlook.NameSpace objNamespace = modDeclarations.interop_MSOutlook.GetNamespace("MAPI");
            Outlook.MAPIFolder fNote = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderNotes);
            for (int i = 1, loopTo = fNote.Items.Count; i <= loopTo; i++)
            {
                if (Operators.ConditionalCompareObjectEqual(NewLateBinding.LateGet((object)null, typeof(Strings), "LCase", new object[] { NewLateBinding.LateGet(fNote.Items[i], null, "Subject", new object[] { }, null, null, null) }, null, null, null), Strings.LCase(m_String), false))
                {
                    Outlook.NoteItem Item = (Outlook.NoteItem)fNote.Items[i];
                    Item.Delete();
                    DeleteNoteRet = 1;
                    break;
                }
            }
            return DeleteNoteRet;
        }

        /// <summary>
        /// Same first-match delete over the default Tasks folder, with all of m_String compared as
        /// the subject.
        /// </summary>
        public byte DeleteTask(string m_String)
        {
            modDeclarations.interop_MSOutlook = (Outlook.Application)Interaction.CreateObject("Outlook.Application", "");

            byte DeleteTaskRet = 0;
            Outlook.NameSpace objNamespace = modDeclarations.interop_MSOutlook.GetNamespace("MAPI");
            Outlook.MAPIFolder fTask = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderTasks);
            for (int i = 1, loopTo = fTask.Items.Count; i <= loopTo; i++)
            {
                if (Operators.ConditionalCompareObjectEqual(NewLateBinding.LateGet((object)null, typeof(Strings), "LCase", new object[] { NewLateBinding.LateGet(fTask.Items[i], null, "Subject", new object[] { }, null, null, null) }, null, null, null), Strings.LCase(m_String), false))
                {
                    Outlook.TaskItem Item = (Outlook.TaskItem)fTask.Items[i];
                    Item.Delete();
                    DeleteTaskRet = 1;
                    break;
                }
            }
            return DeleteTaskRet;
        }

        /// <summary>
        /// m_String is "folder,subject" with folder one of Drafts, Inbox, Outbox, Deleted or Sent;
        /// deletes the first mail in it whose subject matches ignoring case. Deleting from Deleted
        /// Items removes the item for good, while the other folders send it to Deleted Items.
        /// </summary>
        public byte DeleteMail(string m_String)
        {
            byte DeleteMailRet = 0;
            Outlook.NameSpace objNamespace = default;
            Outlook.MAPIFolder fMail = default;
            Outlook.MailItem Item = null;
            var vList = Strings.Split(m_String, ",", -1, Constants.vbBinaryCompare);
            string m_From = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 0 }, null));
            string m_Subject = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 1 }, null));
            modDeclarations.interop_MSOutlook = (Outlook.Application)Interaction.CreateObject("Outlook.Application", "");
            objNamespace = modDeclarations.interop_MSOutlook.GetNamespace("MAPI");
            if (Operators.CompareString(m_From, "Drafts", false) == 0)
                fMail = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDrafts);
            else if (Operators.CompareString(m_From, "Inbox", false) == 0)
                fMail = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox);
            else if (Operators.CompareString(m_From, "Outbox", false) == 0)
                fMail = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderOutbox);
            else if (Operators.CompareString(m_From, "Deleted", false) == 0)
                fMail = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDeletedItems);
            else if (Operators.CompareString(m_From, "Sent", false) == 0)
                fMail = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderSentMail);

            for (int i = 1, loopTo = fMail.Items.Count; i <= loopTo; i++)
            {
                if (Operators.ConditionalCompareObjectEqual(NewLateBinding.LateGet((object)null, typeof(Strings), "LCase", new object[] { NewLateBinding.LateGet(fMail.Items[i], null, "Subject", new object[] { }, null, null, null) }, null, null, null), Strings.LCase(m_Subject), false))
                {
                    // Only the matched entry is cast to MailItem; other entries are compared
                    // through late binding and never cast.
                    Item = (Outlook.MailItem)fMail.Items[i];
                    Item.Delete();
                    DeleteMailRet = 1;
                    break;
                }
            }

            return DeleteMailRet;
        }

        /// <summary>
        /// m_String is "from,to,subject", both folders named from Drafts, Inbox, Outbox, Deleted
        /// and Sent; moves the first mail in the source folder whose subject matches ignoring case
        /// and returns 1, else 0. "Drafts,Outbox,Weekly report" moves that draft into the Outbox.
        /// </summary>
        public byte MoveMail(string m_String)
        {

            byte MoveMailRet = 0;
            Outlook.NameSpace objNamespace = default;
            Outlook.MAPIFolder fFrom = default;
            Outlook.MAPIFolder fTo = default;
            Outlook.MailItem Item = null;

            object vList = Strings.Split(m_String, ",", -1, Constants.vbBinaryCompare);
            string m_Formfrom = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 0 }, null));
            string m_ToMoveTo = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 1 }, null));
            string m_Subject = Conversions.ToString(NewLateBinding.LateIndexGet(vList, new object[] { 2 }, null));
            modDeclarations.interop_MSOutlook = (Outlook.Application)Interaction.CreateObject("Outlook.Application", "");
            objNamespace = modDeclarations.interop_MSOutlook.GetNamespace("MAPI");
            // Source and target are resolved independently from the same case-sensitive list, so
            // any pair of the five names, including the same folder twice, is accepted.
            if (Operators.CompareString(m_Formfrom, "Drafts", false) == 0)
                fFrom = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDrafts);
            else if (Operators.CompareString(m_Formfrom, "Inbox", false) == 0)
                fFrom = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox);
            else if (Operators.CompareString(m_Formfrom, "Outbox", false) == 0)
                fFrom = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderOutbox);
            else if (Operators.CompareString(m_Formfrom, "Deleted", false) == 0)
                fFrom = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDeletedItems);
            else if (Operators.CompareString(m_Formfrom, "Sent", false) == 0)
                fFrom = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderSentMail);

            if (Operators.CompareString(m_ToMoveTo, "Drafts", false) == 0)
                fTo = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDrafts);
            else if (Operators.CompareString(m_ToMoveTo, "Inbox", false) == 0)
                fTo = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox);
            else if (Operators.CompareString(m_ToMoveTo, "Outbox", false) == 0)
                fTo = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderOutbox);
            else if (Operators.CompareString(m_ToMoveTo, "Deleted", false) == 0)
                fTo = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDeletedItems);
            else if (Operators.CompareString(m_ToMoveTo, "Sent", false) == 0)
                fTo = objNamespace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderSentMail);

            for (int i = 1, loopTo = fFrom.Items.Count; i <= loopTo; i++)
            {
                if (Operators.ConditionalCompareObjectEqual(NewLateBinding.LateGet((object)null, typeof(Strings), "LCase", new object[] { NewLateBinding.LateGet(fFrom.Items[i], null, "Subject", new object[] { }, null, null, null) }, null, null, null), Strings.LCase(m_Subject), false))
                {
                    Item = (Outlook.MailItem)fFrom.Items[i];
                    // Move takes the item out of fFrom and shrinks its Items, so the break right
                    // after it is needed while the loop bound stays at the starting Count.
                    Item.Move(fTo);
                    MoveMailRet = 1;
                    break;
                }
            }
            return MoveMailRet;
        }
    }
}
