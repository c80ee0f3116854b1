/*
 * Wraps a native pad iterator so managed code can walk the pads of one layer and read or change
 * the pad it currently stands on. Constructors allocate a 56-byte native iterator and keep its
 * pointer. When a valid rectangle is given, they also allocate a 16-byte native rectangle and pass
 * it to the iterator's native constructor. Each property and method other than Dispose first
 * checks the iterator through invalidate(); when it is null, it shows an error and returns a fixed
 * default instead of calling native code. First, Next, Prev and Last move the iterator, and the
 * accessors act on wherever it stands. Dispose frees both native blocks together.
 */
using System;
using System.Runtime.InteropServices;

namespace WeldeNor
{
    public partial class EPadList : IDisposable, IPadList
    {
        /// <summary>
        /// Native pad iterator owned by this instance. It is null after Dispose, after a failed
        /// allocation, from the parameterless constructor, or when the given rectangle is invalid;
        /// guarded members then do nothing.
        /// </summary>
        private unsafe PadIterator* m_pR;

        /// <summary>
        /// Native rectangle that was passed to the iterator when a valid rectangle was supplied,
        /// otherwise null. ReleaseNative frees it together with the iterator.
        /// </summary>
        private unsafe CGCRect* m_pGCRct;

        /// <summary>
        /// Builds an iterator over layer nlyrId and passes bMarked to the native constructor. When
        /// rct is non-null and valid, the iterator is also built with rct. A non-null but invalid
        /// rct skips both branches, so both fields stay null and later calls only report "Invalid
        /// PadRef object".
        /// </summary>
        internal unsafe EPadList(int nlyrId, ERect rct, [MarshalAs(UnmanagedType.U1)] bool bMarked)
        {
            // Ids 0 through 1536 inclusive pass. Outside that range, error 12 is shown, but
            // construction still goes ahead with the given id.
            if ((nlyrId < 0) || (nlyrId > 1536))
            {
                Gf.DisplayPIErrMsg(12);
            }
            if (rct != null)
            {
                if (rct.IsValid())
                {
                    // 16 bytes are allocated for the native rectangle. ToGCRect fills that buffer
                    // and returns the pointer that is stored below.
                    CGCRect* rectBuffer = (CGCRect*)Module1.@new(16uL);
                    // rectDone becomes true only after ToGCRect has returned. If ToGCRect throws,
                    // the finally block sees false and deletes the 16-byte buffer instead of
                    // leaving it allocated.
                    bool rectDone = false;
                    CGCRect* gcRect;
                    try
                    {
                        if (rectBuffer != null)
                        {
                            gcRect = rct.ToGCRect(rectBuffer);
                            rectDone = true;
                        }
                        else
                        {
                            // A null allocation leaves the rectangle pointer null, and that null
                            // is still stored and passed to gss below.
                            gcRect = (CGCRect*)0;
                            rectDone = true;
                        }
                    }
                    finally
                    {
                        if (!rectDone)
                        {
                            Module1.delete((void*)rectBuffer, 16uL);
                        }
                    }
                    m_pGCRct = gcRect;
                    // The iterator gets a 56-byte block, the same size ReleaseNative hands back to
                    // delete.
                    PadIterator* iterBuffer = (PadIterator*)Module1.@new(56uL);
                    // iterDone guards the iterator block the same way. If gss throws, the flag
                    // stays false and the finally block releases the block through FreeMemory.
                    bool iterDone = false;
                    PadIterator* iterator;
                    try
                    {
                        if (iterBuffer != null)
                        {
                            // The stored field is passed, so the iterator and m_pGCRct refer to
                            // the same native block, and ReleaseNative frees the two together.
                            CGCRect* prct = m_pGCRct;
                            iterator = Module1.gss(iterBuffer, Module1.eyk(), nlyrId, prct, bMarked);
                            iterDone = true;
                        }
                        else
                        {
                            iterator = (PadIterator*)0;
                            iterDone = true;
                        }
                    }
                    finally
                    {
                        if (!iterDone)
                        {
                            Module1.___CxxCallUnwindDelDtor((delegate*<void*, void>)(&Module1.FreeMemory), iterBuffer);
                        }
                    }
                    m_pR = iterator;
                }
            }
            else
            {
                // With a null rct, the gss overload without a rectangle is used, and m_pGCRct
                // keeps its default null.
                PadIterator* iterBuffer = (PadIterator*)Module1.@new(56uL);
                bool iterDone = false;
                PadIterator* iterator;
                try
                {
                    if (iterBuffer != null)
                    {
                        iterator = Module1.gss(iterBuffer, Module1.eyk(), nlyrId, bMarked);
                        iterDone = true;
                    }
                    else
                    {
                        iterator = (PadIterator*)0;
                        iterDone = true;
                    }
                }
                finally
                {
                    if (!iterDone)
                    {
                        Module1.___CxxCallUnwindDelDtor((delegate*<void*, void>)(&Module1.FreeMemory), iterBuffer);
                    }
                }
                m_pR = iterator;
            }
            // Keeps this instance reachable until the native construction above has finished.
            GC.KeepAlive(this);
        }

