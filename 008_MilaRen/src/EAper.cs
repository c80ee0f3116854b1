/*
 * Wraps one aperture, addressed by a 1-based aperture list number and a 1-based aperture number,
 * around a native CGCAperture reference fetched at construction. Each property and method except
 * ListIndex and Index first calls invalidate, which checks both numbers and the reference. When
 * that check fails it shows an error message, and the member returns its default (0, false or
 * null) or skips the write. Reads and writes go straight to the native object, and GC.KeepAlive
 * keeps the wrapper reachable until each native call has returned. CreateCAPList hands the same
 * numbers, made 0-based, to a new iterator wrapped in ECAPList.
 */
using System;
using System.Runtime.InteropServices;
using System.Xml.Serialization;


namespace MilaRen
{
    public partial class EAper : IDisposable
    {
        private CGCAperture m_pAper;
        private int m_nAperListNum;
        private int m_nAperNum;
        /// <summary>
        /// GetAperRef takes no arguments, so both numbers are already in the fields by the time it
        /// runs.
        /// </summary>
        public EAper(int nAperListNum, int nAperNum)
        {
            m_nAperListNum = nAperListNum;
            m_nAperNum = nAperNum;
            m_pAper = GetAperRef();
        }
        /// <summary>
        /// A null reference and -1 numbers make invalidate fail, so every checked member reports an
        /// error and returns its default.
        /// </summary>
        public EAper()
        {
            m_pAper = null;
            m_nAperListNum = -1;
            m_nAperNum = -1;
        }

        private void Cleanup()
        {
        }

        virtual public int ListIndex
        {
            get
            {
                return m_nAperListNum;
            }
        }
        virtual public int Index
        {
            get
            {
                return m_nAperNum;
            }
        }
        /// <summary>
        /// Reading this runs invalidate, so a false result also displays the error message.
        /// </summary>
        virtual  public bool IsInitialized
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                return invalidate();
            }
        }
        virtual public int DCode
        {
            get
            {
                int dcode = 0;
                if (invalidate())
                {
                    dcode = (int)m_pAper.get_DCode();
                }
                System.GC.KeepAlive(this);
                return dcode;
            }
        }
        virtual public int DrillNum
        {
            get
            {
                int nDrillNum = 0;
                if (invalidate())
                {
                    nDrillNum = m_pAper.GetDrillNum();
                }
                System.GC.KeepAlive(this);
                return nDrillNum;
            }
        }
        virtual public int TransCode
        {
            get
            {
                int transcode = 0;
                if (invalidate())
                {
                    transcode = m_pAper.get_TransCode();
                }
                System.GC.KeepAlive(this);
                return transcode;
            }
            set
            {
                if (invalidate())
                {
                    m_pAper.Set_TransCode(value);
                }

                System.GC.KeepAlive(this);
                return;
            }
        }
        virtual public   bool IsVisible
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool b = false;
                if (invalidate())
                {
                    // Any nonzero native value reads as true.
                    bool condition = 0 != m_pAper.IsVisible();
                    bool bVal = condition;
                    b = bVal;
                }
                System.GC.KeepAlive(this);
                return b;
            }

            [param: MarshalAs(UnmanagedType.U1)]
            set
            {
                // The local starts as true only so the incoming value can be compared with it;
                // true writes 1 and false writes 0.
                bool condition = true;
                if (invalidate())
                {
                    condition = value == condition;
                    int bVal = condition ? 1 : 0;
                    m_pAper.SetVisible(bVal);
                }
                System.GC.KeepAlive(this);
                return;
            }
        }
        virtual public   ECAPList CreateCAPList()
        {
            ECAPList fownd = null;
            if (invalidate())
            {
                int nAperListNum, nAperNum;
                // Public numbers are 1-based while the iterator takes 0-based ones: list 2 and
                // aperture 10 become 1 and 9.
                nAperNum = m_nAperNum - 1;
                nAperListNum = m_nAperListNum - 1;
                CAPIterator pCap = new CAPIterator(GCPI_API.GetGCBrdItf(), nAperListNum, nAperNum, 0);
                fownd  =  new ECAPList(pCap);
            }
            System.GC.KeepAlive(this);
            return fownd;
        }
        [return: MarshalAs(UnmanagedType.U1)]
        private bool invalidate()
        {
            int nInt;
            int anInt;
            bool bValidated = true;
            nInt = m_nAperNum;
            anInt = m_nAperListNum;
            // Aperture numbers 1..16384 and list numbers 1..128 pass; 0, negatives and the -1 left
            // by the default constructor all fail, as does a null reference.
            if (nInt <= 0 || nInt > 16384 || anInt <= 0 || anInt > 128 || m_pAper == null)
            {
                Gf.DisplayPIErrMsg("Invalid EAper object.");
                bValidated = false;
            }


            System.GC.KeepAlive(this);
            return bValidated;
        }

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
