using System;

namespace WeldeNor
{
    public unsafe partial class ERack : IDisposable
    {
        #region Constructors
        public ERack(int nRackNum)
        {
            m_nRackNum = nRackNum;
        }

        public ERack()
        {
            m_nRackNum = 1;
        }
        #endregion

        #region Public Methods
        public virtual EDrill this[int nth]
        {
            get
            {
                return new EDrill(m_nRackNum, nth);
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
                return m_nRackNum;
            }
            set
            {
                m_nRackNum = value;
            }
        }

        public virtual GCB_UNITS DisplayUnits
        {
            get
            {
                int n = 4;

                if (invalidate() == true)
                {
                    n = (int)Module1.hih((CGCToolList*)GetRack());
                }

                return (GCB_UNITS)n;
            }
            set
            {
                if (invalidate() == true)
                {
                    Module1.hin((CGCToolList*)GetRack(), (uint)value, null);
                }
            }
        }

        public void Unload()
        {
            if (invalidate() == true)
            {
                Module1.hiq((agq*)GetRack(), 0);
            }
        }

        #endregion

        #region Protected Methods

        bool invalidate()
        {
            int nRackNum;
            bool b = true;

            nRackNum = m_nRackNum;
            if (nRackNum <= 0 || nRackNum > 128)
            {
                CamBridge.DisplayPIErrMsg("Invalid ERack object.");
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

        private int m_nRackNum;

        #endregion
    }
}
