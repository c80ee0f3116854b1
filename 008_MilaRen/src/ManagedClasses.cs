/*
 * Wraps native part and step-and-repeat iterators in managed classes, plus a few plain data
 * holders. EPartList and EStepAndRepeatList each own one raw iterator pointer, which a constructor
 * fills in through Module1 routines. Every property and navigation method first checks that
 * pointer with the private invalidate helper. If the pointer is usable, the call is forwarded to a
 * Module1 routine. If not, an error message is shown and a fixed default value is returned.
 * GC.KeepAlive(this) closes each accessor so the wrapper stays reachable until the native call has
 * returned, and Dispose hands cleanup to jpg or jph.
 */
using System;

namespace MilaRen
{
    public partial class EPartList : IPadList, IDisposable
    {
        /// <summary>
        /// Native iterator every accessor forwards to. It stays null after the parameterless
        /// constructor, or when a non-null but invalid rectangle is passed, and every accessor then
        /// takes its default-value path.
        /// </summary>
        private unsafe PartIterator* m_pR;
        /// <summary>
        /// Rectangle built from the ERect argument and passed to the iterator by pointer. It is
        /// kept in this field for the object's life, not in a local. The layer-only and copy
        /// constructors set it to null.
        /// </summary>
        private unsafe CGCRect* m_pGCRct;

        /// <summary>
        /// Builds the iterator over layer nlyrId, limited to rct when one is given, with bMarked
        /// passed through. A layer outside 0..1536 only shows an error message and construction
        /// carries on. For example, nlyrId = 2000 shows message 12 and still calls gsg with 2000.
        /// </summary>
        internal unsafe EPartList(int nlyrId, ERect rct, bool bMarked)
        {
            if (nlyrId < 0 || nlyrId > 1536)
            {
                Gf.DisplayPIErrMsg(12);
            }
            // A null rct selects the unrestricted overload of gsg in the else branch. A non-null
            // rct that fails IsValid skips both branches, so m_pR stays null.
            if (rct != null)
            {
                PartIterator* pTemp, pIterMem;
                CGCRect* pGCRect, pGCRctTemp;
                if (rct.IsValid())
                {
                    // Allocates 16 raw bytes for the rectangle. ToGCRect then fills them and
                    // returns the pointer that is stored.
                    pGCRect = (CGCRect*)Module1.@new(0x10);
                    bool flag = false;
                    // The flag is set only after the fill call returns, so the finally block frees
                    // the raw block just when ToGCRect throws. A null allocation sets the flag
                    // too, leaving a null rectangle pointer that is still passed on to gsg.
                    try
                    {
                        if (pGCRect != null)
                        {
                            pGCRctTemp = rct.ToGCRect(pGCRect);
                            flag = true;
                        }
                        else
                        {
                            pGCRctTemp = null;
                            flag = true;
                        }
                    }
                    finally
                    {
                        if (!flag)
                        {
                            Module1.@delete(pGCRect, 0x10UL);
                        }
                    }
                    this.m_pGCRct = pGCRctTemp;
                    // Allocates 56 raw bytes for the iterator, which gsg is then given together
                    // with the result of eza, the layer, the stored rectangle and bMarked.
                    pIterMem = (PartIterator*)Module1.@new(0x38);
                    bool flag2 = false;
                    try
                    {
                        if (pIterMem != null)
                        {
                            CGCRect* pRect = this.m_pGCRct;
                            pTemp = Module1.gsg(pIterMem, Module1.eza(), nlyrId, pRect, bMarked);
                            flag2 = true;
                        }
                        else
                        {
                            pTemp = null;
                            flag2 = true;
                        }
                    }
                    finally
                    {
                        // Reached only if gsg threw before flag2 was set. The half-built block
                        // then goes to the unwind cleanup routine with dzw instead of being
                        // stored.
                        if (!flag2)
                        {
                            Module1.___CxxCallUnwindDelDtor(Module1.dzw, pIterMem);
                        }
                    }
                    this.m_pR = pTemp;
                }
            }
            else
            {
                // Same allocate-then-initialise pattern as the rectangle branch, but calls the gsg
                // overload that takes no rectangle, so m_pGCRct is left at its default null.
                PartIterator* pIter, pIterMem;
                pIterMem = (PartIterator*)Module1.@new(0x38);
                bool flag3 = false;
                try
                {
                    if (pIterMem != null)
                    {
                        pIter = Module1.gsg(pIterMem, Module1.eza(), nlyrId, bMarked);
                        flag3 = true;
                    }
                    else
                    {
                        pIter = null;
                        flag3 = true;
                    }
                }
                finally
                {
                    if (!flag3)
                    {
                        Module1.___CxxCallUnwindDelDtor(Module1.dzw, pIterMem);
                    }
                }
                this.m_pR = pIter;
            }
            // Keeps this wrapper reachable until the native pointers have been stored.
            GC.KeepAlive(this);
        }

