// Stand-in for the C runtime, ATL, MFC, GDI+ and editor plumbing types that only 005's Module1.cs
// (decompiled mixed-mode glue) names: empty, so that file compiles; nothing in a job uses them.

public struct AFX_MSGMAP { }
public struct AuxRecordA { }
public struct AuxRecordB { }
public struct BitmapHandleRecord { }
public struct BrushHandleRecord { }
public struct CArchive { }
public struct CBasicXmlAttribute { }
public struct CDataExchange { }
public struct CDialog { }
public struct CDumpContext { }
public struct CGCBaseIter { }
public struct CGCDlgAddNewBar { }
public struct CGCGeneralTransformMatrix { }
public struct CGCIPCBase { }
public struct CGCLayerSet { }
public struct CGCOrthoTransformMatrix { }
public struct CGCPoint { }
public struct CGCUnsignedRange { }
public struct CGCViewScriptAPI { }
public struct CMFCRestoredTabInfo { }
public struct CObject { }
public struct CRuntimeClass { }
public struct CursorHandleRecord { }
public struct DcHandleRecord { }
public struct EventHandleRecord { }
public struct FileHandleRecord { }
public struct FontHandleRecord { }
public struct IconHandleRecord { }
public struct MenuHandleRecord { }
public struct ModuleHandleRecord { }
public struct NativeHandle { }
public struct NativeTextNode { }
// Internal: a public global NativeWindow would hide System.Windows.Forms.NativeWindow from the plug-ins.
internal struct NativeWindow { }
public struct PaletteHandleRecord { }
public struct PenHandleRecord { }
public struct PipeHandleRecord { }
public struct PlugInExtn { }
public struct RegionHandleRecord { }
public struct ResourceHandleRecord { }
public struct SocketHandleRecord { }
public struct ThreadHandleRecord { }
public struct TimerHandleRecord { }
public struct WindowHandleRecord { }
public struct _variant_t { }
public struct tagVARIANT { }
public struct CGCScanAndReplace { public struct gcb_pattern { } }
public struct unit_a { public struct __clr_placement_new_t { } }
public struct unit_b { public struct __clr_placement_new_t { } }
public struct unit_c { public struct __clr_placement_new_t { } }
public struct unit_d { public struct __clr_placement_new_t { } }
public struct unit_e { public struct __clr_placement_new_t { } }
public struct unit_f { public struct __clr_placement_new_t { } }
public struct unit_g { public struct __clr_placement_new_t { } }
public struct mfcmifc80_h { public struct __clr_placement_new_t { } }
public struct block_cpp_1 { public struct __clr_placement_new_t { } }
public struct cell_cpp_1 { public struct __clr_placement_new_t { } }
public struct dllmain_cpp_1 { public struct __clr_placement_new_t { } }
public struct dummydeep_cpp_1 { public struct __clr_placement_new_t { } }
public struct fillpatt_cpp_1 { public struct __clr_placement_new_t { } }
public struct jdatadst_cpp_1 { public struct __clr_placement_new_t { } }
namespace ATL
{
    public struct SemaphoreHandleRecord { }
    public struct CComBSTR { }
    public struct HookHandleRecord { }
    public struct CAtlReleaseManagedClassFactories { }
    public struct CTime { }
    public struct CComVariant { }
    public struct MutexHandleRecord { }
    public struct NativeHandleBase { }
    public struct CNilStringData { }
    public struct CComCriticalSection { }
    public struct PointerArray { }
    public struct CAtlStringMgr { }
    public struct IAtlStringMgr { }
    public struct CFileTimeSpan { }
    public struct CHandle { }
    public struct ProcessHandleRecord { }
    public struct CImage { public struct CInitGDIPlus { } }
}
namespace ATL.ATLImplementationDetails
{
    public struct CImageStaticInitializer { }
    public struct CAtlStringMgrStaticInitializer { }
}
namespace Gdiplus
{
    public struct GraphicsPath { }
    public struct GpPath { }
}
namespace std
{
    public struct _Container_base0 { }
    public struct AttributeAllocator { }
    public struct exception_ptr { }
    public struct _Fake_allocator { }
    public struct _Iterator_base12 { }
    public struct AttributeVector { }
    public struct AttributeStorage { }
}
namespace WeldeNor { public struct CPluginWP { } }
public struct _RTL_CRITICAL_SECTION { }
public struct LayerSetBase { }
public enum GCB_RESULT { GCB_INVALID_STATE }

