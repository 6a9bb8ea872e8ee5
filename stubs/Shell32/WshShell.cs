// Stand-in for the COM class "WScript.Shell", which can't be had here: CreateShortcut returns the
// shortcut's TargetPath, read from the .lnk file by LnkFile (empty for a file that isn't there,
// as Windows gives for a new shortcut).
using System.IO;
using System.Runtime.InteropServices;

namespace IWshRuntimeLibrary
{
    [ProgId("WScript.Shell")]
    public class WshShell
    {
        public WshShortcut CreateShortcut(string path)
        {
            return new WshShortcut { TargetPath = File.Exists(path) ? new Shell32.LnkFile(path).TargetPath : "" };
        }
    }

    public class WshShortcut
    {
        public string TargetPath { get; set; }
    }
}