        /// <summary>
        /// Layer-only constructor: performs no layer range check and always passes false for the
        /// marked flag. It explicitly clears m_pGCRct.
        /// </summary>
        internal unsafe EPartList(int nlyrId)
        {
            PartIterator* pIter;
            PartIterator* pIterMem;
            pIterMem = (PartIterator*)Module1.@new(0x38);
            bool flag = false;
            try
            {
                if (pIterMem != null)
                {
                    pIter = Module1.gsg(pIterMem, Module1.eza(), nlyrId, false);
                    flag = true;
                }
                else
                {
                    pIter = null;
                    flag = true;
                }
            }
            finally
            {
                // As in the other constructors, cleanup runs only when gsg throws; a null
                // allocation simply leaves m_pR null.
                if (!flag)
                {
                    Module1.___CxxCallUnwindDelDtor(Module1.dzw, pIterMem);
                }
            }
            this.m_pR = pIter;
            this.m_pGCRct = null;
        }

        /// <summary>
        /// Builds a second iterator from the one held by pl by calling the two-argument gsg
        /// overload. pl is dereferenced before any allocation, so a null pl throws
        /// NullReferenceException and nothing is allocated.
        /// </summary>
        public unsafe EPartList(EPartList pl)
        {
            PartIterator* sav, dup;
            PartIterator* storedpR = pl.m_pR;
            sav = (PartIterator*)Module1.@new(0x38);
            bool flag = false;
            try
            {
                if (sav != null)
                {
                    dup = Module1.gsg(sav, storedpR);
                    flag = true;
                }
                else
                {
                    dup = null;
                    flag = true;
                }
            }
            finally
            {
                if (!flag)
                {
                    Module1.___CxxCallUnwindDelDtor(Module1.dzw, sav);
                }
            }
            this.m_pR = dup;
            // The new list does not share the source's rectangle pointer, so it holds no reference
            // to memory owned by pl.
            this.m_pGCRct = null;
        }

        /// <summary>
        /// Leaves m_pR and m_pGCRct at their default null. Every later accessor on such an object
        /// shows the invalid-object message and returns its default.
        /// </summary>
        public EPartList()
        {
        }

        /// <summary>
        /// Returns 999 when the iterator is unusable, so callers can spot a failed read by that
        /// value instead of 0.
        /// </summary>
        public virtual unsafe int PackageType
        {
            get
            {
                int result = 999;
                bool flag3 = this.invalidate();
                if (flag3)
                {
                    result = Module1.gsd(this.m_pR);
                }
                GC.KeepAlive(this);
                return result;
            }
        }

        /// <summary>
        /// Calls the same native routine, gsc, as the PackageNum getter, so both report the same
        /// value. Only the fallback differs: 0 here, -1 there.
        /// </summary>
        public virtual unsafe int PackageIndex
        {
            get
            {
                int result = 0;
                bool flag3 = this.invalidate();
                if (flag3)
                {
                    result = Module1.gsc(this.m_pR);
                }
                GC.KeepAlive(this);
                return result;
            }
        }

