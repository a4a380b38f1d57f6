/*
 * Sets up, checks and undoes a series of desktop exercises, each picked by a code string such as
 * "IS117". The state it works on is the current user's Desktop, the Libraries folder under roaming
 * application data, and the installed and default keyboard input languages. GetResult tests
 * whether a code's expected state exists, and Invoke prepares for it by opening Explorer on the
 * Desktop, creating a folder or switching input language. ResetToDefault deletes what the exercise
 * produced and then ends Explorer processes. Codes that a method's switch does not handle yield
 * false.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;

namespace INSPIREPQ.OperatingSystem
{
    using System.Globalization;
    using System.Diagnostics;

    /// <summary>
    /// Each public method takes the same code strings but handles its own subset: IS133 and IS136
    /// appear only in GetResult, and IS128 only in Invoke.
    /// </summary>
    public class OperatingSystemChecker
    {

        /// <summary>
        /// Id of the Explorer process most recently started by OpenExplorer; being static, it is
        /// shared by every instance and overwritten on each call.
        /// </summary>
        public static int fileExplorerProcessID;
        
        /// <summary>
        /// Returns true as soon as the item or language a code looks for is found. A failed search,
        /// or a code without a case, breaks out to the false result. Nothing here catches
        /// exceptions, so a missing folder makes Directory.GetFiles or GetDirectories throw to the
        /// caller.
        /// </summary>
        public bool GetResult(string code)
        {
            bool result = false;
            switch (code)
            {
                case "IS132":
                    
                    // InstalledInputLanguages lists every keyboard layout installed for the user.
                    // The test compares the exact English culture name, so a layout such as
                    // "English (United States)" does not satisfy it.
                    foreach (InputLanguage inputLanguage in InputLanguage.InstalledInputLanguages)
                    {
                        if (inputLanguage.Culture.EnglishName == "English (United Kingdom)")
                            return true;
                    }

                    break;
                
                case "IS133":

                    // Same exact-name scan as IS132, for a different culture name; a name that
                    // merely contains "Arabic" does not count here, unlike in IS134.
                    foreach (InputLanguage inputLanguage in InputLanguage.InstalledInputLanguages)
                    {
                        if (inputLanguage.Culture.EnglishName == "Arabic (Egypt)")
                            return true;
                    }

                    break;
                
                case "IS125":

                    // Libraries under roaming AppData is where Windows keeps the user's library
                    // definition files, so this case looks for a library by its file name.
                    String sFullPath1 = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) + "\\Microsoft\\Windows\\Libraries\\";

                    string[] FileListInsideProjectFilesForFiles1 = System.IO.Directory.GetFiles(@sFullPath1);

                    foreach (string textFile in FileListInsideProjectFilesForFiles1)
                    {
                        String textfilename1 = textFile.ToString();

                        // The test is a case-insensitive substring match on the whole path, so a
                        // file named "Project_Work.library-ms" or "my project_work
                        // copy.library-ms" both count.
                        if (textfilename1.ToUpper().Contains("PROJECT_WORK"))
                        {
                            return true;
                        }

                    }

                    break;

                case "IS126":

                    String sFullPath2 = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) + "\\Microsoft\\Windows\\Libraries\\";

                    string[] FileListInsideProjectFilesForFiles2 = System.IO.Directory.GetFiles(@sFullPath2);

                    foreach (string textFile in FileListInsideProjectFilesForFiles2)
                    {
                        String textfilename2 = textFile.ToString();

                        // Same Libraries scan as IS125, matching "FYC_KSU" anywhere in the
                        // upper-cased path.
                        if (textfilename2.ToUpper().Contains("FYC_KSU"))
                        {
                            return true;
                        }

                    }

                    break;

                case "IS134":

                    InputLanguage inputLanguageIS134 = InputLanguage.DefaultInputLanguage;

                    String language134 = inputLanguageIS134.Culture.EnglishName;

                    // DefaultInputLanguage is the system default layout, not the one currently
                    // active, so calling ChangeInputlanguage does not change what this reads. The
                    // name passes if it contains ARABIC or the Arabic-script substring; the second
                    // test runs on the upper-cased name, and upper-casing leaves Arabic script
                    // unchanged.
                    if (language134.ToUpper().Contains("ARABIC") || language134.ToUpper().Contains("عرب"))
                    {
                        return true;
                    }

                    break;
                

                
                case "IS135":

                    InputLanguage inputLanguageIS135 = InputLanguage.DefaultInputLanguage;

                    String language135 = inputLanguageIS135.Culture.EnglishName;

                    // Any English variant passes, e.g. "English (United States)" upper-cases to
                    // "ENGLISH (UNITED STATES)", which contains ENGLISH.
                    if (language135.ToUpper().Contains("ENGLISH"))
                    {
                        return true;
                    }

                    break;
               

                
                
                
                // The inverse of IS132: returns false as soon as an English (United Kingdom)
                // layout is found, and true otherwise, including when the list is empty.
                case "IS136":

                    foreach (InputLanguage inputLanguage in InputLanguage.InstalledInputLanguages)
                    {
                        if (inputLanguage.Culture.EnglishName == "English (United Kingdom)")
                            return false;
                    }

                    return true;
               


                

                case "IS117":

                    String sFullPath3 = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop);

                    // GetDirectories returns full paths of the Desktop's immediate subfolders
                    // only, so a Project_Files folder nested deeper is not found.
                    string[] dirDesktop = System.IO.Directory.GetDirectories(sFullPath3);
                    foreach (string directory in dirDesktop)
                    {
                        string directoryName = directory.ToString();

                        if (directoryName.ToUpper().Contains("PROJECT_FILES"))
                        {
                            return true;
                        }
                    }

                    break;
                
                case "IS118":

                    String sFullPathIns118 = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop);

                    string[] dirDesktopIns118 = System.IO.Directory.GetDirectories(sFullPathIns118);
                    foreach (string directory in dirDesktopIns118)
                    {
                        string directoryName = directory.ToString();

                        if (directoryName.ToUpper().Contains("MISCELLANEOUS"))
                        {
                            return true;
                        }
                    }

                    break;
                
                case "IS119":

                    String sFullPathIns119 = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop);

                    // This looks inside Desktop\Project_Files, so that folder must already exist;
                    // otherwise GetDirectories throws DirectoryNotFoundException and the exception
                    // leaves GetResult.
                    string[] dirDesktopIns119 = System.IO.Directory.GetDirectories(sFullPathIns119 + "\\Project_Files\\");
                    foreach (string directory in dirDesktopIns119)
                    {
                        string directoryName = directory.ToString();

                        if (directoryName.ToUpper().Contains("IMPORTANT_DOCUMENTS"))
                        {
                            return true;
                        }
                    }

                    break;
                
                case "IS120":

                    String sFullPathIns120 = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop);

                    string[] FileListInsideProjectFilesIns120 = System.IO.Directory.GetFiles(sFullPathIns120);

                    foreach (string textFile in FileListInsideProjectFilesIns120)
                    {
                        String textfilename = textFile.ToString();

                        // Substring matching on the upper-cased full path means "Address.txt"
                        // matches regardless of case, and so does "old_address.txt".
                        if (textfilename.ToUpper().Contains("ADDRESS.TXT"))
                        {
                            return true;
                        }

                    }

                    break;

                case "IS121":

                    String sFullPathIns121 = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop);

                    string[] FileListInsideProjectFilesIns121 = System.IO.Directory.GetFiles(sFullPathIns121);

                    foreach (string textFile in FileListInsideProjectFilesIns121)
                    {
                        String textfilename = textFile.ToString();

                        // Because this is a Contains test, "Project_Presentation.pptx" also
                        // passes, since its upper-cased name contains PROJECT_PRESENTATION.PPT.
                        if (textfilename.ToUpper().Contains("PROJECT_PRESENTATION.PPT"))
                        {
                            return true;
                        }

                    }

                    break;
                    

                case "IS122":

                    String sFullPathIns122 = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop);

                    // Like IS119, this lists files inside Desktop\Project_Files and throws if that
                    // folder has not been created.
                    string[] FileListInsideProjectFilesIns122 = System.IO.Directory.GetFiles(sFullPathIns122 + "\\Project_Files\\");

                    foreach (string textFile in FileListInsideProjectFilesIns122)
                    {
                        String textfilename = textFile.ToString();

                        if (textfilename.ToUpper().Contains("PROJECT_DESIGN.PUB"))
                        {
                            return true;
                        }

                    }

                    break;
            }
            
            return result;
        }
        
        /// <summary>
        /// Prepares the environment for a code. Most cases run inside a try whose catch swallows
        /// every exception and falls through to return false. The return value differs by case.
        /// IS118, IS120, IS121, IS122, IS125 and IS126 return true once OpenExplorer completes
        /// without throwing. IS117, IS119, IS134 and IS135 return false even after their action
        /// runs.
        /// </summary>
        public bool Invoke(string code)
        {

            switch (code)
            {
                case "IS117":

                    try
                    {

                        String sFullPath117 = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop);
                        
                        OpenExplorer();

                    }
                    catch (Exception)
                    {

                    }
                    return false;
                
                case "IS118":

                    
                    try
                    {

                        String sFullPath118 = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop);

                        OpenExplorer();

                        return true;

                    }
                    catch (Exception)
                    {

                    }
                    return false;
                
                case "IS119":

                    
                    try
                    {

                        String sFullPath119 = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop);

                        // CreateDirectory does nothing when the folder already exists, so calling
                        // Invoke twice is harmless. Creating Desktop\Project_Files here is what
                        // lets GetResult for IS119 and IS122 list that folder without throwing.
                        Directory.CreateDirectory(sFullPath119 + "\\Project_Files\\");

                        OpenExplorer();
                    }
                    catch (Exception)
                    {

                    }
                    return false;
                
                case "IS120":

                    try
                    {

                        OpenExplorer();

                        return true;

                    }
                    catch (Exception)
                    {

                    }
                    return false;
                
                case "IS121":

                    try
                    {

                        OpenExplorer();

                        return true;

                    }
                    catch (Exception)
                    {

                    }
                    return false;
                
                case "IS122":


                    try
                    {

                        String sFullPath122 = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop);

                        // Ensures Desktop\Project_Files exists before Explorer opens, so the file
                        // check for IS122 has a folder to look in.
                        Directory.CreateDirectory(sFullPath122 + "\\Project_Files\\");

                        OpenExplorer();

                        return true;

                    }
                    catch (Exception)
                    {

                    }
                    return false;
                
                case "IS125":

                    try
                    {
                        //For Showing Explorer
                        OpenExplorer();

                        return true;

                    }
                    catch (Exception)
                    {

                    }
                    return false;
                
                case "IS126":


                    try
                    {

                        //For Showing Explorer
                        OpenExplorer();
                        
                        return true;

                    }
                    catch (Exception)
                    {

                    }
                    return false;
                

                
                // Changes nothing; it repeats the GetResult check for IS132 and returns its
                // outcome, without a try.
                case "IS132":

                    foreach (InputLanguage inputLanguage in InputLanguage.InstalledInputLanguages)
                    {
                        if (inputLanguage.Culture.EnglishName == "English (United Kingdom)")
                            return true;
                    }

                    return false;
                

                




                
                case "IS134":

                    try
                    {
                        // Switches the active input layout to US English. Any failure, such as
                        // CultureInfo rejecting the name or the layout lookup failing, is
                        // swallowed, and the case returns false either way.
                        ChangeInputlanguage("en-US");
                    }
                    catch (Exception)
                    {

                    }
                    return false;
                

                
                case "IS135":

                    try
                    {
                        // Switches the active input layout to Arabic (Saudi Arabia), under the
                        // same swallow-and-return-false handling as IS134.
                        ChangeInputlanguage("ar-SA");
                    }
                    catch (Exception)
                    {

                    }
                    return false;
                

                
                // IS128 has a case but no action; break leads to the final return false.
                case "IS128":

                    

                    break;
                
                default:
                    return false;

            }
            return false;
        }
        
        /// <summary>
        /// Removes the file or folder an exercise created, then calls CloseExplorer. It returns
        /// true when something was deleted and false when nothing matched, except IS118, which
        /// returns true in both cases. Apart from IS134 and IS135, no case catches exceptions, so a
        /// locked or missing item throws to the caller.
        /// </summary>
        public bool ResetToDefault(string code)
        {
            bool result = false;

            switch (code)
            {
                case "IS118":

                    String sFullPathResetIns118 = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop);

                    string[] dirDesktopIns118 = System.IO.Directory.GetDirectories(sFullPathResetIns118);
                    foreach (string directory in dirDesktopIns118)
                    {
                        string directoryName = directory.ToString();

                        if (directoryName.ToUpper().Contains("MISCELLANEOUS"))
                        {//Deleting Miscellaneous Folder from Desktop of System

                            // The true argument deletes recursively, removing the folder together
                            // with all its files and subfolders; without it, a non-empty folder
                            // would throw IOException.
                            System.IO.Directory.Delete(directoryName, true);

                            Directory.Exists(directoryName);

                            CloseExplorer();

                            return true;
                        }
                    }

                    // Reached only when no Miscellaneous folder exists; Explorer is still closed
                    // and the case still reports true.
                    CloseExplorer();

                    return true;

                case "IS117":

                    String sFullPathResetIns117 = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop);

                    string[] dirDesktopIns117 = System.IO.Directory.GetDirectories(sFullPathResetIns117);
                    foreach (string directory in dirDesktopIns117)
                    {
                        string directoryName = directory.ToString();

                        // Matches the first Desktop subfolder whose path contains PROJECT_FILES
                        // and deletes it with everything inside, then stops scanning.
                        if (directoryName.ToUpper().Contains("PROJECT_FILES"))
                        {//Deleting Project Files Folder from Desktop of the System


                            System.IO.Directory.Delete(directoryName, true);

                            Directory.Exists(directoryName);

                            CloseExplorer();

                            return true;

                        }
                    }

                    CloseExplorer();

                    break;
                
                case "IS119":

                    String sFullPathResetIns119 = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop);

                    string[] dirDesktopIns119 = System.IO.Directory.GetDirectories(sFullPathResetIns119);
                    foreach (string directory in dirDesktopIns119)
                    {
                        string directoryName = directory.ToString();

                        // The reset for IS119 removes the whole Desktop\Project_Files folder, not
                        // just Important_Documents inside it, because it matches the Project_Files
                        // folder itself on the Desktop.
                        if (directoryName.ToUpper().Contains("PROJECT_FILES"))
                        {//Deleting Project Files Folder from Desktop of the System


                            System.IO.Directory.Delete(directoryName, true);

                            Directory.Exists(directoryName);

                            CloseExplorer();

                            return true;

                        }
                    }

                    CloseExplorer();

                    break;
                
                case "IS120":

                    String sFullPathResetIns120 = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop);

                    string[] FileListInsideProjectFilesIns120 = System.IO.Directory.GetFiles(sFullPathResetIns120);

                    foreach (string textFile in FileListInsideProjectFilesIns120)
                    {
                        String textfilename = textFile.ToString();

                        // Matches by the same substring test as GetResult, so whichever file
                        // passed that check is the one deleted, e.g. "old_address.txt" as readily
                        // as "address.txt".
                        if (textfilename.ToUpper().Contains("ADDRESS.TXT"))
                        {
                            //Deleting address.txt File from Desktop of the System

                            File.Delete(textfilename);
                            

                            Directory.Exists(textfilename);

                            CloseExplorer();

                            return true;

                        }

                    }

                    CloseExplorer();

                    break;
                
                case "IS121":

                    String sFullPathResetIns121 = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop);
                    
                    string[] FileListInsideProjectFilesIns121 = System.IO.Directory.GetFiles(sFullPathResetIns121);

                    foreach (string textFile in FileListInsideProjectFilesIns121)
                    {
                        String textfilename = textFile.ToString();

                        // Only the first matching file is deleted before the method returns, so if
                        // both .ppt and .pptx copies exist, the other one stays on the Desktop.
                        if (textfilename.ToUpper().Contains("PROJECT_PRESENTATION.PPT"))
                        {
                            //Deleting project_presentation.ppt File from Desktop of the System

                            File.Delete(textfilename);


                            Directory.Exists(textfilename);

                            CloseExplorer();

                            return true;

                        }

                    }

                    CloseExplorer();

                    break;
                
                case "IS122":

                    String sFullPathResetIns122 = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop);

                    string[] dirDesktopIns122 = System.IO.Directory.GetDirectories(sFullPathResetIns122);
                    foreach (string directory in dirDesktopIns122)
                    {
                        string directoryName = directory.ToString();

                        // IS122's file lives inside Project_Files, so its reset deletes that
                        // entire folder, which also undoes the folder created by IS119 and IS122
                        // in Invoke.
                        if (directoryName.ToUpper().Contains("PROJECT_FILES"))
                        {//Deleting Project Files Folder from Desktop of the System


                            System.IO.Directory.Delete(directoryName, true);

                            Directory.Exists(directoryName);

                            CloseExplorer();

                            return true;

                        }
                    }

                    CloseExplorer();

                    break;
                
                case "IS125":

                    String sFullPathResetIns125 = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) + "\\Microsoft\\Windows\\Libraries\\";

                    string[] FileListInsideProjectFilesIns125 = System.IO.Directory.GetFiles(@sFullPathResetIns125);

                    foreach (string textFile in FileListInsideProjectFilesIns125)
                    {
                        String textfilename = textFile.ToString();

                        if (textfilename.ToUpper().Contains("PROJECT_WORK"))
                        {
                            // Path.Combine with a single element returns that path unchanged, so
                            // the matched library definition file itself is deleted.
                            string[] s = { textfilename };

                            File.Delete(Path.Combine(s));

                            CloseExplorer();

                            return true;
                        }

                    }

                    CloseExplorer();

                    break;
                
                case "IS126":

                    String sFullPathResetIns126 = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) + "\\Microsoft\\Windows\\Libraries\\";

                    string[] FileListInsideProjectFilesIns126 = System.IO.Directory.GetFiles(@sFullPathResetIns126);

                    foreach (string textFile in FileListInsideProjectFilesIns126)
                    {
                        String textfilename = textFile.ToString();

                        // Same Libraries cleanup as IS125, deleting the first file whose path
                        // contains FYC_KSU.
                        if (textfilename.ToUpper().Contains("FYC_KSU"))
                        {
                            string[] s = { textfilename };

                            File.Delete(Path.Combine(s));

                            CloseExplorer();

                            return true;
                        }

                    }

                    CloseExplorer();

                    break;

         
                case "IS134":

                    try
                    {
                        // Resetting IS134 sets US English, the same action Invoke takes for this
                        // code, and the case always returns false.
                        ChangeInputlanguage("en-US");
                    }
                    catch (Exception)
                    {

                    }
                    return false;
                    
                   
                
                case "IS135":

                    try
                    {
                        // Resetting IS135 sets Arabic (Saudi Arabia), mirroring Invoke for this
                        // code, with errors swallowed.
                        ChangeInputlanguage("ar-SA");
                    }
                    catch (Exception)
                    {

                    }
                    return false;
                   
                default:
              
                    return false;
            }

            return result;
        }
        
        /// <summary>
        /// The CultureInfo constructor throws CultureNotFoundException for an unknown name.
        /// InputLanguage.FromCulture looks up an installed layout for that culture, and assigning
        /// CurrentInputLanguage activates it for the calling thread. Callers here wrap this in try
        /// blocks.
        /// </summary>
        public void ChangeInputlanguage(string languageCode)
        {
            var culture = new CultureInfo(languageCode);
            InputLanguage.CurrentInputLanguage = InputLanguage.FromCulture(culture);
        }


        /// <summary>
        /// With TopDirectoryOnly, this lists direct children only, and access errors propagate.
        /// With AllDirectories, it walks breadth-first, skipping folders that deny access.
        /// </summary>
        public static List<string> GetDirectories(string path, string searchPattern = "*",
            SearchOption searchOption = SearchOption.TopDirectoryOnly)
        {
            if (searchOption == SearchOption.TopDirectoryOnly)
                return Directory.GetDirectories(path, searchPattern).ToList();

            // A call with exactly two arguments binds to the private overload, because C# prefers
            // a candidate that needs no default parameters; this is how each level gets the
            // access-denied handling.
            var directories = new List<string>(GetDirectories(path, searchPattern));

            // The loop re-reads Count on every pass, so children appended during the walk are
            // visited too. For example, a root holding A, where A holds B, gives [A]; visiting
            // index 0 adds B, visiting index 1 adds nothing, and the result is [A, B]. The pattern
            // filters every level, so folders inside a non-matching folder are never reached.
            for (var i = 0; i < directories.Count; i++)
                directories.AddRange(GetDirectories(directories[i], searchPattern));

            return directories;
        }

        /// <summary>
        /// Only UnauthorizedAccessException is caught, giving an empty list so that one unreadable
        /// folder doesn't stop the recursive walk; other errors still throw.
        /// </summary>
        private static List<string> GetDirectories(string path, string searchPattern)
        {
            try
            {
                return Directory.GetDirectories(path, searchPattern).ToList();
            }
            catch (UnauthorizedAccessException)
            {
                return new List<string>();
            }
        }

        /// <summary>
        /// Launches explorer.exe from the WINDIR folder with the Desktop path as its argument,
        /// which opens a window on the Desktop, then records the new process id in
        /// fileExplorerProcessID. Process.Start throws if the executable can't be started; Invoke's
        /// try blocks catch that.
        /// </summary>
        private void OpenExplorer()
        {
            string openExplorerFilePath = Environment.GetFolderPath(Environment.SpecialFolder.Desktop);
            string winDir = System.Environment.GetEnvironmentVariable("WINDIR");
            System.Diagnostics.Process pProcess = new System.Diagnostics.Process();
            pProcess.StartInfo.FileName = winDir + "\\explorer.exe";
            pProcess.StartInfo.Arguments = @openExplorerFilePath;     //argument
            pProcess.Start();

            fileExplorerProcessID = pProcess.Id;
        }

        /// <summary>
        /// Kills every process named explorer that GetProcessesByName finds on the machine, not
        /// just the one OpenExplorer started, so the Windows shell is ended too. An exception from
        /// Kill is not caught and reaches the ResetToDefault caller.
        /// </summary>
        private void CloseExplorer()
        {
            Process[] processlist = Process.GetProcessesByName("explorer");

            foreach (Process p in Process.GetProcessesByName("explorer"))
            {
                p.Kill();
            }

        }

        /// <summary>
        /// Deletes every file at every depth below the folder but keeps the folder tree itself,
        /// since subfolders are recursed into but never deleted.
        /// </summary>
        private void EmptyFolder(DirectoryInfo directoryInfo)
        {
            foreach (FileInfo file in directoryInfo.GetFiles())
                file.Delete();

            foreach (DirectoryInfo subfolder in directoryInfo.GetDirectories())
                EmptyFolder(subfolder);
        }
    }
}
