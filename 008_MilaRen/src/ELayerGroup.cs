/*
 * Holds one layer group text and accepts a new value only when IsvalidateLgText approves it.
 */
using System;
using System.Runtime.InteropServices;
using System.Xml.Serialization;


namespace MilaRen
{
    public partial class ELayerGroup : ILayerGroup, IDisposable
    {
        private string m_slg = null;
        public ELayerGroup(string slg)
        {
            // invalidate runs before m_slg is set, so it checks the field while it is still null,
            // not the incoming slg.
            if (invalidate())
            {
                m_slg = slg;
            }
        }
        public ELayerGroup()
        {

        }

        private void Cleanup()
        {
        }



        virtual public string Text
        {
            get
            {
                return m_slg;
            }
            set
            {
                // A rejected value is dropped with no message, and the previous text, possibly
                // null, is kept.
                if (IsvalidateLgText(value))
                {
                    m_slg = value;
                }
            }
        }
        [return: MarshalAs(UnmanagedType.U1)]
        private bool invalidate()
        {
            bool bValidated = true;
            if (  String.Empty == null && IsvalidateLgText(m_slg) == false)
            {
                // The message includes the current text, which may be null.
                Gf.DisplayPIErrMsg("BAD_LAYER_GROUP : " + m_slg);
                bValidated = false;
            }
            System.GC.KeepAlive(this);
            return bValidated;
        }

        protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {
            // Cleanup is called only on explicit disposal, and it does nothing.
            if (disposing)
            {
                Cleanup();
            }
        }
        public void Dispose()
        {
            Dispose(true);
            System.GC.SuppressFinalize(this);
            System.GC.KeepAlive(this);
        }
    }
}
