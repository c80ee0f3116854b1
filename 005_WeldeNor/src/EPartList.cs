/*
 * Wraps a native part iterator so managed code can walk the parts of layer nlyrId and read or
 * write the current part. A constructor allocates a 56-byte block through Module1 and hands it to
 * Module1.grq, optionally with a 16-byte native copy of an ERect and the bMarked flag; the copy
 * constructor clones another list's iterator instead. Every member first calls invalidate, which
 * rejects a null iterator, then forwards to a single Module1 routine or returns a fixed default.
 * Dispose frees both native blocks and nulls the pointers, after which every access reports an
 * invalid object.
 */
using System;
using System.Runtime.InteropServices;

namespace WeldeNor
{
    public partial class EPartList : IPadList, IDisposable
    {
        /// <summary>
        /// Native iterator behind every member; it is null after the parameterless constructor,
        /// after a non-null but invalid rectangle, when allocation returned null, or after Dispose.
        /// </summary>
        unsafe private PartIterator* m_pR;
        /// <summary>
        /// Native copy of the filter rectangle, owned here and freed together with the iterator in
        /// jpx; null when no valid ERect was given.
        /// </summary>
        unsafe private CGCRect* m_pGCRct;

        /// <summary>
        /// With disposing false nothing is released; only the explicit Dispose path reaches jpx.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            if (disposing)
            {
                jpx();
            }
        }

        /// <summary>
        /// Frees each block with the size it was allocated with (56 for the iterator, 16 for the
        /// rectangle) and then nulls both fields, so later accesses fail invalidate instead of
        /// reaching freed memory.
        /// </summary>
        private unsafe void jpx()
        {
            Module1.delete(m_pR, 56ul);
            Module1.delete(m_pGCRct, 16ul);
            m_pR = null;
            m_pGCRct = null;
        }

        /// <summary>
        /// Builds an iterator over layer nlyrId, limited to rct when rct is non-null and valid. A
        /// layer id below 0 or above 1536 shows error 12, yet construction still goes on. A
        /// non-null but invalid rct allocates nothing, leaving m_pR null, so every later access
        /// reports an invalid object.
        /// </summary>
        internal unsafe EPartList(int nlyrId, ERect rct, [MarshalAs(UnmanagedType.U1)] bool bMarked)
        {
            if ((nlyrId < 0) || (nlyrId > 1536))
            {
                Gf.DisplayPIErrMsg(12);
            }
            if (rct != null)
            {
                if (rct.IsValid())
                {
                    // The rectangle is copied into native memory before the iterator is built,
                    // because grq takes a pointer to it.
                    CGCRect* pRect = default;
                    try
                    {
                        // ToGCRect fills the freshly allocated 16-byte block, and its return value
                        // becomes m_pGCRct.
                        pRect = (CGCRect*)Module1.@new(16ul);
                        if (pRect != null)
                            m_pGCRct = rct.ToGCRect(pRect);
                        else
                            m_pGCRct = default;
                    }
                    catch (Exception ex)
                    {
                        // If filling the rectangle throws, the block is freed here and the
                        // exception is rethrown, so the block does not stay allocated.
                        Module1.delete(pRect, 16ul);
                        throw;
                    }
                    PartIterator* ptr = default;
                    try
                    {
                        // grq receives the 56-byte block, Module1.eyk(), the layer id, the native
                        // rectangle and bMarked, and the pointer it returns is kept as m_pR.
                        ptr = (PartIterator*)Module1.@new(56ul);
                        if (ptr != null)
                        {
                            CGCRect* local = m_pGCRct;
                            m_pR = Module1.grq(ptr, Module1.eyk(), nlyrId, local, bMarked);
                        }
                        else
                            m_pR = default;
                    }
                    catch (Exception ex)
                    {
                        // On a throw, the partly built iterator block is released through the
                        // unwind helper with FreeMemory, and the exception then propagates.
                        Module1.___CxxCallUnwindDelDtor(&Module1.FreeMemory, ptr);
                        throw;
                    }
                }
            }
            else
            {
                // With no rectangle, the grq overload without a rect argument is used and m_pGCRct
                // stays null.
                PartIterator* ptr2 = default;
                try
                {
                    ptr2 = (PartIterator*)Module1.@new(56ul);
                    if (ptr2 != null)
                        m_pR = Module1.grq(ptr2, Module1.eyk(), nlyrId, bMarked);
                    else
                        m_pR = default;
                }
                catch (Exception ex)
                {
                    Module1.___CxxCallUnwindDelDtor(&Module1.FreeMemory, ptr2);
                    throw;
                }
            }
            // Keeps this wrapper reachable until the native construction calls have finished.
            GC.KeepAlive(this);
        }

