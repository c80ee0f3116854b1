/*
 * Managed wrappers that expose state held by a native host library through NativeMethods calls.
 * The handle-style classes (EAList, ERack, EBOM, EPackageList, EALists, ERacks) keep at most an
 * integer index. Their indexers build a fresh child wrapper on every access, and the index is
 * checked only when a native call needs it. ENetCompareErr and ENetCompareErrList instead hold a
 * pointer to a native object that their constructors allocate and build. Most of their members
 * first call invalidate, which shows an error and returns false when that pointer is null, and
 * then fall back to a default value instead of throwing. Globals and ENetListResults read and
 * write shared native state through GCBPtr and NetResultsPtr, so separate instances see the same
 * values.
 */
namespace MilaRen {
    using System;
    
    
    public partial class EUnassignedLayers : IUnassignedLayers, IDisposable {
        
        public EUnassignedLayers() {
        }

        /// <summary>
        /// Both add methods share one helper and differ only in the flag they pass: false here and
        /// true for the scratch variant.
        /// </summary>
        public virtual PI_ERR AddNewUnassignedLayer(int nInsertAfter) {
            return AddNewNormalOrScratchUnassignedLayerHelper(nInsertAfter, false);
        }

        public virtual PI_ERR AddNewUnassignedScratchLayer(int nInsertAfter) {
            return AddNewNormalOrScratchUnassignedLayerHelper(nInsertAfter, true);
        }

        /// <summary>
        /// Copy and move also share one helper, with the third argument true for copy and false for
        /// move. m and n are passed through without any range check here.
        /// </summary>
        public virtual PI_ERR CopyMthUnassignedLayerAfterNth(int m, int n) {
            return CopyMoveMthUnassignedLayerAfterNthHelper(m, n, true);
        }

        public virtual PI_ERR MoveMthUnassignedLayerAfterNth(int m, int n) {
            return CopyMoveMthUnassignedLayerAfterNthHelper(m, n, false);
        }

        /// <summary>
        /// Does nothing for either value of disposing; the public Dispose only routes through it
        /// and suppresses finalization.
        /// </summary>
        protected virtual void Dispose([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing) {
        }
        
        public void Dispose() {
            this.Dispose(true);
            System.GC.SuppressFinalize(((object)(this)));
        }
    }
}
namespace MilaRen {
    using System;
    
    
    /// <summary>
    /// Static accessors for two settings of the shared native object returned by GCBPtr. Every get
    /// and set goes straight to native code, and nothing is cached here.
    /// </summary>
    public abstract class Globals {
        
        public static unsafe int GCBUNITS {
            get {
                return ((int)(NativeMethods.GCB_get_CGCBUnits(NativeMethods.GCBPtr())));
            }
            set {
                // Casting to uint folds the negative check into one comparison: -1 becomes
                // 4294967295 and is rejected just like 4, so only 0 through 3 reach native code.
                if ((((uint)(value)) <= 3u)) {
                    NativeMethods.GCB_set_CGCBUnits(NativeMethods.GCBPtr(), ((uint)(value)));
                }
                else {
                    // A rejected value leaves the native setting unchanged; the caller sees only
                    // the message and no exception.
                    Gf.DisplayPIErrMsg(PI_ERR.PI_NOT_SUPPORTED);
                }
            }
        }
        
        public static unsafe GCB_EDIT_MODE GCBEDITMODE {
            get {
                int mode = ((int)(NativeMethods.GCB_get_CGCBEditMode(NativeMethods.GCBPtr())));
                // Native codes 0 to 3 map to the four modes. Any other code read back is reported
                // as BOTH rather than failing.
                switch (mode) {
                    case 0:
                        return GCB_EDIT_MODE.PADS;
                    case 1:
                        return GCB_EDIT_MODE.TRACES;
                    case 2:
                        return GCB_EDIT_MODE.BOTH;
                    case 3:
                        return GCB_EDIT_MODE.LAYERS;
                    default:
                        return GCB_EDIT_MODE.BOTH;
                }
            }
            set {
                // Inverse of the getter's mapping. An enum value outside the four named members,
                // such as a cast integer, shows a message and writes nothing.
                switch (value) {
                    case GCB_EDIT_MODE.PADS:
                        NativeMethods.GCB_set_CGCBEditMode(NativeMethods.GCBPtr(), 0u);
                        break;
                    case GCB_EDIT_MODE.TRACES:
                        NativeMethods.GCB_set_CGCBEditMode(NativeMethods.GCBPtr(), 1u);
                        break;
                    case GCB_EDIT_MODE.BOTH:
                        NativeMethods.GCB_set_CGCBEditMode(NativeMethods.GCBPtr(), 2u);
                        break;
                    case GCB_EDIT_MODE.LAYERS:
                        NativeMethods.GCB_set_CGCBEditMode(NativeMethods.GCBPtr(), 3u);
                        break;
                    default:
                        Gf.DisplayPIErrMsg("Invalid Edit Mode.");
                        break;
                }
            }
        }
    }
}
namespace MilaRen {
    using System;
    
    
    public unsafe partial class ENetCompareErr : IDisposable {
        
