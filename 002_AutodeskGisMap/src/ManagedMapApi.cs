using System;
using Autodesk.Gis.Map.Query;
using Autodesk.AutoCAD.Runtime;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using Autodesk.Gis.Map.Utilities;

internal partial class Module1
{
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool IsFactoryUnsupported(AcMgObjectFactoryBase* e)
    {
        return false;
    }

    /// <summary>
    /// Follows memmove_s rules: zero source size succeeds at once even with null pointers; a null
    /// pointer gives 22 and a destination smaller than the source gives 34, and in both cases errno
    /// is set and nothing is copied. Overlapping ranges are allowed because memmove is used.
    /// </summary>
    internal static unsafe int SafeMemoryCopy2(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
    {
        if (_SourceSize == 0ul)
        {
            return 0;
        }

        if (_Destination == null)
        {
            *_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_Source == null)
        {
            *_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_DestinationSize < _SourceSize)
        {
            *_errno() = 34;
            _invalid_parameter_noinfo();
            return 34;
        }

        memmove(_Destination, _Source, _SourceSize);
        return 0;
    }

    internal static unsafe void* PlacementNew(ulong __unnamed000, void* _Where, dp.__clr_placement_new_t __unnamed002)
    {
        return _Where;
    }

    internal static unsafe void delete(void* A_0, void* A_1, dp.__clr_placement_new_t A_2)
    {
    }

    internal static int HRESULT_FROM_WIN32(uint x)
    {
        // Zero and negative values pass through unchanged; a positive Win32 code keeps its low 16
        // bits under the 0x8007 prefix, so 5 becomes 0x80070005.
        uint num = ((int)x <= 0) ? x : ((x & 0xFFFFu) | 0x80070000u);
        return (int)num;
    }

    internal static unsafe int MultiplyUInt32Checked(uint* piResult, uint iLeft, uint iRight)
    {
        // The product is formed in 64 bits, so an overflow is detected and not wrapped; for
        // example 65536 * 65536 = 4294967296 exceeds the 32-bit range and fails.
        ulong num = (ulong)iLeft * (ulong)iRight;
        if (num > 4294967295L)
        {
            // The same failure code is returned by every checked add and multiply here; the result
            // pointer is left unchanged on failure.
            return -2147024362;
        }

        *piResult = (uint)num;
        return 0;
    }

    internal static unsafe ATL.FlagCell* ToFlagCellPointer(ATL.FlagCell* e, char* A_0)
    {
        return e;
    }

    internal static unsafe ATL.WeightCell* ToWeightCellPointer(ATL.WeightCell* e, char* A_0)
    {
        return e;
    }

    internal static unsafe ATL.PositionCell* ToPositionCellPointer(ATL.PositionCell* e, char* A_0)
    {
        return e;
    }

    internal static unsafe ATL.RegionCell* ToRegionCellPointer(ATL.RegionCell* e, char* A_0)
    {
        return e;
    }

    internal static unsafe ATL.LimitCell* ToLimitCellPointer(ATL.LimitCell* e, char* A_0)
    {
        return e;
    }

    internal static unsafe ATL.LevelCell* ToLevelCellPointer(ATL.LevelCell* e, char* A_0)
    {
        return e;
    }

    internal static unsafe ATL.RankCell* ToRankCellPointer(ATL.RankCell* e, char* A_0)
    {
        return e;
    }

    internal static unsafe ATL.ThresholdCell* ToThresholdCellPointer(ATL.ThresholdCell* e, char* A_0)
    {
        return e;
    }

    internal static unsafe ATL.HandleCell* ToHandleCellPointer(ATL.HandleCell* e, char* A_0)
    {
        return e;
    }

    internal static unsafe ATL.CodeCell* ToCodeCellPointer(ATL.CodeCell* e, char* A_0)
    {
        return e;
    }

    internal static unsafe ATL.MaskCell* ToMaskCellPointer(ATL.MaskCell* e, char* A_0)
    {
        return e;
    }

    internal static unsafe ATL.IndexCell* ToIndexCellPointer(ATL.IndexCell* e, char* A_0)
    {
        return e;
    }

    internal static unsafe ATL.ModeCell* ToModeCellPointer(ATL.ModeCell* e, char* A_0)
    {
        return e;
    }

    internal static unsafe ATL.MarkCell* ToMarkCellPointer(ATL.MarkCell* e, char* A_0)
    {
        return e;
    }

    internal static unsafe ATL.ScoreCell* ToScoreCellPointer(ATL.ScoreCell* e, char* A_0)
    {
        return e;
    }

    internal static unsafe ATL.PriorityCell* ToPriorityCellPointer(ATL.PriorityCell* e, char* A_0)
    {
        return e;
    }

    internal static unsafe ATL.RoleCell* ToRoleCellPointer(ATL.RoleCell* e, char* A_0)
    {
        return e;
    }

    internal static unsafe ATL.RatioCell* ToRatioCellPointer(ATL.RatioCell* e, char* A_0)
    {
        return e;
    }

    internal static unsafe ATL.ValueCell* ToValueCellPointer(ATL.ValueCell* e, char* A_0)
    {
        return e;
    }

    internal static unsafe ATL.StateCell* ToStateCellPointer(ATL.StateCell* e, char* A_0)
    {
        return e;
    }

    internal static unsafe ATL.TagCell* ToTagCellPointer(ATL.TagCell* e, char* A_0)
    {
        return e;
    }

    internal static unsafe ATL.SlotCell* ToSlotCellPointer(ATL.SlotCell* e, char* A_0)
    {
        return e;
    }

    internal static unsafe ATL.KindCell* ToKindCellPointer(ATL.KindCell* e, char* A_0)
    {
        return e;
    }

    internal static void ThrowOleFailure(int hr)
    {
        // This code is reported as a memory exception; any other code becomes an OLE exception.
        if (hr == -2147024882)
        {
            AfxThrowMemoryException();
        }

        AfxThrowOleException(hr);
    }

    internal static unsafe void NoOpCriticalSectionInit(ATL.CComCriticalSection* e)
    {
    }

    internal static unsafe int InitializeCriticalSectionResult(ATL.CComCriticalSection* e)
    {
        int result = 0;
        // On failure the last Win32 error is converted just as in HRESULT_FROM_WIN32; zero means
        // success.
        if (InitializeCriticalSectionEx((_RTL_CRITICAL_SECTION*)e, 0u, 0u) == 0)
        {
            uint lastError = GetLastError();
            result = (int)(((int)lastError <= 0) ? lastError : ((lastError & 0xFFFFu) | 0x80070000u));
        }

        return result;
    }

    internal static unsafe int DeleteCriticalSectionResult(ATL.CComCriticalSection* e)
    {
        DeleteCriticalSection((_RTL_CRITICAL_SECTION*)e);
        return 0;
    }

    /// <summary>
    /// A null BSTR is returned as null, not as an empty string; otherwise the byte length is
    /// copied, so embedded nulls survive.
    /// </summary>
    internal static unsafe char* CopyBstr(ATL.CComBSTR* e)
    {
        long* ptr = (long*)e;
        long num = *ptr;
        if (num == 0)
        {
            return (char*)0;
        }
        if (num != 0)
        {
            uint num2 = SysStringByteLen(num);
            return SysAllocStringByteLen(*(long*)e, num2);
        }
        return SysAllocStringByteLen(0, 0u);
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool BstrIsEmpty(ATL.CComBSTR* e)
    {
        return *(long*)e == 0;
    }

    internal static unsafe int CopyVariant(ATL.CComVariant* e, tagVARIANT* pSrc)
    {
        return VariantCopy((tagVARIANT*)e, pSrc);
    }

    internal static unsafe void SetNilStringManager(ATL.CNilStringData* e, ATL.IAtlStringMgr* pMgr)
    {
        *(long*)e = (long)pMgr;
    }

    [SpecialName]
    internal static unsafe ATL.CFileTimeSpan* AssignFileTimeSpan(ATL.CFileTimeSpan* e, ATL.CFileTimeSpan* span)
    {
        *(long*)e = *(long*)span;
        return e;
    }

    internal static int _AfxInitManaged()
    {
        return 0;
    }

    [SpecialName]
    internal static unsafe CDumpContext* AssignDumpContext(CDumpContext* e, CDumpContext* dcSrc)
    {
        return e;
    }

    [SpecialName]
    internal static unsafe ATL.CHandle* MoveHandle(ATL.CHandle* e, ATL.CHandle* h)
    {
        // Ownership moves to e and the source is cleared, so only one holder closes the handle.
        void* ptr = *(void**)h;
        *(long*)h = 0;
        *(long*)e = (long)ptr;
        return e;
    }

    internal static unsafe void AttachHandle(ATL.CHandle* e, void* h)
    {
        *(long*)e = (long)h;
    }

    internal static unsafe void* DetachHandle(ATL.CHandle* e)
    {
        // The caller takes ownership of the returned handle; the wrapper is left empty.
        void* num = *(void**)e;
        *(long*)e = 0;
        return num;
    }

    internal static unsafe ATL.IAtlStringMgr* ToStringManagerInterface(ATL.CAtlStringMgr* e)
    {
        return (ATL.IAtlStringMgr*)e;
    }

    internal static unsafe ATL.ATLImplementationDetails.CAtlStringMgrStaticInitializer* InitializeStringManagerStatics(ATL.ATLImplementationDetails.CAtlStringMgrStaticInitializer* e)
    {
        AtlGetStringManager();
        return e;
    }

    internal static unsafe void* StaticInitializerToPointer(ATL.ATLImplementationDetails.CAtlStringMgrStaticInitializer* e)
    {
        return e;
    }

    internal static unsafe void EnsureStringManagerStatics()
    {
        AtlGetStringManager();
    }

    internal static unsafe void DestroyExceptionPtr(std.exception_ptr* e)
    {
        __ExceptionPtrDestroy(e);
    }

    internal static unsafe void NoOpContainerCopy(std._Container_base0* e, std._Container_base0* A_0)
    {
    }

    internal static unsafe std._Iterator_base12* AssignIterator(std._Iterator_base12* e, std._Iterator_base12* _Right)
    {
        *(long*)e = *(long*)_Right;
        return e;
    }

    [SpecialName]
    internal static unsafe std.StdApsPointer* AssignApsState(std.StdApsPointer* e, std.StdApsPointer* A_0)
    {
        return e;
    }

    internal static unsafe void ResetEntityColor(AcCmEntityColor* e)
    {
    }

    [SpecialName]
    internal static unsafe AcCmEntityColor* AssignEntityColor(AcCmEntityColor* e, AcCmEntityColor* color)
    {
        *(int*)e = *(int*)color;
        return e;
    }

    internal static unsafe AcCmEntityColor* CopyEntityColor(AcCmEntityColor* e, AcCmEntityColor* color)
    {
        *(int*)e = *(int*)color;
        return e;
    }

    [SpecialName]
    internal static unsafe AcCmTransparency* AssignTransparency(AcCmTransparency* e, AcCmTransparency* other)
    {
        *(int*)e = *(int*)other;
        return e;
    }

    internal static unsafe void ReleaseAcString(AcString* e)
    {
        AcStringDestroy(e);
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool IsSmallBufferLength(uint newlen)
    {
        return newlen < 20;
    }

    internal static uint RoundUpBufferLength(uint len)
    {
        // Rounds up to the next multiple of 32: 1 becomes 32, 32 stays 32, 33 becomes 64. Values
        // within 31 of uint.MaxValue wrap to zero.
        return (len + 31) & 0xFFFFFFE0;
    }

    [SpecialName]
    internal static unsafe std.Allocator* AssignNd(std.Allocator* e, std.Allocator* A_0)
    {
        return e;
    }

    internal static unsafe void CopyAllocatorAdapter(std.AllocatorAdapter* e, std.AllocatorAdapter* _Right)
    {
    }

    internal static unsafe void ResetBxty(std.BlockContainer.BlockType* e)
    {
    }

    internal static unsafe void ResetJn(std.BlockContainer* e)
    {
    }

    internal static unsafe void CopyByte(sbyte* _Left, sbyte* _Right)
    {
        *_Left = *_Right;
    }

    internal static unsafe int AddUInt64Checked(ulong* ptResult, ulong tLeft, ulong tRight)
    {
        if (ulong.MaxValue - tLeft < tRight)
        {
            return -2147024362;
        }
        *(long*)ptResult = (long)(tLeft + tRight);
        return 0;
    }

    internal static unsafe int MultiplyUInt64Checked(ulong* ptResult, ulong tLeft, ulong tRight)
    {
        // A zero left operand returns early, because the overflow test below divides by it.
        if (tLeft == 0L)
        {
            *(long*)ptResult = 0;
            return 0;
        }

        // Overflow exists exactly when tRight exceeds MaxValue / tLeft, tested without doing the
        // multiply.
        if (ulong.MaxValue / tLeft < tRight)
        {
            return -2147024362;
        }

        *(long*)ptResult = (long)(tLeft * tRight);
        return 0;
    }

    internal static unsafe int AddInt32Checked(int* ptResult, int tLeft, int tRight)
    {
        // The test is only correct for tLeft at or above zero; with a negative tLeft the
        // subtraction itself can overflow.
        if (2147483647 - tLeft < tRight)
        {
            return -2147024362;
        }
        *ptResult = tLeft + tRight;
        return 0;
    }

    internal static unsafe void ResetAwf(ATL.AtlAwfPointer* e)
    {
        mtu(e);
    }

    internal static int AlignUp(int n, uint nAlign)
    {
        // nAlign must be a power of two for the mask to work; for example n = 13 and nAlign = 8
        // gives 16.
        return ((n + (int)nAlign - 1) & ~((int)nAlign - 1));
    }

    internal static unsafe int AddUInt32Checked(uint* ptResult, uint tLeft, uint tRight)
    {
        if (uint.MaxValue - tLeft < tRight)
        {
            return -2147024362;
        }

        *ptResult = tLeft + tRight;
        return 0;
    }

    internal static unsafe std.Allocator* ForwardNd(std.Allocator* _Arg)
    {
        return _Arg;
    }

    internal static unsafe std.BlockContainer* ForwardJn(std.BlockContainer* _Val)
    {
        return _Val;
    }

    internal static unsafe void CopyPointerSlot(sbyte** _Obj, sbyte** e)
    {
        *(long*)_Obj = *(long*)e;
    }

    internal static unsafe void ResetPointerSlot(sbyte** _Obj)
    {
    }

    [SpecialName]
    internal static unsafe std.StdAhgPointer* AssignAhg(std.StdAhgPointer* e, std.StdAhgPointer* A_0)
    {
        return e;
    }

    internal static unsafe sbyte** ForwardPointerSlot(sbyte** _Arg)
    {
        return _Arg;
    }

    [System.Security.SecurityCritical]
    [System.Runtime.ConstrainedExecution.ReliabilityContract(System.Runtime.ConstrainedExecution.Consistency.WillNotCorruptState, System.Runtime.ConstrainedExecution.Cer.Success)]
    internal static unsafe void __ehvec_dtor(void* ptr, ulong size, int count, delegate*<void*, void> destructor)
    {
        __ehvec_dtor(ptr, size, (ulong)count, destructor);
    }

    internal static void ThrowNestedLoadFailure(System.Exception innerException, System.Exception nestedException)
    {
        throw new CrtImplementationDetails.ModuleLoadExceptionHandlerException("A nested exception occurred after the primary exception that caused the C++ module to fail to load.\n", innerException, nestedException);
    }

    internal static void ThrowModuleLoadFailure(string errorMessage)
    {
        throw new CrtImplementationDetails.ModuleLoadException(errorMessage);
    }

    internal static void ThrowModuleLoadFailureWithInner(string errorMessage, System.Exception innerException)
    {
        throw new CrtImplementationDetails.ModuleLoadException(errorMessage, innerException);
    }

    internal static void RegisterUninitializeHandler(EventHandler handler)
    {
        CrtImplementationDetails.ModuleUninitializer._ModuleUninitializer.AddHandler(handler);
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool __scrt_is_safe_for_managed_code()
    {
        // Reasons 0 and 1 mean the native DllMain is still in process detach or attach, when
        // managed code must not run; any other value allows it.
        uint reason = __scrt_native_dllmain_reason;
        if (reason == 0u || reason == 1u)
        {
            return false;
        }

        return true;
    }

    [System.Security.SecuritySafeCritical]
    internal static unsafe int KeepAliveCookie(void* cookie)
    {
        // Always returns 0; the cookie argument is not used.
        GC.KeepAlive(2147483647);
        return 0;
    }

    [System.Security.SecuritySafeCritical]
    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool ShouldRunNativeStartup()
    {
        // Native startup is needed when the first condition holds and startup has not yet run (PerProcessInitialized
        // clear), or when the second holds, NativeInitialized is clear and the native startup state is still
        // zero.
        bool result = (HasPerProcess() && !PerProcessInitialized) || (HasNative() && !NativeInitialized && (int)__scrt_current_native_startup_state == 0);
        return result;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool IsNativeStartupDone()
    {
        return NativeStartupDone;
    }

    internal static void ResetPendingUnloadCount()
    {
        PendingUnloadCount = 0;
    }

    internal static void ClearUnloadGuard()
    {
        UnloadGuard = 0;
    }

    internal static void ResetUnloadFlag()
    {
        UnloadFlag = false;
    }

    internal static void ResetLoadProgress()
    {
        CrtImplementationDetails.Progress num = CrtImplementationDetails.Progress.not_started;
        LoadProgress = num;
    }

    internal static void ResetStartupProgress()
    {
        {
            CrtImplementationDetails.Progress num = CrtImplementationDetails.Progress.not_started;
            StartupProgress = num;
        }
    }

    internal static void ResetUnloadProgress()
    {
        CrtImplementationDetails.Progress num = CrtImplementationDetails.Progress.not_started;
        UnloadProgress = num;
    }

    internal static void ResetInitProgress()
    {
        CrtImplementationDetails.Progress num = CrtImplementationDetails.Progress.not_started;
        InitProgress = num;
    }

    [System.Security.SecuritySafeCritical]
    internal static unsafe void OnAppDomainInitFailed(CrtImplementationDetails.LanguageSupport* e)
    {
        string value = "The C++ module failed to load while attempting to initialize the default appdomain.\n";
        SetLoadFailureMessage((LanguageSupportHandle*)e, value);
        InitializeDefaultDomain();
    }

    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static unsafe void RegisterUnloadEvents(CrtImplementationDetails.LanguageSupport* e)
    {
        SetLoadFailureMessage((LanguageSupportHandle*)e, "The C++ module failed to load during registration for the unload events.\n");
        RegisterUninitializeHandler(OnProcessExit);
    }

    [System.Security.SecurityCritical]
    internal static void RunAppExitCallback()
    {
        _app_exit_callback();
    }

    /// <summary>
    /// Order matters: exit callbacks run before _cexit, and the native startup state is reset to
    /// uninitialized only when OwnsNativeStartup shows this path owns it, so a later load can initialize again.
    /// </summary>
    [System.Security.SecurityCritical]
    internal static unsafe int ExitCallbackCleanup(void* cookie)
    {
        _exit_callback();
        PerProcessInitialized = false;
        if (OwnsNativeStartup)
        {
            _cexit();
            __scrt_current_native_startup_state = __scrt_native_startup_state.uninitialized;
            OwnsNativeStartup = false;
        }
        NativeInitialized = false;
        return 0;
    }

    [System.Runtime.ConstrainedExecution.ReliabilityContract(System.Runtime.ConstrainedExecution.Consistency.WillNotCorruptState, System.Runtime.ConstrainedExecution.Cer.Success)]
    [System.Runtime.ConstrainedExecution.PrePrepareMethod]
    [System.Security.SecurityCritical]
    internal static void OnProcessExit(object sender, EventArgs e)
    {
        // Runs only when a pending unload count is set, and the exchange on UnloadGuard lets exactly one
        // caller through even if several exit events race; the decrement of InitializedModuleCount then tells whether
        // this was the last loaded instance.
        if (PendingUnloadCount != 0 && global::System.Threading.Interlocked.Exchange(ref UnloadGuard, 1) == 0)
        {
            // InitializedModuleCount counts successful initializations; only the caller that brings it to zero runs
            // UninitializeDefaultDomain, so shared teardown happens once after every instance has exited.
            bool flag = global::System.Threading.Interlocked.Decrement(ref InitializedModuleCount) == 0;
            RunAppExitCallback();
            if (flag)
            {
                UninitializeDefaultDomain();
            }
        }
    }

    [System.Diagnostics.DebuggerStepThrough]
    [System.Runtime.ConstrainedExecution.ReliabilityContract(System.Runtime.ConstrainedExecution.Consistency.WillNotCorruptState, System.Runtime.ConstrainedExecution.Cer.Success)]
    [System.Security.SecurityCritical]
    internal static unsafe void HandleUnloadFailure(CrtImplementationDetails.LanguageSupport* e, System.Exception innerException)
    {
        // Cleanup after a failed load; if cleanup itself throws, both the original and the new
        // exception are wrapped together so neither is lost.
        try
        {
            bool flag = global::System.Threading.Interlocked.Decrement(ref InitializedModuleCount) == 0;
            RunAppExitCallback();
            if (flag)
            {
                UninitializeDefaultDomain();
            }
        }
        catch (System.Exception exception)
        {
            ThrowNestedLoadFailure(innerException, exception);
        }
        catch
        {
            ThrowNestedLoadFailure(innerException, null);
        }
    }

    [System.Security.SecurityCritical]
    internal static unsafe CrtImplementationDetails.LanguageSupport* AllocateHandleCookie(CrtImplementationDetails.LanguageSupport* e)
    {
        AllocGcHandleCookie((LanguageSupportHandle*)e);
        return e;
    }

    [System.Security.SecurityCritical]
    internal static unsafe void FreeHandleCookie(CrtImplementationDetails.LanguageSupport* e)
    {
        FreeGcHandleCookie((LanguageSupportHandle*)e);
    }

    [System.Diagnostics.DebuggerStepThrough]
    [System.Runtime.ConstrainedExecution.ReliabilityContract(System.Runtime.ConstrainedExecution.Consistency.WillNotCorruptState, System.Runtime.ConstrainedExecution.Cer.Success)]
    [System.Security.SecurityCritical]
    internal static unsafe void InitializeCppModule(CrtImplementationDetails.LanguageSupport* e)
    {
        bool flag = false;
        global::System.Runtime.CompilerServices.RuntimeHelpers.PrepareConstrainedRegions();
        try
        {
            string value = "The C++ module failed to load.\n";
            SetLoadFailureMessage((LanguageSupportHandle*)e, value);
            global::System.Runtime.CompilerServices.RuntimeHelpers.PrepareConstrainedRegions();
            try
            {
            }
            finally
            {
                // The increment sits in a finally block so it cannot be torn by an asynchronous
                // abort; flag records that it happened so the catch blocks undo it only when it
                // really took place.
                global::System.Threading.Interlocked.Increment(ref InitializedModuleCount);
                flag = true;
            }
            // Any failure from here on reaches the catch blocks, which first roll back the
            // instance count and then rethrow with the last message stored through
            // SetLoadFailureMessage.
            InitializeCppModuleCore(e);
        }
        catch (System.Exception ex)
        {
            // HandleUnloadFailure decrements InitializedModuleCount and runs the exit callbacks; skipping it when
            // flag is false keeps the count from going below the number of real increments.
            if (flag)
            {
                HandleUnloadFailure(e, ex);
            }
            // The message is read back from the GC handle, so it names whichever stage set it last
            // before the failure.
            ThrowModuleLoadFailureWithInner(GetLoadFailureMessage((LanguageSupportHandle*)e), ex);
        }
        catch
        {
            if (flag)
            {
                HandleUnloadFailure(e, null);
            }
            ThrowModuleLoadFailureWithInner(GetLoadFailureMessage((LanguageSupportHandle*)e), null);
        }
    }

    [System.Security.SecuritySafeCritical]
    internal static unsafe string GetLoadFailureMessage(LanguageSupportHandle* e)
    {
        // The handle cell holds a GCHandle as a raw 64-bit value; it must have been set by
        // AllocGcHandleCookie and not yet freed, or the cast back is invalid.
        nint value = new IntPtr(*(long*)e);
        GCHandle gCHandle = (GCHandle)value;
        return (string)gCHandle.Target;
    }

    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static unsafe LanguageSupportHandle* SetLoadFailureMessage(LanguageSupportHandle* e, string t)
    {
        nint value = new IntPtr(*(long*)e);
        GCHandle gCHandle = (GCHandle)value;
        gCHandle.Target = t;
        return e;
    }

    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static unsafe void FreeGcHandleCookie(LanguageSupportHandle* e)
    {
        nint value = new IntPtr(*(long*)e);
        GCHandle gCHandle = (GCHandle)value;
        // The cell is zeroed after Free so a later read sees zero and not a handle that was
        // already freed.
        gCHandle.Free();
        *(long*)e = 0;
    }

    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecuritySafeCritical]
    internal static unsafe LanguageSupportHandle* AllocGcHandleCookie(LanguageSupportHandle* e)
    {
        // The handle starts with a null target; SetLoadFailureMessage later stores the current
        // message string in it.
        nint value = (nint)GCHandle.Alloc(null);
        *(long*)e = (long)value;
        return e;
    }

    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static unsafe ValueType GetManagedState()
    {
        // A zero ManagedStateHandle means no state has been stored, and null is returned then.
        if (ManagedStateHandle != 0)
        {
            nint value = new IntPtr(ManagedStateHandle);
            return (ValueType)GCHandle.FromIntPtr(value);
        }

        return null;
    }

    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static unsafe void SetManagedState(object value)
    {
        // ManagedStateHandle is cleared before _lock_Set stores the new value, so a stale handle is never read back in
        // the meantime.
        ManagedStateHandle = 0;
        _lock_Set(value);
    }

    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool HasLockObject()
    {
        bool result = _lock_Get() != null;
        return result;
    }

    [System.Security.SecurityCritical]
    [System.Diagnostics.DebuggerStepThrough]
    internal static void EnterLockScope()
    {
        // The first entry creates the lock object and resets the nesting depth to zero; every
        // entry then adds one, so entries and exits must pair up.
        if (!HasLockObject())
        {
            {
                SetManagedState(new object());
                LockScopeDepth = 0;
            }
        }
        LockScopeDepth = LockScopeDepth + 1;
    }

    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static void ExitLockScope()
    {
        // When the depth returns to zero, _lock_Destruct runs to release the state set up on first entry.
        LockScopeDepth = LockScopeDepth + -1;
        if (LockScopeDepth == 0)
        {
            _lock_Destruct();
        }
    }

    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static void EnterMonitor()
    {
        global::System.Threading.Monitor.Enter(_lock_Get());
    }

    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static void ExitMonitor()
    {
        global::System.Threading.Monitor.Exit(_lock_Get());
    }

    [System.Security.SecurityCritical]
    [System.Diagnostics.DebuggerStepThrough]
    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool TryEnterMonitor()
    {
        bool result = false;
        if (HasLockObject())
        {
            EnterMonitor();
            result = true;
        }

        return result;
    }

    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool TryExitMonitor()
    {
        bool result = false;
        if (HasLockObject())
        {
            ExitMonitor();
            result = true;
        }
        return result;
    }

    [System.Security.SecurityCritical]
    [System.Diagnostics.DebuggerStepThrough]
    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool AcquireLockState()
    {
        EnterLockScope();
        return HasLockObject();
    }

    [System.Security.SecurityCritical]
    [System.Diagnostics.DebuggerStepThrough]
    internal static void ReleaseLockState()
    {
        ExitLockScope();
    }

    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static unsafe int _initatexit_m()
    {
        bool flag = true;
        int result = 0;
        // Compares with true so the exit list is set up only when the lock object exists after
        // entry.
        if (AcquireLockState() == flag)
        {
            // 256 bytes hold 32 eight-byte function pointers, which is why the list size is set to
            // 32.
            nint value = Marshal.AllocHGlobal(256);
            // The stored start pointer is encoded; begin and end start out equal, meaning the list
            // is empty.
            __onexitbegin_m = (delegate*<void>*)EncodePointer(value.ToPointer());
            __onexitend_m = __onexitbegin_m;
            __exit_list_size_m = 32;
            result = 1;
        }
        return result;
    }

    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static unsafe int _initatexit_app_domain()
    {
        bool flag = true;
        if (AcquireLockState() == flag)
        {
            nint value = Marshal.AllocHGlobal(256);
            __onexitbegin_app_domain = (delegate*<void>*)EncodePointer(value.ToPointer());
            __onexitend_app_domain = __onexitbegin_app_domain;
            __exit_list_size_app_domain = 32;
        }
        // Unlike _initatexit_m, this always reports success, even when no list was allocated.
        return 1;
    }

    [System.Runtime.ConstrainedExecution.ReliabilityContract(System.Runtime.ConstrainedExecution.Consistency.WillNotCorruptState, System.Runtime.ConstrainedExecution.Cer.Success)]
    internal static unsafe void __ehvec_ctor(void* ptr, ulong size, int count, delegate*<void*, void> constructor, delegate*<void*, void> destructor)
    {
        __ehvec_ctor(ptr, size, (ulong)count, constructor, destructor);
    }

    [System.Diagnostics.DebuggerStepThrough]
    internal static ModuleHandle GetThisModuleHandle()
    {
        return typeof(CrtImplementationDetails.ThisModule).Module.ModuleHandle;
    }

    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static unsafe delegate*<void*> ResolveMethodPointer(delegate*<void*> methodToken)
    {
        ModuleHandle moduleHandle = GetThisModuleHandle();
        // The token is carried in the pointer bits and resolved against this module's metadata to
        // the real entry point.
        RuntimeMethodHandle runtimeMethodHandle = moduleHandle.ResolveMethodHandle((int)(nint)methodToken);
        nint functionPointer = runtimeMethodHandle.GetFunctionPointer();
        return (delegate*<void*>)functionPointer.ToPointer();
    }
}

namespace Autodesk.Gis.Map
{
    /// <summary>Provides methods to support the Interop layer.</summary>
    public sealed class Interop
    {
        private Interop()
        {
        }

        /// <summary>Checks the result of an unmanaged call against traditional MapImportExport error result codes.</summary>
        /// <param name="errorCode">The error code returned by an unmanaged call.</param>
        /// <exception cref="T:Autodesk.Gis.Map.MapImportExportException">Thrown when the error code is not a value MapReasonCodes.MapSuccess, indicating failure.</exception>
        public static void CheckImportExportError(int errorCode)
        {
            // Import/export and feature class calls report success as 1, topology and plot set
            // calls as 5100, and general Map calls as 0; a check that uses the wrong one throws on
            // success.
            if (errorCode != 1)
            {
                ThrowMapImportExportExceptionForErrorStatus(errorCode);
            }
        }

        /// <summary>Inspects an error status and throws the proper import/export exception for it.</summary>
        /// <param name="errorCode">Error code to inspect.</param>
        public static void ThrowMapImportExportExceptionForErrorStatus(int errorCode)
        {
            throw new MapImportExportException(errorCode);
        }

        /// <summary>Checks the result of an unmanaged call against topology-specific AcDbError result codes.</summary>
        /// <param name="errorStatus">The error code returned by an unmanaged call.</param>
        /// <exception cref="T:Autodesk.Gis.Map.MapTopologyException">Thrown when the error code is not somehow indicative of success.</exception>
        public static void CheckTopologyError(int errorStatus)
        {
            if (errorStatus != 5100)
            {
                ThrowMapTopologyExceptionForErrorStatus(errorStatus);
            }
        }

        /// <summary>Inspects an error status and throws the proper topology exception for it.</summary>
        /// <param name="errorStatus">Error code to inspect.</param>
        public static void ThrowMapTopologyExceptionForErrorStatus(int errorStatus)
        {
            throw new MapTopologyException(errorStatus);
        }

        /// <summary>Checks the result of an unmanaged call against traditional MapFeatureClass error result codes.</summary>
        /// <param name="errorCode">The error code returned by an unmanaged call.</param>
        /// <exception cref="T:Autodesk.Gis.Map.MapFeatureClassException">Thrown when the error code is not a value MapReasonCodes.MapSuccess, indicating failure.</exception>
        public static void CheckFeatureClassError(int errorCode)
        {
            if (errorCode != 1)
            {
                ThrowMapFeatureClassExceptionForErrorStatus(errorCode);
            }
        }

        /// <summary>Inspects an error status and throws the proper feature class exception for it.</summary>
        /// <param name="errorCode">Error code to inspect.</param>
        public static void ThrowMapFeatureClassExceptionForErrorStatus(int errorCode)
        {
            throw new MapFeatureClassException(errorCode);
        }

        /// <summary>Checks the result of an unmanaged call against traditional MapPlotSet error result codes.</summary>
        /// <param name="errorStatus">The error code returned by an unmanaged call.</param>
        /// <exception cref="T:Autodesk.Gis.Map.MapPlotSetException">Thrown when the error code is not somehow indicative of success.</exception>
        public static void CheckPlotSetError(int errorStatus)
        {
            if (errorStatus != 5100)
            {
                ThrowMapPlotSetExceptionForErrorStatus(errorStatus);
            }
        }

        /// <summary>Inspects an error status and throws the proper plotset exception for it.</summary>
        /// <param name="errorStatus">Error code to inspect.</param>
        public static void ThrowMapPlotSetExceptionForErrorStatus(int errorStatus)
        {
            throw new MapPlotSetException(errorStatus);
        }

        public static void Check(int errorStatus) => Autodesk.AutoCAD.Runtime.Interop.Check(errorStatus);
        internal static unsafe void CreateStringCollectionFromResBuf(resbuf* rb, ref System.Collections.Specialized.StringCollection sc) { sc = new System.Collections.Specialized.StringCollection(); for (; rb != null; rb = rb->rbnext) sc.Add(new string(rb->rstring)); }

        /// <summary>Checks the result of an unmanaged call against traditional Map error result codes.</summary>
        /// <param name="errorCode">The error code returned by an unmanaged call.</param>
        /// <exception cref="T:Autodesk.Gis.Map.MapException">Thrown when the error code is not a value MapReasonCodes.MapSuccess, indicating failure.</exception>
        public static void CheckMapError(int errorCode)
        {
            if (errorCode != 0)
            {
                ThrowMapExceptionForErrorStatus(errorCode);
            }
        }

        /// <summary>Inspects an error status and throws the proper Map exception for it.</summary>
        /// <param name="errorCode">Error code to inspect.</param>
        public static void ThrowMapExceptionForErrorStatus(int errorCode)
        {
            throw new MapException(errorCode);
        }

        /// <summary>Checks the result from an unmanaged call against the expectation of a status.</summary>
        /// <param name="value">Error code of the Interop operation.</param>
        /// <exception cref="T:System.InvalidOperationException">Thrown when the error code is not true, indicating failure.</exception>
        public static void CheckBool([MarshalAs(UnmanagedType.U1)] bool value)
        {
            if (!value)
            {
                throw new InvalidOperationException();
            }
        }

        /// <summary>Checks the result from an unmanaged call against the expectation of a Boolean.</summary>
        /// <param name="value">Result of the interop operation.</param>
        /// <exception cref="T:System.InvalidOperationException">Thrown when the result is not an acceptable value.</exception>
        public static void CheckBoolean([MarshalAs(UnmanagedType.U1)] bool value)
        {
            // The value goes through a single 0/1 byte first so that only false leads to the
            // throw.
            byte value2 = (byte)(value ? 1 : 0);
            CheckBool(value2 != 0);
        }

        /// <summary>Checks the result from an unmanaged call against the expectation of a pointer.</summary>
        /// <param name="pointer">The pointer returned by an unmanaged call.</param>
        /// <exception cref="T:System.NullReferenceException">Thrown when the pointer is found to be null.</exception>
        public static void CheckNull(nint pointer)
        {
            if (pointer == System.IntPtr.Zero)
            {
                throw new NullReferenceException();
            }
        }

        /// <summary>Checks the result from an unmanaged call against the expectation of a managed instance reference.</summary>
        /// <param name="reference">The managed instance reference to check.</param>
        /// <exception cref="T:System.NullReferenceException">Thrown when the reference is found to be null.</exception>
        public static void CheckNull(object reference)
        {
            if (reference == null)
            {
                throw new NullReferenceException();
            }
        }
    }
}

namespace Autodesk.Gis.Map.Query
{
    /// <summary>Represents an instance of a transaction applied to one or more spatial queries.</summary>
    [WrapperAttribute("AcMapQueryUnit")]
    public partial class QueryUnit : DisposableWrapper, System.ICloneable
    {
        internal unsafe AcMapQueryUnit* GetImpObj()
        {
            nint ptr = base.UnmanagedObject;
            void* result = ptr.ToPointer();
            // Keeps the wrapper alive until the pointer has been read, so a finalizer cannot
            // delete the native object while the pointer is being fetched.
            global::System.GC.KeepAlive(this);
            return (AcMapQueryUnit*)result;
        }

        internal QueryUnit(nint unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)] bool autoDelete)
            : base( unmanagedObjPtr, autoDelete)
        {
        }
    }
}

namespace Autodesk.Gis.Map.Utilities
{
    /// <summary>Defines the unique identifier for an object in a Map 3D drawing database.</summary>
    [WrapperAttribute("AcMapId")]
    public struct MapId
    {
        /// <summary>
        /// Equality, ordering, hashing and text all use this one value alone, so two IDs with the
        /// same value are interchangeable.
        /// </summary>
        private ulong m_oldId;

        /// <summary>Checks for inequality between two IDs.</summary>
        /// <param name="left">The first ID object to compare.</param>
        /// <param name="right">The second ID object to compare.</param>
        /// <returns>True if an inequality exists; false, otherwise.</returns>
        [return: MarshalAs(UnmanagedType.U1)]
        public static bool operator !=(MapId left, MapId right)
        {
            byte value = ((left.m_oldId != right.m_oldId) ? ((byte)1) : ((byte)0));
            return value != 0;
        }

        /// <summary>Checks for equality between two IDs.</summary>
        /// <param name="left">The first ID object to compare.</param>
        /// <param name="right">The second ID object to compare.</param>
        /// <returns>True if they're equal; false, otherwise.</returns>
        [return: MarshalAs(UnmanagedType.U1)]
        public static bool operator ==(MapId left, MapId right)
        {
            return left.m_oldId == right.m_oldId;
        }

        /// <summary>Indicates whether one element is less than or equal to another.</summary>
        /// <param name="left">The left ID object to compare.</param>
        /// <param name="right">The right ID object to compare.</param>
        /// <returns>True if the value of left is less than or equal to that of right; false, otherwise.</returns>
        [return: MarshalAs(UnmanagedType.U1)]
        public static bool operator <=(MapId left, MapId right)
        {
            return left.m_oldId <= right.m_oldId;
        }

        /// <summary>Indicates whether one element is greater than or equal to another.</summary>
        /// <param name="left">The left ID object to compare.</param>
        /// <param name="right">The right ID object to compare.</param>
        /// <returns>True if the value of left is greater than or equal to that of right; false, otherwise.</returns>
        [return: MarshalAs(UnmanagedType.U1)]
        public static bool operator >=(MapId left, MapId right)
        {
            return left.m_oldId >= right.m_oldId;
        }

        /// <summary>Indicates whether an object uses a different ID.</summary>
        /// <param name="obj">The object with which to compare.</param>
        /// <returns>1, if the m_oldId is greater than obj.m_oldId; 0, if they are the same; -1, otherwise.</returns>
        public int Compare(MapId obj)
        {
            ulong oldId = m_oldId;
            ulong oldId2 = obj.m_oldId;
            if (oldId > oldId2)
            {
                return 1;
            }

            // Returns only -1, 0 or 1, not the difference, because the difference of two ulong
            // values could overflow an int.
            return (oldId < oldId2) ? (-1) : 0;
        }

        /// <summary>Provides the default hash calculation for a MapId object.</summary>
        /// <returns>The hash of the ID.</returns>
        public override int GetHashCode()
        {
            ulong num = m_oldId;
            return num.GetHashCode();
        }

        /// <summary>Provides a formatted string of a unsigned long value.</summary>
        /// <param name="provider">Format to apply to the string.</param>
        /// <returns>Provides a formatted string, ordered by the position of the ID.</returns>
        public string ToString(IFormatProvider provider)
        {
            object[] args = new object [1] { m_oldId };
            // Wraps the number in parentheses; for example 42 gives "(42)". A null provider uses
            // the current culture.
            return string.Format(provider, "({0})", args);
        }

        /// <summary>Provides a String version of a MapId object.</summary>
        /// <returns>Provides a formatted string, ordered by the position of the ID.</returns>
        public override string ToString()
        {
            return ToString(null);
        }

        /// <summary>Gets or sets the m_oldId value.</summary>
        public ulong OldId
        {
            get
            {
                return this.m_oldId;
            }
            set
            {
                this.m_oldId = value;
            }
        }
    }
}
