/*
 * Gives access to components by number. The instance indexer and the static Component both return
 * a new EComponent(nth) on each call, with no range check and no state held by EBOM. The two forms
 * are interchangeable, and Dispose releases nothing.
 */
using System;

namespace WeldeNor
{
    public unsafe class EBOM : IDisposable
    {
        #region Constructors
        public EBOM()
        {
        }
        #endregion

        #region Public Methods
        public virtual EComponent this[int nth]
        {
            get
            {
                return new EComponent(nth);
            }
        }

        public static EComponent Component(int nth)
        {
            return new EComponent(nth);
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
    }
}
