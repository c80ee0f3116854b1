/*
 * Static helpers over raw native memory that sit behind MFC, ATL, COM and GDI+ objects. They cover
 * placement-new stubs, checked integer arithmetic that returns HRESULT-style codes, and wrappers
 * for BSTR, VARIANT and critical sections. Other helpers move handle ownership, run
 * destruct-and-free dispose routines, allocate attribute arrays and register module exit handlers.
 * A geometry group computes angles. It reads the PI, TWO_PI, HALF_PI and ONEANDAHALF_PI fields
 * that the Init…Pi methods fill, and gcbStatus is shared state read and replaced through a getter
 * and a setter.
 */
using System;

partial class Module1
{
    /// <summary>
    /// Returns _Where unchanged and ignores both the size and the tag, so constructing into storage
    /// the caller already holds allocates nothing. Every other PlacementNew overload here behaves
    /// the same way, and each matching three-argument delete is empty because nothing was
    /// allocated.
    /// </summary>
    internal static unsafe void* PlacementNew(ulong __unnamed000, void* _Where, unit_a.__clr_placement_new_t __unnamed002)
    {
        return _Where;
    }

    internal static unsafe void delete(void* A_0, void* A_1, unit_a.__clr_placement_new_t A_2)
    {
    }

    /// <summary>
    /// Like PlacementNew but without a tag: the address comes back as given and _Size is ignored.
    /// </summary>
    internal static unsafe void* PlacementNewAt(ulong _Size, void* _Where)
    {
        return _Where;
    }

    /// <summary>
    /// Zero and any value that is negative as an int pass through unchanged. A positive code keeps
    /// its low 16 bits and gains 0x80070000, which makes it a failure code. Example: x = 5 gives
    /// 0x80070005, a negative int. Bits above the low 16 are dropped, so 0x10005 also gives
    /// 0x80070005.
    /// </summary>
    internal static int HRESULT_FROM_WIN32(uint x)
    {
        uint num;
        // The int cast makes codes with the top bit set count as already-formed HRESULTs, so they
        // are not wrapped a second time.
        if ((int)x <= 0)
        {
            num = x;
        }
        else
        {
            num = (x & 65535U) | 2147942400U;
        }
        return (int)num;
    }

    internal unsafe static int MultiplyUInt32Checked(uint* piResult, uint iLeft, uint iRight)
    {
        // Both factors are widened before multiplying, and the largest product (2^32-1)^2 fits in
        // 64 bits, so the comparison cannot wrap. Example: 65536 * 65536 = 4294967296, which
        // exceeds uint.MaxValue, so the error code is returned and piResult is not written.
        ulong num = (ulong)iLeft * (ulong)iRight;
        if (num > uint.MaxValue)
        {
            return -2147024362;
        }
        *(int*)piResult = (int)num;
        return 0;
    }

    /// <summary>
    /// This method and each Init…FromString method after it, through InitEuFromString, ignore the
    /// string argument and return the record pointer untouched.
    /// </summary>
    internal unsafe static ATL.ProcessHandleRecord* InitCtFromString(ATL.ProcessHandleRecord* a, sbyte* A_0)
    {
        return a;
    }

    internal unsafe static ResourceHandleRecord* InitCvFromString(ResourceHandleRecord* a, sbyte* A_0)
    {
        return a;
    }

    internal unsafe static BitmapHandleRecord* InitCzFromString(BitmapHandleRecord* a, sbyte* A_0)
    {
        return a;
    }

    internal unsafe static FileHandleRecord* InitDbFromString(FileHandleRecord* a, sbyte* A_0)
    {
        return a;
    }

    internal unsafe static ModuleHandleRecord* InitDeFromString(ModuleHandleRecord* a, sbyte* A_0)
    {
        return a;
    }

    internal unsafe static PenHandleRecord* InitDgFromString(PenHandleRecord* a, sbyte* A_0)
    {
        return a;
    }

    internal unsafe static TimerHandleRecord* InitDiFromString(TimerHandleRecord* a, sbyte* A_0)
    {
        return a;
    }

    internal unsafe static ATL.MutexHandleRecord* InitDkFromString(ATL.MutexHandleRecord* a, sbyte* A_0)
    {
        return a;
    }

    internal unsafe static IconHandleRecord* InitDmFromString(IconHandleRecord* a, sbyte* A_0)
    {
        return a;
    }

    internal unsafe static DcHandleRecord* InitDqFromString(DcHandleRecord* a, sbyte* A_0)
    {
        return a;
    }

    internal unsafe static ATL.SemaphoreHandleRecord* InitDtFromString(ATL.SemaphoreHandleRecord* a, sbyte* A_0)
    {
        return a;
    }

    internal unsafe static MenuHandleRecord* InitDvFromString(MenuHandleRecord* a, sbyte* A_0)
    {
        return a;
    }

    internal unsafe static PaletteHandleRecord* InitDzFromString(PaletteHandleRecord* a, sbyte* A_0)
    {
        return a;
    }

    internal unsafe static PipeHandleRecord* InitEbFromString(PipeHandleRecord* a, sbyte* A_0)
    {
        return a;
    }

    internal unsafe static ThreadHandleRecord* InitEdFromString(ThreadHandleRecord* a, sbyte* A_0)
    {
        return a;
    }

    internal unsafe static FontHandleRecord* InitEfFromString(FontHandleRecord* a, sbyte* A_0)
    {
        return a;
    }

    internal unsafe static SocketHandleRecord* InitEhFromString(SocketHandleRecord* a, sbyte* A_0)
    {
        return a;
    }

    internal unsafe static WindowHandleRecord* InitEjFromString(WindowHandleRecord* a, sbyte* A_0)
    {
        return a;
    }

    internal unsafe static BrushHandleRecord* InitElFromString(BrushHandleRecord* a, sbyte* A_0)
    {
        return a;
    }

    internal unsafe static EventHandleRecord* InitEnFromString(EventHandleRecord* a, sbyte* A_0)
    {
        return a;
    }

    internal unsafe static ATL.HookHandleRecord* InitEpFromString(ATL.HookHandleRecord* a, sbyte* A_0)
    {
        return a;
    }

    internal unsafe static CursorHandleRecord* InitEsFromString(CursorHandleRecord* a, sbyte* A_0)
    {
        return a;
    }

    internal unsafe static RegionHandleRecord* InitEuFromString(RegionHandleRecord* a, sbyte* A_0)
    {
        return a;
    }

