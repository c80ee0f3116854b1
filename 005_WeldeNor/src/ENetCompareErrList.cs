/*
 * Wraps a native net-compare error list in 56 bytes from Module1.@new, built either as a copy of
 * another list or from Module1.PlugInNetCompareErrorList_default. Each member checks the pointer
 * with invalidate, makes one Module1 call on it and keeps the wrapper alive across that call. On a
 * null pointer the counts return 0, the colours return (GCB_COLOR)-1 and the actions do nothing.
 * Append, Clone and GetNthErr return new wrappers, and Dispose frees the native list.
 */
using System;


namespace WeldeNor
{
    public unsafe partial class ENetCompareErrList : IDisposable
    {
        #region Constructors
        /// <summary>
        /// Copies eErrList's native list into new memory through Module1.fou; if fou throws, the
        /// finally frees the 56 bytes, and on success they belong to m_errPtr.
        /// </summary>
        public ENetCompareErrList(ENetCompareErrList eErrList)
        {
            PlugInNetCompareErrorList* pMem = (PlugInNetCompareErrorList*)Module1.@new(56ul);
            bool bConstructed = false;
            PlugInNetCompareErrorList* pList;

            try
            {
                if (pMem != null)
                {
                    pList = Module1.fou(pMem, eErrList.m_errPtr);
                }
                else
                {
                    // A failed allocation leaves m_errPtr null, so the new list reports itself
                    // invalid on every call.
                    pList = null;
                }
                bConstructed = true;
            }
            finally
            {
                if (!bConstructed)
                {
                    Module1.delete((void*)pMem, 56ul);
                }
            }

            m_errPtr = pList;
            GC.KeepAlive(this);
        }

        public ENetCompareErrList()
        {
            PlugInNetCompareErrorList* pMem = (PlugInNetCompareErrorList*)Module1.@new(56ul);
            // Built with the same Module1.fou as the copy constructor, using the list from
            // PlugInNetCompareErrorList_default as its source.
            m_errPtr = (pMem != null) ? Module1.fou(pMem, Module1.PlugInNetCompareErrorList_default()) : null;
        }
        #endregion

        #region Public Methods

        public virtual ENetCompareErrList Clone
        {
            get
            {
                // A valid list is copied into new native memory, and an invalid one yields a new
                // default list, so Clone never returns null.
                return (invalidate() == true) ? new ENetCompareErrList(this) : new ENetCompareErrList();
            }
        }

        /// <summary>
        /// All five counts ask the host about the current contents and fall back to 0 for an
        /// invalid list, so an invalid list reads like an empty one.
        /// </summary>
        public virtual int NAllErrs
        {
            get
            {
                int n = 0;

                if (invalidate() == true)
                {
                    n = Module1.hhc(m_errPtr);
                }

                GC.KeepAlive(this);
                return n;
            }
        }

        public virtual int NOpenErrs
        {
            get
            {
                int n = 0;

                if (invalidate() == true)
                {
                    n = Module1.hhd(m_errPtr);
                }

                GC.KeepAlive(this);
                return n;
            }
        }

        public virtual int NShortErrs
        {
            get
            {
                int n = 0;

                if (invalidate() == true)
                {
                    n = Module1.hhe(m_errPtr);
                }

                GC.KeepAlive(this);
                return n;
            }
        }

        public virtual int NMissingErrs
        {
            get
            {
                int n = 0;

                if (invalidate() == true)
                {
                    n = Module1.hhf(m_errPtr);
                }

                GC.KeepAlive(this);
                return n;
            }
        }

        public virtual int NExtraErrs
        {
            get
            {
                int n = 0;

                if (invalidate() == true)
                {
                    n = Module1.hhg(m_errPtr);
                }

                GC.KeepAlive(this);
                return n;
            }
        }

        public virtual GCB_COLOR CurrentRefNetColor
        {
            get
            {
                int n = -1;

                if (invalidate() == true)
                {
                    // An invalid list returns -1 cast to GCB_COLOR.
                    n = Module1.hhk(m_errPtr);
                }

                GC.KeepAlive(this);
                return (GCB_COLOR)n;
            }
        }

