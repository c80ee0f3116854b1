using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;

namespace CADXYForm.Tests
{
    /// <summary>
    /// Drives modal dialogs by their controls from a timer on the thread that shows them. Each step
    /// runs on the newest visible form whose title starts with its title, once its ready check
    /// passes. A step is posted to the form's queue, not run inside the tick: Mono's timer doesn't
    /// tick while its handler is busy, so a step that opened a message box inside the tick would
    /// stop the deadline below. A step that throws ends the run with its exception. After 20 s
    /// every open form is closed, the open-file dialog too, and the run throws, so no test waits
    /// on a user.
    /// </summary>
    static class Ui
    {
        public const string OpenFileTitle = "Open CAD-XY File";

        public sealed class Step
        {
            public string Title;
            public Func<Form, bool> Ready;
            public Action<Form> Act;
            public override string ToString() => "the step on \"" + Title + "\"";
        }

        public static Step On(string titleStart, Action<Form> act, Func<Form, bool> ready = null) =>
            new Step { Title = titleStart, Act = act, Ready = ready ?? (f => true) };

        /// <summary>Types the full path into Mono's open-file dialog and presses Open.</summary>
        public static Step PickFile(string path) => On(OpenFileTitle, f =>
        {
            Label label = f.Controls.OfType<Label>().First(l => l.Text == "File name:");
            f.Controls.OfType<ComboBox>().Where(c => c.GetType() == typeof(ComboBox))
                .OrderBy(c => Math.Abs(c.Top - label.Top)).First().Text = path;
            f.Controls.OfType<Button>().First(b => b.Text == "Open").PerformClick();
        });

        /// <summary>Runs act on the CAD-XY form once it shows its placements.</summary>
        public static Step OnPreview(string titleStart, Action<Form> act) =>
            On(titleStart, act, f => !Get<Label>(f, "lbCount").Text.StartsWith("0 "));

        public static T Run<T>(Func<T> modal, params Step[] steps)
        {
            var queue = new Queue<Step>(steps);
            int done = 0;
            Exception failure = null;
            bool timedOut = false;
            DateTime deadline = DateTime.Now.AddSeconds(20);
            Timer timer = new Timer { Interval = 100 };
            timer.Tick += (s, e) =>
            {
                if (DateTime.Now > deadline)
                    timedOut = true;
                if (timedOut || failure != null)
                {
                    foreach (Form open in Application.OpenForms.Cast<Form>().Reverse().ToArray())
                        open.Close();
                    return;
                }
                if (queue.Count == 0)
                    return;
                Step step = queue.Peek();
                Form f = Open(step.Title);
                try
                {
                    if (f == null || !step.Ready(f))
                        return;
                }
                catch (Exception ex)
                {
                    failure = ex;
                    return;
                }
                queue.Dequeue();
                f.BeginInvoke(new Action(() =>
                {
                    try { step.Act(f); done++; }
                    catch (Exception ex) { if (failure == null) failure = ex; }
                }));
            };
            string emptyFolder = Path.Combine(Path.GetTempPath(), "CADXYForm.Tests-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(emptyFolder);
            Action restoreFolder = FileDialogsOpenIn(emptyFolder);
            try
            {
                timer.Start();
                T result = modal();
                if (failure != null)
                    throw new Exception("A step failed: " + failure.Message, failure);
                if (done < steps.Length)
                    throw new TimeoutException(steps[done] + " did not run" + (timedOut ? " within 20 s; every open form was closed." : "."));
                return result;
            }
            finally
            {
                timer.Dispose();
                restoreFolder();
                try { Directory.Delete(emptyFolder, true); } catch (IOException) { }
            }
        }

        /// <summary>
        /// Mono's file dialog opens in the folder it showed last (FileDialog/LastFolder in
        /// ~/.mono/mwf_config, kept across runs and shared with every program and test suite) and
        /// makes thumbnails of the images there on a thread that holds a lock while it waits for
        /// the UI thread to draw each one (MWFFileView.ThumbnailCreator). Open, Cancel and Close
        /// take that lock on the UI thread, so closing the dialog while a thumbnail waits deadlocks
        /// the test for good. Points the dialog at folder, which must hold no images, until the
        /// returned action puts back the dialog's settings as they were (the dialog rewrites them
        /// when it closes). Does nothing off Mono.
        /// </summary>
        static Action FileDialogsOpenIn(string folder)
        {
            const BindingFlags Static = BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Static;
            const string Section = "FileDialog";
            string[] names = { "LastFolder", "FileNames", "Width", "Height", "X", "Y" };
            Type config = typeof(Form).Assembly.GetType("System.Windows.Forms.MWFConfig");
            MethodInfo get = config?.GetMethod("GetValue", Static, null, new[] { typeof(string), typeof(string) }, null);
            MethodInfo set = config?.GetMethod("SetValue", Static, null, new[] { typeof(string), typeof(string), typeof(object) }, null);
            MethodInfo remove = config?.GetMethod("RemoveClassValue", Static, null, new[] { typeof(string), typeof(string) }, null);
            if (get == null || set == null || remove == null)
                return () => { };
            object[] previous = names.Select(n => get.Invoke(null, new object[] { Section, n })).ToArray();
            set.Invoke(null, new object[] { Section, "LastFolder", folder });
            return () =>
            {
                for (int i = 0; i < names.Length; i++)
                    if (previous[i] == null)
                        remove.Invoke(null, new object[] { Section, names[i] });
                    else
                        set.Invoke(null, new object[] { Section, names[i], previous[i] });
            };
        }

        public static Form Open(string titleStart)
        {
            return Application.OpenForms.Cast<Form>().LastOrDefault(f => f.Visible && f.Text.StartsWith(titleStart));
        }

        public static T Get<T>(Control form, string name) where T : Control
        {
            return (T)form.Controls.Find(name, true).Single();
        }
    }
}
