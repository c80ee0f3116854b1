using System;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace MilaRen {
    /// <summary>Represents a list of pad attribute and location group objects.</summary>
    public unsafe partial class EPadList : IPadList, IDisposable {
        /// <summary>
        /// The unmanaged pad iterator this wrapper owns; null makes every member report "Invalid
        /// PadRef object" and return its default.
        /// </summary>
        PadIterator* m_pR; // PadIterator *
        /// <summary>
        /// Optional clip rectangle that must stay allocated while the iterator uses it.
        /// </summary>
        CGCRect* m_pGCRct; // CGCRect *
        internal unsafe EPadList(int nlyrId, ERect rct, [MarshalAs(UnmanagedType.U1)] bool bMarked) {
            // This check accepts 1536, whereas ETraceList rejects it; out-of-range ids only show
            // message 12 and construction continues.
            if (nlyrId < 0 || nlyrId > 1536) {
                Gf.DisplayPIErrMsg(12);
            }
            // A null region iterates the whole layer; a region that fails IsValid() leaves m_pR
            // null.
            if (rct != null) {
                if (rct.IsValid()) {
                    CGCRect* pRct = (CGCRect*)Module1.@new(16ul);
                    try {
                        m_pGCRct = (pRct != null) ? rct.ToGCRect(pRct) : null;
                    } catch {
                        // Frees the rectangle block if conversion throws, since m_pGCRct was never
                        // set.
                        Module1.delete((void*)pRct, 16ul);
                        throw;
                    }
                    PadIterator* pIter = (PadIterator*)Module1.@new(56ul);
                    try {
                        // The iterator is built in place in the 56-byte block and keeps the
                        // rectangle pointer.
                        m_pR = (pIter != null) ? Module1.gtg(pIter, Module1.eza(), nlyrId, m_pGCRct, bMarked) : null;
                    } catch {
                        Module1.___CxxCallUnwindDelDtor(&Module1.dzw, (void*)pIter);
                        throw;
                    }
                }
            }
            else
            {
                PadIterator* pIter = (PadIterator*)Module1.@new(56ul);
                try {
                    m_pR = (pIter != null) ? Module1.gtg(pIter, Module1.eza(), nlyrId, bMarked) : null;
                } catch {
                    // On a constructor failure the unwind helper destroys and frees the partly
                    // built block.
                    Module1.___CxxCallUnwindDelDtor(&Module1.dzw, (void*)pIter);
                    throw;
                }
            }
            GC.KeepAlive(this);
        }

        /// <summary>
        /// Layer-only constructor with no marking or clipping; unlike the trace version it does not
        /// call ggx first.
        /// </summary>
        internal unsafe EPadList(int nlyrId) {
            if (nlyrId < 0 || nlyrId > 1536) {
                Gf.DisplayPIErrMsg(12);
            }
            PadIterator* pIter = (PadIterator*)Module1.@new(56ul);
            try {
                m_pR = (pIter != null) ? Module1.gtg(pIter, Module1.eza(), nlyrId, false) : null;
            } catch {
                Module1.___CxxCallUnwindDelDtor(&Module1.dzw, (void*)pIter);
                throw;
            }
            m_pGCRct = null;
        }

        /// <summary>Initializes a new instance of the EPadList class with another EPadList</summary>
        public unsafe EPadList(EPadList pl) {
            // Copy constructor: a new iterator is built from the source's; the clip rectangle is
            // not shared, and a null pl throws before allocation.
            PadIterator* pSrc = pl.m_pR;
            PadIterator* pIter = (PadIterator*)Module1.@new(56ul);
            try {
                m_pR = (pIter != null) ? Module1.gtg(pIter, pSrc) : null;
            } catch {
                Module1.___CxxCallUnwindDelDtor(&Module1.dzw, (void*)pIter);
                throw;
            }
            m_pGCRct = null;
        }

        /// <summary>Initializes a new instance of the EPadList class</summary>
        public EPadList() {
        }

        /// <summary>Integer. Gets the net number this PadRef belongs to starting at zero.</summary>
        public virtual int PadRefNet {
            get {
                // Starts at -1 so a missing iterator is told apart from net 0.
                int rvalue = -1;
                if (invalidate()) {
                    rvalue = Module1.gtf((PadIterator*)m_pR);
                }
                GC.KeepAlive(this);
                return rvalue;
            }
        }

        /// <summary>Boolean. True if the pad defines user attributes</summary>
        public virtual bool PadHasAttributes {
            [return: MarshalAs(UnmanagedType.U1)]
            get {
                bool value = false;
                if (invalidate()) {
                    value = (Module1.gte((PadIterator*)m_pR) != 0);
                }
                GC.KeepAlive(this);
                return value;
            }
        }

        /// <summary>Double. X-Coordinate in database units for the Point pointed to by the current AVector.</summary>
        public virtual double x {
            get {
                double value = 0;
                if (invalidate()) {
                    // The pad iterator is read through the PointIterator view for coordinates.
                    value = Module1.gtd((PointIterator*)m_pR);
                }
                GC.KeepAlive(this);
                return value;
            }
            set {
                if (invalidate()) {
                    Module1.gtc((PointIterator*)m_pR, value);
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>Double. Y-Coordinate in database units for the Point pointed to by the current AVector.</summary>
        public virtual double y {
            get {
                double value = 0;
                if (invalidate()) {
                    value = Module1.gtb((PointIterator*)m_pR);
                }
                GC.KeepAlive(this);
                return value;
            }
            set {
                if (invalidate()) {
                    Module1.gta((PointIterator*)m_pR, value);
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>Integer. Tool number for the pad. This corresponds with the tool number from an ETool iterator</summary>
        public virtual int PadToolNum {
            set {
                if (invalidate()) {
                    // One-based script tool number stored zero-based: 1 becomes 0. It is write
                    // only.
                    Module1.ezp((alu *)m_pR, value - 1);
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>Integer. Gets or sets the pad's net end type attribute. Possible values are: PI_NETEND_EMPTY_FRAME, PI_NETEND_FRAME, PI_NETEND_BAR, PI_NETEND_RING, PI_NETEND_SPOKE, PI_NETEND_SECONDARY, PI_NETEND_PRIMARY, PI_NETEND_EMPTY</summary>
        public virtual int PadNetEndType {
            get {
                int rValue = 0;
                if (invalidate()) {
                    rValue = Module1.gsz((PadIterator*)m_pR);
                }
                GC.KeepAlive(this);
                return rValue;
            }
            set {
                if (invalidate()) {
                    Module1.gsy((PadIterator*)m_pR, value);
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>Boolean. if true then the pad is to be used as a test point or fiducial point.</summary>
        public virtual bool IsTestPoint {
            [return: MarshalAs(UnmanagedType.U1)]
            get {
                bool value = false;
                if (invalidate()) {
                    value = (Module1.gsx((PadIterator*)m_pR) != 0);
                }
                GC.KeepAlive(this);
                return value;
            }
            [param: MarshalAs(UnmanagedType.U1)]
            set {
                if (invalidate()) {
                    Module1.gsw((PadIterator*)m_pR, ((value )
                                    ? (byte)(1)
                                    : (byte)(0)));
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>Boolean. if true and the pad is a test point then the pad is marked as a covered pad.</summary>
        public virtual bool IsCovered {
            [return: MarshalAs(UnmanagedType.U1)]
            get {
                bool value = false;
                if (invalidate()) {
                    value = (Module1.gsv((PadIterator*)m_pR) != 0);
                }
                GC.KeepAlive(this);
                return value;
            }
            [param: MarshalAs(UnmanagedType.U1)]
            set {
                if (invalidate()) {
                    Module1.gsu((PadIterator*)m_pR, ((value )
                                    ? (byte)(1)
                                    : (byte)(0)));
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>Integer. The net number of the pad.</summary>
        public virtual int PadNetNum {
            get {
                // Returns 0 with no iterator, whereas GetNetNum returns -1 for the same case.
                int value = 0;
                if (invalidate()) {
                    value = Module1.ezv((alu *)m_pR);
                }
                GC.KeepAlive(this);
                return value;
            }
            set {
                if (invalidate()) {
                    Module1.ezw((alu *)m_pR, value);
                }
                GC.KeepAlive(this);
            }
        }

        /// <summary>Set a boolean attribute for the attribute iterator.</summary>
        public virtual void SetPointBooleanAttribute(int nAttribute, [MarshalAs(UnmanagedType.U1)] bool bValue) {
            const bool TRUE = true;
            // The flag is converted to a 1 or 0 byte for the native call.
            int bTrue = (bValue == TRUE)
                            ? 1
                            : 0;
            if (invalidate()) {
                Module1.gst((PadIterator*)m_pR, nAttribute, (byte)bTrue);
            }
            GC.KeepAlive(this);
        }

        /// <summary>Sets user defined resistivity value for the pad which can be used to weight resistance measurements.</summary>
        public virtual void SetPointResValAttribute(int nprva) {
            if (invalidate()) {
                Module1.gsr((PadIterator*)m_pR, nprva);
            }
            GC.KeepAlive(this);
        }

        /// <summary>Add all standard attributes to the Pad.</summary>
        public virtual void AddPointAttributes() {
            if (invalidate()) {
                Module1.gsq((PadIterator*)m_pR);
            }
            GC.KeepAlive(this);
        }

        /// <summary>Delte all standard attributes from the Pad.</summary>
        public virtual void DelPointAttributes() {
            if (invalidate()) {
                Module1.gsp((PadIterator*)m_pR);
            }
            GC.KeepAlive(this);
        }

        /// <summary>Boolean. Moves the iterator onto the next element in the group and returns true If there is one otherwise false.</summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual bool Next() {
            bool value = false;
            if (invalidate()) {
                value = (Module1.ezh((alu*)m_pR) != 0);
            }
            GC.KeepAlive(this);
            return value;
        }

        /// <summary>Boolean. Moves the iterator to the element previous to the current element and returns true if there is one otherwise false.</summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual bool Prev() {
            bool value = false;
            if (invalidate()) {
                value = (Module1.ezi((alu*)m_pR) != 0);
            }
            GC.KeepAlive(this);
            return value;
        }

        /// <summary>Boolean. Moves the iterator to the last element in the group and returns true if there is one otherwise false.</summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual bool Last() {
            bool value = false;
            if (invalidate()) {
                value = (Module1.ezk((alu*)m_pR) != 0);
            }
            GC.KeepAlive(this);
            return value;
        }

        /// <summary>Boolean. Moves the iterator to the first element in the group and returns true if there is one otherwise false.</summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual bool First() {
            bool value = false;
            if (invalidate()) {
                value = (Module1.ezj((alu*)m_pR) != 0);
            }
            GC.KeepAlive(this);
            return value;
        }

        /// <summary>Boolean. Gets the Nth standard user attribute from the current pad.</summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual bool GetPointBooleanAttribute(int nthAttribute) {
            bool value = false;
            if (invalidate()) {
                value = (Module1.gso((PadIterator*)m_pR, nthAttribute) != 0);
            }
            GC.KeepAlive(this);
            return value;
        }

        /// <summary>Integer. Gets the number of user attributes added to the current pad.</summary>
        public virtual int GetPointUserAttributeCount() {
            int value = 0;
            if (invalidate()) {
                // The native count is cast to int.
                value = (int)Module1.gsk((PadIterator*)m_pR);
            }
            GC.KeepAlive(this);
            return value;
        }

        /// <summary>Remove a user attribute from the current pad.</summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual bool RemoveNthUserAttr(int nthAttribute) {
            bool value = false;
            if (invalidate()) {
                value = (Module1.gsi((PadIterator*)m_pR, nthAttribute) != 0);
            }
            GC.KeepAlive(this);
            return value;
        }

        /// <summary>Integer. Gets the resistivity value attribute for the pad. This is a user defined resistivity value used for resistance measurements depending on the board definition file.</summary>
        public virtual int GetPointResValAttribute() {
            int value = 0;
            if (invalidate()) {
                value = Module1.gsh((PadIterator*)m_pR);
            }
            GC.KeepAlive(this);
            return value;
        }

        /// <summary>Boolean. Returns true if the current item is the first element in its group. If the group object is empty both IsFirst() and IsLast() will return false.</summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual bool IsFirst() {
            bool value = false;
            if (invalidate()) {
                value = (Module1.ezq((alu*)m_pR) != 0);
            }
            GC.KeepAlive(this);
            return value;
        }

        /// <summary>Boolean. Returns true if the current item is the last element in its group. If the group object is empty both IsFirst() and IsLast() will return false.</summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual bool IsLast() {
            bool value = false;
            if (invalidate()) {
                value = (Module1.ezr((alu*)m_pR) != 0);
            }
            GC.KeepAlive(this);
            return value;
        }

        /// <summary>Boolean. Returns true if the current item is the last element in its group. If the group object is empty both IsFirst() and IsLast() will return false.</summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual bool IsEnd() {
            bool value = false;
            // Same native call as IsLast, so the two always return the same value.
            if (invalidate()) {
                value = (Module1.ezr((alu*)m_pR) != 0);
            }
            GC.KeepAlive(this);
            return value;
        }

        /// <summary>Gets the net number this PadRef belongs to starting at zero.</summary>
        public virtual int GetNetNum() {
            int iNetNum = -1;
            if (invalidate()) {
                iNetNum = Module1.ezv((alu*)m_pR);
            }
            GC.KeepAlive(this);
            return iNetNum;
        }

        /// <summary>
        /// Checks only that an iterator exists; when it does not, shows an error and returns false,
        /// so the caller skips the native call.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        unsafe bool invalidate() {
            bool value = true;
            if (m_pR == null) {
                Gf.DisplayPIErrMsg("Invalid PadRef object");
                value = false;
            } GC.KeepAlive(this);
            return value;
        }
        #region IDisposable Members
        /// <summary>Releases the unmanaged pad list data group.</summary>
        protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing) {
            if (disposing) {
                // Native memory is freed only on the explicit Dispose path.
                ReleaseIterator();
            }
        }
        /// <summary>Releases the unmanaged pad list data group</summary>
        public void Dispose() {
            Dispose(true);
            GC.SuppressFinalize(this);
            GC.KeepAlive(this);
        }
        #endregion
    }
}