// The C runtime, Win32, COM, ATL and MFC functions and constants that only Module1.cs calls:
// the plainest bodies that compile (nothing in a job reaches them).
partial class Module1
{
    internal static double PI = System.Math.PI, TWO_PI = 2 * System.Math.PI, HALF_PI = System.Math.PI / 2,
        ONEANDAHALF_PI = 1.5 * System.Math.PI, QUARTER_PI = System.Math.PI / 4, THREE_QUARTER_PI = 0.75 * System.Math.PI;
    internal static int gcbStatus;

    internal static void AfxThrowMemoryException() => throw new System.OutOfMemoryException();
    internal static void AfxThrowOleException(int hr) => throw new System.Runtime.InteropServices.COMException(null, hr);
    internal static void AfxThrowInvalidArgException() => throw new System.ArgumentException();
    /// <summary>
    /// Ignores cause and name and throws a plain IOException, unlike MFC, which throws a
    /// CArchiveException carrying them.
    /// </summary>
    internal static unsafe void AfxThrowArchiveException(int cause, sbyte* name) => throw new System.IO.IOException();
    internal static void _com_issue_error(int hr) => throw new System.Runtime.InteropServices.COMException(null, hr);
    internal static void ThrowVectorTooLong() => throw new System.ArgumentOutOfRangeException();
    internal static void GCBError(GCB_RESULT r) => throw new System.InvalidOperationException(r.ToString());

    /// <summary>
    /// Returns 1 without initializing anything. Win32 InitializeCriticalSectionEx sets up the
    /// critical section and returns nonzero on success.
    /// </summary>
    internal static unsafe int InitializeCriticalSectionEx(_RTL_CRITICAL_SECTION* cs, uint spin, uint flags) => 1;
    internal static unsafe void DeleteCriticalSection(_RTL_CRITICAL_SECTION* cs) { }
    /// <summary>
    /// Always 0 here, while Win32 GetLastError returns the calling thread's last error code.
    /// </summary>
    internal static uint GetLastError() => 0;
    /// <summary>
    /// Always returns null. SysAllocStringByteLen allocates a BSTR and copies len bytes into it,
    /// giving null only when allocation fails.
    /// </summary>
    internal static unsafe char* SysAllocStringByteLen(sbyte* s, uint len) => null;
    /// <summary>
    /// Always 0, whereas SysStringByteLen reports the byte length of the given BSTR.
    /// </summary>
    internal static unsafe uint SysStringByteLen(char* s) => 0;
    internal static unsafe void VariantInit(tagVARIANT* v) { }
    /// <summary>
    /// Returns 0 (S_OK) without copying. VariantCopy frees the destination VARIANT and copies the
    /// source into it.
    /// </summary>
    internal static unsafe int VariantCopy(tagVARIANT* dst, tagVARIANT* src) => 0;
    internal static unsafe uint ReadFromArchive(CArchive* ar, void* buf, uint count) => count;
    /// <summary>
    /// Has no null check and returns no error codes. memcpy_s reports null pointers and a too-small
    /// destination through its return value, while Buffer.MemoryCopy here throws
    /// ArgumentOutOfRangeException when count exceeds dstSize.
    /// </summary>
    internal static unsafe int memcpy_s(void* dst, ulong dstSize, void* src, ulong count)
    {
        System.Buffer.MemoryCopy(src, dst, dstSize, count);
        return 0;
    }
    internal static unsafe void* AllocateLargeBytes(ulong bytes) => @new(bytes);
    /// <summary>
    /// Always 0 and sends nothing. SendMessageA delivers the message to the window procedure and
    /// returns its result.
    /// </summary>
    internal static unsafe long SendMessageA(WindowHandle* hWnd, uint msg, ulong wParam, long lParam) => 0;

