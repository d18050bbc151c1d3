// Stand-in for the Windows scripting runtime's Scripting.FileSystemObject (COM, made by CreateObject):
// the folder listing that part 005 reads, on the real file system.
using System.Collections;
using System.IO;

namespace Scripting
{
    public class FileSystemObject
    {
        // Like the COM server, a folder that isn't there is an error ("Path not found").
        public Folder GetFolder(string FolderPath)
        {
            if (!Directory.Exists(FolderPath)) throw new DirectoryNotFoundException("Path not found: " + FolderPath);
            return new Folder(FolderPath);
        }
    }

    public class Folder
    {
        private readonly string path;
        internal Folder(string path) { this.path = path; }
        public Files Files => new Files(path);
    }

    public class Files : IEnumerable
    {
        private readonly string path;
        internal Files(string path) { this.path = path; }
        public IEnumerator GetEnumerator()
        {
            foreach (var f in Directory.GetFiles(path)) yield return new File(f);
        }
    }

    public class File
    {
        private readonly string path;
        internal File(string path) { this.path = path; }
        public string Name => System.IO.Path.GetFileName(path);
    }
}
