/*
 * Wraps one package, addressed by a 1-based package number, around a native CGCPackage reference
 * fetched at construction or by SetUseIthPackage. Each accessor except Index runs invalidate,
 * which requires the reference and a number in 1..16384. On failure it shows an error message;
 * getters return a default and setters write nothing. Length properties read native integer values
 * and convert them to inches through ConvKcuToInch with the board interface. PackageType maps
 * unknown native codes to 999.
 */
using System;
using System.Runtime.InteropServices;
using System.Xml.Serialization;


namespace MilaRen
{
    public partial class EPackage : IDisposable
    {
        private CGCPackage m_pPackage;
        private int m_nPackageNum;
        public EPackage(int nPackageNum)
        {
            m_nPackageNum = nPackageNum;
            m_pPackage = GetPackageRef();
        }
        /// <summary>
        /// A null reference and -1 make every checked accessor fail, while Index still returns -1.
        /// </summary>
        public EPackage()
        {
            m_pPackage = null;
            m_nPackageNum = -1;
        }

        private void Cleanup()
        {
        }

        virtual public int Index
        {
            get
            {
                return m_nPackageNum;
            }
        }
        virtual public  int PinCount
        {
            get
            {
                int nPkgPins = 0;
                if (invalidate())
                {
                    // The native pin count is cast to int; 0 is returned for an invalid object.
                    nPkgPins = (int)m_pPackage.get_PkgPins();
                }
                System.GC.KeepAlive(this);
                return nPkgPins;
            }
        }
        virtual public GCB_PACKAGE_TYPE PackageType
        {
            get
            {
                // 999 is both the invalid-object result and the fallback for native codes outside
                // 1..998: code 5 stays 5, while 0 or 1200 read as 999.
                int nPackageT = 999;
                if (invalidate())
                {
                    int packageType1 = m_pPackage.get_PackageType();
                    int packageType2 = (packageType1 < 1 || packageType1 > 998) ? nPackageT : packageType1;
                    nPackageT = packageType2;
                }
                System.GC.KeepAlive(this);
                return (GCB_PACKAGE_TYPE)(nPackageT);
            }
            set
            {
                if (invalidate())
                {
                    // The enum is narrowed to ushort for the native call.
                    m_pPackage.put_PackageType((ushort)value);
                }
                System.GC.KeepAlive(this);
                return;
            }
        }
        virtual public  EDistance Height
        {
            get
            {
                // Each distance getter converts on every call and returns a fresh EDistance, left
                // at its default when the object is invalid.
                EDistance dis = new EDistance();
                if (invalidate())
                {
                    double val;
                    long nPackHeight = m_pPackage.get_PackHeight();
                    val = GCPI_API.ConvKcuToInch(GCPI_API.GetGCBrdItf(), nPackHeight);
                    dis.Value = val;
                }
                System.GC.KeepAlive(this);
                return dis;
            }
        }
        virtual public  short PinSides
        {
            get
            {
                short n = 0;
                if (invalidate())
                {
                    // The native pin-side count is cast to short; the setter casts back to ushort,
                    // so writing -1 passes 65535.
                    n = (short)m_pPackage.get_PkgPinSides();
                }
                System.GC.KeepAlive(this);
                return n;
            }
            set
            {
                if (invalidate())
                {
                    m_pPackage.put_PkgPinSides((ushort)value);
                }
                System.GC.KeepAlive(this);
                return;
            }
        }
        virtual public  EDistance LeadPitch
        {
            get
            {
                EDistance dis = new EDistance();
                if (invalidate())
                {
                    double val;
                    long nPkgLeadPitch = m_pPackage.get_PkgLeadPitch();
                    val = GCPI_API.ConvKcuToInch(GCPI_API.GetGCBrdItf(), nPkgLeadPitch);
                    dis.Value = val;
                }
                System.GC.KeepAlive(this);
                return dis;
            }
        }
        virtual public EDistance LeadHeight
        {
            get
            {
                EDistance dis = new EDistance();
                if (invalidate())
                {
                    double val;
                    long nPackHeight = m_pPackage.get_PackHeight();
                    val = GCPI_API.ConvKcuToInch(GCPI_API.GetGCBrdItf(), nPackHeight);
                    dis.Value = val;
                }
                System.GC.KeepAlive(this);
                return dis;
            }
        }
        virtual public  EDistance DrillDiameter
        {
            get
            {
                EDistance dis = new EDistance();
                if (invalidate())
                {
                    double val;
                    // The native drill diameter goes through the same inch conversion as the other
                    // lengths.
                    long nDrillDiam = m_pPackage.get_PkgDrillDiam();
                    val = GCPI_API.ConvKcuToInch(GCPI_API.GetGCBrdItf(), nDrillDiam);
                    dis.Value = val;
                }
                System.GC.KeepAlive(this);
                return dis;
            }
        }
        virtual public  void SetUseIthPackage(int nPackageNum)
        {
            // The check runs on the current package, not on the new number, so an object in a
            // failed state cannot switch; the new number is checked only on the next access.
            if (invalidate())
            {
                m_nPackageNum = nPackageNum;
                // The reference is fetched again after the number is replaced; without this the
                // object would keep the old reference.
                m_pPackage = GetPackageRef();
            }
        }
        [return: MarshalAs(UnmanagedType.U1)]
        private bool invalidate()
        {
            int n;
            bool bValidated = true;
            n = m_nPackageNum;
            // 0, negatives and numbers above 16384 fail, as does a null reference.
            if (m_pPackage == null || n <= 0 || n > 16384)
            {
                Gf.DisplayPIErrMsg("Invalid EPackage object.");
                bValidated = false;
            }
            System.GC.KeepAlive(this);
            return bValidated;
        }

        /// <summary>
        /// Nothing is released here.
        /// </summary>
        protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {
        }
        public void Dispose()
        {
            Dispose(true);
            System.GC.SuppressFinalize(this);
            System.GC.KeepAlive(this);
        }
    }
}
