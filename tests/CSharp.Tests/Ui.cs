using System;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace CSharp.Tests
{
    /// <summary>Drives a form as a user would: shows it, pumps its messages, answers its modal dialogs.</summary>
    static class Ui
    {
        public static T Show<T>(Func<T> create) where T : Form
        {
            SynchronizationContext.SetSynchronizationContext(new WindowsFormsSynchronizationContext());
            var form = create();
            form.Show();
            Pump();
            return form;
        }

        public static void Pump(int milliseconds = 100)
        {
            var until = DateTime.Now.AddMilliseconds(milliseconds);
            while (DateTime.Now < until)
            {
                Application.DoEvents();
                Thread.Sleep(5);
            }
        }

        /// <summary>Pumps until the text box holds every part, or fails after a few seconds.</summary>
        public static void WaitFor(TextBox box, params string[] parts)
        {
            var until = DateTime.Now.AddSeconds(5);
            while (DateTime.Now < until && !parts.All(box.Text.Contains))
                Pump(20);
            foreach (var part in parts)
                Assert.Contains(part, box.Text);
        }

        /// <summary>
        /// Runs act while handle deals with the first modal window it opens; returns that window's
        /// message (a message box) or title.
        /// </summary>
        public static string Modal(Action act, Action<Form> handle)
        {
            string seen = null;
            var timer = new System.Windows.Forms.Timer { Interval = 50 };
            timer.Tick += (s, e) =>
            {
                var modal = Application.OpenForms.Cast<Form>().FirstOrDefault(f => f.Modal);
                if (modal == null)
                    return;
                timer.Stop();
                seen = modal.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance)?.GetValue(modal) as string ?? modal.Text;
                handle(modal);
            };
            timer.Start();
            act();
            Pump();
            timer.Dispose();
            return seen;
        }

        public static void Close(Form modal) => modal.Close();

        public static Action<Form> Type(string box, string text) => modal =>
        {
            modal.Controls[box].Text = text;
            modal.AcceptButton.PerformClick();
        };
    }
}
