/*
 * Wraps one aperture of the current job, addressed by a 1-based aperture-list number and a 1-based
 * aperture number. Each property and method forwards to a Module1 call on the pointer fetched at
 * construction. Every member first runs invalidate; when that check fails, an error message is
 * shown and the member returns its default (0, false or an empty string) without touching native
 * data. GC.KeepAlive keeps the wrapper reachable until each native call returns. CreateCAPList
 * builds a native iterator for this aperture, using 0-based numbers, and hands it to ECAPList.
 */
using System;
using System.Runtime.InteropServices;

namespace WeldeNor
{
	public partial class EAper : IDisposable
	{
		/// <summary>
		/// Set only by the constructors, so the wrapper keeps the pointer resolved from the job
		/// that was current when it was built.
		/// </summary>
		private unsafe CGCAperture* m_pAper;

		private int m_nAperListNum;

		private int m_nAperNum;

		/// <summary>
		/// Neither number is checked here; a number out of range is reported by invalidate on the
		/// first member call.
		/// </summary>
		public unsafe EAper(int nAperListNum, int nAperNum)
		{
			this.m_nAperListNum = nAperListNum;
			this.m_nAperNum = nAperNum;
			this.m_pAper = this.GetAperRef();
		}

		/// <summary>
		/// Leaves the object unusable: -1 fails invalidate, so every member reports an error and
		/// returns its default.
		/// </summary>
		public unsafe EAper()
		{
			this.m_pAper = null;
			this.m_nAperListNum = -1;
			this.m_nAperNum = -1;
		}

		public virtual int ListIndex => this.m_nAperListNum;

		public virtual int Index => this.m_nAperNum;

