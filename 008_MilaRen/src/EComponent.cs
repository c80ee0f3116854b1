/*
 * Wraps one board component, addressed by a 1-based component number, around a native CGCComponent
 * reference obtained at construction. Each accessor except Index first calls invalidate, which
 * needs the reference to be set and the number to lie in 1..16384. On failure it shows an error
 * message; the getter then returns a default and the setter writes nothing. Getters that produce
 * enum values map out-of-range native codes to a fallback before casting, and the package number
 * is shifted between the 1-based public form and the native 0-based form. GetPinShape and
 * CreateCAPList both map 1-based public numbers onto native calls, the latter returning an
 * ECAPList over a new iterator for this component.
 */
using System;
using System.Runtime.InteropServices;
using System.Xml.Serialization;


namespace MilaRen
{
    public partial class EComponent : IDisposable
    {
        private CGCComponent m_pComp;
        private int m_nCompNum;
        public EComponent(int nComponentNum)
        {
            m_nCompNum = nComponentNum;
            m_pComp = GetCompRef();
        }
        /// <summary>
        /// A null reference and -1 make invalidate fail, so a default-constructed component reports
        /// an error on every accessor except Index.
        /// </summary>
        public EComponent()
        {
            m_pComp = null;
            m_nCompNum = -1;
        }

        private void Cleanup()
        {
        }

        /// <summary>
        /// Index reads the stored number without validation, so it returns -1 for a
        /// default-constructed object.
        /// </summary>
        virtual public int Index
        {
            get
            {
                return m_nCompNum;
            }
        }
        virtual public int PinNums
        {
            get
            {
                int n = 0;
                if (invalidate())
                {
                    // The native pin count is cast to int; GetPinShape uses the same count as its
                    // upper bound.
                    n = (int)m_pComp.GetNumberPins();
                }

                System.GC.KeepAlive(this);
                return n;
            }
        }
        virtual public int PackageIndex
        {
            get
            {
                // -1 is returned when the object is invalid; otherwise the native 0-based number
                // is raised by one, so native 4 reads as 5.
                int nPackageIndex = -1;
                if (invalidate())
                {
                    nPackageIndex = (int)m_pComp.GetPackageNumber() + 1;
                }
                System.GC.KeepAlive(this);
                return nPackageIndex;
            }
            set
            {
                if (invalidate())
                {
                    // Values of 0 or below are ignored without an error. Positive values are
                    // shifted from 1-based to the native 0-based number.
                    if (value > 0)
                        m_pComp.SetPackageNumber((uint)(value - 1));
                }

                System.GC.KeepAlive(this);
                return;
            }
        }
        virtual public  GCB_PART_TYPE Type
        {
            get
            {
                int nType = 0;
                if (invalidate())
                {
                    int type1 = m_pComp.get_CompType();
                    // Native codes outside 1..33 become 0 before the cast: 12 stays 12, while 0,
                    // -3 or 40 all read as GCB_PART_TYPE value 0.
                    int type2 = (type1 < 1 || type1 > 33) ? nType : type1;

                    nType = type2;
                }
                System.GC.KeepAlive(this);
                return (GCB_PART_TYPE)(nType);
            }
            set
            {
                if (invalidate())
                {
                    // The enum value is passed through without the 1..33 check the getter applies.
                    m_pComp.SetCompType((int)value);
                }
                System.GC.KeepAlive(this);
                return;
            }
        }
        /// <summary>
        /// Value1 and Value2 read and write the native spec arm values as raw doubles, with no unit
        /// conversion in this wrapper; an invalid object reads as 0.
        /// </summary>
        virtual public   double Value1
        {
            get
            {
                double dSpArm1 = 0;
                if (invalidate())
                {
                    dSpArm1 = m_pComp.get_CompSpecsArm1();
                }
                System.GC.KeepAlive(this);
                return dSpArm1;
            }
            set
            {
                if (invalidate())
                {
                    m_pComp.SetCompSpecArm1(value);
                }
                System.GC.KeepAlive(this);
                return;
            }
        }
        virtual public  double Value2
        {
            get
            {
                double dSpArm2 = 0;
                if (invalidate())
                {
                    dSpArm2 = m_pComp.get_CompSpecsArm2();
                }
                System.GC.KeepAlive(this);
                return dSpArm2;
            }
            set
            {
                if (invalidate())
                {
                    m_pComp.SetCompSpecArm2(value);
                }
                System.GC.KeepAlive(this);
                return;
            }
        }
        /// <summary>
        /// The four tolerance properties follow the same pattern: raw doubles, 0 when the object is
        /// invalid, no write when it is invalid.
        /// </summary>
        virtual public  double PosTol1
        {
            get
            {
                double dPosTolArm1 = 0;
                if (invalidate())
                {
                    dPosTolArm1 = m_pComp.get_CompSpecsPosArm1();
                }
                System.GC.KeepAlive(this);
                return dPosTolArm1;
            }
            set
            {
                if (invalidate())
                {
                    m_pComp.SetCompSpecPosArm1(value);
                }
                System.GC.KeepAlive(this);
                return;
            }
        }
        virtual public double PosTol2
        {
            get
            {
                double dPosTolArm2 = 0;
                if (invalidate())
                {
                    dPosTolArm2 = m_pComp.get_CompSpecsPosArm2();
                }
                System.GC.KeepAlive(this);
                return dPosTolArm2;
            }
            set
            {
                if (invalidate())
                {
                    m_pComp.SetCompSpecPosArm2(value);
                }
                System.GC.KeepAlive(this);
                return;
            }
        }
        virtual public double NegTol1
        {
            get
            {
                double dNegTolArm1 = 0;
                if (invalidate())
                {
                    dNegTolArm1 = m_pComp.get_CompSpecsNegArm1();
                }
                System.GC.KeepAlive(this);
                return dNegTolArm1;
            }
            set
            {
                if (invalidate())
                {
                    m_pComp.SetCompSpecNegArm1(value);
                }
                System.GC.KeepAlive(this);
                return;
            }
        }
        virtual public  double NegTol2
        {
            get
            {
                double dNegTolArm2 = 0;
                if (invalidate())
                {
                    dNegTolArm2 = m_pComp.get_CompSpecsNegArm2();
                }
                System.GC.KeepAlive(this);
                return dNegTolArm2;
            }
            set
            {
                if (invalidate())
                {
                    m_pComp.SetCompSpecNegArm2(value);
                }
                System.GC.KeepAlive(this);
                return;
            }
        }
        virtual public  GCB_UNITS Units1
        {
            get
            {
                int nUnit = 0;
                if (invalidate())
                {
                    int nUnits1 = (int)m_pComp.get_CompSpecsUnitsArm1();
                    // Native unit codes outside 0..3 fall back to 0: code 2 stays 2, while code 7
                    // reads as GCB_UNITS value 0.
                    int nGCB_UNITS = (nUnits1 < 0 || nUnits1 > 3) ? nUnit : nUnits1;
                    nUnit = nGCB_UNITS;
                }
                System.GC.KeepAlive(this);
                return (GCB_UNITS)(nUnit);
            }
            set
            {
                if (invalidate())
                {
                    // The enum is written as an unsigned code without the 0..3 check the getter
                    // applies.
                    m_pComp.SetCompSpecUnitsArm1((uint)value);
                }
                System.GC.KeepAlive(this);
                return;
            }
        }
        virtual public GCB_UNITS Units2
        {
            get
            {
                int nUnit = 0;
                if (invalidate())
                {
                    // Units2 applies the same 0..3 fallback to the second arm's unit code.
                    int nUnits2 = (int)m_pComp.get_CompSpecsUnitsArm2();
                    int nGCB_UNITS = (nUnits2 < 0 || nUnits2 > 3) ? nUnit : nUnits2;
                    nUnit = nGCB_UNITS;
                }
                System.GC.KeepAlive(this);
                return (GCB_UNITS)(nUnit);
            }
            set
            {
                if (invalidate())
                {
                    m_pComp.SetCompSpecUnitsArm2((uint)value);
                }
                System.GC.KeepAlive(this);
                return;
            }
        }
        virtual public  bool Polarized
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool b = false;
                if (invalidate())
                {
                    // Only a native value of exactly 1 reads as true; 0, 2 or any other value
                    // reads as false.
                    bool condition = 1 == m_pComp.get_CompPolarity();
                    bool bVal = condition;
                    b = bVal;
                }
                System.GC.KeepAlive(this);
                return b;
            }

