/*
 * Lists the programs Windows starts at logon and lets the user remove them. GetStartup rebuilds
 * one shared DataTable from the Run and RunOnce registry keys of the current user and the local
 * machine, then adds shortcuts from the per-user and common Startup folders, and binds the table
 * to the list view. Column-header clicks sort the bound view, and the search box rebinds the list
 * to a filtered copy of the table. Removal goes through Remove_click, which first checks the
 * activation record in an XML file beside the executable. RemoveStartUp then deletes the matching
 * registry values and shortcut, bumps a use counter in that file and calls GetStartup again.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Imaging;
using Microsoft.Win32;
using System.IO;
using System.Diagnostics;
using System.Windows.Interop;
using Shell32;
using System.Xml; 
using System.ComponentModel;
using System.Data;
using System.Windows.Threading;
using WPFMessageBox;
namespace Startupmanager
{
    /// <summary>
    /// Interaction logic for MainWindow.xaml
    /// </summary>
    public partial class MainWindow : Window
    {
        /// <summary>
        /// Holds a name and a path for one startup entry, with plain get/set properties and no
        /// checks.
        /// </summary>
        public class StartUpProgram
        {
            private string name;
            private string path;

            public string Name
            {
                get { return name; }
                set { name = value; }
            }
            public string Path
            {
                get { return path; }
                set { path = value; }
            }

            /// <summary>
            /// Returns Name, so a control that shows these objects directly displays the name; a
            /// null Name gives null.
            /// </summary>
            public override string ToString()
            {
                return Name;
            }
        }

        /// <summary>
        /// Backing table for the list view; its columns are created in the constructor, and the
        /// argument order of every dt.Rows.Add call must match them.
        /// </summary>
        private DataTable dt = new DataTable();
        /// <summary>
        /// Windows launches each value under Run at logon and each value under RunOnce once; both
        /// keys are read under HKCU and HKLM.
        /// </summary>
        private const string runKey = @"SOFTWARE\Microsoft\Windows\CurrentVersion\Run";
        private const string runOnceKey = @"SOFTWARE\Microsoft\Windows\CurrentVersion\RunOnce";
        /// <summary>
        /// One Image shared by every row; only its Source is read into each row, so each row keeps
        /// the ImageSource from its own iteration.
        /// </summary>
        private System.Windows.Controls.Image img;
        /// <summary>
        /// Filled from fileact by Remove_click; RemoveStartUp reads Rows[0] and then clears the
        /// rows.
        /// </summary>
        DataSet act = new DataSet();
        /// <summary>
        /// Built from AppDomain.CurrentDomain.BaseDirectory, so the file is looked up next to the
        /// executable, not in the working directory.
        /// </summary>
        private string fileact = AppDomain.CurrentDomain.BaseDirectory + "Popup_sys.xml";
        public MainWindow()
        {
            
            this.InitializeComponent();
            mainwin.Opacity = 1.0;
            mainwin.IsEnabled = true;
            // The columns must exist before GetStartup below, because rows are added by position:
            // Icon, Name, Location, Path, User.
            dt.Columns.Add("Icon", typeof(InteropBitmap));
            dt.Columns.Add("Name", typeof(string));
            dt.Columns.Add("Location", typeof(string));
            dt.Columns.Add("Path", typeof(string));
            dt.Columns.Add("User", typeof(string));
            
            buttonRemove.IsEnabled = true;
            buttonUninstall.IsEnabled = true;
            // Fills the list as soon as the window is built, so it is populated before the first
            // refresh.
            GetStartup();
             
        }
        private void title_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            // DragMove only works while the left button is held, which is why it runs from the
            // MouseLeftButtonDown handler.
            this.DragMove();
        }


        public void Exit_Click(object sender, EventArgs e)
        {
            mainwin.Opacity = 1.0;
            this.Close();
        }

        public void Minimize_Click(object sender, EventArgs e)
        {
            this.WindowState = WindowState.Minimized;
        }

        public void Refresh_click(object sender, EventArgs e)
        {
            // Rebuilds the whole table from the registry and the Startup folders; no row is kept
            // from the previous load.
            GetStartup();
        }

        /// <summary>
        /// Returns the associated icon of the executable in a command line, the msiexec.exe icon if
        /// that fails, or null if both fail.
        /// </summary>
        public static ImageSource GetIcon(string fileName)
        {
            try
            {
                // A quoted command line such as "C:\a b\x.exe" /r splits into an empty string,
                // C:\a b\x.exe and " /r", so element 1 is the path; an unquoted value gives one
                // element and is used whole.
                string[] paths = fileName.Split(new Char[] { '"' });
                if (paths.Length > 1)
                    fileName = paths[1];
                else
                    fileName = paths[0];


                try
                {

                    // A missing or invalid file makes this throw, which sends control to the
                    // fallback below.
                    using (System.Drawing.Icon sysicon = System.Drawing.Icon.ExtractAssociatedIcon(fileName))
                    return Imaging.CreateBitmapSourceFromHIcon(
                            sysicon.Handle,
                            new Int32Rect(),
                            BitmapSizeOptions.FromEmptyOptions());
                }





                catch
                {
                    using (System.Drawing.Icon sysicon = System.Drawing.Icon.ExtractAssociatedIcon(@"C:\Windows\system32\msiexec.exe"))
                    return Imaging.CreateBitmapSourceFromHIcon(
                            sysicon.Handle,
                            new Int32Rect(),
                            BitmapSizeOptions.FromEmptyOptions());
                }

            }
            catch
            {
                // Reached only when even the fallback icon can't be read; callers then try
                // msiexec.exe again and otherwise store a null icon.
                return null;
            }
        }

        /// <summary>
        /// Reads the four registry keys in the order HKCU Run, HKCU RunOnce, HKLM Run, HKLM
        /// RunOnce, then the two Startup folders, adding one row per non-empty string value or
        /// resolvable shortcut.
        /// </summary>
        public void GetStartup()
        {
            img = new System.Windows.Controls.Image();

            // Clearing first stops a refresh from duplicating rows; the table object and its
            // DefaultView stay the same, so existing bindings see the change.
            dt.Rows.Clear();

            // The key is opened writable although this method only reads from it.
            RegistryKey userRun = Registry.CurrentUser.OpenSubKey(runKey, true);
            string[] names = userRun.GetValueNames();
            for (int i = 0; i < names.Length; i++)
            {
                string name = names[i]; // Value Name - App Name       
                // A value that is not a string (DWORD, binary) becomes null through the as cast
                // and is skipped by the check below.
                string value = userRun.GetValue(name) as string; // to get the value of the key.

                if (!string.IsNullOrEmpty(value))
                {

                    string sFileName = "";
                    string sArguments = "";
                    
                    // If the whole value names an existing file it is the file name with no
                    // arguments; otherwise the quoted split is tried, then the unquoted split, and
                    // if both return false the raw value is kept as the file name.
                    if (Utils.FileExists(value))
                        sFileName = value;
                    else
                        if (!Utils.ExtractArguments(value, out sFileName, out sArguments))
                            if (!Utils.ExtractUnquotedArguments(value, out sFileName, out sArguments))
                                sFileName = value;
                    // The fallback runs when GetIcon returned null, which means its own
                    // msiexec.exe fallback has already failed once.
                    img.Source = GetIcon(sFileName);
                    if (img.Source == null)
                        img.Source = GetIcon(@"C:\Windows\system32\msiexec.exe");
                    // The Location column receives the file name and the Path column receives the
                    // arguments.
                    dt.Rows.Add(img.Source, name, sFileName, sArguments, "Current User");
                    // Rebinding after every row keeps the list pointing at dt even after a search
                    // has bound it to a filtered copy.
                    listViewProgs1.DataContext = dt;
                    listViewProgs1.ItemsSource = dt.DefaultView;
                    // The label is updated only when rows exist, so when nothing is found it keeps
                    // its previous text.
                    if (dt.Rows.Count > 0)
                        total.Text = "Total Programs: " + dt.Rows.Count;


                }

            }
            userRun.Close();
            // RunOnce entries under HKCU get the same "Current User" label as Run entries, so the
            // two keys can't be told apart in the list.
            RegistryKey userRunOnce = Registry.CurrentUser.OpenSubKey(runOnceKey, true);
            names = userRunOnce.GetValueNames();
            for (int i = 0; i < names.Length; i++)
            {
                string name = names[i]; // Value Name - App Name       
                string value = userRunOnce.GetValue(name) as string; // to get the value of the key.

                if (!string.IsNullOrEmpty(value))
                {

                    string sFileName = "";
                    string sArguments = "";
                    
                    if (Utils.FileExists(value))
                        sFileName = value;
                    else
                        if (!Utils.ExtractArguments(value, out sFileName, out sArguments))
                            if (!Utils.ExtractUnquotedArguments(value, out sFileName, out sArguments))
                                sFileName = value;
                    img.Source = GetIcon(sFileName);
                    if (img.Source == null)
                        img.Source = GetIcon(@"C:\Windows\system32\msiexec.exe");
                    dt.Rows.Add(img.Source, name, sFileName, sArguments, "Current User");
                    listViewProgs1.DataContext = dt;
                    listViewProgs1.ItemsSource = dt.DefaultView;
                    if (dt.Rows.Count > 0)
                        total.Text = "Total Programs: " + dt.Rows.Count;
                }

            }
            userRunOnce.Close();
            // Machine-wide keys are labelled "All User"; from here on the icon fallback is wrapped
            // in try/catch and a failure leaves a null icon.
            RegistryKey machineRun = Registry.LocalMachine.OpenSubKey(runKey, true);
            names = machineRun.GetValueNames();
            for (int i = 0; i < names.Length; i++)
            {
                string name = names[i]; // Value Name - App Name       
                string value = machineRun.GetValue(name) as string;
                if (!string.IsNullOrEmpty(value))
                {
                    string sFileName = "";
                    string sArguments = "";
                    
                    if (Utils.FileExists(value))
                        sFileName = value;
                    else
                        if (!Utils.ExtractArguments(value, out sFileName, out sArguments))
                            if (!Utils.ExtractUnquotedArguments(value, out sFileName, out sArguments))
                                sFileName = value;
                    img.Source = GetIcon(sFileName);
                    try
                    {
                        if (img.Source == null)
                            img.Source = GetIcon(@"C:\Windows\system32\msiexec.exe");
                    }
                    catch { }
                    dt.Rows.Add(img.Source, name, sFileName, sArguments, "All User");
                    listViewProgs1.DataContext = dt;
                    listViewProgs1.ItemsSource = dt.DefaultView;
                    if (dt.Rows.Count > 0)
                        total.Text = "Total Programs: " + dt.Rows.Count;
                }
            }
            machineRun.Close();
            RegistryKey machineRunOnce = Registry.LocalMachine.OpenSubKey(runOnceKey, true);
            names = machineRunOnce.GetValueNames();
            for (int i = 0; i < names.Length; i++)
            {
                string name = names[i]; // Value Name - App Name       
                string value = machineRunOnce.GetValue(name) as string; // to get the value of the key.
                if (!string.IsNullOrEmpty(value))
                {
                    string sFileName = "";
                    string sArguments = "";
                    
                    if (Utils.FileExists(value))
                        sFileName = value;
                    else
                        if (!Utils.ExtractArguments(value, out sFileName, out sArguments))
                            if (!Utils.ExtractUnquotedArguments(value, out sFileName, out sArguments))
                                sFileName = value;
                    img.Source = GetIcon(sFileName);
                    try
                    {
                        if (img.Source == null)
                            img.Source = GetIcon(@"C:\Windows\system32\msiexec.exe");
                    }
                    catch { }
                    dt.Rows.Add(img.Source, name, sFileName, sArguments, "All User");
                    listViewProgs1.DataContext = dt;
                    listViewProgs1.ItemsSource = dt.DefaultView;
                    if (dt.Rows.Count > 0)
                        total.Text = "Total Programs: " + dt.Rows.Count;
                }
            }
            machineRunOnce.Close();

            // The per-user Startup folder is scanned before the common one; rows from both get the
            // current user's name in the User column.
            AddStartupFolder(Utils.GetSpecialFolderPath(Utils.CSIDL.CSIDL_STARTUP));
            AddStartupFolder(Utils.GetSpecialFolderPath(Utils.CSIDL.CSIDL_COMMON_STARTUP));
        }




        /// <summary>
        /// Adds one row for each .lnk shortcut in the folder whose target Utils.ResolveShortcut can
        /// resolve; other files are ignored.
        /// </summary>
        private void AddStartupFolder(string strFolder)
        {

            try
            {
                // A null, empty or nonexistent folder adds nothing and is not an error.
                if (string.IsNullOrEmpty(strFolder) || !Directory.Exists(strFolder))
                    return;

                string[] files = Directory.GetFiles(strFolder);
                foreach (string file in files)
                {
                    string name = Path.GetFileName(file);

                    // The comparison is case-sensitive, so a file ending in ".LNK" is skipped.
                    if (Path.GetExtension(file) == ".lnk")
                    {

                        string targetFileName = "";
                        string arguments = "";

                        // A shortcut that can't be resolved adds no row, and the scan goes on with
                        // the next file.
                        if (!Utils.ResolveShortcut(file, out targetFileName, out arguments))
                            continue;
                        img.Source = GetIcon(targetFileName);
                        try
                        {
                            if (img.Source == null)
                                img.Source = GetIcon(@"C:\Windows\system32\msiexec.exe");
                        }
                        catch { }
                        // The Name column keeps the shortcut's file name with its .lnk extension,
                        // which is what DeleteStartupFolderShortcuts later appends to the folder
                        // path.
                        dt.Rows.Add(img.Source, name, targetFileName, arguments, Environment.UserName);
                        listViewProgs1.DataContext = dt;
                        listViewProgs1.ItemsSource = dt.DefaultView;
                        if (dt.Rows.Count > 0)
                            total.Text = "Total Programs: " + dt.Rows.Count;
                    }
                }

            }
            catch (Exception ex)
            {
                // Any exception ends the scan of this folder; rows added before it stay in the
                // table.
                Debug.WriteLine(ex.Message);
            }
            
        }



        /// <summary>
        /// Remembers the last sorted header and direction, so a second click on the same header
        /// reverses the order.
        /// </summary>
        GridViewColumnHeader _lastHeaderClicked = null;
        ListSortDirection _lastDirection = ListSortDirection.Ascending;

        /// <summary>
        /// Sorts the list by the clicked column, toggling the direction on repeat clicks, and moves
        /// the arrow template to the clicked header.
        /// </summary>
        private void GridViewColumnHeaderClickedHandler(object sender, RoutedEventArgs e)
        {

            GridViewColumnHeader headerClicked = e.OriginalSource as GridViewColumnHeader;
            ListSortDirection direction;

            if (headerClicked != null)
            {
                // The padding header fills the space to the right of the last column and has no
                // column to sort by.
                if (headerClicked.Role != GridViewColumnHeaderRole.Padding)
                {
                    // A different header always starts ascending; for example, Name (ascending),
                    // Name again (descending), then User (ascending).
                    if (headerClicked != _lastHeaderClicked)
                    {
                        direction = ListSortDirection.Ascending;
                    }
                    else
                    {
                        if (_lastDirection == ListSortDirection.Ascending)
                        {
                            direction = ListSortDirection.Descending;
                        }
                        else
                        {
                            direction = ListSortDirection.Ascending;
                        }
                    }
                    // The header text is used as the sort property, so it has to equal a DataTable
                    // column name for the DataView to sort on it.
                    string header = headerClicked.Column.Header as string;
                    Sort(header, direction);
                    if (direction == ListSortDirection.Ascending)
                    {
                        headerClicked.Column.HeaderTemplate =
                          Resources["HeaderTemplateArrowUp"] as DataTemplate;
                    }
                    else
                    {
                        headerClicked.Column.HeaderTemplate =
                          Resources["HeaderTemplateArrowDown"] as DataTemplate;
                    }
                    // Clearing the template on the previous header removes its arrow, so only the
                    // current sort column shows one.
                    if (_lastHeaderClicked != null && _lastHeaderClicked != headerClicked)
                    {
                        _lastHeaderClicked.Column.HeaderTemplate = null;
                    }
                    _lastHeaderClicked = headerClicked;
                    _lastDirection = direction;
                }
            }
        }

        /// <summary>
        /// Sorts the view of whatever ItemsSource is currently bound, which after a search is the
        /// filtered copy and not dt.
        /// </summary>
        private void Sort(string sortBy, ListSortDirection direction)
        {
            ICollectionView dataView =
              CollectionViewSource.GetDefaultView(listViewProgs1.ItemsSource);
            // Old descriptions are cleared first, so sorting always uses a single key.
            dataView.SortDescriptions.Clear();
            SortDescription sd = new SortDescription(sortBy, direction);
            dataView.SortDescriptions.Add(sd);
            dataView.Refresh();
        }

        /// <summary>
        /// Shows only rows whose Name starts with the trimmed search text, ignoring case; an empty
        /// box matches every row.
        /// </summary>
        private void serch_TextChanged(object sender, EventArgs e)
        {
            try
            {
                var results =
                from order in dt.AsEnumerable()
                where (order.Field<string>("Name").StartsWith(serch.Text.Trim(), StringComparison.OrdinalIgnoreCase))
                select order;

                // CopyToDataTable throws on an empty sequence, so no match shows an empty copy of
                // the table.
                DataTable dt1 = results.Any() ? results.CopyToDataTable<DataRow>() : dt.Clone();

                // From here until the next GetStartup, sorting and removal work on this copy; its
                // rows carry the same columns, so RemoveStartUp's Row[1] still gives the name.
                listViewProgs1.DataContext = dt1;
                listViewProgs1.ItemsSource = dt1.DefaultView;
                if (dt1.Rows.Count > 0)
                    total.Text = "Total Programs: " + dt1.Rows.Count;
                else
                    total.Text = "Total Programs: 0";
            }
            catch { }
        }


        private void userguide_click(object sender, EventArgs e)
        {
            UserGuide guide = new UserGuide();
            // Setting Owner keeps the guide window above the main window and minimizes it along
            // with it.
            guide.Owner = this;
            guide.Show();
        }

        private void open_click(object sender, EventArgs e)
        {
            AddNew addNew = new AddNew();
            addNew.Owner = this;
            addNew.Show();
        }

        /// <summary>
        /// Deletes at most one file with the given name, looking first in the current user's
        /// Startup folder and then in the fixed common Startup path; every failure is swallowed.
        /// </summary>
        public void DeleteStartupFolderShortcuts(string targetExeName)
        {
            try
            {
                if (File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.Startup).Trim()
                    + @"\" + targetExeName))
                {
                    File.Delete(Environment.GetFolderPath(Environment.SpecialFolder.Startup).Trim()
                        + @"\" + targetExeName);
                }
                else
                {
                    // The common folder is checked only when the per-user folder has no such file,
                    // so a name present in both loses only the per-user copy on one call.
                    if (File.Exists(@"C:\ProgramData\Microsoft\Windows\Start Menu\Programs\Startup\" + targetExeName))
                    {
                        File.Delete(@"C:\ProgramData\Microsoft\Windows\Start Menu\Programs\Startup\" + targetExeName);
                    }
                }
            }
            catch { }
        }

        /// <summary>
        /// For each selected row, deletes every registry value with that name from all four Run and
        /// RunOnce keys and any Startup-folder file with that name, then updates the use counter
        /// and reloads the list.
        /// </summary>
        public void RemoveStartUp()
        {
            RegistryKey machineRun = Registry.LocalMachine.OpenSubKey(runKey);
            RegistryKey machineRunOnce;
            RegistryKey userRunOnce;
            RegistryKey userRun = Registry.CurrentUser.OpenSubKey(runKey);
            machineRun.Close();
            userRun.Close();

            // With no selection nothing is deleted and the use counter stays the same.
            if (listViewProgs1.SelectedItems.Count > 0)
            {
                for (int i = 0; i < listViewProgs1.SelectedItems.Count; i++)
                {
                    // Row[1] depends on the column order set in the constructor.
                    DataRowView dr = (DataRowView)listViewProgs1.SelectedItems[i];
                    // A registry entry and a Startup-folder shortcut share this one lookup, so a
                    // shortcut row's name (ending in .lnk) only matches a file, and a registry
                    // row's name only matches a value.
                    selectedName = dr.Row[1].ToString();
                    // The keys are reopened writable for each selected item because each loop
                    // below closes its key.
                    machineRun = Registry.LocalMachine.OpenSubKey(runKey, true);
                    machineRunOnce = Registry.LocalMachine.OpenSubKey(runOnceKey, true);
                    userRun = Registry.CurrentUser.OpenSubKey(runKey, true);
                    userRunOnce = Registry.CurrentUser.OpenSubKey(runOnceKey, true);
                    string[] names = machineRun.GetValueNames();
                    for (int j = 0; j < names.Length; j++)
                    {
                        string name = names[j];
                        // The match is exact and case-sensitive, compared with each value name in
                        // the key.
                        if (name == selectedName)
                        {
                            // Subkeys of the same name are also removed if present; the try blocks
                            // ignore the errors thrown when no such subkey exists.
                            machineRun.DeleteValue(selectedName);
                            try
                            {
                                machineRun.DeleteSubKeyTree(selectedName);
                            }
                            catch { }
                            try
                            {
                                machineRun.DeleteSubKey(selectedName);
                            }
                            catch { }
                        }
                    }
                    machineRun.Close();
                    names = userRun.GetValueNames();
                    for (int j = 0; j < names.Length; j++)
                    {
                        string name = names[j];
                        if (name == selectedName)
                        {
                            userRun.DeleteValue(selectedName);
                            try
                            {
                                userRun.DeleteSubKeyTree(selectedName);
                            }
                            catch { }
                            try
                            {
                                userRun.DeleteSubKey(selectedName);
                            }
                            catch { }
                        }
                    }
                    userRun.Close();


                    names = machineRunOnce.GetValueNames();
                    for (int j = 0; j < names.Length; j++)
                    {
                        string name = names[j];
                        if (name == selectedName)
                        {
                            machineRunOnce.DeleteValue(selectedName);
                            try
                            {
                                machineRunOnce.DeleteSubKeyTree(selectedName);
                            }
                            catch { }
                            try
                            {
                                machineRunOnce.DeleteSubKey(selectedName);
                            }
                            catch { }
                        }
                    }
                    machineRunOnce.Close();

                    names = userRunOnce.GetValueNames();
                    for (int j = 0; j < names.Length; j++)
                    {
                        string name = names[j];
                        if (name == selectedName)
                        {
                            userRunOnce.DeleteValue(selectedName);
                            try
                            {
                                userRunOnce.DeleteSubKeyTree(selectedName);
                            }
                            catch { }
                            try
                            {
                                userRunOnce.DeleteSubKey(selectedName);
                            }
                            catch { }
                        }
                    }
                    userRunOnce.Close();
                    try
                    {
                        // The list is reloaded only after the loop, so SelectedItems does not
                        // change while it is being walked.
                        DeleteStartupFolderShortcuts(selectedName);
                    }
                    catch { }




                }
                // Uses comes from the copy read by Remove_click, so each call with a selection
                // adds one; for example, Uses 1 is written back as 2.
                us = Convert.ToInt32(act.Tables[0].Rows[0]["Uses"].ToString());
                XmlDocument doc = new XmlDocument();
                doc.XmlResolver = null;
                doc.Load(fileact);
                // Every Code element under the Record root gets the same new count.
                XmlNodeList elemList = doc.SelectNodes("Record/Code");
                foreach (XmlElement node in elemList)
                {
                    node.SelectSingleNode("Uses").InnerText = (us + 1).ToString();
                }
                doc.Save(fileact);
                // ReadXml in Remove_click adds rows to this existing table, so clearing it here
                // makes Rows[0] the freshly read record on the next click.
                act.Tables[0].Rows.Clear();
                GetStartup();
                WPFMessageBox.MessageBox.ShowInformation("Startup Item has been removed successfully","",false,MessageBoxOptions.None);
            }
        }

        /// <summary>
        /// Fields shared between Remove_click and RemoveStartUp: the last read use count and the
        /// name of the row being removed.
        /// </summary>
        int us = 0;
        string selectedName = "";
        /// <summary>
        /// Reads the activation record and either removes the selected items or opens the Register
        /// window.
        /// </summary>
        private void Remove_click(object sender, EventArgs e)
        {
            try
            {
                // DTD processing is prohibited and no resolver is set, so the file is read without
                // external entities.
                using (XmlReader reader = XmlReader.Create(fileact, new XmlReaderSettings { DtdProcessing = DtdProcessing.Prohibit, XmlResolver = null }))
                    act.ReadXml(reader);
                // An activated record needs a non-empty ActivationCode and IsUsed equal to "1";
                // any other record goes straight to the use-count check.
                if (act.Tables[0].Rows[0]["ActivationCode"].ToString() != "" && act.Tables[0].Rows[0]["IsUsed"].ToString() == "1")
                {
                    // An activation less than one year old allows removal with no limit; for
                    // example, a Date eleven months back passes, while one thirteen months back
                    // falls through to the use count.
                    if (Convert.ToDateTime(act.Tables[0].Rows[0]["Date"].ToString()).AddYears(1) >= DateTime.Now)
                    {
                        RemoveStartUp();
                    }
                    else
                    {
                        // Fewer than two recorded uses allow removal, so counts 0 and 1 work and,
                        // after two removals with a selection, Uses reaches 2 and Register opens
                        // instead.
                        if (Convert.ToInt32(act.Tables[0].Rows[0]["Uses"].ToString()) < 2)
                        {
                            RemoveStartUp();
                        }
                        else
                        {
                            Register test = new Register();
                            test.Show();
                        }
                    }
                }
                else
                {
                    if (Convert.ToInt32(act.Tables[0].Rows[0]["Uses"].ToString()) < 2)
                    {
                        RemoveStartUp();
                    }
                    else
                    {
                        Register test = new Register();
                        test.Owner = this;
                        test.Show();
                    }
                }
            }
            catch (Exception ex)
            {
                // A missing file, a missing column, an unparsable Date or Uses, or any error
                // raised while removing is shown to the user as its message text.
                WPFMessageBox.MessageBox.ShowInformation(ex.Message,"",false,MessageBoxOptions.None);
            }
        }
    }
}
