using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;

namespace OptionBytesGUILauncher.Tests
{
    // C# counterpart of tests/Common/UiThread.vb: runs test code on one thread with a message loop
    // (Mono's Windows Forms keeps windows to the thread that made them) and answers the modal
    // dialogs that the code shows.
    static class UiThread
    {
        private static Control marshal;

        private static void EnsureStarted()
        {
            if (marshal != null) { return; }
            var ready = new ManualResetEvent(false);
            var ui = new Thread(() =>
            {
                var c = new Control();
                c.CreateControl();
                var h = c.Handle;
                marshal = c;
                ready.Set();
                Application.Run();
            });
            ui.IsBackground = true;
            ui.SetApartmentState(ApartmentState.STA);
            ui.Start();
            ready.WaitOne();
        }

        // Runs action on the UI thread and waits for it; its exception is rethrown here.
        public static void Run(Action action)
        {
            EnsureStarted();
            Exception err = null;
            marshal.Invoke(new Action(() => { try { action(); } catch (Exception ex) { err = ex; } }));
            if (err != null) { throw new Exception("on the UI thread: " + err.Message, err); }
        }

        // While action runs, each modal dialog is closed with OK; the dialogs' texts are returned.
        public static List<string> AnswerDialogs(Action action)
        {
            var seen = new List<string>();
            System.Windows.Forms.Timer timer = null;
            Run(() =>
            {
                timer = new System.Windows.Forms.Timer { Interval = 50 };
                var handled = new HashSet<Form>();
                timer.Tick += (s, e) =>
                {
                    foreach (var f in Application.OpenForms.Cast<Form>().ToList())
                    {
                        if (f.Modal && f.Visible && handled.Add(f))
                        {
                            seen.Add(DialogText(f));
                            f.DialogResult = DialogResult.OK;
                        }
                    }
                };
                timer.Start();
            });
            try { Run(action); }
            finally { Run(() => timer.Dispose()); }
            return seen;
        }

        // The title, the message (Mono's message box draws it and keeps it in UIAMessage) and
        // every text of the dialog's controls, joined by " | ".
        private static string DialogText(Form f)
        {
            var parts = new List<string> { f.Text };
            var message = f.GetType().GetProperty("UIAMessage", BindingFlags.NonPublic | BindingFlags.Instance);
            if (message != null) { parts.Add((string)message.GetValue(f)); }
            Action<Control> walk = null;
            walk = c => { foreach (Control child in c.Controls) { if (child.Text != "") { parts.Add(child.Text); } walk(child); } };
            walk(f);
            return string.Join(" | ", parts);
        }
    }
}