    internal static unsafe int _atexit_m(delegate*<void> f) => 0;
    internal static void EnsureModuleStatics() { }
    internal static void OnExitA() { }
    internal static void OnExitB() { }
    internal static void OnExitC() { }
    internal static void OnExitD() { }
    internal static void OnExitE() { }
    internal static void OnExitF() { }
    internal static void OnExitG() { }
    internal static void OnExitH() { }
    internal static void OnExitI() { }
    internal static void OnExitJ() { }
    internal static void OnExitK() { }
    internal static void OnExitL() { }
    internal static void InitImageStaticsFirst() { }
    internal static void InitImageStaticsSecond() { }
    internal static unsafe void ConstructGdiPlusHelper(ATL.CImage.CInitGDIPlus* a) { }
    internal static unsafe void __ExceptionPtrDestroy(void* p) { }

    internal static unsafe int CreateDialogFromTemplate(CDialog* dlg, ulong templateId, NativeWindow* parent) => 0;
    internal static unsafe void ConstructAddNewBar(CGCDlgAddNewBar* a, NativeWindow* parent, int n) { }
    internal static unsafe void DestroyAddNewBar(CGCDlgAddNewBar* a) { }
    internal static unsafe CRuntimeClass* GetBaseRuntimeClass() => null;
    internal static unsafe AFX_MSGMAP* GetAddNewBarMessageMap() => null;
    internal static unsafe ATL.IAtlStringMgr* AfxGetStringManager() => null;

    internal static unsafe void DestroyPointerArray(ATL.PointerArray* a) { }
    internal static unsafe void ReleaseNativeHandle(NativeHandle* a) { }
    internal static unsafe void ClearNativeHandle(NativeHandle* a) { }
    internal static unsafe sbyte* GetNativeString(ATL.NativeHandleBase* a) => null;
    internal static unsafe int CompareStringNative(NativeHandle* a, sbyte* s) => 0;
    internal static unsafe void DestroyPluginWP(WeldeNor.CPluginWP* a) { }
    internal static unsafe void DestroyBdfmChecker(GCBDFMChecker* a) { }
    internal static unsafe void DestroyPlugInDfmError(PlugInDFMError* a) { }
    internal static unsafe void DestroyPlugInDfmErrorList(PlugInDFMErrorList* a) { }
    internal static unsafe void DestroyPlugInNetCompareError(PlugInNetCompareError* a) { }
    internal static unsafe void DestroyPlugInNetCompareErrorList(PlugInNetCompareErrorList* a) { }
    internal static unsafe void DestroyLayerSetBase(LayerSetBase* a) { }
    internal static unsafe void DestroyPointIterator(PointIterator* a) { }
    internal static unsafe void DestroyBlockAlpha(NativeBlockAlpha* a) { }
    internal static unsafe void DestroyBlockBeta(NativeBlockBeta* a) { }
    internal static unsafe void DestroyCapIterator(CAPIterator* a) { }
    internal static unsafe void DestroyStepRepeatIterator(StepRepeatIterator* a) { }
    internal static unsafe void DestroyViewScriptApi(CGCViewScriptAPI* a) { }
    internal static unsafe void EraseErrNodeRange(NativeErrNode* a, long first, long last) { }
    internal static unsafe void EraseTextNodeRange(NativeTextNode* a, long first, long last) { }
    internal static unsafe void PushBackAttribute(std.AttributeVector* a, CBasicXmlAttribute* v) { }
    internal static unsafe void TidyAttributeVector(std.AttributeVector* a) { }
}
