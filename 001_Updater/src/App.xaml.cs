/*
 * Creates the update window and, when exactly one command-line argument is given, passes it on as
 * the server address for the download URL before showing the window.
 */
using System.Windows;

namespace Updater
{
    /// <summary>
    /// App.xaml 的互动逻辑
    /// </summary>
    public partial class App : Application
    {
        private void Application_Startup(object sender, StartupEventArgs e)
        {
            MainWindow window = new MainWindow();

            //只有一个参数时,该参数为服务器地址.
            if (e.Args.Length == 1)
            {
                window.m_strSrvCode = e.Args[0];
            }

            window.Show();
        }
    }
}
