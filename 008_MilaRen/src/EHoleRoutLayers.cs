/*
 * Both public methods forward their two layer numbers unchanged to one shared helper, with a third
 * argument of true for a copy and false for a move, and return its PI_ERR result as is.
 */
using System;
using System.Runtime.InteropServices;
using System.Xml.Serialization;

namespace MilaRen
{
    public partial class EHoleRoutLayers : IHoleRoutLayers, IDisposable
    {
        public EHoleRoutLayers()
        {
        }

        private void Cleanup()
        {
        }

        virtual public PI_ERR CopyMthHoleRoutLayerAfterNth(int m, int n)
        {
            return CopyMoveMthHoleRoutLayerAfterNthHelper(m, n, true);
        }
        virtual public PI_ERR MoveMthHoleRoutLayerAfterNth( int m, int n)
        {
            return CopyMoveMthHoleRoutLayerAfterNthHelper(m, n, false);
        }

        /// <summary>
        /// Nothing is released on disposal.
        /// </summary>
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
