using System;
using System.Runtime.InteropServices;

namespace WeldeNor
{
	public partial class EPhysicalLayer : IPhysicalLayer, IDisposable
	{
		private int m_nPhyLyr;

		/// <summary>
		/// The layer number is stored as given. It is range-checked only by invalidate().
		/// </summary>
		public EPhysicalLayer(int nPhyLyrNum)
		{
			this.m_nPhyLyr = nPhyLyrNum;
		}

		/// <summary>
		/// -1 marks a default instance, and invalidate() accepts it, since its valid range starts
		/// at -1.
		/// </summary>
		public EPhysicalLayer()
		{
			this.m_nPhyLyr = -1;
		}

		public virtual int Value
		{
			set
			{
				this.m_nPhyLyr = value;
			}
			get
			{
				return this.m_nPhyLyr;
			}
		}

		/// <summary>
		/// The copy and move pairs share one helper. The last argument is true for copy and false
		/// for move.
		/// </summary>
		public virtual PI_ERR CopyMthDataLayerAfterNth(int m, int n)
		{
			return this.CopyMoveMthDataLayerAfterNthHelper(m, n, true);
		}

		public virtual PI_ERR MoveMthDataLayerAfterNth(int m, int n)
		{
			return this.CopyMoveMthDataLayerAfterNthHelper(m, n, false);
		}

		public virtual PI_ERR AddNewDataLayerAfterNth(int n)
		{
			return this.AddNewLayerAfterNthHelper(n, false);
		}

		public virtual PI_ERR AddNewScratchDataLayerAfterNth(int n)
		{
			return this.AddNewLayerAfterNthHelper(n, true);
		}

		/// <summary>
		/// The third argument selects copy (true) or move (false). The fourth selects moving to
		/// (true) or from (false) the unassigned area.
		/// </summary>
		public virtual PI_ERR CopyDataLayerToUnassigned(int nLyrToCopy, int nLyrInsertAfter)
		{
			return this.CopyMoveDataLayerToFromUnassignedHelper(nLyrToCopy, nLyrInsertAfter, true, true);
		}

		public virtual PI_ERR CopyDataLayerFromUnassigned(int nLyrToCopy, int nLyrInsertAfter)
		{
			return this.CopyMoveDataLayerToFromUnassignedHelper(nLyrToCopy, nLyrInsertAfter, true, false);
		}

		public virtual PI_ERR MoveDataLayerToUnassigned(int nLyrToCopy, int nLyrInsertAfter)
		{
			return this.CopyMoveDataLayerToFromUnassignedHelper(nLyrToCopy, nLyrInsertAfter, false, true);
		}

		public virtual PI_ERR MoveDataLayerFromUnassigned(int nLyrToCopy, int nLyrInsertAfter)
		{
			return this.CopyMoveDataLayerToFromUnassignedHelper(nLyrToCopy, nLyrInsertAfter, false, false);
		}

		/// <summary>
		/// true copies and false moves, matching the other copy and move pairs.
		/// </summary>
		public virtual PI_ERR CopyDataLayerFromHoleRout(int nLyrToCopy, int nLyrInsertAfter)
		{
			return this.CopyMoveDataLayerFromHoleRoutHelper(nLyrToCopy, nLyrInsertAfter, true);
		}

		public virtual PI_ERR MoveDataLayerFromHoleRout(int nLyrToCopy, int nLyrInsertAfter)
		{
			return this.CopyMoveDataLayerFromHoleRoutHelper(nLyrToCopy, nLyrInsertAfter, false);
		}

		[return: MarshalAs(UnmanagedType.U1)]
		private bool invalidate()
		{
			int nPhyLyr = this.m_nPhyLyr;
			bool result = true;
			// Accepted range is -1 through 256 inclusive. For example, 257 or -2 shows the error
			// and returns false.
			if (nPhyLyr < -1 || nPhyLyr > 256)
			{
				CamBridge.DisplayPIErrMsg("Invalid EPhysicalLayer object.");
				result = false;
			}
			return result;
		}

		protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
		{
		}

		public void Dispose()
		{
			this.Dispose(true);
			GC.SuppressFinalize(this);
		}
	}
}