            [param: MarshalAs(UnmanagedType.U1)]
            set
            {
                bool bValue = true;
                // The 1 or 0 is computed before validation, but it is written only if invalidate
                // passes.
                int nVal = value == bValue ? 1 : 0;
                if (invalidate())
                {
                    m_pComp.SetCompPolarity(nVal);
                }
                System.GC.KeepAlive(this);
                return;
            }
        }
        virtual public  GCB_APER_TYPE GetPinShape(int nPinNum)
        {
            // Starts at the undefined-D-code aperture type, which is also the result when the
            // object or the pin number is rejected.
            GCB_APER_TYPE aperTypBADPinShape = GCB_APER_TYPE.GCBAT_APER_TYPE_UNDEFINED_DCODE;
            if (invalidate())
            {
                // Pins are 1-based: with 8 pins, numbers 1..8 are accepted, while 0 or 9 display
                // error 128 instead.
                if (nPinNum >= 1 &&  (int)(m_pComp.GetNumberPins()) >= nPinNum)
                {
                    aperTypBADPinShape = (GCB_APER_TYPE)GCPI_API.GetPinShapeHelper(m_pComp, nPinNum);
                }
                else
                {
                    Gf.DisplayPIErrMsg(128);
                }
            }

            System.GC.KeepAlive(this);
            return aperTypBADPinShape;
        }
        virtual public ECAPList CreateCAPList()
        {
            ECAPList cl = null;
            if (invalidate())
            {
                int nCompNum = m_nCompNum - 1;
                // The 1-based component number becomes 0-based and is passed second, with 0 first
                // and 3 last; EAper passes its list and aperture numbers with 0 last instead.
                CAPIterator pCap = new CAPIterator(GCPI_API.GetGCBrdItf(), 0, nCompNum, 3);
                cl = new ECAPList(pCap);
            }

            System.GC.KeepAlive(this);
            return cl;
        }
        [return: MarshalAs(UnmanagedType.U1)]
        private bool invalidate()
        {
            bool b = true;
            int n = m_nCompNum;
            // 0, negatives and anything above 16384 are rejected, as is a null reference.
            if (m_pComp == null || n <= 0 || n > 16384)
            {
                Gf.DisplayPIErrMsg("Invalid EComponent object.");
                b = false;
            }
            System.GC.KeepAlive(this);
            return b;
        }

        /// <summary>
        /// Nothing is released here, so disposing a component leaves the native reference
        /// untouched.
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