		public virtual bool IsInitialized
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				return this.invalidate();
			}
		}

		public virtual unsafe int DCode
		{
			get
			{
				int result = 0;
				if (this.invalidate())
				{
					result = (int)Module1.ToolGetCode((CGCApertureOrDrillTool*)this.m_pAper);
				}
				GC.KeepAlive(this);
				return result;
			}
		}

		public virtual unsafe int DrillNum
		{
			get
			{
				int result = 0;
				if (this.invalidate())
				{
					result = Module1.AperGetDrillNum(this.m_pAper);
				}
				GC.KeepAlive(this);
				return result;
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
					bool flag = 0 == Module1.ToolIsHidden((CGCTool*)this.m_pAper);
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
					// The native call takes a hidden flag, so the value is inverted: IsVisible =
					// false passes 1 and true passes 0.
					int num = (value != flag) ? 1 : 0;
					int visible = num;
					Module1.ToolSetHidden((CGCTool*)this.m_pAper, visible);
				}
				GC.KeepAlive(this);
			}
		}

		public virtual unsafe int TransCode
		{
			get
			{
				int result = 0;
				if (this.invalidate())
				{
					result = Module1.ToolGetTransCode((CGCApertureOrDrillTool*)this.m_pAper);
				}
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				if (this.invalidate())
				{
					Module1.ToolSetTransCode((CGCApertureOrDrillTool*)this.m_pAper, value, 0L);
				}
				GC.KeepAlive(this);
			}
		}

		public virtual unsafe GCB_APER_TYPE Type
		{
			get
			{
				int result = 0;
				if (this.invalidate())
				{
					result = Module1.AperGetType(this.m_pAper);
				}
				GC.KeepAlive(this);
				return (GCB_APER_TYPE)result;
			}
		}

		/// <summary>
		/// Dim1 and Dim2 are in the job's units; for a custom aperture they are its width and height.
		/// </summary>
		public virtual unsafe double Dim1
		{
			get
			{
				double result = 0.0;
				if (this.invalidate())
				{
					result = Module1.AperGetDim1(this.m_pAper);
				}
				GC.KeepAlive(this);
				return result;
			}
		}

		public virtual unsafe double Dim2
		{
			get
			{
				double result = 0.0;
				if (this.invalidate())
				{
					result = Module1.AperGetDim2(this.m_pAper);
				}
				GC.KeepAlive(this);
				return result;
			}
		}

		/// <summary>
		/// The name of a custom aperture (the name of the file it was made from); empty for a standard one.
		/// </summary>
		public virtual unsafe string CustomName
		{
			get
			{
				string result = string.Empty;
				if (this.invalidate())
				{
					result = Module1.AperGetCustomName(this.m_pAper);
				}
				GC.KeepAlive(this);
				return result;
			}
		}

		/// <summary>
		/// Makes this a standard aperture of the type with sizes dDim1, dDim2 in the job's units. VB
		/// callers spelling it SetNoncustom reach this member too.
		/// </summary>
		public virtual unsafe void SetNonCustom(GCB_APER_TYPE type, double dDim1, double dDim2)
		{
			if (this.invalidate())
			{
				Module1.AperSetNonCustom(this.m_pAper, (int)type, dDim1, dDim2);
			}
			GC.KeepAlive(this);
		}

		/// <summary>
		/// Makes this a custom aperture of the type from the custom-aperture (.cap) file; false when
		/// the file cannot be read.
		/// </summary>
		[return: MarshalAs(UnmanagedType.U1)]
		public virtual unsafe bool SetCustom(GCB_APER_TYPE type, string sFileName)
		{
			bool result = false;
			if (this.invalidate())
			{
				result = Module1.AperSetCustom(this.m_pAper, (int)type, sFileName) != 0;
			}
			GC.KeepAlive(this);
			return result;
		}

		public virtual unsafe void Mirror([MarshalAs(UnmanagedType.U1)] bool bAboutX)
		{
			if (this.invalidate())
			{
				int num = bAboutX ? 1 : 0;
				int flipX = num;
				Module1.ToolMirror((CGCApertureOrDrillTool*)this.m_pAper, flipX);
			}
			GC.KeepAlive(this);
		}

		public virtual unsafe ECAPList CreateCAPList()
		{
			ECAPList result = null;
			if (this.invalidate())
			{
				// Allocates a 56-byte native buffer that CapIteratorCreate fills in. The numbers
				// become 0-based, so list 1, aperture 3 is passed as 0 and 2.
				CAPIterator* ptr = (CAPIterator*)Module1.@new(56uL);
				bool isExceptional = false;
				CAPIterator* pCap;
				try
				{
					if (ptr != null)
					{
						pCap = Module1.CapIteratorCreate(ptr, Module1.GetCurrentJob(), m_nAperListNum - 1, m_nAperNum - 1, 0);
					}
					else
					{
						pCap = null;
					}
					// This line runs only when CapIteratorCreate has returned, so the finally
					// block frees the buffer only if that call threw. On success ECAPList keeps
					// the buffer. If the allocation gave null, ECAPList gets a null pointer and
					// its members report an error.
					isExceptional = true;
				}
				finally
				{
					if (!isExceptional)
					{
						Module1.delete(ptr, 56uL);
					}
				}
				result = new ECAPList(pCap);
			}
			GC.KeepAlive(this);
			return result;
		}

		/// <summary>
		/// Returns true only when the aperture number is in 1..16384, the list number is in 1..128
		/// and the pointer is non-null. For example, list 129 fails even with a valid pointer. Each
		/// failed call shows "Invalid EAper object." again.
		/// </summary>
		[return: MarshalAs(UnmanagedType.U1)]
		private unsafe bool invalidate()
		{
			bool result = true;
			int nAperNum = m_nAperNum;
			int nAperListNum = m_nAperListNum;
			if (nAperNum <= 0 || nAperNum > 16384 || nAperListNum <= 0 || nAperListNum > 128 || m_pAper == null)
			{
				Gf.DisplayPIErrMsg("Invalid EAper object.");
				result = false;
			}
			GC.KeepAlive(this);
			return result;
		}

		private unsafe CGCAperture* GetAperRef()
		{
			return Module1.DocGetAper(Module1.GetCurrentJob(), m_nAperListNum, m_nAperNum);
		}

		/// <summary>
		/// Releases nothing, and the aperture pointer is not freed here; the public Dispose only
		/// suppresses finalization.
		/// </summary>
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
