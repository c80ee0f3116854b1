/*
 * An empty disposable placeholder: it holds no state, its constructor does nothing and Dispose
 * only suppresses finalization, so disposing it affects nothing else.
 */
using System;

namespace WeldeNor
{
    public class EAdjacentNetListResults: IDisposable
    {
        #region Constructors
        public EAdjacentNetListResults()
        {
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
