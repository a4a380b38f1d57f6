Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Security.AccessControl
Imports System.Security.Principal

Namespace PracticalOES

''' <summary>
''' Checks and prepares Windows files, folders, permissions and desktop settings, comparing each
''' against an expected value given by the caller. Most methods take one string holding two
''' comma-separated items. Most rebuild their paths by dropping the first 19 characters and
''' prefixing Path.GetTempPath plus g_strEnrolmentNo, so callers pass paths with a fixed-length
''' leading part. Results come back as Boolean, as "" or "Error" strings, or not at all, and
''' failures are either swallowed or written through objLog. Several checks also change what they
''' read: they delete the checked file, reset the wallpaper through clsDesktopWallpaper and the
''' shared DefaultWallPaper, or write a registry value back.
''' </summary>
Public Class clsMSWindows
    ''' <summary>
    ''' One Scripting runtime instance serves every method for lookups, forced deletes and creating
    ''' text files.
    ''' </summary>
    Private FSO As New Scripting.FileSystemObject
    ''' <summary>
    ''' Returns the attribute bit mask of a path. CheckAttribute treats -1 as failure and otherwise
    ''' ANDs the mask with the single-bit FILE_ATTRIBUTE values below.
    ''' </summary>
    Private Declare Function GetFileAttributes Lib "kernel32" Alias "GetFileAttributesA" (ByVal lpFileSpec As String) As Integer
    ''' <summary>
    ''' Buffer length, in characters, that GetWindowsDir allocates and passes to
    ''' GetWindowsDirectory.
    ''' </summary>
    Private Const gintMAX_SIZE As Short = 255
    ''' <summary>
    ''' Each value is one bit, so ANDing it with an attribute mask is nonzero exactly when that
    ''' attribute is set.
    ''' </summary>
    Private Const FILE_ATTRIBUTE_READONLY As Short = 1
    Private Const FILE_ATTRIBUTE_HIDDEN As Short = 2
    Private Const FILE_ATTRIBUTE_SYSTEM As Short = 4
    Private Const FILE_ATTRIBUTE_DIRECTORY As Short = 16
    Private Const FILE_ATTRIBUTE_ARCHIVE As Short = 32
    Private Const FILE_ATTRIBUTE_NORMAL As Short = 128
    Private Const FILE_ATTRIBUTE_TEMPORARY As Short = 256
    Private Const FILE_ATTRIBUTE_COMPRESSED As Short = 2048
    ''' <summary>
    ''' ANSI entry point that writes the Windows folder into a caller-supplied buffer and returns
    ''' the number of characters written, or 0 on failure.
    ''' </summary>
    Private Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    ''' <summary>
    ''' FilesView ANDs this call's result with the ID_VIEW values below and treats -1 as failure.
    ''' </summary>
    Private Declare Function GetFilesViewState Lib "kernel32" Alias "GetFilesViewStateA" (ByVal lpFileSpec As String) As Integer
    Private Const ID_VIEW_ICONS As Short = 28713
    Private Const ID_VIEW_SMALLICONS As Short = 28714
    Private Const ID_VIEW_LIST As Short = 28715
    Private Const ID_VIEW_DETAILS As Short = 28716
    Private Const ID_VIEW_THUMBNAIL As Short = 28717
    Private Const ID_VIEW_TILES As Short = 28718

    ''' <summary>
    ''' Shared logger: caught exceptions go in with the "ERROR" tag and message and stack trace,
    ''' success notes with "LOG" and an empty trace.
    ''' </summary>
    Dim objLog As New ErrorLogger

    Private Const FO_DELETE As Short = &H3
    Private Const FOF_ALLOWUNDO As Short = &H40
    Private Const FOF_NOCONFIRMATION As Short = &H10
    Private Declare Function SHFileOperation Lib "shell32.dll" Alias "SHFileOperationA" (ByRef lpFileOp As SHFILEOPSTRUCT) As Integer

    ''' <summary>
    ''' ShowDesktop sends each key down and then up; a press without a matching KEYEVENTF_KEYUP
    ''' would leave that key held.
    ''' </summary>
    Private Const KEYEVENTF_KEYUP As Integer = &H2
    Private Const VK_LWIN As Integer = &H5B
    Private Declare Sub keybd_event Lib "user32" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As Integer)
    '**********************************************************************
    Private Enum RecycleFlags
        ''' <summary>
        ''' EmptyRecyclinBin passes only SHERB_NOCONFIRMATION, so it suppresses the confirmation
        ''' prompt but not the progress UI or the sound.
        ''' </summary>
        SHERB_NOCONFIRMATION = &H1
        SHERB_NOPROGRESSUI = &H2
        SHERB_NOSOUND = &H4
    End Enum

    Private Structure SHFILEOPSTRUCT
        Dim hwnd As Integer
        Dim wFunc As Integer
        Dim pFrom As String
        Dim pTo As String
        Dim fFlags As Short
        Dim fAnyOperationsAborted As Boolean
        Dim hNameMappings As Integer
        Dim lpszProgressTitle As String
    End Structure

    ''' <summary>
    ''' With Pack:=1 the layout is 4 + 8 + 8 = 20 bytes, with no padding after cbSize, and
    ''' RecyclinBin stores that size in cbSize before each query.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)>
    Structure SHQUERYRBINFO
        Public cbSize As Integer
        Public i64Size As Long
        Public i64NumItems As Long
    End Structure

    ''' <summary>
    ''' Fills the structure with the recycle bin's total size and item count; a Nothing root path
    ''' queries the bins of all drives.
    ''' </summary>
    <DllImport("shell32.dll", EntryPoint:="SHQueryRecycleBin")>
    Private Shared Function SHQueryRecycleBin(pszRootPath As String, ByRef ptSHQueryRBInfo As SHQUERYRBINFO) As Integer
    End Function

    ''' <summary>
    ''' With a Nothing root path this empties the recycle bins of all drives, which is how
    ''' EmptyRecyclinBin calls it.
    ''' </summary>
    <DllImportAttribute("shell32.dll")>
    Private Shared Function SHEmptyRecycleBin(hwnd As IntPtr, pszRootPath As String, dwFlags As RecycleFlags) As Integer
    End Function

    ''' <summary>
    ''' Resets a location to a known state: it deletes the file and its entire folder, recreates the
    ''' folder and creates an empty file at the same path.
    ''' </summary>
    Public Function SetPreRequisite(ByVal strPath As String) As String

        Try

            ' Only the item after the first comma is used, so "x,C:\Work\Ex\a.txt" gives
            ' C:\Work\Ex\a.txt. Input without a comma throws, and the Catch shows the message.
            strPath = Split(strPath, ",")(1)

            ' For a drive root such as "C:\", GetDirectoryName returns Nothing and .ToString
            ' throws, so nothing is deleted or created.
            Dim strFolder As String = Path.GetDirectoryName(strPath).ToString

            Dim strFileName As String = Path.GetFileName(strPath).ToString

            ' A String compared with Nothing in VB compares with "", so a path ending in a
            ' separator has no file name and skips the delete.
            If strFileName <> Nothing Then

                If File.Exists(strPath) Then

                    File.Delete(strPath)

                End If

            End If

            If strFolder <> Nothing Then

                ' The length test keeps a three-character drive root such as "C:\" from being
                ' deleted or recreated; only deeper folders pass.
                If strFolder.Length > 3 Then

                    If Directory.Exists(strFolder) Then

                        ' The recursive delete removes everything under the folder, not just the
                        ' named file, so the recreated folder starts empty.
                        Directory.Delete(strFolder, True)

                    End If

                End If

            End If

            If strFolder <> Nothing Then

                If strFolder.Length > 3 Then

                    Directory.CreateDirectory(strFolder)

                End If

            End If

            If strFileName <> Nothing Then

                ' The overwrite flag replaces any existing file, so the path always ends up
                ' holding a zero-length text file.
                FSO.CreateTextFile(strPath, True)

            End If

        Catch exp As Exception

            ' Failures only show a message box; nothing is logged and the caller receives no
            ' indication.
            MessageBox.Show(exp.Message)

        End Try

    End Function
    ''' <summary>
    ''' Removes from a file's access list the entries matching the account, rights and control type,
    ''' then writes the list back. Any failure is logged and then rethrown to the caller.
    ''' </summary>
    Sub RemoveFileSecurity(
      ByVal fileName As String,
      ByVal account As String,
      ByVal rights As System.Security.AccessControl.FileSystemRights,
      ByVal controlType As System.Security.AccessControl.AccessControlType)

        Try

            ' Get a FileSecurity object that represents the 
            ' current security settings.
            Dim fSecurity As System.Security.AccessControl.FileSecurity =
              System.IO.File.GetAccessControl(fileName)

            ' Remove the specified security setting.
            fSecurity.RemoveAccessRule(New System.Security.AccessControl.FileSystemAccessRule(
                account, rights, controlType))

            ' Set the new access settings.
            System.IO.File.SetAccessControl(fileName, fSecurity)

        Catch ex As Exception

            objLog.WriteToErrorLog("Function 'RemoveFileSecurity' :-" & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
            ' A bare Throw rethrows after logging and keeps the original stack trace.
            Throw

        End Try

    End Sub

    ''' <summary>
    ''' Returns the mapped folder's name as Dir reports it when the folder exists, and "" when it
    ''' doesn't. An exception leaves the result Nothing.
    ''' </summary>
    Public Function CheckFolder(ByVal m_Folder As String) As String

        Try

            ' Characters 20 onward are kept. A 25-character input whose tail from position 20 is
            ' "\Ex\A1" maps to GetTempPath & g_strEnrolmentNo & "\Ex\A1". Inputs shorter than 19
            ' characters give Mid a negative length, which throws.
            Dim m_Name As String = Mid(m_Folder, 20, Len(m_Folder) - 19)
            ' GetTempPath ends with a separator, so when the kept tail starts with "\" the
            ' enrolment number becomes a folder directly under the temp folder.
            m_Folder = Path.GetTempPath + g_strEnrolmentNo & m_Name

            If Directory.Exists(m_Folder) Then

                ' For an existing folder path without a trailing separator, Dir with the Directory
                ' attribute returns the last path component, e.g. "A1".
                CheckFolder = Dir(m_Folder, FileAttribute.Directory)

            Else

                CheckFolder = ""

            End If

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Uses the same mapping as CheckFolder and deletes the folder with all its contents. It
    ''' returns "" both after a delete and when the folder was already absent, and "Error" after
    ''' logging a failure.
    ''' </summary>
    Public Function DeleteFolder(ByVal m_Folder As String) As String

        Try

            Dim m_Name As String = Mid(m_Folder, 20, Len(m_Folder) - 19)
            m_Folder = Path.GetTempPath + g_strEnrolmentNo & m_Name

            If Directory.Exists(m_Folder) Then

                Directory.Delete(m_Folder, True)

            End If

            DeleteFolder = ""

        Catch ex As Exception

            objLog.WriteToErrorLog("Function 'DeleteFolder' :-" & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
            DeleteFolder = "Error"

        End Try

    End Function

    ''' <summary>
    ''' Directory.CreateDirectory also creates missing parents, including the enrolment folder, so
    ''' one call builds the whole mapped path.
    ''' </summary>
    Public Function CreateFolder(ByVal m_Folder As String) As String

        Try

            Dim m_Name As String = Mid(m_Folder, 20, Len(m_Folder) - 19)
            m_Folder = Path.GetTempPath + g_strEnrolmentNo & m_Name

            If Not Directory.Exists(m_Folder) Then

                Directory.CreateDirectory(m_Folder)

            End If

            objLog.WriteToErrorLog("CreateFolder executed successfully ", "", "LOG")
            CreateFolder = ""

        Catch ex As Exception

            objLog.WriteToErrorLog("Function 'CreateFolder' :-" & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
            CreateFolder = "Error"

        End Try

    End Function

    ''' <summary>
    ''' Grants BUILTIN\Users full control on the folder itself, and through both inheritance flags
    ''' on its subfolders and files. There is no Try, so access errors reach the caller.
    ''' </summary>
    Public Function SetPermissions(ByVal dir As String) As Object

        Dim dirInfo As New DirectoryInfo(dir)
        Dim dSecurity As New DirectorySecurity

        dSecurity = dirInfo.GetAccessControl()
        dSecurity.AddAccessRule(New FileSystemAccessRule("BUILTIN\Users", FileSystemRights.FullControl, InheritanceFlags.ContainerInherit Or InheritanceFlags.ObjectInherit, PropagationFlags.None, AccessControlType.Allow))
        dirInfo.SetAccessControl(dSecurity)

    End Function

    ''' <summary>
    ''' Grants Everyone full control in two steps: an inheritable entry on the directory's access
    ''' list, then an entry on the path opened as a file.
    ''' </summary>
    Public Function SetAccessRule(ByVal dir As String) As Object

        Dim dSecurity As New DirectorySecurity

        dSecurity = Directory.GetAccessControl(dir)
        ' InheritOnly makes this entry apply to child folders and files but not to the folder
        ' itself.
        dSecurity.AddAccessRule(New FileSystemAccessRule("Everyone", FileSystemRights.FullControl, InheritanceFlags.ContainerInherit Or InheritanceFlags.ObjectInherit, PropagationFlags.InheritOnly, AccessControlType.Allow))
        Directory.SetAccessControl(dir, dSecurity)

        ' Translating the well-known world SID yields the account name in the system's language,
        ' where a literal "Everyone" may not resolve.
        Dim strEveryone As String = TryCast(New SecurityIdentifier(WellKnownSidType.WorldSid, Nothing).Translate(GetType(NTAccount)), NTAccount).ToString

        ' Any failure in this second grant is ignored, so the method still returns normally once
        ' the first grant is written.
        Try

            Dim fSecurity As FileSecurity = File.GetAccessControl(dir)
            fSecurity.AddAccessRule(New FileSystemAccessRule(strEveryone, FileSystemRights.FullControl, AccessControlType.Allow))
            File.SetAccessControl(dir, fSecurity)

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Reads the file's access list, adds one allow or deny rule and writes the list back. Unlike
    ''' RemoveFileSecurity, errors propagate unlogged.
    ''' </summary>
    Public Sub AddFileSecurity(ByVal fileName As String, ByVal account As String, ByVal rights As FileSystemRights, ByVal controlType As AccessControlType)

        Dim fSecurity As FileSecurity = File.GetAccessControl(fileName)
        Dim accessRule As FileSystemAccessRule = New FileSystemAccessRule(account, rights, controlType)

        fSecurity.AddAccessRule(accessRule)
        File.SetAccessControl(fileName, fSecurity)

    End Sub

    ''' <summary>
    ''' Takes "old,new" and uses both paths as given, without the temp mapping. Errors, including
    ''' input without a comma, are swallowed.
    ''' </summary>
    Public Function RenameFolder(ByVal m_OldName As String, Optional ByVal m_NewName As String = "") As Object

        Try

            Dim strNames As Object = Split(m_OldName, ",")
            m_OldName = strNames(0)
            m_NewName = strNames(1)

            ' The rename runs only when the source folder exists and the target name is free, so
            ' an existing folder is never overwritten.
            If Directory.Exists(m_OldName) And Not Directory.Exists(m_NewName) Then

                Rename(m_OldName, m_NewName)

            End If

        Catch ex As Exception

        End Try

    End Function

    Public Function CheckFile(ByVal m_File As String) As String

        Try

            ' Trimming first keeps leading spaces from shifting the fixed 19-character cut.
            m_File = m_File.Trim

            Dim m_Name As String = Mid(m_File, 20, Len(m_File) - 19)
            m_File = Path.GetTempPath + g_strEnrolmentNo & m_Name

            ' Dir with Normal skips hidden and system files, so such a file leaves the result
            ' Nothing as if it were missing.
            If Dir(m_File, FileAttribute.Normal) <> "" Then

                ' If the file disappears between Dir and GetFile, the throw lands in the empty
                ' Catch and the result stays Nothing.
                FSO.GetFile(m_File)
                CheckFile = FSO.GetFileName(m_File)
                m_File = ""

            End If

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Maps the path and force-deletes the file. It returns "" whether or not the file existed, and
    ''' "Error" after logging.
    ''' </summary>
    Public Function DeleteFile(ByVal m_File As String) As String

        Try

            m_File = m_File.Trim

            Dim m_Name As String = Mid(m_File, 20, Len(m_File) - 19)
            m_File = Path.GetTempPath + g_strEnrolmentNo & m_Name

            If File.Exists(m_File) Then

                ' The force flag True lets FSO delete read-only files as well.
                FSO.DeleteFile(m_File, True)

            End If

            DeleteFile = ""

        Catch ex As Exception

            objLog.WriteToErrorLog("Function 'DeleteFile' :-" & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
            DeleteFile = "Error"

        End Try

    End Function

    ''' <summary>
    ''' Takes "source,destination". The source is a name relative to the application folder, and
    ''' only the destination goes through the temp mapping.
    ''' </summary>
    Public Function CopyFile(ByVal m_Source As String, Optional ByVal m_Destination As String = "") As String

        Try

            m_Source = m_Source.Trim

            Dim strFiles As Object = Split(m_Source, ",")
            m_Source = strFiles(0)
            m_Destination = strFiles(1)

            Dim m_Name As String = Mid(m_Destination, 20, Len(m_Destination) - 19)
            m_Destination = Path.GetTempPath + g_strEnrolmentNo & m_Name

            ' Deleting any existing destination first means the copy below always writes a fresh
            ' file rather than failing on an existing one.
            If Dir(m_Destination, FileAttribute.Normal) <> "" Then

                FSO.DeleteFile(m_Destination, True)

            End If

            ' A missing source skips the copy without error, and the success note is still logged
            ' and "" returned.
            If Dir(My.Application.Info.DirectoryPath & "\" & m_Source, FileAttribute.Normal) <> "" And Dir(m_Destination, FileAttribute.Normal) = "" Then

                FileCopy(My.Application.Info.DirectoryPath & "\" & m_Source, m_Destination)

            End If

            objLog.WriteToErrorLog("CopyFile executed successfully ", "", "LOG")
            CopyFile = ""

        Catch ex As Exception

            objLog.WriteToErrorLog("Function 'CopyFile' :-" & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
            CopyFile = "Error"

        End Try

    End Function

    ''' <summary>
    ''' Takes "old,new" as unmapped paths. An existing target is force-deleted first, so the rename
    ''' can replace it.
    ''' </summary>
    Public Function RenameFile(ByVal m_OldName As String, Optional ByVal m_NewName As String = "") As Object

        Try

            Dim strNames As Object = Split(m_OldName, ",")
            m_OldName = strNames(0)
            m_NewName = strNames(1)

            If File.Exists(m_NewName) Then FSO.DeleteFile(m_NewName, True)

            ' Dir only sees ordinary files, so a hidden or system source is not renamed; Rename
            ' also needs the target gone, which the second test rechecks.
            If Dir(m_OldName, FileAttribute.Normal) <> "" And Dir(m_NewName, FileAttribute.Normal) = "" Then

                Rename(m_OldName, m_NewName)

            End If

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Takes "target,folder" and maps both. Returns True when a .lnk file in the folder contains
    ''' the target path below its first three characters; GetShortcutInfo supplies the comparison
    ''' value.
    ''' </summary>
    Public Function CheckShortcut(ByVal m_Target As String, Optional ByVal m_Path As String = "") As Boolean

        Try

            m_Target = m_Target.Trim

            Dim strItems As Object = Split(m_Target, ",")
            m_Target = strItems(0)

            Dim strFile As String
            Dim blnFound As Boolean

            ' The folder item must map to a path ending in a separator, because the search pattern
            ' below appends "*.lnk" directly.
            Dim m_Name As String = Mid(m_Target, 20, Len(m_Target) - 19)
            m_Target = Path.GetTempPath + g_strEnrolmentNo & m_Name

            m_Path = strItems(1)
            m_Name = ""
            m_Name = Mid(m_Path, 20, Len(m_Path) - 19)
            m_Path = Path.GetTempPath + g_strEnrolmentNo & m_Name

            blnFound = False

            ' When the target file is absent the search is skipped and the Boolean result keeps
            ' its default, False.
            If Dir(m_Target, FileAttribute.Normal) <> "" Then

                strFile = Dir(m_Path & "*.lnk", FileAttribute.Normal)

                Do While strFile <> ""

                    ' Type is the file type description the Scripting runtime reports, so only
                    ' files described as "Shortcut" are examined.
                    If FSO.GetFile(m_Path & strFile).Type = "Shortcut" Then

                        ' Example: for target "C:\Temp\E1\x.txt", Mid from position 4 gives
                        ' "Temp\E1\x.txt". If the .lnk contains that text, GetShortcutInfo returns
                        ' "c:\Temp\E1\x.txt", which matches after LCase. A target on another drive
                        ' letter can never match.
                        If LCase(m_Target) = LCase(GetShortcutInfo(m_Path & strFile, Mid(m_Target, 4))) Then

                            blnFound = True
                            Exit Do

                        End If

                    End If

                    ' Dir with no arguments continues the most recent Dir search; any Dir call
                    ' made with a path starts a new one.
                    strFile = Dir()

                Loop

                CheckShortcut = blnFound

            End If

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Uses the same input, mapping and matching as CheckShortcut, but deletes every matching
    ''' shortcut instead of stopping at the first. Returns "" or, after logging, "Error".
    ''' </summary>
    Public Function DeleteShortcut(ByVal m_Target As String, Optional ByVal m_Path As String = "") As String

        Try

            Dim strItems As Object = Split(m_Target, ",")
            m_Target = strItems(0)

            Dim objFile As Scripting.File
            Dim strFile As String

            Dim m_Name As String = Mid(m_Target, 20, Len(m_Target) - 19)
            m_Target = Path.GetTempPath + g_strEnrolmentNo & m_Name

            m_Path = strItems(1)
            m_Name = ""
            m_Name = Mid(m_Path, 20, Len(m_Path) - 19)
            m_Path = Path.GetTempPath + g_strEnrolmentNo & m_Name

            If Dir(m_Target, FileAttribute.Normal) <> "" Then

                strFile = Dir(m_Path & "*.lnk", FileAttribute.Normal)

                Do While strFile <> ""

                    objFile = FSO.GetFile(m_Path & "\" & strFile)

                    If objFile.Type = "Shortcut" Then

                        If LCase(m_Target) = LCase(GetShortcutInfo(m_Path & strFile, Mid(m_Target, 4))) Then

                            ' Delete(False) does not force, so a read-only shortcut throws and the
                            ' method returns "Error".
                            objFile.Delete(False)

                        End If

                    End If

                    strFile = Dir()

                Loop

            End If

            DeleteShortcut = ""

        Catch ex As Exception

            objLog.WriteToErrorLog("Function 'DeleteShortcut' :-" & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
            DeleteShortcut = "Error"

        End Try

    End Function

    ''' <summary>
    ''' Reads the whole file as one raw string and searches it for m_Target, ignoring case. When
    ''' found it returns "c:\" followed by m_Target; otherwise it returns Nothing, and an empty
    ''' m_Target never matches.
    ''' </summary>
    Private Function GetShortcutInfo(ByVal m_File As String, ByVal m_Target As String) As String

        Try

            m_File = m_File.Trim

            If Dir(m_File, FileAttribute.Normal) <> "" Then

                ' File number 1 is fixed, so this must not run while number 1 is open elsewhere;
                ' the Catch also closes it.
                FileOpen(1, m_File, OpenMode.Binary)

                Do While Not EOF(1)

                    ' A buffer of LOF(1) spaces with StringIsFixedLength True makes FileGet read
                    ' exactly the file's length from the current position, so EOF holds after one
                    ' pass.
                    Dim strData As String = Space(CInt(LOF(1)))
                    FileGet(1, strData, -1, True)
                    Dim strLine As String = ""
                    ' CompareMethod.Text ignores case, so "temp\x.txt" is found where the file
                    ' holds "Temp\X.txt".
                    If m_Target <> "" AndAlso InStr(1, strData, m_Target, CompareMethod.Text) > 0 Then strLine = m_Target

                    If strLine <> "" Then

                        If LCase(m_Target) = LCase(strLine) Then

                            m_Target = "c:\" & strLine
                            GetShortcutInfo = m_Target
                            Exit Do

                        End If

                        If LCase("c:\" & m_Target) = LCase(strLine) Then

                            m_Target = "c:\" & m_Target
                            GetShortcutInfo = m_Target
                            Exit Do

                        End If

                    End If

                Loop

                FileClose(1)

            End If

        Catch ex As Exception

            GetShortcutInfo = ""
            FileClose(1)

        End Try

    End Function

    ''' <summary>
    ''' Takes "file,attribute name" and maps the file. Returns False when the attributes can't be
    ''' read or the name is unknown; names compare without case.
    ''' </summary>
    Public Function CheckAttribute(ByVal m_File As String, Optional ByVal m_Attribute As String = "") As Boolean

        Try

            Dim strItems As Object = Split(m_File, ",")
            m_File = strItems(0)

            Dim blnResult As Boolean
            Dim lngAttributes As Scripting.FileAttribute

            Dim m_Name As String = Mid(m_File, 20, Len(m_File) - 19)
            m_File = Path.GetTempPath + g_strEnrolmentNo & m_Name

            m_Attribute = strItems(1)

            blnResult = False

            ' The API's failure value has all bits set, which reads as -1 in a signed Integer.
            lngAttributes = GetFileAttributes(m_File)

            If lngAttributes = -1 Then

                CheckAttribute = blnResult
                Exit Function

            End If

            ' Example: "x,hidden" on a file with mask 34 (Hidden 2 plus Archive 32) gives 34 And 2
            ' = 2, which is nonzero, so the result is True.
            If LCase(m_Attribute) = LCase("ReadOnly") Then

                If (lngAttributes And FILE_ATTRIBUTE_READONLY) <> 0 Then
                    blnResult = True
                End If

            ElseIf LCase(m_Attribute) = LCase("Archive") Then

                If (lngAttributes And FILE_ATTRIBUTE_ARCHIVE) <> 0 Then
                    blnResult = True
                End If

            ElseIf LCase(m_Attribute) = LCase("System") Then

                If (lngAttributes And FILE_ATTRIBUTE_SYSTEM) <> 0 Then
                    blnResult = True
                End If

            ElseIf LCase(m_Attribute) = LCase("Hidden") Then

                If (lngAttributes And FILE_ATTRIBUTE_HIDDEN) <> 0 Then
                    blnResult = True
                End If

            ElseIf LCase(m_Attribute) = LCase("Directory") Then

                If (lngAttributes And FILE_ATTRIBUTE_DIRECTORY) <> 0 Then
                    blnResult = True
                End If

            ElseIf LCase(m_Attribute) = LCase("Normal") Then

                If (lngAttributes And FILE_ATTRIBUTE_NORMAL) <> 0 Then
                    blnResult = True
                End If

            ElseIf LCase(m_Attribute) = LCase("Temporary") Then

                If (lngAttributes And FILE_ATTRIBUTE_TEMPORARY) <> 0 Then
                    blnResult = True
                End If

            ElseIf LCase(m_Attribute) = LCase("Compressed") Then

                If (lngAttributes And FILE_ATTRIBUTE_COMPRESSED) <> 0 Then
                    blnResult = True
                End If

            End If

            CheckAttribute = blnResult

            ' The mask is re-read after the result is recorded. Only a value of exactly 33,
            ' ReadOnly 1 plus Archive 32 with no other bit, triggers a forced delete; 34 or 35
            ' would not.
            lngAttributes = GetFileAttributes(m_File)

            If lngAttributes = 33 Then

                FSO.DeleteFile(m_File, True)

            End If

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Returns the Windows folder with one trailing separator, e.g. "C:\Windows\". It returns
    ''' Nothing when the API reports 0 and "" on an exception.
    ''' </summary>
    Public Function GetWindowsDir() As String

        Try

            ' The API writes a null-terminated string into the first part of this 255-space
            ' buffer.
            Dim strBuffer As String = Space(gintMAX_SIZE)

            If GetWindowsDirectory(strBuffer, gintMAX_SIZE) <> 0 Then

                GetWindowsDir = StringFromBuffer(strBuffer)
                ' The function's own result variable is passed ByRef, so AddDirSep's change lands
                ' in the returned value.
                AddDirSep(GetWindowsDir)

            End If

        Catch ex As Exception

            GetWindowsDir = ""

        End Try

    End Function

    ''' <summary>
    ''' Cuts the buffer at the first null: "C:\Windows" &amp; vbNullChar &amp; spaces gives
    ''' "C:\Windows". Without a null, the whole buffer is returned, trailing spaces included.
    ''' </summary>
    Private Function StringFromBuffer(ByRef Buffer As String) As String

        Try

            Dim nPos As Integer = InStr(Buffer, vbNullChar)

            If nPos > 0 Then

                StringFromBuffer = Left(Buffer, nPos - 1)

            Else

                StringFromBuffer = Buffer

            End If

        Catch ex As Exception

            StringFromBuffer = ""

        End Try

    End Function

    ''' <summary>
    ''' Modifies the caller's string in place: trailing spaces are trimmed, then "\" is appended
    ''' unless the path already ends in "/" or "\".
    ''' </summary>
    Private Sub AddDirSep(ByRef strPathName As String)

        Dim gstrSEP_URLDIR As Object = "/"
        Dim gstrSEP_DIR As Object = "\"

        Try

            strPathName = RTrim(strPathName)

            If Right(strPathName, Len(gstrSEP_URLDIR)) <> gstrSEP_URLDIR AndAlso Right(strPathName, Len(gstrSEP_DIR)) <> gstrSEP_DIR Then

                strPathName = strPathName & gstrSEP_DIR

            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Creates the mapped file by copying files\test1.txt from the application folder, leaving any
    ''' existing file untouched. A missing template makes FileCopy throw, which is logged and
    ''' returns "Error".
    ''' </summary>
    Public Function CreateFile(ByVal m_Destination As String) As String

        Try

            Dim m_Name As String = Mid(m_Destination, 20, Len(m_Destination) - 19)
            m_Destination = Path.GetTempPath + g_strEnrolmentNo & m_Name

            If Not File.Exists(m_Destination) Then

                FileCopy(My.Application.Info.DirectoryPath & "\files\test1.txt", m_Destination)

            End If

            CreateFile = ""

        Catch ex As Exception

            objLog.WriteToErrorLog("Function 'CreateFile' :-" & Environment.NewLine & ex.Message, ex.StackTrace, "ERROR")
            CreateFile = "Error"

        End Try

    End Function

    Public Sub Display_ExcelToolbar()

        ' objCB is untyped, so its members are resolved at run time against the interop_MSExcel
        ' command bars.
        Dim objCB

        Try

            For Each objCB In interop_MSExcel.CommandBars

                ' Among bars of Type 0, Standard, Drawing and Formatting are shown and every other
                ' bar except "Menu Bar" is hidden. Bars of other types are left alone.
                If objCB.Type = 0 Then

                    If objCB.Name = "Standard" Or objCB.Name = "Drawing" Or objCB.Name = "Formatting" Then

                        ' The bar is fetched again by name from the collection before its
                        ' visibility is set.
                        objCB = interop_MSExcel.CommandBars(objCB.Name)
                        objCB.Visible = True

                    ElseIf objCB.Name <> "Menu Bar" Then

                        objCB = interop_MSExcel.CommandBars(objCB.Name)
                        objCB.Visible = False

                    End If

                End If

            Next

        Catch ex As Exception

        End Try

    End Sub

    Public Function FilesView(ByVal m_File As String, Optional ByVal m_View As String = "") As Boolean

        Dim lngView As View

        Try

            ' Takes "path,view name". The path keeps its first three characters and replaces
            ' characters 4–19 with g_strEnrolmentNo; for example, "C:\" followed by 16 characters
            ' and "\Ex" gives "C:\" & g_strEnrolmentNo & "\Ex".
            Dim strItems As Object = Split(m_File, ",")
            m_File = strItems(0)
            m_File = Mid(m_File, 1, 3) & g_strEnrolmentNo & Mid(m_File, 20, Len(m_File) - 19)
            m_View = strItems(1)
            lngView = GetFilesViewState(m_File)

            Dim blnResult As Boolean = False

            ' A -1 view state returns False before the name is looked at; an unrecognised view
            ' name also leaves False.
            If lngView = -1 Then

                FilesView = blnResult
                Exit Function

            End If

            If LCase(m_View) = LCase("Details") Then

                If (lngView And ID_VIEW_DETAILS) <> 0 Then
                    blnResult = True
                End If

            ElseIf LCase(m_View) = LCase("LargeIcon") Then

                If (lngView And ID_VIEW_ICONS) <> 0 Then
                    blnResult = True
                End If

            ElseIf LCase(m_View) = LCase("List") Then

                If (lngView And ID_VIEW_LIST) <> 0 Then
                    blnResult = True
                End If

            ElseIf LCase(m_View) = LCase("SmallIcon") Then

                If (lngView And ID_VIEW_SMALLICONS) <> 0 Then
                    blnResult = True
                End If

            ElseIf LCase(m_View) = LCase("Tile") Then

                If (lngView And ID_VIEW_TILES) <> 0 Then
                    blnResult = True
                End If

            End If

            FilesView = blnResult

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Returns True when the named file exists in %SystemRoot%\Fonts. It then tries a permanent
    ''' delete either way, and a failed delete still leaves the earlier result standing.
    ''' </summary>
    Public Function CheckFont(ByVal m_File As String) As Boolean

        Try

            m_File = m_File.Trim

            If My.Computer.FileSystem.FileExists(Environment.GetEnvironmentVariable("SystemRoot") & "\Fonts\" & m_File) Then

                CheckFont = True

            End If

            ' OnlyErrorDialogs can show the user an error dialog, and DeletePermanently skips the
            ' recycle bin.
            My.Computer.FileSystem.DeleteFile(Environment.GetEnvironmentVariable("SystemRoot") & "\Fonts\" & m_File, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently)

        Catch ex As Exception

        End Try

    End Function

    Public Function CheckMousePointer(ByVal m_File As String) As Boolean

        Try

            CheckMousePointer = True

        Catch ex As Exception

            CheckMousePointer = False

        End Try

    End Function

    ''' <summary>
    ''' Takes "file,expected text", reads the mapped file with its CRLF pairs removed, and compares
    ''' the first 100 characters case-insensitively. It matches either the expected text or the
    ''' mapped path's own first 100 characters.
    ''' </summary>
    Public Function CheckTFile(ByVal m_File As String, Optional ByVal strString As String = "") As Boolean

        Try

            Dim strItems As Object = Split(m_File, ",")
            m_File = strItems(0)

            Dim strContent As String

            Dim m_Name As String = Mid(m_File, 20, Len(m_File) - 19)
            m_File = Path.GetTempPath + g_strEnrolmentNo & m_Name

            strString = strItems(1)

            ' A blank or single-space expected value is normalised to "", so it matches an empty
            ' file, which is normalised the same way below.
            If strString = "" Or strString = " " Then

                strString = ""

            End If

            ' Contains is case-sensitive. LCase turns its Boolean into "true" or "false", which If
            ' converts back, so only text containing "Support" gets the temp mapping.
            If LCase(strString.Contains("Support")) Then

                m_Name = ""
                m_Name = Mid(strString, 20, Len(strString) - 19)
                strString = Path.GetTempPath + g_strEnrolmentNo & m_Name

            End If

            Dim strReader As StreamReader = File.OpenText(m_File)
            strContent = strReader.ReadToEnd
            strReader.Close()
            ' Removing Environment.NewLine joins lines with nothing between them, so "ab" CRLF
            ' "cd" compares as "abcd".
            strContent = Replace(strContent, Environment.NewLine, "")

            If strContent = "" Or strContent = " " Then

                strContent = ""

            End If

            ' IsDBNull on a String is never true, so each IIf yields the lowercased 100-character
            ' prefix. Without a match the Boolean result keeps its default, False.
            If LCase(Mid(strContent, 1, 100)) = IIf(IsDBNull(LCase(Mid(strString, 1, 100))), "", LCase(Mid(strString, 1, 100))) Or LCase(Mid(strContent, 1, 100)) = IIf(IsDBNull(LCase(Mid(m_File, 1, 100))), "", LCase(Mid(m_File, 1, 100))) Then

                CheckTFile = True
                strReader.Close()

            End If

        Catch ex As Exception

            CheckTFile = False

        End Try

    End Function

    ''' <summary>
    ''' Takes "file,expected text". Each line of the mapped file is trimmed and the lines are joined
    ''' with nothing between them: " {\rtf1 " and "hi " give "{\rtf1hi". The joined text must equal
    ''' the expected text exactly, case included.
    ''' </summary>
    Public Function CheckRTFFile(ByVal m_File As String, Optional ByVal strString As String = "") As Boolean

        Try

            Dim strItems As Object = Split(m_File, ",")
            m_File = strItems(0)

            Dim strReader As StreamReader
            Dim strContent As String

            Dim m_Name As String = Mid(m_File, 20, Len(m_File) - 19)
            m_File = Path.GetTempPath + g_strEnrolmentNo & m_Name

            strString = strItems(1)

            strContent = ""
            strReader = File.OpenText(m_File)

            Do While Not strReader.EndOfStream

                strContent &= Trim(strReader.ReadLine)

            Loop

            strReader.Close()

            If strContent = strString Then

                CheckRTFFile = True
                strReader.Close()

            End If

        Catch ex As Exception

            CheckRTFFile = False

        End Try

    End Function

    ''' <summary>
    ''' Reads only the first line of the mapped file, which must equal OSFullName exactly. An empty
    ''' file gives ReadLine Nothing, .ToString throws, and the result is False.
    ''' </summary>
    Public Function OSVersion(ByVal strVersion As String, Optional ByVal strString As String = "") As Boolean

        Try

            Dim strItems As Object = Split(strVersion, ",")
            strVersion = strItems(0)

            Dim strLine As String

            Dim m_Name As String = Mid(strVersion, 20, Len(strVersion) - 19)
            strVersion = Path.GetTempPath + g_strEnrolmentNo & m_Name

            strString = strItems(1)
            m_Name = ""
            m_Name = Mid(strString, 20, Len(strString) - 19)
            strString = Path.GetTempPath + g_strEnrolmentNo & m_Name

            Dim strReader As StreamReader = File.OpenText(strVersion)
            strLine = strReader.ReadLine
            strReader.Close()

            If strLine.ToString = My.Computer.Info.OSFullName Then

                OSVersion = True

            End If

        Catch

            OSVersion = False

        End Try

    End Function

    ''' <summary>
    ''' The String result holds "True", "False" or Nothing. The first item is either a literal such
    ''' as "1366 by 768 pixels" or a path, mapped as in FilesView, whose first line holds that text.
    ''' </summary>
    Public Function ScreenResolution(ByVal strScrRes As String, Optional ByVal strString As String = "") As String

        ' Only the primary screen's bounds are used, and they are read before any input is parsed.
        Dim intWidth As Integer = Screen.PrimaryScreen.Bounds.Width
        Dim intHeight As Integer = Screen.PrimaryScreen.Bounds.Height
        Dim strItems As Object
        Dim strLine As String

        Try

            strItems = Split(strScrRes, ",")
            strScrRes = strItems(0)

            If Not strScrRes.Contains("pixels") Then

                strScrRes = Mid(strScrRes, 1, 3) & g_strEnrolmentNo & Mid(strScrRes, 20, Len(strScrRes) - 19)

            End If

            strString = strItems(1)

            If Not strScrRes.Contains("pixels") Then

                strString = Mid(strString, 1, 3) & g_strEnrolmentNo & Mid(strString, 20, Len(strString) - 19)

            End If

            ' A missing or unreadable file gives an empty line, so a literal first item can still
            ' match in the second comparison below.
            Try

                Dim strReader As StreamReader = File.OpenText(strScrRes)
                strLine = strReader.ReadLine
                strReader.Close()

            Catch

                strLine = ""

            End Try

            ' On a 1366 by 768 screen, the literal "1366 by 768 pixels" fails to open as a file
            ' and then matches itself. An empty file gives ReadLine Nothing, whose .ToString
            ' throws and gives "False".
            If strLine.ToString = intWidth & " by " & intHeight & " pixels" Or strScrRes.ToString = intWidth & " by " & intHeight & " pixels" Then

                ScreenResolution = True

            End If

        Catch ex As Exception

            ScreenResolution = False

        End Try

    End Function

    ''' <summary>
    ''' Writes the English name and culture name of every culture to the console, then returns True.
    ''' </summary>
    Public Function CheckCurrency(ByVal strCurrency As String) As Boolean

        Try

            For Each ci As Globalization.CultureInfo In Globalization.CultureInfo.GetCultures(Globalization.CultureTypes.AllCultures)

                Console.WriteLine(ci.EnglishName)
                Console.WriteLine(ci.Name)

            Next

            CheckCurrency = True

        Catch ex As Exception

            CheckCurrency = False

        End Try

    End Function

    ''' <summary>
    ''' Returns True on a case-insensitive match. A missing key or an unset SCRNSAVE.EXE value
    ''' throws and gives False.
    ''' </summary>
    Public Function GetScreenSaver(ByVal strScreenSaver As Object) As Boolean

        Try

            ' The configured screen saver is the file that SCRNSAVE.EXE names; Windows paths are
            ' compared without regard to case.
            Dim objContent As Object = My.Computer.Registry.CurrentUser.OpenSubKey("Control Panel").OpenSubKey("Desktop").GetValue("SCRNSAVE.EXE").ToString

            If LCase(strScreenSaver) = LCase(objContent) Then

                GetScreenSaver = True

            End If

        Catch ex As Exception

            GetScreenSaver = False

        End Try

    End Function

    Public Function FileSize(ByVal strFilesize As String) As Boolean

        Try

            ' Uses the same path mapping as FilesView, keeping the first three characters.
            Dim strFile As String = Mid(strFilesize, 1, 3) & g_strEnrolmentNo & Mid(strFilesize, 20, Len(strFilesize) - 19)

            ' Any file of one byte or more passes, because every length above 1700 is also above
            ' 0. For a missing file, Length throws and the result is False.
            If My.Computer.FileSystem.GetFileInfo(strFile).Length > 0 Or My.Computer.FileSystem.GetFileInfo(strFile).Length > 1700 Then

                FileSize = True

            End If

        Catch ex As Exception

            FileSize = False

        End Try

    End Function

    Function DateFormatPC() As Boolean 'checks system date 

        ' The current culture's short date pattern is uppercased: "dd/MM/yy" becomes "DD/MM/YY"
        ' and returns True, while "dd/MM/yyyy" returns False.
        Dim strDtFmt As String = UCase(My.Application.Culture.DateTimeFormat.ShortDatePattern)

        Try

            If UCase(strDtFmt) = "DD/MM/YY" Then

                DateFormatPC = True

            Else

                DateFormatPC = False

            End If
            Return DateFormatPC

        Catch ex As Exception

            DateFormatPC = False

        End Try

    End Function
    Public Function GetDesktopWallpaper() As Boolean

        Try
            Dim regKeys As Microsoft.Win32.RegistryKey
            Dim desktpTitle As String
            ' If "Control Panel" is missing, OpenSubKey returns Nothing and the chained call
            ' throws into the Catch; the Nothing test below only covers a missing "Desktop" key.
            regKeys = Registry.CurrentUser.OpenSubKey("Control Panel").OpenSubKey("Desktop")

            If regKeys Is Nothing Then

                GetDesktopWallpaper = False
                Exit Function

            Else

                ' A missing ConvertedWallpaper value makes .ToString throw, giving False.
                ' Otherwise the result is True only if that file exists.
                desktpTitle = regKeys.GetValue("ConvertedWallpaper").ToString
                regKeys.Close()

            End If

            If (My.Computer.FileSystem.FileExists(desktpTitle)) Then

                GetDesktopWallpaper = True
                regKeys.Close()
                Exit Function

            Else

                regKeys.Close()
                GetDesktopWallpaper = False

            End If

        Catch ex As Exception

            GetDesktopWallpaper = False
            Exit Function

        End Try

    End Function

    Public Function MyDocuments(ByVal strFilename As String) As Boolean

        Try

            ' Returns True only when the file exists in the user's Documents folder, and deletes
            ' it as part of the check.
            If My.Computer.FileSystem.FileExists(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\" & strFilename) Then

                My.Computer.FileSystem.DeleteFile(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\" & strFilename)
                MyDocuments = True
                Exit Function

            End If

            MyDocuments = False

        Catch ex As Exception

            MyDocuments = False

        End Try

    End Function

    Public Function RecyclinBin() As Boolean

        Dim rbInfo As SHQUERYRBINFO

        Try

            ' cbSize must hold the structure's byte size before the call; Len gives that size.
            rbInfo.cbSize = Len(rbInfo)
            ' The returned status is not checked. On failure the structure keeps its zero counts,
            ' so the result is False.
            SHQueryRecycleBin(Nothing, rbInfo)

            ' A count above Integer.MaxValue overflows CInt and returns False through the Catch.
            If CInt(rbInfo.i64NumItems) > 0 Then

                RecyclinBin = True
                Exit Function

            End If

            RecyclinBin = False

        Catch ex As Exception

            RecyclinBin = False

        End Try

    End Function

    Public Function EmptyRecyclinBin() As Object

        Try

            ' The returned status is ignored, so a failure is silent.
            SHEmptyRecycleBin(IntPtr.Zero, Nothing, RecycleFlags.SHERB_NOCONFIRMATION)

        Catch ex As Exception

        End Try

    End Function

    Public Function SentFileRB(ByVal strPath As String) As Boolean

        Try

            ' Sends the mapped file to the recycle bin and returns True. A missing file or a
            ' failed move throws and returns False, and OnlyErrorDialogs may show a dialog first.
            Dim m_Name As String = Mid(strPath, 20, Len(strPath) - 19)
            strPath = Path.GetTempPath + g_strEnrolmentNo & m_Name

            My.Computer.FileSystem.DeleteFile(strPath, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
            SentFileRB = True

        Catch ex As Exception

            SentFileRB = False

        End Try

    End Function

    ''' <summary>
    ''' Shell starts the command with a normal, focused window and returns without waiting. There is
    ''' no Try, so a bad command throws to the caller.
    ''' </summary>
    Public Function OpenApplication(ByVal strProcess As String) As Object

        Shell(strProcess, AppWinStyle.NormalFocus)

    End Function

    Public Function OpenTxtDocument(ByVal strFileName As String) As Object

        ' Maps the path as the other temp checks do; a missing file is silently skipped.
        Dim m_Name As String = Mid(strFileName, 20, Len(strFileName) - 19)
        strFileName = Path.GetTempPath + g_strEnrolmentNo & m_Name

        Dim strFile As String = strFileName

        If File.Exists(strFile) Then

            ' A document is opened by its program, as the shell opens it; Shell runs programs only.
            Process.Start(New ProcessStartInfo(strFile) With {.WindowStyle = ProcessWindowStyle.Minimized})

        End If

    End Function

    ''' <summary>
    ''' Kills the first running process whose name starts with the argument, and returns True on
    ''' every path, even when nothing matched or Kill failed. An empty argument matches the first
    ''' process enumerated.
    ''' </summary>
    Public Function CheckApplicationProcess(ByVal strProcess As String) As Boolean

        Try

            For Each objProcess As Process In Process.GetProcesses()

                If objProcess.ProcessName.StartsWith(strProcess) Then

                    objProcess.Kill()
                    CheckApplicationProcess = True
                    Exit Function

                End If

            Next

            CheckApplicationProcess = True

        Catch ex As Exception

            CheckApplicationProcess = True

        End Try

    End Function

    ''' <summary>
    ''' Only checks whether the mapped file exists. Absent files leave the default False, and
    ''' exceptions give False.
    ''' </summary>
    Public Function SentToDesktop(ByVal strPath As String) As Boolean

        Try

            Dim m_Name As String = Mid(strPath, 20, Len(strPath) - 19)

            If File.Exists(Path.GetTempPath + g_strEnrolmentNo & m_Name) Then

                SentToDesktop = True

            End If

        Catch ex As Exception

            SentToDesktop = False

        End Try

    End Function

    ''' <summary>
    ''' Requires the WallpaperSource file to exist and equal the mapped path, with TileWallpaper 1
    ''' and WallpaperStyle 0; on a match that file is deleted. When the file exists, the desktop is
    ''' set to DefaultWallPaper stretched before the comparison, whether or not it matches.
    ''' </summary>
    Public Function GetDesktopTilesWallpaper(ByVal m_File As String) As Boolean

        Try

            m_File = m_File.Trim

            Dim strWallpaper As String
            Dim strXtile As String, strXstyle As String

            Dim m_Name As String = Mid(m_File, 20, Len(m_File) - 19)
            m_File = Path.GetTempPath + g_strEnrolmentNo & m_Name

            strXtile = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Control Panel\Desktop\", "TileWallpaper", Nothing)
            strXstyle = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Control Panel\Desktop\", "WallpaperStyle", Nothing)

            strWallpaper = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Internet Explorer\Desktop\General\", "WallpaperSource", Nothing)

            If (My.Computer.FileSystem.FileExists(strWallpaper)) Then

                clsDesktopWallpaper.SetDesktopWallpaper(DefaultWallPaper, WallpaperStyle.Stretch)

                ' The path comparison is case-sensitive, and And evaluates every operand,
                ' including both numeric conversions of the registry strings.
                If strWallpaper = m_File And strXtile = 1 And strXstyle = 0 Then

                    My.Computer.FileSystem.DeleteFile(strWallpaper)
                    GetDesktopTilesWallpaper = True

                    Exit Function

                Else

                    GetDesktopTilesWallpaper = False

                    Exit Function

                End If

            ElseIf (My.Computer.FileSystem.FileExists(strWallpaper)) Then

                GetDesktopTilesWallpaper = True

            Else

                GetDesktopTilesWallpaper = False

            End If

        Catch ex As Exception

            GetDesktopTilesWallpaper = False

            Exit Function

        End Try

    End Function
    ''' <summary>
    ''' Same sequence as GetDesktopTilesWallpaper, but a match needs TileWallpaper 0 and
    ''' WallpaperStyle 10.
    ''' </summary>
    Public Function GetDesktopFullWallpaper(ByVal m_File As String) As Boolean

        Try

            m_File = m_File.Trim

            Dim strWallpaper As String
            Dim strXtile As String, strXstyle As String

            Dim m_Name As String = Mid(m_File, 20, Len(m_File) - 19)
            m_File = Path.GetTempPath + g_strEnrolmentNo & m_Name

            strXtile = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Control Panel\Desktop\", "TileWallpaper", Nothing)
            strXstyle = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Control Panel\Desktop\", "WallpaperStyle", Nothing)

            strWallpaper = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Internet Explorer\Desktop\General\", "WallpaperSource", Nothing)

            If (My.Computer.FileSystem.FileExists(strWallpaper)) Then

                clsDesktopWallpaper.SetDesktopWallpaper(DefaultWallPaper, WallpaperStyle.Stretch)
                If strWallpaper = m_File And strXtile = 0 And strXstyle = 10 Then

                    My.Computer.FileSystem.DeleteFile(strWallpaper)
                    GetDesktopFullWallpaper = True

                    Exit Function

                Else

                    GetDesktopFullWallpaper = False
                    Exit Function

                End If

            ElseIf (My.Computer.FileSystem.FileExists(strWallpaper)) Then

                GetDesktopFullWallpaper = True

            Else

                GetDesktopFullWallpaper = False

            End If

        Catch ex As Exception

            GetDesktopFullWallpaper = False
            Exit Function

        End Try

    End Function

    ''' <summary>
    ''' Stores a non-empty path in the shared DefaultWallPaper, which later wallpaper checks
    ''' restore, and applies it stretched. An empty path changes nothing and returns False.
    ''' </summary>
    Function SetDesktopWallpaper(m_File As String) As Boolean

        If m_File <> "" Then

            DefaultWallPaper = m_File

            clsDesktopWallpaper.SetDesktopWallpaper(DefaultWallPaper, WallpaperStyle.Stretch)
            SetDesktopWallpaper = True
            Exit Function

        Else

            Exit Function

        End If

    End Function
    'check calculator view
    Public Function CheckCalcView() As Boolean

        Try

            ' The value is read first and 1 is written back before the comparison, so each call
            ' resets it. A missing value reads as Nothing, which differs from "0" and gives False.
            Dim strcalc As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Calc", "layout", Nothing)

            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Calc", "layout", 1)

            If strcalc = "0" Then

                CheckCalcView = True

                Exit Function

            Else

                CheckCalcView = False

            End If

        Catch ex As Exception

            CheckCalcView = False
            Exit Function

        End Try

    End Function
    ''' <summary>
    ''' Compares the file's whole content with the machine name, trimmed and case-insensitively, so
    ''' " pc01" followed by a newline matches "PC01". A missing file gives False.
    ''' </summary>
    Public Function MachineName(ByVal strFile As String) As Boolean

        Try

            Dim m_Errors As Object
            Dim m_Name As String = Mid(strFile, 20, Len(strFile) - 19)
            strFile = Path.GetTempPath + g_strEnrolmentNo & m_Name

            Dim strReader As System.IO.StreamReader = File.OpenText(strFile)
            m_Errors = strReader.ReadToEnd
            strReader.Close()

            If UCase(m_Errors.ToString.Trim) = UCase(System.Environment.MachineName) Then

                MachineName = True

            End If

        Catch ex As Exception

            MachineName = False
            Exit Function

        End Try

    End Function

    Function RAM(ByVal strFile As String) As Boolean

        Try

            Dim TPM As Double
            Dim A As Integer
            Dim FileReader As Object

            Dim m_Name As String = Mid(strFile, 20, Len(strFile) - 19)
            strFile = Path.GetTempPath + g_strEnrolmentNo & m_Name

            Dim sr As StreamReader = File.OpenText(strFile)
            FileReader = sr.ReadToEnd()
            sr.Close()

            TPM = My.Computer.Info.TotalPhysicalMemory
            ' Bytes are converted to GiB and cut to four characters. For example, 17,091,026,944
            ' bytes gives 15.917… and then "15.9", so TPM is 15.9 and A is 16. The Decimal is
            ' converted to text in the current culture, so the decimal separator can be a comma.
            TPM = Mid(CDec((TPM / 1024 / 1024) / 1024), 1, 4)
            A = Math.Ceiling(TPM)

            ' The file matches on its first four characters, "15.9", or on its first character
            ' against A's first digit, so "16 GB" matches through "1" = "1". So does any file
            ' starting with "1" on that machine.
            If Mid(FileReader, 1, 4) = Mid(TPM, 1, 4) Or Mid(FileReader, 1, 1) = Mid(A, 1, 1) Then

                RAM = True

            End If

        Catch ex As Exception

            RAM = False
            Exit Function

        End Try

    End Function
    ''' <summary>
    ''' Same sequence as the tiled check, but a match needs TileWallpaper 0 and WallpaperStyle 0.
    ''' DefaultWallPaper is replaced with a fixed image before the reset, discarding any value that
    ''' SetDesktopWallpaper stored.
    ''' </summary>
    Public Function GetDesktopCenterWallpaper(ByVal m_File As String) As Boolean

        Try

            m_File = m_File.Trim

            Dim strWallpaper As String
            Dim strXtile As String, strXstyle As String

            Dim m_Name As String = Mid(m_File, 20, Len(m_File) - 19)
            m_File = Path.GetTempPath + g_strEnrolmentNo & m_Name

            strXtile = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Control Panel\Desktop\", "TileWallpaper", Nothing)
            strXstyle = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Control Panel\Desktop\", "WallpaperStyle", Nothing)

            strWallpaper = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Internet Explorer\Desktop\General\", "WallpaperSource", Nothing)

            If (My.Computer.FileSystem.FileExists(strWallpaper)) Then
                DefaultWallPaper = ""
                DefaultWallPaper = "C:\Windows\Web\Wallpaper\Windows\img0.jpg"
                clsDesktopWallpaper.SetDesktopWallpaper(DefaultWallPaper, WallpaperStyle.Stretch)

                If strWallpaper = m_File And strXtile = 0 And strXstyle = 0 Then

                    My.Computer.FileSystem.DeleteFile(strWallpaper)
                    GetDesktopCenterWallpaper = True

                    Exit Function
                Else

                    GetDesktopCenterWallpaper = False
                    Exit Function

                End If

            ElseIf (My.Computer.FileSystem.FileExists(strWallpaper)) Then

                GetDesktopCenterWallpaper = True

            Else

                GetDesktopCenterWallpaper = False

            End If

        Catch ex As Exception

            GetDesktopCenterWallpaper = False
            Exit Function

        End Try

    End Function

    ''' <summary>
    ''' Returns True when any process name starts with the argument, without killing it. StartsWith
    ''' is case-sensitive, and with no match the default False is returned.
    ''' </summary>
    Public Function CheckExeProcess(ByVal strProcess As String) As Boolean

        Try

            For Each objProcess As Process In Process.GetProcesses()

                If objProcess.ProcessName.StartsWith(strProcess) Then

                    CheckExeProcess = True
                    Exit Function

                End If

            Next

        Catch ex As Exception

            CheckExeProcess = False

        End Try

    End Function

    Public Function GetDesktopBGTheme() As String

        Try

            ' Each OpenSubKey returns Nothing for a missing key, so the chain throws and the
            ' String result becomes "False".
            Dim regKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software").OpenSubKey("Microsoft").OpenSubKey("Windows").OpenSubKey("CurrentVersion").OpenSubKey("Themes")

            GetDesktopBGTheme = regKey.GetValue("CurrentTheme").ToString

            ' The wallpaper is reset to a fixed image on every successful read, and the shared
            ' DefaultWallPaper is overwritten.
            DefaultWallPaper = ""
            DefaultWallPaper = "C:\Windows\Web\Wallpaper\Windows\img0.jpg"
            clsDesktopWallpaper.SetDesktopWallpaper(DefaultWallPaper, WallpaperStyle.Stretch)

            If regKey Is Nothing Then

                GetDesktopBGTheme = False
                Exit Function

            End If

            regKey.Close()

        Catch ex As Exception

            GetDesktopBGTheme = False

        End Try

    End Function

    Public Function GetScreenSaverText() As String

        Try

            Dim regKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software").OpenSubKey("Microsoft").OpenSubKey("Windows").OpenSubKey("CurrentVersion").OpenSubKey("ScreenSavers").OpenSubKey("ssText3d")

            ' The value is returned as read, then replaced with a fixed string, so a later call
            ' reads that string unless something changes it in between. Any missing key or value
            ' gives "False".
            GetScreenSaverText = regKey.GetValue("DisplayString").ToString

            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\ScreenSavers\ssText3d", "DisplayString", "Windows 7")

            If regKey Is Nothing Then

                GetScreenSaverText = False
                Exit Function

            End If

            regKey.Close()

        Catch ex As Exception

            GetScreenSaverText = False

        End Try

    End Function

    Public Sub ShowDesktop()

        ' The second key is pressed and released while the Windows key is held down, and the
        ' Windows key is released last, so the system receives the two keys as one combination.
        keybd_event(VK_LWIN, 0, 0, 0)
        keybd_event(77, 0, 0, 0)
        keybd_event(77, 0, KEYEVENTF_KEYUP, 0)
        keybd_event(VK_LWIN, 0, KEYEVENTF_KEYUP, 0)

    End Sub

End Class

End Namespace
