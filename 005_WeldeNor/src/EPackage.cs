/*
 * Wraps one package of the current job, addressed by a 1-based number, and reads or writes its
 * properties through Module1 calls on the pointer fetched from the job. Every member first runs
 * invalidate; on failure it shows an error and getters return null, 0 or a default EDistance.
 * Length values arrive in a native integer form and are converted with the current job.
 * SetUseIthPackage lets the same object re-point to another package, refetching the pointer.
 */
using System;
using System.Runtime.InteropServices;

namespace WeldeNor
{
	public partial class EPackage : IDisposable
	{
		private unsafe CGCPackage* m_pPackage;

		private int m_nPackageNum;

		public unsafe EPackage(int nPackageNum)
		{
			this.m_nPackageNum = nPackageNum;
			this.m_pPackage = this.GetPackageRef();
		}

		public unsafe EPackage()
		{
			this.m_pPackage = null;
			this.m_nPackageNum = -1;
		}

		public virtual int Index => this.m_nPackageNum;

		public virtual unsafe string Name
		{
			get
			{
				// Returns null, not an empty string, when the object is invalid.
				string result = null;
				if (this.invalidate())
				{
					result = Module1.PackageGetName(this.m_pPackage);
				}
				GC.KeepAlive(this);
				return result;
			}
		}

		public virtual unsafe int PinCount
		{
			get
			{
				int result = 0;
				if (this.invalidate())
				{
					result = (int)Module1.PackageGetPinCount(this.m_pPackage);
				}
				GC.KeepAlive(this);
				return result;
			}
		}

		public virtual unsafe GCB_PACKAGE_TYPE PackageType
		{
			get
			{
				// Fallback type, used when the object is invalid or the native value is out of
				// range.
				int num = 999;
				if (this.invalidate())
				{
					int num2 = Module1.PackageGetType(this.m_pPackage);
					int num3;
					// Keeps native values 1..998. 0 and negatives wrap to large unsigned values,
					// and 999 or more exceeds 997; all of these give 999. For example, native 0
					// returns 999.
					if ((uint)(num2 - 1) > 997u)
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
				return (GCB_PACKAGE_TYPE)num;
			}
			set
			{
				if (this.invalidate())
				{
					// Truncated to 16 bits, so a value of 65536 would be stored as 0.
					Module1.PackageSetType(this.m_pPackage, (ushort)value);
				}
				GC.KeepAlive(this);
			}
		}

		public virtual unsafe EDistance Height
		{
			get
			{
				EDistance eDistance = new EDistance();
				if (this.invalidate())
				{
					double value = 0.0;
					// Converted from the native integer form with the job current at the time of
					// the call, as are the other EDistance getters here.
					long uIntForm = Module1.PackageGetHeight(this.m_pPackage);
					value = Module1.ConvertUIntToDistance(Module1.GetCurrentJob(), uIntForm);
					eDistance.Value = value;
				}
				GC.KeepAlive(this);
				return eDistance;
			}
		}

		public virtual unsafe short PinSides
		{
			get
			{
				short result = 0;
				if (this.invalidate())
				{
					// Narrowed to short; the setter casts back to ushort, so a negative value is
					// stored wrapped.
					result = (short)Module1.PackageGetPinSides(this.m_pPackage);
				}
				GC.KeepAlive(this);
				return result;
			}
			set
			{
				if (this.invalidate())
				{
					Module1.PackageSetPinSides(this.m_pPackage, (ushort)value);
				}
				GC.KeepAlive(this);
			}
		}

		public virtual unsafe EDistance LeadPitch
		{
			get
			{
				EDistance eDistance = new EDistance();
				if (this.invalidate())
				{
					double value = 0.0;
					long uIntForm = Module1.PackageGetLeadPitch(this.m_pPackage);
					value = Module1.ConvertUIntToDistance(Module1.GetCurrentJob(), uIntForm);
					eDistance.Value = value;
				}
				GC.KeepAlive(this);
				return eDistance;
			}
		}

		public virtual unsafe EDistance LeadHeight
		{
			get
			{
				EDistance eDistance = new EDistance();
				if (this.invalidate())
				{
					double value = 0.0;
					long uIntForm = Module1.PackageGetLeadHeight(this.m_pPackage);
					value = Module1.ConvertUIntToDistance(Module1.GetCurrentJob(), uIntForm);
					eDistance.Value = value;
				}
				GC.KeepAlive(this);
				return eDistance;
			}
		}

		public virtual unsafe EDistance DrillDiameter
		{
			get
			{
				EDistance eDistance = new EDistance();
				if (this.invalidate())
				{
					double value = 0.0;
					long uIntForm = Module1.PackageGetDrillDiameter(this.m_pPackage);
					value = Module1.ConvertUIntToDistance(Module1.GetCurrentJob(), uIntForm);
					eDistance.Value = value;
				}
				GC.KeepAlive(this);
				return eDistance;
			}
		}

		/// <summary>
		/// Re-points only when the object already passes invalidate, so an EPackage built without a
		/// number shows the error and stays unresolved. The new number is not checked here; the
		/// next member call checks it.
		/// </summary>
		public virtual unsafe void SetUseIthPackage(int nPackageNum)
		{
			if (this.invalidate())
			{
				m_nPackageNum = nPackageNum;
				m_pPackage = GetPackageRef();
			}
		}

		[return: MarshalAs(UnmanagedType.U1)]
		private unsafe bool invalidate()
		{
			bool result = true;
			int num = m_nPackageNum;
			// Valid only with a non-null pointer and a number in 1..16384.
			if (m_pPackage == null || num <= 0 || num > 16384)
			{
				Gf.DisplayPIErrMsg("Invalid EPackage object.");
				result = false;
			}
			GC.KeepAlive(this);
			return result;
		}

		private unsafe CGCPackage* GetPackageRef()
		{
			return Module1.DocGetPackage(Module1.GetCurrentJob(), m_nPackageNum);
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
