/*
 * Wraps a native CAP iterator built by the CreateCAPList methods of EAper and EComponent and
 * forwards to Module1. GoBeforeFirst, Set and First act on the iterator, while Type and Val1 to
 * Val4 read from its current state. Every member first checks for a null pointer; if it is null,
 * an error is shown and a default is returned.
 */
using System;
using System.Runtime.InteropServices;

namespace WeldeNor
{
	public class ECAPList : IDisposable
	{
		private unsafe CAPIterator* m_pCap;

		/// <summary>
		/// Leaves the pointer null, so every member of an object built this way reports "Invalid
		/// ECAPList object.".
		/// </summary>
		public unsafe ECAPList()
		{
			this.m_pCap = null;
		}

		internal unsafe ECAPList(CAPIterator* pCap)
		{
			this.m_pCap = pCap;
		}

		public virtual unsafe EDistance Val1
		{
			get
			{
				// A new EDistance is returned on each call. When the iterator is null, that
				// EDistance keeps its default value.
				EDistance eDistance = new EDistance();
				if (this.invalidate())
				{
					eDistance.Value = Module1.CapGetVal1(this.m_pCap);
				}
				GC.KeepAlive(this);
				return eDistance;
			}
		}

		public virtual unsafe EDistance Val2
		{
			get
			{
				EDistance eDistance = new EDistance();
				if (this.invalidate())
				{
					eDistance.Value = Module1.CapGetVal2(this.m_pCap);
				}
				GC.KeepAlive(this);
				return eDistance;
			}
		}

		public virtual unsafe EDistance Val3
		{
			get
			{
				EDistance eDistance = new EDistance();
				if (this.invalidate())
				{
					eDistance.Value = Module1.CapGetVal3(this.m_pCap);
				}
				GC.KeepAlive(this);
				return eDistance;
			}
		}

		public virtual unsafe EDistance Val4
		{
			get
			{
				EDistance eDistance = new EDistance();
				if (this.invalidate())
				{
					eDistance.Value = Module1.CapGetVal4(this.m_pCap);
				}
				GC.KeepAlive(this);
				return eDistance;
			}
		}

		public virtual unsafe int Type
		{
			get
			{
				int result = 0;
				if (this.invalidate())
				{
					result = Module1.CapGetType(this.m_pCap);
				}
				GC.KeepAlive(this);
				return result;
			}
		}

		public unsafe void GoBeforeFirst()
		{
			if (this.invalidate())
			{
				Module1.CapGoBeforeFirst(this.m_pCap);
			}
			GC.KeepAlive(this);
		}

		public unsafe void Set(int nAperListNum, int nAperNum)
		{
			if (this.invalidate())
			{
				// Takes 1-based numbers, as EAper does, and passes them 0-based. The trailing 0 is
				// the same value that EAper.CreateCAPList passes.
				Module1.CapSet(this.m_pCap, nAperListNum - 1, nAperNum - 1, 0);
			}
			GC.KeepAlive(this);
		}

		[return: MarshalAs(UnmanagedType.U1)]
		public unsafe bool First()
		{
			bool result = false;
			if (this.invalidate())
			{
				// Any nonzero native result counts as true.
				bool flag = 0 != Module1.CapFirst(this.m_pCap);
				result = flag;
			}
			GC.KeepAlive(this);
			return result;
		}

		[return: MarshalAs(UnmanagedType.U1)]
		public unsafe bool IsValid()
		{
			bool result = false;
			if (this.invalidate())
			{
				// Returns false both when the native check returns 0 and when the pointer is null,
				// so a false result alone does not tell the two cases apart.
				bool flag = 0 != Module1.CapIsValid(this.m_pCap);
				result = flag;
			}
			GC.KeepAlive(this);
			return result;
		}

		[return: MarshalAs(UnmanagedType.U1)]
		private unsafe bool invalidate()
		{
			bool result = true;
			if (this.m_pCap == null)
			{
				Gf.DisplayPIErrMsg("Invalid ECAPList object.");
				result = false;
			}
			GC.KeepAlive(this);
			return result;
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