        /// <summary>
        /// Native record built by the constructor or assigned through setPINetCompareError. A null
        /// value makes every member guarded by invalidate fall back to its default.
        /// </summary>
        private unsafe PlugInNetCompareError* m_errPtr;
        
        /// <summary>
        /// Allocates 80 bytes of native memory and constructs the native error record in place. The
        /// constructed flag records whether the try block finished. If MakePINetCompareError
        /// throws, the finally block returns the raw memory. If the allocation itself returns null,
        /// no exception occurs and m_errPtr is simply left null.
        /// </summary>
        public unsafe ENetCompareErr() {
            PlugInNetCompareError* memory = ((PlugInNetCompareError*)(NativeMethods.OperatorNew(80ul)));
            bool constructed = false;
            PlugInNetCompareError* ptr;
            try {
                if ((memory != null)) {
                    ptr = NativeMethods.MakePINetCompareError(memory);
                    constructed = true;
                }
                else {
                    ptr = null;
                    constructed = true;
                }
            }
            finally {
                // The flag is still false only when an exception escaped the try block. So the
                // memory is freed at most once, and never after a successful construction.
                if (!constructed) {
                    NativeMethods.OperatorDelete(((void*)(memory)), 80ul);
                }
            }
            this.m_errPtr = ptr;
            // Keeps this object reachable until the pointer has been stored in the field.
            GC.KeepAlive(((object)(this)));
        }

        /// <summary>
        /// With a valid pointer, passes this object to the constructor that takes an
        /// ENetCompareErr. Otherwise, after invalidate has shown its message, it returns a newly
        /// constructed record instead of null.
        /// </summary>
        public virtual ENetCompareErr Clone {
            get {
                if (this.invalidate()) {
                    return new ENetCompareErr(this);
                }
                return new ENetCompareErr();
            }
        }
        
        public virtual int ReferenceNetNum {
            get {
                int result = 0;
                // For an invalid wrapper the result stays 0, so a 0 can mean either an invalid
                // wrapper or a native value of 0.
                if (this.invalidate()) {
                    result = ((int)(NativeMethods.PlugInNetCompareError_get_nRefNetNum(NativeMethods.PlugInNetCompareError_ToNative(this.m_errPtr))));
                }
                // KeepAlive holds this object reachable until the native read has returned, so it
                // cannot be collected while m_errPtr is in use.
                GC.KeepAlive(((object)(this)));
                return result;
            }
        }
        
        public virtual int SignalNetNum {
            get {
                int result = 0;
                if (this.invalidate()) {
                    result = ((int)(NativeMethods.PlugInNetCompareError_get_nSigNetNum(NativeMethods.PlugInNetCompareError_ToNative(this.m_errPtr))));
                }
                GC.KeepAlive(((object)(this)));
                return result;
            }
        }
        
        public virtual GCB_NETCOMPARE_RESULT_TYPE ErrType {
            get {
                // -1 is the fallback for an invalid wrapper. It is cast to the enum without a
                // check, so callers can receive a value that matches no named member.
                int result = -1;
                if (this.invalidate()) {
                    result = ((int)(NativeMethods.PlugInNetCompareError_get_errType(NativeMethods.PlugInNetCompareError_ToNative(this.m_errPtr))));
                }
                GC.KeepAlive(((object)(this)));
                return ((GCB_NETCOMPARE_RESULT_TYPE)(result));
            }
        }
        