        /// <summary>
        /// Builds an iterator for layer nlyrId with bMarked false and no rectangle, using the same
        /// range report and allocation guard as the constructor above.
        /// </summary>
        internal unsafe EPadList(int nlyrId)
        {
            if ((nlyrId < 0) || (nlyrId > 1536))
            {
                Gf.DisplayPIErrMsg(12);
            }
            PadIterator* iterBuffer = (PadIterator*)Module1.@new(56uL);
            bool iterDone = false;
            PadIterator* iterator;
            try
            {
                if (iterBuffer != null)
                {
                    iterator = Module1.gss(iterBuffer, Module1.eyk(), nlyrId, bMarked: false);
                    iterDone = true;
                }
                else
                {
                    iterator = (PadIterator*)0;
                    iterDone = true;
                }
            }
            finally
            {
                if (!iterDone)
                {
                    Module1.___CxxCallUnwindDelDtor((delegate*<void*, void>)(&Module1.FreeMemory), iterBuffer);
                }
            }
            m_pR = iterator;
            // The rectangle pointer is set to null explicitly, since this path never creates one.
            m_pGCRct = (CGCRect*)0;
        }

        /// <summary>
        /// Copies another list's iterator by passing it to gss(buffer, source) in a fresh 56-byte
        /// block. The copy owns no rectangle and leaves m_pGCRct null. A null pl throws
        /// NullReferenceException when its field is read.
        /// </summary>
        public unsafe EPadList(EPadList pl)
        {
            PadIterator* source = pl.m_pR;
            // A block is allocated only when pl has an iterator. Otherwise the copy's m_pR stays
            // null and every accessor on it reports the error.
            PadIterator* iterBuffer = (source != null) ? (PadIterator*)Module1.@new(56uL) : (PadIterator*)0;
            bool iterDone = false;
            PadIterator* iterator;
            try
            {
                if (iterBuffer != null)
                {
                    iterator = Module1.gss(iterBuffer, source);
                    iterDone = true;
                }
                else
                {
                    iterator = (PadIterator*)0;
                    iterDone = true;
                }
            }
            finally
            {
                if (!iterDone)
                {
                    Module1.___CxxCallUnwindDelDtor((delegate*<void*, void>)(&Module1.FreeMemory), iterBuffer);
                }
            }
            m_pR = iterator;
            m_pGCRct = (CGCRect*)0;
        }

        /// <summary>
        /// Leaves both pointers at their default null, so each guarded member shows the error and
        /// returns its default.
        /// </summary>
        public EPadList()
        {
        }

        /// <summary>
        /// Value of native gsr for the current pad, or -1 when there is no iterator.
        /// </summary>
        public virtual unsafe int PadRefNet
        {
            get
            {
                int result = -1;
                if (invalidate())
                {
                    result = Module1.gsr(m_pR);
                }
                GC.KeepAlive(this);
                return result;
            }
        }

