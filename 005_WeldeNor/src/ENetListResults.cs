/*
 * Reads net counts from the object returned by Module1.frc, asking the host again on every access
 * because the class holds no state. NNets, NPlaneNets and NActiveNets each make a single host
 * call, and ClearNames passes the same object to Module1.hhq. Nothing native is owned, so Dispose
 * only suppresses finalization.
 */
using System;

namespace WeldeNor
{
    public unsafe class ENetListResults : IDisposable
    {
        #region Constructors
        public ENetListResults()
        {
        }
        #endregion

        #region Public Methods
        public virtual int NNets
        {
            get
            {
                int n = Module1.hhu(Module1.frc());
                System.GC.KeepAlive(this);
                return n;
            }
        }

        public virtual int NPlaneNets
        {
            get
            {
                int n = Module1.hhw(Module1.frc());
                System.GC.KeepAlive(this);
                return n;
            }
        }

        public virtual int NActiveNets
        {
            get
            {
                int n = Module1.hhv(Module1.frc());
                System.GC.KeepAlive(this);
                return n;
            }
        }

        public virtual void ClearNames()
        {
            Module1.hhq(Module1.frc());
        }
        #endregion

        #region Implementation of IDisposable

        protected virtual void Dispose(bool disposing)
        {
        }

        public void Dispose()
        {
            Dispose(true);
            System.GC.SuppressFinalize(this);
        }

        #endregion
    }
}
