using System.Windows;

namespace OptionBytesGUI
{
    /// <summary>
    /// The start: keeps the XML path from the first argument, then StartupUri opens MainWindow.
    /// </summary>
    public partial class App : Application
    {
        //起動引数のXMLパス（引数なしはnull）
        public static string xmlFilePath;

        private void Application_Startup(object sender, StartupEventArgs e)
        {
            xmlFilePath = (e.Args.Length > 0) ? e.Args[0] : null;
        }
    }
}