        public virtual GCB_NETCOMPARE_SIDE SignalSide {
            get {
                // Same unchecked -1 fallback as ErrType.
                int result = -1;
                if (this.invalidate()) {
                    result = NativeMethods.PlugInNetCompareError_get_sigSide(NativeMethods.PlugInNetCompareError_ToNative(this.m_errPtr));
                }
                GC.KeepAlive(((object)(this)));
                return ((GCB_NETCOMPARE_SIDE)(result));
            }
        }
        
        public virtual bool IsMatchingNet {
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
            get {
                bool result = false;
                if (this.invalidate()) {
                    // The native flag counts as true only when it equals exactly 1; any other
                    // value, such as 2, reads as false.
                    bool isMatching = (NativeMethods.PlugInNetCompareError_get_bIsMatchingNet(NativeMethods.PlugInNetCompareError_ToNative(this.m_errPtr)) == 1);
                    result = isMatching;
                }
                GC.KeepAlive(((object)(this)));
                return result;
            }
        }
        
        public virtual EPoint PointXY {
            get {
                // An invalid wrapper gets back this EPoint with x and y left as its constructor
                // set them.
                EPoint result = new EPoint();
                if (this.invalidate()) {
                    // Each coordinate comes from its own native call and is converted to double
                    // before being wrapped in an EDistance.
                    result.x = new EDistance(((double)(NativeMethods.PlugInNetCompareError_get_x(NativeMethods.PlugInNetCompareError_ToNative(this.m_errPtr)))));
                    result.y = new EDistance(((double)(NativeMethods.PlugInNetCompareError_get_y(NativeMethods.PlugInNetCompareError_ToNative(this.m_errPtr)))));
                }
                GC.KeepAlive(((object)(this)));
                return result;
            }
        }
        
        /// <summary>
        /// Returns true when m_errPtr is set. When it is null, shows an error message and returns
        /// false, and callers treat that as a signal to use their default.
        /// </summary>
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
        private unsafe bool invalidate() {
            bool result = true;
            if ((this.m_errPtr == null)) {
                Gf.DisplayPIErrMsg("Invalid ENetCompareErr object.");
                result = false;
            }
            GC.KeepAlive(((object)(this)));
            return result;
        }
        
        /// <summary>
        /// Stores the given pointer as is. A null argument makes later guarded calls report this
        /// object as invalid.
        /// </summary>
        private unsafe void setPINetCompareError(PlugInNetCompareError* ptPIErr) {
            this.m_errPtr = ptPIErr;
        }
        
        /// <summary>
        /// Calls ReleaseNative only when disposing is true; with false, nothing is released here.
        /// </summary>
        protected virtual void Dispose([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing) {
            if (disposing) {
                this.ReleaseNative();
            }
        }
        
        /// <summary>
        /// SuppressFinalize tells the runtime not to call a finalizer for this object once it has
        /// been disposed explicitly.
        /// </summary>
        public void Dispose() {
            this.Dispose(true);
            System.GC.SuppressFinalize(((object)(this)));
            System.GC.KeepAlive(((object)(this)));
        }
    }
    
    public unsafe partial class ENetCompareErrList : IDisposable {
        
        /// <summary>
        /// Native list built by the constructor; a null value makes invalidate fail for every
        /// guarded member.
        /// </summary>
        private unsafe PlugInNetCompareErrorList* m_errPtr;

        /// <summary>
        /// Allocates 56 bytes and constructs a native list from the source wrapper's pointer. If
        /// eErrList is null, reading its field throws inside the try before construction completes,
        /// so the finally block frees the memory before the exception propagates. A null allocation
        /// leaves m_errPtr null.
        /// </summary>
        public unsafe ENetCompareErrList(ENetCompareErrList eErrList) {
            PlugInNetCompareErrorList* memory = ((PlugInNetCompareErrorList*)(NativeMethods.OperatorNew(56ul)));
            bool constructed = false;
            PlugInNetCompareErrorList* ptr;
            try {
                if ((memory != null)) {
                    ptr = NativeMethods.MakePINetCompareErrorList(memory, eErrList.m_errPtr);
                    constructed = true;
                }
                else {
                    ptr = null;
                    constructed = true;
                }
            }
            finally {
                if (!constructed) {
                    NativeMethods.OperatorDelete(((void*)(memory)), 56ul);
                }
            }
            this.m_errPtr = ptr;
            GC.KeepAlive(((object)(this)));
        }

