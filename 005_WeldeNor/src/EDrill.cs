/*
 * Wraps one drill tool of the current job, addressed by a 1-based rack number and a 1-based drill
 * number, and forwards each property to Module1 calls on the pointer fetched at construction.
 * Every member first runs invalidate; if the numbers or the pointer are bad, an error is shown and
 * getters return 0, false or a default EDistance. Distances come back as EDistance objects, with
 * Feed converted from the native integer form using the current job.
 */
using System;
using System.Runtime.InteropServices;

namespace WeldeNor
{
	public partial class EDrill : IDisposable
	{
		private unsafe CGCDrill* m_pDrill;

		private int m_nRackNum;

		private int m_nDrillNum;

		/// <summary>
		/// Neither number is checked here; invalidate reports a bad number on the first member
		/// call.
		/// </summary>
		public unsafe EDrill(int nRackNum, int nDrillNum)
		{
			this.m_nRackNum = nRackNum;
			this.m_nDrillNum = nDrillNum;
			this.m_pDrill = this.GetDrillRef();
		}

		/// <summary>
		/// -1 fails invalidate, so every member of an object built this way reports "Invalid EDrill
		/// object.".
		/// </summary>
		public unsafe EDrill()
		{
			this.m_pDrill = null;
			this.m_nRackNum = -1;
			this.m_nDrillNum = -1;
		}

		public virtual int RackIndex => this.m_nRackNum;

		public virtual int Index => this.m_nDrillNum;

		public virtual bool IsInitialized
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				return this.invalidate();
			}
		}

		public virtual unsafe EDistance Feed
		{
			get
			{
				EDistance eDistance = new EDistance();
				if (this.invalidate())
				{
					double value = 0.0;
					// The feed is read in its native integer form and converted with the current
					// job. The setter passes EDistance.Value straight to DrillSetFeed.
					long uIntForm = Module1.DrillGetFeed(this.m_pDrill);
					value = Module1.ConvertUIntToDistance(Module1.GetCurrentJob(), uIntForm);
					eDistance.Value = value;
				}
				GC.KeepAlive(this);
				return eDistance;
			}
			set
			{
				if (this.invalidate())
				{
					Module1.DrillSetFeed(this.m_pDrill, value.Value);
				}
				GC.KeepAlive(this);
			}
		}

		/// <summary>
		/// The drill's diameter in the job's units.
		/// </summary>
		public virtual unsafe EDistance Diam
		{
			get
			{
				EDistance eDistance = new EDistance();
				if (this.invalidate())
				{
					// Read directly as a double, with no conversion step, unlike Feed.
					eDistance.Value = Module1.DrillGetDiam(this.m_pDrill);
				}
				GC.KeepAlive(this);
				return eDistance;
			}
			set
			{
				if (this.invalidate())
				{
					Module1.DrillSetDiam(this.m_pDrill, value.Value);
				}
				GC.KeepAlive(this);
			}
		}

		public virtual unsafe int Spindle
		{
			get
			{
				int result = 0;
				if (this.invalidate())
				{
					result = Module1.DrillGetSpindle(this.m_pDrill);
				}
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				if (this.invalidate())
				{
					Module1.DrillSetSpindle(this.m_pDrill, value);
				}
				GC.KeepAlive(this);
			}
		}

		public virtual unsafe int TCode
		{
			get
			{
				int result = 0;
				if (this.invalidate())
				{
					result = (int)Module1.ToolGetCode((CGCApertureOrDrillTool*)this.m_pDrill);
				}
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				if (this.invalidate())
				{
					// A negative value wraps when it is cast to uint.
					Module1.ToolSetCode((CGCApertureOrDrillTool*)this.m_pDrill, (uint)value);
				}
				GC.KeepAlive(this);
			}
		}

		public virtual unsafe bool IsVisible
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				bool result = false;
				if (this.invalidate())
				{
					bool flag = 0 == Module1.ToolIsHidden((CGCTool*)this.m_pDrill);
					result = flag;
				}
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				bool flag = true;
				if (this.invalidate())
				{
					// Inverted into the native hidden flag: IsVisible = false passes 1 and true
					// passes 0.
					int num = (value != flag) ? 1 : 0;
					int visible = num;
					Module1.ToolSetHidden((CGCTool*)this.m_pDrill, visible);
				}
				GC.KeepAlive(this);
			}
		}

		public virtual unsafe bool IsPlated
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				bool result = false;
				if (this.invalidate())
				{
					bool flag = 0 != Module1.DrillIsPlated(this.m_pDrill);
					result = flag;
				}
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				bool flag = true;
				if (this.invalidate())
				{
					// Not inverted: true passes 1 and false passes 0.
					int plated = (value == flag) ? 1 : 0;
					Module1.DrillSetPlated(this.m_pDrill, plated);
				}
				GC.KeepAlive(this);
			}
		}

		[return: MarshalAs(UnmanagedType.U1)]
		private unsafe bool invalidate()
		{
			bool result = true;
			int nDrillNum = m_nDrillNum;
			int nRackNum = m_nRackNum;
			// Requires the drill number in 1..16384, the rack number in 1..128 and a non-null
			// pointer. For example, rack 0 fails.
			if (nDrillNum <= 0 || nDrillNum > 16384 || nRackNum <= 0 || nRackNum > 128 || m_pDrill == null)
			{
				Gf.DisplayPIErrMsg("Invalid EDrill object.");
				result = false;
			}
			GC.KeepAlive(this);
			return result;
		}

		private unsafe CGCDrill* GetDrillRef()
		{
			return Module1.DocGetDrill(Module1.GetCurrentJob(), m_nRackNum, m_nDrillNum);
		}

		protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
		{
		}

		public void Dispose()
		{
			this.Dispose(true);
			GC.SuppressFinalize(this);
			GC.KeepAlive(this);
		}
	}
}
