// Stand-in for a Windows installation's registry, not part of the programs: Mono's registry
// starts empty, so this creates the keys that every Windows has and the programs open, with
// Windows' default values, leaving keys and values that are already there as they are.
using Microsoft.Win32;

internal static class Program
{
    private static void Main()
    {
        RegistryKey usbstor = Registry.LocalMachine.CreateSubKey(@"System\CurrentControlSet\Services\USBSTOR");
        if (usbstor.GetValue("Start") == null)
            usbstor.SetValue("Start", 3, RegistryValueKind.DWord); // mass storage driver loaded on demand
        Registry.LocalMachine.CreateSubKey(@"System\CurrentControlSet\Control");
        foreach (RegistryKey hive in new[] { Registry.LocalMachine, Registry.CurrentUser })
        {
            hive.CreateSubKey(@"SOFTWARE\Microsoft\Windows\CurrentVersion\Policies\Explorer");
            hive.CreateSubKey(@"SOFTWARE\Microsoft\Windows\CurrentVersion\Run");
            hive.CreateSubKey(@"SOFTWARE\Microsoft\Windows\CurrentVersion\RunOnce");
        }
    }
}