        /// <summary>
        /// Iterates layer nlyrId with no rectangle and bMarked false; unlike the constructor above,
        /// it does not range-check the layer id.
        /// </summary>
        internal unsafe EPartList(int nlyrId)
        {
            PartIterator* ptr = default;
            try
            {
                ptr = (PartIterator*)Module1.@new(56ul);
                if (ptr != null)
                    m_pR = Module1.grq(ptr, Module1.eyk(), nlyrId, false);
                else
                    m_pR = default;
            }
            catch (Exception ex)
            {
                Module1.___CxxCallUnwindDelDtor(&Module1.FreeMemory, ptr);
                throw;
            }
            m_pGCRct = null;
        }

        /// <summary>
        /// Copy constructor: a new 56-byte block is passed to grq together with the source
        /// iterator. When the source's m_pR is null, nothing is allocated and this list is invalid
        /// too. The source's rectangle is not copied, so this object owns only its iterator block.
        /// </summary>
        public unsafe EPartList(EPartList pl)
        {
            var pSrcIterator = pl.m_pR;
            PartIterator* ptr = default;
            try
            {
                ptr = (pSrcIterator != null) ? (PartIterator*)Module1.@new(56ul) : null;
                if (ptr != null)
                    m_pR = Module1.grq(ptr, pSrcIterator);
                else
                    m_pR = default;
            }
            catch (Exception ex)
            {
                Module1.___CxxCallUnwindDelDtor(&Module1.FreeMemory, ptr);
                throw;
            }
            m_pGCRct = default;
        }

        /// <summary>
        /// Leaves both pointers null, so every member shows "Invalid PartRef object" and returns
        /// its default.
        /// </summary>
        public EPartList()
        {
        }

        public virtual unsafe int PackageType
        {
            get
            {
                // 999 is what callers get when the iterator is invalid.
                int type = 999;

                if (invalidate())
                {
                    // The native code is remapped: 1 becomes 2, 2 becomes 1, 3 becomes 8, and any
                    // other value passes through unchanged; for example, a native 3 is returned as
                    // 8.
                    type = Module1.grn(m_pR);

                    if (type == 1)
                    {
                        type = 2;
                    }
                    else if (type == 2)
                    {
                        type = 1;
                    }
                    else if (type == 3)
                    {
                        type = 8;
                    }
                }
                GC.KeepAlive(this);
                return type;
            }
        }

        public virtual unsafe int PackageIndex
        {
            get
            {
                int index = 0;

                if (invalidate())
                {
                    index = Module1.grm(m_pR);
                }

                GC.KeepAlive(this);
                return index;
            }
        }

        public virtual unsafe int PackageNumPins
        {
            get
            {
                int numpins = 0;

                if (invalidate())
                {
                    numpins = Module1.grl(m_pR);
                }
                GC.KeepAlive(this);
                return numpins;
            }
        }

        /// <summary>
        /// Where pin nPin (from 1) of the part is: its package's pin offset, mirrored on the bottom
        /// side and turned with the part.
        /// </summary>
        public virtual unsafe DPoint GetPinLocation(int nPin)
        {
            // Starts at (0,0), so an invalid iterator yields the origin.
            DPoint pt = new DPoint();
            if (invalidate())
            {
                // PartGetPinXY writes x into xy[0] and y into xy[1] of this two-double stack
                // buffer, which lives only for this call.
                double* xy = stackalloc double[2];
                Module1.PartGetPinXY(m_pR, nPin, xy);
                pt = new DPoint(xy[0], xy[1]);
            }
            GC.KeepAlive(this);
            return pt;
        }