        /// <summary>
        /// Copies this list through the constructor above. An invalid list instead yields a wrapper
        /// from the parameterless constructor.
        /// </summary>
        public virtual ENetCompareErrList Clone {
            get {
                if (this.invalidate()) {
                    return new ENetCompareErrList(this);
                }
                return new ENetCompareErrList();
            }
        }
        
        /// <summary>
        /// Each count returns 0 for an invalid list and otherwise reads the native value directly
        /// on every access, with no caching.
        /// </summary>
        public virtual int NAllErrs {
            get {
                int result = 0;
                if (this.invalidate()) {
                    result = NativeMethods.PlugInNetCompareErrorList_get_nAllErrs(this.m_errPtr);
                }
                GC.KeepAlive(((object)(this)));
                return result;
            }
        }
        
        public virtual int NOpenErrs {
            get {
                int result = 0;
                if (this.invalidate()) {
                    result = NativeMethods.PlugInNetCompareErrorList_get_nOpenErrs(this.m_errPtr);
                }
                GC.KeepAlive(((object)(this)));
                return result;
            }
        }
        
        public virtual int NShortErrs {
            get {
                int result = 0;
                if (this.invalidate()) {
                    result = NativeMethods.PlugInNetCompareErrorList_get_nShortErrs(this.m_errPtr);
                }
                GC.KeepAlive(((object)(this)));
                return result;
            }
        }
        
        public virtual int NMissingErrs {
            get {
                int result = 0;
                if (this.invalidate()) {
                    result = NativeMethods.PlugInNetCompareErrorList_get_nMissingErrs(this.m_errPtr);
                }
                GC.KeepAlive(((object)(this)));
                return result;
            }
        }
        
        public virtual int NExtraErrs {
            get {
                int result = 0;
                if (this.invalidate()) {
                    result = NativeMethods.PlugInNetCompareErrorList_get_nExtraErrs(this.m_errPtr);
                }
                GC.KeepAlive(((object)(this)));
                return result;
            }
        }
        
        public virtual GCB_COLOR CurrentRefNetColor {
            get {
                // For an invalid list, the -1 fallback is cast to GCB_COLOR without a check, as in
                // the other enum getters.
                int result = -1;
                if (this.invalidate()) {
                    result = NativeMethods.PlugInNetCompareErrorList_get_currentRefNetColor(this.m_errPtr);
                }
                GC.KeepAlive(((object)(this)));
                return ((GCB_COLOR)(result));
            }
        }
        
        public virtual GCB_COLOR CurrentSignalNetColor {
            get {
                int result = -1;
                if (this.invalidate()) {
                    result = NativeMethods.PlugInNetCompareErrorList_get_currentSignalNetColor(this.m_errPtr);
                }
                GC.KeepAlive(((object)(this)));
                return ((GCB_COLOR)(result));
            }
        }
        
        /// <summary>
        /// Appends the error array of eErrList onto this list's own native array, so this list
        /// itself changes. It then returns a new wrapper constructed from this list, not this list.
        /// eErrList is dereferenced without a check, so a null argument throws
        /// NullReferenceException. An invalid list leaves both lists unchanged and returns a
        /// wrapper from the parameterless constructor.
        /// </summary>
        public virtual ENetCompareErrList Append(ENetCompareErrList eErrList) {
            if (this.invalidate()) {
                PlugInNetCompareErrorList* other = eErrList.m_errPtr;
                NativeMethods.NetCompareErrorArray_Append(((NetCompareErrorArray*)(NativeMethods.PlugInNetCompareErrorList_GetErrors(this.m_errPtr))), ((NetCompareErrorArray*)(NativeMethods.PlugInNetCompareErrorList_GetErrors(other))));
                return new ENetCompareErrList(this);
            }
            return new ENetCompareErrList();
        }
        
        /// <summary>
        /// nth is passed to native code without a range check here.
        /// </summary>
        public virtual void RemoveErr(int nth) {
            if (this.invalidate()) {
                NativeMethods.PlugInNetCompareErrorList_RemoveErr(this.m_errPtr, nth);
            }
            GC.KeepAlive(((object)(this)));
        }
        