    /// <summary>
    /// Only -2147024882 is routed to the memory exception. Every other value, zero included, is
    /// passed to AfxThrowOleException.
    /// </summary>
    internal static void ThrowIfFailedHResult(int hr)
    {
        if (hr == -2147024882)
        {
            AfxThrowMemoryException();
        }
        AfxThrowOleException(hr);
    }

    internal unsafe static void InitCriticalSection(ATL.CComCriticalSection* a)
    {
    }

    /// <summary>
    /// Returns 0 on success. When InitializeCriticalSectionEx fails, GetLastError is turned into an
    /// HRESULT with the same mapping as HRESULT_FROM_WIN32, repeated inline. Spin count and flags
    /// are both passed as 0.
    /// </summary>
    internal unsafe static int InitializeCriticalSectionResult(ATL.CComCriticalSection* a)
    {
        int num = 0;
        if (InitializeCriticalSectionEx((_RTL_CRITICAL_SECTION*)a, 0U, 0U) == 0)
        {
            uint lastError = GetLastError();
            uint num2;
            if ((int)lastError <= 0)
            {
                num2 = lastError;
            }
            else
            {
                num2 = (lastError & 65535U) | 2147942400U;
            }
            num = (int)num2;
        }
        return num;
    }

    internal unsafe static int DestroyCriticalSection(ATL.CComCriticalSection* a)
    {
        DeleteCriticalSection((_RTL_CRITICAL_SECTION*)a);
        return 0;
    }

