/*
 * Wraps an aperture list of the current job by its number alone. Each member checks that number
 * with invalidate, then looks the native list up again through GetAperList before calling into
 * Module1. Because only the number is stored, nothing native is owned and Dispose has nothing to
 * release. Changing Index retargets every later call. An out-of-range number passes the invalidate
 * message to Gf.DisplayPIErrMsg, and the member returns its fallback (0, false, an empty string or
 * units value 4) without a host call.
 */
using System;

namespace WeldeNor
{
    public unsafe partial class EAList : IDisposable
    {
        #region Constructors
        /// <summary>
        /// The number is stored unchecked; a bad value only surfaces when a member first calls
        /// invalidate.
        /// </summary>
        public EAList(int nAListNum)
        {
            m_nAListNum = nAListNum;
        }

        /// <summary>
        /// Defaults to list 1, the lowest number invalidate accepts.
        /// </summary>
        public EAList()
        {
            m_nAListNum = 1;
        }
        #endregion

        #region Public Methods
        /// <summary>
        /// Builds a new EAper from the list number and nth on every access, with no range check
        /// here, so this[0] still returns an object.
        /// </summary>
        public virtual EAper this[int nth]
        {
            get
            {
                return new EAper(m_nAListNum, nth);
            }
        }


        /// <summary>
        /// Reports only whether the list number lies in 1..128; it does not ask the host whether
        /// such a list exists.
        /// </summary>
        public virtual bool IsInitialized
        {
            get
            {
                return invalidate();
            }
        }

        public virtual int Index
        {
            get
            {
                return m_nAListNum;
            }
            // No range check: the new number is validated on the next call, and from then on every
            // member addresses that list.
            set
            {
                m_nAListNum = value;
            }
        }

        public virtual GCB_UNITS DisplayUnits
        {
            get
            {
                // Returned as (GCB_UNITS)4 when the list number is out of range.
                int n = 4;

                if (invalidate() == true)
                {
                    n = (int)Module1.hih((CGCToolList*)GetAperList());
                }

                return (GCB_UNITS)n;
            }
            set
            {
                if (invalidate() == true)
                {
                    // For an out-of-range number the setter makes no host call, so the value is
                    // silently dropped after the invalidate message.
                    Module1.hin((CGCToolList*)GetAperList(), (uint)value, null);
                }
            }
        }

        public void Unload()
        {
            if (invalidate() == true)
            {
                Module1.hiy((ags*)GetAperList(), 0);
            }
        }

        /// <summary>
        /// Apertures are numbered 1..NApers (NApers is the highest number in use, 0 for an empty list).
        /// </summary>
        public virtual int NApers
        {
            get
            {
                int n = 0;

                if (invalidate() == true)
                {
                    n = Module1.ToolListCount(GetAperList());
                }

                return n;
            }
        }

        public virtual int Count => NApers;

        /// <summary>
        /// Aper and Apers are plain aliases of the indexer.
        /// </summary>
        public EAper Aper(int nth) => this[nth];

        public EAper Apers(int nth) => this[nth];

        /// <summary>
        /// Adds an empty aperture after number nAfter, so AddAper(NApers) appends one; the later
        /// apertures move up one, and the features using them follow.
        /// </summary>
        public void AddAper(int nAfter)
        {
            if (invalidate() == true)
            {
                Module1.ToolListInsert(GetAperList(), nAfter);
            }
        }

        /// <summary>
        /// Removes the apertures no feature of the list's layers uses and numbers the rest 1..N in
        /// order; RemoveUnused does the same.
        /// </summary>
        public void Compress()
        {
            if (invalidate() == true)
            {
                Module1.ToolListRemoveUnused(GetAperList());
            }
        }

        public void RemoveUnused() => Compress();

        /// <summary>
        /// True when the list holds no apertures and has no name.
        /// </summary>
        public virtual bool IsEmpty
        {
            get
            {
                bool b = false;

                if (invalidate() == true)
                {
                    // Any nonzero host result counts as empty.
                    b = Module1.ToolListIsEmpty(GetAperList()) != 0;
                }

                return b;
            }
        }

        public virtual string Name
        {
            get
            {
                // Stays empty for an out-of-range number, so an invalid list and an unnamed one
                // read the same here.
                string s = string.Empty;

                if (invalidate() == true)
                {
                    s = Module1.ToolListGetName(GetAperList());
                }

                return s;
            }
            set
            {
                if (invalidate() == true)
                {
                    Module1.ToolListSetName(GetAperList(), value);
                }
            }
        }

        #endregion

        #region Protected Methods

        /// <summary>
        /// Returns true when the list number is usable, 1..128 inclusive. For example, 0 or 129
        /// passes the message to Gf.DisplayPIErrMsg and returns false, and every caller then skips
        /// its host call.
        /// </summary>
        bool invalidate()
        {
            int nAListNum;
            bool b = true;

            nAListNum = m_nAListNum;
            if (nAListNum <= 0 || nAListNum > 128)
            {
                Gf.DisplayPIErrMsg("Invalid EAList object.");
                b = false;
            }

            return b;
        }

        /// <summary>
        /// Resolved from Module1.GetCurrentJob on each call, so the wrapper never keeps a list
        /// pointer between calls.
        /// </summary>
        unsafe CGCToolList* GetAperList()
        {
            return Module1.DocGetAList(Module1.GetCurrentJob(), m_nAListNum);
        }

        #endregion

        #region Implementation of IDisposable

        /// <summary>
        /// Empty because the wrapper owns nothing native.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        #endregion

        #region Private Members

        /// <summary>
        /// The only state: the list number read by invalidate and GetAperList.
        /// </summary>
        private int m_nAListNum;

        #endregion
    }
}