        public virtual unsafe double PackageHeight
        {
            get
            {
                double height = 0;

                if (invalidate())
                {
                    height = Module1.gri(m_pR);
                }
                GC.KeepAlive(this);
                return height;
            }
        }

        public virtual unsafe double PackageLeadPitch
        {
            get
            {
                double pitch = 0;
                if (invalidate())
                {
                    pitch = Module1.grh(m_pR);
                }
                GC.KeepAlive(this);
                return pitch;
            }
        }

        public virtual unsafe double PackageLeadHeight
        {
            get
            {
                double height = 0;

                if (invalidate())
                {
                    height = Module1.grg(m_pR);
                }
                GC.KeepAlive(this);
                return height;
            }
        }

        public virtual unsafe double PackageDrillDiameter
        {
            get
            {
                double drillDiameter = 0;

                if (invalidate())
                {
                    drillDiameter = Module1.grf(m_pR);
                }
                GC.KeepAlive(this);
                return drillDiameter;
            }
        }

        public virtual unsafe int PackagePinSides
        {
            get
            {
                int pinsides = 0;

                if (invalidate())
                {
                    pinsides = Module1.gre(m_pR);
                }
                GC.KeepAlive(this);
                return pinsides;
            }
        }

        /// <summary>
        /// Write-only; the iterator pointer is passed to eza under the NativeBlockAlpha pointer
        /// type.
        /// </summary>
        public virtual unsafe int ComponentIndex
        {
            set
            {
                if (invalidate())
                {
                    Module1.eza((NativeBlockAlpha*)m_pR, value);
                }

                GC.KeepAlive(this);
            }
        }

