/*
 * Helpers that let managed code work with native memory. They cover byte copies that check their
 * bounds and report failure through errno and a return code, and release routines that free 8-,
 * 16- or 48-byte blocks when bit 0 of a flags word is set. They also keep a managed ObjectFilter
 * reachable through a GCHandle stored in 8 native bytes, read and write node pointers for the
 * filter map's iterators, and wrap find, set, remove and copy on six arrays of topology pointers.
 * Most methods treat their argument's first 8 bytes as a pointer-sized word and read or overwrite
 * that word directly. The array wrappers hand the real work to SetAt, FindFrom and RemoveAt
 * routines and turn a -1 index into false.
 */
using System;

internal partial class Module1 {
    /// <summary>
    /// Copies _SourceSize bytes with memmove, so the source and destination may overlap. The checks
    /// run in a fixed order: zero length, then null destination, then null source, then capacity.
    /// On a failed check, _invalid_parameter_noinfo is called, and the same code is written to
    /// errno and returned. Example: a 16-byte destination and a 24-byte source return 34, and
    /// nothing is copied.
    /// </summary>
    internal static unsafe int SafeCopyBytes2(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize) {
        // The zero-length test comes before the null tests, so a copy of zero bytes returns 0 even
        // when both pointers are null.
        if (_SourceSize == (ulong)0) {
            return 0;
        }
        if (_Destination == null) {
            _errno()[0] = 22;
            _invalid_parameter_noinfo();
            int result = 22;
            return result;
        }
        if (_Source == null) {
            _errno()[0] = 22;
            _invalid_parameter_noinfo();
            int result = 22;
            return result;
        }
        // The two sizes are both in bytes, and equal sizes pass. A destination exactly as large as
        // the source is filled completely.
        if (_DestinationSize < _SourceSize) {
            _errno()[0] = 34;
            _invalid_parameter_noinfo();
            int result = 34;
            return result;
        }
        // This is reached only after every check has passed, so memmove never runs with a null
        // pointer or a destination that is too small.
        memmove(_Destination, _Source, _SourceSize);
        return 0;
    }

    /// <summary>
    /// Nothing is freed here, so the memory passed as place stays allocated and remains the
    /// caller's to release.
    /// </summary>
    internal static unsafe void delete(void* pointer, void* place, Clr.__clr_placement_new_t tag) {
    }

    /// <summary>
    /// Returns _Where unchanged and ignores size. The caller must supply memory of at least size
    /// bytes, because the object is built in that memory.
    /// </summary>
    internal static unsafe void* PlacementNew(ulong size, void* _Where, Clr.__clr_placement_new_t tag) {
        void* result = _Where;
        return result;
    }

    /// <summary>
    /// Runs the same checks in the same order as SafeCopyBytes2 and returns the same codes. Callers
    /// get identical results from either method.
    /// </summary>
    internal static unsafe int CopyBytesChecked(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize) {
        if (_SourceSize == (ulong)0) {
            return 0;
        }
        if (_Destination == null) {
            _errno()[0] = 22;
            _invalid_parameter_noinfo();
            int result = 22;
            return result;
        }
        if (_Source == null) {
            _errno()[0] = 22;
            _invalid_parameter_noinfo();
            int result = 22;
            return result;
        }
        if (_DestinationSize < _SourceSize) {
            _errno()[0] = 34;
            _invalid_parameter_noinfo();
            int result = 34;
            return result;
        }
        memmove(_Destination, _Source, _SourceSize);
        return 0;
    }

    /// <summary>
    /// Releases the filter map nodes owned by the adapter. If bit 0 of flags is set, it then
    /// deletes the 16-byte adapter block itself. With flags 1 the returned pointer refers to freed
    /// memory. With flags 0 only the contents are released and the block stays usable.
    /// </summary>
    internal static unsafe void* DisposeAndFree(std.NativeCallbackAdapter* self, uint flags) {
        // The nodes are released before the block is deleted because ClearStorageState reads the
        // adapter's memory, which would already be gone if the order were reversed.
        ClearStorageState((std.NativeAdapterBase*)self);
        if ((flags & 1) != 0) {
            delete((void*)self, (ulong)16);
        }
        void* result = (void*)self;
        return result;
    }

    /// <summary>
    /// Does the same release as DisposeAndFree with bit 0 clear: the adapter's memory stays
    /// allocated and only its map nodes are released.
    /// </summary>
    internal static unsafe void DisposeInPlace(std.NativeCallbackAdapter* self) {
        ClearStorageState((std.NativeAdapterBase*)self);
    }

    /// <summary>
    /// Frees the GCHandle and zeroes the slot before the optional delete of the 8-byte slot, so the
    /// handle never outlives the memory it is stored in.
    /// </summary>
    internal static unsafe void* ReleaseHandleAndFree(GcHandleSlot* self, uint flags) {
        FreeGcHandle(self);
        if ((flags & 1) != 0) {
            delete((void*)self, (ulong)8);
        }
        void* result = (void*)self;
        return result;
    }

    /// <summary>
    /// The first word of self holds a node address, and the node's value storage begins 32 bytes
    /// past that address. Example: a node at 0x1000 yields 0x1020.
    /// </summary>
    internal static unsafe std.ValueSlot* GetNodeStorage(std.NativeBlock8N002* self) {
        std.ValueSlot* result = (std.ValueSlot*)(*(long*)self + 32);
        return result;
    }

    /// <summary>
    /// Compares only the node addresses held in the two iterators and returns true when they
    /// differ. The result is always the negation of IsPointerEqual for the same inputs.
    /// </summary>
    internal static unsafe bool IsNotEqualPointer(std.ConstIteratorBase* self, std.ConstIteratorBase* _Right) {
        bool result = (*(long*)self == *(long*)_Right ? 1 : 0) == 0;
        return result;
    }

    /// <summary>
    /// Reinterprets the iterator as a NativeBlock8N120, which starts at the same address, and
    /// resets it through ResetFilterMapIteratorBase. It returns self so the call can be chained.
    /// </summary>
    internal static unsafe std.ConstIteratorBase* ResetIteratorHead(std.ConstIteratorBase* self) {
        ResetFilterMapIteratorBase((std.NativeBlock8N120*)self);
        std.ConstIteratorBase* result = self;
        return result;
    }

    /// <summary>
    /// Uses the same 32-byte offset as GetNodeStorage. If the stored word is zero, the result is
    /// the address 32 rather than null.
    /// </summary>
    internal static unsafe std.ValueSlot* GetValueStorage(std.ConstIteratorBase* self) {
        std.ValueSlot* result = (std.ValueSlot*)(*(long*)self + 32);
        return result;
    }

