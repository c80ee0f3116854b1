using WeldeNor;
using System;
using System.Threading;
using System.Threading.Tasks;
using System.Windows;
using System.Windows.Interop;
using System.Windows.Media;
using System.Windows.Controls;
using System.Windows.Forms;
using System.Drawing;
using System.IO;
using System.Reflection;
using System.Windows.Threading;

namespace WeldeNorHelper

{
    public static class WindowExtensions
    {
        public static System.Windows.Interop.IWin32Window GetWin32Window(this Window parent)
        {
            return new Wpf32Window(parent);
            
        }
    }

    public static class WPFUtility
    {
        public static WindowInteropHelper SetWindowParentAsGC(Window  win)
        {
            WindowInteropHelper helper =  new WindowInteropHelper(win);
            // The native handle of the application main window becomes the owner, so this window
            // stays above it.
            helper.Owner = Gf.GetAppMainWinHwnd(); ;//设置主窗体
            // Creates the handle now so the owner takes effect before the window is shown.
            helper.EnsureHandle();
            return helper;
        }

        /// <summary>
        /// Completes once the window is shown, not when the work is done; failures while building
        /// it reach the caller as a faulted task.
        /// </summary>
        public static Task ShowWindowProgressBar(Window owner,string Title, string InitialMessage, Action<WindowProgressBar> AutoExe,Action<WindowProgressBar> CompleteAction,double min =0, double max=100)
        {

            var tcs = new TaskCompletionSource<object>();
            var thread = new Thread(
                () =>
                {
                    try
                    {
                        // let WPF know that we belong to the current thread
                        SynchronizationContext.SetSynchronizationContext(
                            new DispatcherSynchronizationContext(Dispatcher.CurrentDispatcher));

                        // create some window with a progress bar

                        var window = new WindowProgressBar(owner, InitialMessage, min, max)
                        {
                            WindowTitle = Title,
                            AutoExecute = AutoExe,
                            CompleteAction = CompleteAction
                            
                        };

                        // Shuts down the dispatcher loop of this thread when the window closes,
                        // which lets the thread end.
                        window.Closed += (s, e) => Dispatcher.CurrentDispatcher.BeginInvokeShutdown(DispatcherPriority.Background);
                        window.Show();
                        tcs.SetResult(null); // the window is created, let the caller continue
                        // Blocks until the dispatcher shuts down; an exception after SetResult
                        // is not reported through the task, since the task is already complete.
                        Dispatcher.Run();
                    }
                    catch (Exception ex)
                    {
                        tcs.TrySetException(ex);
                    }
                });

            // WPF windows require an STA thread.
            thread.SetApartmentState(ApartmentState.STA);
            // A background thread does not keep the process alive if the host exits while the
            // window is open.
            thread.IsBackground = true;
            thread.Start();

            return tcs.Task; // return a task that represents the initialization of the window

        }

        public static string GetAssemblyPath()
        {
            // Resolves WeldeNorWPF.dll next to the executing assembly rather than from the working
            // directory.
            return Path.Combine(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location),@"WeldeNorWPF.dll");
        }

        public static System.Windows.Point GetMouseScreenPosition()
        {
            System.Drawing.Point ptMouse = System.Windows.Forms.Control.MousePosition;
            return new System.Windows.Point(ptMouse.X, ptMouse.Y);

        }

        public static void OpenLayerSwitcherToolWindow()
        {
            // 调用 FloatWin
            string assemblyFile = WPFUtility.GetAssemblyPath();
            if (File.Exists(assemblyFile))
            {
                // The type name is passed as a string, so renaming or moving the class breaks this
                // call without a compile error.
                string classPath = "WeldeNorHelper." + "Winforms." + "FormLayerSwitcher";
                Gf.ShowFloatDialog(assemblyFile, classPath, "Layer Switcher", "", 2);

            }
            else
                System.Windows.MessageBox.Show("Dll does not exists!");
            
            return;

        }

    }



}