        /// <summary>
        /// Colors cross to native code as their integer enum values; the getters above cast them
        /// back the same way.
        /// </summary>
        public virtual void SetCurrentRefNetColor(GCB_COLOR nColor) {
            if (this.invalidate()) {
                NativeMethods.PlugInNetCompareErrorList_SetCurrentRefNetColor(this.m_errPtr, ((int)(nColor)));
            }
            GC.KeepAlive(((object)(this)));
        }
        
        public virtual void SetCurrentSignalNetColor(GCB_COLOR nColor) {
            if (this.invalidate()) {
                NativeMethods.PlugInNetCompareErrorList_SetCurrentSignalNetColor(this.m_errPtr, ((int)(nColor)));
            }
            GC.KeepAlive(((object)(this)));
        }
        
        /// <summary>
        /// Like every action method here, an invalid list only shows the message and skips the
        /// native call.
        /// </summary>
        public virtual void UpdateToGWK() {
            if (this.invalidate()) {
                NativeMethods.PlugInNetCompareErrorList_UpdateToGWK(this.m_errPtr);
            }
            GC.KeepAlive(((object)(this)));
        }
        
        /// <summary>
        /// Each Acquire method forwards to its own native routine on this list and returns nothing.
        /// </summary>
        public virtual void AcquireAllNetCompareErrs() {
            if (this.invalidate()) {
                NativeMethods.PlugInNetCompareErrorList_AcquireAllNetCompareErrs(this.m_errPtr);
            }
            GC.KeepAlive(((object)(this)));
        }
        
        public virtual void AcquireOpenErrs() {
            if (this.invalidate()) {
                NativeMethods.PlugInNetCompareErrorList_AcquireOpenErrs(this.m_errPtr);
            }
            GC.KeepAlive(((object)(this)));
        }
        
        public virtual void AcquireShortErrs() {
            if (this.invalidate()) {
                NativeMethods.PlugInNetCompareErrorList_AcquireShortErrs(this.m_errPtr);
            }
            GC.KeepAlive(((object)(this)));
        }
        
        public virtual void AcquireMissingErrs() {
            if (this.invalidate()) {
                NativeMethods.PlugInNetCompareErrorList_AcquireMissingErrs(this.m_errPtr);
            }
            GC.KeepAlive(((object)(this)));
        }
        
        public virtual void AcquireExtraErrs() {
            if (this.invalidate()) {
                NativeMethods.PlugInNetCompareErrorList_AcquireExtraErrs(this.m_errPtr);
            }
            GC.KeepAlive(((object)(this)));
        }
        
        /// <summary>
        /// Same guard as in ENetCompareErr, with its own message text.
        /// </summary>
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
        private unsafe bool invalidate() {
            bool result = true;
            if ((this.m_errPtr == null)) {
                Gf.DisplayPIErrMsg("Invalid ENetCompareErrList object.");
                result = false;
            }
            GC.KeepAlive(((object)(this)));
            return result;
        }
        
        /// <summary>
        /// Calls ReleaseNative only when disposing is true.
        /// </summary>
        protected virtual void Dispose([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing) {
            if (disposing) {
                this.ReleaseNative();
            }
        }
        
        public void Dispose() {
            this.Dispose(true);
            System.GC.SuppressFinalize(((object)(this)));
            System.GC.KeepAlive(((object)(this)));
        }
    }
}
namespace MilaRen {
    using System;
    
    
    /// <summary>
    /// Stores a net ID given at construction, or 0 from the parameterless constructor; its Dispose
    /// does nothing.
    /// </summary>
    public class EAdjacentRecord : IDisposable {
        
        private int m_nNetID;

        public EAdjacentRecord(int nNetID) {
            this.m_nNetID = nNetID;
        }

        public EAdjacentRecord() {
            this.m_nNetID = 0;
        }

        protected virtual void Dispose([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing) {
        }
        
        public void Dispose() {
            this.Dispose(true);
            System.GC.SuppressFinalize(((object)(this)));
        }
    }
    
    public class EAdjacentNetListResults : IDisposable {
        
        public EAdjacentNetListResults() {
        }

        protected virtual void Dispose([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing) {
        }
        
        public void Dispose() {
            this.Dispose(true);
            System.GC.SuppressFinalize(((object)(this)));
        }
    }
    
    /// <summary>
    /// Holds no state. Each count is read afresh from the shared native results returned by
    /// NetResultsPtr, so every instance reports the same current values.
    /// </summary>
    public unsafe class ENetListResults : IDisposable {
        
