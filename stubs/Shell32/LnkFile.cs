// Stand-in, not the shell itself: reads a shortcut (.lnk) file by its binary format, for the
// Shell32 and WScript.Shell stand-ins beside it.
using System;
using System.IO;
using System.Text;

namespace Shell32
{
    internal class LnkFile
    {
        public string TargetPath = "";
        public string Arguments = "";

        public LnkFile(string path)
        {
            byte[] b = File.ReadAllBytes(path);
            if (b.Length < 0x4C || BitConverter.ToInt32(b, 0) != 0x4C)
                throw new InvalidDataException("Not a shortcut: " + path);
            int flags = BitConverter.ToInt32(b, 0x14);
            bool unicode = (flags & 0x80) != 0;
            int pos = 0x4C;
            if ((flags & 0x1) != 0) // LinkTargetIDList
                pos += 2 + BitConverter.ToUInt16(b, pos);
            if ((flags & 0x2) != 0) // LinkInfo
            {
                int headerSize = BitConverter.ToInt32(b, pos + 4);
                int infoFlags = BitConverter.ToInt32(b, pos + 8);
                string suffix = Ansi(b, pos + BitConverter.ToInt32(b, pos + 24));
                if (headerSize >= 0x24 && BitConverter.ToInt32(b, pos + 32) != 0)
                    suffix = Utf16(b, pos + BitConverter.ToInt32(b, pos + 32));
                if ((infoFlags & 0x1) != 0) // VolumeID and LocalBasePath
                {
                    string basePath = Ansi(b, pos + BitConverter.ToInt32(b, pos + 16));
                    if (headerSize >= 0x24 && BitConverter.ToInt32(b, pos + 28) != 0)
                        basePath = Utf16(b, pos + BitConverter.ToInt32(b, pos + 28));
                    TargetPath = basePath + suffix;
                }
                else if ((infoFlags & 0x2) != 0) // CommonNetworkRelativeLink: share name, then suffix
                {
                    int net = pos + BitConverter.ToInt32(b, pos + 20);
                    TargetPath = Ansi(b, net + BitConverter.ToInt32(b, net + 8)) + "\\" + suffix;
                }
                pos += BitConverter.ToInt32(b, pos);
            }
            // StringData, in order: name, relative path, working dir, arguments, icon location.
            string relative = "";
            for (int bit = 0x4; bit <= 0x40; bit <<= 1)
            {
                if ((flags & bit) == 0)
                    continue;
                int count = BitConverter.ToUInt16(b, pos);
                int length = unicode ? count * 2 : count;
                string s = (unicode ? Encoding.Unicode : Encoding.Default).GetString(b, pos + 2, length);
                pos += 2 + length;
                if (bit == 0x8)
                    relative = s;
                else if (bit == 0x20)
                    Arguments = s;
            }
            if (TargetPath == "" && relative != "")
                TargetPath = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(Path.GetFullPath(path)), relative));
        }

        private static string Ansi(byte[] b, int start)
        {
            int end = Array.IndexOf(b, (byte)0, start);
            return Encoding.Default.GetString(b, start, end - start);
        }

        private static string Utf16(byte[] b, int start)
        {
            int end = start;
            while (b[end] != 0 || b[end + 1] != 0)
                end += 2;
            return Encoding.Unicode.GetString(b, start, end - start);
        }
    }
}
