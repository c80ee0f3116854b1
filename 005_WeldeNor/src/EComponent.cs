/*
 * Wraps one component of the current job, addressed by a 1-based number, and forwards reads and
 * writes to Module1 calls on the pointer fetched at construction. Every member first runs
 * invalidate, which checks the pointer and the number; on failure it shows an error and the member
 * returns a default. Several getters clamp native values into the range of their enum, and
 * PackageIndex converts between the native 0-based index and a 1-based index. CreateCAPList builds
 * a native iterator for the component and passes it to ECAPList.
 */
using System;
using System.Runtime.InteropServices;

namespace WeldeNor
{
	public partial class EComponent : IDisposable
	{
		/// <summary>
		/// Set only by the constructors from the job that was current when the wrapper was built.
		/// </summary>
		private unsafe CGCComponent* m_pComp;

		private int m_nCompNum;

		/// <summary>
		/// The number is not checked here; invalidate reports a bad number on the first member
		/// call.
		/// </summary>
		public unsafe EComponent(int nComponentNum)
		{
			this.m_nCompNum = nComponentNum;
			this.m_pComp = this.GetCompRef();
		}

		public unsafe EComponent()
		{
			this.m_pComp = null;
			this.m_nCompNum = -1;
		}

		public virtual int Index => this.m_nCompNum;

		public virtual unsafe int PinNums
		{
			get
			{
				int result = 0;
				if (this.invalidate())
				{
					result = (int)Module1.CompGetPinCount(this.m_pComp);
				}
				GC.KeepAlive(this);
				return result;
			}
		}

		public virtual unsafe int PackageIndex
		{
			get
			{
				int result = -1;
				if (this.invalidate())
				{
					// The native index is 0-based and is returned 1-based, so native 0 returns 1.
					// An invalid object returns -1 rather than 0.
					result = (int)(Module1.CompGetPackageIndex(this.m_pComp) + 1);
				}
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				// Values of 0 or less are ignored without an error message. Setting 5 stores
				// native index 4.
				if (this.invalidate() && value > 0)
				{
					Module1.CompSetPackageIndex(this.m_pComp, (uint)(value - 1));
				}
				GC.KeepAlive(this);
			}
		}

		public virtual unsafe GCB_PART_TYPE Type
		{
			get
			{
				int num = 0;
				if (this.invalidate())
				{
					int num2 = Module1.CompGetType(this.m_pComp);
					int num3;
					// The unsigned compare keeps only native values 1..33. Native 0 wraps to a
					// huge number and 34 gives 33; both exceed 32, so both map to 0.
					if ((uint)(num2 - 1) > 32u)
					{
						num3 = num;
					}
					else
					{
						num3 = num2;
					}
					num = num3;
				}
				GC.KeepAlive(this);
				return (GCB_PART_TYPE)num;
			}
			set
			{
				if (this.invalidate())
				{
					Module1.CompSetType(this.m_pComp, (int)value);
				}
				GC.KeepAlive(this);
			}
		}

		public virtual unsafe double Value1
		{
			get
			{
				double result = 0.0;
				if (this.invalidate())
				{
					result = Module1.CompGetValue1(this.m_pComp);
				}
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				if (this.invalidate())
				{
					Module1.CompSetValue1(this.m_pComp, value);
				}
				GC.KeepAlive(this);
			}
		}

		public virtual unsafe double Value2
		{
			get
			{
				double result = 0.0;
				if (this.invalidate())
				{
					result = Module1.CompGetValue2(this.m_pComp);
				}
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				if (this.invalidate())
				{
					Module1.CompSetValue2(this.m_pComp, value);
				}
				GC.KeepAlive(this);
			}
		}

		public virtual unsafe double PosTol1
		{
			get
			{
				double result = 0.0;
				if (this.invalidate())
				{
					result = Module1.CompGetPosTol1(this.m_pComp);
				}
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				if (this.invalidate())
				{
					Module1.CompSetPosTol1(this.m_pComp, value);
				}
				GC.KeepAlive(this);
			}
		}

		public virtual unsafe double PosTol2
		{
			get
			{
				double result = 0.0;
				if (this.invalidate())
				{
					result = Module1.CompGetPosTol2(this.m_pComp);
				}
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				if (this.invalidate())
				{
					Module1.CompSetPosTol2(this.m_pComp, value);
				}
				GC.KeepAlive(this);
			}
		}

		public virtual unsafe double NegTol1
		{
			get
			{
				double result = 0.0;
				if (this.invalidate())
				{
					result = Module1.CompGetNegTol1(this.m_pComp);
				}
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				if (this.invalidate())
				{
					Module1.CompSetNegTol1(this.m_pComp, value);
				}
				GC.KeepAlive(this);
			}
		}

