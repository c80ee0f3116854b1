/*
 * Presents a raw native window-handle pointer as a Windows Forms IWin32Window whose Handle is the
 * pointer value, so it can be passed wherever Forms APIs take an owner window.
 */
using System;
using Microsoft.VisualC.MFC;
using System.Windows.Forms;

namespace Microsoft.VisualC.MFC
{
    public class CWin32Window : System.Windows.Forms.IWin32Window
    {

        unsafe private WindowHandle* m_hWnd = null;


        public unsafe CWin32Window(WindowHandle* hWnd)
            {
            m_hWnd = hWnd;
        }

        public virtual unsafe IntPtr Handle
        {

            get
            {
                var RES = (IntPtr)m_hWnd;
                GC.KeepAlive(this);
                return RES;
            }

        }
    }
}
