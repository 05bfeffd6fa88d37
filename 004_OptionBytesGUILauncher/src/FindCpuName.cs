/*
 * Finds the host program's top-level window by its title prefix and closing bracket, and returns
 * the text between them as the CPU name.
 */
using System;
using System.Runtime.InteropServices;
using System.Text;

namespace OptionBytesGUILauncher
{
    // 起動中のI.S.P-300 Series Host Programのウィンドウタイトル
    // "I.S.P-300 Series Host Program [<CPU名>]" から選択中のCPU名を取得する
    public static class FindCpuName
    {
        private const string titleHead = "I.S.P-300 Series Host Program [";

        private delegate bool EnumWindowsProc(IntPtr hWnd, IntPtr lParam);

        [DllImport("user32.dll")]
        private static extern bool EnumWindows(EnumWindowsProc lpEnumFunc, IntPtr lParam);

        [DllImport("user32.dll", CharSet = CharSet.Auto)]
        private static extern int GetWindowText(IntPtr hWnd, StringBuilder lpString, int nMaxCount);

        // ウィンドウが見つからなければnull
        public static string Get()
        {
            string cpuName = null;
            // EnumWindows calls the lambda synchronously for each top-level window; returning
            // false stops at the first match.
            EnumWindows((hWnd, lParam) =>
            {
                var title = new StringBuilder(256);
                // Titles longer than 255 characters are cut, so their closing bracket is lost and
                // they don't match.
                GetWindowText(hWnd, title, title.Capacity);
                var text = title.ToString();
                if (text.StartsWith(titleHead) && text.EndsWith("]"))
                {
                    // For example, the prefix followed by "X1]" gives "X1".
                    cpuName = text.Substring(titleHead.Length, text.Length - titleHead.Length - 1);
                    return false;
                }
                return true;
            }, IntPtr.Zero);
            return cpuName;
        }
    }
}
