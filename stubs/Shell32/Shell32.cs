// Stand-in for the shell's COM interop (Shell32), which can't be had here: only the members that
// Startupmanager's Utils.ResolveShortcut calls, reading shortcuts with LnkFile.
using System.IO;

namespace Shell32
{
    public class Shell
    {
        public Folder NameSpace(object dir)
        {
            return Directory.Exists(dir as string) ? new Folder((string)dir) : null;
        }
    }

    public class Folder
    {
        private readonly string dir;

        public Folder(string dir)
        {
            this.dir = dir;
        }

        public FolderItem ParseName(string name)
        {
            string path = Path.Combine(dir, name);
            return File.Exists(path) || Directory.Exists(path) ? new FolderItem(path) : null;
        }
    }

    public class FolderItem
    {
        private readonly string path;

        public FolderItem(string path)
        {
            this.path = path;
        }

        public bool IsLink
        {
            get { return Path.GetExtension(path).ToLower() == ".lnk"; }
        }

        public object GetLink
        {
            get { return new ShellLinkObject(new LnkFile(path)); }
        }
    }

    public class ShellLinkObject
    {
        internal ShellLinkObject(LnkFile lnk)
        {
            Path = lnk.TargetPath;
            Arguments = lnk.Arguments;
        }

        public string Path { get; private set; }
        public string Arguments { get; private set; }
    }
}
