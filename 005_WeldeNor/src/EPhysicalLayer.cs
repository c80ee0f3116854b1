/*
 * Addresses one physical layer of the current job by number alone, holding no native pointer, so
 * every call passes m_nPhyLyr with Getgeager() to Module1. Value can change the number at any
 * time, and the next call uses the new one. Data-layer copy, move and add requests go through
 * private helpers that call LayerCopyMove or LayerAddNew and map the native result with
 * Gf.PlugInErrVal. When the number fails invalidate, the helpers return PI_ERR.BAD_OBJECT without
 * a native call, and getters return null, 0, NONE or UNKNOWN.
 */
using System;
using System.Runtime.InteropServices;

namespace WeldeNor
{
	public partial class EPhysicalLayer : IPhysicalLayer, IDisposable
	{
		private int m_nPhyLyr;

		public EPhysicalLayer(int nPhyLyrNum)
		{
			this.m_nPhyLyr = nPhyLyrNum;
		}

		/// <summary>
		/// -1 passes invalidate, so unlike the other wrappers a default object is not rejected;
		/// calls reach the host with layer -1.
		/// </summary>
		public EPhysicalLayer()
		{
			this.m_nPhyLyr = -1;
		}

		public virtual int Value
		{
			// Not checked when set. For example, Value = 300 is stored, and the next member call
			// that validates shows the error.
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
		/// m is the data layer copied and n the one it goes after, both on this physical layer.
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
			// Accepts -1..256 inclusive. There is no pointer to check, and no GC.KeepAlive call,
			// since nothing native is held.
			if (nPhyLyr < -1 || nPhyLyr > 256)
			{
				Gf.DisplayPIErrMsg("Invalid EPhysicalLayer object.");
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
	
		public virtual unsafe string Name
		{
			// Returns null when the number fails invalidate; the setter then writes nothing.
			get { return this.invalidate() ? Module1.PhysLayerGetName(Module1.Getgeager(), this.m_nPhyLyr) : null; }
			set { if (this.invalidate()) Module1.PhysLayerSetName(Module1.Getgeager(), this.m_nPhyLyr, value); }
		}

		/// <summary>Number of data layers on this physical layer.</summary>
		public virtual unsafe int Count
		{
			get { return this.invalidate() ? Module1.PhysLayerDataLayerCount(Module1.Getgeager(), this.m_nPhyLyr) : 0; }
		}

		public virtual int NDataLayers
		{
			get { return this.Count; }
		}

		public virtual unsafe GCB_PHYSLAYER_SIDE Side
		{
			get { return this.invalidate() ? (GCB_PHYSLAYER_SIDE)Module1.PhysLayerGetSide(Module1.Getgeager(), this.m_nPhyLyr) : GCB_PHYSLAYER_SIDE.NONE; }
		}

		public virtual unsafe GCB_PHYSLAYER_TYPE LayerType
		{
			get { return this.invalidate() ? (GCB_PHYSLAYER_TYPE)Module1.PhysLayerGetType(Module1.Getgeager(), this.m_nPhyLyr) : GCB_PHYSLAYER_TYPE.UNKNOWN; }
		}

		/// <summary>An identifier that stays with the physical layer while it is moved or renamed.</summary>
		public virtual unsafe string GUID
		{
			get { return this.invalidate() ? Module1.PhysLayerGetGuid(Module1.Getgeager(), this.m_nPhyLyr) : null; }
		}

		/// <summary>The layer-group text of the physical layer's data layers ("P2").</summary>
		public virtual string LayerGroup
		{
			// Built without validation, so a default object gives "P-1".
			get { return "P" + this.m_nPhyLyr; }
		}

		/// <summary>Deletes this physical layer with its data layers; the ones after it move up a number.</summary>
		public virtual unsafe PI_ERR Delete()
		{
			if (!this.invalidate())
				return PI_ERR.BAD_OBJECT;
			return Gf.PlugInErrVal(Module1.PhysLayerDelete(Module1.Getgeager(), this.m_nPhyLyr));
		}

		IDatalayer IPhysicalLayer.GetNthDataLayer(int nth) => this.GetNthDataLayer(nth);

		/// <summary>The nth (from 1) data layer of this physical layer; null when there is none.</summary>
		public virtual unsafe EDatalayer GetNthDataLayer(int nth)
		{
			if (!this.invalidate())
				return null;
			// A negative id from the host means there is no such layer. Otherwise a new EDatalayer
			// is bound to the id through LayerID.
			int id = Module1.PhysLayerNthDataLayerId(Module1.Getgeager(), this.m_nPhyLyr, nth);
			if (id < 0)
				return null;
			EDatalayer lyr = new EDatalayer();
			lyr.LayerID = id;
			return lyr;
		}

		// The helpers below act on layer areas: kind 0 is this physical layer, 1 hole/rout, 2 unassigned.
		private unsafe PI_ERR CopyMoveMthDataLayerAfterNthHelper(int m, int n, [MarshalAs(UnmanagedType.U1)] bool bCopy)
		{
			if (!this.invalidate())
				return PI_ERR.BAD_OBJECT;
			// Arguments are the source kind, physical layer and data layer, then the target kind,
			// physical layer and insert-after layer, then 1 to copy or 0 to move.
			return Gf.PlugInErrVal(Module1.LayerCopyMove(Module1.Getgeager(), 0, this.m_nPhyLyr, m, 0, this.m_nPhyLyr, n, bCopy ? 1 : 0));
		}

		private unsafe PI_ERR AddNewLayerAfterNthHelper(int n, [MarshalAs(UnmanagedType.U1)] bool bScratch)
		{
			if (!this.invalidate())
				return PI_ERR.BAD_OBJECT;
			// Adds to area kind 0, this physical layer, after data layer n. The last argument is 1
			// for a scratch layer.
			return Gf.PlugInErrVal(Module1.LayerAddNew(Module1.Getgeager(), 0, this.m_nPhyLyr, n, bScratch ? 1 : 0));
		}

		private unsafe PI_ERR CopyMoveDataLayerToFromUnassignedHelper(int nLyrToCopy, int nLyrInsertAfter, [MarshalAs(UnmanagedType.U1)] bool bCopy, [MarshalAs(UnmanagedType.U1)] bool bToUnassigned)
		{
			if (!this.invalidate())
				return PI_ERR.BAD_OBJECT;
			if (bToUnassigned)
				return Gf.PlugInErrVal(Module1.LayerCopyMove(Module1.Getgeager(), 0, this.m_nPhyLyr, nLyrToCopy, 2, 0, nLyrInsertAfter, bCopy ? 1 : 0));
			return Gf.PlugInErrVal(Module1.LayerCopyMove(Module1.Getgeager(), 2, 0, nLyrToCopy, 0, this.m_nPhyLyr, nLyrInsertAfter, bCopy ? 1 : 0));
		}

		private unsafe PI_ERR CopyMoveDataLayerFromHoleRoutHelper(int nLyrToCopy, int nLyrInsertAfter, [MarshalAs(UnmanagedType.U1)] bool bCopy)
		{
			if (!this.invalidate())
				return PI_ERR.BAD_OBJECT;
			// Always copies or moves from kind 1, hole/rout, into this physical layer; there is no
			// reverse direction here.
			return Gf.PlugInErrVal(Module1.LayerCopyMove(Module1.Getgeager(), 1, 0, nLyrToCopy, 0, this.m_nPhyLyr, nLyrInsertAfter, bCopy ? 1 : 0));
		}
}
}
