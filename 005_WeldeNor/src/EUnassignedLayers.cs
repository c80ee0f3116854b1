/*
 * Exposes the unassigned layers as area 2 of Module1's layer routines, on the object returned by
 * Module1.Getgeager. Count and the indexer query the host on each access, and a negative layer ID
 * reads as null. Adding takes a scratch flag for normal or scratch layers, and copy and move keep
 * both ends in area 2. Every change returns the host result through Gf.PlugInErrVal as a PI_ERR.
 */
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
    
        /// <summary>Number of layers in this area of the job.</summary>
        public virtual unsafe int Count
        {
            get { return Module1.LayerKindCount(Module1.Getgeager(), 2); }
        }

        /// <summary>The nth (from 1) layer of this area; null past the end. VB: Item(nth).</summary>
        public virtual unsafe EDatalayer this[int nth]
        {
            get
            {
                int id = Module1.LayerKindNthId(Module1.Getgeager(), 2, nth);
                // A negative ID from the host is the only case that yields null; any other ID
                // becomes a new EDatalayer.
                if (id < 0)
                    return null;
                EDatalayer lyr = new EDatalayer();
                lyr.LayerID = id;
                return lyr;
            }
        }

        /// <summary>
        /// Explicit interface member, so IUnassignedLayers callers get the same layer typed as
        /// IDatalayer.
        /// </summary>
        IDatalayer IUnassignedLayers.this[int nth] => this[nth];

        public virtual int NLayers
        {
            get { return Count; }
        }

        /// <summary>The nth (from 1) unassigned layer, as Item(nth).</summary>
        public virtual EDatalayer UnassignedLayer(int nth)
        {
            return this[nth];
        }

        public virtual EDatalayer UnassignedLayers(int nth)
        {
            return this[nth];
        }

        /// <summary>Adds a new unassigned layer in first place.</summary>
        public virtual PI_ERR AddNewUnassignedLayer()
        {
            return AddNewUnassignedLayer(0);
        }

        private unsafe PI_ERR AddNewNormalOrScratchUnassignedLayerHelper(int nInsertAfter, bool bScratch)
        {
            // bScratch fills the last argument, which the hole/rout collection always passes as 0,
            // so only this area can add scratch layers through these wrappers.
            return Gf.PlugInErrVal(Module1.LayerAddNew(Module1.Getgeager(), 2, 0, nInsertAfter, bScratch ? 1 : 0));
        }

        private unsafe PI_ERR CopyMoveMthUnassignedLayerAfterNthHelper(int m, int n, bool bCopy)
        {
            // Source m and target n both name area 2; bCopy is sent as 1 to copy and 0 to move.
            return Gf.PlugInErrVal(Module1.LayerCopyMove(Module1.Getgeager(), 2, 0, m, 2, 0, n, bCopy ? 1 : 0));
        }
}
}
