// Stand-in for the host editor program (a PCB CAM editor, not rebuilt). It loads a job file into
// the board document, reads the plug-in command list Extensions/Commands.xml through
// PluginBuilder.GetPlugins2 and shows one menu item per command. Command line:
//   Host.exe <job.xml>                                       the editor window with its plug-in menu
//   Host.exe <job.xml> run <cmdid>                           runs one command
//   Host.exe <job.xml> dialog <assembly> <class> [caption]   shows an extension dialog (Gf.ShowFloatDialog)
//   Host.exe <job.xml> call <assembly> <class> <method> [arg ...]      PluginBuilder.InvokeMethod
//   Host.exe <job.xml> callslow <assembly> <class> <method> [arg ...]  PluginBuilder.InvokeMethodSlow
//   Host.exe <job.xml> <command> + <command> + ...           several of the commands above, run in order in this
//                                                            one process (call keeps one object per class between calls)
// <assembly> for call is relative to the folder of WeldeNor.dll (e.g. Extensions\CopperBalance.dll).
// An argument is passed as an int, else a double, else true/false as a bool, else a string; "s:text" passes text as a
// string whatever it looks like (s:1.0); "_" passes null (an out argument) and "a|b|c" an array (of ints when every item
// is one, else of strings, s: taken off); "[a|b|c]" an object array of such arguments. A null value prints as null.
// After run and call it prints what the method returns and every argument (out values), runs on
// while a window the plug-in opened is open, then saves the job file.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using WeldeNor;

namespace HostStandIn
{
    static class Program
    {
        [STAThread]
        static unsafe int Main(string[] args)
        {
            if (args.Length == 0)
            {
                Console.Error.WriteLine("usage: Host.exe <job.xml> [run <cmdid> | call|callslow <assembly> <class> <method> [arg ...]] [+ <command> ...]");
                return 2;
            }
            // The editor's platform always has the user's application-data folders (003 writes there); a fresh account may not.
            foreach (var folder in new[] { Environment.SpecialFolder.ApplicationData, Environment.SpecialFolder.LocalApplicationData })
                Directory.CreateDirectory(Environment.GetFolderPath(folder));
            string job = Path.GetFullPath(args[0]);
            if (File.Exists(job)) Board.Load(job); else Board.Current = new Board { FilePath = job };

            var builder = new PluginBuilder();
            Dictionary<int, IGCPlugin> commands = PluginBuilder.GetPlugins2("Commands.xml");
            var window = new Form { Text = "Host editor - " + Path.GetFileName(job), Width = 800, Height = 600 };
            Editor.MainWindow = window.Handle;

            if (args.Length == 1)
            {
                var menu = new MenuStrip();
                var plugins = new ToolStripMenuItem("Plug-ins");
                foreach (var command in commands)
                {
                    uint id = (uint)command.Key;
                    plugins.DropDownItems.Add(string.IsNullOrEmpty(command.Value.Name) ? command.Value.GetType().Name : command.Value.Name, null, (s, e) => builder.ExecutePlugin(Module1.Getgeager(), id));
                }
                var file = new ToolStripMenuItem("File");
                file.DropDownItems.Add("Save", null, (s, e) => Board.Current.Save(job));
                menu.Items.Add(file);
                menu.Items.Add(plugins);
                window.MainMenuStrip = menu;
                window.Controls.Add(menu);
                Application.Run(window);
                return 0;
            }

            foreach (string[] call in Calls(args))
            {
                args = call;
                if (args[1] == "dialog" && args.Length >= 4)
                {
                    // The editor's extension dialog (Gf.ShowFloatDialog), e.g. 003's rout-tab control.
                    Gf.ShowFloatDialog(Path.Combine(Path.GetDirectoryName(typeof(Gf).Assembly.Location), args[2]), args[3], args.Length > 4 ? args[4] : args[3], "", 0);
                }
                else if (args[1] == "run" && args.Length == 3)
                {
                    Console.WriteLine("returns: " + builder.ExecutePlugin(Module1.Getgeager(), uint.Parse(args[2])));
                }
                else if ((args[1] == "call" || args[1] == "callslow") && args.Length >= 5)
                {
                    object[] values = args.Skip(5).Select(Parse).ToArray();
                    object result = args[1] == "call"
                        ? PluginBuilder.InvokeMethod(args[2], args[3], args[4], values)
                        : PluginBuilder.InvokeMethodSlow(args[2], args[3], args[4], values);
                    Console.WriteLine("returns: " + Show(result));
                    for (int i = 0; i < values.Length; i++)
                        Console.WriteLine("arg " + i + ": " + Show(values[i]));
                }
                else
                {
                    Console.Error.WriteLine("unknown command: " + string.Join(" ", args.Skip(1)));
                    return 2;
                }
                RunWhileFormsOpen(window);
            }
            Board.Current.Save(job);
            return 0;
        }

        /// <summary>A plug-in may leave a modeless window open: the editor runs on until it closes.</summary>
        static void RunWhileFormsOpen(Form window)
        {
            bool Open() => Application.OpenForms.Cast<Form>().Any(f => f != window && f.Visible);
            if (!Open()) return;
            var context = new ApplicationContext();
            var timer = new Timer { Interval = 200 };
            timer.Tick += (s, e) => { if (!Open()) context.ExitThread(); };
            timer.Start();
            Application.Run(context);
            timer.Dispose();
        }

        /// <summary>The commands of the command line: what follows the job, split at each "+", each with the job in front.</summary>
        static IEnumerable<string[]> Calls(string[] args)
        {
            var call = new List<string> { args[0] };
            foreach (string a in args.Skip(1).Append("+"))
                if (a != "+") call.Add(a);
                else { yield return call.ToArray(); call = new List<string> { args[0] }; }
        }

        static object Parse(string s)
        {
            if (s == "_") return null;
            if (s.Length > 1 && s[0] == '[' && s[s.Length - 1] == ']')
                return s.Substring(1, s.Length - 2).Split('|').Select(Parse).ToArray();
            if (s.Contains("|"))
            {
                string[] items = s.Split('|');
                return items.All(i => int.TryParse(i, out _)) ? (object)items.Select(int.Parse).ToArray() : items.Select(i => i.StartsWith("s:") ? i.Substring(2) : i).ToArray();
            }
            if (s.StartsWith("s:")) return s.Substring(2);
            if (int.TryParse(s, NumberStyles.Integer, CultureInfo.InvariantCulture, out int i)) return i;
            if (double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, out double d)) return d;
            if (bool.TryParse(s, out bool b)) return b;
            return s;
        }

        static string Show(object value)
        {
            if (value is System.Collections.IEnumerable list && !(value is string))
                return "[" + string.Join(", ", list.Cast<object>().Select(Show)) + "]";
            return value == null ? "null" : Convert.ToString(value, CultureInfo.InvariantCulture);
        }
    }
}
