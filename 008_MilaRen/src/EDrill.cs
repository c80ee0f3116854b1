/*
 * Wraps one drill, addressed by a 1-based rack number and a 1-based drill number, around a native
 * CGCDrill reference fetched at construction. Every member except RackIndex and Index runs
 * invalidate first, which checks both numbers and the reference and shows an error message when
 * they fail. Getters then return 0, false or a default EDistance, and setters write nothing. Feed
 * converts the native integer feed to inches through the board interface, while the flag
 * properties map native integers to bool and back.
 */
using System;
using System.Runtime.InteropServices;
using System.Xml.Serialization;


namespace MilaRen
{
    public partial class EDrill : IDisposable
    {
        private CGCDrill m_pDrill ;
        private int m_nRackNum;
        private int m_nDrillNum;
        public EDrill(int nRackNum, int nDrillNum)
        {
            m_nRackNum = nRackNum;
            m_nDrillNum = nDrillNum;
            m_pDrill = GetDrillRef();
        }
        /// <summary>
        /// -1 numbers and a null reference make invalidate fail, so such a drill reports an error
        /// on every checked member.
        /// </summary>
        public EDrill()
        {
            m_pDrill = null;
            m_nRackNum = -1;
            m_nDrillNum = -1;
        }

        private void Cleanup()
        {

        }

        virtual public int RackIndex
        {
            get
            {
                return m_nRackNum;
            }
        }
        virtual public int Index
        {
            get
            {
                return m_nDrillNum;
            }
        }
        /// <summary>
        /// Reading it runs invalidate, so a false result also displays the error message.
        /// </summary>
        virtual public  bool IsInitialized
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                return invalidate();
            }
        }
        virtual public  EDistance Feed
        {
            get
            {
                EDistance dis = new EDistance();
                if (invalidate())
                {
                    double val;
                    // The native feed is an integer that ConvKcuToInch turns into inches using the
                    // current board interface; the conversion is skipped when the object is
                    // invalid, leaving the default EDistance.
                    long nSingleFeed = m_pDrill.get_Feed();
                    val = GCPI_API.ConvKcuToInch(GCPI_API.GetGCBrdItf(), nSingleFeed);
                    dis.Value = val;
                }
                System.GC.KeepAlive(this);
                return dis;
            }
        }
        virtual public int Spindle
        {
            get
            {
                int nSpindle = 0;
                if (invalidate())
                {
                    nSpindle = m_pDrill.get_Spindle();
                }
                System.GC.KeepAlive(this);
                return nSpindle;
            }
        }
        virtual public int TCode
        {
            get
            {
                int nTCode = 0;
                if (invalidate())
                {
                    // TCode is read from the native DCode value and cast to int.
                    nTCode = (int)m_pDrill.get_DCode();
                }
                System.GC.KeepAlive(this);
                return nTCode;
            }
        }
        virtual public bool IsVisible
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool b = false;
                if (invalidate())
                {
                    bool condition = 0 != m_pDrill.IsVisible();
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
                bool condition =true;
                if (invalidate())
                {
                    condition = value == condition;
                    int bVal = condition ? 1 : 0;
                    m_pDrill.SetVisible(bVal);
                }
                System.GC.KeepAlive(this);
                return;
            }
        }
        virtual public  bool IsPlated
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool b = false;
                if (invalidate())
                {
                    // Any nonzero native value means plated.
                    bool condition = 0 != m_pDrill.GetIsPlated();
                    bool bVal = condition;
                    b = bVal;
                }
                System.GC.KeepAlive(this);
                return b;
            }

            [param: MarshalAs(UnmanagedType.U1)]
            set
            {
                bool condition = true;
                if (invalidate())
                {
                    condition = value == condition;
                    int bVal = condition ? 1 : 0;
                    m_pDrill.PutIsPlated(bVal);
                }
                System.GC.KeepAlive(this);
                return;
            }
        }
        [return: MarshalAs(UnmanagedType.U1)]
        private bool invalidate()
        {
            int n;
            int n2;
            bool bValidated = true;
            n = m_nDrillNum;
            n2 = m_nRackNum;
            // Drill numbers 1..16384 and rack numbers 1..128 pass, the same limits EAper uses for
            // aperture and list numbers.
            if (n <= 0 || n > 16384 || n2 <= 0 || n2 > 128 || m_pDrill == null)
            {
                Gf.DisplayPIErrMsg("Invalid EDrill object.");
                bValidated = false;
            }

            System.GC.KeepAlive(this);
            return bValidated;
        }

        /// <summary>
        /// Dispose releases nothing and leaves the native reference in place.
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
