// Stands in for the Microsoft Scripting Runtime (scrrun.dll): FileSystemObject, File, Folder, their
// collections, FileAttribute and TextStream, working on System.IO. Like scrrun it takes Windows paths
// ("\" separators) and raises an error for a file or folder that does not exist.
using System.Collections;
using System.IO;
using System.Linq;

namespace Scripting
{
    public class FileSystemObject
    {
        public File GetFile(string FilePath)
        {
            string path = Native(FilePath);
            if (!System.IO.File.Exists(path)) throw new FileNotFoundException("File not found", FilePath);
            return new File(path);
        }

        /// <summary>The last part of the path, whether or not it exists.</summary>
        public string GetFileName(string Path)
        {
            return System.IO.Path.GetFileName(Native(Path).TrimEnd(System.IO.Path.DirectorySeparatorChar));
        }

        /// <summary>Deletes a file; a read-only file only when Force is True.</summary>
        public void DeleteFile(string FileSpec, bool Force)
        {
            GetFile(FileSpec).Delete(Force);
        }

        /// <summary>Creates (or with Overwrite, empties) a text file and leaves it closed.</summary>
        public TextStream CreateTextFile(string FileName, bool Overwrite)
        {
            new FileStream(Native(FileName), Overwrite ? FileMode.Create : FileMode.CreateNew).Dispose();
            return new TextStream();
        }

        public Folder GetFolder(string FolderPath)
        {
            string path = Native(FolderPath);
            if (!Directory.Exists(path)) throw new DirectoryNotFoundException("Path not found: " + FolderPath);
            return new Folder(path);
        }

        /// <summary>Deletes a folder with everything in it.</summary>
        public void DeleteFolder(string FolderSpec, bool Force)
        {
            GetFolder(FolderSpec).Delete(Force);
        }

        internal static string Native(string path)
        {
            return path.Replace('\\', System.IO.Path.DirectorySeparatorChar);
        }
    }

    public class File
    {
        internal File(string path)
        {
            Path = System.IO.Path.GetFullPath(path);
        }

        public string Path { get; }

        /// <summary>The shell's name for the kind of file: "Shortcut" for a .lnk, else "EXT File".</summary>
        public string Type
        {
            get
            {
                string extension = System.IO.Path.GetExtension(Path).TrimStart('.').ToUpperInvariant();
                if (extension == "LNK") return "Shortcut";
                return extension == "" ? "File" : extension + " File";
            }
        }

        public void Delete(bool Force)
        {
            if ((System.IO.File.GetAttributes(Path) & FileAttributes.ReadOnly) != 0)
            {
                if (!Force) throw new System.UnauthorizedAccessException("Permission denied: " + Path);
                System.IO.File.SetAttributes(Path, FileAttributes.Normal);
            }
            System.IO.File.Delete(Path);
        }
    }

    public class Folder
    {
        internal Folder(string path)
        {
            Path = System.IO.Path.GetFullPath(path);
        }

        public string Path { get; }

        public Files Files
        {
            get { return new Files(Directory.GetFiles(Path).Select(f => new File(f)).ToArray()); }
        }

        public Folders SubFolders
        {
            get { return new Folders(Directory.GetDirectories(Path).Select(d => new Folder(d)).ToArray()); }
        }

        internal void Delete(bool Force)
        {
            if (Force)
            {
                foreach (string file in Directory.GetFiles(Path, "*", SearchOption.AllDirectories))
                    System.IO.File.SetAttributes(file, FileAttributes.Normal);
            }
            Directory.Delete(Path, true);
        }
    }

    public class Files : IEnumerable
    {
        private readonly File[] files;

        internal Files(File[] files)
        {
            this.files = files;
        }

        public IEnumerator GetEnumerator()
        {
            return files.GetEnumerator();
        }
    }

    public class Folders : IEnumerable
    {
        private readonly Folder[] folders;

        internal Folders(Folder[] folders)
        {
            this.folders = folders;
        }

        public IEnumerator GetEnumerator()
        {
            return folders.GetEnumerator();
        }
    }

    /// <summary>Returned by CreateTextFile; the callers write nothing through it.</summary>
    public class TextStream
    {
        internal TextStream() { }
    }

    public enum FileAttribute
    {
        Normal = 0,
        ReadOnly = 1,
        Hidden = 2,
        System = 4,
        Volume = 8,
        Directory = 16,
        Archive = 32,
        Alias = 1024,
        Compressed = 2048
    }
}
