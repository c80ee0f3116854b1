using System;
using WeldeNor;

namespace WeldeNor
{
    public partial class EUnassignedLayers : IUnassignedLayers, IDisposable
    {
        #region Fields
        #endregion

        #region Constructors
        public EUnassignedLayers()
        {
        }
        #endregion

        #region Public methods
        public virtual PI_ERR AddNewUnassignedLayer(int nInsertAfter)
        {
            return AddNewNormalOrScratchUnassignedLayerHelper(nInsertAfter, false);
        }

        public virtual PI_ERR AddNewUnassignedScratchLayer(int nInsertAfter)
        {
            return AddNewNormalOrScratchUnassignedLayerHelper(nInsertAfter, true);
        }

        public virtual PI_ERR CopyMthUnassignedLayerAfterNth(int m, int n)
        {
            return CopyMoveMthUnassignedLayerAfterNthHelper(m, n, true);
        }

        public virtual PI_ERR MoveMthUnassignedLayerAfterNth(int m, int n)
        {
            return CopyMoveMthUnassignedLayerAfterNthHelper(m, n, false);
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
