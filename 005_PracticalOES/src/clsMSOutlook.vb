' Drives the desktop Outlook application through COM automation to seed, inspect, change and clear
' items in the default MAPI folders. Most public methods take one comma-separated string and split
' it into positional fields. They then obtain the application into interop_MSOutlook, open the
' MAPI namespace, pick a default folder by a fixed English name, and scan its items by index for
' the first whose subject matches case-insensitively. Property lookups return the matched value as
' a string, or "" when nothing matches. The Create, Delete and Move methods return 1 as a Byte
' when they act on a match, and fall through to the Byte default 0 otherwise. Each method
' reassigns interop_MSOutlook itself, so no call depends on an earlier one; OpenOutlook seeds
' Contacts and CloseOutlook empties six default folders before quitting.
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop

Namespace PracticalOES
''' <summary>
''' Each method looks folders up again on every call and caches no Outlook objects between calls, so
''' items changed in Outlook between calls are always seen fresh.
''' </summary>
Public Class clsMSOutlook
    ''' <summary>
    ''' Win32 window lookup by class or title, declared through the ANSI entry point; it pairs with
    ''' ShowWindow below.
    ''' </summary>
    Private Declare Function FindWindow Lib "user32.dll" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Long
    Private Declare Function ShowWindow Lib "user32.dll" (ByVal hwnd As Long, ByVal nCmdShow As Long) As Long
    ''' <summary>
    ''' ShowWindow command values: 3 maximizes a window and 1 shows it in its normal state.
    ''' </summary>
    Private Const SW_MAXIMIZE = 3
    Private Const SW_NORMAL = 1
    Private hwnd

    ''' <summary>
    ''' Opens Contacts in an Outlook window, then creates and saves four fixed contact items there,
    ''' one after another; it returns nothing meaningful.
    ''' </summary>
    Public Function OpenOutlook()
        interop_MSOutlook = CreateObject("Outlook.Application")
        ' Display opens the Contacts folder in an explorer window, so ActiveWindow on the next
        ' line refers to that window.
        interop_MSOutlook.GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts).Display()
        interop_MSOutlook.ActiveWindow().WindowState = 0

        ' CreateItem makes an unsaved contact in memory; it reaches the default Contacts folder
        ' only when Save is called.
        Dim outoutContact As Outlook.ContactItem = interop_MSOutlook.CreateItem(Outlook.OlItemType.olContactItem)

        ' Subject is set to the same text as FullName because every lookup and delete in this
        ' class matches contacts by Subject.
        outoutContact.Subject = "Amit Desai"
        outoutContact.FullName = "Amit Desai"
        outoutContact.CompanyName = "Sample Trading Co"
        outoutContact.MobileTelephoneNumber = "9000000001"
        outoutContact.BusinessTelephoneNumber = "200000001"
        outoutContact.HomeTelephoneNumber = "07000-100001"
        outoutContact.Email1Address = "amit@mail.example"
        outoutContact.Save()

        ' The same variable is pointed at a fresh item for each contact; the earlier one has
        ' already been saved, so nothing is lost.
        outoutContact = interop_MSOutlook.CreateItem(Outlook.OlItemType.olContactItem)
        outoutContact.Subject = "Kiran Joshi"
        outoutContact.FullName = "Kiran Joshi"
        outoutContact.CompanyName = "Wipro"
        outoutContact.MobileTelephoneNumber = "9000000002"
        outoutContact.BusinessTelephoneNumber = "091-70000002"
        outoutContact.HomeTelephoneNumber = "022-200000002"
        outoutContact.Email1Address = "kiran@mail.example"
        outoutContact.Save()

        outoutContact = interop_MSOutlook.CreateItem(Outlook.OlItemType.olContactItem)
        outoutContact.Subject = "Manoj"
        outoutContact.FullName = "Manoj"
        outoutContact.CompanyName = "Digjam"
        outoutContact.MobileTelephoneNumber = "90000000003"
        outoutContact.BusinessTelephoneNumber = "091-70000003"
        outoutContact.HomeTelephoneNumber = "022-2000000003"
        outoutContact.Email1Address = "manoj@mail.example"
        outoutContact.Save()

        outoutContact = interop_MSOutlook.CreateItem(Outlook.OlItemType.olContactItem)
        outoutContact.Subject = "Nitin Patil"
        outoutContact.FullName = "Nitin Patil"
        outoutContact.CompanyName = "Reliance"
        ' Empty phone strings leave those fields blank on this contact.
        outoutContact.MobileTelephoneNumber = ""
        outoutContact.BusinessTelephoneNumber = ""
        outoutContact.HomeTelephoneNumber = "022-2000000004"
        outoutContact.Email1Address = "nitin@mail.example"
        outoutContact.Save()

    End Function

    ''' <summary>
    ''' Empties the Contacts, Calendar, Drafts, Notes, Tasks and Outbox default folders, then quits
    ''' Outlook; Inbox, Sent and Deleted Items are not touched.
    ''' </summary>
    Public Sub CloseOutlook()
        'Clears Outlook
        interop_MSOutlook = CreateObject("Outlook.Application")
        Dim outlookNameSpace As Outlook.NameSpace
        Dim outlookFolder As Outlook.MAPIFolder
        Dim outlookItem As Object

        outlookNameSpace = interop_MSOutlook.GetNamespace("MAPI")
        outlookFolder = outlookNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)
        ' Deleting inside a For Each shifts the remaining items, so a single pass can skip some;
        ' the outer While repeats passes until Count reaches 0. An already empty folder skips the
        ' loop entirely.
        While outlookFolder.Items.Count > 0
            For Each outlookItem In outlookFolder.Items
                outlookItem.Delete()
            Next outlookItem
        End While

        ' Same clearing pattern as for Contacts, applied to the Calendar folder.
        outlookFolder = outlookNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderCalendar)
        While outlookFolder.Items.Count > 0
            For Each outlookItem In outlookFolder.Items
                outlookItem.Delete()
            Next outlookItem
        End While

        outlookFolder = outlookNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDrafts)
        While outlookFolder.Items.Count > 0
            For Each outlookItem In outlookFolder.Items
                outlookItem.Delete()
            Next outlookItem
        End While

        outlookFolder = outlookNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderNotes)
        While outlookFolder.Items.Count > 0
            For Each outlookItem In outlookFolder.Items
                outlookItem.Delete()
            Next outlookItem
        End While

        outlookFolder = outlookNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderTasks)
        While outlookFolder.Items.Count > 0
            For Each outlookItem In outlookFolder.Items
                outlookItem.Delete()
            Next outlookItem
        End While

        outlookFolder = outlookNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderOutbox)
        While outlookFolder.Items.Count > 0
            For Each outlookItem In outlookFolder.Items
                outlookItem.Delete()
            Next outlookItem
        End While

        ' Quit closes the Outlook application, so any later call starts Outlook again through
        ' CreateObject.
        interop_MSOutlook.Quit()

    End Sub

    ''' <summary>
    ''' Returns the item count of the default folder named by m_String, which can be any of nine
    ''' folders, not only Contacts.
    ''' </summary>
    Public Function TotalContacts(ByVal m_String As String) As Long
        interop_MSOutlook = CreateObject("Outlook.Application")
        Dim outlookFolder As Outlook.MAPIFolder
        Dim outlookNameSpace As Outlook.NameSpace = interop_MSOutlook.GetNamespace("MAPI")
        ' Names are matched exactly and case-sensitively. A name outside this list leaves
        ' outlookFolder as Nothing, so reading Items below raises an exception.
        If m_String = "Contacts" Then
            outlookFolder = outlookNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)
        ElseIf m_String = "Calendar" Then
            outlookFolder = outlookNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderCalendar)
        ElseIf m_String = "Drafts" Then
            outlookFolder = outlookNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDrafts)
        ElseIf m_String = "Inbox" Then
            outlookFolder = outlookNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox)
        ElseIf m_String = "Notes" Then
            outlookFolder = outlookNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderNotes)
        ElseIf m_String = "Outbox" Then
            outlookFolder = outlookNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderOutbox)
        ElseIf m_String = "Tasks" Then
            outlookFolder = outlookNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderTasks)
        ElseIf m_String = "Deleted" Then
            outlookFolder = outlookNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDeletedItems)
        ElseIf m_String = "Sent" Then
            outlookFolder = outlookNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderSentMail)
        End If
        ' Items.Count counts only items directly in the folder, not in its subfolders.
        TotalContacts = outlookFolder.Items.Count
    End Function

    ''' <summary>
    ''' Takes "Folder" or "Folder,SubFolder" and reports whether that folder exists at the top level
    ''' of the first message store, and, when given, whether the subfolder sits directly under it.
    ''' </summary>
    Public Function FolderExist(ByVal m_String As String) As Boolean
        Dim sFolder As String
        Dim sSubFolder As String
        Dim i As Integer
        Dim j As Integer
        ' Split always yields at least one element. "Projects" gives UBound 0; "Projects,Archive"
        ' gives UBound 1; any third field is ignored.
        Dim arrFolders As Object = Split(m_String, ",")
        If UBound(arrFolders) = 0 Then
            sFolder = m_String
        Else
            ' With a single field sSubFolder is never assigned, so it stays Nothing and compares
            ' equal to "" below.
            sFolder = arrFolders(0)
            sSubFolder = arrFolders(1)
        End If
        interop_MSOutlook = CreateObject("Outlook.Application")
        ' colFolders(1) is the first store in the namespace; only its top-level folders and their
        ' direct children are searched.
        Dim colFolders As Outlook.Folders = interop_MSOutlook.GetNamespace("MAPI").Folders
        For i = 1 To colFolders(1).Folders.Count
            ' Names are compared case-insensitively, so "inbox" matches a folder named "Inbox".
            If LCase(colFolders(1).Folders(i).Name) = LCase(sFolder) Then
                If sSubFolder = "" Then
                    FolderExist = True
                    Exit Function
                Else
                    ' When the parent folder matches but lacks the subfolder, the outer loop
                    ' continues to any other top-level folder with the same name.
                    For j = 1 To colFolders(1).Folders(i).Folders.Count
                        If LCase(colFolders(1).Folders(i).Folders(j).Name) = LCase(sSubFolder) Then
                            FolderExist = True
                            Exit Function
                        End If
                    Next j
                End If
            End If
        Next i

        FolderExist = False
    End Function

    ''' <summary>
    ''' Compares the namespace's current user address with m_String using plain =, without lowering
    ''' case as the other lookups do.
    ''' </summary>
    Public Function MailAccountExist(ByVal m_String As String) As Boolean
        interop_MSOutlook = CreateObject("Outlook.Application")
        Dim outlookNameSpace As Outlook.NameSpace = interop_MSOutlook.GetNamespace("MAPI")
        Dim outlookFolder As Outlook.Folders = outlookNameSpace.Folders
        MailAccountExist = IIf(outlookNameSpace.CurrentUser.Address = m_String, True, False)
    End Function

    ''' <summary>
    ''' Returns True as soon as any contact in the default Contacts folder has a property whose name
    ''' equals m_String, ignoring case; this tests whether the property exists, not its value.
    ''' </summary>
    Public Function CheckUserfield(ByVal m_String As String) As Boolean
        interop_MSOutlook = CreateObject("Outlook.Application")
        Dim outlookFolder As Outlook.MAPIFolder = interop_MSOutlook.GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)
        Dim outlookContact As Outlook.ContactItem
        Dim i As Integer
        Dim j As Integer
        ' Each item is assigned to a ContactItem variable, so every item in the folder must be a
        ' contact for the cast to succeed.
        For i = 1 To outlookFolder.Items.Count
            outlookContact = outlookFolder.Items(i)
            ' The inner loop runs from 0 to Count - 1, covering the property collection by index.
            For j = 0 To outlookContact.ItemProperties.Count - 1
                If LCase(outlookContact.ItemProperties(j).Name) = LCase(m_String) Then
                    CheckUserfield = True
                    Exit Function
                End If
            Next j
        Next i
        CheckUserfield = False
    End Function

    ''' <summary>
    ''' Takes "subject,property" and returns, as a string, the value of that property on the first
    ''' task whose subject matches; "" means no match, though a matching property whose value is
    ''' empty also yields "".
    ''' </summary>
    Public Function GetTaskProperty(ByVal m_String As String) As String
        Dim m_subject As String
        Dim m_property As String
        Dim i As Integer
        Dim j As Integer
        Dim outlookFolder As Outlook.MAPIFolder
        Dim outlookTask As Outlook.TaskItem
        ' At least two comma-separated fields are required; a string without a comma fails when
        ' arrTask(1) is read.
        Dim arrTask As Object = Split(m_String, ",")
        m_subject = arrTask(0)
        m_property = arrTask(1)

        'Check for task subject
        interop_MSOutlook = CreateObject("Outlook.Application")
        outlookFolder = interop_MSOutlook.GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderTasks)
        ' Tasks are walked in the folder's own order; when several share a subject, the first one
        ' holding the property wins.
        For i = 1 To outlookFolder.Items.Count
            outlookTask = outlookFolder.Items(i)
            If LCase(outlookTask.Subject) = LCase(m_subject) Then
                For j = 1 To outlookTask.ItemProperties.Count - 1
                    If LCase(outlookTask.ItemProperties(j).Name) = LCase(m_property) Then
                        ' Assigning the value to the String return converts it, so numbers and
                        ' dates come back as text.
                        GetTaskProperty = outlookTask.ItemProperties(j).Value
                        Exit Function
                    End If
                Next j
            End If
        Next i
        GetTaskProperty = ""
    End Function

    ''' <summary>
    ''' Takes "folder,subject,property" and returns the named property's value as a string; it does
    ''' not count anything.
    ''' </summary>
    Public Function GetPropertyCount(ByVal m_String As String) As String
        Dim m_folder As String
        Dim m_subject As String
        Dim m_property As String
        Dim i As Integer
        Dim j As Integer
        Dim outlookFolder As Outlook.MAPIFolder
        Dim outlookTask As Object
        ' Exactly three fields are read; a fourth is ignored and fewer than three raise an error.
        Dim arrValue As Object = Split(m_String, ",")
        m_folder = arrValue(0)
        m_subject = arrValue(1)
        m_property = arrValue(2)

        'Get Outlook Handler
        interop_MSOutlook = CreateObject("Outlook.Application")
        Dim oNS As Outlook.NameSpace = interop_MSOutlook.GetNamespace("MAPI")
        ' Seven folders are recognized here; Deleted and Sent are not, and any other name leaves
        ' outlookFolder as Nothing, which fails at Items below.
        If m_folder = "Contacts" Then
            outlookFolder = oNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)
        ElseIf m_folder = "Calendar" Then
            outlookFolder = oNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderCalendar)
        ElseIf m_folder = "Drafts" Then
            outlookFolder = oNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDrafts)
        ElseIf m_folder = "Inbox" Then
            outlookFolder = oNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox)
        ElseIf m_folder = "Notes" Then
            outlookFolder = oNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderNotes)
        ElseIf m_folder = "Outbox" Then
            outlookFolder = oNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderOutbox)
        ElseIf m_folder = "Tasks" Then
            outlookFolder = oNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderTasks)
        End If

        'Get task item
        For i = 1 To outlookFolder.Items.Count
            ' The item is held late-bound as Object, so mails, contacts, tasks and notes all work,
            ' provided the item has Subject and ItemProperties.
            outlookTask = outlookFolder.Items(i)
            If LCase(outlookTask.Subject) = LCase(m_subject) Then
                ' The property scan runs from 0 to Count - 1.
                For j = 0 To outlookTask.ItemProperties.Count - 1
                    If LCase(outlookTask.ItemProperties(j).Name) = LCase(m_property) Then
                        GetPropertyCount = outlookTask.ItemProperties(j).Value
                        Exit Function
                    End If
                Next j
            End If
        Next i
        ' Reached only when no item in the folder has both the subject and the property.
        GetPropertyCount = ""
    End Function

    ''' <summary>
    ''' Takes "folder,contact,property,value"; all four fields must be present. The search always
    ''' uses the default Contacts folder, and the first field only chooses between a value check and
    ''' a plain read.
    ''' </summary>
    Public Function GetContactProperty(ByVal m_String As String) As String
        Dim m_Folder As String
        Dim m_Contact As String
        Dim m_property As String
        Dim m_value As String
        Dim i As Integer
        Dim j As Integer
        Dim outlookFolder As Outlook.MAPIFolder
        Dim outlookContact As Outlook.ContactItem
        Dim outlookItem As Object
        ' m_value is read unconditionally, so the fourth field is required even when the else
        ' branch will ignore it.
        Dim arrContact As Object = Split(m_String, ",")
        m_Folder = arrContact(0)
        m_Contact = arrContact(1)
        m_property = arrContact(2)
        m_value = arrContact(3)

        'Get Outlook Handler
        interop_MSOutlook = CreateObject("Outlook.Application")
        ' Contacts is opened whatever m_Folder says; no other folder is ever searched here.
        outlookFolder = interop_MSOutlook.GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)

        ' With "contacts" in any case, the property's value is returned only when it equals
        ' m_value ignoring case. For example, "Contacts,Some Name,CompanyName,X" returns the
        ' stored company only if it lowers to "x".
        If LCase(m_Folder) = "contacts" Then
            For i = 1 To outlookFolder.Items.Count
                If LCase(outlookFolder.Items(i).Subject) = LCase(m_Contact) Then
                    outlookContact = outlookFolder.Items(i)
                    For j = 1 To outlookContact.ItemProperties.Count - 1
                        If LCase(outlookContact.ItemProperties(j).Name) = LCase(m_property) Then
                            ' A contact whose property differs from m_value does not end the
                            ' search; later contacts with the same subject are still checked.
                            If LCase(outlookContact.ItemProperties(j).Value) = LCase(m_value) Then
                                GetContactProperty = outlookContact.ItemProperties(j).Value
                                Exit Function
                            End If
                        End If
                    Next j
                End If
            Next i
        Else
            ' Any other first field returns the property's value without comparing it to m_value.
            For i = 1 To outlookFolder.Items.Count
                If LCase(outlookFolder.Items(i).Subject) = LCase(m_Contact) Then
                    outlookItem = outlookFolder.Items(i)
                    For j = 1 To outlookItem.ItemProperties.Count - 1
                        If LCase(outlookItem.ItemProperties(j).Name) = LCase(m_property) Then
                            ' Returns on the first subject match that has the property, whatever
                            ' its value.
                            GetContactProperty = outlookItem.ItemProperties(j).Value
                            Exit Function
                        End If
                    Next j
                End If
            Next i
        End If

        ' Reached when no contact matches, or in the "contacts" branch when every matching
        ' property differs from m_value.
        GetContactProperty = ""
    End Function

    ''' <summary>
    ''' Takes "subject,property" and returns that property's value from the first note in the
    ''' default Notes folder whose subject matches; otherwise "".
    ''' </summary>
    Public Function GetNoteProperty(ByVal m_String As String) As String
        Dim m_subject As String
        Dim m_property As String
        Dim i As Integer
        Dim j As Integer
        Dim outlookFolder As Outlook.MAPIFolder
        Dim outlookNote As Outlook.NoteItem
        Dim arrNote As Object = Split(m_String, ",")
        m_subject = arrNote(0)
        m_property = arrNote(1)

        'Get Outlook Handler
        interop_MSOutlook = CreateObject("Outlook.Application")
        outlookFolder = interop_MSOutlook.GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderNotes)
        For i = 1 To outlookFolder.Items.Count
            outlookNote = outlookFolder.Items(i)
            ' Because a note's subject is derived from its body, this effectively matches on the
            ' note's text.
            If LCase(outlookNote.Subject) = LCase(m_subject) Then
                For j = 1 To outlookNote.ItemProperties.Count - 1
                    If LCase(outlookNote.ItemProperties(j).Name) = LCase(m_property) Then
                        GetNoteProperty = outlookNote.ItemProperties(j).Value
                        Exit Function
                    End If
                Next j
            End If
        Next i
        GetNoteProperty = ""
    End Function

    ''' <summary>
    ''' Takes "subject,property" and returns that property's value from the first appointment in the
    ''' default Calendar folder whose subject matches; otherwise "".
    ''' </summary>
    Public Function GetAppointmentProperty(ByVal m_String As String) As String
        Dim m_subject As String
        Dim m_property As String
        Dim i As Integer
        Dim j As Integer
        Dim outlookFolder As Outlook.MAPIFolder
        Dim outlookAppointment As Outlook.AppointmentItem
        Dim arrAppointment As Object = Split(m_String, ",")
        m_subject = arrAppointment(0)
        m_property = arrAppointment(1)

        'Get Outlook Handler
        interop_MSOutlook = CreateObject("Outlook.Application")
        ' Items are read in their stored order; recurring appointments are not expanded, so each
        ' series appears once.
        outlookFolder = interop_MSOutlook.GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderCalendar)
        For i = 1 To outlookFolder.Items.Count
            outlookAppointment = outlookFolder.Items(i)
            If LCase(outlookAppointment.Subject) = LCase(m_subject) Then
                For j = 1 To outlookAppointment.ItemProperties.Count - 1
                    If LCase(outlookAppointment.ItemProperties(j).Name) = LCase(m_property) Then
                        GetAppointmentProperty = outlookAppointment.ItemProperties(j).Value
                        Exit Function
                    End If
                Next j
            End If
        Next i
        GetAppointmentProperty = ""
    End Function

    ''' <summary>
    ''' Takes "folder,subject,property" and returns the property's value from the first mail item in
    ''' that folder whose subject matches; otherwise "".
    ''' </summary>
    Public Function GetMailProperty(ByVal m_String As String) As String
        Dim m_folder As String
        Dim m_subject As String
        Dim m_property As String
        Dim i As Integer
        Dim j As Integer
        Dim outlookFolder As Outlook.MAPIFolder
        Dim outlookMail As Outlook.MailItem
        Dim arrValue As Object = Split(m_String, ",")
        m_folder = arrValue(0)
        m_subject = arrValue(1)
        m_property = arrValue(2)

        'Get Subfolder handler
        interop_MSOutlook = CreateObject("Outlook.Application")
        Dim oNS As Outlook.NameSpace = interop_MSOutlook.GetNamespace("MAPI")
        ' Accepts only Drafts, Inbox, Outbox, Deleted and Sent, matched case-sensitively; any
        ' other name leaves outlookFolder as Nothing.
        If m_folder = "Drafts" Then
            outlookFolder = oNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDrafts)
        ElseIf m_folder = "Inbox" Then
            outlookFolder = oNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox)
        ElseIf m_folder = "Outbox" Then
            outlookFolder = oNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderOutbox)
        ElseIf m_folder = "Deleted" Then
            outlookFolder = oNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDeletedItems)
        ElseIf m_folder = "Sent" Then
            outlookFolder = oNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderSentMail)
        End If

        ' Every item is assigned to a MailItem, so the chosen folder must hold only mail items for
        ' the cast to succeed.
        For i = 1 To outlookFolder.Items.Count
            outlookMail = outlookFolder.Items(i)
            If LCase(outlookMail.Subject) = LCase(m_subject) Then
                For j = 1 To outlookMail.ItemProperties.Count - 1
                    If LCase(outlookMail.ItemProperties(j).Name) = LCase(m_property) Then
                        GetMailProperty = outlookMail.ItemProperties(j).Value
                        Exit Function
                    End If
                Next j
            End If
        Next i

        GetMailProperty = ""
    End Function

    ''' <summary>
    ''' Takes "folder,subject,ext" and returns "1" when the first mail with a matching subject
    ''' carries an attachment whose file name ends in those three characters; otherwise "".
    ''' </summary>
    Public Function GetAttachmentProperty(ByVal m_String As String) As String
        Dim m_folder As String
        Dim m_subject As String
        Dim m_property As String
        Dim i As Integer
        Dim j As Integer
        Dim outlookFolder As Outlook.MAPIFolder
        Dim outlookMail As Outlook.MailItem
        Dim arrValue As Object = Split(m_String, ",")
        m_folder = arrValue(0)
        m_subject = arrValue(1)
        m_property = arrValue(2)

        'Get Subfolder handler
        interop_MSOutlook = CreateObject("Outlook.Application")
        Dim oNS As Outlook.NameSpace = interop_MSOutlook.GetNamespace("MAPI")
        ' The same five folder names as GetMailProperty, matched case-sensitively.
        If m_folder = "Drafts" Then
            outlookFolder = oNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDrafts)
        ElseIf m_folder = "Inbox" Then
            outlookFolder = oNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox)
        ElseIf m_folder = "Outbox" Then
            outlookFolder = oNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderOutbox)
        ElseIf m_folder = "Deleted" Then
            outlookFolder = oNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDeletedItems)
        ElseIf m_folder = "Sent" Then
            outlookFolder = oNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderSentMail)
        End If

        ' Only mails whose subject matches have their attachments inspected; others are skipped
        ' without reading Attachments.
        For i = 1 To outlookFolder.Items.Count
            outlookMail = outlookFolder.Items(i)
            If LCase(outlookMail.Subject) = LCase(m_subject) Then
                ' j runs from 0, while the Attachments collection is indexed from 1, hence j + 1
                ' below.
                For j = 0 To outlookMail.Attachments.Count - 1
                    ' Right(...,3) takes the last three characters, so "report.pdf" yields "pdf"
                    ' and matches "PDF"; a four-letter extension such as "docx" compares as "ocx".
                    If LCase(Right(outlookMail.Attachments(j + 1).FileName, 3)) = LCase(m_property) Then
                        GetAttachmentProperty = "1"
                        Exit Function
                    End If
                Next j
            End If
        Next i

        GetAttachmentProperty = ""
    End Function

    ''' <summary>
    ''' Takes "x,subject,property,value" and returns 1 when a task with that subject has the
    ''' property set to that value, saving the task first. It changes no field and creates no task;
    ''' the first field is read but not used.
    ''' </summary>
    Public Function CreateTask(ByVal m_String As String) As Byte
        Dim m_function As String
        Dim m_subject As String
        Dim m_property As String
        Dim m_value As String
        Dim i As Integer
        Dim j As Integer
        Dim outlookFolder As Outlook.MAPIFolder
        Dim outlookTask As Outlook.TaskItem
        ' Four fields are required; any fewer raise an error when arrValue(3) is read.
        Dim arrValue As Object = Split(m_String, ",")
        m_function = arrValue(0)
        m_subject = arrValue(1)
        m_property = arrValue(2)
        m_value = arrValue(3)

        'Get task subject
        interop_MSOutlook = CreateObject("Outlook.Application")
        outlookFolder = interop_MSOutlook.GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderTasks)
        For i = 1 To outlookFolder.Items.Count
            ' This assignment must come before the identical test below, which uses outlookTask;
            ' swapping the two would leave outlookTask unset or pointing at an earlier match.
            If LCase(outlookFolder.Items(i).subject) = LCase(m_subject) Then
                outlookTask = outlookFolder.Items(i)
            End If
            If LCase(outlookFolder.Items(i).subject) = LCase(m_subject) Then
                For j = 1 To outlookTask.ItemProperties.Count - 1
                    If LCase(outlookTask.ItemProperties(j).Name) = LCase(m_property) Then
                        ' For StartDate and DueDate, m_value must parse with CDate, or an
                        ' exception is raised before the generic comparison is reached.
                        If outlookTask.ItemProperties(j).Name = "StartDate" Or outlookTask.ItemProperties(j).Name = "DueDate" Then
                            'Compare date for Start / Due Date
                            If (outlookTask.ItemProperties(j).Name = "StartDate" And Date.Compare(CDate(outlookTask.StartDate.ToShortDateString), CDate(m_value)) = 0) Or _
                                (outlookTask.ItemProperties(j).Name = "DueDate" And Date.Compare(CDate(outlookTask.DueDate.ToString), CDate(m_value)) = 0) Then
                                ' Save on an unchanged item stores it as is; the return value is
                                ' what reports the match.
                                outlookTask.Save()
                                Return 1
                            End If
                        End If
                        'Return true rest of the property
                        If LCase(outlookTask.ItemProperties(j).Value) = LCase(m_value) Then
                            ' This generic comparison also runs for dates that failed the date
                            ' check above, comparing the lowered value text with m_value.
                            outlookTask.Save()
                            Return 1
                        End If
                    End If
                Next j
            End If
        Next i
    End Function

    ''' <summary>
    ''' Takes "x,subject,property,value" and returns 1 after saving the first contact with that
    ''' subject whose property equals the value, ignoring case; otherwise 0. It verifies an existing
    ''' contact rather than creating one.
    ''' </summary>
    Public Function CreateContact(ByVal m_String As String) As Byte
        Dim m_function As String
        Dim m_subject As String
        Dim m_property As String
        Dim m_value As String
        Dim i As Integer
        Dim j As Integer
        Dim outlookFolder As Outlook.MAPIFolder
        Dim outlookContact As Outlook.ContactItem
        Dim arrValue As Object = Split(m_String, ",")
        m_function = arrValue(0)
        m_subject = arrValue(1)
        m_property = arrValue(2)
        m_value = arrValue(3)

        'Get contact subject
        interop_MSOutlook = CreateObject("Outlook.Application")
        outlookFolder = interop_MSOutlook.GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)
        For i = 1 To outlookFolder.Items.Count
            ' Sets outlookContact before the identical test below uses it; the two tests must stay
            ' in this order.
            If LCase(outlookFolder.Items(i).subject) = LCase(m_subject) Then
                outlookContact = outlookFolder.Items(i)
            End If
            If LCase(outlookFolder.Items(i).subject) = LCase(m_subject) Then
                For j = 1 To outlookContact.ItemProperties.Count - 1
                    If LCase(outlookContact.ItemProperties(j).Name) = LCase(m_property) Then
                        ' A contact whose value differs lets the search continue to later contacts
                        ' with the same subject.
                        If LCase(outlookContact.ItemProperties(j).Value) = LCase(m_value) Then
                            outlookContact.Save()
                            Return 1
                        End If
                    End If
                Next j
            End If
        Next i
    End Function

    ''' <summary>
    ''' Takes "x,subject,property,value" and returns 1 when an appointment with that subject has the
    ''' property matching the value, saving it first; otherwise 0.
    ''' </summary>
    Public Function CreateAppointment(ByVal m_String As String) As Byte
        Dim m_function As String
        Dim m_subject As String
        Dim m_property As String
        Dim m_value As String
        Dim i As Integer
        Dim j As Integer
        Dim outlookFolder As Outlook.MAPIFolder
        Dim outlookAppointment As Outlook.AppointmentItem
        Dim arrValue As Object = Split(m_String, ",")
        m_function = arrValue(0)
        m_subject = arrValue(1)
        m_property = arrValue(2)
        m_value = arrValue(3)

        'Get appointment subject
        interop_MSOutlook = CreateObject("Outlook.Application")
        outlookFolder = interop_MSOutlook.GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderCalendar)
        For i = 1 To outlookFolder.Items.Count
            If LCase(outlookFolder.Items(i).Subject) = LCase(m_subject) Then
                outlookAppointment = outlookFolder.Items(i)
            End If
            ' Relies on outlookAppointment having been set by the identical test just above.
            If LCase(outlookFolder.Items(i).Subject) = LCase(m_subject) Then
                For j = 1 To outlookAppointment.ItemProperties.Count - 1
                    If LCase(outlookAppointment.ItemProperties(j).Name) = LCase(m_property) Then
                        ' Whichever of Start or End is named, m_value is tested against both the
                        ' start and the end of the appointment.
                        If outlookAppointment.ItemProperties(j).Name = "Start" Or outlookAppointment.ItemProperties(j).Name = "End" Then
                            'Compare date / time for Start / End
                            If Date.Compare(CDate(outlookAppointment.Start.ToShortDateString), CDate(m_value)) = 0 Or _
                                Date.Compare(CDate(outlookAppointment.End.ToShortDateString), CDate(m_value)) = 0 Then
                                ' Matched on the date part alone: m_value naming the appointment's
                                ' day matches whether the property is Start or End.
                                outlookAppointment.Save()
                                Return 1
                            ElseIf outlookAppointment.Start.ToShortTimeString = m_value Or _
                              outlookAppointment.End.ToShortTimeString = m_value Then
                                ' Falls back to comparing m_value as text with the short time
                                ' string, which follows the current culture format, so the caller
                                ' must use that exact format.
                                outlookAppointment.Save()
                                Return 1
                            End If
                        End If
                        'Return true rest of the property
                        If LCase(outlookAppointment.ItemProperties(j).Value) = LCase(m_value) Then
                            ' Reached for other properties, or when a Start or End value matched
                            ' neither as a date nor as a time.
                            outlookAppointment.Save()
                            Return 1
                        End If
                    End If
                Next j
            End If
        Next i
    End Function

    ''' <summary>
    ''' Takes "mode,text,property,value". Mode "new" creates a note; any other mode finds the first
    ''' note whose subject equals text. It then sets the body to text and the named property to
    ''' value, saves, and returns 1; it returns 0 when no note or property matches.
    ''' </summary>
    Public Function CreateNote(ByVal m_String As String) As Byte
        Dim m_folder As String
        Dim m_subject As String
        Dim m_property As String
        Dim m_value As String
        Dim i As Integer
        Dim j As Integer
        Dim outlookFolder As Outlook.MAPIFolder
        Dim outlookNote As Outlook.NoteItem
        Dim arrValue As Object = Split(m_String, ",")
        m_folder = arrValue(0)
        m_subject = arrValue(1)
        m_property = arrValue(2)
        m_value = arrValue(3)

        'Get Outlook Handler
        interop_MSOutlook = CreateObject("Outlook.Application")
        ' The Notes folder is fetched even for "new", though it is searched only in the other
        ' branch.
        outlookFolder = interop_MSOutlook.GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderNotes)
        ' Only the exact lowercase "new" creates a note; "New" searches existing notes instead.
        If m_folder <> "new" Then
            For i = 1 To outlookFolder.Items.Count
                If LCase(outlookFolder.Items(i).Subject) = LCase(m_subject) Then
                    outlookNote = outlookFolder.Items(i)
                    Exit For
                End If
            Next i
        Else
            ' A new note is unsaved until the Save below, so a property-name miss leaves no note
            ' behind.
            outlookNote = interop_MSOutlook.CreateItem(Outlook.OlItemType.olNoteItem)
        End If

        ' When no existing note matched there is nothing to set, and 0 is returned.
        If outlookNote Is Nothing Then Return 0
        ' A note's subject is derived from its body, so writing the text to Body is what lets
        ' later lookups by subject find this note.
        outlookNote.Body = m_subject
        'Get Property of note
        For j = 1 To outlookNote.ItemProperties.Count - 1
            ' When no property name matches, the loop ends without saving, and the function
            ' returns 0 with the body change unsaved.
            If LCase(outlookNote.ItemProperties(j).Name) = LCase(m_property) Then
                outlookNote.ItemProperties(j).Value = m_value
                outlookNote.Save()
                Return 1
            End If
        Next j
    End Function

    ''' <summary>
    ''' Takes "mode,subject,property,value". Mode "new" creates a mail item; any other mode finds
    ''' the first Drafts item with that subject. It then sets the subject and the named property,
    ''' saves, and returns 1, or 0 when nothing matched.
    ''' </summary>
    Public Function CreateMail(ByVal m_String As String) As Byte
        Dim m_folder As String
        Dim m_subject As String
        Dim m_property As String
        Dim m_value As String
        Dim i As Integer
        Dim j As Integer
        Dim outlookFolder As Outlook.MAPIFolder
        Dim outlookMail As Outlook.MailItem
        Dim arrValue As Object = Split(m_String, ",")
        m_folder = arrValue(0)
        m_subject = arrValue(1)
        m_property = arrValue(2)
        m_value = arrValue(3)

        'Get Outlook Handler
        interop_MSOutlook = CreateObject("Outlook.Application")
        ' Only Drafts is searched for existing mail; other folders are never consulted here.
        outlookFolder = interop_MSOutlook.GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDrafts)
        If m_folder <> "new" Then
            For i = 1 To outlookFolder.Items.Count
                If LCase(outlookFolder.Items(i).Subject) = LCase(m_subject) Then
                    outlookMail = outlookFolder.Items(i)
                    Exit For
                End If
            Next i
        Else
            ' Saving a new unsent mail item stores it in Drafts, where later calls with another
            ' mode can find it by subject.
            outlookMail = interop_MSOutlook.CreateItem(Outlook.OlItemType.olMailItem)
        End If

        If outlookMail Is Nothing Then Return 0
        ' The subject is written for found items too; there it is unchanged except perhaps in
        ' case, since the match ignored case.
        outlookMail.Subject = m_subject

        For j = 1 To outlookMail.ItemProperties.Count - 1
            If LCase(outlookMail.ItemProperties(j).Name) = LCase(m_property) Then
                ' Assigning through ItemProperties works for any writable property by name, such
                ' as "Body" or "To".
                outlookMail.ItemProperties(j).Value = m_value
                outlookMail.Save()
                Return 1
            End If
        Next j
    End Function

    ''' <summary>
    ''' Deletes the first calendar item whose subject equals the whole argument, ignoring case, and
    ''' returns 1; returns 0 when none matches.
    ''' </summary>
    Public Function DeleteAppointment(ByVal m_String As String) As Byte
        Dim arrValue As Object = Split(m_String, ",")
        interop_MSOutlook = CreateObject("Outlook.Application")
        Dim outlookFolder As Outlook.MAPIFolder = interop_MSOutlook.GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderCalendar)

        For i As Integer = 1 To outlookFolder.Items.Count
            ' The whole m_String is compared, not a field of the split, so a subject containing
            ' commas still matches.
            If LCase(outlookFolder.Items(i).Subject) = LCase(m_String) Then
                Dim jAppointment As Outlook.AppointmentItem = outlookFolder.Items(i)
                jAppointment.Delete()
                ' Returning straight after Delete keeps the index loop from running on over a
                ' collection that has just shrunk.
                Return 1
            End If
        Next i
    End Function

    ''' <summary>
    ''' Deletes the first contact whose subject equals the whole argument, ignoring case, and
    ''' returns 1; otherwise returns 0.
    ''' </summary>
    Public Function DeleteContact(ByVal m_String As String) As Byte
        Dim arrValue As Object = Split(m_String, ",")
        interop_MSOutlook = CreateObject("Outlook.Application")
        Dim outlookFolder As Outlook.MAPIFolder
        Dim oNS As Outlook.NameSpace
        oNS = interop_MSOutlook.GetNamespace("MAPI")
        ' Set the Outlook Contacts folder.
        outlookFolder = oNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)

        For i As Integer = 1 To outlookFolder.Items.Count
            If LCase(outlookFolder.Items(i).Subject) = LCase(m_String) Then
                Dim jContact As Outlook.ContactItem = outlookFolder.Items(i)
                ' Only one contact is removed even when several share the subject.
                jContact.Delete()
                Return 1
            End If
        Next i
    End Function

    ''' <summary>
    ''' Deletes the first note whose subject equals m_String, ignoring case, returning 1, or 0 when
    ''' none matches.
    ''' </summary>
    Public Function DeleteNote(ByVal m_String As String) As Byte
        interop_MSOutlook = CreateObject("Outlook.Application")
        Dim outlookFolder As Outlook.MAPIFolder = interop_MSOutlook.GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderNotes)

        For i As Integer = 1 To outlookFolder.Items.Count
            If LCase(outlookFolder.Items(i).Subject) = LCase(m_String) Then
                Dim jNote As Outlook.NoteItem = outlookFolder.Items(i)
                jNote.Delete()
                Return 1
            End If
        Next i
    End Function

    ''' <summary>
    ''' Deletes the first task whose subject equals m_String, ignoring case, returning 1, or 0 when
    ''' none matches.
    ''' </summary>
    Public Function DeleteTask(ByVal m_String As String) As Byte
        interop_MSOutlook = CreateObject("Outlook.Application")
        Dim outlookFolder As Outlook.MAPIFolder = interop_MSOutlook.GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderTasks)

        For i As Integer = 1 To outlookFolder.Items.Count
            If LCase(outlookFolder.Items(i).Subject) = LCase(m_String) Then
                Dim jTask As Outlook.TaskItem = outlookFolder.Items(i)
                jTask.Delete()
                Return 1
            End If
        Next i
    End Function

    ''' <summary>
    ''' Takes "folder,subject" and deletes the first mail item with that subject from one of five
    ''' named folders, returning 1, or 0 when nothing matches.
    ''' </summary>
    Public Function DeleteMail(ByVal m_String As String) As Byte
        Dim m_Folder As String
        Dim m_Item As String
        Dim i As Integer
        Dim outlookFolder As Outlook.MAPIFolder
        Dim outlookMail As Outlook.MailItem
        Dim arrValue As Object = Split(m_String, ",")
        m_Folder = arrValue(0)
        m_Item = arrValue(1)
        'Get Outlook Handler
        interop_MSOutlook = CreateObject("Outlook.Application")
        Dim oNS As Outlook.NameSpace = interop_MSOutlook.GetNamespace("MAPI")
        ' Folder names are matched case-sensitively; an unlisted name leaves outlookFolder as
        ' Nothing and the loop below fails.
        If m_Folder = "Drafts" Then
            outlookFolder = oNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDrafts)
        ElseIf m_Folder = "Inbox" Then
            outlookFolder = oNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox)
        ElseIf m_Folder = "Outbox" Then
            outlookFolder = oNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderOutbox)
        ElseIf m_Folder = "Deleted" Then
            outlookFolder = oNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDeletedItems)
        ElseIf m_Folder = "Sent" Then
            outlookFolder = oNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderSentMail)
        End If

        For i = 1 To outlookFolder.Items.Count
            If LCase(outlookFolder.Items(i).Subject) = LCase(m_Item) Then
                outlookMail = outlookFolder.Items(i)
                ' Delete moves the item to Deleted Items, so it can still be found there with the
                ' folder name "Deleted".
                outlookMail.Delete()
                Return 1
            End If
        Next i
    End Function

    ''' <summary>
    ''' Takes "source,destination,subject" and moves the first mail with that subject from one of
    ''' five named folders to another, returning 1, or 0 when none matches.
    ''' </summary>
    Public Function MoveMail(ByVal m_String As String) As Byte
        Dim m_sFolder As String
        Dim m_dFolder As String
        Dim m_Item As String
        Dim i As Integer
        Dim outlookSourceFolder As Outlook.MAPIFolder
        Dim outlookDestinationFolder As Outlook.MAPIFolder
        Dim outlookMail As Outlook.MailItem
        ' Three fields are required in this order; "Inbox,Deleted,Report" moves the first "Report"
        ' mail from the Inbox to Deleted Items.
        Dim arrValue As Object = Split(m_String, ",")
        m_sFolder = arrValue(0)
        m_dFolder = arrValue(1)
        m_Item = arrValue(2)

        'Get Outlook Handler
        interop_MSOutlook = CreateObject("Outlook.Application")
        Dim oNS As Outlook.NameSpace = interop_MSOutlook.GetNamespace("MAPI")
        'Get Source Folder
        If m_sFolder = "Drafts" Then
            ' Source and destination use the same five case-sensitive names; an unlisted
            ' destination leaves it as Nothing, so Move fails once a match is found.
            outlookSourceFolder = oNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDrafts)
        ElseIf m_sFolder = "Inbox" Then
            outlookSourceFolder = oNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox)
        ElseIf m_sFolder = "Outbox" Then
            outlookSourceFolder = oNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderOutbox)
        ElseIf m_sFolder = "Deleted" Then
            outlookSourceFolder = oNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDeletedItems)
        ElseIf m_sFolder = "Sent" Then
            outlookSourceFolder = oNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderSentMail)
        End If
        'Get Destination Folder
        If m_dFolder = "Drafts" Then
            outlookDestinationFolder = oNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDrafts)
        ElseIf m_dFolder = "Inbox" Then
            outlookDestinationFolder = oNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox)
        ElseIf m_dFolder = "Outbox" Then
            outlookDestinationFolder = oNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderOutbox)
        ElseIf m_dFolder = "Deleted" Then
            outlookDestinationFolder = oNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDeletedItems)
        ElseIf m_dFolder = "Sent" Then
            outlookDestinationFolder = oNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderSentMail)
        End If

        ' Items.Count is read once, when the loop starts; returning right after the move avoids
        ' reading past an index that the move has removed.
        For i = 1 To outlookSourceFolder.Items.Count
            If LCase(outlookSourceFolder.Items(i).Subject) = LCase(m_Item) Then
                outlookMail = outlookSourceFolder.Items(i)
                outlookMail.Move(outlookDestinationFolder)
                Return 1
            End If
        Next i
    End Function
End Class
End Namespace