        public virtual GCB_COLOR CurrentSignalNetColor
        {
            get
            {
                int n = -1;

                if (invalidate() == true)
                {
                    n = Module1.hhl(m_errPtr);
                }

                GC.KeepAlive(this);
                return (GCB_COLOR)n;
            }
        }

        /// <summary>
        /// Passes the hhi views of this list and eErrList to Module1.foz, then returns a new copy
        /// of this list. The returned object and this one are separate native lists, each freed by
        /// its own Dispose. An invalid receiver skips foz and returns a new default list.
        /// </summary>
        public virtual ENetCompareErrList Append(ENetCompareErrList eErrList)
        {
            if (invalidate() == true)
            {
                PlugInNetCompareErrorList* eErrListPtr = eErrList.m_errPtr;

                Module1.foz((avy*)Module1.hhi(this.m_errPtr), (avy*)Module1.hhi(eErrListPtr));

                return new ENetCompareErrList(this);
            }
            else
            {
                return new ENetCompareErrList();
            }
        }

        /// <summary>The nth (from 1) error of the list; an invalid list gives an empty ENetCompareErr.</summary>
        public virtual ENetCompareErr GetNthErr(int nth)
        {
            if (invalidate() == true)
            {
                // nth counts from 1 here but the host takes a 0-based index, so GetNthErr(1) asks
                // for index 0; the returned wrapper adopts the host's pointer instead of copying
                // it.
                ENetCompareErr err = new ENetCompareErr(Module1.PlugInNetCompareErrorList_nthErr(m_errPtr, nth - 1));
                GC.KeepAlive(this);
                return err;
            }
            return new ENetCompareErr();
        }

        public virtual void RemoveErr(int nth)
        {
            if (invalidate() == true)
            {
                // Unlike GetNthErr, nth reaches Module1.hhh unchanged, with no shift from 1-based
                // to 0-based.
                Module1.hhh(m_errPtr, nth);
            }

            GC.KeepAlive(this);
        }

        public virtual void SetCurrentRefNetColor(GCB_COLOR nColor)
        {
            if (invalidate() == true)
            {
                // The colour enum is passed as its plain int value.
                Module1.hhm(m_errPtr, (int)nColor);
            }

            GC.KeepAlive(this);
        }

        public virtual void SetCurrentSignalNetColor(GCB_COLOR nColor)
        {
            if (invalidate() == true)
            {
                Module1.hhn(m_errPtr, (int)nColor);
            }

            GC.KeepAlive(this);
        }

        public virtual void UpdateToGWK()
        {
            if (invalidate() == true)
            {
                Module1.hhb(m_errPtr);
            }

            GC.KeepAlive(this);
        }

        /// <summary>
        /// Each Acquire method hands the list to its own Module1 routine; an invalid list makes it
        /// do nothing beyond the invalidate message.
        /// </summary>
        public virtual void AcquireAllNetCompareErrs()
        {
            if (invalidate() == true)
            {
                Module1.hgw(m_errPtr);
            }

            GC.KeepAlive(this);
        }

        public virtual void AcquireOpenErrs()
        {
            if (invalidate() == true)
            {
                Module1.hgx(m_errPtr);
            }

            GC.KeepAlive(this);
        }

        public virtual void AcquireShortErrs()
        {
            if (invalidate() == true)
            {
                Module1.hgy(m_errPtr);
            }

            GC.KeepAlive(this);
        }

        public virtual void AcquireMissingErrs()
        {
            if (invalidate() == true)
            {
                Module1.hgz(m_errPtr);
            }

            GC.KeepAlive(this);
        }

        public virtual void AcquireExtraErrs()
        {
            if (invalidate() == true)
            {
                Module1.hha(m_errPtr);
            }

            GC.KeepAlive(this);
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
                Gf.DisplayPIErrMsg("Invalid ENetCompareErrList object.");
                b = false;
            }

            GC.KeepAlive(this);
            return b;
        }


        #endregion

        #region Implementation of IDisposable

        /// <summary>
        /// Only explicit disposal frees the native list; with disposing false nothing is released.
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
            // Nulling m_errPtr afterwards makes every later member take its invalid fallback.
            Module1.DisposePlugInNetCompareErrorList(m_errPtr, 1);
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
        /// Null marks the list invalid, as after a failed allocation or Dispose.
        /// </summary>
        PlugInNetCompareErrorList* m_errPtr;

        #endregion
    }
}
