using System;
using System.Linq;
using System.Windows.Forms;

namespace CADXYForm.Tests
{
    /// <summary>Drives modal dialogs by their controls from a timer on the thread that shows them.</summary>
    static class Ui
    {
        /// <summary>
        /// Runs modal() while a timer runs the steps in turn; a step returning false is tried again
        /// on the next tick. After 20 s every open form is closed, so no test waits on a user.
        /// </summary>
        public static T Run<T>(Func<T> modal, params Func<bool>[] steps)
        {
            int i = 0;
            DateTime deadline = DateTime.Now.AddSeconds(20);
            Timer timer = new Timer { Interval = 100 };
            timer.Tick += (s, e) =>
            {
                if (i < steps.Length && steps[i]())
                    i++;
                else if (DateTime.Now > deadline)
                    foreach (Form f in Application.OpenForms.Cast<Form>().ToArray())
                        f.Close();
            };
            timer.Start();
            try { return modal(); }
            finally { timer.Dispose(); }
        }

        public static Form Open(string titleStart)
        {
            return Application.OpenForms.Cast<Form>().LastOrDefault(f => f.Visible && f.Text.StartsWith(titleStart));
        }

        public static T Get<T>(Control form, string name) where T : Control
        {
            return (T)form.Controls.Find(name, true).Single();
        }

        /// <summary>Types the path into Mono's open-file dialog and presses Open.</summary>
        public static bool PickFile(string path)
        {
            Form f = Open("Open CAD-XY File");
            if (f == null)
                return false;
            Label label = f.Controls.OfType<Label>().First(l => l.Text == "File name:");
            f.Controls.OfType<ComboBox>().Where(c => c.GetType() == typeof(ComboBox))
                .OrderBy(c => Math.Abs(c.Top - label.Top)).First().Text = path;
            f.Controls.OfType<Button>().First(b => b.Text == "Open").PerformClick();
            return true;
        }

        /// <summary>Runs act on the CAD-XY form once it shows its placements.</summary>
        public static bool OnForm(string titleStart, Action<Form> act)
        {
            Form f = Open(titleStart);
            if (f == null || Get<Label>(f, "lbCount").Text.StartsWith("0 "))
                return false;
            act(f);
            return true;
        }
    }
}
