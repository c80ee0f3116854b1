using System;

namespace WeldeNor
{
    public unsafe partial class EAList : IDisposable
    {
        #region Constructors
        public EAList(int nAListNum)
        {
            m_nAListNum = nAListNum;
        }

        public EAList()
        {
            m_nAListNum = 1;
        }
        #endregion

        #region Public Methods
        public virtual EAper this[int nth]
        {
            get
            {
                return new EAper(m_nAListNum, nth);
            }
        }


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
            set
            {
                m_nAListNum = value;
            }
        }

        public virtual GCB_UNITS DisplayUnits
        {
            get
            {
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

        #endregion

        #region Protected Methods

        bool invalidate()
        {
            int nAListNum;
            bool b = true;

            nAListNum = m_nAListNum;
            if (nAListNum <= 0 || nAListNum > 128)
            {
                CamBridge.DisplayPIErrMsg("Invalid EAList object.");
                b = false;
            }

            return b;
        }

        #endregion

        #region Implementation of IDisposable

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

        private int m_nAListNum;

        #endregion
    }
}
