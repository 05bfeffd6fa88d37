using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using TestCommon;
using Xunit;

namespace OptionBytesGUILauncher.Tests
{
    public class LauncherTests
    {
        private const string hostTitle = "I.S.P-300 Series Host Program [";

        // The rows of Resources/CpuXml.csv, which the launcher embeds: CPU name, XML file name.
        private static readonly string[][] rows = File.ReadAllLines(
            Path.Combine(Path.GetDirectoryName(typeof(LauncherTests).Assembly.Location), "CpuXml.csv"))
            .Select(line => line.Split(',')).ToArray();

        private static T Find<T>(Form form, string name) where T : Control
        {
            return (T)form.Controls.Find(name, true)[0];
        }

        // Opens the launcher as the program does, runs test on it and closes it; returns the
        // texts of the dialogs that test made it show.
        private static System.Collections.Generic.List<string> WithLauncher(Action<Launcher, ComboBox> test)
        {
            Launcher launcher = null;
            UiThread.Run(() => { launcher = new Launcher(); launcher.Show(); });
            try
            {
                return UiThread.AnswerDialogs(() => test(launcher, Find<ComboBox>(launcher, "ComboBoxCPU")), f => DialogResult.OK);
            }
            finally
            {
                UiThread.Run(() => launcher.Close());
            }
        }

        private static void Click(Launcher launcher, string button)
        {
            Find<Button>(launcher, button).PerformClick();
        }

        // L1: the combo box lists the CPUs of the embedded CSV, and each maps to its XML file.
        [Fact]
        public void Start_ListsCpusOfEmbeddedCsv()
        {
            WithLauncher((launcher, combo) =>
                Assert.Equal(rows.Select(r => r[0]), combo.Items.Cast<string>()));
            var csv = new CsvCtrl("OptionBytesGUILauncher.Resources.CpuXml.csv");
            csv.Read();
            Assert.All(rows, r => Assert.Equal(r[1], csv.GetXmlName(r[0])));
        }

        // L2: each typed key leaves only the CPUs containing the text; no match leaves none.
        [Fact]
        public void Typing_FiltersList()
        {
            var onKeyUp = typeof(Control).GetMethod("OnKeyUp", BindingFlags.NonPublic | BindingFlags.Instance);
            WithLauncher((launcher, combo) =>
            {
                var typed = rows[rows.Length - 1][0].Substring(5, 3);
                combo.Text = typed;
                onKeyUp.Invoke(combo, new object[] { new KeyEventArgs(Keys.A) });
                Assert.Equal(rows.Select(r => r[0]).Where(n => n.Contains(typed)), combo.Items.Cast<string>());
                Assert.True(combo.Items.Count < rows.Length);
                Assert.Equal(typed, combo.Text);

                combo.Text = "no such cpu";
                onKeyUp.Invoke(combo, new object[] { new KeyEventArgs(Keys.U) });
                Assert.Empty(combo.Items);
            });
        }

        // L3: Get CPU takes the CPU from the host program's window title; a CPU not listed is
        // refused with the message.
        [Fact]
        public void GetCpu_TakesCpuFromHostWindow()
        {
            var cpu = rows[rows.Length - 1][0];
            Form host = null;
            UiThread.Run(() => { host = new Form { Text = hostTitle + cpu + "]" }; host.Show(); });
            try
            {
                string[] taken = new string[1];
                var dialogs = WithLauncher((launcher, combo) =>
                {
                    Click(launcher, "GetCpuNameButton");
                    taken[0] = combo.Text;
                    host.Text = hostTitle + "R5F100LE]";
                    Application.DoEvents();
                    Click(launcher, "GetCpuNameButton");
                });
                Assert.Equal(cpu, taken[0]);
                Assert.Equal(new[] { "OptionBytesLauncher | 未対応CPU名が指定されました。 | OK" }, dialogs);
            }
            finally
            {
                UiThread.Run(() => host.Close());
            }
        }

        // L3: with no host program running, the "not found" message.
        [Fact]
        public void GetCpu_NoHost_ShowsNotFound()
        {
            var dialogs = WithLauncher((launcher, combo) =>
            {
                Click(launcher, "GetCpuNameButton");
                Assert.Equal("", combo.Text);
            });
            Assert.StartsWith("OptionBytesLauncher | CPU名が見つかりませんでした。", Assert.Single(dialogs));
        }

        // L4: Open with a CPU that is not listed gives the message and starts nothing.
        [Fact]
        public void Open_UnknownCpu_ShowsMessage()
        {
            var dialogs = WithLauncher((launcher, combo) =>
            {
                combo.Text = "R5F100LE";
                Click(launcher, "ButtonOpen");
                Assert.False(launcher.IsDisposed);
            });
            Assert.Equal(new[] { "OptionBytesLauncher | 未対応CPU名が指定されました。 | OK" }, dialogs);
        }

        // L4: Open when OptionBytesGUIxml\OptionBytesGUI.exe is not there: the message, and the
        // launcher closes.
        [Fact]
        public void Open_GuiMissing_ShowsMessageAndCloses()
        {
            var dialogs = WithLauncher((launcher, combo) =>
            {
                combo.Text = rows[0][0];
                Click(launcher, "ButtonOpen");
                Assert.True(launcher.IsDisposed);
            });
            Assert.Equal(new[] { "OptionBytesLauncher | GUIが見つかりませんでした。\nOptionBytesGUIxml\\OptionBytesGUI.exe | OK" }, dialogs);
        }
    }
}
