using System;
using System.Diagnostics;
using System.IO;
using ConsoleApplication1;
using Microsoft.Win32;
using Xunit;

public class Module1Tests
{
    [Fact]
    public void MainListsARunningChildAndStoresTheLineCount()
    {
        string dir = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"));
        Directory.CreateDirectory(dir);
        string old = Environment.CurrentDirectory;
        using (Process child = Process.Start(new ProcessStartInfo("sleep", "60") { UseShellExecute = false }))
        {
            string expected = child.MainModule.FileName + "$#" + child.Id;
            try
            {
                Environment.CurrentDirectory = dir;
                Module1.Main();
            }
            finally
            {
                Environment.CurrentDirectory = old;
                child.Kill();
            }
            string[] lines = File.ReadAllLines(Path.Combine(dir, "process.txt"));
            Assert.Contains(expected, lines);
            Assert.Equal(lines.Length.ToString(), Registry.CurrentUser.OpenSubKey(@"SOFTWARE\ZENNOTIX").GetValue("pcount"));
        }
    }
}
