/*
 * Holds a physical layer number and forwards data-layer copy, move and add requests to shared
 * helpers, choosing the operation with boolean flags. The number is stored as given, with no check
 * in the constructor or the Value setter. invalidate accepts -1 through 256 and shows an error
 * message outside that range. Each public operation passes its layer arguments through unchanged
 * and returns the helper's PI_ERR result.
 */
using System;
using System.Runtime.InteropServices;
using System.Xml.Serialization;

namespace MilaRen
{
    public partial class EPhysicalLayer : IPhysicalLayer, IDisposable
    {
        private  int m_nPhyLyr;
        public EPhysicalLayer(int nPhyLyrNum)
        {
            m_nPhyLyr = nPhyLyrNum;
        }
        /// <summary>
        /// -1 lies inside the range invalidate accepts, so a default-constructed layer passes that
        /// check.
        /// </summary>
        public EPhysicalLayer()
        {
            m_nPhyLyr =  -1;
        }

        private void Cleanup()
        {
        }


        virtual public int Value
        {
            get
            {
                return m_nPhyLyr;
            }
            set
            {
                m_nPhyLyr = value;
            }
        }
        virtual public PI_ERR CopyMthDataLayerAfterNth( int m, int n)
        {
            // The third argument is true for copy and false for move.
            return CopyMoveMthDataLayerAfterNthHelper(m, n,  true);
        }
        virtual public PI_ERR MoveMthDataLayerAfterNth( int m, int n)
        {
            return CopyMoveMthDataLayerAfterNthHelper(m, n, false);
        }
        virtual public PI_ERR AddNewDataLayerAfterNth(int n)
        {
            // The second argument selects the scratch form: false here, true in
            // AddNewScratchDataLayerAfterNth.
            return AddNewLayerAfterNthHelper(n,  false);
        }
        virtual public PI_ERR AddNewScratchDataLayerAfterNth(int n)
        {
            return AddNewLayerAfterNthHelper(n,  true);
        }
        virtual public PI_ERR CopyDataLayerToUnassigned( int nLyrToCopy,  int nLyrInsertAfter)
        {
            // The flags are copy-versus-move, then to-versus-from: CopyDataLayerToUnassigned
            // passes true, true, and MoveDataLayerFromUnassigned passes false, false.
            return CopyMoveDataLayerToFromUnassignedHelper(nLyrToCopy, nLyrInsertAfter,  true, true);
        }
        virtual public PI_ERR CopyDataLayerFromUnassigned( int nLyrToCopy, int nLyrInsertAfter)
        {
            return CopyMoveDataLayerToFromUnassignedHelper(nLyrToCopy, nLyrInsertAfter,  true, false);
        }
        virtual public PI_ERR MoveDataLayerToUnassigned( int nLyrToCopy, int nLyrInsertAfter)
        {
            return CopyMoveDataLayerToFromUnassignedHelper(nLyrToCopy, nLyrInsertAfter,  false, true);
        }
        virtual public PI_ERR MoveDataLayerFromUnassigned( int nLyrToCopy, int nLyrInsertAfter)
        {
            return CopyMoveDataLayerToFromUnassignedHelper(nLyrToCopy, nLyrInsertAfter,  false, false);
        }
        virtual public PI_ERR CopyDataLayerFromHoleRout( int nLyrToCopy, int nLyrInsertAfter)
        {
            // This helper takes only the copy flag: true for CopyDataLayerFromHoleRout and false
            // for MoveDataLayerFromHoleRout.
            return CopyMoveDataLayerFromHoleRoutHelper(nLyrToCopy, nLyrInsertAfter,  true);
        }
        virtual public PI_ERR MoveDataLayerFromHoleRout(int nLyrToCopy, int nLyrInsertAfter)
        {
            return CopyMoveDataLayerFromHoleRoutHelper(nLyrToCopy, nLyrInsertAfter,  false);
        }
        [return: MarshalAs(UnmanagedType.U1)]
        private bool invalidate()
        {
            int layer;
            bool bValidated = true;
            layer = m_nPhyLyr;
            // -5 and 300 fail; -1, 0 and 256 pass.
            if (layer < -1 || layer > 256)
            {
                Gf.DisplayPIErrMsg("Invalid EPhysicalLayer object.");
                bValidated = false;
            }
            return bValidated;
        }

        protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {
        }
        public void Dispose()
        {
            Dispose(true);
            System.GC.SuppressFinalize(this);
        }
    }
}