    /// <summary>
    /// Looks up _Keyval with FindInFilterMap and overwrites the iterator's first word with the node
    /// address that comes back. Keys are ordered by IsLessIterator.
    /// </summary>
    internal static unsafe std.NativeBlock8N002* AssignKeyFromPointer(std.NativeAdapterBase* self, std.NativeBlock8N002* iterator, AcDbObjectFilter** _Keyval) {
        *(long*)iterator = (long)FindInFilterMap(self, _Keyval);
        std.NativeBlock8N002* result = iterator;
        return result;
    }

    /// <summary>
    /// Copies the adapter's first word, which AssignTreeHeader fills from AllocateFilterMapHead,
    /// into the iterator. The iterator then points at the map's head node.
    /// </summary>
    internal static unsafe std.NativeBlock8N002* CopyPointerValue(std.NativeAdapterBase* self, std.NativeBlock8N002* iterator) {
        *(long*)iterator = *(long*)self;
        std.NativeBlock8N002* result = iterator;
        return result;
    }

    /// <summary>
    /// Passes the same address twice, once as a list view and once as an allocator view. Both views
    /// start at the adapter's first byte.
    /// </summary>
    internal static unsafe void ClearStorageState(std.NativeAdapterBase* self) {
        ReleaseFilterMapNodes((std.ListBase*)self, (std.AllocatorBase2*)self);
    }

    /// <summary>
    /// Turns the stored word back into a GCHandle and casts its Target to ObjectFilter. A null
    /// target yields null. A target of another type makes the cast throw InvalidCastException. A
    /// zero word, as left by FreeGcHandle, makes the conversion to GCHandle throw
    /// InvalidOperationException.
    /// </summary>
    [System.Security.SecuritySafeCritical]
    internal static unsafe Autodesk.Gis.Map.Filters.ObjectFilter GetObjectFilterFromHandle(GcHandleSlot* self) {
        IntPtr pointer = new System.IntPtr(*(long*)self);
        System.Runtime.InteropServices.GCHandle handle = (System.Runtime.InteropServices.GCHandle)pointer;
        Autodesk.Gis.Map.Filters.ObjectFilter result = (Autodesk.Gis.Map.Filters.ObjectFilter)handle.Target;
        return result;
    }

    /// <summary>
    /// Frees the handle and then zeroes the slot, so later reads see 0 rather than the value of a
    /// handle that has been freed. A second call would try to convert 0 and throw.
    /// </summary>
    [System.Security.SecurityCritical]
    [System.Diagnostics.DebuggerStepThrough]
    internal static unsafe void FreeGcHandle(GcHandleSlot* self) {
        IntPtr pointer = new System.IntPtr(*(long*)self);
        System.Runtime.InteropServices.GCHandle handle = (System.Runtime.InteropServices.GCHandle)pointer;
        handle.Free();
        *(long*)self = 0;
    }

    /// <summary>
    /// Allocates a normal GCHandle, which keeps t reachable until the handle is freed, and stores
    /// the handle's integer value in the slot's 8 bytes. A matching FreeGcHandle is needed,
    /// otherwise the filter is never released for collection.
    /// </summary>
    internal static unsafe GcHandleSlot* AllocateGcHandle(GcHandleSlot* self, Autodesk.Gis.Map.Filters.ObjectFilter t) {
        IntPtr pointer = (IntPtr)System.Runtime.InteropServices.GCHandle.Alloc((object)t);
        *(long*)self = (long)pointer.ToPointer();
        GcHandleSlot* result = self;
        return result;
    }

    /// <summary>
    /// Writes the node address into the iterator's only word. The list argument is not read.
    /// </summary>
    internal static unsafe std.NativeBlock8N002* SetNodePointer(std.NativeBlock8N002* self, std.NativeBlock48N032* node, std.ListBase* list) {
        *(long*)self = (long)node;
        std.NativeBlock8N002* result = self;
        return result;
    }

    /// <summary>
    /// Works the same way as SetNodePointer, but for the const iterator layout.
    /// </summary>
    internal static unsafe std.ConstIteratorBase* SetIteratorPointer(std.ConstIteratorBase* self, std.NativeBlock48N032* node, std.ListBase* list) {
        *(long*)self = (long)node;
        std.ConstIteratorBase* result = self;
        return result;
    }

    /// <summary>
    /// Returns the same pointer it was given. The value it points to is not copied.
    /// </summary>
    internal static unsafe std.ValueSlot* ReturnSameValue(std.ValueSlot* _Val) {
        std.ValueSlot* result = _Val;
        return result;
    }

    internal static unsafe std.ValueSlot* PassThroughValue(std.ValueSlot* _Val) {
        std.ValueSlot* result = _Val;
        return result;
    }

    /// <summary>
    /// Uses the same 32-byte offset from the stored node address as GetNodeStorage and
    /// GetValueStorage.
    /// </summary>
    internal static unsafe std.ValueSlot* GetNodeValueStorage(std.NativeBlock8N002* self) {
        std.ValueSlot* result = (std.ValueSlot*)(*(long*)self + 32);
        return result;
    }

    /// <summary>
    /// Two iterators are equal when they hold the same node address. Nothing they point at is
    /// compared.
    /// </summary>
    internal static unsafe bool IsPointerEqual(std.ConstIteratorBase* self, std.ConstIteratorBase* _Right) {
        bool result = *(long*)self == *(long*)_Right;
        return result;
    }

    internal static unsafe std.ValueSlot* GetHeadStorage(std.ConstIteratorBase* self) {
        std.ValueSlot* result = (std.ValueSlot*)(*(long*)self + 32);
        return result;
    }

    /// <summary>
    /// Sets the iterator to _Pnode. _Plist is not stored, so the iterator holds only the node
    /// address.
    /// </summary>
    internal static unsafe std.NativeBlock8N120* InitNodeIterator(std.NativeBlock8N120* self, std.NativeBlock48N032* _Pnode, std.ListBase* _Plist) {
        *(long*)self = (long)_Pnode;
        std.NativeBlock8N120* result = self;
        return result;
    }

    internal static unsafe void NoopDestroyNode(std.ListBase* self, std.NativeBlock48N032* _Ptr) {
    }

    /// <summary>
    /// The address is not adjusted, because the ListBase view and the adapter start at the same
    /// byte.
    /// </summary>
    internal static unsafe std.ListBase* CastToListBase(std.NativeAdapterBase* self) {
        std.ListBase* list = ((std.ListBase*)self);
        std.ListBase* result = list;
        return result;
    }

    internal static unsafe std.AllocatorBase2* CastToVectorBase(std.NativeAdapterBase* self) {
        std.AllocatorBase2* allocator = ((std.AllocatorBase2*)self);
        std.AllocatorBase2* result = allocator;
        return result;
    }

