/*
 * Starts the launcher's WinForms window on an STA thread, enabling visual styles before any
 * control exists.
 */
using System;
using System.Windows.Forms;

namespace OptionBytesGUILauncher
{
    static class Program
    {
        // アプリケーションのメイン エントリ ポイント
        [STAThread]
        static void Main()
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            Application.Run(new Launcher());
        }
    }
}
