using System;
using System.Runtime.InteropServices;

namespace WeldeNor
{
	public partial class ELayerGroup : ILayerGroup, IDisposable
	{
		private string m_slg;

		/// <summary>
		/// Stores slg only when invalidate() passes, which requires an active job. Otherwise Text
		/// stays null.
		/// </summary>
		public ELayerGroup(string slg)
		{
			if (invalidate())
			{
				this.m_slg = slg;
			}
		}

		public ELayerGroup()
		{
		}

		private void Destroy()
		{
		}

		public virtual string Text
		{
			set
			{
				if (this.IsvalidateLgText(value))
				{
					this.m_slg = value;
				}
			}
			get
			{
				return this.m_slg;
			}
		}

		[return: MarshalAs(UnmanagedType.U1)]
		private bool invalidate()
		{
			if (string.Empty == null && !this.IsvalidateLgText(this.m_slg))
			{
				Gf.DisplayPIErrMsg("BAD_LAYER_GROUP : " + this.m_slg);
				GC.KeepAlive(this);
				return false;
			}
			// With no active job this returns false without showing any message.
			if (!Gf.HasActiveJob())
			{
				GC.KeepAlive(this);
				return false;
			}
			return true;
		}

		protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
		{
			if (disposing)
			{
				this.Destroy();
			}
		}

		public void Dispose()
		{
			this.Dispose(true);
			GC.SuppressFinalize(this);
			GC.KeepAlive(this);
		}
	
		/// <summary>Number of data layers the group text selects.</summary>
		public virtual unsafe int Count
		{
			get { return this.invalidate() ? Module1.LayerGroupCount(Module1.Getgeager(), this.m_slg) : 0; }
		}

		/// <summary>The nth (from 1) data layer the group text selects; null past the end. VB: Item(nth).</summary>
		public virtual unsafe EDatalayer this[int nth]
		{
			get
			{
				if (!this.invalidate())
					return null;
				int id = Module1.LayerGroupNthId(Module1.Getgeager(), this.m_slg, nth);
				if (id < 0)
					return null;
				EDatalayer lyr = new EDatalayer();
				lyr.LayerID = id;
				return lyr;
			}
		}

		IDatalayer ILayerGroup.this[int nth] => this[nth];

		/// <summary>The nth (from 1) data layer of the group, as Item(nth).</summary>
		public virtual EDatalayer Layer(int nth)
		{
			return this[nth];
		}

		public virtual EDatalayer Layers(int nth)
		{
			return this[nth];
		}

		/// <summary>Every data layer of the group, in job order.</summary>
		public virtual EDatalayer[] GetLayers()
		{
			EDatalayer[] layers = new EDatalayer[this.Count];
			for (int i = 0; i < layers.Length; i++)
				layers[i] = this[i + 1];
			return layers;
		}

		/// <summary>True when the group text is one the host understands.</summary>
		public virtual bool Resolve
		{
			get { return this.invalidate() && this.IsvalidateLgText(this.m_slg); }
		}

		/// <summary>
		/// The host's layer-pick dialog titled sTitle, the group's layers ticked: OK sets the group to
		/// the ticked layers and returns true; Cancel returns false and leaves the group.
		/// </summary>
		public virtual unsafe bool SetFromUserLayerPickDialog(string sTitle)
		{
			if (!this.invalidate())
				return false;
			string slg = Module1.LayerPickDialog(Module1.Getgeager(), sTitle, this.m_slg);
			if (slg == null)
				return false;
			this.m_slg = slg;
			return true;
		}

		/// <summary>Sets every layer of the group to eStatus: EDIT, VIEW, or hidden for anything else.</summary>
		public virtual unsafe void SetEditStatus(GCB_LAYER_EDIT_STATUS eStatus)
		{
			if (this.invalidate())
				Module1.LayerGroupSetEditStatus(Module1.Getgeager(), this.m_slg, (int)eStatus);
		}

		public virtual void Edit()
		{
			this.SetEditStatus(GCB_LAYER_EDIT_STATUS.EDIT);
		}

		public virtual void Hide()
		{
			this.SetEditStatus(GCB_LAYER_EDIT_STATUS.HIDE);
		}

		/// <summary>The bounds of the group's data with its tools' sizes (all 0 when there is none).</summary>
		public virtual ERect GetLayerExtents()
		{
			return this.Extents(0);
		}

		/// <summary>The bounds of the centre lines of the group's data, leaving out the tools' sizes.</summary>
		public virtual ERect CenterLineExtents()
		{
			return this.Extents(1);
		}

		private unsafe ERect Extents(int bCenterLine)
		{
			ERect rct = new ERect();
			if (this.invalidate())
			{
				double* ext = stackalloc double[4];
				Module1.LayerGroupExtents(Module1.Getgeager(), this.m_slg, bCenterLine, ext);
				rct.Set(ext[0], ext[1], ext[2], ext[3]);
			}
			return rct;
		}

		/// <summary>
		/// The area (job units squared) the group's pads and traces cover, only the marked ones unless
		/// eArea is ALL; overlaps count again. The stand-in measures shapes exactly, so dResolution is
		/// not used.
		/// </summary>
		public virtual unsafe double Area(EDistance dResolution, GCB_LAYER_AREA eArea)
		{
			if (!this.invalidate())
				return 0.0;
			return Module1.LayerGroupArea(Module1.Getgeager(), this.m_slg, eArea == GCB_LAYER_AREA.ALL ? 0 : 1);
		}

		/// <summary>
		/// Puts a part at x,y turned by dRotation on each layer of the group (in job units, marked),
		/// of component sPartNumber and package sPackage (each added to the job when it has none of
		/// that name, the component with type eType). The stand-in keeps no package alias.
		/// </summary>
		public virtual unsafe PI_ERR CreateParts(EDistance x, EDistance y, double dRotation, string sRefDes, string sPartNumber, string sPackage,
		                                         int nFidGroup, string sPackageAlias, GCB_PART_TYPE eType)
		{
			if (!this.invalidate())
				return PI_ERR.BAD_OBJECT;
			return Gf.PlugInErrVal(Module1.LayerGroupCreatePart(Module1.Getgeager(), this.m_slg, x.Value, y.Value, dRotation, sRefDes, sPartNumber, sPackage, nFidGroup, (int)eType));
		}

		/// <summary>True when the text is a layer-group text the host understands.</summary>
		[return: MarshalAs(UnmanagedType.U1)]
		private unsafe bool IsvalidateLgText(string slg)
		{
			return Module1.LayerGroupIsValid(Module1.Getgeager(), slg) != 0;
		}
}
}
