using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;

namespace ObdeMex.Tests
{
    /// <summary>
    /// Drives modal forms by their controls from a timer on the thread that shows them. Each step
    /// runs once a visible form of the named type has been open for `wait` ticks (the newest such
    /// form). A step is posted to the form's queue, not run inside the tick (Mono's timer doesn't
    /// tick while its handler is busy), so a step that opens another modal box blocks there while
    /// the next tick runs the next step against that box. After 20 s every open form is closed,
    /// so a test fails instead of waiting.
    /// </summary>
    static class Ui
    {
        public static (string form, Action<Form> act, int wait) On(string form, Action<Form> act, int wait = 1) => (form, act, wait);

        /// <summary>Answers Mono's file dialog once it has settled (its thumbnail thread has done).</summary>
        public static (string form, Action<Form> act, int wait) OnFileDialog(string path) => On("DialogForm", d => d.Choose(path), 10);

        public static T Run<T>(Func<T> modal, params (string form, Action<Form> act, int wait)[] steps)
        {
            var queue = new Queue<(string form, Action<Form> act, int wait)>(steps);
            DateTime deadline = DateTime.Now.AddSeconds(20);
            int seen = 0;
            var timer = new Timer { Interval = 100 };
            timer.Tick += (s, e) =>
            {
                if (DateTime.Now > deadline)
                {
                    foreach (Form open in Application.OpenForms.Cast<Form>().Reverse().ToList()) open.Close();
                    return;
                }
                if (queue.Count == 0) return;
                var step = queue.Peek();
                Form f = Application.OpenForms.Cast<Form>().LastOrDefault(x => x.GetType().Name == step.form && x.Visible);
                if (f == null || ++seen < step.wait) return;
                seen = 0;
                queue.Dequeue();
                f.BeginInvoke(step.act, f);
            };
            timer.Start();
            try { return modal(); }
            finally { timer.Dispose(); }
        }

        public static T Get<T>(this Form f, string name) where T : Control => (T)f.Controls.Find(name, true)[0];

        public static void Press(this Form f, string name) => f.Get<Button>(name).PerformClick();

        /// <summary>The text of a message box (Mono's MessageBoxForm).</summary>
        public static string MessageText(this Form box) =>
            (string)box.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(box);

        /// <summary>Answers an open or save file dialog (Mono's DialogForm) with a full path.</summary>
        public static void Choose(this Form dialog, string path)
        {
            var all = new List<Control>();
            void Walk(Control c) { foreach (Control x in c.Controls) { all.Add(x); Walk(x); } }
            Walk(dialog);
            all.OfType<ComboBox>().First(c => c.DropDownStyle == ComboBoxStyle.DropDown).Text = path;
            all.OfType<Button>().First(b => b.Text == "Save" || b.Text == "Open").PerformClick();
        }

        /// <summary>Fills the form's grid with range/value rows, replacing what it loaded.</summary>
        public static void Rows(this Form f, string grid, params string[] cells)
        {
            var g = f.Get<DataGridView>(grid);
            g.Rows.Clear();
            for (int i = 0; i + 1 < cells.Length; i += 2) g.Rows.Add(cells[i], cells[i + 1]);
        }
    }
}
