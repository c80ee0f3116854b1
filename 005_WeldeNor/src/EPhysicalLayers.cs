using System;
using WeldeNor;

namespace WeldeNor
{
    public partial class EPhysicalLayers : IPhysicalLayers, IDisposable
    {
        #region Fields

        #endregion

        #region Constructors
        public EPhysicalLayers()
        {
        }
        #endregion

        #region Public methods

        public virtual PI_ERR CopyMthPhysicalLayerAfterNth(int m, int n)
        {
            return CopyMoveMthPhysicalLayerAfterNthHelper(m, n, true);
        }

        public virtual PI_ERR MoveMthPhysicalLayerAfterNth(int m, int n)
        {
            return CopyMoveMthPhysicalLayerAfterNthHelper(m, n, false);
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
