/*
 * Wraps a native line iterator so managed code can step through the traces of one layer and read
 * or change the current trace: its ends, arc geometry, tool, net, mark and attributes.
 * Constructors allocate a 56-byte iterator, plus a 16-byte native rectangle when a valid one is
 * given. Each allocation is guarded so that a throwing native constructor releases its buffer.
 * Each accessor first checks the iterator through invalidate(), showing an error and returning a
 * default when it is null. The internal Iterator accessor hands the raw pointer to
 * EPadList.GetShapeGap, and Dispose frees both blocks.
 */
using System;
using System.Runtime.InteropServices;

namespace WeldeNor
{
    public partial class ETraceList : IDisposable
    {
        /// <summary>
        /// Native line iterator owned by this instance. It is null after Dispose, after a failed
        /// allocation, from the parameterless constructor, or when the given rectangle is invalid.
        /// </summary>
        private unsafe LineIterator* m_pR;

        /// <summary>The native iterator, for the pad list's shape measures.</summary>
        internal unsafe LineIterator* Iterator => m_pR;

        /// <summary>
        /// Native rectangle passed to the iterator when a valid rectangle was supplied, otherwise
        /// null. It is freed together with the iterator.
        /// </summary>
        private unsafe CGCRect* m_pGCRct;

        /// <summary>
        /// Builds an iterator over layer nlyrId, passing bMarked and, when rct is non-null and
        /// valid, the rectangle built from it. A non-null but invalid rct leaves both fields null.
        /// </summary>
        internal unsafe ETraceList(int nlyrId, ERect rct, [MarshalAs(UnmanagedType.U1)] bool bMarked)
        {
            // The range is 0 through 1535 here, one less than EPadList's upper bound. Out-of-range
            // ids only raise error 12; construction still goes ahead.
            if ((nlyrId < 0) || (nlyrId >= 1536))
            {
                Gf.DisplayPIErrMsg(12);
            }
            if (rct != null)
            {
                if (rct.IsValid())
                {
                    // The rectangle is built in a 16-byte buffer. The finally block frees that
                    // buffer only when ToGCRect throws before rectDone is set.
                    CGCRect* rectBuffer = (CGCRect*)Module1.@new(16uL);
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
                    // The iterator block is 56 bytes, matching what ReleaseNative deletes. gtx
                    // receives the stored rectangle and bMarked.
                    LineIterator* iterBuffer = (LineIterator*)Module1.@new(56uL);
                    // iterDone stays false if gtx throws, so the finally block releases the block
                    // through FreeMemory.
                    bool iterDone = false;
                    LineIterator* iterator;
                    try
                    {
                        if (iterBuffer != null)
                        {
                            CGCRect* prct = m_pGCRct;
                            iterator = Module1.gtx(iterBuffer, Module1.eyk(), nlyrId, prct, bMarked);
                            iterDone = true;
                        }
                        else
                        {
                            iterator = (LineIterator*)0;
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
                // With a null rct, the gtx overload without a rectangle is used, and m_pGCRct
                // keeps its default null.
                LineIterator* iterBuffer = (LineIterator*)Module1.@new(56uL);
                bool iterDone = false;
                LineIterator* iterator;
                try
                {
                    if (iterBuffer != null)
                    {
                        iterator = Module1.gtx(iterBuffer, Module1.eyk(), nlyrId, bMarked);
                        iterDone = true;
                    }
                    else
                    {
                        iterator = (LineIterator*)0;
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
        /// Builds an iterator with bMarked false and no rectangle for layer nlyrId, after first
        /// calling gfp with the same id.
        /// </summary>
        internal unsafe ETraceList(int nlyrId)
        {
            if ((nlyrId < 0) || (nlyrId >= 1536))
            {
                Gf.DisplayPIErrMsg(12);
            }
            // gfp runs before the iterator is created. Since the range check above only reports, a
            // negative id still arrives here; the uint cast turns -1 into 4294967295.
            Module1.gfp(Module1.eyk(), (uint)nlyrId);
            LineIterator* iterBuffer = (LineIterator*)Module1.@new(56uL);
            bool iterDone = false;
            LineIterator* iterator;
            try
            {
                if (iterBuffer != null)
                {
                    iterator = Module1.gtx(iterBuffer, Module1.eyk(), nlyrId, bMarked: false);
                    iterDone = true;
                }
                else
                {
                    iterator = (LineIterator*)0;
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
        /// Copies another list's iterator by passing it to gtx(buffer, source) in a fresh 56-byte
        /// block. The copy owns no rectangle, and a null tl throws NullReferenceException.
        /// </summary>
        public unsafe ETraceList(ETraceList tl)
        {
            LineIterator* source = tl.m_pR;
            // A block is allocated only when tl has an iterator. Otherwise the copy stays without
            // one, and every accessor on it reports the error.
            LineIterator* iterBuffer = (source != null) ? (LineIterator*)Module1.@new(56uL) : (LineIterator*)0;
            bool iterDone = false;
            LineIterator* iterator;
            try
            {
                if (iterBuffer != null)
                {
                    iterator = Module1.gtx(iterBuffer, source);
                    iterDone = true;
                }
                else
                {
                    iterator = (LineIterator*)0;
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
        /// Sets both pointers to null explicitly, so each guarded member shows "Invalid LineRef
        /// object" and returns its default.
        /// </summary>
        public unsafe ETraceList()
        {
            m_pR = (LineIterator*)0;
            m_pGCRct = (CGCRect*)0;
        }

        /// <summary>
        /// True when gtw returns nonzero for the current trace; false when gtw returns 0 or there
        /// is no iterator.
        /// </summary>
        public virtual unsafe bool LineHasAttributes
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool result = false;
                if (invalidate())
                {
                    // The 0/1 state and byte cast only turn gtw's int into a bool: any nonzero
                    // value gives true.
                    int state;
                    if (Module1.gtw(m_pR) == 0)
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
        /// Arc geometry is read-only through these properties. gtv, gtu and gtt back the centre X,
        /// centre Y and degrees, each reading 0.0 without an iterator. Changing an arc goes through
        /// SetArcPosition.
        /// </summary>
        public virtual unsafe double ArcCenterX
        {
            get
            {
                double result = 0.0;
                if (invalidate())
                {
                    result = Module1.gtv(m_pR);
                }
                GC.KeepAlive(this);
                return result;
            }
        }

        public virtual unsafe double ArcCenterY
        {
            get
            {
                double result = 0.0;
                if (invalidate())
                {
                    result = Module1.gtu(m_pR);
                }
                GC.KeepAlive(this);
                return result;
            }
        }

        public virtual unsafe double ArcDegrees
        {
            get
            {
                double result = 0.0;
                if (invalidate())
                {
                    result = Module1.gtt(m_pR);
                }
                GC.KeepAlive(this);
                return result;
            }
        }

        /// <summary>
        /// True when gts returns nonzero for the current trace; false otherwise or without an
        /// iterator.
        /// </summary>
        public virtual unsafe bool IsArc
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool result = false;
                if (invalidate())
                {
                    int state;
                    if (Module1.gts(m_pR) == 0)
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
        /// Each end coordinate has its own read/write pair: gtr/gtq here, then gtp/gto, gtn/gtm and
        /// gtl/gtk. Getters return 0.0 and setters do nothing without an iterator.
        /// </summary>
        public virtual unsafe double xStart
        {
            get
            {
                double result = 0.0;
                if (invalidate())
                {
                    result = Module1.gtr(m_pR);
                }
                GC.KeepAlive(this);
                return result;
            }
            set
            {
                if (invalidate())
                {
                    Module1.gtq(m_pR, value);
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// Start Y through gtp and gto.
        /// </summary>
        public virtual unsafe double yStart
        {
            get
            {
                double result = 0.0;
                if (invalidate())
                {
                    result = Module1.gtp(m_pR);
                }
                GC.KeepAlive(this);
                return result;
            }
            set
            {
                if (invalidate())
                {
                    Module1.gto(m_pR, value);
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// End X through gtn and gtm.
        /// </summary>
        public virtual unsafe double xEnd
        {
            get
            {
                double result = 0.0;
                if (invalidate())
                {
                    result = Module1.gtn(m_pR);
                }
                GC.KeepAlive(this);
                return result;
            }
            set
            {
                if (invalidate())
                {
                    Module1.gtm(m_pR, value);
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// End Y through gtl and gtk.
        /// </summary>
        public virtual unsafe double yEnd
        {
            get
            {
                double result = 0.0;
                if (invalidate())
                {
                    result = Module1.gtl(m_pR);
                }
                GC.KeepAlive(this);
                return result;
            }
            set
            {
                if (invalidate())
                {
                    Module1.gtk(m_pR, value);
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// The getter maps gtj's int to a bool, where nonzero is true. The setter sends byte 1 or 0
        /// to gti.
        /// </summary>
        public virtual unsafe bool ArcIsClockwise
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool result = false;
                if (invalidate())
                {
                    int state;
                    if (Module1.gtj(m_pR) == 0)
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
                    Module1.gti(m_pR, (byte)(value ? 1u : 0u));
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// Write-only. value - 1 goes to fab on the iterator cast to NativeBlockBeta*, so setting
        /// tool 10 stores 9 and setting 0 stores -1 without a range check.
        /// </summary>
        public virtual unsafe int TraceToolNum
        {
            set
            {
                if (invalidate())
                {
                    Module1.fab((NativeBlockBeta*)m_pR, value - 1);
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// Net number through fah and fai. It reads 0 when there is no iterator, unlike GetNetNum,
        /// which reads -1.
        /// </summary>
        public virtual unsafe int TraceNetNum
        {
            get
            {
                int result = 0;
                if (invalidate())
                {
                    result = Module1.fah((NativeBlockBeta*)m_pR);
                }
                GC.KeepAlive(this);
                return result;
            }
            set
            {
                if (invalidate())
                {
                    Module1.fai((NativeBlockBeta*)m_pR, value);
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// Reads gth and writes gtg with the value unchanged; 0 when there is no iterator.
        /// </summary>
        public virtual unsafe int TraceToolCompCode
        {
            get
            {
                int result = 0;
                if (invalidate())
                {
                    result = Module1.gth(m_pR);
                }
                GC.KeepAlive(this);
                return result;
            }
            set
            {
                if (invalidate())
                {
                    Module1.gtg(m_pR, value);
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// Sets boolean attribute nAttritube through gtf, sending 1 for true and 0 for false. The
        /// conversion is done before the iterator check.
        /// </summary>
        public virtual unsafe void SetLineBooleanAttribute(int nAttritube, [MarshalAs(UnmanagedType.U1)] bool bValue)
        {
            bool trueValue = true;
            int nativeValue = ((bValue == trueValue) ? 1 : 0);
            if (invalidate())
            {
                Module1.gtf(m_pR, nAttritube, (byte)nativeValue);
            }
            GC.KeepAlive(this);
        }

        /// <summary>
        /// Calls gtd on the current trace; with no iterator, only the error is shown.
        /// </summary>
        public virtual unsafe void AddLineAttributes()
        {
            if (invalidate())
            {
                Module1.gtd(m_pR);
            }
            GC.KeepAlive(this);
        }

        /// <summary>
        /// Calls gtc on the current trace; with no iterator, only the error is shown.
        /// </summary>
        public virtual unsafe void DelLineAttributes()
        {
            if (invalidate())
            {
                Module1.gtc(m_pR);
            }
            GC.KeepAlive(this);
        }

        /// <summary>
        /// Sends start, end, centre and direction to gtb in a single call, rather than through the
        /// separate coordinate setters.
        /// </summary>
        public virtual unsafe void SetArcPosition(double dxStart, double dyStart, double dxEnd, double dyEnd, double dxCenter, double dyCenter, [MarshalAs(UnmanagedType.U1)] bool bClockwise)
        {
            bool trueValue = true;
            if (invalidate())
            {
                // Unlike SetLineBooleanAttribute, the clockwise flag is converted to 1 or 0 only
                // after the iterator check has passed.
                int nativeClockwise = ((bClockwise == trueValue) ? 1 : 0);
                Module1.gtb(m_pR, dxStart, dyStart, dxEnd, dyEnd, dxCenter, dyCenter, (byte)nativeClockwise);
            }
            GC.KeepAlive(this);
        }

        /// <summary>
        /// Moves the iterator through ezt and returns true when it returns nonzero. It also returns
        /// false without an iterator, so a while (Next()) loop stops in both cases.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual unsafe bool Next()
        {
            bool result = false;
            if (invalidate())
            {
                int state;
                if (Module1.ezt((NativeBlockBeta*)m_pR) == 0)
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
        /// Moves back through ezu; true when ezu returns nonzero.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual unsafe bool Prev()
        {
            bool result = false;
            if (invalidate())
            {
                int state;
                if (Module1.ezu((NativeBlockBeta*)m_pR) == 0)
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
        /// Moves to the last trace through ezw; true when ezw returns nonzero.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual unsafe bool Last()
        {
            bool result = false;
            if (invalidate())
            {
                int state;
                if (Module1.ezw((NativeBlockBeta*)m_pR) == 0)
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
        /// Moves to the first trace through ezv; true when ezv returns nonzero, false otherwise or
        /// without an iterator.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual unsafe bool First()
        {
            bool result = false;
            if (invalidate())
            {
                int state;
                if (Module1.ezv((NativeBlockBeta*)m_pR) == 0)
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
        /// Reads boolean attribute nthAttribute through gsz, where nonzero is true; false when
        /// there is no iterator.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual unsafe bool GetLineBooleanAttribute(int nthAttribute)
        {
            bool result = false;
            if (invalidate())
            {
                int state;
                if (Module1.gsz(m_pR, nthAttribute) == 0)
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
        /// Mark flag of the current trace. A nonzero LineIsMarked result means marked, and the
        /// setter sends byte 1 or 0 to LineSetMarked.
        /// </summary>
        public virtual unsafe bool IsMarked
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool result = false;
                if (invalidate())
                {
                    result = Module1.LineIsMarked((NativeBlockBeta*)m_pR) != 0;
                }
                GC.KeepAlive(this);
                return result;
            }
            [param: MarshalAs(UnmanagedType.U1)]
            set
            {
                if (invalidate())
                {
                    Module1.LineSetMarked((NativeBlockBeta*)m_pR, (byte)(value ? 1u : 0u));
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// The trace's extents: its ends (and the part of its circle an arc sweeps) grown by half its
        /// aperture's width.
        /// </summary>
        public virtual unsafe ERect GetTraceExtents()
        {
            ERect result = new ERect();
            if (invalidate())
            {
                // Four stack doubles receive the extents from LineGetExtents and go to Set in the
                // order written. With no iterator, the returned ERect is left unset.
                double* ext = stackalloc double[4];
                Module1.LineGetExtents(m_pR, ext);
                result.Set(ext[0], ext[1], ext[2], ext[3]);
            }
            GC.KeepAlive(this);
            return result;
        }

        /// <summary>
        /// True, with its value, when the trace's nth (1-based) user attribute is called sName.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual unsafe bool GetLineUserNthAttribute(int nthAttribute, string sName, out string sValue)
        {
            // sValue starts as null, so no iterator or a null return from LineGetNthUserAttr
            // yields false with sValue null.
            sValue = null;
            if (invalidate())
            {
                sValue = Module1.LineGetNthUserAttr(m_pR, nthAttribute, sName);
            }
            GC.KeepAlive(this);
            return sValue != null;
        }

        /// <summary>
        /// Count from gsv, narrowed to int by the cast; 0 when there is no iterator.
        /// </summary>
        public virtual unsafe int GetLineUserAttributeCount()
        {
            int result = 0;
            if (invalidate())
            {
                result = (int)Module1.gsv(m_pR);
            }
            GC.KeepAlive(this);
            return result;
        }

        /// <summary>
        /// True when gst returns nonzero for removing attribute nthAttribute; false otherwise or
        /// without an iterator.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual unsafe bool RemoveNthUserAttr(int nthAttribute)
        {
            bool result = false;
            if (invalidate())
            {
                int state;
                if (Module1.gst(m_pR, nthAttribute) == 0)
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
        /// True when fac returns nonzero for the iterator cast to NativeBlockBeta*.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual unsafe bool IsFirst()
        {
            bool result = false;
            if (invalidate())
            {
                int state;
                if (Module1.fac((NativeBlockBeta*)m_pR) == 0)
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
        /// True when fad returns nonzero for the iterator cast to NativeBlockBeta*.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual unsafe bool IsLast()
        {
            bool result = false;
            if (invalidate())
            {
                int state;
                if (Module1.fad((NativeBlockBeta*)m_pR) == 0)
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
        /// Calls the same fad as IsLast, so the two always return the same value.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual unsafe bool IsEnd()
        {
            bool result = false;
            if (invalidate())
            {
                int state;
                if (Module1.fad((NativeBlockBeta*)m_pR) == 0)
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
        /// Same native read as the TraceNetNum getter, but returns -1 rather than 0 when there is
        /// no iterator.
        /// </summary>
        public virtual unsafe int GetNetNum()
        {
            int result = -1;
            if (invalidate())
            {
                result = Module1.fah((NativeBlockBeta*)m_pR);
            }
            GC.KeepAlive(this);
            return result;
        }

        /// <summary>
        /// Returns true when the iterator pointer is set. When it is null, it shows "Invalid
        /// LineRef object" and returns false, and the caller skips its native call.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        private unsafe bool invalidate()
        {
            bool result = true;
            if (m_pR == null)
            {
                Gf.DisplayPIErrMsg("Invalid LineRef object");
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
        /// fields. Later members then fail invalidate instead of reaching freed memory, and
        /// Iterator returns null.
        /// </summary>
        private unsafe void ReleaseNative()
        {
            Module1.delete(m_pR, 56uL);
            Module1.delete(m_pGCRct, 16uL);
            m_pR = null;
            m_pGCRct = null;
        }

        /// <summary>
        /// Releases native memory and suppresses finalization. A second call passes the
        /// already-null pointers to delete.
        /// </summary>
        public void Dispose()
        {
            Dispose(disposing: true);
            GC.SuppressFinalize(this);
            GC.KeepAlive(this);
        }
    }
}
