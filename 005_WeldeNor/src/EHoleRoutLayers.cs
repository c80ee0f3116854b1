using System;
using WeldeNor;

namespace WeldeNor
{
    public partial class EHoleRoutLayers : IHoleRoutLayers, IDisposable
    {
        #region Fields

        #endregion

        #region Constructors
        public EHoleRoutLayers()
        {
        }
        #endregion

        #region Public methods

        public virtual PI_ERR CopyMthHoleRoutLayerAfterNth(int m, int n)
        {
            return CopyMoveMthHoleRoutLayerAfterNthHelper(m, n, true);
        }

        public virtual PI_ERR MoveMthHoleRoutLayerAfterNth(int m, int n)
        {
            return CopyMoveMthHoleRoutLayerAfterNthHelper(m, n, false);
        }

        #endregion
       //  Implementation of IDisposable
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