    /// <summary>
    /// Changes the target of the existing handle without allocating a new one, so the word in the
    /// slot stays the same. The slot must hold a live handle, such as one created by the
    /// parameterless AllocateGcHandle.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static unsafe GcHandleSlot* SetGcHandleTarget(GcHandleSlot* self, Autodesk.Gis.Map.Filters.ObjectFilter t) {
        IntPtr pointer = new System.IntPtr(*(long*)self);
        System.Runtime.InteropServices.GCHandle handle = (System.Runtime.InteropServices.GCHandle)pointer;
        handle.Target = (object)t;
        GcHandleSlot* result = self;
        return result;
    }

    /// <summary>
    /// Allocates a handle with a null target. Code that calls this must set the target with
    /// SetGcHandleTarget before GetObjectFilterFromHandle returns anything other than null.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecuritySafeCritical]
    internal static unsafe GcHandleSlot* AllocateGcHandle(GcHandleSlot* self) {
        IntPtr pointer = (IntPtr)System.Runtime.InteropServices.GCHandle.Alloc((object)null);
        *(long*)self = (long)pointer.ToPointer();
        GcHandleSlot* result = self;
        return result;
    }

    internal static unsafe std.AllocatorBase2* CastToAllocatorBase(std.StringBase* self) {
        std.AllocatorBase2* result = (std.AllocatorBase2*)self;
        return result;
    }

    /// <summary>
    /// Stores the head node returned by AllocateFilterMapHead into the adapter's first word.
    /// CopyPointerValue later reads that word as the map's head.
    /// </summary>
    internal static unsafe void AssignTreeHeader(std.NativeAdapterBase* self) {
        *(long*)self = (long)AllocateFilterMapHead((std.AllocatorBase2*)self);
    }

    /// <summary>
    /// Returns true when the two stored node addresses differ. This is the counterpart of
    /// IsEqualNode.
    /// </summary>
    internal static unsafe bool IsNotEqualNode(std.NativeBlock8N120* self, std.NativeBlock8N120* _Right) {
        bool result = (*(long*)self == *(long*)_Right ? 1 : 0) == 0;
        return result;
    }

    /// <summary>
    /// Compares the two node iterators by address alone.
    /// </summary>
    internal static unsafe bool IsEqualNode(std.NativeBlock8N120* self, std.NativeBlock8N120* _Right) {
        bool result = *(long*)self == *(long*)_Right;
        return result;
    }

    /// <summary>
    /// Stores the node address as the iterator's single word, the same way SetNodePointer does.
    /// </summary>
    internal static unsafe std.AssignIteratorBase* InitAssignIterator(std.AssignIteratorBase* self, std.NativeBlock48N032* node, std.ListBase* list) {
        *(long*)self = (long)node;
        std.AssignIteratorBase* result = self;
        return result;
    }

    /// <summary>
    /// Inserts _Val into the adapter's filter map through InsertIntoFilterMap. The insertion result
    /// is written into output, and output is returned.
    /// </summary>
    internal static unsafe std.NativeBlock01* ReadBufferedValue(std.NativeCallbackAdapter* self, std.NativeBlock01* output, std.ValueSlot* _Val) {
        InsertIntoFilterMap((std.NativeAdapterBase*)self, output, _Val);
        std.NativeBlock01* result = output;
        return result;
    }

    internal static unsafe std.ValueSlot* ReturnValueReference(std.ValueSlot* _Val) {
        std.ValueSlot* result = _Val;
        return result;
    }

    internal static unsafe std.ValueSlot* ReturnValueReferenceAlt(std.ValueSlot* _Val) {
        std.ValueSlot* result = _Val;
        return result;
    }

    internal static unsafe std.ListBase* ReturnListValue(std.ListBase* _Val) {
        std.ListBase* result = _Val;
        return result;
    }

    internal static unsafe std.NativeBlock8N120* ReturnIteratorCopy(std.NativeBlock8N120* _It) {
        std.NativeBlock8N120* result = _It;
        return result;
    }

    /// <summary>
    /// Deletes one 48-byte node. This matches AllocateNodeArray called with a count of 1 (48 × 1
    /// bytes), which always takes the plain new path.
    /// </summary>
    internal static unsafe void DeallocateNodeBuffer(std.AllocatorBase2* _Al, std.NativeBlock48N032* _Ptr) {
        void* pointer = ((void*)_Ptr);
        delete(pointer, (ulong)48);
    }

    /// <summary>
    /// Orders keys by the unsigned value of the stored filter pointer, so the map is sorted by
    /// address. Example: keys 0x10 and 0x20 give true for (0x10, 0x20) and false in reverse. Equal
    /// keys give false both ways.
    /// </summary>
    internal static unsafe bool IsLessIterator(std.VectorBase* self, AcDbObjectFilter** _Left, AcDbObjectFilter** _Right) {
        bool result = (ulong)(*(long*)_Left) < (ulong)(*(long*)_Right);
        return result;
    }

    internal static unsafe std.ListBase* CastToListBaseAlt(std.NativeAdapterBase* self) {
        std.ListBase* list = ((std.ListBase*)self);
        std.ListBase* result = list;
        return result;
    }

    /// <summary>
    /// Reinterprets the adapter at the same address as a VectorBase.
    /// </summary>
    internal static unsafe std.VectorBase* CastToNodeTypeBase(std.NativeAdapterBase* self) {
        std.VectorBase* vector = ((std.VectorBase*)self);
        std.VectorBase* result = vector;
        return result;
    }

    /// <summary>
    /// 384307168202282325 is the largest count for which count × 48 fits in an unsigned 64-bit
    /// value: 384307168202282325 × 48 = 18446744073709551600, which is at most
    /// 18446744073709551615. Any larger count goes to _Throw_bad_array_new_length before the
    /// multiplication.
    /// </summary>
    internal static unsafe std.NativeBlock48N032* AllocateNodeArray(std.AllocatorBase2* self, ulong _Count) {
        if (_Count > (ulong)384307168202282325) {
            _Throw_bad_array_new_length();
        }
        // Each node takes 48 bytes, which is also the size passed to delete in
        // DeallocateNodeBuffer.
        ulong size = _Count * (ulong)48;
        void* _Ptr;
        // A count of zero yields null without calling either allocator.
        if (size == (ulong)0) {
            _Ptr = null;
        } else if (size >= (ulong)4096) {
            _Ptr = _Allocate_manually_vector_aligned(size);
        } else {
            _Ptr = @new(size);
        }
        std.NativeBlock48N032* result = (std.NativeBlock48N032*)_Ptr;
        return result;
    }

    /// <summary>
    /// Reinterprets the VectorAllocBase at the same address. No offset is applied.
    /// </summary>
    internal static unsafe std.VectorBase* CastToNodeBase(std.VectorAllocBase* self) {
        std.VectorBase* vector = ((std.VectorBase*)self);
        std.VectorBase* result = vector;
        return result;
    }

    internal static unsafe AcDbObjectFilter** ReturnArgPointer(AcDbObjectFilter** _Arg) {
        AcDbObjectFilter** result = _Arg;
        return result;
    }

    internal static unsafe GcHandleSlot** ReturnArgHandle(GcHandleSlot** _Arg) {
        GcHandleSlot** result = _Arg;
        return result;
    }

    internal static unsafe std.ValueSlot* ReturnArgValue(std.ValueSlot* _Arg) {
        std.ValueSlot* result = _Arg;
        return result;
    }

    /// <summary>
    /// Reads the start of a value slot as the filter pointer key. This relies on the key being the
    /// first field of the value.
    /// </summary>
    internal static unsafe AcDbObjectFilter** CastValueToPointerArray(std.ValueSlot* _Val) {
        AcDbObjectFilter** result = (AcDbObjectFilter**)_Val;
        return result;
    }

    /// <summary>
    /// Writes the new pointer into _Val and returns the old one. _New_val is left unchanged.
    /// Example: with *_Val = A and *_New_val = B, the result is A and afterwards *_Val = B.
    /// </summary>
    internal static unsafe std.NativeBlock48N032* SwapPointers(std.NativeBlock48N032** _Val, std.NativeBlock48N032** _New_val) {
        long previous = *(long*)_Val;
        *(long*)_Val = *(long*)_New_val;
        std.NativeBlock48N032* result = (std.NativeBlock48N032*)previous;
        return result;
    }

    /// <summary>
    /// Frees a single 48-byte node, exactly as DeallocateNodeBuffer does.
    /// </summary>
    internal static unsafe void DeallocateNodeBufferAlt(std.AllocatorBase2* _Al, std.NativeBlock48N032* _Ptr) {
        void* pointer = ((void*)_Ptr);
        delete(pointer, (ulong)48);
    }

    internal static unsafe void NoopRangeRelease(std.NativeBlock8N120* _First, std.NativeBlock8N120* _Last) {
    }

    internal static unsafe std.VectorBase* ReturnArgIterator(std.VectorBase* _Arg) {
        std.VectorBase* result = _Arg;
        return result;
    }

    /// <summary>
    /// Overwrites *_Obj with *source as a raw 8-byte word.
    /// </summary>
    internal static unsafe void AssignIteratorSource(std.NativeBlock48N032** _Obj, std.NativeBlock48N032** source) {
        *(long*)_Obj = *(long*)source;
    }

    internal static unsafe void NoopReleaseNode(std.AllocatorBase2* allocator, std.ValueSlot* _Ptr) {
    }

    internal static unsafe std.ListBase* ReturnValueList(std.ListBase* _Val) {
        std.ListBase* result = _Val;
        return result;
    }

    internal static unsafe std.AllocatorBase2* ReturnAllocatorPointer(std.AllocatorBase2* self) {
        std.AllocatorBase2* result = self;
        return result;
    }

    internal static unsafe std.NativeBlock48N032** ReturnArgPointerPtr(std.NativeBlock48N032** _Arg) {
        std.NativeBlock48N032** result = _Arg;
        return result;
    }

    internal static unsafe void NoopDestroyPointer(std.NativeBlock48N032** _Obj) {
    }

    internal static unsafe std.NativeBlock48N032** ReturnValuePointer(std.NativeBlock48N032** _Val) {
        std.NativeBlock48N032** result = _Val;
        return result;
    }

    internal static unsafe std.NativeBlock48N032** ReturnArgPointerAlt(std.NativeBlock48N032** _Arg) {
        std.NativeBlock48N032** result = _Arg;
        return result;
    }

    /// <summary>
    /// This goes through the same ring-storage release, ReleaseRingStorage, that ReleaseTreeBase uses.
    /// </summary>
    internal static unsafe void ReleaseRingBase(std.NativeBlock16N062* self) {
        ReleaseRingStorage((std.RingStorage*)self);
    }

    /// <summary>
    /// Reinterprets the value slot as the filter key, the same way CastValueToPointerArray does.
    /// </summary>
    internal static unsafe AcDbObjectFilter** CastValueToPointerArrayAlt(std.ValueSlot* _Val) {
        AcDbObjectFilter** result = (AcDbObjectFilter**)_Val;
        return result;
    }

    /// <summary>
    /// Reinterprets its argument as RingStorage at the same address, the same way ReleaseRingBase
    /// does.
    /// </summary>
    internal static unsafe void ReleaseTreeBase(std.NativeBlock16N091* self) {
        ReleaseRingStorage((std.RingStorage*)self);
    }

    /// <summary>
    /// Returns the same limit that AllocateNodeArray enforces. The adapter argument is not read.
    /// </summary>
    internal static unsafe ulong GetMaxNodeCount(std.NativeAdapterBase* self) {
        ulong result = 384307168202282325;
        return result;
    }

    internal static unsafe std.AllocatorBase2* CastToStringBase(std.NativeAdapterBase* self) {
        std.AllocatorBase2* allocator = ((std.AllocatorBase2*)self);
        std.AllocatorBase2* result = allocator;
        return result;
    }

    /// <summary>
    /// Returns the same 48-byte-node limit that GetMaxNodeCount returns.
    /// </summary>
    internal static unsafe ulong GetMaxCapacity(std.AllocatorBase2* allocator) {
        ulong result = 384307168202282325;
        return result;
    }

    internal static unsafe std.AllocatorBase2* CastToVectorAllocBase(std.StringBase* self) {
        std.AllocatorBase2* result = (std.AllocatorBase2*)self;
        return result;
    }

    internal static unsafe std.NativeBlock8N002* ReturnArgIteratorAlt(std.NativeBlock8N002* _Arg) {
        std.NativeBlock8N002* result = _Arg;
        return result;
    }

    /// <summary>
    /// Works like SwapPointers: it returns the previous pointer and stores the new one, which here
    /// is read through a void** source.
    /// </summary>
    internal static unsafe std.NativeBlock48N032* SwapPointerValues(std.NativeBlock48N032** _Val, void** _New_val) {
        long previous = *(long*)_Val;
        *(long*)_Val = *(long*)_New_val;
        std.NativeBlock48N032* result = (std.NativeBlock48N032*)previous;
        return result;
    }

    /// <summary>
    /// Copies one pointer-sized word from source into _Obj.
    /// </summary>
    internal static unsafe void AssignIteratorValue(std.NativeBlock48N032** _Obj, std.NativeBlock48N032** source) {
        *(long*)_Obj = *(long*)source;
    }

    internal static unsafe std.NativeBlock48N032** ReturnArgPointerAlt2(std.NativeBlock48N032** _Arg) {
        std.NativeBlock48N032** result = _Arg;
        return result;
    }

    /// <summary>
    /// nBufLen and nCount are element counts, and each id is 8 bytes. Example: nBufLen 4 and nCount
    /// 3 give a 32-byte capacity and a 24-byte copy. A zero or negative count skips the copy after
    /// the region check has run.
    /// </summary>
    internal static unsafe void CopyObjectIds(AcDbObjectId* pDest, int nBufLen, AcDbObjectId* pSource, int nCount) {
        CopyObjectIdRegionChecked(false, pDest, nBufLen, pSource, nCount);
        if (nCount > 0) {
            CheckedMemcpyObjectIds((void*)pDest, (ulong)nBufLen * 8UL, (void*)pSource, (ulong)nCount * 8UL);
        }
    }

    /// <summary>
    /// True only when every bit of mask is also set in value. Example: value 0b1011 with mask
    /// 0b0011 gives true, and with mask 0b0100 gives false. A mask of 0 always gives true.
    /// </summary>
    internal static bool HasAllFlags(int value, int mask) {
        bool result = (value & mask) == mask;
        return result;
    }

    /// <summary>
    /// Same checks and results as SafeCopyBytes2.
    /// </summary>
    internal static unsafe int SafeCopyBytesB(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize) {
        if (_SourceSize == (ulong)0) {
            return 0;
        }
        if (_Destination == null) {
            _errno()[0] = 22;
            _invalid_parameter_noinfo();
            int result = 22;
            return result;
        }
        if (_Source == null) {
            _errno()[0] = 22;
            _invalid_parameter_noinfo();
            int result = 22;
            return result;
        }
        if (_DestinationSize < _SourceSize) {
            _errno()[0] = 34;
            _invalid_parameter_noinfo();
            int result = 34;
            return result;
        }
        memmove(_Destination, _Source, _SourceSize);
        return 0;
    }

    /// <summary>
    /// Stores the stub pointer as the id's 8-byte value and returns the id so the call can be
    /// chained.
    /// </summary>
    internal static unsafe AcDbObjectId* SetObjectIdStub(AcDbObjectId* self, AcDbStub* stub) {
        *(long*)self = (long)stub;
        AcDbObjectId* result = self;
        return result;
    }

    /// <summary>
    /// Same checks and results as SafeCopyBytes2.
    /// </summary>
    internal static unsafe int SafeCopyBytesC(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize) {
        if (_SourceSize == (ulong)0) {
            return 0;
        }
        if (_Destination == null) {
            _errno()[0] = 22;
            _invalid_parameter_noinfo();
            int result = 22;
            return result;
        }
        if (_Source == null) {
            _errno()[0] = 22;
            _invalid_parameter_noinfo();
            int result = 22;
            return result;
        }
        if (_DestinationSize < _SourceSize) {
            _errno()[0] = 34;
            _invalid_parameter_noinfo();
            int result = 34;
            return result;
        }
        memmove(_Destination, _Source, _SourceSize);
        return 0;
    }

    /// <summary>
    /// The array's first word holds its data pointer, and each entry is 8 bytes. Example: data at
    /// 0x2000 with index 3 gives 0x2018. The index is not checked here, so the caller must keep it
    /// within the array.
    /// </summary>
    internal static unsafe AcMapTopoElement** GetTopoElementSlot(NativeElementArrayEdit* self, int index) {
        return (AcMapTopoElement**)(index * 8L + *(long*)self);
    }

    /// <summary>
    /// Passes the write to TopoElementArraySetAt and returns whatever that call returns.
    /// </summary>
    internal static unsafe NativeElementArrayEdit* SetTopoElementAt(NativeElementArrayEdit* self, int index, AcMapTopoElement** value) {
        NativeElementArrayEdit* result = TopoElementArraySetAt(self, index, value);
        return result;
    }

    /// <summary>
    /// Removes only the first match found at or after start. Any later duplicates stay in the
    /// array. Returns false and leaves the array unchanged when FindFrom gives -1.
    /// </summary>
    internal static unsafe bool RemoveTopoElementFirst(NativeElementArrayEdit* self, AcMapTopoElement** value, int start) {
        int foundIndex = TopoElementArrayFindFrom(self, value, start);
        bool result;
        if (foundIndex == -1) {
            result = false;
        } else {
            TopoElementArrayRemoveAt(self, foundIndex);
            result = true;
        }
        return result;
    }

    /// <summary>
    /// Searches from start only, so a match before start is not counted.
    /// </summary>
    internal static unsafe bool ContainsTopoElement(NativeElementArrayEdit* self, AcMapTopoElement** value, int start) {
        bool result = TopoElementArrayFindFrom(self, value, start) != -1;
        return result;
    }

    /// <summary>
    /// Writes *foundAt only on success. On failure the caller's variable keeps its previous value.
    /// </summary>
    internal static unsafe bool TryFindTopoElement(NativeElementArrayEdit* self, AcMapTopoElement** value, int* foundAt, int start) {
        int foundIndex = TopoElementArrayFindFrom(self, value, start);
        bool result;
        if (foundIndex == -1) {
            result = false;
        } else {
            *foundAt = foundIndex;
            result = true;
        }
        return result;
    }

    /// <summary>
    /// Follows the same data-pointer-plus-8×index rule as GetTopoElementSlot.
    /// </summary>
    internal static unsafe AcMapTopoHalfEdge** GetHalfEdgeSlot(NativeHalfEdgeArrayEdit* self, int index) {
        return (AcMapTopoHalfEdge**)(index * 8L + *(long*)self);
    }

    internal static unsafe NativeHalfEdgeArrayEdit* SetHalfEdgeAt(NativeHalfEdgeArrayEdit* self, int index, AcMapTopoHalfEdge** value) {
        NativeHalfEdgeArrayEdit* result = HalfEdgeArraySetAt(self, index, value);
        return result;
    }

    /// <summary>
    /// Removes the first matching half-edge at or after start. Returns false when
    /// HalfEdgeArrayFindFrom gives -1.
    /// </summary>
    internal static unsafe bool RemoveHalfEdgeFirst(NativeHalfEdgeArrayEdit* self, AcMapTopoHalfEdge** value, int start) {
        int foundIndex = HalfEdgeArrayFindFrom(self, value, start);
        bool result;
        if (foundIndex == -1) {
            result = false;
        } else {
            HalfEdgeArrayRemoveAt(self, foundIndex);
            result = true;
        }
        return result;
    }

    internal static unsafe bool ContainsHalfEdge(NativeHalfEdgeArrayEdit* self, AcMapTopoHalfEdge** value, int start) {
        bool result = HalfEdgeArrayFindFrom(self, value, start) != -1;
        return result;
    }

    /// <summary>
    /// Sets *foundAt only when a half-edge is found.
    /// </summary>
    internal static unsafe bool TryFindHalfEdge(NativeHalfEdgeArrayEdit* self, AcMapTopoHalfEdge** value, int* foundAt, int start) {
        int foundIndex = HalfEdgeArrayFindFrom(self, value, start);
        bool result;
        if (foundIndex == -1) {
            result = false;
        } else {
            *foundAt = foundIndex;
            result = true;
        }
        return result;
    }

    /// <summary>
    /// Gives the address of the full-edge slot: the array's data pointer plus index × 8.
    /// </summary>
    internal static unsafe AcMapTopoFullEdge** GetFullEdgeSlot(NativeFullEdgeArrayEdit* self, int index) {
        return (AcMapTopoFullEdge**)(index * 8L + *(long*)self);
    }

    internal static unsafe NativeFullEdgeArrayEdit* SetFullEdgeAt(NativeFullEdgeArrayEdit* self, int index, AcMapTopoFullEdge** value) {
        NativeFullEdgeArrayEdit* result = FullEdgeArraySetAt(self, index, value);
        return result;
    }

    /// <summary>
    /// Removes one full edge, the first match at or after start.
    /// </summary>
    internal static unsafe bool RemoveFullEdgeFirst(NativeFullEdgeArrayEdit* self, AcMapTopoFullEdge** value, int start) {
        int foundIndex = FullEdgeArrayFindFrom(self, value, start);
        bool result;
        if (foundIndex == -1) {
            result = false;
        } else {
            FullEdgeArrayRemoveAt(self, foundIndex);
            result = true;
        }
        return result;
    }

    internal static unsafe bool ContainsFullEdge(NativeFullEdgeArrayEdit* self, AcMapTopoFullEdge** value, int start) {
        bool result = FullEdgeArrayFindFrom(self, value, start) != -1;
        return result;
    }

    /// <summary>
    /// Leaves *foundAt untouched when the full edge is not found.
    /// </summary>
    internal static unsafe bool TryFindFullEdge(NativeFullEdgeArrayEdit* self, AcMapTopoFullEdge** value, int* foundAt, int start) {
        int foundIndex = FullEdgeArrayFindFrom(self, value, start);
        bool result;
        if (foundIndex == -1) {
            result = false;
        } else {
            *foundAt = foundIndex;
            result = true;
        }
        return result;
    }

    /// <summary>
    /// Gives the polygon slot address: the data pointer plus index × 8.
    /// </summary>
    internal static unsafe AcMapTopoPolygon** GetPolygonSlot(NativePolygonArrayEdit* self, int index) {
        return (AcMapTopoPolygon**)(index * 8L + *(long*)self);
    }

    internal static unsafe NativePolygonArrayEdit* SetPolygonAt(NativePolygonArrayEdit* self, int index, AcMapTopoPolygon** value) {
        NativePolygonArrayEdit* result = PolygonArraySetAt(self, index, value);
        return result;
    }

    /// <summary>
    /// Removes the first matching polygon at or after start and reports whether one was removed.
    /// </summary>
    internal static unsafe bool RemovePolygonFirst(NativePolygonArrayEdit* self, AcMapTopoPolygon** value, int start) {
        int foundIndex = PolygonArrayFindFrom(self, value, start);
        bool result;
        if (foundIndex == -1) {
            result = false;
        } else {
            PolygonArrayRemoveAt(self, foundIndex);
            result = true;
        }
        return result;
    }

    internal static unsafe bool ContainsPolygon(NativePolygonArrayEdit* self, AcMapTopoPolygon** value, int start) {
        bool result = PolygonArrayFindFrom(self, value, start) != -1;
        return result;
    }

    internal static unsafe bool TryFindPolygon(NativePolygonArrayEdit* self, AcMapTopoPolygon** value, int* foundAt, int start) {
        int foundIndex = PolygonArrayFindFrom(self, value, start);
        bool result;
        if (foundIndex == -1) {
            result = false;
        } else {
            *foundAt = foundIndex;
            result = true;
        }
        return result;
    }

    /// <summary>
    /// Gives the node slot address using the same 8-byte stride as the other arrays.
    /// </summary>
    internal static unsafe AcMapTopoNode** GetNodeSlot(NativeNodeArrayEdit* self, int index) {
        return (AcMapTopoNode**)(index * 8L + *(long*)self);
    }

    internal static unsafe NativeNodeArrayEdit* SetNodeAt(NativeNodeArrayEdit* self, int index, AcMapTopoNode** value) {
        NativeNodeArrayEdit* result = NodeArraySetAt(self, index, value);
        return result;
    }

    /// <summary>
    /// Removes the first matching node at or after start. Later duplicates remain.
    /// </summary>
    internal static unsafe bool RemoveNodeFirst(NativeNodeArrayEdit* self, AcMapTopoNode** value, int start) {
        int foundIndex = NodeArrayFindFrom(self, value, start);
        bool result;
        if (foundIndex == -1) {
            result = false;
        } else {
            NodeArrayRemoveAt(self, foundIndex);
            result = true;
        }
        return result;
    }

    internal static unsafe bool ContainsNode(NativeNodeArrayEdit* self, AcMapTopoNode** value, int start) {
        bool result = NodeArrayFindFrom(self, value, start) != -1;
        return result;
    }

    internal static unsafe bool TryFindNode(NativeNodeArrayEdit* self, AcMapTopoNode** value, int* foundAt, int start) {
        int foundIndex = NodeArrayFindFrom(self, value, start);
        bool result;
        if (foundIndex == -1) {
            result = false;
        } else {
            *foundAt = foundIndex;
            result = true;
        }
        return result;
    }

    /// <summary>
    /// Gives the ring slot address: the data pointer plus index × 8.
    /// </summary>
    internal static unsafe AcMapTopoRing** GetRingSlot(NativeRingArrayEdit* self, int index) {
        return (AcMapTopoRing**)(index * 8L + *(long*)self);
    }

    internal static unsafe NativeRingArrayEdit* SetRingAt(NativeRingArrayEdit* self, int index, AcMapTopoRing** value) {
        NativeRingArrayEdit* result = RingArraySetAt(self, index, value);
        return result;
    }

    /// <summary>
    /// Removes the first matching ring at or after start. Returns false when none is found.
    /// </summary>
    internal static unsafe bool RemoveRingFirst(NativeRingArrayEdit* self, AcMapTopoRing** value, int start) {
        int foundIndex = RingArrayFindFrom(self, value, start);
        bool result;
        if (foundIndex == -1) {
            result = false;
        } else {
            RingArrayRemoveAt(self, foundIndex);
            result = true;
        }
        return result;
    }

    internal static unsafe bool ContainsRing(NativeRingArrayEdit* self, AcMapTopoRing** value, int start) {
        bool result = RingArrayFindFrom(self, value, start) != -1;
        return result;
    }

    /// <summary>
    /// Writes the found ring index into *foundAt only on success.
    /// </summary>
    internal static unsafe bool TryFindRing(NativeRingArrayEdit* self, AcMapTopoRing** value, int* foundAt, int start) {
        int foundIndex = RingArrayFindFrom(self, value, start);
        bool result;
        if (foundIndex == -1) {
            result = false;
        } else {
            *foundAt = foundIndex;
            result = true;
        }
        return result;
    }

    /// <summary>
    /// Lengths are converted from pointer counts to bytes at 8 bytes each. Example: nBufLen 10 and
    /// nCount 4 give an 80-byte capacity and a 32-byte copy. When bSameBuffer is true, the memmove
    /// path in SafeCopyBytesD is used so overlapping ranges copy correctly.
    /// </summary>
    internal static unsafe void CopyRingRange(AcMapTopoRing** pDest, int nBufLen, AcMapTopoRing** pSource, int nCount, bool bSameBuffer) {
        PrepareRingCopy(bSameBuffer, pDest, nBufLen, pSource, nCount);
        // A zero or negative nCount copies nothing.
        if (nCount > 0) {
            if (bSameBuffer) {
                SafeCopyBytesD((void*)pDest, (ulong)nBufLen * 8UL, (void*)pSource, (ulong)nCount * 8UL);
            } else {
                // memcpy_s is used for separate buffers, where overlap is not expected.
                memcpy_s((void*)pDest, (ulong)nBufLen * 8UL, (void*)pSource, (ulong)nCount * 8UL);
            }
        }
    }

    /// <summary>
    /// This uses the same scheme as CopyRingRange: same-buffer copies use the memmove path, others
    /// memcpy_s, with 8 bytes per entry.
    /// </summary>
    internal static unsafe void CopyNodeRange(AcMapTopoNode** pDest, int nBufLen, AcMapTopoNode** pSource, int nCount, bool bSameBuffer) {
        PrepareNodeCopy(bSameBuffer, pDest, nBufLen, pSource, nCount);
        if (nCount > 0) {
            if (bSameBuffer) {
                SafeCopyBytesD((void*)pDest, (ulong)nBufLen * 8UL, (void*)pSource, (ulong)nCount * 8UL);
            } else {
                memcpy_s((void*)pDest, (ulong)nBufLen * 8UL, (void*)pSource, (ulong)nCount * 8UL);
            }
        }
    }

    /// <summary>
    /// Uses the same byte sizing and the same choice between memmove and memcpy_s as CopyRingRange.
    /// </summary>
    internal static unsafe void CopyPolygonRange(AcMapTopoPolygon** pDest, int nBufLen, AcMapTopoPolygon** pSource, int nCount, bool bSameBuffer) {
        PreparePolygonCopy(bSameBuffer, pDest, nBufLen, pSource, nCount);
        if (nCount > 0) {
            if (bSameBuffer) {
                SafeCopyBytesD((void*)pDest, (ulong)nBufLen * 8UL, (void*)pSource, (ulong)nCount * 8UL);
            } else {
                memcpy_s((void*)pDest, (ulong)nBufLen * 8UL, (void*)pSource, (ulong)nCount * 8UL);
            }
        }
    }

    /// <summary>
    /// Same copy rules as CopyRingRange, applied to full-edge pointers.
    /// </summary>
    internal static unsafe void CopyFullEdgeRange(AcMapTopoFullEdge** pDest, int nBufLen, AcMapTopoFullEdge** pSource, int nCount, bool bSameBuffer) {
        PrepareFullEdgeCopy(bSameBuffer, pDest, nBufLen, pSource, nCount);
        if (nCount > 0) {
            if (bSameBuffer) {
                SafeCopyBytesD((void*)pDest, (ulong)nBufLen * 8UL, (void*)pSource, (ulong)nCount * 8UL);
            } else {
                memcpy_s((void*)pDest, (ulong)nBufLen * 8UL, (void*)pSource, (ulong)nCount * 8UL);
            }
        }
    }

    /// <summary>
    /// Same copy rules as CopyRingRange, applied to half-edge pointers.
    /// </summary>
    internal static unsafe void CopyHalfEdgeRange(AcMapTopoHalfEdge** pDest, int nBufLen, AcMapTopoHalfEdge** pSource, int nCount, bool bSameBuffer) {
        PrepareHalfEdgeCopy(bSameBuffer, pDest, nBufLen, pSource, nCount);
        if (nCount > 0) {
            if (bSameBuffer) {
                SafeCopyBytesD((void*)pDest, (ulong)nBufLen * 8UL, (void*)pSource, (ulong)nCount * 8UL);
            } else {
                memcpy_s((void*)pDest, (ulong)nBufLen * 8UL, (void*)pSource, (ulong)nCount * 8UL);
            }
        }
    }

    /// <summary>
    /// Same copy rules as CopyRingRange, applied to element pointers.
    /// </summary>
    internal static unsafe void CopyElementRange(AcMapTopoElement** pDest, int nBufLen, AcMapTopoElement** pSource, int nCount, bool bSameBuffer) {
        PrepareElementCopy(bSameBuffer, pDest, nBufLen, pSource, nCount);
        if (nCount > 0) {
            if (bSameBuffer) {
                SafeCopyBytesD((void*)pDest, (ulong)nBufLen * 8UL, (void*)pSource, (ulong)nCount * 8UL);
            } else {
                memcpy_s((void*)pDest, (ulong)nBufLen * 8UL, (void*)pSource, (ulong)nCount * 8UL);
            }
        }
    }

    internal static unsafe void PrepareRingCopy(bool bSameBuffer, AcMapTopoRing** pDest, int nBufLen, AcMapTopoRing** pSource, int nCount) {
    }

    internal static unsafe void PrepareNodeCopy(bool bSameBuffer, AcMapTopoNode** pDest, int nBufLen, AcMapTopoNode** pSource, int nCount) {
    }

    internal static unsafe void PreparePolygonCopy(bool bSameBuffer, AcMapTopoPolygon** pDest, int nBufLen, AcMapTopoPolygon** pSource, int nCount) {
    }

    internal static unsafe void PrepareFullEdgeCopy(bool bSameBuffer, AcMapTopoFullEdge** pDest, int nBufLen, AcMapTopoFullEdge** pSource, int nCount) {
    }

    internal static unsafe void PrepareHalfEdgeCopy(bool bSameBuffer, AcMapTopoHalfEdge** pDest, int nBufLen, AcMapTopoHalfEdge** pSource, int nCount) {
    }

    internal static unsafe void PrepareElementCopy(bool bSameBuffer, AcMapTopoElement** pDest, int nBufLen, AcMapTopoElement** pSource, int nCount) {
    }

    internal static unsafe AcMapTopoElement** ReturnElementArg(AcMapTopoElement** _Arg) {
        AcMapTopoElement** result = _Arg;
        return result;
    }

    internal static unsafe AcMapTopoHalfEdge** ReturnHalfEdgeArg(AcMapTopoHalfEdge** _Arg) {
        AcMapTopoHalfEdge** result = _Arg;
        return result;
    }

    internal static unsafe AcMapTopoFullEdge** ReturnFullEdgeArg(AcMapTopoFullEdge** _Arg) {
        AcMapTopoFullEdge** result = _Arg;
        return result;
    }

    internal static unsafe AcMapTopoPolygon** ReturnPolygonArg(AcMapTopoPolygon** _Arg) {
        AcMapTopoPolygon** result = _Arg;
        return result;
    }

    internal static unsafe AcMapTopoNode** ReturnNodeArg(AcMapTopoNode** _Arg) {
        AcMapTopoNode** result = _Arg;
        return result;
    }

    internal static unsafe AcMapTopoRing** ReturnRingArg(AcMapTopoRing** _Arg) {
        AcMapTopoRing** result = _Arg;
        return result;
    }

    /// <summary>
    /// Same checks and results as SafeCopyBytes2. The same-buffer paths of the Copy*Range methods
    /// rely on it.
    /// </summary>
    internal static unsafe int SafeCopyBytesD(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize) {
        if (_SourceSize == (ulong)0) {
            return 0;
        }
        if (_Destination == null) {
            _errno()[0] = 22;
            _invalid_parameter_noinfo();
            int result = 22;
            return result;
        }
        if (_Source == null) {
            _errno()[0] = 22;
            _invalid_parameter_noinfo();
            int result = 22;
            return result;
        }
        if (_DestinationSize < _SourceSize) {
            _errno()[0] = 34;
            _invalid_parameter_noinfo();
            int result = 34;
            return result;
        }
        memmove(_Destination, _Source, _SourceSize);
        return 0;
    }

    /// <summary>
    /// Same checks and results as SafeCopyBytes2.
    /// </summary>
    internal static unsafe int SafeCopyBytesE(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize) {
        if (_SourceSize == (ulong)0) {
            return 0;
        }
        if (_Destination == null) {
            _errno()[0] = 22;
            _invalid_parameter_noinfo();
            int result = 22;
            return result;
        }
        if (_Source == null) {
            _errno()[0] = 22;
            _invalid_parameter_noinfo();
            int result = 22;
            return result;
        }
        if (_DestinationSize < _SourceSize) {
            _errno()[0] = 34;
            _invalid_parameter_noinfo();
            int result = 34;
            return result;
        }
        memmove(_Destination, _Source, _SourceSize);
        return 0;
    }

    /// <summary>
    /// Same checks and results as SafeCopyBytes2.
    /// </summary>
    internal static unsafe int SafeCopyBytesF(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize) {
        if (_SourceSize == (ulong)0) {
            return 0;
        }
        if (_Destination == null) {
            _errno()[0] = 22;
            _invalid_parameter_noinfo();
            int result = 22;
            return result;
        }
        if (_Source == null) {
            _errno()[0] = 22;
            _invalid_parameter_noinfo();
            int result = 22;
            return result;
        }
        if (_DestinationSize < _SourceSize) {
            _errno()[0] = 34;
            _invalid_parameter_noinfo();
            int result = 34;
            return result;
        }
        memmove(_Destination, _Source, _SourceSize);
        return 0;
    }

    /// <summary>
    /// Same checks and results as SafeCopyBytes2.
    /// </summary>
    internal static unsafe int SafeCopyBytesG(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize) {
        if (_SourceSize == (ulong)0) {
            return 0;
        }
        if (_Destination == null) {
            _errno()[0] = 22;
            _invalid_parameter_noinfo();
            int result = 22;
            return result;
        }
        if (_Source == null) {
            _errno()[0] = 22;
            _invalid_parameter_noinfo();
            int result = 22;
            return result;
        }
        if (_DestinationSize < _SourceSize) {
            _errno()[0] = 34;
            _invalid_parameter_noinfo();
            int result = 34;
            return result;
        }
        memmove(_Destination, _Source, _SourceSize);
        return 0;
    }

    /// <summary>
    /// Destroys the polygon store's root node first and then, if bit 0 of flags is set, deletes the
    /// 16-byte storage object. Each of the four Release*Base methods pairs one storage type with
    /// one DestroyRootNode variant, A through D.
    /// </summary>
    internal static unsafe void* ReleaseQtBase(NativePolygonStorage* self, uint flags) {
        DestroyRootNodeD((std.NativePolygonStore*)self);
        if ((flags & 1) != 0) {
            delete((void*)self, (ulong)16);
        }
        void* result = (void*)self;
        return result;
    }

    /// <summary>
    /// Follows the same release order as ReleaseQtBase, but calls DestroyRootNodeC for full-edge
    /// storage.
    /// </summary>
    internal static unsafe void* ReleaseQuBase(NativeFullEdgeStorage* self, uint flags) {
        DestroyRootNodeC((std.NativeFullEdgeStore*)self);
        if ((flags & 1) != 0) {
            delete((void*)self, (ulong)16);
        }
        void* result = (void*)self;
        return result;
    }

    /// <summary>
    /// Follows the same release order, calling DestroyRootNodeB for half-edge storage.
    /// </summary>
    internal static unsafe void* ReleaseQvBase(NativeHalfEdgeStorage* self, uint flags) {
        DestroyRootNodeB((std.NativeHalfEdgeStore*)self);
        if ((flags & 1) != 0) {
            delete((void*)self, (ulong)16);
        }
        void* result = (void*)self;
        return result;
    }

    /// <summary>
    /// Follows the same release order, calling DestroyRootNodeA for node storage.
    /// </summary>
    internal static unsafe void* ReleaseQwBase(NativeNodeStorage* self, uint flags) {
        DestroyRootNodeA((std.NativeNodeStore*)self);
        if ((flags & 1) != 0) {
            delete((void*)self, (ulong)16);
        }
        void* result = (void*)self;
        return result;
    }

    /// <summary>
    /// Destroys only the root node. The 16-byte storage object is never deleted here, which matches
    /// ReleaseQtBase with bit 0 clear.
    /// </summary>
    internal static unsafe void DisposeQt(NativePolygonStorage* self) {
        DestroyRootNodeD((std.NativePolygonStore*)self);
    }

    /// <summary>
    /// Releases only the contents of the full-edge storage. The storage object itself stays
    /// allocated.
    /// </summary>
    internal static unsafe void DisposeQu(NativeFullEdgeStorage* self) {
        DestroyRootNodeC((std.NativeFullEdgeStore*)self);
    }

    /// <summary>
    /// Releases only the contents of the half-edge storage, leaving its 16-byte block in place.
    /// </summary>
    internal static unsafe void DisposeQv(NativeHalfEdgeStorage* self) {
        DestroyRootNodeB((std.NativeHalfEdgeStore*)self);
    }
}
