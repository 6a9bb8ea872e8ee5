using System;
using System.Windows;
using System.Xml;

namespace Startupmanager
{
    /// <summary>
    /// Takes an activation code. A code the activation server accepts is kept in Popup_sys.xml
    /// with IsUsed 1 and today's Date, which Remove_click reads as an activation for a year.
    /// </summary>
    public partial class Register : Window
    {
        public Register()
        {
            InitializeComponent();
        }

        private void activate_Click(object sender, RoutedEventArgs e)
        {
            if (!LicenceServer.Activation.Activate(code.Text.Trim()))
            {
                WPFMessageBox.MessageBox.ShowInformation("The activation code is not valid.", Title, false, MessageBoxOptions.None);
                return;
            }
            string fileact = AppDomain.CurrentDomain.BaseDirectory + "Popup_sys.xml";
            XmlDocument doc = new XmlDocument();
            doc.XmlResolver = null;
            doc.Load(fileact);
            foreach (XmlElement node in doc.SelectNodes("Record/Code"))
            {
                node.SelectSingleNode("ActivationCode").InnerText = code.Text.Trim();
                node.SelectSingleNode("IsUsed").InnerText = "1";
                node.SelectSingleNode("Date").InnerText = DateTime.Now.ToString("yyyy-MM-dd");
            }
            doc.Save(fileact);
            Close();
        }
    }
}