        public virtual unsafe double x
        {
            get
            {
                double xValue = 0;
                if (invalidate())
                {
                    // The part iterator pointer is cast to PointIterator* for gso and gsn, and y
                    // does the same with gsm and gsl.
                    xValue = Module1.gso((PointIterator*)m_pR);
                }

                GC.KeepAlive(this);
                return xValue;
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
        /// The iterator is read through its point view, like x.
        /// </summary>
        public virtual unsafe double y
        {
            get
            {
                double yValue = 0;

                if (invalidate())
                {
                    yValue = Module1.gsm((PointIterator*)m_pR);
                }
                GC.KeepAlive(this);
                return yValue;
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

        public virtual unsafe double Rotation
        {
            get
            {
                double rotation = 0;

                if (invalidate())
                {
                    rotation = Module1.gqt(m_pR);
                }
                GC.KeepAlive(this);
                return rotation;
            }
            set
            {
                if (invalidate())
                {
                    Module1.gqs(m_pR, value);
                }
                GC.KeepAlive(this);
            }
        }

        public virtual unsafe int PartFidGroup
        {
            get
            {
                // -1 is the fallback when the iterator is invalid.
                int fidgrpid = -1;

                if (invalidate())
                {
                    fidgrpid = Module1.gqr(m_pR);
                }
                GC.KeepAlive(this);
                return fidgrpid;
            }
            set
            {
                if (invalidate())
                {
                    Module1.gqq(m_pR, value);
                }

                GC.KeepAlive(this);
            }
        }

        public virtual unsafe GCB_PART_TYPE PartType
        {
            get
            {
                int parttype = 0;
                if (invalidate())
                {
                    parttype = Module1.gqp(m_pR);
                }
                GC.KeepAlive(this);
                // The native int is cast straight to GCB_PART_TYPE with no range check.
                return (GCB_PART_TYPE)(parttype);
            }
            set
            {
                if (invalidate())
                {
                    // Narrowed to short; in an unchecked context, enum values outside the short
                    // range wrap.
                    Module1.gqo(m_pR, (short)value);
                }

                GC.KeepAlive(this);
            }
        }

        public virtual unsafe bool Polarized
        {
            // The U1 attributes marshal the bool as a single byte for interop callers.
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool polar = false;
                if (invalidate())
                {
                    // Any nonzero native value counts as polarized, while the setter writes
                    // exactly 1 or 0.
                    polar = (Module1.gqn(m_pR) != 0) ? true : false;
                }
                GC.KeepAlive(this);
                return polar;
            }
            [param: MarshalAs(UnmanagedType.U1)]
            set
            {
                if (invalidate())
                {
                    Module1.gqm(m_pR, value ? (byte)1 : (byte)0);
                }

                GC.KeepAlive(this);
            }
        }

        public virtual unsafe double PartVal1
        {
            get
            {
                double val = 0;
                if (invalidate())
                {
                    val = Module1.gql(m_pR);
                }
                GC.KeepAlive(this);
                return val;
            }
            set
            {
                if (invalidate())
                {
                    Module1.gqk(m_pR, value);
                }
                GC.KeepAlive(this);
            }
        }

        public virtual unsafe double PartVal2
        {
            get
            {
                double val = 0;
                if (invalidate())
                {
                    val = Module1.gqj(m_pR);
                }
                GC.KeepAlive(this);
                return val;
            }
            set
            {
                if (invalidate())
                {
                    Module1.gqi(m_pR, value);
                }

                GC.KeepAlive(this);
            }
        }

        public virtual unsafe double PartValPosTol1
        {
            get
            {
                double val = 0;
                if (invalidate())
                {
                    val = Module1.gqh(m_pR);
                }
                GC.KeepAlive(this);
                return val;
            }
            set
            {
                if (invalidate())
                {
                    Module1.gqg(m_pR, value);
                }

                GC.KeepAlive(this);
            }
        }

        public virtual unsafe double PartValPosTol2
        {
            get
            {
                double val = 0;
                if (invalidate())
                {
                    val = Module1.gqf(m_pR);
                }
                GC.KeepAlive(this);
                return val;
            }
            set
            {
                if (invalidate())
                {
                    Module1.gqe(m_pR, value);
                }

                GC.KeepAlive(this);
            }
        }

        public virtual unsafe double PartValNegTol1
        {
            get
            {
                double val = 0;
                if (invalidate())
                {
                    val = Module1.gqd(m_pR);
                }
                GC.KeepAlive(this);
                return val;
            }
            set
            {
                if (invalidate())
                {
                    Module1.gqc(m_pR, value);
                }

                GC.KeepAlive(this);
            }
        }

        public virtual unsafe double PartValNegTol2
        {
            get
            {
                double val = 0;

                if (invalidate())
                {
                    val = Module1.gqb(m_pR);
                }
                GC.KeepAlive(this);
                return val;
            }
            set
            {
                if (invalidate())
                {
                    Module1.gqa(m_pR, value);
                }

                GC.KeepAlive(this);
            }
        }

        public virtual unsafe int PartValUnits1
        {
            get
            {
                int val = 0;

                if (invalidate())
                {
                    val = Module1.gpz(m_pR);
                }
                GC.KeepAlive(this);
                return val;
            }
            set
            {
                if (invalidate())
                {
                    // Units are stored natively as a short, and the getter widens them back to
                    // int; PartValUnits2 follows the same pattern.
                    Module1.gpy(m_pR, (short)value);
                }

                GC.KeepAlive(this);
            }
        }

        public virtual unsafe int PartValUnits2
        {
            get
            {
                int val = 0;

                if (invalidate())
                {
                    val = Module1.gpx(m_pR);
                }
                GC.KeepAlive(this);
                return val;
            }
            set
            {
                if (invalidate())
                {
                    Module1.PartSetValUnits2(m_pR, (short)value);
                }

                GC.KeepAlive(this);
            }
        }

        public virtual unsafe int PartFeeder
        {
            get
            {
                int feeder = -1;

                if (invalidate())
                {
                    // The feeder travels as a uint: in an unchecked context, setting -1 passes
                    // 4294967295, and this (int) cast turns it back into -1, so -1 round-trips. -1
                    // is also the fallback when the iterator is invalid.
                    feeder = (int)Module1.gpw(m_pR);
                }
                GC.KeepAlive(this);
                return feeder;
            }
            set
            {
                if (invalidate())
                {
                    Module1.gpv(m_pR, (uint)value);
                }

                GC.KeepAlive(this);
            }
        }

        public virtual unsafe int PartNetNum
        {
            get
            {
                int netnum = -1;

                if (invalidate())
                {
                    // Same ezg read as GetNetNum; -1 when the iterator is invalid.
                    netnum = Module1.ezg((NativeBlockAlpha*)m_pR);
                }
                GC.KeepAlive(this);
                return netnum;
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
        /// Reads through grm, the same call PackageIndex uses, but returns -1 rather than 0 when
        /// the iterator is invalid; writes go through gps.
        /// </summary>
        public virtual unsafe int PackageNum
        {
            get
            {
                int packagenum = -1;

                if (invalidate())
                {
                    packagenum = Module1.grm(m_pR);
                }
                GC.KeepAlive(this);
                return packagenum;
            }
            set
            {
                if (invalidate())
                {
                    Module1.gps(m_pR, value);
                }

                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// Next, Prev, First and Last treat any nonzero native result as success and return false
        /// when the iterator is invalid, so a loop on Next ends in either case.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual unsafe bool Next()
        {
            bool next = false;

            if (invalidate())
            {
                next = (Module1.eys((NativeBlockAlpha*)m_pR) != 0) ? true : false;
            }
            GC.KeepAlive(this);
            return next;
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public virtual unsafe bool Prev()
        {
            bool prev = false;

            if (invalidate())
            {
                prev = (Module1.eyt((NativeBlockAlpha*)m_pR) != 0) ? true : false;
            }
            GC.KeepAlive(this);
            return prev;
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public virtual unsafe bool Last()
        {
            bool last = false;
            if (invalidate())
            {
                last = (Module1.eyv((NativeBlockAlpha*)m_pR) != 0) ? true : false;
            }
            GC.KeepAlive(this);
            return last;
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public virtual unsafe bool First()
        {
            bool first = false;
            if (invalidate())
            {
                first = (Module1.eyu((NativeBlockAlpha*)m_pR) != 0) ? true : false;
            }
            GC.KeepAlive(this);
            return first;
        }

        /// <summary>
        /// Places the iterator before the first part, so the next Next() lands on the first one.
        /// </summary>
        public virtual unsafe void GoBeforeFirst()
        {
            if (invalidate())
            {
                Module1.BlockGoBeforeFirst((NativeBlockAlpha*)m_pR);
            }
            GC.KeepAlive(this);
        }

        public virtual unsafe bool IsMarked
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool marked = false;
                if (invalidate())
                {
                    // The marked state is read and written through the NativeBlockAlpha view of
                    // the iterator; nonzero reads as marked, and the setter writes 1 or 0.
                    marked = (Module1.BlockIsMarked((NativeBlockAlpha*)m_pR) != 0) ? true : false;
                }
                GC.KeepAlive(this);
                return marked;
            }
            [param: MarshalAs(UnmanagedType.U1)]
            set
            {
                if (invalidate())
                {
                    Module1.BlockSetMarked((NativeBlockAlpha*)m_pR, value ? (byte)1 : (byte)0);
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>
        /// Gives the current part the component (part number) sPartNumber; when the job has none of
        /// that name and bCreate, a copy of the part's own component under that name. False when
        /// nothing changed.
        /// </summary>
        public virtual unsafe bool SetPartNumber(string sPartNumber, bool bCreate)
        {
            bool done = false;
            if (invalidate())
            {
                // bCreate goes to native code as 1 or 0, and any nonzero result counts as done.
                done = Module1.PartSetPartNumber(m_pR, sPartNumber, bCreate ? 1 : 0) != 0;
            }
            GC.KeepAlive(this);
            return done;
        }

        public virtual unsafe string RefDes
        {
            get
            {
                // string.Empty is returned when the iterator is invalid, so apart from the error
                // message an invalid list looks like an empty value; PartNumber, PackageName and
                // PackageAliasName behave the same way.
                string refdes = string.Empty;
                if (invalidate())
                {
                    refdes = Module1.PartGetRefDes(m_pR);
                }
                GC.KeepAlive(this);
                return refdes;
            }
        }

        /// <summary>
        /// The part number: the name of the part's component (BOM entry).
        /// </summary>
        public virtual unsafe string PartNumber
        {
            get
            {
                string partnum = string.Empty;
                if (invalidate())
                {
                    partnum = Module1.PartGetPartNumber(m_pR);
                }
                GC.KeepAlive(this);
                return partnum;
            }
        }

        public virtual unsafe string PackageName
        {
            get
            {
                string name = string.Empty;
                if (invalidate())
                {
                    name = Module1.PartGetPackageName(m_pR);
                }
                GC.KeepAlive(this);
                return name;
            }
        }

        public virtual unsafe string PackageAliasName
        {
            get
            {
                string alias = string.Empty;
                if (invalidate())
                {
                    alias = Module1.PartGetPackageAlias(m_pR);
                }
                GC.KeepAlive(this);
                return alias;
            }
        }

        /// <summary>
        /// The part's extents: its package body about the part's point, turned by its rotation.
        /// </summary>
        public virtual unsafe ERect GetPartExtents()
        {
            // Left unset when the iterator is invalid, so the caller gets a freshly constructed
            // ERect.
            ERect rect = new ERect();
            if (invalidate())
            {
                // PartGetExtents fills four doubles, which are handed to rect.Set in the order
                // received.
                double* ext = stackalloc double[4];
                Module1.PartGetExtents(m_pR, ext);
                rect.Set(ext[0], ext[1], ext[2], ext[3]);
            }
            GC.KeepAlive(this);
            return rect;
        }

        public virtual unsafe int GetPartPinShape(int nPinNum)
        {
            if (invalidate())
            {
                Module1.gpo(m_pR, nPinNum);
            }

            GC.KeepAlive(this);
            return 0;
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public virtual unsafe bool IsFirst()
        {
            bool first = false;
            if (invalidate())
            {
                first = (Module1.ezb((NativeBlockAlpha*)m_pR) != 0) ? true : false;
            }
            GC.KeepAlive(this);
            return first;
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public virtual unsafe bool IsLast()
        {
            bool last = false;
            if (invalidate())
            {
                last = (Module1.ezc((NativeBlockAlpha*)m_pR) != 0) ? true : false;
            }
            GC.KeepAlive(this);
            return last;
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public virtual unsafe bool IsEnd()
        {
            bool end = false;
            if (invalidate())
            {
                end = (Module1.ezc((NativeBlockAlpha*)m_pR) != 0) ? true : false;
            }
            GC.KeepAlive(this);
            return end;
        }

        public virtual unsafe int GetNetNum()
        {
            int netnum = -1;
            if (invalidate())
            {
                netnum = Module1.ezg((NativeBlockAlpha*)m_pR);
            }
            GC.KeepAlive(this);
            return netnum;
        }

        /// <summary>
        /// Returns true only when m_pR is non-null; otherwise it shows "Invalid PartRef object" and
        /// returns false, so each guarded call on an unusable list shows that message once and then
        /// returns its default.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        private unsafe bool invalidate()
        {
            bool status = true;
            if (m_pR == null)
            {
                Gf.DisplayPIErrMsg("Invalid PartRef object");
                status = false;
            }
            GC.KeepAlive(this);
            return status;
        }

        /// <summary>
        /// Frees the native blocks through Dispose(true) and tells the runtime to skip finalization
        /// of this object.
        /// </summary>
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
            GC.KeepAlive(this);
        }
    }
}
