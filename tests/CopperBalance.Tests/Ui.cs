using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;

namespace CopperBalance.Tests
{
    /// <summary>
    /// Drives modal forms from the UI thread: a WinForms timer runs each step once the form it waits
    /// for is open, and after the deadline closes every open form, so a test never waits on a user.
    /// </summary>
    public static class Ui
    {
        /// <summary>A step: the form type it waits for and what it does with that form.</summary>
        public class Step
        {
            public Type FormType;
            public Action<Form> Act;
            /// <summary>When set, the step waits until the form is ready for it.</summary>
            public Func<Form, bool> Ready;
        }

        public static Step On<T>(Action<T> act, Func<T, bool> ready = null) where T : Form
            => new Step { FormType = typeof(T), Act = f => act((T)f), Ready = ready == null ? null : (Func<Form, bool>)(f => ready((T)f)) };

        /// <summary>Runs start (which opens modal forms) while the steps are played; true when every step ran.</summary>
        public static bool Run(Action start, params Step[] steps) => Run(start, 20, steps);

        public static bool Run(Action start, int seconds, params Step[] steps)
        {
            var queue = new Queue<Step>(steps);
            DateTime deadline = DateTime.Now.AddSeconds(seconds);
            var timer = new Timer { Interval = 100 };
            timer.Tick += (s, e) =>
            {
                if (DateTime.Now > deadline)
                {
                    foreach (Form f in Application.OpenForms.Cast<Form>().Reverse().ToList()) f.Close();
                    return;
                }
                if (queue.Count == 0) return;
                Form form = Application.OpenForms.Cast<Form>().LastOrDefault(f => queue.Peek().FormType.IsInstanceOfType(f) && f.Visible);
                if (form == null || queue.Peek().Ready?.Invoke(form) == false) return;
                // Acts from the form's message queue, not inside the tick: Mono fires no timer whose
                // Tick is still running, and a step may open another modal form (whose loop then
                // runs the later steps and the deadline).
                Step step = queue.Dequeue();
                form.BeginInvoke((Action)(() => step.Act(form)));
            };
            timer.Start();
            try { start(); }
            finally { timer.Stop(); timer.Dispose(); }
            return queue.Count == 0;
        }

        /// <summary>Closes the open message box, handing its text to seen.</summary>
        public static Step OnMessage(Action<string> seen) => On<Form>(box =>
        {
            seen((string)box.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(box));
            box.Close();
        }, box => box.GetType().Name == "MessageBoxForm");

        /// <summary>The form's control (field) of that name.</summary>
        public static T Get<T>(Form form, string name) where T : class
            => form.GetType().GetField(name, BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public)?.GetValue(form) as T
               ?? form.Controls.Find(name, true).FirstOrDefault() as T;

        /// <summary>Clicks the form's button of that name.</summary>
        public static void Click(Form form, string name) => Get<Button>(form, name).PerformClick();

        public static void SetText(Form form, string name, string text) => Get<Control>(form, name).Text = text;

        public static void Check(Form form, string name, bool on)
        {
            object c = Get<Control>(form, name);
            if (c is RadioButton rb) rb.Checked = on; else ((CheckBox)c).Checked = on;
        }
    }
}
