using System;
using System.IO;
using Shell32;

namespace Startupmanager
{
    /// <summary>
    /// Helpers for reading startup entries: Run values split into program and arguments, the
    /// Startup folders and the shortcuts in them.
    /// </summary>
    public static class Utils
    {
        /// <summary>
        /// Shell folder ids; each equals the Environment.SpecialFolder of the same folder.
        /// </summary>
        public enum CSIDL
        {
            CSIDL_STARTUP = 0x0007,
            CSIDL_COMMON_STARTUP = 0x0018
        }

        public static bool FileExists(string path)
        {
            return File.Exists(path);
        }

        /// <summary>
        /// A quoted program path and what follows it: "\"C:\App\x.exe\" /min" gives C:\App\x.exe
        /// and /min. False when the value doesn't start with a quoted path.
        /// </summary>
        public static bool ExtractArguments(string value, out string file, out string arguments)
        {
            file = "";
            arguments = "";
            value = value.Trim();
            int end = value.StartsWith("\"") ? value.IndexOf('"', 1) : -1;
            if (end < 0)
                return false;
            file = value.Substring(1, end - 1);
            arguments = value.Substring(end + 1).Trim();
            return true;
        }

        /// <summary>
        /// An unquoted program path followed by arguments, as Windows reads it: the value is cut at
        /// the first space before which stands an existing file, or one once ".exe" is added, so
        /// "C:\Program Files\App\x.exe /min" gives C:\Program Files\App\x.exe and /min. False when
        /// no such file is found.
        /// </summary>
        public static bool ExtractUnquotedArguments(string value, out string file, out string arguments)
        {
            file = "";
            arguments = "";
            for (int space = value.IndexOf(' '); space > 0; space = value.IndexOf(' ', space + 1))
            {
                string program = value.Substring(0, space);
                if (!FileExists(program))
                    program += ".exe";
                if (FileExists(program))
                {
                    file = program;
                    arguments = value.Substring(space + 1).Trim();
                    return true;
                }
            }
            return false;
        }

        public static string GetSpecialFolderPath(CSIDL csidl)
        {
            return Environment.GetFolderPath((Environment.SpecialFolder)csidl);
        }

        /// <summary>
        /// The target and arguments of a shortcut, through the shell; false when the file is no
        /// shortcut or can't be read.
        /// </summary>
        public static bool ResolveShortcut(string lnk, out string target, out string arguments)
        {
            target = "";
            arguments = "";
            try
            {
                FolderItem item = new Shell().NameSpace(Path.GetDirectoryName(lnk)).ParseName(Path.GetFileName(lnk));
                if (item == null || !item.IsLink)
                    return false;
                ShellLinkObject link = (ShellLinkObject)item.GetLink;
                target = link.Path;
                arguments = link.Arguments;
                return true;
            }
            catch
            {
                return false;
            }
        }
    }
}
