/*
 * Presents the job's physical layers over the object returned by Module1.Getgeager, asking the
 * host for every count and change. The indexer alone decides whether a layer exists, by checking
 * nth against Count, and returns either a new EPhysicalLayer(nth) or null. Layers, NthLayer,
 * PhysicalLayer and the interface indexer all delegate to it. Add, copy and move call Module1's
 * physical-layer routines, whose results come back through Gf.PlugInErrVal as PI_ERR.
 */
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
    
        /// <summary>Number of physical layers in the job.</summary>
        public virtual unsafe int Count
        {
            get { return Module1.PhysLayerCount(Module1.Getgeager()); }
        }

        /// <summary>The nth (from 1) physical layer; null past the end. VB: Item(nth).</summary>
        public virtual EPhysicalLayer this[int nth]
        {
            // Bounds are inclusive 1..Count, and Count is re-read from the host on each access;
            // with 4 layers, nth 4 gives a layer while 0 and 5 give null.
            get { return (nth >= 1 && nth <= Count) ? new EPhysicalLayer(nth) : null; }
        }

        /// <summary>
        /// Explicit interface member, so IPhysicalLayers callers get the same layer typed as
        /// IPhysicalLayer.
        /// </summary>
        IPhysicalLayer IPhysicalLayers.this[int nth] => this[nth];

        public virtual int NLayers
        {
            get { return Count; }
        }

        /// <summary>The nth (from 1) physical layer, as Item(nth).</summary>
        public virtual EPhysicalLayer Layers(int nth)
        {
            return this[nth];
        }

        public virtual EPhysicalLayer NthLayer(int nth)
        {
            return this[nth];
        }

        public virtual EPhysicalLayer PhysicalLayer(int nth)
        {
            return this[nth];
        }

        /// <summary>Adds a new physical layer, with no data layers, after the nth (0: before the first).</summary>
        public virtual unsafe PI_ERR AddNewPhysicalLayer(int n)
        {
            return Gf.PlugInErrVal(Module1.PhysLayerAddNew(Module1.Getgeager(), n));
        }

        private unsafe PI_ERR CopyMoveMthPhysicalLayerAfterNthHelper(int m, int n, bool bCopy)
        {
            // m and n go to the host without any range check here; bCopy is sent as 1 to copy and
            // 0 to move.
            return Gf.PlugInErrVal(Module1.PhysLayerCopyMove(Module1.Getgeager(), m, n, bCopy ? 1 : 0));
        }
}
}
