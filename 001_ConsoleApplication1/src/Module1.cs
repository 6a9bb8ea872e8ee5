/*
 * Writes the path and process id of each running process whose executable path has no "\Windows\"
 * segment to process.txt in the working directory, joined by "$#". It also stores the number of
 * such lines as the string value "pcount" under the current user's SOFTWARE\ZENNOTIX registry key.
 */
using System.Diagnostics;
using System.IO;
using Microsoft.Win32;

namespace ConsoleApplication1
{
    internal static class Module1
    {
        /// <summary>
        /// Main Procedure
        /// </summary>
        [System.STAThread()]
        public static void Main()
        {
            int count = 0;
            RegistryKey rk;
            try
            {
                // The key is created first so the writable OpenSubKey below finds it rather than
                // returning null.
                My.MyProject.Computer.Registry.CurrentUser.CreateSubKey(@"SOFTWARE\ZENNOTIX");
                rk = Registry.CurrentUser.OpenSubKey(@"SOFTWARE\ZENNOTIX", true);
                using (StreamWriter outputFile = new StreamWriter(File.Open("process.txt", FileMode.Create)))
                {
                    foreach (Process process in Process.GetProcesses())
                    {
                        string fileName;
                        try
                        {
                            // MainModule throws for processes this account cannot inspect; those
                            // are skipped silently.
                            fileName = process.MainModule.FileName;
                        }
                        catch (System.Exception)
                        {
                            continue;
                        }
                        // Contains is case-sensitive, so a path spelled "\WINDOWS\" is still
                        // written.
                        if (!fileName.Contains(@"\Windows\"))
                        {
                            outputFile.WriteLine(fileName + "$#" + process.Id);
                            count++;
                            // The count is rewritten after every line, so it matches the lines
                            // written even if a later step fails.
                            rk.SetValue("pcount", count.ToString());
                        }
                    }
                }
            }
            catch (System.Exception ex)
            {
                // Any failure stops the run with exit code 1, possibly leaving process.txt partly
                // written.
                System.Console.Error.WriteLine(ex.Message);
                System.Environment.ExitCode = 1;
            }
        }
    }
}
