/*
 * Stores a net ID passed at construction, or 0 by default, in a private field; it owns no native
 * memory, so Dispose only suppresses finalization and releases nothing.
 */
using System;

namespace WeldeNor
{
    public class EAdjacentRecord: IDisposable
    {
        #region Constructors
        public EAdjacentRecord(int nNetID)
        {
            m_nNetID = nNetID;
        }
 
        public EAdjacentRecord()
        {
            m_nNetID = 0;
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

        #region Private Members

        private int m_nNetID;

        #endregion
    }
}
