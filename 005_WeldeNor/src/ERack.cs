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

        /// <summary>
        /// Drills are numbered 1..NDrills (NDrills is the highest number in use, 0 for an empty rack).
        /// </summary>
        public virtual int NDrills
        {
            get
            {
                int n = 0;

                if (invalidate() == true)
                {
                    n = Module1.ToolListCount(GetRack());
                }

                return n;
            }
        }

        public EDrill Drill(int nth) => this[nth];

        public EDrill Drills(int nth) => this[nth];

        /// <summary>
        /// Adds an empty drill after number nAfter (its T code is its number), so AddDrill(NDrills)
        /// appends one; the later drills move up one, and the holes using them follow.
        /// </summary>
        public void AddDrill(int nAfter)
        {
            if (invalidate() == true)
            {
                Module1.ToolListInsert(GetRack(), nAfter);
            }
        }

        /// <summary>
        /// Removes the drills no hole of the rack's layers uses and numbers the rest 1..N in order.
        /// </summary>
        public void RemoveUnused()
        {
            if (invalidate() == true)
            {
                Module1.ToolListRemoveUnused(GetRack());
            }
        }

        /// <summary>
        /// Orders the drills by T code (equal codes keep their order); the holes follow their drills.
        /// </summary>
        public void Sort()
        {
            if (invalidate() == true)
            {
                Module1.RackSort(GetRack());
            }
        }

        /// <summary>
        /// True when the rack holds no drills and has no name.
        /// </summary>
        public virtual bool IsEmpty
        {
            get
            {
                bool b = false;

                if (invalidate() == true)
                {
                    b = Module1.ToolListIsEmpty(GetRack()) != 0;
                }

                return b;
            }
        }

        public virtual string Name
        {
            get
            {
                string s = string.Empty;

                if (invalidate() == true)
                {
                    s = Module1.ToolListGetName(GetRack());
                }

                return s;
            }
            set
            {
                if (invalidate() == true)
                {
                    Module1.ToolListSetName(GetRack(), value);
                }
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
                Gf.DisplayPIErrMsg("Invalid ERack object.");
                b = false;
            }

            return b;
        }

        unsafe CGCToolList* GetRack()
        {
            return Module1.DocGetRack(Module1.GetCurrentJob(), m_nRackNum);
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