        /// <summary>
        /// Read-only pass-through to gsb. The 0 fallback cannot be told apart from a real zero pin
        /// count.
        /// </summary>
        public virtual unsafe int PackageNumPins
        {
            get
            {
                int result = 0;
                bool flag = this.invalidate();
                if (flag)
                {
                    result = Module1.gsb(this.m_pR);
                }
                GC.KeepAlive(this);
                return result;
            }
        }
        /// <summary>
        /// The 0.0 fallbacks of this and the following package dimension getters also match a
        /// genuine zero, so callers that need to know should test the list separately.
        /// </summary>
        public virtual unsafe double PackageHeight
        {
            get
            {
                double result = 0;
                bool flag = this.invalidate();
                if (flag)
                {
                    result = Module1.gry(this.m_pR);
                }
                GC.KeepAlive(this);
                return result;
            }
        }
        public virtual unsafe double PackageLeadPitch
        {
            get
            {
                double result = 0;
                bool flag = this.invalidate();
                if (flag)
                {
                    result = Module1.grx(this.m_pR);
                }
                GC.KeepAlive(this);
                return result;
            }
        }
        public virtual unsafe double PackageLeadHeight
        {
            get
            {
                double result = 0;
                bool flag = this.invalidate();
                if (flag)
                {
                    result = Module1.grw(this.m_pR);
                }
                GC.KeepAlive(this);
                return result;
            }
        }

        public virtual unsafe double PackageDrillDiameter
        {
            get
            {
                double result = 0;
                bool flag = this.invalidate();
                if (flag)
                {
                    result = Module1.grv(this.m_pR);
                }
                GC.KeepAlive(this);
                return result;
            }
        }

