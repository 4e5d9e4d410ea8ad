// Stand-in for the C runtime, Win32 and COM helpers the compiled C++ glue calls (memory, errno, variants, critical sections).
using System;
using System.Runtime.InteropServices;

internal unsafe partial class Module1
{
	static int s_errno, s_lastError;
	internal static void* @new(ulong size) => (void*)Marshal.AllocHGlobal((IntPtr)(long)Math.Max(size, 1));
	internal static void* @new(uint size) => @new((ulong)size);
	internal static void* AllocateGisElement(uint size) => @new((ulong)size);
	internal static void* _Allocate_manually_vector_aligned(ulong size) => @new(size);
	internal static void* AllocateLargeBlock(ulong size) => @new(size);
	internal static void delete(void* p) { if (p != null && !EngineStore.Free(p)) Marshal.FreeHGlobal((IntPtr)p); }
	internal static void delete(void* p, ulong size) => delete(p);
	internal static void delete(ulong p, ulong size) => delete((void*)p);
	internal static void FreeStringBuffer(ulong p) => delete((void*)p);
	internal static void memmove(void* dst, void* src, ulong n) => Buffer.MemoryCopy(src, dst, n, n);
	static void CopyChecked(void* dst, ulong dstSize, void* src, ulong n) { if (n > dstSize) throw new IndexOutOfRangeException(); memmove(dst, src, n); }
	internal static void CheckedMemcpyValueArrays(void* d, ulong ds, void* s, ulong n) => CopyChecked(d, ds, s, n);
	internal static void CheckedMemcpyElementArrays(void* d, ulong ds, void* s, ulong n) => CopyChecked(d, ds, s, n);
	internal static void CheckedMemcpyPropertyArrays(void* d, ulong ds, void* s, ulong n) => CopyChecked(d, ds, s, n);
	internal static void CheckedMemcpyObjectIdRegion(void* d, ulong ds, void* s, ulong n) => CopyChecked(d, ds, s, n);
	internal static void CheckedMemcpyObjectIds(void* d, ulong ds, void* s, ulong n) => CopyChecked(d, ds, s, n);
	/// <summary>
	/// When n exceeds ds this throws IndexOutOfRangeException and leaves the destination as it was,
	/// whereas the CRT's memcpy_s zeroes the destination and returns ERANGE.
	/// </summary>
	internal static void memcpy_s(void* d, ulong ds, void* s, ulong n) => CopyChecked(d, ds, s, n);
	internal static void memcpy_s(AcGePoint3d* d, ulong ds, AcGePoint3d* s, ulong n) => CopyChecked(d, ds, s, n);
	internal static void memcpy_s(AcDbObject** d, ulong ds, AcDbObject** s, ulong n) => CopyChecked(d, ds, s, n);
	/// <summary>
	/// Every thread gets a pointer to one shared field, where the CRT gives each thread its own
	/// errno.
	/// </summary>
	internal static int* _errno() { fixed (int* p = &s_errno) return p; }
	/// <summary>
	/// Does nothing; the CRT's version calls the invalid-parameter handler, which by default ends
	/// the process.
	/// </summary>
	internal static void _invalid_parameter_noinfo() { }
	/// <summary>
	/// Returns the pointer unchanged instead of encoding it as Win32 does.
	/// </summary>
	internal static void* EncodePointer(void* p) => p;
	internal static uint GetLastError() => (uint)s_lastError;
	internal static void ThrowBadArrayLength() => throw new OutOfMemoryException("bad array new length");
	internal static void AfxThrowMemoryException() => throw new OutOfMemoryException();
	/// <summary>
	/// Marshal.ThrowExceptionForHR returns without throwing for a success code, while
	/// AfxThrowOleException and _com_issue_error always throw.
	/// </summary>
	internal static void AfxThrowOleException(int hr) => Marshal.ThrowExceptionForHR(hr);
	internal static void _com_issue_error(int hr) => Marshal.ThrowExceptionForHR(hr);
	/// <summary>
	/// Only reads and zeroes the variant; unlike Win32 VariantClear it frees no held string and
	/// releases no held interface.
	/// </summary>
	internal static void VariantClear(tagVARIANT* v) { Marshal.GetObjectForNativeVariant((IntPtr)v); *v = default; }
	/// <summary>
	/// Overwrites the destination without first clearing it as Win32 VariantCopy does, and returns
	/// 0 whenever it returns.
	/// </summary>
	internal static int VariantCopy(tagVARIANT* d, tagVARIANT* s) { Marshal.GetNativeVariantForObject(Marshal.GetObjectForNativeVariant((IntPtr)s), (IntPtr)d); return 0; }
	/// <summary>
	/// A failed allocation throws OutOfMemoryException here, where the Win32 call returns null.
	/// </summary>
	internal static char* SysAllocStringByteLen(long s, uint len) { byte* b = (byte*)@new(len + 6); *(uint*)b = len; if (s != 0) memmove(b + 4, (void*)s, len); b[len + 4] = b[len + 5] = 0; return (char*)(b + 4); }
	internal static char* SysAllocStringByteLen(int s, uint len) => SysAllocStringByteLen((long)s, len);
	internal static uint SysStringByteLen(long s) => s == 0 ? 0 : *(uint*)(s - 4);
	/// <summary>
	/// Zeroes the section and reports success, ignoring spin and flags, so no lock is set up as in
	/// Win32.
	/// </summary>
	internal static int InitializeCriticalSectionEx(_RTL_CRITICAL_SECTION* cs, uint spin, uint flags) { *cs = default; return 1; }
	internal static void DeleteCriticalSection(_RTL_CRITICAL_SECTION* cs) { }
	internal static void DestroyFullEdgeStore(NativeFullEdgeStore* a0) { }
	internal static void DestroyHalfEdgeStore(NativeHalfEdgeStore* a0) { }
	internal static void DestroyNodeStore(NativeNodeStore* a0) { }
	internal static void DestroyPolygonStore(NativePolygonStore* a0) { }
	internal static void DisposeFullEdgeStoreStorageCore(std.FullEdgeStoreStorageCore* a0) { }
	internal static void DisposeHalfEdgeStoreStorageCore(std.HalfEdgeStoreStorageCore* a0) { }
	internal static void DisposeNodeStoreStorageCore(std.NodeStoreStorageCore* a0) { }
	internal static void DisposePolygonStoreStorageCore(std.PolygonStoreStorageCore* a0) { }
	internal static long FindInFullEdgeStore(NativeFullEdgeStore* a0, void** a1) => default;
	internal static long FindInHalfEdgeStore(NativeHalfEdgeStore* a0, void** a1) => default;
	internal static long FindInNodeStore(NativeNodeStore* a0, void** a1) => default;
	internal static long FindInPolygonStore(NativePolygonStore* a0, void** a1) => default;
	internal static void ResetFullEdgeStoreIteratorBase(std.FullEdgeStoreIteratorBase* a0) { }
	internal static void ResetHalfEdgeStoreIteratorBase(std.HalfEdgeStoreIteratorBase* a0) { }
	internal static void ResetNodeStoreIteratorBase(std.NodeStoreIteratorBase* a0) { }
	internal static void ResetPolygonStoreIteratorBase(std.PolygonStoreIteratorBase* a0) { }
	internal static void __ExceptionPtrDestroy(std.exception_ptr* a0) { }
	internal static void ___CxxCallUnwindDelDtor(delegate*<void> a0, void* a1) { }
	internal static void ___CxxCallUnwindDelDtor(object a0, void* a1) { }
	internal static int __exit_list_size_app_domain ;
	internal static delegate*<void>* __onexitbegin_app_domain ;
	internal static delegate*<void>* __onexitend_app_domain ;
	internal static __scrt_native_startup_state __scrt_current_native_startup_state;
	internal static uint __scrt_native_dllmain_reason ;
	internal static void _app_exit_callback() { }
	internal static void _cexit() { }
	internal static void _exit_callback() { }
	internal static void far() { }
	internal static void ObjectIdArrayExDestroy(AcMapObjectIdArrayEx* a0) { }
	internal static void ObjectIdArrayExRemoveAt(AcMapObjectIdArrayEx* a0, int a1) { }
	internal static void ObjectIdArrayExSetLength(AcMapObjectIdArrayEx* a0, int a1) { }
	internal static char* UnloadModuleName ;
	internal static bool UnloadModuleRequested ;
	internal static int UnloadGuard ;
	internal static CrtImplementationDetails.Progress StartupProgress ;
	internal static CrtImplementationDetails.Progress InitProgress ;
	internal static bool NativeStartupDone ;
	internal static bool PerProcessInitialized ;
	internal static int InitializedModuleCount ;
	internal static int PendingUnloadCount ;
	internal static bool OwnsNativeStartup ;
	internal static bool UnloadFlag ;
	internal static CrtImplementationDetails.Progress LoadProgress ;
	internal static bool NativeInitialized ;
	internal static CrtImplementationDetails.Progress UnloadProgress ;
	internal static delegate*<void>* __onexitbegin_m ;
	internal static int __exit_list_size_m ;
	internal static int ManagedStateHandle ;
	internal static int LockScopeDepth ;
	internal static delegate*<void>* __onexitend_m ;
	/// <summary>
	/// Does nothing, where the library helper throws std::bad_array_new_length.
	/// </summary>
	internal static void _Throw_bad_array_new_length() { }
	internal static long FindInKeyedMap(std.KeyedMapBase* a0, void** a1) => default;
	internal static void ReleaseKeyedMapNodes(std.KeyedMapTreeValue* a0, std.KeyedMapNodeAllocator* a1) { }
	internal static long AllocateKeyedMapHead(std.KeyedMapNodeAllocator* a0) => default;
	internal static void DestroyKeyedMapPair(std.KeyedMapPair* a0) { }
	internal static long FindInTreeBase(std.TreeBaseRef* a0, void** a1) => default;
	internal static void ReleaseTreeBaseNodes(std.SlotRef* a0, std.NodeAllocator* a1) { }
	internal static long AllocateTreeBaseHead(std.NodeAllocator* a0) => default;
	internal static void ConstructNodeStorage(std.RootNodeD* a0) { }
	internal static void ConstructHalfEdgeStorage(std.RootNodeC* a0) { }
	internal static void ConstructFullEdgeStorage(std.RootNodeB* a0) { }
	internal static void ConstructPolygonStorage(std.RootNodeA* a0) { }
	internal static void ReleaseNodeStoreNodes(std.RootNodePtrA* a0, std.RootAllocatorA* a1) { }
	internal static void ReleaseHalfEdgeStoreNodes(std.RootNodePtrB* a0, std.RootAllocatorB* a1) { }
	internal static void ReleaseFullEdgeStoreNodes(std.RootNodePtrC* a0, std.RootAllocatorC* a1) { }
	internal static void ReleasePolygonStoreNodes(std.RootNodePtrD* a0, std.RootAllocatorD* a1) { }
	internal static long AllocateNodeStoreHead(std.RootAllocatorA* a0) => default;
	internal static long AllocateHalfEdgeStoreHead(std.RootAllocatorB* a0) => default;
	internal static long AllocateFullEdgeStoreHead(std.RootAllocatorC* a0) => default;
	internal static long AllocatePolygonStoreHead(std.RootAllocatorD* a0) => default;
	internal static long FindInToNodeTree(std.ToNodeBaseA* a0, void** a1) => default;
	internal static long FindInTbNodeTree(std.ToNodeBaseB* a0, void** a1) => default;
	internal static void ReleaseToNodeTreeNodes(std.NodeBaseA* a0, std.ToNode* a1) { }
	internal static void ReleaseTbNodeTreeNodes(std.NodeBaseB* a0, std.TbNode* a1) { }
	internal static long AllocateToNodeTreeHead(std.ToNode* a0) => default;
	internal static long AllocateTbNodeTreeHead(std.TbNode* a0) => default;
	internal static void DestroyTzNode(std.TzNode* a0) { }
	internal static void DestroyUcNode(std.UcNode* a0) { }
	internal static void ResetFilterMapIteratorBase(std.NativeBlock8N120* a0) { }
	internal static long FindInFilterMap(std.NativeAdapterBase* a0, AcDbObjectFilter** a1) => default;
	internal static void ReleaseFilterMapNodes(std.ListBase* a0, std.AllocatorBase2* a1) { }
	internal static long AllocateFilterMapHead(std.AllocatorBase2* a0) => default;
	internal static void InsertIntoFilterMap(std.NativeAdapterBase* a0, std.NativeBlock01* a1, std.ValueSlot* a2) { }
	internal static void ReleaseRingStorage(std.RingStorage* a0) { }
	internal static char*** _Copy_memmove(char*** a0, char*** a1, char*** a2) => default;
	internal static char* GetStringDataPointer(std.StdNode* a0) => default;
	internal static void AtlGetStringManager() { }
	internal static void mtu(ATL.AtlAwfPointer* a0) { }
	internal static bool HasPerProcess() => default;
	internal static bool HasNative() => default;
	internal static void InitializeDefaultDomain() { }
	internal static void InitializeCppModuleCore(CrtImplementationDetails.LanguageSupport* a0) { }
	internal static void UninitializeDefaultDomain() { }
	internal static void _lock_Set(object a0) { }
	internal static object _lock_Get() => default;
	internal static void _lock_Destruct() { }
	/// <summary>
	/// Runs no constructor on any element, and __ehvec_dtor runs no destructor, unlike the
	/// runtime's array helpers.
	/// </summary>
	internal static void __ehvec_ctor(void* a0, ulong a1, ulong a2, delegate*<void*, void> a3, delegate*<void*, void> a4) { }
	internal static void __ehvec_dtor(void* a0, ulong a1, ulong a2, delegate*<void*, void> a3) { }
	internal static void ClearFullEdgeStorage(NativeFullEdgeStorage* a0) => EngineStore.Set(a0, "FullEdgeStorage", null);
	internal static void ClearHalfEdgeStorage(NativeHalfEdgeStorage* a0) => EngineStore.Set(a0, "HalfEdgeStorage", null);
	internal static void ClearNodeStorage(NativeNodeStorage* a0) => EngineStore.Set(a0, "NodeStorage", null);
	internal static void ClearPolygonStorage(NativePolygonStorage* a0) => EngineStore.Set(a0, "PolygonStorage", null);
}
[StructLayout(LayoutKind.Sequential, Size = 24)] internal struct tagVARIANT { }
internal static unsafe class Allocator
{
	internal static void* Allocate(ulong size) => Module1.@new(size);
	internal static void Free(void* p, ulong size) => Module1.delete(p);
}
