// Stand-in for the WPFMessageBox library, which no registry here serves: shows WPF's own message
// box with the information icon.
using System.Windows;

namespace WPFMessageBox
{
    public static class MessageBox
    {
        public static MessageBoxResult ShowInformation(string message, string title, bool showCancel, MessageBoxOptions options)
        {
            return System.Windows.MessageBox.Show(message, title, showCancel ? MessageBoxButton.OKCancel : MessageBoxButton.OK,
                MessageBoxImage.Information, MessageBoxResult.OK, options);
        }
    }
}
