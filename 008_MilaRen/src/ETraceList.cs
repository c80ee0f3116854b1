using System;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace MilaRen {
    /// <summary>Represents a list of trace attribute and data group objects</summary>
    public unsafe partial class ETraceList : IDisposable {
        /// <summary>
        /// The unmanaged iterator this wrapper owns; null means no iterator, and every accessor
        /// then reports an error through invalidate() and returns its default.
        /// </summary>
        LineIterator* m_pR; // LineIterator *
        /// <summary>
        /// Optional clip rectangle handed to the iterator; stays null when no region or an invalid
        /// region was given.
        /// </summary>
        CGCRect* m_pGCRct; // CGCRect *
        internal unsafe ETraceList(int nlyrId, ERect rct, [MarshalAs(UnmanagedType.U1)] bool bMarked) {
            // Valid layer ids are 0 to 1535; an out-of-range id only shows message 12 and
            // construction still goes on with that id.
            if (nlyrId < 0 || nlyrId >= 1536) {
                Gf.DisplayPIErrMsg(12);
            }
            // A null region iterates the whole layer, while a region that fails IsValid() creates
            // no iterator at all, leaving m_pR null so later calls report "Invalid LineRef
            // object".
            if (rct != null) {
                if (rct.IsValid()) {
                    // 16 bytes are allocated for the rectangle before converting, so ToGCRect
                    // fills caller-owned memory.
                    CGCRect* pRct = (CGCRect*)Module1.@new(16ul);
                    try {
                        m_pGCRct = (pRct != null) ? rct.ToGCRect(pRct) : null;
                    } catch {
                        // If conversion throws, the raw block is freed here because m_pGCRct was
                        // never assigned and nothing else would release it.
                        Module1.delete((void*)pRct, 16ul);
                        throw;
                    }
                    // The iterator is allocated first and constructed in place by gul; on failure
                    // the unwind helper destroys and frees that same 56-byte block.
                    LineIterator* pIter = (LineIterator*)Module1.@new(56ul);
                    try {
                        // The rectangle pointer is passed on to the iterator, so m_pGCRct must
                        // stay allocated as long as m_pR is alive.
                        m_pR = (pIter != null) ? Module1.gul(pIter, Module1.eza(), nlyrId, m_pGCRct, bMarked) : null;
                    } catch {
                        Module1.___CxxCallUnwindDelDtor(&Module1.dzw, (void*)pIter);
                        throw;
                    }
                }
            }
            else
            {
                /* Not passing the geometric region. */
                LineIterator* pIter = (LineIterator*)Module1.@new(56ul);
                try {
                    // Same construction without a rectangle; m_pGCRct keeps its default null.
                    m_pR = (pIter != null) ? Module1.gul(pIter, Module1.eza(), nlyrId, bMarked) : null;
                } catch {
                    Module1.___CxxCallUnwindDelDtor(&Module1.dzw, (void*)pIter);
                    throw;
                }
            }
            // Keeps this object reachable until construction finishes, matching the pattern used
            // after every native call in the class.
            GC.KeepAlive(this);
        }

        /// <summary>
        /// Layer-only constructor that never marks and never clips; it calls ggx on the layer
        /// before building the iterator.
        /// </summary>
        internal unsafe ETraceList(int nlyrId) {
            // Same 0 to 1535 check as above; the error is shown but the iterator is still built.
            if (nlyrId < 0 || nlyrId >= 1536) {
                Gf.DisplayPIErrMsg(12);
            }
            // ggx runs before the iterator is created, so any effect it has on the layer is
            // already in place when iteration starts.
            Module1.ggx(Module1.eza(), (uint)nlyrId);
            LineIterator* pIter = (LineIterator*)Module1.@new(56ul);
            try {
                m_pR = (pIter != null) ? Module1.gul(pIter, Module1.eza(), nlyrId, false) : null;
            } catch {
                Module1.___CxxCallUnwindDelDtor(&Module1.dzw, (void*)pIter);
                throw;
            }
            // This constructor never clips, so the rectangle pointer is cleared explicitly.
            m_pGCRct = null;
        }

        /// <summary>Initializes a new instance of the ETraceList class with another ETraceList</summary>
        public unsafe ETraceList(ETraceList tl) {
            // Copy constructor: the new iterator is built from the source iterator, and the
            // rectangle is not copied, so the copy owns no clip region. A null tl throws before
            // anything is allocated.
            LineIterator* pSrc = tl.m_pR;
            LineIterator* pIter = (LineIterator*)Module1.@new(56ul);
            try {
                m_pR = (pIter != null) ? Module1.gul(pIter, pSrc) : null;
            } catch {
                Module1.___CxxCallUnwindDelDtor(&Module1.dzw, (void*)pIter);
                throw;
            }
            m_pGCRct = null;
        }

        /// <summary>Initializes a new instance of the ETraceList class</summary>
        public ETraceList() {
            // Default instance has no iterator; every member reports an error until something else
            // sets m_pR.
            m_pR = null;
            m_pGCRct = null;
        }

        /// <summary>Boolean. True if the TraceRef has user attributes.</summary>
        public virtual bool LineHasAttributes {
            [return: MarshalAs(UnmanagedType.U1)]
            get {
                // With no iterator the getters return false or zero, which cannot be told apart
                // from a real false or zero value.
                bool value = false;
                if (invalidate()) {
                    value = (Module1.guk((LineIterator*)m_pR) != 0);
                }
                GC.KeepAlive(this);
                return value;
            }
        }

        /// <summary>Double. X-Coordinate of arc center.</summary>
        public virtual double ArcCenterX {
            get {
                double value = 0;
                if (invalidate()) {
                    value = Module1.guj((LineIterator*)m_pR);
                }
                GC.KeepAlive(this);
                return value;
            }
        }

        /// <summary>Double. Y-Coordinate of arc center.</summary>
        public virtual double ArcCenterY {
            get {
                double value = 0;
                if (invalidate()) {
                    value = Module1.gui((LineIterator*)m_pR);
                }
                GC.KeepAlive(this);
                return value;
            }
        }

        /// <summary>Double. Returns the included angle of an arc, in degrees.</summary>
        public virtual double ArcDegrees {
            get {
                double value = 0;
                if (invalidate()) {
                    value = Module1.guh((LineIterator*)m_pR);
                }
                GC.KeepAlive(this);
                return value;
            }
        }

        /// <summary>Boolean. True if element is an arc else segment.</summary>
        public virtual bool IsArc {
            [return: MarshalAs(UnmanagedType.U1)]
            get {
                bool value = false;
                if (invalidate()) {
                    value = (Module1.gug((LineIterator*)m_pR) != 0);
                }
                GC.KeepAlive(this);
                return value;
            }
        }

        /// <summary>Double. X-Coordinate in database units of the start of the Point on the current element in the ETraceList.</summary>
        public virtual double xStart {
            get {
                double value = 0;
                if (invalidate()) {
                    value = Module1.guf((LineIterator*)m_pR);
                }
                GC.KeepAlive(this);
                return value;
            }
            set {
                if (invalidate()) {
                    Module1.gue((LineIterator*)m_pR, value);
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>Double. Y-Coordinate in database units of the start of the Point on the current element in the ETraceList.</summary>
        public virtual double yStart {
            get {
                double value = 0;
                if (invalidate()) {
                    value = Module1.gud((LineIterator*)m_pR);
                }
                GC.KeepAlive(this);
                return value;
            }
            set {
                if (invalidate()) {
                    Module1.guc((LineIterator*)m_pR, value);
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>Double. X-Coordinate in database units of the end of the Point on the current element in the ETraceList.</summary>
        public virtual double xEnd {
            get {
                double value = 0;
                if (invalidate()) {
                    value = Module1.gub((LineIterator*)m_pR);
                }
                GC.KeepAlive(this);
                return value;
            }
            set {
                if (invalidate()) {
                    Module1.gua((LineIterator*)m_pR, value);
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>Double. Y-Coordinate in database units of the end of the Point on the current element in the ETraceList.</summary>
        public virtual double yEnd {
            get {
                double value = 0;
                if (invalidate()) {
                    value = Module1.gtz((LineIterator*)m_pR);
                }
                GC.KeepAlive(this);
                return value;
            }
            set {
                if (invalidate()) {
                    Module1.gty((LineIterator*)m_pR, value);
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>Boolean. The value of the last call to SetArcPosition if the element is an arc. False otherwise.</summary>
        public virtual bool ArcIsClockwise {
            [return: MarshalAs(UnmanagedType.U1)]
            get {
                bool value = false;
                if (invalidate()) {
                    value = (Module1.gtx((LineIterator*)m_pR) != 0);
                }
                GC.KeepAlive(this);
                return value;
            }
            [param: MarshalAs(UnmanagedType.U1)]
            set {
                if (invalidate()) {
                    Module1.gtw((LineIterator*)m_pR, ((value )
                                    ? (byte)(1)
                                    : (byte)(0)));
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>Integer. tool number for the trace. (only apppropriate for non-cross-hatch traces)</summary>
        public virtual int TraceToolNum {
            set {
                if (invalidate()) {
                    // Script tool numbers are one-based and the native side is zero-based, so tool
                    // 1 is stored as 0. There is no getter.
                    Module1.faq((alv *)m_pR, value - 1);
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>Integer. The Trace Net Number</summary>
        public virtual int TraceNetNum {
            get {
                int value = 0;
                if (invalidate()) {
                    // Read through the alv view of the iterator, the same call GetNetNum uses.
                    value = Module1.faw((alv *)m_pR);
                }
                GC.KeepAlive(this);
                return value;
            }
            set {
                if (invalidate()) {
                    Module1.fax((alv *)m_pR, value);
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>Integer. ToolCompCode for the trace.</summary>
        public virtual int TraceToolCompCode {
            get {
                int value = 0;
                if (invalidate()) {
                    value = Module1.gtv((LineIterator*)m_pR);
                }
                GC.KeepAlive(this);
                return value;
            }
            set {
                if (invalidate()) {
                    Module1.gtu((LineIterator*)m_pR, value);
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>Set a boolean attribute for the attribute iterator.</summary>
        public virtual void SetLineBooleanAttribute(int nAttritube, [MarshalAs(UnmanagedType.U1)] bool bValue) {
            // The flag is turned into 1 or 0 before crossing to native code, which takes a byte.
            const bool TRUE = true;
            int bTrue = (bValue == TRUE)
                            ? 1
                            : 0;
            if (invalidate()) {
                Module1.gtt((LineIterator*)m_pR, nAttritube, (byte)bTrue);
            }
            GC.KeepAlive(this);
        }

        /// <summary>Add new attributes to this element in the ETraceList.</summary>
        public virtual void AddLineAttributes() {
            if (invalidate()) {
                Module1.gtr((LineIterator*)m_pR);
            }
            GC.KeepAlive(this);
        }

        /// <summary>Delete attributes to this element in the ETraceList.</summary>
        public virtual void DelLineAttributes() {
            if (invalidate()) {
                Module1.gtq((LineIterator*)m_pR);
            }
            GC.KeepAlive(this);
        }

        /// <summary>Sets the attributes for an arc. Only applies to arcs.</summary>
        public virtual void SetArcPosition(double dxStart, double dyStart, double dxEnd, double dyEnd, double dxCenter, double dyCenter, [MarshalAs(UnmanagedType.U1)] bool bClockwise) {
            const bool TRUE = true;
            if (invalidate()) {
                // Clockwise becomes 1 or 0 for the native call; ArcIsClockwise later reads back
                // this value.
                int bTrue = (bClockwise == TRUE)
                                ? 1
                                : 0;
                Module1.gtp((LineIterator*)m_pR, dxStart, dyStart, dxEnd, dyEnd, dxCenter, dyCenter, (byte)bTrue);
            }
            GC.KeepAlive(this);
        }

        /// <summary>Moves the iterator to the trace segment following the current segment, returning false if there is none.</summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual bool Next() {
            bool value = false;
            if (invalidate()) {
                value = (Module1.fai((alv*)m_pR) != 0);
            }
            GC.KeepAlive(this);
            return value;
        }

        /// <summary>Moves the iterator to the trace segment preceding the current segment, returning false if there is none.</summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual bool Prev() {
            bool value = false;
            if (invalidate()) {
                value = (Module1.faj((alv*)m_pR) != 0);
            }
            GC.KeepAlive(this);
            return value;
        }

        /// <summary>Moves the iterator to the last trace segment in the data group.</summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual bool Last() {
            bool value = false;
            if (invalidate()) {
                value = (Module1.fal((alv*)m_pR) != 0);
            }
            GC.KeepAlive(this);
            return value;
        }

        /// <summary>Moves the iterator to the first trace segment in the data group.</summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual bool First() {
            bool value = false;
            if (invalidate()) {
                value = (Module1.fak((alv*)m_pR) != 0);
            }
            GC.KeepAlive(this);
            return value;
        }

        /// <summary>Boolean. Gets the Nth user attribute for the current segment, if there is one.</summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual bool GetLineBooleanAttribute(int nthAttribute) {
            bool value = false;
            if (invalidate()) {
                value = (Module1.gtn((LineIterator*)m_pR, nthAttribute) != 0);
            }
            GC.KeepAlive(this);
            return value;
        }

        /// <summary>Integer. Gets the number of user attributes for the trace data item pointed to by this ETraceList.</summary>
        public virtual int GetLineUserAttributeCount() {
            int value = 0;
            if (invalidate()) {
                // The native count is cast to int.
                value = (int)Module1.gtj((LineIterator*)m_pR);
            }
            GC.KeepAlive(this);
            return value;
        }

        /// <summary>Remove an attribute from a user attribute number of a trace item pointed to by this ETraceList.</summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual bool RemoveNthUserAttr(int nthAttribute) {
            bool value = false;
            if (invalidate()) {
                value = (Module1.gth((LineIterator*)m_pR, nthAttribute) != 0);
            }
            GC.KeepAlive(this);
            return value;
        }

        /// <summary>Boolean. Returns true if ETraceList is pointed to the being of the trace segment chain.</summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual bool IsFirst() {
            bool value = false;
            if (invalidate()) {
                value = (Module1.far((alv*)m_pR) != 0);
            }
            GC.KeepAlive(this);
            return value;
        }

        /// <summary>Boolean. Returns true if ETraceList is pointed to the last trace segment in the data group.</summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual bool IsLast() {
            bool value = false;
            if (invalidate()) {
                value = (Module1.fas((alv*)m_pR) != 0);
            }
            GC.KeepAlive(this);
            return value;
        }

        /// <summary>Boolean. Returns true if ETraceList is pointed to the last trace segment in the data group.</summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual bool IsEnd() {
            bool value = false;
            if (invalidate()) {
                value = (Module1.fas((alv*)m_pR) != 0);
            }
            GC.KeepAlive(this);
            return value;
        }

        /// <summary>Returns the Net Number this trace belongs to.</summary>
        public virtual int GetNetNum() {
            // Starts at -1 so a missing iterator yields -1, unlike TraceNetNum, which yields 0.
            int iNetNum = -1;
            if (invalidate()) {
                iNetNum = Module1.faw((alv*)m_pR);
            }
            GC.KeepAlive(this);
            return iNetNum;
        }

        /// <summary>
        /// Despite its name this only checks for an iterator: it returns true when m_pR is set and
        /// otherwise shows an error and returns false.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        unsafe bool invalidate() {
            bool value = true;
            if (m_pR == null) {
                Gf.DisplayPIErrMsg("Invalid LineRef object");
                value = false;
            }
            GC.KeepAlive(this);
            return value;
        }
        #region IDisposable Members

        /// <summary>Releases the unmanaged trace list data group.</summary>
        protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing) {
            // Native memory is released only on an explicit Dispose; the false path does nothing.
            if (disposing) {
                ReleaseIterator();
            }
        }
        /// <summary>Releases the unmanaged trace list data group.</summary>
        public void Dispose() {
            Dispose(true);
            // After disposal no finalizer needs to run.
            GC.SuppressFinalize(this);
            GC.KeepAlive(this);
        }
        #endregion
    }
}
