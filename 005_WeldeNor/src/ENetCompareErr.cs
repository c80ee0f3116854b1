/*
 * Wraps a native net-compare error through the raw pointer m_errPtr. The default and copy
 * constructors allocate 80 bytes with Module1.@new and build the error in them, while the internal
 * constructor adopts a pointer handed out by a list. Every getter checks the pointer with
 * invalidate, then reads a field through Module1.hgv, returning a fallback (0, -1 or false) when
 * the pointer is null. Dispose releases the native object and nulls the pointer, so later calls
 * see an invalid object.
 */
using System;

namespace WeldeNor
{
    public unsafe partial class ENetCompareErr : IDisposable
    {
        #region Constructors
        public ENetCompareErr()
        {
            // 80 is the byte size of the native error; the same size goes back to Module1.delete
            // if construction throws.
            PlugInNetCompareError* pMem = (PlugInNetCompareError*)Module1.@new(80ul);
            bool bConstructed = false;
            PlugInNetCompareError* pErr;

            try
            {
                if (pMem != null)
                {
                    pErr = Module1.fop(pMem);
                }
                else
                {
                    // A failed allocation leaves a null pointer, so the object exists but every
                    // member reports it invalid.
                    pErr = null;
                }
                // Set only after fop returns, so the finally frees pMem only when fop threw; on
                // success the memory belongs to m_errPtr.
                bConstructed = true;
            }
            finally
            {
                if (!bConstructed)
                {
                    Module1.delete((void*)pMem, 80ul);
                }
            }

            m_errPtr = pErr;
            GC.KeepAlive(this);
        }

        /// <summary>Wraps an error the host hands out (a list's nth error).</summary>
        internal ENetCompareErr(PlugInNetCompareError* piErr)
        {
            // Stores the pointer as is, with no allocation and no copy.
            m_errPtr = piErr;
        }

        public ENetCompareErr(ENetCompareErr eErr)
        {
            PlugInNetCompareError* pMem = (PlugInNetCompareError*)Module1.@new(80ul);
            // The copy is made by assigning eErr's native error into fresh memory, so the two
            // wrappers do not share a pointer.
            m_errPtr = (pMem != null) ? Module1.PlugInNetCompareError_assigopt(pMem, eErr.m_errPtr) : null;
        }

        #endregion

        #region Public Methods

        public virtual ENetCompareErr Clone
        {
            get
            {
                // A valid error is copied into new native memory, and an invalid one yields a
                // freshly constructed default error, so Clone never returns null.
                return (invalidate() == true) ? new ENetCompareErr(this) : new ENetCompareErr();
            }
        }

        public virtual int ReferenceNetNum
        {
            get
            {
                int n = 0;

                if (invalidate() == true)
                {
                    // Falls back to 0 when the pointer is null.
                    n = Module1.hgl(Module1.hgv(m_errPtr));
                }

                GC.KeepAlive(this);
                return n;
            }
        }

        public virtual int SignalNetNum
        {
            get
            {
                int n = 0;

                if (invalidate() == true)
                {
                    n = Module1.hgm(Module1.hgv(m_errPtr));
                }

                GC.KeepAlive(this);
                return n;
            }
        }

        public virtual GCB_NETCOMPARE_RESULT_TYPE ErrType
        {
            get
            {
                // An invalid error returns -1 cast to GCB_NETCOMPARE_RESULT_TYPE.
                int n = -1;

                if (invalidate() == true)
                {
                    n = (int)Module1.hgk(Module1.hgv(m_errPtr));
                }

                GC.KeepAlive(this);
                return (GCB_NETCOMPARE_RESULT_TYPE)n;
            }
        }

        public virtual GCB_NETCOMPARE_SIDE SignalSide
        {
            get
            {
                int n = -1;

                if (invalidate() == true)
                {
                    n = Module1.hgo(Module1.hgv(m_errPtr));
                }

                GC.KeepAlive(this);
                return (GCB_NETCOMPARE_SIDE)n;
            }
        }

        public virtual bool IsMatchingNet
        {
            get
            {
                bool b = false;

                if (invalidate() == true)
                {
                    // Only a host value of exactly 1 counts as matching; 0, 2 or any other value
                    // reads as false.
                    bool b1 = Module1.hgn(Module1.hgv(m_errPtr)) == 1;
                    b = b1;
                }

                GC.KeepAlive(this);
                return b;
            }
        }

        public virtual EPoint PointXY
        {
            get
            {
                // An invalid error returns this EPoint exactly as new EPoint() made it.
                EPoint p = new EPoint();

                if (invalidate() == true)
                {
                    // Each coordinate goes through Module1.gfq or gfr together with Module1.fox
                    // before being wrapped in an EDistance.
                    p.X = new EDistance(Module1.gfq(Module1.fox(), Module1.hgp(Module1.hgv(m_errPtr))));
                    p.Y = new EDistance(Module1.gfr(Module1.fox(), Module1.hgq(Module1.hgv(m_errPtr))));
                }

                GC.KeepAlive(this);
                return p;
            }
        }

        #endregion

        #region Protected Methods

        /// <summary>
        /// Returns true when m_errPtr is non-null; a null pointer passes the message to
        /// Gf.DisplayPIErrMsg and returns false.
        /// </summary>
        bool invalidate()
        {
            bool b = true;

            if (m_errPtr == null)
            {
                Gf.DisplayPIErrMsg("Invalid ENetCompareErr object.");
                b = false;
            }

            GC.KeepAlive(this);
            return b;
        }

        void setPINetCompareError(PlugInNetCompareError* ptPIErr)
        {
            m_errPtr = ptPIErr;
        }

        #endregion

        #region Implementation of IDisposable

        /// <summary>
        /// Only explicit disposal frees the native error; with disposing false nothing is released.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            if (disposing)
            {
                ReleaseNative();
            }
        }

        void ReleaseNative()
        {
            // Nulling m_errPtr afterwards makes every later getter take its invalid fallback.
            Module1.DisposePlugInNetCompareError(m_errPtr, 1);
            m_errPtr = null;
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
            GC.KeepAlive(this);
        }

        #endregion

        #region Private Members

        /// <summary>
        /// Null marks the object invalid, as after a failed allocation or Dispose.
        /// </summary>
        private PlugInNetCompareError* m_errPtr;

        #endregion
    }
}
