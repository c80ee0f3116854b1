/*
 * Exposes the hole/rout layers as area 1 of Module1's layer routines, always on the object
 * returned by Module1.Getgeager. Count and the indexer ask the host on every access, so the
 * collection holds no state and reflects the job as it stands. The indexer turns a layer ID into a
 * new EDatalayer. Add, copy and move pass area 1 to the host and return its result through
 * Gf.PlugInErrVal as a PI_ERR.
 */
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
    
        /// <summary>Number of layers in this area of the job.</summary>
        public virtual unsafe int Count
        {
            get { return Module1.LayerKindCount(Module1.Getgeager(), 1); }
        }

        /// <summary>The nth (from 1) layer of this area; null past the end. VB: Item(nth).</summary>
        public virtual unsafe EDatalayer this[int nth]
        {
            get
            {
                int id = Module1.LayerKindNthId(Module1.Getgeager(), 1, nth);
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
        /// Explicit interface member, so IHoleRoutLayers callers get the same layer typed as
        /// IDatalayer.
        /// </summary>
        IDatalayer IHoleRoutLayers.this[int nth] => this[nth];

        public virtual int NLayers
        {
            get { return Count; }
        }

        /// <summary>The nth (from 1) hole/rout layer, as Item(nth).</summary>
        public virtual EDatalayer NthLayer(int nth)
        {
            return this[nth];
        }

        /// <summary>Adds a new hole/rout layer after the nth (0: in first place).</summary>
        public virtual unsafe PI_ERR AddNewHoleRoutLayer(int nInsertAfter)
        {
            // The trailing 0 sits where EUnassignedLayers passes its scratch flag, so hole/rout
            // layers are always added with that flag off.
            return Gf.PlugInErrVal(Module1.LayerAddNew(Module1.Getgeager(), 1, 0, nInsertAfter, 0));
        }

        private unsafe PI_ERR CopyMoveMthHoleRoutLayerAfterNthHelper(int m, int n, bool bCopy)
        {
            // m and n are each paired with area 1, so source and target are both hole/rout
            // positions; bCopy goes to the host as 1 to copy and 0 to move.
            return Gf.PlugInErrVal(Module1.LayerCopyMove(Module1.Getgeager(), 1, 0, m, 1, 0, n, bCopy ? 1 : 0));
        }
}
}
