using System.Windows;

namespace Startupmanager
{
    /// <summary>
    /// Tells how the main window's buttons are used.
    /// </summary>
    public partial class UserGuide : Window
    {
        public UserGuide()
        {
            InitializeComponent();
            guide.Text = Properties.Resources.smRun + ": the programs that start when you log in, from the Run keys and the Startup folders.\n\n"
                + "Search: type the start of a program's name.\n"
                + "Click a column header to sort by it; click it again to reverse.\n\n"
                + "Add New: give a name and a program, for the current user or for all users.\n"
                + "Refresh: read the list again.\n"
                + Properties.Resources.smRemove + ": select programs and click it to stop them starting.\n\n"
                + "Drag the window anywhere; _ minimizes it and X closes it.";
        }
    }
}