    /// <summary>
    /// The first 8 bytes of the CComBSTR are read as the BSTR pointer, and a null pointer gives
    /// null with no allocation. Otherwise the copy is sized by SysStringByteLen rather than by
    /// scanning for a terminator, so embedded zero characters and odd byte counts are kept.
    /// </summary>
    internal unsafe static char* CopyBstr(ATL.CComBSTR* a)
    {
        ulong num = (ulong)(*(long*)a);
        if (num == 0UL)
        {
            return null;
        }
        return SysAllocStringByteLen((sbyte*)num, SysStringByteLen((char*)num));
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal unsafe static bool IsBstrEmpty(ATL.CComBSTR* a)
    {
        return *(long*)a == 0L;
    }

    internal unsafe static int CopyVariant(ATL.CComVariant* a, tagVARIANT* pSrc)
    {
        return VariantCopy((tagVARIANT*)a, pSrc);
    }

    /// <summary>
    /// Stores the manager pointer in the first pointer-sized slot of the CNilStringData, replacing
    /// whatever was there.
    /// </summary>
    internal unsafe static void SetStringManager(ATL.CNilStringData* a, ATL.IAtlStringMgr* pMgr)
    {
        *(ATL.IAtlStringMgr**)a = pMgr;
    }

    /// <summary>
    /// Copies the 8-byte span value from span into a and returns a, so assignments can chain.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialName]
    internal unsafe static ATL.CFileTimeSpan* AssignFileTimeSpan(ATL.CFileTimeSpan* a, ATL.CFileTimeSpan* span)
    {
        *(long*)a = *(long*)span;
        return a;
    }

    internal static int _AfxInitManaged()
    {
        return 0;
    }

    internal unsafe static CObject* InitObject(CObject* a)
    {
        return a;
    }

    internal unsafe static void DestructObject(CObject* a)
    {
    }

    internal unsafe static void SerializeObject(CObject* a, CArchive* ar)
    {
    }

    /// <summary>
    /// Forwards to the single-argument delete; it uses no size and no tag.
    /// </summary>
    internal unsafe static void FreeMemory(void* p)
    {
        delete(p);
    }

    internal unsafe static void AssertObjectValid(CObject* a)
    {
    }

    internal unsafe static void DumpObject(CObject* a, CDumpContext* dc)
    {
    }

    /// <summary>
    /// Succeeds only when exactly nCount bytes come back. Any shorter read, zero bytes included,
    /// raises an archive exception with cause 3.
    /// </summary>
    internal unsafe static void ReadArchiveBytes(CArchive* a, void* lpBuf, uint nCount)
    {
        if (ReadFromArchive(a, lpBuf, nCount) != nCount)
        {
            AfxThrowArchiveException(3, null);
        }
    }

    [System.Runtime.CompilerServices.SpecialName]
    internal unsafe static CDumpContext* AssignDumpContext(CDumpContext* a, CDumpContext* dcSrc)
    {
        return a;
    }

    /// <summary>
    /// Moves the handle from h to a and leaves h holding zero. The steps run in order: read the
    /// source, clear the source, then write the destination. Because of that order, when a and h
    /// are the same object the handle survives instead of ending up as zero.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialName]
    internal unsafe static ATL.CHandle* TransferHandle(ATL.CHandle* a, ATL.CHandle* h)
    {
        void* ptr = *(void**)h;
        *(long*)h = 0L;
        *(void**)a = ptr;
        return a;
    }

    internal unsafe static void AttachHandle(ATL.CHandle* a, void* h)
    {
        *(void**)a = h;
    }

    /// <summary>
    /// Returns the stored handle and zeroes the slot, so the wrapper no longer refers to it and the
    /// caller keeps the handle.
    /// </summary>
    internal unsafe static void* DetachHandle(ATL.CHandle* a)
    {
        long num = *(long*)a;
        *(long*)a = 0L;
        return (void*)num;
    }

    internal unsafe static ATL.CAtlReleaseManagedClassFactories* InitReleaseFactories(ATL.CAtlReleaseManagedClassFactories* a)
    {
        return a;
    }

    /// <summary>
    /// Hands OnExitA to _atexit_m so it runs at module exit. RegisterStaticCleanupB through
    /// RegisterStaticCleanupL do the same with their own OnExit handlers, and each matching
    /// ReleaseStatics method only calls EnsureModuleStatics.
    /// </summary>
    internal unsafe static void RegisterStaticCleanupA()
    {
        _atexit_m((delegate*<void>)(&OnExitA));
    }

    internal unsafe static ATL.IAtlStringMgr* AsStringManager(ATL.CAtlStringMgr* a)
    {
        return (ATL.IAtlStringMgr*)a;
    }

    internal unsafe static ATL.ATLImplementationDetails.CAtlStringMgrStaticInitializer* InitStringManagerStatics(ATL.ATLImplementationDetails.CAtlStringMgrStaticInitializer* a)
    {
        EnsureModuleStatics();
        return a;
    }

    internal unsafe static void* GetStringManagerStaticsPtr(ATL.ATLImplementationDetails.CAtlStringMgrStaticInitializer* a)
    {
        return (void*)a;
    }

    internal unsafe static void ReleaseStringManagerStatics()
    {
        EnsureModuleStatics();
    }

    internal unsafe static void AttachNativePath(Gdiplus.GraphicsPath* a, Gdiplus.GpPath* nativePathArg)
    {
        *(Gdiplus.GpPath**)a = nativePathArg;
    }

    /// <summary>
    /// Runs the two image static steps in a fixed order, first then second, and returns the pointer
    /// unchanged.
    /// </summary>
    internal unsafe static ATL.ATLImplementationDetails.CImageStaticInitializer* InitImageStatics(ATL.ATLImplementationDetails.CImageStaticInitializer* a)
    {
        InitImageStaticsFirst();
        InitImageStaticsSecond();
        return a;
    }

    internal unsafe static void InitGdiPlusHelper(ATL.CImage.CInitGDIPlus* a)
    {
        ConstructGdiPlusHelper(a);
    }

    /// <summary>
    /// Only HRESULTs with the sign bit set count as failures. Zero and positive success codes
    /// return without raising.
    /// </summary>
    internal static void ThrowIfComError(int hr)
    {
        if (hr < 0)
        {
            _com_issue_error(hr);
        }
    }

    /// <summary>
    /// VariantInit marks the destination empty before the copy. VariantCopy clears its destination
    /// first, so without this it would try to release whatever bytes were in a. A negative result
    /// from the copy is raised through _com_issue_error.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialName]
    internal unsafe static _variant_t* AssignVariant(_variant_t* a, _variant_t* varSrc)
    {
        VariantInit((tagVARIANT*)a);
        int num = VariantCopy((tagVARIANT*)a, (tagVARIANT*)varSrc);
        if (num < 0)
        {
            _com_issue_error(num);
        }
        return a;
    }

    internal unsafe static void DestroyExceptionPtr(std.exception_ptr* a)
    {
        __ExceptionPtrDestroy((void*)a);
    }

    /// <summary>
    /// Copies the first 8 bytes of _Right into a and returns a.
    /// </summary>
    internal unsafe static std._Iterator_base12* AssignIteratorBase(std._Iterator_base12* a, std._Iterator_base12* _Right)
    {
        *(long*)a = *(long*)_Right;
        return a;
    }

    /// <summary>
    /// The overflow test subtracts instead of adding, so the test itself cannot wrap. Example:
    /// tLeft = ulong.MaxValue - 1 and tRight = 2 leave a difference of 1, which is below 2, so the
    /// error code comes back and ptResult is not written.
    /// </summary>
    internal unsafe static int AddUInt64Checked(ulong* ptResult, ulong tLeft, ulong tRight)
    {
        if (ulong.MaxValue - tLeft < tRight)
        {
            return -2147024362;
        }
        *(long*)ptResult = (long)(tLeft + tRight);
        return 0;
    }

    internal unsafe static int MultiplyUInt64Checked(ulong* ptResult, ulong tLeft, ulong tRight)
    {
        // A zero left factor is handled first because the division test below would divide by
        // zero; the product is 0 whatever tRight is.
        if (tLeft == 0UL)
        {
            *(long*)ptResult = 0L;
            return 0;
        }
        // ulong.MaxValue / tLeft is the largest right factor that still fits. Example: tLeft =
        // 2^32 gives 2^32 - 1, so tRight = 2^32 fails while tRight = 2^32 - 1 passes.
        if (ulong.MaxValue / tLeft < tRight)
        {
            return -2147024362;
        }
        *(long*)ptResult = (long)(tLeft * tRight);
        return 0;
    }

    /// <summary>
    /// Tests whether the sum would exceed int.MaxValue. Example: 2147483000 + 1000 leaves a margin
    /// of 647, which is below 1000, so the error code is returned and ptResult is not written.
    /// </summary>
    internal unsafe static int AddInt32Checked(int* ptResult, int tLeft, int tRight)
    {
        if (int.MaxValue - tLeft < tRight)
        {
            return -2147024362;
        }
        *(int*)ptResult = tLeft + tRight;
        return 0;
    }

    /// <summary>
    /// Rounds n up to the next multiple of nAlign, and the mask gives that result only when nAlign
    /// is a power of two. Example: n = 13 and nAlign = 8 give 20 &amp; ~7 = 16, while 16 stays 16.
    /// </summary>
    internal static int AlignUp(int n, uint nAlign)
    {
        return n + (int)nAlign - 1 & ~((int)nAlign - 1);
    }

    /// <summary>
    /// Same margin test as the 64-bit add. Example: 4294967295 + 1 leaves a margin of 0, which is
    /// below 1, so the error code is returned.
    /// </summary>
    internal unsafe static int AddUInt32Checked(uint* ptResult, uint tLeft, uint tRight)
    {
        if (uint.MaxValue - tLeft < tRight)
        {
            return -2147024362;
        }
        *(int*)ptResult = (int)(tLeft + tRight);
        return 0;
    }

    internal unsafe static void ResetHq(ATL.PointerArray* a)
    {
        DestroyPointerArray(a);
    }

    internal unsafe static void ClearRestoredTabInfo(CMFCRestoredTabInfo* a)
    {
        ReleaseNativeHandle((NativeHandle*)a);
    }

    internal unsafe static void* PlacementNew(ulong __unnamed000, void* _Where, dllmain_cpp_1.__clr_placement_new_t __unnamed002)
    {
        return _Where;
    }

    internal unsafe static void delete(void* A_0, void* A_1, dllmain_cpp_1.__clr_placement_new_t A_2)
    {
    }

    /// <summary>
    /// Forwards to the ANSI SendMessageA and returns its result unchanged.
    /// </summary>
    internal unsafe static long SendMessage(WindowHandle* hWnd, uint Msg, ulong wParam, long lParam)
    {
        return SendMessageA(hWnd, Msg, wParam, lParam);
    }

    internal unsafe static void RegisterStaticCleanupB()
    {
        _atexit_m((delegate*<void>)(&OnExitB));
    }

    internal unsafe static void ReleaseStaticsB()
    {
        EnsureModuleStatics();
    }

    internal unsafe static void DoNothingDataExchange(NativeWindow* a, CDataExchange* pDX)
    {
    }

    /// <summary>
    /// The template id is cut to its low 16 bits before it is widened. Example: 0x10005 becomes 5.
    /// </summary>
    internal unsafe static int InitDialogFromResourceId(CDialog* a, uint nIDTemplate, NativeWindow* pParentWnd)
    {
        return CreateDialogFromTemplate(a, (ulong)(ushort)nIDTemplate, pParentWnd);
    }

    /// <summary>
    /// The destructor always runs. Bit 0 of A_0 decides whether the 16 bytes are also freed through
    /// the sized delete. The pointer is returned either way, even though after a free it no longer
    /// refers to live storage. The other Dispose methods that use a single sized delete follow this
    /// pattern with their own sizes.
    /// </summary>
    internal unsafe static void* DisposePluginWP(WeldeNor.CPluginWP* a, uint A_0)
    {
        DestroyPluginWP(a);
        if ((A_0 & 1U) != 0U)
        {
            delete((void*)a, 16UL);
        }
        return (void*)a;
    }

    internal unsafe static void InitAddNewBar(CGCDlgAddNewBar* a)
    {
        ConstructAddNewBar(a, null, 1);
    }

    /// <summary>
    /// Without bit 0 only the destructor runs. With bit 0 set, bit 2 (value 4) chooses between the
    /// unsized delete and a sized delete of 664 bytes. Example: A_0 = 1 uses the unsized delete, 5
    /// uses the sized one, and 4 frees nothing. DisposePointIterator, DisposeAmbIterator and
    /// DisposeAmcIterator use the same two-bit scheme with 56 bytes.
    /// </summary>
    internal unsafe static void* DisposeAddNewBar(CGCDlgAddNewBar* a, uint A_0)
    {
        DestroyAddNewBar(a);
        if ((A_0 & 1U) != 0U)
        {
            if ((A_0 & 4U) == 0U)
            {
                delete((void*)a);
            }
            else
            {
                delete((void*)a, 664UL);
            }
        }
        return (void*)a;
    }

    internal unsafe static CRuntimeClass* GetRuntimeClass()
    {
        return GetBaseRuntimeClass();
    }

    internal unsafe static AFX_MSGMAP* GetMessageMap(CGCDlgAddNewBar* a)
    {
        return GetAddNewBarMessageMap();
    }

    internal unsafe static ATL.IAtlStringMgr* GetStringManager()
    {
        return AfxGetStringManager();
    }

    internal unsafe static void* PlacementNew(ulong __unnamed000, void* _Where, mfcmifc80_h.__clr_placement_new_t __unnamed002)
    {
        return _Where;
    }

    internal unsafe static void delete(void* A_0, void* A_1, mfcmifc80_h.__clr_placement_new_t A_2)
    {
    }

    /// <summary>
    /// 0 and 80 pass and come back unchanged, and 12 raises the memory exception. 22, 34 and every
    /// other value reach the invalid-argument exception. 22 and 34 break out of the inner switch
    /// and hit the call after it, while the rest hit the call in the inner default first.
    /// </summary>
    internal static int AfxCrtErrorCheck(int error)
    {
        switch (error)
        {
            case 0:
            case 80:
                break;
            default:
                if (error != 12)
                {
                    switch (error)
                    {
                        case 22:
                            break;
                        case 34:
                            break;
                        default:
                            AfxThrowInvalidArgException();
                            break;
                    }
                    AfxThrowInvalidArgException();
                }
                AfxThrowMemoryException();
                break;
        }
        return error;
    }

    /// <summary>
    /// Runs memcpy_s with the given destination capacity and count, then sorts its result with the
    /// same rules as AfxCrtErrorCheck, repeated inline. The code itself is discarded.
    /// </summary>
    internal unsafe static void CheckCrtStringResult(void* _S1, ulong _S1max, void* _S2, ulong _N)
    {
        int error = memcpy_s(_S1, _S1max, _S2, _N);
        switch (error)
        {
            case 0:
            case 80:
                break;
            default:
                if (error != 12)
                {
                    switch (error)
                    {
                        case 22:
                            break;
                        case 34:
                            break;
                        default:
                            AfxThrowInvalidArgException();
                            break;
                    }
                    AfxThrowInvalidArgException();
                }
                AfxThrowMemoryException();
                break;
        }
    }

    internal unsafe static ATL.CTime* ClearTime(ATL.CTime* a)
    {
        *(long*)a = 0L;
        return a;
    }

    internal unsafe static void RegisterStaticCleanupC()
    {
        _atexit_m((delegate*<void>)(&OnExitC));
    }

    internal unsafe static void ReleaseStaticsC()
    {
        EnsureModuleStatics();
    }

    internal unsafe static void* AllocateBytes(ulong _Bytes)
    {
        return @new(_Bytes);
    }

    internal unsafe static void InitContainerBase(std._Container_base0* a)
    {
    }

    internal unsafe static void InitContainerBaseWithAllocator(std._Container_base0* a, std._Fake_allocator* A_0)
    {
    }

    internal unsafe static CGCPoint* ReturnPoint(CGCPoint* a)
    {
        return a;
    }

    internal unsafe static void ResetPoint(CGCPoint* a)
    {
    }

    internal unsafe static CGCRect* ReturnRect(CGCRect* a)
    {
        return a;
    }

    internal unsafe static void ResetUnsignedRange(CGCUnsignedRange* a)
    {
    }

    internal unsafe static void ResetIpcBase(CGCIPCBase* a)
    {
    }

    internal unsafe static void* DisposeBdfmChecker(GCBDFMChecker* a, uint A_0)
    {
        DestroyBdfmChecker(a);
        if ((A_0 & 1U) != 0U)
        {
            delete((void*)a, 32UL);
        }
        return (void*)a;
    }

    internal unsafe static void* DisposePlugInDfmError(PlugInDFMError* a, uint A_0)
    {
        DestroyPlugInDfmError(a);
        if ((A_0 & 1U) != 0U)
        {
            delete((void*)a, 312UL);
        }
        return (void*)a;
    }

    internal unsafe static void* DisposePlugInDfmErrorList(PlugInDFMErrorList* a, uint A_0)
    {
        DestroyPlugInDfmErrorList(a);
        if ((A_0 & 1U) != 0U)
        {
            delete((void*)a, 64UL);
        }
        return (void*)a;
    }

    internal unsafe static PlugInExtn* AssignPlugInExtn(PlugInExtn* a, PlugInExtn* A_0)
    {
        return a;
    }

    internal unsafe static PlugInExtn* AssignPlugInExtnAlt(PlugInExtn* a, PlugInExtn* A_0)
    {
        return a;
    }

    internal unsafe static void ResetLayerSet(CGCLayerSet* a)
    {
        DestroyLayerSetBase((LayerSetBase*)a);
    }

    internal unsafe static void ResetAen(NativeErrNode* a)
    {
        EraseErrNodeRange(a, 0L, -1L);
    }

    /// <summary>
    /// Reads the vector's first slot as the array base and steps 16 bytes per element. Example:
    /// _Pos = 3 gives base + 48. There is no bounds check, so _Pos has to be below the current
    /// element count.
    /// </summary>
    internal unsafe static CBasicXmlAttribute* GetAttributeAt(std.AttributeVector* a, ulong _Pos)
    {
        return (CBasicXmlAttribute*)(*(long*)a + (long)(_Pos * 16UL));
    }

    internal unsafe static void AppendAttribute(std.AttributeVector* a, CBasicXmlAttribute* _Val)
    {
        PushBackAttribute(a, _Val);
    }

    internal unsafe static void ClearAttributeVector(std.AttributeVector* a)
    {
        TidyAttributeVector(a);
    }

    internal unsafe static void ResetAbl(AuxRecordA* a)
    {
    }

    internal unsafe static AuxRecordA* ReturnAbl(AuxRecordA* a)
    {
        return a;
    }

    internal unsafe static void ResetAbk(AuxRecordB* a)
    {
    }

    internal unsafe static AuxRecordB* ReturnAbk(AuxRecordB* a)
    {
        return a;
    }

    internal unsafe static std.AttributeAllocator* AsAgyFromAttributes(std.AttributeVector* a)
    {
        return (std.AttributeAllocator*)a;
    }

    internal unsafe static CBasicXmlAttribute* ReturnAttributePtr(CBasicXmlAttribute* _Ptr)
    {
        return _Ptr;
    }

    internal unsafe static CBasicXmlAttribute* ReturnAttributeArg(CBasicXmlAttribute* _Arg)
    {
        return _Arg;
    }

    internal unsafe static std.AttributeAllocator* AsAgyFromAgz(std.AttributeStorage* a)
    {
        return (std.AttributeAllocator*)a;
    }

    internal unsafe static std.AttributeAllocator* ReturnAgy(std.AttributeAllocator* a)
    {
        return a;
    }

    internal unsafe static CBasicXmlAttribute* AllocateAttributes(std.AttributeAllocator* _Al, ulong* _Count)
    {
        return AllocateAttributeArray(_Al, *_Count);
    }

    internal unsafe static CBasicXmlAttribute* DereferenceAttributeIter(CBasicXmlAttribute** _It)
    {
        return *_It;
    }

    internal unsafe static CBasicXmlAttribute* DereferenceAttributeIterConst(CBasicXmlAttribute** _It)
    {
        return *_It;
    }

    internal unsafe static void NoOpAttributeRange(std.AttributeVector* a, CBasicXmlAttribute* A_0, CBasicXmlAttribute* A_1)
    {
    }

    /// <summary>
    /// 1152921504606846975 is 2^60 - 1, the largest count whose byte size at 16 bytes per element
    /// stays within 64 bits. AllocateAttributeArray and ComputeAttributeBytes use the same limit.
    /// </summary>
    internal unsafe static ulong GetAttributeMaxSize(std.AttributeVector* a)
    {
        return 1152921504606846975UL;
    }

    internal unsafe static CBasicXmlAttribute** ReturnAttributeIterArg(CBasicXmlAttribute** _Arg)
    {
        return _Arg;
    }

    internal unsafe static CBasicXmlAttribute* ReturnAttributeValue(CBasicXmlAttribute* _Arg)
    {
        return _Arg;
    }

    internal static long GetLongMaxValue()
    {
        return long.MaxValue;
    }

    /// <summary>
    /// Returns _Left whenever *_Right &gt;= *_Left and _Right otherwise, so it yields the pointer
    /// to the smaller value, or the left one on a tie. Example: values 3 and 7 give the pointer to
    /// 3.
    /// </summary>
    internal unsafe static ulong* MaxOfUInt64Pointers(ulong* _Left, ulong* _Right)
    {
        ulong* result;
        if (*_Right >= *_Left)
        {
            result = _Left;
        }
        else
        {
            result = _Right;
        }
        return result;
    }

    internal unsafe static ulong GetAgyMaxSize(std.AttributeAllocator* A_0)
    {
        return 1152921504606846975UL;
    }

    internal unsafe static std.AttributeAllocator* AsAgyFromAgh(std.AttributeVector* a)
    {
        return (std.AttributeAllocator*)a;
    }

    internal unsafe static CBasicXmlAttribute* AllocateAttributeArray(std.AttributeAllocator* a, ulong _Count)
    {
        // This limit keeps _Count * 16 from wrapping; larger counts go to ThrowVectorTooLong
        // before any multiplication.
        if (_Count > 1152921504606846975UL)
        {
            ThrowVectorTooLong();
        }
        ulong num = _Count * 16UL;
        void* result;
        // Zero bytes give null with no allocation. 4096 bytes or more go to AllocateLargeBytes,
        // and anything smaller goes to @new. Example: 256 elements is 4096 bytes and takes the
        // large path, while 255 is 4080 bytes and uses @new.
        if (num == 0UL)
        {
            result = null;
        }
        else if (num >= 4096UL)
        {
            result = AllocateLargeBytes(num);
        }
        else
        {
            result = @new(num);
        }
        return (CBasicXmlAttribute*)result;
    }

    internal unsafe static CBasicXmlAttribute* ReturnAttributeArgCopy(CBasicXmlAttribute* _Arg)
    {
        return _Arg;
    }

    internal unsafe static CBasicXmlAttribute* ReturnAttributeArgAlt(CBasicXmlAttribute* _Arg)
    {
        return _Arg;
    }

    internal static ulong ComputeAttributeBytes(ulong _Count)
    {
        if (_Count > 1152921504606846975UL)
        {
            ThrowVectorTooLong();
        }
        return _Count * 16UL;
    }

    /// <summary>
    /// Same three-way split by byte size as AllocateAttributeArray, but without the count limit.
    /// </summary>
    internal unsafe static void* AllocateRawBytes(ulong _Bytes)
    {
        if (_Bytes == 0UL)
        {
            return null;
        }
        if (_Bytes >= 4096UL)
        {
            return AllocateLargeBytes(_Bytes);
        }
        return @new(_Bytes);
    }

    internal unsafe static std.AttributeAllocator* AsAgyFromAgzAlt(std.AttributeStorage* a)
    {
        return (std.AttributeAllocator*)a;
    }

    internal unsafe static void* PlacementNew(ulong __unnamed000, void* _Where, unit_b.__clr_placement_new_t __unnamed002)
    {
        return _Where;
    }

    internal unsafe static void delete(void* A_0, void* A_1, unit_b.__clr_placement_new_t A_2)
    {
    }

    internal unsafe static void RegisterStaticCleanupD()
    {
        _atexit_m((delegate*<void>)(&OnExitD));
    }

    internal unsafe static void ReleaseStaticsD()
    {
        EnsureModuleStatics();
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal unsafe static bool EqualsStringPair(NativeHandle* str1, NativeHandle* str2)
    {
        return CompareStringNative(str1, GetNativeString((ATL.NativeHandleBase*)str2)) == 0;
    }

    internal unsafe static void* PlacementNew(ulong __unnamed000, void* _Where, unit_c.__clr_placement_new_t __unnamed002)
    {
        return _Where;
    }

    internal unsafe static void delete(void* A_0, void* A_1, unit_c.__clr_placement_new_t A_2)
    {
    }

    internal unsafe static void RegisterStaticCleanupE()
    {
        _atexit_m((delegate*<void>)(&OnExitE));
    }

    internal unsafe static void ReleaseStaticsE()
    {
        EnsureModuleStatics();
    }

    internal unsafe static void ResetGeneralMatrix(CGCGeneralTransformMatrix* a)
    {
    }

    internal unsafe static void ResetOrthoMatrix(CGCOrthoTransformMatrix* a)
    {
    }

    /// <summary>
    /// Reads the first int of the rect; SetRectX writes the same slot.
    /// </summary>
    internal unsafe static int GetRectX(CGCRect* a)
    {
        return *(int*)a;
    }

    internal unsafe static void* DisposePointIterator(PointIterator* a, uint A_0)
    {
        DestroyPointIterator(a);
        if ((A_0 & 1U) != 0U)
        {
            if ((A_0 & 4U) == 0U)
            {
                delete((void*)a);
            }
            else
            {
                delete((void*)a, 56UL);
            }
        }
        return (void*)a;
    }

    internal unsafe static void* DisposeAmbIterator(NativeBlockAlpha* a, uint A_0)
    {
        DestroyBlockAlpha(a);
        if ((A_0 & 1U) != 0U)
        {
            if ((A_0 & 4U) == 0U)
            {
                delete((void*)a);
            }
            else
            {
                delete((void*)a, 56UL);
            }
        }
        return (void*)a;
    }

    internal unsafe static void ResetPartIterator(PartIterator* a)
    {
    }

    internal unsafe static void ResetPadIterator(PadIterator* a)
    {
    }

    internal unsafe static void* DisposeAmcIterator(NativeBlockBeta* a, uint A_0)
    {
        DestroyBlockBeta(a);
        if ((A_0 & 1U) != 0U)
        {
            if ((A_0 & 4U) == 0U)
            {
                delete((void*)a);
            }
            else
            {
                delete((void*)a, 56UL);
            }
        }
        return (void*)a;
    }

    internal unsafe static void ResetBaseIterator(CGCBaseIter* a)
    {
    }

    internal unsafe static void* DisposeCapIterator(CAPIterator* a, uint A_0)
    {
        DestroyCapIterator(a);
        if ((A_0 & 1U) != 0U)
        {
            delete((void*)a, 56UL);
        }
        return (void*)a;
    }

    internal unsafe static int GetPlugInRectX(PlugInRect* a)
    {
        return *(int*)a;
    }

    internal unsafe static void ResetPlugInRect(PlugInRect* a)
    {
    }

    internal unsafe static void ResetStepRepeatIterator(StepRepeatIterator* a)
    {
    }

    internal unsafe static void* DisposeStepRepeatIterator(StepRepeatIterator* a, uint A_0)
    {
        DestroyStepRepeatIterator(a);
        if ((A_0 & 1U) != 0U)
        {
            delete((void*)a, 48UL);
        }
        return (void*)a;
    }

    internal static int MaxInt32(int a, int b)
    {
        int result;
        // On a tie b is returned, which is the same value. MinInt32 and MinInt32Alt likewise
        // return b on a tie.
        if (a <= b)
        {
            result = b;
        }
        else
        {
            result = a;
        }
        return result;
    }

    internal static int MinInt32(int a, int b)
    {
        int result;
        if (a >= b)
        {
            result = b;
        }
        else
        {
            result = a;
        }
        return result;
    }

    /// <summary>
    /// Both this method and ThrowGcbInvalidStateAmc report GCB_INVALID_STATE through GCBError
    /// whatever block is passed.
    /// </summary>
    internal unsafe static void ThrowGcbInvalidState(NativeBlockAlpha* a)
    {
        GCBError(GCB_RESULT.GCB_INVALID_STATE);
    }

    internal unsafe static void ThrowGcbInvalidStateAmc(NativeBlockBeta* a)
    {
        GCBError(GCB_RESULT.GCB_INVALID_STATE);
    }

    internal unsafe static void ResetAmc(NativeBlockBeta* a)
    {
    }

    internal unsafe static void ResetAmb(NativeBlockAlpha* a)
    {
    }

    internal unsafe static void delete(void* A_0, void* A_1, fillpatt_cpp_1.__clr_placement_new_t A_2)
    {
    }

    internal unsafe static void* PlacementNew(ulong __unnamed000, void* _Where, fillpatt_cpp_1.__clr_placement_new_t __unnamed002)
    {
        return _Where;
    }

    internal unsafe static void* AllocateSize(ulong nSize)
    {
        return @new(nSize);
    }

    internal unsafe static void* PlacementNew(ulong __unnamed000, void* _Where, dummydeep_cpp_1.__clr_placement_new_t __unnamed002)
    {
        return _Where;
    }

    internal unsafe static void delete(void* A_0, void* A_1, dummydeep_cpp_1.__clr_placement_new_t A_2)
    {
    }

    internal unsafe static void RegisterStaticCleanupF()
    {
        _atexit_m((delegate*<void>)(&OnExitF));
    }

    internal unsafe static void ReleaseStaticsF()
    {
        EnsureModuleStatics();
    }

    internal unsafe static void* PlacementNew(ulong __unnamed000, void* _Where, block_cpp_1.__clr_placement_new_t __unnamed002)
    {
        return _Where;
    }

    internal unsafe static void delete(void* A_0, void* A_1, block_cpp_1.__clr_placement_new_t A_2)
    {
    }

    internal unsafe static void RegisterStaticCleanupG()
    {
        _atexit_m((delegate*<void>)(&OnExitG));
    }

    internal unsafe static void ReleaseStaticsG()
    {
        EnsureModuleStatics();
    }

    internal unsafe static void* PlacementNew(ulong __unnamed000, void* _Where, cell_cpp_1.__clr_placement_new_t __unnamed002)
    {
        return _Where;
    }

    internal unsafe static void delete(void* A_0, void* A_1, cell_cpp_1.__clr_placement_new_t A_2)
    {
    }

    internal unsafe static void RegisterStaticCleanupH()
    {
        _atexit_m((delegate*<void>)(&OnExitH));
    }

    internal unsafe static void ReleaseStaticsH()
    {
        EnsureModuleStatics();
    }

    /// <summary>
    /// Rounds half away from zero and saturates at the int limits.
    /// </summary>
    internal static int RoundToInt32(double dval)
    {
        int result;
        // Inputs at or beyond either limit are clamped before any cast. Example: 3e9 gives
        // int.MaxValue.
        if (dval <= -2147483648.0)
        {
            result = int.MinValue;
        }
        else if (dval >= 2147483647.0)
        {
            result = int.MaxValue;
        }
        else
        {
            int num;
            // Non-positive inputs have 0.5 subtracted and positive ones have 0.5 added, then the
            // cast truncates toward zero. The equality test picks the same value in both branches.
            // Example: 2.5 gives 3, 2.4 gives 2, and -2.5 gives -3.
            if (dval <= 0.0)
            {
                int num2 = (int)dval;
                num = (int)(dval - 0.5);
                int num3;
                if (num2 == num)
                {
                    num3 = num2;
                }
                else
                {
                    num3 = num;
                }
                result = num3;
            }
            else
            {
                int num4 = (int)dval;
                num = (int)(dval + 0.5);
                int num5;
                if (num4 == num)
                {
                    num5 = num4;
                }
                else
                {
                    num5 = num;
                }
                result = num5;
            }
        }
        return result;
    }

    /// <summary>
    /// Atan2(0, -1) is π, and the other Init methods get 2π, π/2, 3π/2, π/4 and 3π/4 from Atan2 in
    /// the same way. ComputeArcSweep and NormalizedAngle read PI, TWO_PI, HALF_PI and
    /// ONEANDAHALF_PI, so the matching initialisers have to run before either one is called.
    /// </summary>
    internal static void InitPi()
    {
        PI = Math.Atan2(0.0, -1.0);
    }

    internal static void InitTwoPi()
    {
        TWO_PI = Math.Atan2(0.0, -1.0) * 2.0;
    }

    internal static void InitHalfPi()
    {
        HALF_PI = Math.Atan2(1.0, 0.0);
    }

    internal static void InitOneAndHalfPi()
    {
        ONEANDAHALF_PI = Math.Atan2(1.0, 0.0) + Math.Atan2(0.0, -1.0);
    }

    internal static void InitQuarterPi()
    {
        QUARTER_PI = Math.Atan2(1.0, 1.0);
    }

    internal static void InitThreeQuarterPi()
    {
        THREE_QUARTER_PI = Math.Atan2(1.0, -1.0);
    }

    /// <summary>
    /// Returns the angle swept from the start point to the end point around the centre,
    /// counter-clockwise unless is_cw is nonzero.
    /// </summary>
    internal static double ComputeArcSweep(double sx, double sy, double ex, double ey, double cx, double cy, int is_cw)
    {
        // Identical start and end points mean a full circle, so TWO_PI is returned without looking
        // at the centre.
        if (sx == ex && sy == ey)
        {
            return TWO_PI;
        }
        sx -= cx;
        sy -= cy;
        ex -= cx;
        ey -= cy;
        // Swapping start and end turns the clockwise case into the counter-clockwise sweep between
        // the same two points.
        if (is_cw != 0)
        {
            double num = ex;
            ex = sx;
            sx = num;
            num = ey;
            ey = sy;
            sy = num;
        }
        double a;
        // Points on an axis get exact constants, and all other points use Atan2, whose range is
        // (-π, π]. A point at the centre itself falls into the first branch and gets PI.
        if (sy == 0.0)
        {
            if (sx > 0.0)
            {
                a = 0.0;
            }
            else
            {
                a = PI;
            }
        }
        else if (sx == 0.0)
        {
            if (sy > 0.0)
            {
                a = HALF_PI;
            }
            else
            {
                a = ONEANDAHALF_PI;
            }
        }
        else
        {
            a = Math.Atan2(sy, sx);
        }
        double b;
        if (ey == 0.0)
        {
            if (ex > 0.0)
            {
                b = 0.0;
            }
            else
            {
                b = PI;
            }
        }
        else if (ex == 0.0)
        {
            if (ey > 0.0)
            {
                b = HALF_PI;
            }
            else
            {
                b = ONEANDAHALF_PI;
            }
        }
        else
        {
            b = Math.Atan2(ey, ex);
        }
        double num2 = b;
        // The end angle is lifted by one turn when it lies below the start angle, and lowered by
        // one turn when it lies more than a full turn above it. Example
        // with the centre at the origin: start (1,0) and end (0,1) counter-clockwise give PI/2 - 0
        // = PI/2. The same points clockwise are swapped, so a = PI/2 and b = 0, which gives TWO_PI
        // + 0 - PI/2 = 3PI/2.
        if (b < a)
        {
            num2 = TWO_PI + b;
        }
        else if (b - a > TWO_PI)
        {
            num2 = b - TWO_PI;
        }
        return num2 - a;
    }

    /// <summary>
    /// Uses the same axis rules as ComputeArcSweep, with y first as in Atan2. Example: (-1, 0)
    /// gives ONEANDAHALF_PI, while (-1, 1) gives -π/4 from Atan2, so results do not all lie in one
    /// range. (0, 0) gives PI.
    /// </summary>
    internal static double NormalizedAngle(double y, double x)
    {
        double result;
        if (y == 0.0)
        {
            if (x > 0.0)
            {
                result = 0.0;
            }
            else
            {
                result = PI;
            }
        }
        else if (x == 0.0)
        {
            if (y > 0.0)
            {
                result = HALF_PI;
            }
            else
            {
                result = ONEANDAHALF_PI;
            }
        }
        else
        {
            result = Math.Atan2(y, x);
        }
        return result;
    }

    /// <summary>
    /// When the comparison is false, which includes any NaN, b is returned. So MaxDouble(NaN, 1) is
    /// 1 but MaxDouble(1, NaN) is NaN, and MinDouble behaves the same way.
    /// </summary>
    internal static double MaxDouble(double a, double b)
    {
        double result;
        if (a > b)
        {
            result = a;
        }
        else
        {
            result = b;
        }
        return result;
    }

    internal static double MinDouble(double a, double b)
    {
        double result;
        if (a < b)
        {
            result = a;
        }
        else
        {
            result = b;
        }
        return result;
    }

    /// <summary>
    /// Releases the object through ReleaseNativeHandle instead of a type destructor, then frees 8
    /// bytes when bit 0 of A_0 is set.
    /// </summary>
    internal unsafe static void* DisposeFgString(NativeHandle* a, uint A_0)
    {
        ReleaseNativeHandle(a);
        if ((A_0 & 1U) != 0U)
        {
            delete((void*)a, 8UL);
        }
        return (void*)a;
    }

    internal unsafe static void* PlacementNew(ulong __unnamed000, void* _Where, unit_d.__clr_placement_new_t __unnamed002)
    {
        return _Where;
    }

    internal unsafe static void delete(void* A_0, void* A_1, unit_d.__clr_placement_new_t A_2)
    {
    }

    internal unsafe static void RegisterStaticCleanupI()
    {
        _atexit_m((delegate*<void>)(&OnExitI));
    }

    internal unsafe static void ReleaseStaticsI()
    {
        EnsureModuleStatics();
    }

    internal unsafe static void* PlacementNew(ulong __unnamed000, void* _Where, unit_e.__clr_placement_new_t __unnamed002)
    {
        return _Where;
    }

    internal unsafe static void delete(void* A_0, void* A_1, unit_e.__clr_placement_new_t A_2)
    {
    }

    internal unsafe static void RegisterStaticCleanupJ()
    {
        _atexit_m((delegate*<void>)(&OnExitJ));
    }

    internal unsafe static void ReleaseStaticsJ()
    {
        EnsureModuleStatics();
    }

    internal unsafe static void SetRectX(CGCRect* a, int lX)
    {
        *(int*)a = lX;
    }

    /// <summary>
    /// gcbStatus is shared state. SetGcbStatus replaces it without checks, so the last write wins.
    /// </summary>
    internal static int GetGcbStatus()
    {
        return gcbStatus;
    }

    internal static void SetGcbStatus(int nGCBStatus)
    {
        gcbStatus = nGCBStatus;
    }

    internal unsafe static CGCViewScriptAPI* ReturnViewScriptApi(CGCViewScriptAPI* a, CGCViewScriptAPI* A_0)
    {
        return a;
    }

    internal unsafe static void* DisposeViewScriptApi(CGCViewScriptAPI* a, uint A_0)
    {
        DestroyViewScriptApi(a);
        if ((A_0 & 1U) != 0U)
        {
            delete((void*)a, 8UL);
        }
        return (void*)a;
    }

    internal static int MinInt32Alt(int a, int b)
    {
        int result;
        if (a >= b)
        {
            result = b;
        }
        else
        {
            result = a;
        }
        return result;
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal unsafe static bool EqualsStringNarrow(NativeHandle* str1, sbyte* psz2)
    {
        int r0 = CompareStringNative(str1, psz2);
        int r2;
        if (r0 == 0)
        {
            r2 = 0;
        }
        else
        {
            r2 = 1;
        }
        bool result = r2 != 0;
        return result;
    }

    internal unsafe static void* DisposeGcbPattern(CGCScanAndReplace.gcb_pattern* a, uint A_0)
    {
        ReleaseNativeHandle((NativeHandle*)a);
        if ((A_0 & 1U) != 0U)
        {
            delete((void*)a, 16UL);
        }
        return (void*)a;
    }

    /// <summary>
    /// Clears the handle with ClearNativeHandle and returns the pointer, while ResetGcbPattern and
    /// DisposeGcbPattern go through ReleaseNativeHandle instead.
    /// </summary>
    internal unsafe static CGCScanAndReplace.gcb_pattern* ResetGcbPatternAndReturn(CGCScanAndReplace.gcb_pattern* a)
    {
        ClearNativeHandle((NativeHandle*)a);
        return a;
    }

    internal unsafe static void ResetGcbPattern(CGCScanAndReplace.gcb_pattern* a)
    {
        ReleaseNativeHandle((NativeHandle*)a);
    }

    /// <summary>
    /// Gives 1 when the pointed-to values are equal and 0 otherwise, so it reports equality rather
    /// than an ordering. A null pointer on either side raises the invalid-argument exception before
    /// anything is dereferenced.
    /// </summary>
    internal unsafe static int ComparePointedInt32(int* pElement1, int* pElement2)
    {
        if (pElement1 == null || pElement2 == null)
        {
            AfxThrowInvalidArgException();
        }
        return *pElement1 == *pElement2 ? 1 : 0;
    }

    internal unsafe static void* PlacementNew(ulong __unnamed000, void* _Where, jdatadst_cpp_1.__clr_placement_new_t __unnamed002)
    {
        return _Where;
    }

    internal unsafe static void delete(void* A_0, void* A_1, jdatadst_cpp_1.__clr_placement_new_t A_2)
    {
    }

    internal unsafe static void RegisterStaticCleanupK()
    {
        _atexit_m((delegate*<void>)(&OnExitK));
    }

    internal unsafe static void ReleaseStaticsK()
    {
        EnsureModuleStatics();
    }

    internal unsafe static void* DisposePlugInNetCompareError(PlugInNetCompareError* a, uint A_0)
    {
        DestroyPlugInNetCompareError(a);
        if ((A_0 & 1U) != 0U)
        {
            delete((void*)a, 80UL);
        }
        return (void*)a;
    }

    internal unsafe static void* DisposePlugInNetCompareErrorList(PlugInNetCompareErrorList* a, uint A_0)
    {
        DestroyPlugInNetCompareErrorList(a);
        if ((A_0 & 1U) != 0U)
        {
            delete((void*)a, 56UL);
        }
        return (void*)a;
    }

    internal unsafe static void ResetAvy(NativeTextNode* a)
    {
        EraseTextNodeRange(a, 0L, -1L);
    }

    internal unsafe static void* PlacementNew(ulong __unnamed000, void* _Where, unit_f.__clr_placement_new_t __unnamed002)
    {
        return _Where;
    }

    internal unsafe static void delete(void* A_0, void* A_1, unit_f.__clr_placement_new_t A_2)
    {
    }

    internal unsafe static void RegisterStaticCleanupL()
    {
        _atexit_m((delegate*<void>)(&OnExitL));
    }

    internal unsafe static void ReleaseStaticsL()
    {
        EnsureModuleStatics();
    }

    internal unsafe static void* PlacementNew(ulong __unnamed000, void* _Where, unit_g.__clr_placement_new_t __unnamed002)
    {
        return _Where;
    }

    internal unsafe static void delete(void* A_0, void* A_1, unit_g.__clr_placement_new_t A_2)
    {
    }
}