		public virtual unsafe double NegTol2
		{
			get
			{
				double result = 0.0;
				if (this.invalidate())
				{
					result = Module1.CompGetNegTol2(this.m_pComp);
				}
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				if (this.invalidate())
				{
					Module1.CompSetNegTol2(this.m_pComp, value);
				}
				GC.KeepAlive(this);
			}
		}

		public virtual unsafe GCB_UNITS Units1
		{
			get
			{
				int num = 0;
				if (this.invalidate())
				{
					int num2 = (int)Module1.CompGetUnits1(this.m_pComp);
					int num3;
					// The unsigned compare keeps 0..3. A negative native value wraps to a large
					// number and, like 4 or more, becomes 0.
					if ((uint)num2 > 3u)
					{
						num3 = num;
					}
					else
					{
						num3 = num2;
					}
					num = num3;
				}
				GC.KeepAlive(this);
				return (GCB_UNITS)num;
			}
			set
			{
				if (this.invalidate())
				{
					Module1.CompSetUnits1(this.m_pComp, (uint)value);
				}
				GC.KeepAlive(this);
			}
		}

		public virtual unsafe GCB_UNITS Units2
		{
			get
			{
				int num = 0;
				if (this.invalidate())
				{
					int num2 = (int)Module1.CompGetUnits2(this.m_pComp);
					int num3;
					if ((uint)num2 > 3u)
					{
						num3 = num;
					}
					else
					{
						num3 = num2;
					}
					num = num3;
				}
				GC.KeepAlive(this);
				return (GCB_UNITS)num;
			}
			set
			{
				if (this.invalidate())
				{
					Module1.CompSetUnits2(this.m_pComp, (uint)value);
				}
				GC.KeepAlive(this);
			}
		}

		public virtual unsafe bool Polarized
		{
			[return: MarshalAs(UnmanagedType.U1)]
			get
			{
				bool result = false;
				if (this.invalidate())
				{
					// Only an exact native 1 reads as true, so 2 reads as false.
					bool flag = Module1.CompGetPolarized(this.m_pComp) == 1;
					result = flag;
				}
				GC.KeepAlive(this);
				return result;
			}
			[param: MarshalAs(UnmanagedType.U1)]
			set
			{
				bool flag = true;
				// Not inverted, unlike the hidden flag of tools: true passes 1 and false passes 0.
				int num = (value == flag) ? 1 : 0;
				int polarized = num;
				if (this.invalidate())
				{
					Module1.CompSetPolarized(this.m_pComp, polarized);
				}
				GC.KeepAlive(this);
			}
		}

		public virtual unsafe GCB_APER_TYPE GetPinShape(int nPinNum)
		{
			// This value is returned as is when the object is invalid or the pin number is out of
			// range.
			int num = 14;
			if (this.invalidate())
			{
				// Pins are 1-based. With 8 pins, 1..8 are accepted, while 0 or 9 shows error 128
				// and returns the default.
				if (nPinNum >= 1 && nPinNum <= (int)Module1.CompGetPinCount(this.m_pComp))
				{
					num = Module1.GetPinShapeHelper(this.m_pComp, nPinNum);
				}
				else
				{
					Gf.DisplayPIErrMsg(128);
				}
			}
			GC.KeepAlive(this);
			return (GCB_APER_TYPE)num;
		}

		public virtual unsafe ECAPList CreateCAPList()
		{
			ECAPList result = null;
			if (this.invalidate())
			{
				CAPIterator* ptr = (CAPIterator*)Module1.@new(56uL);
				bool isExceptional = false;
				CAPIterator* pCap;
				try
				{
					if (ptr != null)
					{
						// The component number becomes 0-based here. The list argument is 0 and
						// the last argument is 3, where EAper passes list and aperture numbers and
						// 0. The buffer is handled as in EAper.CreateCAPList: it is freed only if
						// CapIteratorCreate throws.
						int vertexOrderNum = m_nCompNum - 1;
						pCap = Module1.CapIteratorCreate(ptr, Module1.GetCurrentJob(), 0, vertexOrderNum, 3);
					}
					else
					{
						pCap = null;
					}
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

		[return: MarshalAs(UnmanagedType.U1)]
		private unsafe bool invalidate()
		{
			bool result = true;
			int num = m_nCompNum;
			// Valid only with a non-null pointer and a number in 1..16384. The parameterless
			// constructor's -1 always fails.
			if (m_pComp == null || num <= 0 || num > 16384)
			{
				Gf.DisplayPIErrMsg("Invalid EComponent object.");
				result = false;
			}
			GC.KeepAlive(this);
			return result;
		}

		private unsafe CGCComponent* GetCompRef()
		{
			return Module1.DocGetComp(Module1.GetCurrentJob(), m_nCompNum);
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