        /// <summary>
        /// True when gsp returns nonzero for the current pad; false when gsp returns 0 or there is
        /// no iterator.
        /// </summary>
        public virtual unsafe bool PadHasAttributes
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool result = false;
                if (invalidate())
                {
                    // The 0/1 state and byte cast only turn gsp's int into a bool. For example, a
                    // return of 7 gives true and 0 gives false.
                    int state;
                    if (Module1.gsp(m_pR) == 0)
                    {
                        state = 0;
                    }
                    else
                    {
                        state = 1;
                    }
                    bool isSet = (byte)state != 0;
                    result = isSet;
                }
                GC.KeepAlive(this);
                return result;
            }
        }

        /// <summary>
        /// X coordinate of the current pad, read with gso and written with gsn. Both calls take the
        /// iterator cast to PointIterator*. The getter returns 0.0 and the setter does nothing when
        /// there is no iterator.
        /// </summary>
        public virtual unsafe double x
        {
            get
            {
                double result = 0.0;
                if (invalidate())
                {
                    result = Module1.gso((PointIterator*)m_pR);
                }
                GC.KeepAlive(this);
                return result;
            }
            set
            {
                if (invalidate())
                {
                    Module1.gsn((PointIterator*)m_pR, value);
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// Y coordinate through the same PointIterator* cast, read with gsm and written with gsl.
        /// It reads 0.0 when there is no iterator.
        /// </summary>
        public virtual unsafe double y
        {
            get
            {
                double result = 0.0;
                if (invalidate())
                {
                    result = Module1.gsm((PointIterator*)m_pR);
                }
                GC.KeepAlive(this);
                return result;
            }
            set
            {
                if (invalidate())
                {
                    Module1.gsl((PointIterator*)m_pR, value);
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// Tool numbers are 1-based here and 0-based natively, so tool 1 is stored as 0.
        /// </summary>
        public virtual unsafe int PadToolNum
        {
            get
            {
                int result = 0;
                if (invalidate())
                {
                    // For example, a native index of 4 reads as tool 5. With no iterator the
                    // result stays 0, which no native index can produce through this + 1.
                    result = Module1.BlockGetIndex((NativeBlockAlpha*)m_pR) + 1;
                }
                GC.KeepAlive(this);
                return result;
            }
            set
            {
                if (invalidate())
                {
                    // Writing tool 0 sends -1 to eza; the value is not range-checked here.
                    Module1.eza((NativeBlockAlpha*)m_pR, value - 1);
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// Reads gsk and writes gsj on the current pad. The value is passed through unchanged and
        /// reads 0 when there is no iterator.
        /// </summary>
        public virtual unsafe int PadNetEndType
        {
            get
            {
                int result = 0;
                if (invalidate())
                {
                    result = Module1.gsk(m_pR);
                }
                GC.KeepAlive(this);
                return result;
            }
            set
            {
                if (invalidate())
                {
                    Module1.gsj(m_pR, value);
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// The getter maps gsi's int to a bool, where nonzero is true. The setter sends byte 1 or 0
        /// through gsh.
        /// </summary>
        public virtual unsafe bool IsTestPoint
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool result = false;
                if (invalidate())
                {
                    int state;
                    if (Module1.gsi(m_pR) == 0)
                    {
                        state = 0;
                    }
                    else
                    {
                        state = 1;
                    }
                    bool isSet = (byte)state != 0;
                    result = isSet;
                }
                GC.KeepAlive(this);
                return result;
            }
            [param: MarshalAs(UnmanagedType.U1)]
            set
            {
                if (invalidate())
                {
                    Module1.gsh(m_pR, (byte)(value ? 1u : 0u));
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// Same pattern as IsTestPoint, using gsg to read and gsf to write.
        /// </summary>
        public virtual unsafe bool IsCovered
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool result = false;
                if (invalidate())
                {
                    int state;
                    if (Module1.gsg(m_pR) == 0)
                    {
                        state = 0;
                    }
                    else
                    {
                        state = 1;
                    }
                    bool isSet = (byte)state != 0;
                    result = isSet;
                }
                GC.KeepAlive(this);
                return result;
            }
            [param: MarshalAs(UnmanagedType.U1)]
            set
            {
                if (invalidate())
                {
                    Module1.gsf(m_pR, (byte)(value ? 1u : 0u));
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// Net number of the current pad through ezg and ezh on the iterator cast to
        /// NativeBlockAlpha*. It reads 0 when there is no iterator, unlike GetNetNum, which reads
        /// -1.
        /// </summary>
        public virtual unsafe int PadNetNum
        {
            get
            {
                int result = 0;
                if (invalidate())
                {
                    result = Module1.ezg((NativeBlockAlpha*)m_pR);
                }
                GC.KeepAlive(this);
                return result;
            }
            set
            {
                if (invalidate())
                {
                    Module1.ezh((NativeBlockAlpha*)m_pR, value);
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// Mark flag of the current pad. A nonzero BlockIsMarked result means marked, and the
        /// setter sends byte 1 or 0 to BlockSetMarked.
        /// </summary>
        public virtual unsafe bool IsMarked
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool result = false;
                if (invalidate())
                {
                    result = Module1.BlockIsMarked((NativeBlockAlpha*)m_pR) != 0;
                }
                GC.KeepAlive(this);
                return result;
            }
            [param: MarshalAs(UnmanagedType.U1)]
            set
            {
                if (invalidate())
                {
                    Module1.BlockSetMarked((NativeBlockAlpha*)m_pR, (byte)(value ? 1u : 0u));
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// Deletes the current pad from its layer; the next Next() moves to the pad after it.
        /// </summary>
        public virtual unsafe void DeleteThisPad()
        {
            if (invalidate())
            {
                // With no iterator nothing is deleted; only the error message appears.
                Module1.PadDelete(m_pR);
            }
            GC.KeepAlive(this);
        }

        /// <summary>
        /// Always returns a new ERect. When there is no iterator, the ERect stays as its
        /// parameterless constructor made it and Set is never called.
        /// </summary>
        public virtual unsafe ERect GetPadExtents()
        {
            ERect result = new ERect();
            if (invalidate())
            {
                // Four stack doubles receive the extents from PadGetExtents and are handed to Set
                // in the order the native call wrote them. The buffer lives only for this call.
                double* ext = stackalloc double[4];
                Module1.PadGetExtents(m_pR, ext);
                result.Set(ext[0], ext[1], ext[2], ext[3]);
            }
            GC.KeepAlive(this);
            return result;
        }

        /// <summary>
        /// The gap between the current pad's shape and the current pad of pl (0 when they meet or
        /// overlap), as the host measures shapes.
        /// </summary>
        public virtual unsafe double GetShapeGap(EPadList pl)
        {
            // double.MaxValue is returned when this list or pl has no iterator. Only a missing
            // iterator on this list shows an error. A missing one on pl is skipped silently, and a
            // null pl throws NullReferenceException.
            double gap = double.MaxValue;
            if (invalidate() && pl.m_pR != null)
            {
                gap = Module1.PadShapeGap(m_pR, pl.m_pR);
            }
            GC.KeepAlive(this);
            return gap;
        }

        /// <summary>
        /// The gap between the current pad's shape and the current trace of tl, its segment or arc
        /// swept by its width (0 when they meet or overlap).
        /// </summary>
        public virtual unsafe double GetShapeGap(ETraceList tl)
        {
            // As in the pad overload, MaxValue is returned when either side has no iterator. tl's
            // native pointer is read through its internal Iterator accessor, and a null tl throws
            // NullReferenceException.
            double gap = double.MaxValue;
            if (invalidate() && tl.Iterator != null)
            {
                gap = Module1.PadShapeGap(m_pR, tl.Iterator);
            }
            GC.KeepAlive(this);
            return gap;
        }

        /// <summary>
        /// Sets user attribute sName of the current pad to sValue, adding it when the pad has none
        /// of that name.
        /// </summary>
        public virtual unsafe void SetPointUserAttribute(string sName, string sValue)
        {
            if (invalidate())
            {
                // With no iterator, no attribute is written and only the error is shown.
                Module1.PadSetUserAttr(m_pR, sName, sValue);
            }
            GC.KeepAlive(this);
        }

        /// <summary>
        /// True, with its value, when the current pad has user attribute sName.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual unsafe bool GetPointUserAttribute(string sName, out string sValue)
        {
            // sValue starts as null, so callers get null and false when there is no iterator or no
            // such attribute. The result is simply whether PadGetUserAttr returned a non-null
            // string.
            sValue = null;
            if (invalidate())
            {
                sValue = Module1.PadGetUserAttr(m_pR, sName);
            }
            GC.KeepAlive(this);
            return sValue != null;
        }

        /// <summary>
        /// True, with its value, when the pad's nth (1-based) user attribute is called sName.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual unsafe bool GetPointUserNthAttribute(int nthAttribute, string sName, out string sValue)
        {
            // Same contract as GetPointUserAttribute: no iterator, or a null return from
            // PadGetNthUserAttr, yields false with sValue null.
            sValue = null;
            if (invalidate())
            {
                sValue = Module1.PadGetNthUserAttr(m_pR, nthAttribute, sName);
            }
            GC.KeepAlive(this);
            return sValue != null;
        }

        /// <summary>
        /// Sets boolean attribute nAttribute of the current pad through gse, sending 1 for true and
        /// 0 for false.
        /// </summary>
        public virtual unsafe void SetPointBooleanAttribute(int nAttribute, [MarshalAs(UnmanagedType.U1)] bool bValue)
        {
            // The comparison with a local true only maps bValue to 1 or 0. It runs before the
            // iterator check, and the result goes unused when that check fails.
            bool trueValue = true;
            int nativeValue = ((bValue == trueValue) ? 1 : 0);
            if (invalidate())
            {
                Module1.gse(m_pR, nAttribute, (byte)nativeValue);
            }
            GC.KeepAlive(this);
        }

        /// <summary>
        /// Passes nprva to gsb unchanged; no range check happens here.
        /// </summary>
        public virtual unsafe void SetPointResValAttribute(int nprva)
        {
            if (invalidate())
            {
                Module1.gsb(m_pR, nprva);
            }
            GC.KeepAlive(this);
        }

        /// <summary>
        /// Calls gsa on the current pad; with no iterator, only the error is shown.
        /// </summary>
        public virtual unsafe void AddPointAttributes()
        {
            if (invalidate())
            {
                Module1.gsa(m_pR);
            }
            GC.KeepAlive(this);
        }

        /// <summary>
        /// The string of the current item when it is a text; null for a pad.
        /// </summary>
        public virtual unsafe string Text
        {
            get
            {
                // Also null when there is no iterator, so a null result alone does not tell a pad
                // apart from a missing iterator.
                string result = null;
                if (invalidate())
                {
                    result = Module1.PadGetText(m_pR);
                }
                GC.KeepAlive(this);
                return result;
            }
        }

        /// <summary>
        /// Calls grz on the current pad; like the other attribute calls, it does nothing but report
        /// when there is no iterator.
        /// </summary>
        public virtual unsafe void DelPointAttributes()
        {
            if (invalidate())
            {
                Module1.grz(m_pR);
            }
            GC.KeepAlive(this);
        }

        /// <summary>
        /// Moves the iterator through eys and returns true when that call returns nonzero. It also
        /// returns false when there is no iterator, so a while (Next()) loop stops in both cases.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual unsafe bool Next()
        {
            bool result = false;
            if (invalidate())
            {
                int state;
                if (Module1.eys((NativeBlockAlpha*)m_pR) == 0)
                {
                    state = 0;
                }
                else
                {
                    state = 1;
                }
                bool isSet = (byte)state != 0;
                result = isSet;
            }
            GC.KeepAlive(this);
            return result;
        }

        /// <summary>
        /// Moves back through eyt; true when eyt returns nonzero, false otherwise or without an
        /// iterator.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual unsafe bool Prev()
        {
            bool result = false;
            if (invalidate())
            {
                int state;
                if (Module1.eyt((NativeBlockAlpha*)m_pR) == 0)
                {
                    state = 0;
                }
                else
                {
                    state = 1;
                }
                bool isSet = (byte)state != 0;
                result = isSet;
            }
            GC.KeepAlive(this);
            return result;
        }

        /// <summary>
        /// Moves to the last pad through eyv; true when eyv returns nonzero.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual unsafe bool Last()
        {
            bool result = false;
            if (invalidate())
            {
                int state;
                if (Module1.eyv((NativeBlockAlpha*)m_pR) == 0)
                {
                    state = 0;
                }
                else
                {
                    state = 1;
                }
                bool isSet = (byte)state != 0;
                result = isSet;
            }
            GC.KeepAlive(this);
            return result;
        }

        /// <summary>
        /// Moves to the first pad through eyu; true when eyu returns nonzero, false otherwise or
        /// without an iterator.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual unsafe bool First()
        {
            bool result = false;
            if (invalidate())
            {
                int state;
                if (Module1.eyu((NativeBlockAlpha*)m_pR) == 0)
                {
                    state = 0;
                }
                else
                {
                    state = 1;
                }
                bool isSet = (byte)state != 0;
                result = isSet;
            }
            GC.KeepAlive(this);
            return result;
        }

        /// <summary>
        /// Reads boolean attribute nthAttribute through gry, where nonzero is true. The index is
        /// passed unchanged, as SetPointBooleanAttribute passes its own.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual unsafe bool GetPointBooleanAttribute(int nthAttribute)
        {
            bool result = false;
            if (invalidate())
            {
                int state;
                if (Module1.gry(m_pR, nthAttribute) == 0)
                {
                    state = 0;
                }
                else
                {
                    state = 1;
                }
                bool isSet = (byte)state != 0;
                result = isSet;
            }
            GC.KeepAlive(this);
            return result;
        }

        /// <summary>
        /// Count from gru, narrowed to int by the cast; 0 when there is no iterator.
        /// </summary>
        public virtual unsafe int GetPointUserAttributeCount()
        {
            int result = 0;
            if (invalidate())
            {
                result = (int)Module1.gru(m_pR);
            }
            GC.KeepAlive(this);
            return result;
        }

        /// <summary>
        /// True when grs returns nonzero for removing attribute nthAttribute; false otherwise or
        /// with no iterator.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual unsafe bool RemoveNthUserAttr(int nthAttribute)
        {
            bool result = false;
            if (invalidate())
            {
                int state;
                if (Module1.grs(m_pR, nthAttribute) == 0)
                {
                    state = 0;
                }
                else
                {
                    state = 1;
                }
                bool isSet = (byte)state != 0;
                result = isSet;
            }
            GC.KeepAlive(this);
            return result;
        }

        /// <summary>
        /// Value from grr, or 0 when there is no iterator. A pad whose value is 0 reads the same,
        /// so 0 alone does not show that the iterator is valid.
        /// </summary>
        public virtual unsafe int GetPointResValAttribute()
        {
            int result = 0;
            if (invalidate())
            {
                result = Module1.grr(m_pR);
            }
            GC.KeepAlive(this);
            return result;
        }

        /// <summary>
        /// True when ezb returns nonzero for the iterator cast to NativeBlockAlpha*.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual unsafe bool IsFirst()
        {
            bool result = false;
            if (invalidate())
            {
                int state;
                if (Module1.ezb((NativeBlockAlpha*)m_pR) == 0)
                {
                    state = 0;
                }
                else
                {
                    state = 1;
                }
                bool isSet = (byte)state != 0;
                result = isSet;
            }
            GC.KeepAlive(this);
            return result;
        }

        /// <summary>
        /// True when ezc returns nonzero for the iterator cast to NativeBlockAlpha*.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual unsafe bool IsLast()
        {
            bool result = false;
            if (invalidate())
            {
                int state;
                if (Module1.ezc((NativeBlockAlpha*)m_pR) == 0)
                {
                    state = 0;
                }
                else
                {
                    state = 1;
                }
                bool isSet = (byte)state != 0;
                result = isSet;
            }
            GC.KeepAlive(this);
            return result;
        }

        /// <summary>
        /// Calls the same ezc as IsLast, so the two always return the same value.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual unsafe bool IsEnd()
        {
            bool result = false;
            if (invalidate())
            {
                int state;
                if (Module1.ezc((NativeBlockAlpha*)m_pR) == 0)
                {
                    state = 0;
                }
                else
                {
                    state = 1;
                }
                bool isSet = (byte)state != 0;
                result = isSet;
            }
            GC.KeepAlive(this);
            return result;
        }

        /// <summary>
        /// Same native read as the PadNetNum getter, but returns -1 rather than 0 when there is no
        /// iterator.
        /// </summary>
        public virtual unsafe int GetNetNum()
        {
            int result = -1;
            if (invalidate())
            {
                result = Module1.ezg((NativeBlockAlpha*)m_pR);
            }
            GC.KeepAlive(this);
            return result;
        }

        /// <summary>
        /// Returns true when the iterator pointer is set. When it is null, it shows "Invalid PadRef
        /// object" and returns false. Every accessor gates its native call on this, so a missing
        /// iterator gives one message per call rather than an exception.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        private unsafe bool invalidate()
        {
            bool result = true;
            if (m_pR == null)
            {
                Gf.DisplayPIErrMsg("Invalid PadRef object");
                result = false;
            }
            GC.KeepAlive(this);
            return result;
        }

        /// <summary>
        /// Frees native memory only when disposing is true; a call with false does nothing.
        /// </summary>
        protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {
            if (disposing)
            {
                ReleaseNative();
            }
        }

        /// <summary>
        /// Deletes the 56-byte iterator block and the 16-byte rectangle block, then nulls both
        /// fields. Members called afterwards then fail the invalidate check instead of reaching the
        /// freed blocks.
        /// </summary>
        private unsafe void ReleaseNative()
        {
            Module1.delete(m_pR, 56uL);
            Module1.delete(m_pGCRct, 16uL);
            m_pR = null;
            m_pGCRct = null;
        }

        /// <summary>
        /// Releases native memory and suppresses finalization. Because the fields are already null,
        /// a second call passes null pointers to delete.
        /// </summary>
        public void Dispose()
        {
            Dispose(disposing: true);
            GC.SuppressFinalize(this);
            GC.KeepAlive(this);
        }
    }
}