        /// <summary>
        /// Read-only value from gru, defaulting to 0.
        /// </summary>
        public virtual unsafe int PackagePinSides
        {
            get
            {
                int rt1 = 0;
                bool flag = this.invalidate();
                if (flag)
                {
                    rt1 = Module1.gru(this.m_pR);
                }
                GC.KeepAlive(this);
                return rt1;
            }
        }
        /// <summary>
        /// Write-only; passes the iterator as alu* to ezp. There is no getter in this class.
        /// </summary>
        public virtual unsafe int ComponentIndex
        {
            set
            {
                bool flag = this.invalidate();
                if (flag)
                {
                    Module1.ezp((alu*)this.m_pR, value);
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// Coordinates are read and written through routines that take a PointIterator*, so the
        /// part iterator pointer is reinterpreted as that type for these calls.
        /// </summary>
        public virtual unsafe double x
        {
            get
            {
                double rt1 = 0;
                bool flag = this.invalidate();
                if (flag)
                {
                    rt1 = Module1.gtd((PointIterator*)this.m_pR);
                }
                GC.KeepAlive(this);
                return rt1;
            }
            set
            {
                bool flag = this.invalidate();
                if (flag)
                {
                    Module1.gtc((PointIterator*)this.m_pR, value);
                }
                GC.KeepAlive(this);
            }
        }
        public virtual unsafe double y
        {
            get
            {
                double result = 0;
                bool flag = this.invalidate();
                if (flag)
                {
                    result = Module1.gtb((PointIterator*)this.m_pR);
                }
                GC.KeepAlive(this);
                return result;
            }
            set
            {
                bool flag = this.invalidate();
                if (flag)
                {
                    Module1.gta((PointIterator*)this.m_pR, value);
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// Angle is passed through unchanged in both directions; no normalisation happens here.
        /// </summary>
        public virtual unsafe double Rotation
        {
            get
            {
                double rt1 = 0;
                bool flag = this.invalidate();
                if (flag)
                {
                    rt1 = Module1.grk(this.m_pR);
                }
                GC.KeepAlive(this);
                return rt1;
            }
            set
            {
                bool flag = this.invalidate();
                if (flag)
                {
                    Module1.grj(this.m_pR, value);
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// Defaults to -1 when the iterator is unusable, unlike most int getters here, which
        /// default to 0.
        /// </summary>
        public virtual unsafe int PartFidGroup
        {
            get
            {
                int result = -1;
                bool flag = this.invalidate();
                if (flag)
                {
                    result = Module1.gri(this.m_pR);
                }
                GC.KeepAlive(this);
                return result;
            }
            set
            {
                bool flag = this.invalidate();
                if (flag)
                {
                    Module1.grh(this.m_pR, value);
                }
                GC.KeepAlive(this);
            }
        }

        public virtual unsafe int PartType
        {
            get
            {
                int result = 0;
                bool flag = this.invalidate();
                if (flag)
                {
                    result = Module1.grg(this.m_pR);
                }
                GC.KeepAlive(this);
                return result;
            }
            // The value is narrowed to short before it is stored, wrapping silently in an
            // unchecked context. For example, 70000 is stored as 4464 (70000 − 65536), and a later
            // read returns 4464.
            set
            {
                bool flag = this.invalidate();
                if (flag)
                {
                    Module1.grf(this.m_pR, (short)value);
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// Reads any nonzero native byte as true. The setter writes exactly 1 or 0.
        /// </summary>
        public virtual unsafe bool Polarized
        {
            get
            {
                bool rt1 = false;
                bool flag = this.invalidate();
                if (flag)
                {
                    rt1 = Module1.gre(this.m_pR) != 0;
                }
                GC.KeepAlive(this);
                return rt1;
            }
            set
            {
                bool flag = this.invalidate();
                if (flag)
                {
                    Module1.grd(this.m_pR, (byte)(value ? 1 : 0));
                }
                GC.KeepAlive(this);
            }
        }
        /// <summary>
        /// This and the following value and tolerance properties are symmetric double pass-throughs
        /// with no range checks, so any double, including NaN, reaches the native side.
        /// </summary>
        public virtual unsafe double PartVal1
        {
            get
            {
                double rt1 = 0;
                bool flag = this.invalidate();
                if (flag)
                {
                    rt1 = Module1.grc(this.m_pR);
                }
                GC.KeepAlive(this);
                return rt1;
            }
            set
            {
                bool flag = this.invalidate();
                if (flag)
                {
                    Module1.grb(this.m_pR, value);
                }
                GC.KeepAlive(this);
            }
        }

        public virtual unsafe double PartVal2
        {
            get
            {
                double rt1 = 0;
                bool flag = this.invalidate();
                if (flag)
                {
                    rt1 = Module1.gra(this.m_pR);
                }
                GC.KeepAlive(this);
                return rt1;
            }
            set
            {
                bool flag = this.invalidate();
                if (flag)
                {
                    Module1.gqz(this.m_pR, value);
                }
                GC.KeepAlive(this);
            }
        }

        public virtual unsafe double PartValPosTol1
        {
            get
            {
                double rt1 = 0;
                bool flag = this.invalidate();
                if (flag)
                {
                    rt1 = Module1.gqy(this.m_pR);
                }
                GC.KeepAlive(this);
                return rt1;
            }
            set
            {
                bool flag = this.invalidate();
                if (flag)
                {
                    Module1.gqx(this.m_pR, value);
                }
                GC.KeepAlive(this);
            }
        }

        public virtual unsafe double PartValPosTol2
        {
            get
            {
                double rt1 = 0;
                bool flag = this.invalidate();
                if (flag)
                {
                    rt1 = Module1.gqw(this.m_pR);
                }
                GC.KeepAlive(this);
                return rt1;
            }
            set
            {
                bool flag = this.invalidate();
                if (flag)
                {
                    Module1.gqv(this.m_pR, value);
                }
                GC.KeepAlive(this);
            }
        }

        public virtual unsafe double PartValNegTol1
        {
            get
            {
                double rt1 = 0;
                bool flag = this.invalidate();
                if (flag)
                {
                    rt1 = Module1.gqu(this.m_pR);
                }
                GC.KeepAlive(this);
                return rt1;
            }
            set
            {
                bool flag = this.invalidate();
                if (flag)
                {
                    Module1.gqt(this.m_pR, value);
                }
                GC.KeepAlive(this);
            }
        }

        public virtual unsafe double PartValNegTol2
        {
            get
            {
                double rt1 = 0;
                bool flag = this.invalidate();
                if (flag)
                {
                    rt1 = Module1.gqs(this.m_pR);
                }
                GC.KeepAlive(this);
                return rt1;
            }
            set
            {
                bool flag = this.invalidate();
                if (flag)
                {
                    Module1.gqr(this.m_pR, value);
                }
                GC.KeepAlive(this);
            }
        }

        public virtual unsafe int PartValUnits1
        {
            get
            {
                int result = 0;
                bool flag = this.invalidate();
                if (flag)
                {
                    result = Module1.gqq(this.m_pR);
                }
                GC.KeepAlive(this);
                return result;
            }
            // Narrowed to short like PartType: values outside −32768..32767 wrap.
            set
            {
                bool flag = this.invalidate();
                if (flag)
                {
                    Module1.gqp(this.m_pR, (short)value);
                }
                GC.KeepAlive(this);
            }
        }

        public virtual unsafe int PartValUnits2
        {
            get
            {
                int result = 0;
                bool flag = this.invalidate();
                if (flag)
                {
                    result = Module1.gqo(this.m_pR);
                }
                GC.KeepAlive(this);
                return result;
            }
            set
            {
                bool flag = this.invalidate();
                if (flag)
                {
                    Module1.PartSetValUnits2(this.m_pR, (short)value);
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// Stored as uint and read back with an int cast. In an unchecked context, setting −1
        /// stores 4294967295, which reads back as −1. The getter's −1 fallback therefore matches
        /// that stored value.
        /// </summary>
        public virtual unsafe int PartFeeder
        {
            get
            {
                int result = -1;
                bool flag = this.invalidate();
                if (flag)
                {
                    result = (int)Module1.gqn(this.m_pR);
                }
                GC.KeepAlive(this);
                return result;
            }
            set
            {
                bool flag = this.invalidate();
                if (flag)
                {
                    Module1.gqm(this.m_pR, (uint)value);
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// Uses the same getter routine, ezv, as GetNetNum, with the same −1 fallback. The setter
        /// passes the value to ezw.
        /// </summary>
        public virtual unsafe int PartNetNum
        {
            get
            {
                int result = -1;
                bool flag = this.invalidate();
                if (flag)
                {
                    result = Module1.ezv((alu*)this.m_pR);
                }
                GC.KeepAlive(this);
                return result;
            }
            set
            {
                bool flag = this.invalidate();
                if (flag)
                {
                    Module1.ezw((alu*)this.m_pR, value);
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// The getter shares gsc with PackageIndex. The setter writes through gqj.
        /// </summary>
        public virtual unsafe int PackageNum
        {
            get
            {
                int result = -1;
                bool flag = this.invalidate();
                if (flag)
                {
                    result = Module1.gsc(this.m_pR);
                }
                GC.KeepAlive(this);
                return result;
            }
            set
            {
                bool flag = this.invalidate();
                if (flag)
                {
                    Module1.gqj(this.m_pR, value);
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// Advances the iterator. The result is true only when the native call returns nonzero; an
        /// unusable iterator also yields false, so a loop such as while (list.Next()) stops at once
        /// in that case.
        /// </summary>
        public virtual unsafe bool Next()
        {
            bool rt1 = false;
            bool flag = this.invalidate();
            if (flag)
            {
                rt1 = Module1.ezh((alu*)this.m_pR) != 0;
            }
            GC.KeepAlive(this);
            return rt1;
        }

        /// <summary>
        /// Steps back; same nonzero-to-true mapping and false fallback as Next.
        /// </summary>
        public virtual unsafe bool Prev()
        {
            bool rt1 = false;
            bool flag = this.invalidate();
            if (flag)
            {
                rt1 = Module1.ezi((alu*)this.m_pR) != 0;
            }
            GC.KeepAlive(this);
            return rt1;
        }

        /// <summary>
        /// Moves to the last part. It returns false both when the native call reports failure and
        /// when the iterator is unusable.
        /// </summary>
        public virtual unsafe bool Last()
        {
            bool rt1 = false;
            bool flag = this.invalidate();
            if (flag)
            {
                rt1 = Module1.ezk((alu*)this.m_pR) != 0;
            }
            GC.KeepAlive(this);
            return rt1;
        }

        /// <summary>
        /// Moves to the first part. The usual loop is First() followed by repeated Next() while
        /// each returns true.
        /// </summary>
        public virtual unsafe bool First()
        {
            bool rt1 = false;
            bool flag = this.invalidate();
            if (flag)
            {
                rt1 = Module1.ezj((alu*)this.m_pR) != 0;
            }
            GC.KeepAlive(this);
            return rt1;
        }

        /// <summary>
        /// Forwards nPinNum to gqf and discards its result. The method returns 0 whether or not the
        /// iterator is usable.
        /// </summary>
        public virtual unsafe int GetPartPinShape(int nPinNum)
        {
            bool flag = this.invalidate();
            if (flag)
            {
                Module1.gqf(this.m_pR, nPinNum);
            }
            GC.KeepAlive(this);
            return 0;
        }

        public virtual unsafe bool IsFirst()
        {
            bool rt1 = false;
            bool flag = this.invalidate();
            if (flag)
            {
                rt1 = Module1.ezq((alu*)this.m_pR) != 0;
            }
            GC.KeepAlive(this);
            return rt1;
        }

        /// <summary>
        /// Tests ezr on the current position.
        /// </summary>
        public virtual unsafe bool IsLast()
        {
            bool rt1 = false;
            bool flag = this.invalidate();
            if (flag)
            {
                rt1 = Module1.ezr((alu*)this.m_pR) != 0;
            }
            GC.KeepAlive(this);
            return rt1;
        }

        /// <summary>
        /// Calls the same ezr routine as IsLast, so for a given iterator position both methods
        /// return the same value.
        /// </summary>
        public virtual unsafe bool IsEnd()
        {
            bool rt1 = false;
            bool flag = this.invalidate();
            if (flag)
            {
                rt1 = Module1.ezr((alu*)this.m_pR) != 0;
            }
            GC.KeepAlive(this);
            return rt1;
        }

        public virtual unsafe int GetNetNum()
        {
            int num = -1;
            bool flag = this.invalidate();
            if (flag)
            {
                num = Module1.ezv((alu*)this.m_pR);
            }
            GC.KeepAlive(this);
            return num;
        }
        /// <summary>
        /// Returns true when m_pR is non-null; despite the name, true means usable. On a null
        /// pointer it shows a message box as a side effect, so every failed accessor call also
        /// displays this message.
        /// </summary>
        private unsafe bool invalidate()
        {
            bool rt1 = true;
            if (m_pR == null)
            {
                Gf.DisplayPIErrMsg("Invalid PartRef object");
                rt1 = false;
            }
            GC.KeepAlive(this);
            return rt1;
        }
        /// <summary>
        /// Calls jpg only on the explicit Dispose path. A call with disposing false does nothing
        /// here.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            if (disposing)
            {
                this.jpg();
            }
        }
        /// <summary>
        /// Suppresses finalization after jpg has run, so the object is not queued again once
        /// disposed.
        /// </summary>
        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
            GC.KeepAlive(this);
        }
    }

} // End of namespace MilaRen

namespace MilaRen
{
    public partial class EStepAndRepeatList : IDisposable
    {
        /// <summary>
        /// Native step-and-repeat iterator. Null after the parameterless constructor, or when the
        /// 48-byte allocation returned null.
        /// </summary>
        private unsafe StepRepeatIterator* m_pSR;
        /// <summary>
        /// Returns the result of invalidate, so querying it on an unusable list also shows the
        /// error message before returning false.
        /// </summary>
        public virtual bool IsValid
        {
            get
            {
                return invalidate();
            }
        }

        /// <summary>
        /// True when gqa reports nonzero, and false when the list is unusable. Callers therefore
        /// cannot tell "empty" from "invalid" through this property alone.
        /// </summary>
        public virtual unsafe bool IsEmpty
        {
            get
            {
                bool result = false;
                bool flag = this.invalidate();
                if (flag)
                {
                    result = Module1.gqa(this.m_pSR) != 0;
                }
                GC.KeepAlive(this);
                return result;
            }
        }

        /// <summary>
        /// The native int is cast straight to the enum without a range check. An unusable list
        /// yields the enum value for 0.
        /// </summary>
        public virtual unsafe GCB_STEP_AND_REPEAT_CONDITION Condition
        {
            get
            {
                int condition = 0;
                if (invalidate())
                {
                    condition = Module1.gpz(m_pSR);
                }
                GC.KeepAlive(this);
                return (GCB_STEP_AND_REPEAT_CONDITION)condition;
            }
            // The enum is narrowed to short before being stored.
            set
            {
                if (this.invalidate())
                {
                    Module1.gpy(this.m_pSR, (short)value);
                }
                GC.KeepAlive(this);
            }
        }

        public virtual unsafe double XOffset
        {
            get
            {
                double rt1 = 0;
                if (this.invalidate())
                {
                    rt1 = Module1.gpx(this.m_pSR);
                }
                GC.KeepAlive(this);
                return rt1;
            }
            set
            {
                if (this.invalidate())
                {
                    Module1.gpw(this.m_pSR, value);
                }
                GC.KeepAlive(this);
            }
        }
        /// <summary>
        /// The getter reads gpv; the setter writes through StepRepeatSetYOffset. Both default to 0
        /// or do nothing when unusable.
        /// </summary>
        public virtual unsafe double YOffset
        {
            get
            {
                double result = 0;
                if (this.invalidate())
                {
                    result = Module1.gpv(this.m_pSR);
                }
                GC.KeepAlive(this);
                return result;
            }
            set
            {
                if (this.invalidate())
                {
                    Module1.StepRepeatSetYOffset(this.m_pSR, value);
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// True only when gpu returns exactly 1, so a native value of 2 reads as false. Polarized
        /// in EPartList, by contrast, accepts any nonzero value.
        /// </summary>
        public virtual unsafe bool IsMarked
        {
            get
            {
                bool result = false;
                if (this.invalidate())
                {
                    result = Module1.gpu(this.m_pSR) == 1;
                }
                GC.KeepAlive(this);
                return result;
            }
            set
            {
                if (this.invalidate())
                {
                    Module1.gpt(this.m_pSR, (byte)(value ? 1 : 0));
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// Allocates 48 raw bytes and lets eyx build the iterator for nLyrId. No layer range check
        /// is made here.
        /// </summary>
        internal unsafe EStepAndRepeatList(int nLyrId)
        {
            StepRepeatIterator* pIterMem = (StepRepeatIterator*)Module1.@new(48uL);
            bool flag = false;
            try
            {
                if (pIterMem != null)
                {
                    m_pSR = Module1.eyx(pIterMem, Module1.eza(), nLyrId);
                    flag = true;
                }
                else
                {
                    m_pSR = null;
                    flag = true;
                }
            }
            finally
            {
                // Frees the raw block only if eyx threw; a null allocation just leaves m_pSR null.
                if (!flag)
                {
                    Module1.delete(pIterMem, 48uL);
                }
            }
            GC.KeepAlive(this);
        }

        /// <summary>
        /// Leaves m_pSR null, so every accessor reports an invalid object until a native iterator
        /// is assigned.
        /// </summary>
        public unsafe EStepAndRepeatList()
        {
            m_pSR = null;
        }


        /// <summary>
        /// Calls gqb to reposition the iterator and returns nothing. Callers get no signal when the
        /// list is unusable beyond the message.
        /// </summary>
        public unsafe void GoBeforeFirst()
        {
            if (this.invalidate())
            {
                Module1.gqb(this.m_pSR);
            }
            GC.KeepAlive(this);
        }

        /// <summary>
        /// True only when gqd returns exactly 1.
        /// </summary>
        public unsafe bool First()
        {
            bool result = false;
            if (this.invalidate())
            {
                result = Module1.gqd(this.m_pSR) == 1;
            }
            GC.KeepAlive(this);
            return result;
        }

        /// <summary>
        /// True only when gqc returns exactly 1; an unusable list gives false.
        /// </summary>
        public unsafe bool Original()
        {
            bool result = false;
            if (this.invalidate())
            {
                result = Module1.gqc(this.m_pSR) == 1;
            }
            GC.KeepAlive(this);
            return result;
        }

        /// <summary>
        /// Stricter than the part-list check: besides rejecting null, it asks gqe and treats a zero
        /// result as invalid too. A non-null pointer can therefore still fail here.
        /// </summary>
        private unsafe bool invalidate()
        {
            StepRepeatIterator* pSR;
            bool rt1 = true;
            pSR = m_pSR;
            // The null test comes first, so gqe is never called with a null pointer.
            if (pSR == null || Module1.gqe(pSR) == 0)
            {
                Gf.DisplayPIErrMsg("Invalid step and repeate object.");
                rt1 = false;
            }
            GC.KeepAlive(this);
            return rt1;
        }

        /// <summary>
        /// Calls jph only when disposing is true.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            if (disposing)
            {
                jph();
            }
        }
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
            GC.KeepAlive(this);
        }
    }
} // End of namespace MilaRen

namespace MilaRen
{
    /// <summary>
    /// Mutable point with public fields: a position (x, y), a second pair dx and dy, and an integer
    /// direction. Dispose does nothing beyond suppressing finalization, since Dispose(bool) has an
    /// empty body.
    /// </summary>
    public class DPoint : IDisposable
    {
        public double x;
        public double y;
        public double dx;
        public double dy;
        public int direction;
        /// <summary>
        /// Sets only x and y from the arguments; dx, dy and direction start at 0.
        /// </summary>
        public DPoint(double xx, double yy)
        {
            x = xx;
            y = yy;
            dx = 0;
            dy = 0;
            direction = 0;
        }

        /// <summary>
        /// All five fields start at zero.
        /// </summary>
        public DPoint()
        {
            x = 0;
            y = 0;
            dx = 0;
            dy = 0;
            direction = 0;
        }

        protected virtual void Dispose(bool disposing)
        {
        }
        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }
    }

} // End of namespace MilaRen

namespace MilaRen
{
    /// <summary>
    /// Carries no state or behaviour beyond its parameterless constructor.
    /// </summary>
    public class EEditWindow
    {
        public EEditWindow()
        {
        }
    }
} // End of namespace MilaRen

namespace MilaRen
{
    /// <summary>
    /// Also empty apart from its constructor.
    /// </summary>
    public class EBedExtents
    {
        public EBedExtents()
        {
        }
    }


} // End of namespace MilaRen

namespace MilaRen
{
    /// <summary>
    /// Holds a pattern name, an int ReplacementAper and a starting rotation. The constructor sets
    /// all three, but the fields are public and can be changed afterwards. The name is stored as
    /// given, so it may be null.
    /// </summary>
    public class Scan_pattern
    {
        public string PatternName;
        public int ReplacementAper;
        public GCB_ROTATION StartingRotation;
        public Scan_pattern(string sPatternName, int nReplacementAper, GCB_ROTATION nStartingRotation)
        {
            PatternName = sPatternName;
            ReplacementAper = nReplacementAper;
            StartingRotation = nStartingRotation;
        }
    }

} // End of namespace MilaRen
