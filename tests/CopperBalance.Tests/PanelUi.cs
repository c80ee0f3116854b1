using System;
using System.Linq;
using System.Windows.Forms;

namespace CopperBalance.Tests
{
    /// <summary>
    /// Drives the panel forms by their controls: a timer on the thread that shows them runs the
    /// steps in turn (a step waits until its form is open). A step that throws, or a run past 30 s,
    /// closes every open form, and the run then throws, so no test waits on a user.
    /// </summary>
    static class PanelUi
    {
        public static void Run(Action show, params Func<bool>[] steps)
        {
            int i = 0;
            Exception failure = null;
            DateTime deadline = DateTime.Now.AddSeconds(30);
            var timer = new Timer { Interval = 100 };
            timer.Tick += (s, e) =>
            {
                try
                {
                    if (failure == null && i < steps.Length && DateTime.Now <= deadline)
                    {
                        if (steps[i]())
                            i++;
                        return;
                    }
                }
                catch (Exception ex)
                {
                    failure = ex;
                }
                if (failure != null || DateTime.Now > deadline)
                    foreach (Form f in Application.OpenForms.Cast<Form>().ToArray())
                        f.Close();
            };
            timer.Start();
            try { show(); }
            finally { timer.Dispose(); }
            if (failure != null)
                throw new Exception("A step failed: " + failure.Message, failure);
            if (i < steps.Length)
                throw new TimeoutException("step " + (i + 1) + " did not run within 30 s; every open form was closed.");
        }

        /// <summary>Shows a modeless form's loop until it closes (a plug-in's Optimize leaves its form open).</summary>
        public static void Loop(string title)
        {
            Form f = Open(title);
            if (f != null)
                Application.Run(new ApplicationContext(f));
        }

        public static Form Open(string title)
        {
            return Application.OpenForms.Cast<Form>().LastOrDefault(f => f.Visible && f.Text == title);
        }

        public static bool OnForm(string title, Action<Form> act)
        {
            Form f = Open(title);
            if (f == null)
                return false;
            act(f);
            return true;
        }

        /// <summary>A form's component by its field name (tool strip items are no controls).</summary>
        public static T Field<T>(Form form, string name)
        {
            return (T)form.GetType().GetField(name, System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).GetValue(form);
        }

        public static T Get<T>(Control form, string name) where T : Control
        {
            return (T)form.Controls.Find(name, true).Single();
        }
    }
}
