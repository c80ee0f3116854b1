/*
 * Wraps a CAPIterator handed over by EAper.CreateCAPList or EComponent.CreateCAPList, and exposes
 * the type and four distance values the iterator reports, plus the calls that position it. Each
 * member first checks, through invalidate, only that the iterator reference is present. The
 * parameterless constructor leaves it null, so such an object reports an error on every call and
 * returns 0, false or a fresh EDistance. Type and Val1 to Val4 read whatever entry the native
 * iterator currently holds after GoBeforeFirst, First or Set have moved it.
 */
using System;
using System.Linq;
using System.Runtime.InteropServices;
using System.Xml.Serialization;


namespace MilaRen
{
    public class ECAPList : IDisposable
    {
        CAPIterator m_pCap;
        public ECAPList()
        {
            m_pCap = null;
        }

        internal ECAPList(CAPIterator pCap)
        {
            m_pCap = pCap;
        }

        private void Cleanup()
        {
        }



        virtual public int Type
        {
            get
            {
                int nCapType = 0;
                if (invalidate())
                {
                    nCapType =  m_pCap.get_Type();
                }
                System.GC.KeepAlive(this);
                return nCapType;
            }
        }
        virtual public EDistance Val1
        {
            get
            {
                // A new EDistance is built on every read, so callers get separate objects, and an
                // invalid list yields one with its default Value.
                EDistance dis = new EDistance();
                if (invalidate())
                {
                    dis.Value = m_pCap.GetVal1();
                }
                System.GC.KeepAlive(this);
                return dis;
            }
        }
        virtual public EDistance Val2
        {
            get
            {
                EDistance dis = new EDistance();
                if (invalidate())
                {
                    dis.Value = m_pCap.GetVal2();
                }
                System.GC.KeepAlive(this);
                return dis;
            }
        }
        virtual public EDistance Val3
        {
            get
            {
                EDistance dis = new EDistance();
                if (invalidate())
                {
                    dis.Value = m_pCap.GetVal3();
                }
                System.GC.KeepAlive(this);
                return dis;
            }
        }
        virtual public EDistance Val4
        {
            get
            {
                EDistance dis = new EDistance();
                if (invalidate())
                {
                    dis.Value = m_pCap.GetVal4();
                }
                System.GC.KeepAlive(this);
                return dis;
            }
        }
        public void GoBeforeFirst()//set the iterator back to its initial state so that a First() will return the first aperture.
        {
            if (invalidate())
            {
                m_pCap.GoBeforeFirst();
            }

            System.GC.KeepAlive(this);
            return;
        }
        public void Set(int nAperListNum, int nAperNum)
        {
            if (invalidate())
            {
                // Like CreateCAPList, Set takes 1-based numbers and passes them 0-based with 0 as
                // the third argument: Set(1, 5) calls the iterator with 0, 4, 0.
                m_pCap.Set(nAperListNum - 1, nAperNum - 1, 0);
            }
            System.GC.KeepAlive(this);
            return;

        }
        [return: MarshalAs(UnmanagedType.U1)]
        public bool First()
        {
            bool isTrue = false;
            if (invalidate())
            {
                // Any nonzero native result counts as success.
                bool condition = 0 != m_pCap.First();
                isTrue = condition;
            }
            System.GC.KeepAlive(this);
            return isTrue;
        }
        [return: MarshalAs(UnmanagedType.U1)]
        public bool IsValid()
        {
            bool isTrue = false;
            if (invalidate())
            {
                // Returns false both when the native check returns 0 and when the wrapper has no
                // iterator.
                bool condition = 0 != m_pCap.IsValid();
                isTrue = condition;
            }
            System.GC.KeepAlive(this);
            return isTrue;
        }
        [return: MarshalAs(UnmanagedType.U1)]
        private bool invalidate()
        {
            bool bValidated = true;
            if (m_pCap == null)
            {
                Gf.DisplayPIErrMsg("Invalid ECAPList object.");
                bValidated = false;
            }

            System.GC.KeepAlive(this);
            return bValidated;
        }
        /// <summary>
        /// Dispose(bool) releases nothing, so Dispose only suppresses finalization and leaves the
        /// iterator reference in place.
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