        public ENetListResults() {
        }
        
        public virtual int NNets {
            get {
                int result = ((int)(NativeMethods.PlugInNetListResults_get_nAllNets(NativeMethods.NetResultsPtr())));
                GC.KeepAlive(((object)(this)));
                return result;
            }
        }
        
        public virtual int NPlaneNets {
            get {
                int result = ((int)(NativeMethods.PlugInNetListResults_get_nPlaneNets(NativeMethods.NetResultsPtr())));
                GC.KeepAlive(((object)(this)));
                return result;
            }
        }
        
        /// <summary>
        /// The active-net count is read from the native trace-net counter.
        /// </summary>
        public virtual int NActiveNets {
            get {
                int result = ((int)(NativeMethods.PlugInNetListResults_get_nTraceNets(NativeMethods.NetResultsPtr())));
                GC.KeepAlive(((object)(this)));
                return result;
            }
        }

        /// <summary>
        /// Works on the shared native results, so the change is seen through every ENetListResults
        /// instance.
        /// </summary>
        public virtual void ClearNames() {
            NativeMethods.PlugInNetListResults_ClearNames(NativeMethods.NetResultsPtr());
        }

        protected virtual void Dispose([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing) {
        }
        
        public void Dispose() {
            this.Dispose(true);
            System.GC.SuppressFinalize(((object)(this)));
        }
    }
}
namespace MilaRen {
    using System;
    
    
    public partial class EAList : IDisposable {
        
        /// <summary>
        /// List number; only 1 to 128 are accepted. The check happens in invalidate when a native
        /// call needs the list, not when the number is set.
        /// </summary>
        private int m_nAListNum;

        public EAList(int nAListNum) {
            this.m_nAListNum = nAListNum;
        }

        /// <summary>
        /// Defaults to 1, the lowest number invalidate accepts.
        /// </summary>
        public EAList() {
            this.m_nAListNum = 1;
        }

        /// <summary>
        /// Builds a new EAper on each access from the list number and nth, without checking either
        /// value here.
        /// </summary>
        public virtual EAper this[int nth] {
            get {
                return new EAper(this.m_nAListNum, nth);
            }
        }

        /// <summary>
        /// Reports whether the list number is in range. An out-of-range number also shows the error
        /// message as a side effect.
        /// </summary>
        public virtual bool IsInitialized {
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
            get {
                return this.invalidate();
            }
        }
        
        public virtual int Index {
            get {
                return m_nAListNum;
            }
            set {
                // Any value is stored; an invalid number is only reported on the next checked
                // access.
                m_nAListNum = value;
            }
        }
        
        public virtual unsafe GCB_UNITS DisplayUnits {
            get {
                // 4 is the fallback cast to GCB_UNITS when the list number is invalid.
                int units = 4;
                if (this.invalidate()) {
                    // GetAperList's result is cast to the tool-list type, so EAList and ERack
                    // share the same native unit calls.
                    units = ((int)(NativeMethods.CToolList_get_CurrentUnits(((CGCToolList*)(this.GetAperList())))));
                }
                return ((GCB_UNITS)(units));
            }
            set {
                if (this.invalidate()) {
                    NativeMethods.CToolList_SetDisplayTo(((CGCToolList*)(this.GetAperList())), ((uint)(value)), 0L);
                }
            }
        }

        /// <summary>
        /// Unloads with a fixed 0 argument; for an invalid number, only the message is shown.
        /// </summary>
        public unsafe void Unload() {
            if (this.invalidate()) {
                NativeMethods.CGCAList_UnLoadAList(((CGCAList*)(this.GetAperList())), 0);
            }
        }

        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
        private bool invalidate() {
            int index;
            bool result = true;
            index = this.m_nAListNum;
            if (((index <= 0) 
                        || (index > 128))) {
                Gf.DisplayPIErrMsg("Invalid EAList object.");
                result = false;
            }
            return result;
        }
        
        protected virtual void Dispose([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing) {
        }
        
        public void Dispose() {
            this.Dispose(true);
            System.GC.SuppressFinalize(((object)(this)));
        }
    }
    
    /// <summary>
    /// Stateless. Each access creates a new EAList for nth, unchecked until used, so two reads of
    /// the same index give different objects.
    /// </summary>
    public class EALists {
        
