using System;
using System.Windows;
using System.Windows.Interop;

namespace WeldeNorHelper
{
    /// <summary>A WPF window as a Win32 owner (its handle).</summary>
    public class Wpf32Window : IWin32Window, System.Windows.Forms.IWin32Window
    {
        public Wpf32Window(Window window)
        {
            Handle = new WindowInteropHelper(window).Handle;
        }

        public IntPtr Handle { get; private set; }
    }
}