        public EAList this[int nth] {
            get {
                return new EAList(nth);
            }
        }

        [System.Runtime.CompilerServices.SpecialName]
        public static EAList get_ThisList(int nth) {
            return new EAList(nth);
        }
    }
    
    public partial class ERack : IDisposable {
        
        /// <summary>
        /// Rack number using the same scheme as EAList: 1 is the default, and only 1 to 128 pass
        /// invalidate.
        /// </summary>
        private int m_nRackNum;

        public ERack(int nRackNum) {
            this.m_nRackNum = nRackNum;
        }

        public ERack() {
            this.m_nRackNum = 1;
        }

        /// <summary>
        /// Builds a new EDrill on each access from the rack number and nth, without checking either
        /// value here.
        /// </summary>
        public virtual EDrill this[int nth] {
            get {
                return new EDrill(this.m_nRackNum, nth);
            }
        }

        public virtual bool IsInitialized {
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
            get {
                return this.invalidate();
            }
        }
        
        public virtual int Index {
            get {
                return m_nRackNum;
            }
            set {
                m_nRackNum = value;
            }
        }
        
        /// <summary>
        /// 4 is the invalid-rack fallback. The native unit calls are the same as EAList's, reached
        /// through GetRack.
        /// </summary>
        public virtual unsafe GCB_UNITS DisplayUnits {
            get {
                int units = 4;
                if (this.invalidate()) {
                    units = ((int)(NativeMethods.CToolList_get_CurrentUnits(((CGCToolList*)(this.GetRack())))));
                }
                return ((GCB_UNITS)(units));
            }
            set {
                if (this.invalidate()) {
                    NativeMethods.CToolList_SetDisplayTo(((CGCToolList*)(this.GetRack())), ((uint)(value)), 0L);
                }
            }
        }

        /// <summary>
        /// Unloads with a fixed 0 argument; for an invalid number, only the message is shown.
        /// </summary>
        public unsafe void Unload() {
            if (this.invalidate()) {
                NativeMethods.CGCRack_UnLoadRack(((CGCRack*)(this.GetRack())), 0);
            }
        }

        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
        private bool invalidate() {
            int index;
            bool result = true;
            index = this.m_nRackNum;
            if (((index <= 0) 
                        || (index > 128))) {
                Gf.DisplayPIErrMsg("Invalid ERack object.");
                result = false;
            }
            return result;
        }
        
        protected virtual void Dispose([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing) {
        }
        
        public void Dispose() {
            this.Dispose(true);
            System.GC.SuppressFinalize(((object)(this)));
        }
    }
    
    /// <summary>
    /// Stateless. Each access creates a new ERack for nth, unchecked until used.
    /// </summary>
    public class ERacks {
        
        public ERack this[int nth] {
            get {
                return new ERack(nth);
            }
        }
        
        [System.Runtime.CompilerServices.SpecialName]
        public static ERack get_ThisRack(int nth) {
            return new ERack(nth);
        }
    }
    
    /// <summary>
    /// Stateless. The indexer and get_Component both create a new EComponent for nth, with no range
    /// check here.
    /// </summary>
    public class EBOM : IDisposable {
        
        public EBOM() {
        }
        
        public virtual EComponent this[int nth] {
            get {
                return new EComponent(nth);
            }
        }
        
        [System.Runtime.CompilerServices.SpecialName]
        public static EComponent get_Component(int nth) {
            return new EComponent(nth);
        }

        protected virtual void Dispose([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing) {
        }
        
        public void Dispose() {
            this.Dispose(true);
            System.GC.SuppressFinalize(((object)(this)));
        }
    }
    
    /// <summary>
    /// Stateless. The indexer and get_Package both create a new EPackage for nth, with no range
    /// check here.
    /// </summary>
    public class EPackageList : IDisposable {
        
        public EPackageList() {
        }
        
        public virtual EPackage this[int nth] {
            get {
                return new EPackage(nth);
            }
        }
        
        [System.Runtime.CompilerServices.SpecialName]
        public static EPackage get_Package(int nth) {
            return new EPackage(nth);
        }

        protected virtual void Dispose([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing) {
        }
        
        public void Dispose() {
            this.Dispose(true);
            System.GC.SuppressFinalize(((object)(this)));
        }
    }
}
