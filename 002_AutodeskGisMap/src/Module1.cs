/*
 * Static helpers that let managed code work with native memory: native arrays, a keyed map,
 * strings, VARIANTs and a GCHandle to a ClassificationManager. Many of the wrapper structs keep a
 * single 8-byte value at their start, such as a pointer, a GCHandle, an object id or a buffer
 * address, and the methods read and write it through *(long*) casts. Element-address methods add
 * index times the element size to a stored base. The Move* methods scale counts the same way
 * before a checked copy, and the allocation helpers branch on zero and on a 4096-byte threshold.
 * Some values need a set order of calls: AllocGcHandle or AssignGcHandle before
 * GetClassificationManager with FreeGcHandle last, and AllocateStringToCif before GetCifPointer
 * and FreeStringToCif.
 */
using System;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;

using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.Gis.Map.Classification;

internal partial class Module1
{
	/// <summary>
	/// Copies nCount 8-byte AcMapValue pointers into a destination that holds nBufLen slots, so
	/// both counts are multiplied by 8: nBufLen 10 and nCount 4 give an 80-byte capacity and 32
	/// bytes to copy. A count of zero or less copies nothing. When bSameBuffer is true, the
	/// memmove-based CopyMemoryChecked handles ranges that may overlap; otherwise
	/// CheckedMemcpyValueArrays is used. The copy's status code is not passed back, so a failed
	/// check shows only through errno and the invalid-parameter handler.
	/// </summary>
	internal static unsafe void MoveAcMapValues(AcMapValue** pDest, int nBufLen, AcMapValue** pSource, int nCount, [MarshalAs(UnmanagedType.U1)] bool bSameBuffer)
	{
		PrepareAcMapValueMove(bSameBuffer, pDest, nBufLen, pSource, nCount);
		if (nCount > 0)
		{
			if (bSameBuffer)
			{
				CopyMemoryChecked((void*)pDest, (ulong)nBufLen * 8uL, (void*)pSource, (ulong)nCount * 8uL);
			}
			else
			{
				CheckedMemcpyValueArrays((void*)pDest, (ulong)nBufLen * 8uL, (void*)pSource, (ulong)nCount * 8uL);
			}
		}
	}

	internal static unsafe void PrepareAcMapValueMove([MarshalAs(UnmanagedType.U1)] bool bSameBuffer, AcMapValue** pDest, int nBufLen, AcMapValue** pSource, int nCount)
	{
	}

	internal static unsafe std.Allocator* AsAllocatorPtr(std.Allocator* _Arg)
	{
		return _Arg;
	}

	internal static unsafe std.Allocator* FirstAllocatorPtr(std.Allocator* self, std.Allocator* _Al)
	{
		return self;
	}

	internal static unsafe std._Fake_proxy_ptr_impl* ReturnProxyPtrImpl(std._Fake_proxy_ptr_impl* self, std._Fake_allocator* allocator, std._Container_base0* container)
	{
		return self;
	}

	internal static unsafe void ReleaseProxyPtrImpl(std._Fake_proxy_ptr_impl* self)
	{
	}

	/// <summary>
	/// The largest ulong value, 2^64 - 1, with the allocator argument never read.
	/// </summary>
	internal static unsafe ulong MaxAllocationSize(std.Allocator* allocator)
	{
		return 18446744073709551615uL;
	}

	internal static unsafe std.Allocator* CastAllocatorBaseToAllocator(std.AllocatorBase* self)
	{
		return (std.Allocator*)self;
	}

	internal static unsafe std.Allocator* CastAllocatorAdapterToAllocator(std.AllocatorAdapter* self)
	{
		return (std.Allocator*)self;
	}

	/// <summary>
	/// Compares the values pointed to and returns one of the two pointers, not a value. On a tie
	/// _Left is returned, so 5 against 5 gives _Left.
	/// </summary>
	internal static unsafe ulong* LargerULongPointer(ulong* _Left, ulong* _Right)
	{
		ulong* result;
		if (*_Left >= *_Right)
		{
			result = _Left;
		}
		else
		{
			result = _Right;
		}
		return result;
	}

	/// <summary>
	/// The largest long value, 2^63 - 1.
	/// </summary>
	internal static long MaxLongValue()
	{
		return 9223372036854775807L;
	}

	/// <summary>
	/// self is not read. The result is the largest long value as a ulong, half of MaxAllocationSize
	/// rounded down.
	/// </summary>
	internal static unsafe ulong MaxSizeTValue(std.AllocatorAdapter* self)
	{
		return 9223372036854775807uL;
	}

	internal static unsafe void* AllocateBytes(ulong _Bytes)
	{
		return @new(_Bytes);
	}

	internal static unsafe void* AllocateBytesChecked(ulong _Bytes)
	{
		if (_Bytes == 0uL)
		{
			return null;
		}
		if (_Bytes >= 4096uL)
		{
			return _Allocate_manually_vector_aligned(_Bytes);
		}
		return @new(_Bytes);
	}

	internal static ulong IdentityCount(ulong _Count)
	{
		return _Count;
	}

	/// <summary>
	/// Uses the same three-way split as AllocateBytesChecked. Because the elements are sbyte,
	/// _Count is also the byte size. The allocator self is not read.
	/// </summary>
	internal static unsafe sbyte* AllocateCount(std.Allocator* self, ulong _Count)
	{
		void* result;
		if (_Count == 0uL)
		{
			result = null;
		}
		else if (_Count >= 4096uL)
		{
			result = _Allocate_manually_vector_aligned(_Count);
		}
		else
		{
			result = @new(_Count);
		}
		return (sbyte*)result;
	}

	internal static unsafe sbyte* AllocateFromCountPtr(std.Allocator* _Al, ulong* _Count)
	{
		return AllocateCount(_Al, *(ulong*)_Count);
	}

	/// <summary>
	/// Allocates one byte more than *_Capacity and then restores *_Capacity, so a stored capacity
	/// of 15 allocates 16 bytes and leaves 15 stored. If AllocateCount throws, the decrement is
	/// never reached and the stored capacity stays one higher.
	/// </summary>
	internal static unsafe sbyte* AllocateWithIncrement(std.Allocator* _Al, ulong* _Capacity)
	{
		*(ulong*)_Capacity += 1uL;
		ulong num = *(ulong*)_Capacity;
		sbyte* result = AllocateCount(_Al, num);
		*(ulong*)_Capacity -= 1uL;
		return result;
	}

	internal static unsafe sbyte* ReturnBytePtr(sbyte* _Ptr)
	{
		return _Ptr;
	}

	internal static unsafe sbyte** ReturnBytePtrPtr(sbyte** _Val)
	{
		return _Val;
	}

	internal static unsafe sbyte** ReturnBytePtrArg(sbyte** _Arg)
	{
		return _Arg;
	}

	/// <summary>
	/// Copies the 8-byte pointer stored at value into _Obj. Only the pointer is copied, not the
	/// bytes it points to.
	/// </summary>
	internal static unsafe void AssignBytePtr(sbyte** _Obj, sbyte** value)
	{
		*(long*)_Obj = *(long*)value;
	}

	internal static unsafe std.Allocator* CastAllocatorBaseToAllocatorAlt(std.AllocatorBase* self)
	{
		return (std.Allocator*)self;
	}

	internal static unsafe std.Allocator* CastAllocatorAdapterToAllocatorAlt(std.AllocatorAdapter* self)
	{
		return (std.Allocator*)self;
	}

	internal static unsafe void ReleaseBlockType(std.BlockContainer.BlockType* self)
	{
	}

	internal static unsafe void ReleaseBlockContainer(std.BlockContainer* self)
	{
	}

	internal static unsafe void ReleaseAllocatorBase(std.AllocatorBase* self)
	{
	}

	/// <summary>
	/// Returns the pointer whose value is smaller. On a tie _Left is returned, because the test is
	/// *_Right &gt;= *_Left.
	/// </summary>
	internal static unsafe ulong* SmallerULongPointer(ulong* _Left, ulong* _Right)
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

	/// <summary>
	/// Forwards to the five-argument acdbOpenObject and passes 0 as the last argument.
	/// </summary>
	internal static unsafe Acad.ErrorStatus acdbOpenObject(AcDbObject** pObj, AcDbObjectId id, AcDb.OpenMode mode, [MarshalAs(UnmanagedType.U1)] bool openErased)
	{
		return acdbOpenObject(pObj, id, mode, openErased, 0L);
	}

	internal static unsafe void delete(void* pointer, void* where, bp.__clr_placement_new_t tag)
	{
	}

	/// <summary>
	/// Allocates nothing: the given address comes back unchanged, and size and tag are ignored.
	/// </summary>
	internal static unsafe void* PlacementNew(ulong size, void* _Where, bp.__clr_placement_new_t tag)
	{
		return _Where;
	}

	/// <summary>
	/// Passes the address of the string pointer, reinterpreted as void**, so acutDelBuffer works on
	/// the same pointer slot.
	/// </summary>
	internal unsafe static void acutDelString(char** pString)
	{
		acutDelBuffer((void**)pString);
	}

	/// <summary>
	/// An object id is handled as one 8-byte value. Clearing writes 0 and returns self for
	/// chaining, and SetObjectId and GetObjectId write and read that same value.
	/// </summary>
	internal static unsafe AcDbObjectId* ClearObjectId(AcDbObjectId* self)
	{
		*(long*)self = 0L;
		return self;
	}

	internal static unsafe AcDbObjectId* SetObjectId(AcDbObjectId* self, long oldId)
	{
		*(long*)self = oldId;
		return self;
	}

	internal static unsafe long GetObjectId(AcDbObjectId* self)
	{
		return *(long*)self;
	}

	/// <summary>
	/// The struct's first 8 bytes hold the base address of a native array of 8-byte char pointers.
	/// Slot index lies at base + index * 8, so index 3 is base + 24. No bound is checked, so the
	/// caller must keep index inside the array.
	/// </summary>
	internal static unsafe char** ElementAddress(NativeCharPtrArray* self, int index)
	{
		return (char**)(index * 8L + *(long*)self);
	}

	internal unsafe static void* PlaceAllocationAt(ulong _Size, void* _Where)
	{
		return _Where;
	}

	internal static unsafe void PrepareCharMove([MarshalAs(UnmanagedType.U1)] bool bSameBuffer, char** pDest, int nBufLen, char** pSource, int nCount)
	{
	}

	/// <summary>
	/// The checks run in a fixed order. A zero _SourceSize returns 0 before either pointer is
	/// examined, so null pointers with nothing to copy still succeed. A null destination or source
	/// sets errno to 22, calls _invalid_parameter_noinfo and returns 22. A destination smaller than
	/// the source, such as 16 bytes against 24, sets errno to 34 and returns 34 without copying
	/// anything. Only after these checks does memmove copy _SourceSize bytes, and memmove allows
	/// the two ranges to overlap.
	/// </summary>
	internal unsafe static int CopyMemoryChecked(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
	{
		if (_SourceSize == 0uL)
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

	/// <summary>
	/// Follows the same flow as MoveAcMapValues for arrays of 8-byte char pointers. nBufLen and
	/// nCount are multiplied by 8, a count of zero or less copies nothing, and bSameBuffer chooses
	/// CopyMemoryChecked over CheckedMemcpyValueArrays.
	/// </summary>
	internal static unsafe void MoveCharArrays(char** pDest, int nBufLen, char** pSource, int nCount, [MarshalAs(UnmanagedType.U1)] bool bSameBuffer)
	{
		PrepareCharMove(bSameBuffer, pDest, nBufLen, pSource, nCount);
		if (nCount > 0)
		{
			if (bSameBuffer)
			{
				CopyMemoryChecked((void*)pDest, (ulong)nBufLen * 8uL, (void*)pSource, (ulong)nCount * 8uL);
			}
			else
			{
				CheckedMemcpyValueArrays((void*)pDest, (ulong)nBufLen * 8uL, (void*)pSource, (ulong)nCount * 8uL);
			}
		}
	}

	internal static unsafe AcDbHandle.HandleValue* ClearHandleValue(AcDbHandle.HandleValue* self)
	{
		*(long*)self = 0L;
		return self;
	}

	internal static unsafe AcDbHandle* ClearHandle(AcDbHandle* self)
	{
		*(long*)self = 0L;
		return self;
	}

	/// <summary>
	/// Reads only the first 4 bytes of the handle and returns them as unsigned, while ClearHandle
	/// zeroes all 8 bytes.
	/// </summary>
	internal static unsafe uint GetHandleValue(AcDbHandle* self)
	{
		return (uint)(*(int*)self);
	}

	/// <summary>
	/// new string(char*) copies the characters up to the first null character into a managed
	/// string.
	/// </summary>
	internal static unsafe string CIFToString(char* value)
	{
		return new string(value);
	}

	/// <summary>
	/// Frees the unmanaged buffer whose address is stored in the first 8 bytes. The field still
	/// holds that address afterwards, so each allocation must be freed only once and the pointer
	/// must not be read again.
	/// </summary>
	internal static unsafe void FreeStringToCif(StringToCIF* self)
	{
		IntPtr hGlobal = new IntPtr(*(long*)self);
		Marshal.FreeHGlobal(hGlobal);
	}

	/// <summary>
	/// The pointer field is zeroed first, so a null str leaves a null pointer and GetCifPointer
	/// then returns null. Otherwise Marshal.StringToHGlobalUni copies str into unmanaged memory as
	/// null-terminated UTF-16 and stores its address, which FreeStringToCif later releases.
	/// </summary>
	internal static unsafe StringToCIF* AllocateStringToCif(StringToCIF* self, string str)
	{
		*(long*)self = 0L;
		if (str != null)
		{
			IntPtr intPtr = Marshal.StringToHGlobalUni(str);
			char* value = (char*)(void*)intPtr;
			try
			{
				*(long*)self = (long)value;
			}
			finally
			{
			}
		}
		return self;
	}

	internal static unsafe char* GetCifPointer(StringToCIF* self)
	{
		return (char*)(*(long*)self);
	}

	/// <summary>
	/// Copies the unmanaged pointer held by the managed ObjectIdCollection into *pOutput. Storing
	/// the raw address does not keep pInput from being garbage-collected, so the caller must keep
	/// pInput reachable for as long as the pointer is used.
	/// </summary>
	internal unsafe static void GetObjectIdCollectionPointer(ObjectIdCollection pInput, NativeObjectIdArray** pOutput)
	{
		IntPtr unmanagedObject = pInput.UnmanagedObject;
		*(long*)pOutput = (long)unmanagedObject;
	}

	/// <summary>
	/// Converts the native VARIANT at vVal into a managed object with
	/// Marshal.GetObjectForNativeVariant.
	/// </summary>
	internal static unsafe object GetObjectForVariant(tagVARIANT* vVal)
	{
		return Marshal.GetObjectForNativeVariant((IntPtr)(void*)vVal);
	}

	/// <summary>
	/// The holder's first 8 bytes store a GCHandle as an integer. It is turned back into a GCHandle
	/// and its target is cast to ClassificationManager. The holder must contain a live handle set
	/// by AllocGcHandle or AssignGcHandle.
	/// </summary>
	[SecuritySafeCritical]
	internal static unsafe ClassificationManager GetClassificationManager(GcHandleHolder* self)
	{
		IntPtr intPtr = new IntPtr(*(long*)self);
		GCHandle gCHandle = (GCHandle)intPtr;
		return (ClassificationManager)gCHandle.Target;
	}

	/// <summary>
	/// Frees the stored handle and then writes 0. After that the holder no longer names the freed
	/// handle, and AssignGcHandle sees 0 and skips freeing it a second time.
	/// </summary>
	[SecurityCritical]
	[DebuggerStepThrough]
	internal static unsafe void FreeGcHandle(GcHandleHolder* self)
	{
		IntPtr intPtr = new IntPtr(*(long*)self);
		GCHandle gCHandle = (GCHandle)intPtr;
		gCHandle.Free();
		*(long*)self = 0L;
	}

	/// <summary>
	/// Allocates a normal GCHandle for t, which keeps t from being collected until the handle is
	/// freed, and stores it in the holder. Any handle already in the holder is overwritten, not
	/// freed.
	/// </summary>
	internal static unsafe GcHandleHolder* AllocGcHandle(GcHandleHolder* self, ClassificationManager t)
	{
		IntPtr value = (IntPtr)GCHandle.Alloc(t);
		*(long*)self = (long)value;
		return self;
	}

	/// <summary>
	/// Each VARIANT takes 24 bytes, so element index lies at base + index * 24 and index 2 is base
	/// + 48. The base comes from the first 8 bytes of self, and index is not checked.
	/// </summary>
	internal static unsafe tagVARIANT* VariantAt(VariantArray* self, int index)
	{
		return (tagVARIANT*)(index * 24L + *(long*)self);
	}

	/// <summary>
	/// Adds 32 bytes to the node address stored in self. This gives the entry inside the 48-byte
	/// node that AllocateNodes sizes and DeallocateNode48 frees.
	/// </summary>
	internal static unsafe std.KeyedMapEntry* AddressOffset32(std.NativeBlock8N019* self)
	{
		return (std.KeyedMapEntry*)(*(long*)self + 32L);
	}

	/// <summary>
	/// Iterators are compared only by the node address held in their first 8 bytes.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool NotEqualIterators(std.KeyedMapConstIterator* self, std.KeyedMapConstIterator* _Right)
	{
		return *(long*)self != *(long*)_Right;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool EqualIterators(std.KeyedMapConstIterator* self, std.KeyedMapConstIterator* _Right)
	{
		return *(long*)self == *(long*)_Right;
	}

	[SecuritySafeCritical]
	internal static unsafe ClassificationManager GetClassificationManagerAlt(GcHandleHolder* self)
	{
		IntPtr intPtr = new IntPtr(*(long*)self);
		GCHandle gCHandle = (GCHandle)intPtr;
		return (ClassificationManager)gCHandle.Target;
	}

	/// <summary>
	/// Stores the node returned by FindInKeyedMap for the key into h. The return value is h, so calls can be
	/// chained.
	/// </summary>
	internal static unsafe std.NativeBlock8N019* AssignKeyedNode(std.KeyedMapBase* self, std.NativeBlock8N019* h, void** _Keyval)
	{
		*(long*)h = (long)FindInKeyedMap(self, _Keyval);
		return h;
	}

	/// <summary>
	/// Copies the map's first 8 bytes, the pointer that SetNodeHead stores there, into h.
	/// </summary>
	internal static unsafe std.NativeBlock8N019* AssignFromNode(std.KeyedMapBase* self, std.NativeBlock8N019* h)
	{
		*(long*)h = *(long*)self;
		return h;
	}

	/// <summary>
	/// Only _Ptr is stored and _Plist is ignored. AssignNodeIterator, AssignNodeRange and
	/// AssignNodeRef behave the same way.
	/// </summary>
	internal static unsafe std.NativeBlock8N019* AssignNodeHead(std.NativeBlock8N019* self, std.NativeBlock48N049* _Ptr, std.KeyedMapTreeValue* _Plist)
	{
		*(long*)self = (long)_Ptr;
		return self;
	}

	internal static unsafe std.KeyedMapConstIterator* AssignNodeIterator(std.KeyedMapConstIterator* self, std.NativeBlock48N049* _Pnode, std.KeyedMapTreeValue* _Plist)
	{
		*(long*)self = (long)_Pnode;
		return self;
	}

	/// <summary>
	/// Applies the same 32-byte offset as AddressOffset32 to the node that the iterator points at.
	/// </summary>
	internal static unsafe std.KeyedMapEntry* NodeOffset32(std.KeyedMapConstIterator* self)
	{
		return (std.KeyedMapEntry*)(*(long*)self + 32L);
	}

	internal static unsafe std.KeyedMapUncheckedIterator* AssignNodeRange(std.KeyedMapUncheckedIterator* self, std.NativeBlock48N049* _Pnode, std.KeyedMapTreeValue* _Plist)
	{
		*(long*)self = (long)_Pnode;
		return self;
	}

	internal static unsafe std.KeyedMapTreeValue* CastToListPointer(std.KeyedMapBase* self)
	{
		return (std.KeyedMapTreeValue*)self;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool NotEqualListIterators(std.KeyedMapUncheckedIterator* self, std.KeyedMapUncheckedIterator* _Right)
	{
		return *(long*)self != *(long*)_Right;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool EqualListIterators(std.KeyedMapUncheckedIterator* self, std.KeyedMapUncheckedIterator* _Right)
	{
		return *(long*)self == *(long*)_Right;
	}

	internal static unsafe std.KeyedMapNodeRef* AssignNodeRef(std.KeyedMapNodeRef* self, std.NativeBlock48N049* node, std.KeyedMapTreeValue* list)
	{
		*(long*)self = (long)node;
		return self;
	}

	internal static unsafe void DestroyNode(std.KeyedMapTreeValue* self, std.NativeBlock48N049* _Ptr)
	{
	}

	internal static unsafe std.KeyedMapNodeAllocator* CastMapToKeyedMapNodeAllocator(std.KeyedMapBase* self)
	{
		return (std.KeyedMapNodeAllocator*)self;
	}

	internal static unsafe std.KeyedMapNodeAllocator* CastTreeToKeyedMapNodeAllocator(std.KeyedMapAllocatorHolder* self)
	{
		return (std.KeyedMapNodeAllocator*)self;
	}

	internal static unsafe std.KeyedMapTreeValue* ReturnPointerValue(std.KeyedMapTreeValue* _Val)
	{
		return _Val;
	}

	internal static unsafe std.KeyedMapUncheckedIterator* ReturnListIterator(std.KeyedMapUncheckedIterator* _It)
	{
		return _It;
	}

	/// <summary>
	/// Reinterprets the map as its base type and clears it through ClearMapNodeBase.
	/// </summary>
	internal static unsafe void ClearMapNode(std.KeyedMap* self)
	{
		ClearMapNodeBase((std.KeyedMapBase*)self);
	}

	/// <summary>
	/// Each VARIANT is 24 bytes, so nBufLen 5 and nCount 2 give a 120-byte capacity and 48 bytes to
	/// copy. Moves within one buffer go through CopyMemoryCheckedVoid, which uses memmove; moves
	/// between separate buffers go to CheckedMemcpyElementArrays. A count of zero or less copies
	/// nothing.
	/// </summary>
	internal static unsafe void MoveVariants(tagVARIANT* pDest, int nBufLen, tagVARIANT* pSource, int nCount, [MarshalAs(UnmanagedType.U1)] bool bSameBuffer)
	{
		PrepareVariantMove(bSameBuffer, pDest, nBufLen, pSource, nCount);
		if (nCount > 0)
		{
			if (bSameBuffer)
			{
				CopyMemoryCheckedVoid((void*)pDest, (ulong)nBufLen * 24uL, (void*)pSource, (ulong)nCount * 24uL);
			}
			else
			{
				CheckedMemcpyElementArrays((void*)pDest, (ulong)nBufLen * 24uL, (void*)pSource, (ulong)nCount * 24uL);
			}
		}
	}

	/// <summary>
	/// Error codes are 4 bytes each, so nCount 3 copies 12 bytes into a capacity of nBufLen * 4.
	/// The choice of copy routine works as in MoveVariants.
	/// </summary>
	internal static unsafe void MoveErrCodes(AcMapObjClass.EErrCode* pDest, int nBufLen, AcMapObjClass.EErrCode* pSource, int nCount, [MarshalAs(UnmanagedType.U1)] bool bSameBuffer)
	{
		PrepareErrCodeMove(bSameBuffer, pDest, nBufLen, pSource, nCount);
		if (nCount > 0)
		{
			if (bSameBuffer)
			{
				CopyMemoryCheckedVoid((void*)pDest, (ulong)nBufLen * 4uL, (void*)pSource, (ulong)nCount * 4uL);
			}
			else
			{
				CheckedMemcpyElementArrays((void*)pDest, (ulong)nBufLen * 4uL, (void*)pSource, (ulong)nCount * 4uL);
			}
		}
	}

	/// <summary>
	/// AcRxClass pointers are 8 bytes each. The sizes and the choice of copy routine follow
	/// MoveVariants.
	/// </summary>
	internal static unsafe void MoveRxClasses(AcRxClass** pDest, int nBufLen, AcRxClass** pSource, int nCount, [MarshalAs(UnmanagedType.U1)] bool bSameBuffer)
	{
		PrepareRxClassMove(bSameBuffer, pDest, nBufLen, pSource, nCount);
		if (nCount > 0)
		{
			if (bSameBuffer)
			{
				CopyMemoryCheckedVoid((void*)pDest, (ulong)nBufLen * 8uL, (void*)pSource, (ulong)nCount * 8uL);
			}
			else
			{
				CheckedMemcpyElementArrays((void*)pDest, (ulong)nBufLen * 8uL, (void*)pSource, (ulong)nCount * 8uL);
			}
		}
	}

	/// <summary>
	/// Gives self a new handle of its own to r's target instead of sharing r's handle. r's handle
	/// is read and the new handle is allocated before self's old handle is freed. That order keeps
	/// the target alive when self and r are the same holder; freeing first would release the only
	/// handle to it. An old value of 0 means no handle was held, so nothing is freed.
	/// </summary>
	[SpecialName]
	internal unsafe static GcHandleHolder* AssignGcHandle(GcHandleHolder* self, GcHandleHolder* r)
	{
		IntPtr intPtr = new IntPtr(*(long*)r);
		GCHandle gCHandle = (GCHandle)intPtr;
		long num = *(long*)self;
		*(long*)self = (long)(IntPtr)GCHandle.Alloc(gCHandle.Target);
		if (num != 0L)
		{
			((GCHandle)new IntPtr(num)).Free();
		}
		return self;
	}

	/// <summary>
	/// Orders keys by the pointer values stored at _Left and _Right. The comparison is unsigned, so
	/// addresses above the signed range still sort after lower ones. self is not read.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool LessPointers(std.NodeBase* self, void** _Left, void** _Right)
	{
		return (ulong)(*(long*)_Left) < (ulong)(*(long*)_Right);
	}

	internal static unsafe std.KeyedMapTreeValue* CastToListPointerAlt(std.KeyedMapBase* self)
	{
		return (std.KeyedMapTreeValue*)self;
	}

	internal static unsafe std.NodeBase* CastMapToNodeBase(std.KeyedMapBase* self)
	{
		return (std.NodeBase*)self;
	}

	/// <summary>
	/// The map's address is passed to ReleaseKeyedMapNodes both as the tree value and as the node
	/// allocator.
	/// </summary>
	internal static unsafe void ClearMapNodeBase(std.KeyedMapBase* self)
	{
		ReleaseKeyedMapNodes((std.KeyedMapTreeValue*)self, (std.KeyedMapNodeAllocator*)self);
	}

	internal static unsafe std.NodeBase* CastKeyedMapCompareHolderToNodeBase(std.KeyedMapCompareHolder* self)
	{
		return (std.NodeBase*)self;
	}

	/// <summary>
	/// Allocates a head node through the map viewed as its node allocator and stores its address in
	/// the map's first 8 bytes, where AssignFromNode reads it.
	/// </summary>
	internal static unsafe void SetNodeHead(std.KeyedMapBase* self)
	{
		*(long*)self = (long)AllocateKeyedMapHead((std.KeyedMapNodeAllocator*)self);
	}

	internal static unsafe void** ReturnVoidPtrPtr(void** _Arg)
	{
		return _Arg;
	}

	internal static unsafe GcHandleHolder* ReturnHandle(GcHandleHolder* _Arg)
	{
		return _Arg;
	}

	internal static unsafe std.KeyedMapEntry* ReturnNodeOffset(std.KeyedMapEntry* _Arg)
	{
		return _Arg;
	}

	internal static unsafe void** CastToVoidPtrPtr(std.KeyedMapEntry* _Val)
	{
		return (void**)_Val;
	}

	internal static unsafe void NoOpListRange(std.KeyedMapUncheckedIterator* _First, std.KeyedMapUncheckedIterator* _Last)
	{
	}

	/// <summary>
	/// Performs an exchange: *_Val receives *_New_val and the old *_Val is returned, while
	/// *_New_val itself is left as it was. With *_Val = A and *_New_val = B, the result is A and
	/// both slots then hold B.
	/// </summary>
	internal static unsafe std.NativeBlock48N049* SwapNodePointers(std.NativeBlock48N049** _Val, std.NativeBlock48N049** _New_val)
	{
		long result = *(long*)_Val;
		*(long*)_Val = *(long*)_New_val;
		return (std.NativeBlock48N049*)result;
	}

	internal static unsafe std.KeyedMapEntry* ReturnNodeOffsetAlt(std.KeyedMapEntry* _Val)
	{
		return _Val;
	}

	/// <summary>
	/// Frees with a size of 48 bytes, the node size that AllocateNodes multiplies by. _Al is not
	/// used.
	/// </summary>
	internal static unsafe void DeallocateNode48(std.KeyedMapNodeAllocator* _Al, std.NativeBlock48N049* _Ptr)
	{
		delete((void*)_Ptr, 48uL);
	}

	internal static unsafe void PrepareVariantMove([MarshalAs(UnmanagedType.U1)] bool bSameBuffer, tagVARIANT* pDest, int nBufLen, tagVARIANT* pSource, int nCount)
	{
	}

	internal static unsafe void PrepareErrCodeMove([MarshalAs(UnmanagedType.U1)] bool bSameBuffer, AcMapObjClass.EErrCode* pDest, int nBufLen, AcMapObjClass.EErrCode* pSource, int nCount)
	{
	}

	internal static unsafe void PrepareRxClassMove([MarshalAs(UnmanagedType.U1)] bool bSameBuffer, AcRxClass** pDest, int nBufLen, AcRxClass** pSource, int nCount)
	{
	}

	internal static unsafe std.KeyedMapTreeValue* ReturnListPointer(std.KeyedMapTreeValue* _Val)
	{
		return _Val;
	}

	internal static unsafe void** CastToVoidPtrPtrAlt(std.KeyedMapEntry* _Val)
	{
		return (void**)_Val;
	}

	/// <summary>
	/// 384307168202282325 is the largest count whose product with 48 fits in a ulong, so the
	/// multiplication below cannot overflow. That count gives 18446744073709551600 bytes. Larger
	/// counts go to _Throw_bad_array_new_length first.
	/// </summary>
	internal static unsafe std.NativeBlock48N049* AllocateNodes(std.KeyedMapNodeAllocator* self, ulong _Count)
	{
		if (_Count > 384307168202282325uL)
		{
			_Throw_bad_array_new_length();
		}
		// Zero nodes give null, and 4096 bytes or more (86 nodes) take the _Allocate_manually_vector_aligned path.
		ulong num = _Count * 48uL;
		void* result;
		if (num == 0uL)
		{
			result = null;
		}
		else if (num >= 4096uL)
		{
			result = _Allocate_manually_vector_aligned(num);
		}
		else
		{
			result = @new(num);
		}
		return (std.NativeBlock48N049*)result;
	}

	/// <summary>
	/// Destroys the pair stored at self through DestroyKeyedMapPair.
	/// </summary>
	internal static unsafe void ClearPairs(std.NativeBlock16N108* self)
	{
		DestroyKeyedMapPair((std.KeyedMapPair*)self);
	}

	/// <summary>
	/// The same limit AllocateNodes enforces: the largest count whose product with 48 fits in a
	/// ulong.
	/// </summary>
	internal static unsafe ulong MaxNodeCount(std.KeyedMapBase* self)
	{
		return 384307168202282325uL;
	}

	internal static unsafe std.KeyedMapNodeAllocator* CastMapToKeyedMapNodeAllocatorAlt(std.KeyedMapBase* self)
	{
		return (std.KeyedMapNodeAllocator*)self;
	}

	internal static unsafe ulong MaxNodeCountKeyedMapNodeAllocator(std.KeyedMapNodeAllocator* allocator)
	{
		return 384307168202282325uL;
	}

	internal static unsafe std.KeyedMapNodeAllocator* CastTreeToKeyedMapNodeAllocatorAlt(std.KeyedMapAllocatorHolder* self)
	{
		return (std.KeyedMapNodeAllocator*)self;
	}

	internal static unsafe std.KeyedMapEntry* ReturnOffset(std.KeyedMapEntry* _Arg)
	{
		return _Arg;
	}

	internal static unsafe std.NativeBlock8N019* ReturnAddress(std.NativeBlock8N019* _Arg)
	{
		return _Arg;
	}

	internal static unsafe std.NativeBlock48N049** ReturnNodePtr(std.NativeBlock48N049** _Arg)
	{
		return _Arg;
	}

	internal static unsafe void DestroyNodePtr(std.NativeBlock48N049** _Obj)
	{
	}

	internal static unsafe std.NodeBase* ReturnNodeBase(std.NodeBase* _Arg)
	{
		return _Arg;
	}

	internal static unsafe void AssignNodePtr(std.NativeBlock48N049** _Obj, std.NativeBlock48N049** value)
	{
		*(long*)_Obj = *(long*)value;
	}

	/// <summary>
	/// Performs the same exchange as SwapNodePointers, but reads the new value from a void* slot.
	/// </summary>
	internal static unsafe std.NativeBlock48N049* SwapVoidNode(std.NativeBlock48N049** _Val, void** _New_val)
	{
		long result = *(long*)_Val;
		*(long*)_Val = *(long*)_New_val;
		return (std.NativeBlock48N049*)result;
	}

	/// <summary>
	/// Applies the same guard as AllocateNodes and then returns the byte size, so 2 nodes give 96
	/// bytes.
	/// </summary>
	internal static ulong NodeBytes(ulong _Count)
	{
		if (_Count > 384307168202282325uL)
		{
			_Throw_bad_array_new_length();
		}
		return _Count * 48uL;
	}

	internal static unsafe std.KeyedMapNodeAllocator* ReturnKeyedMapNodeAllocator(std.KeyedMapNodeAllocator* self)
	{
		return self;
	}

	internal static unsafe void AssignNodePtrAlt(std.NativeBlock48N049** _Obj, std.NativeBlock48N049** value)
	{
		*(long*)_Obj = *(long*)value;
	}

	internal static unsafe std.NativeBlock48N049** ReturnNodePtrAlt(std.NativeBlock48N049** _Arg)
	{
		return _Arg;
	}

	internal static unsafe std.NativeBlock48N049** ReturnNodePtrSecond(std.NativeBlock48N049** _Val)
	{
		return _Val;
	}

	internal static unsafe std.NativeBlock48N049** ReturnNodePtrThird(std.NativeBlock48N049** _Arg)
	{
		return _Arg;
	}

	internal static unsafe bool* ReturnBoolPtr(bool* _Arg)
	{
		return _Arg;
	}

	internal static unsafe std._Zero_then_variadic_args_t* ReturnZeroTagPtr(std._Zero_then_variadic_args_t* _Arg)
	{
		return _Arg;
	}

	internal static unsafe bool* ReturnBoolPtrAlt(bool* _Arg)
	{
		return _Arg;
	}

	internal static unsafe sbyte* ReturnBytePtrAlt(sbyte* _Arg)
	{
		return _Arg;
	}

	/// <summary>
	/// Swaps the two single bytes through a temporary.
	/// </summary>
	internal static unsafe void SwapBytes(sbyte* _Left, sbyte* _Right)
	{
		sbyte b = *_Left;
		*_Left = *_Right;
		*_Right = b;
	}

	internal static unsafe void ReleaseIteratorBase(std._Iterator_base0* self, void* container)
	{
	}

	internal static unsafe void ReleaseContainerBase(std._Container_base0* self)
	{
	}

	/// <summary>
	/// Uses the same checks, results and order as CopyMemoryChecked: a zero size returns 0, a null
	/// pointer returns 22, a destination that is too small returns 34, and otherwise memmove copies
	/// the bytes.
	/// </summary>
	internal unsafe static int CopyMemoryCheckedVoid(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
	{
		if (_SourceSize == 0uL)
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

	/// <summary>
	/// Slots hold 8-byte AcRxClass pointers, so index 4 is base + 32. The base is taken from self's
	/// first 8 bytes, and there is no bound check.
	/// </summary>
	internal static unsafe AcRxClass** RxClassElementAddress(NativeRXClassCollection* self, int index)
	{
		return (AcRxClass**)(index * 8L + *(long*)self);
	}

	/// <summary>
	/// Returns the collection pointer produced by RxClassArraySetAt for chaining.
	/// </summary>
	internal static unsafe NativeRXClassCollection* SetRxClassElement(NativeRXClassCollection* self, int index, AcRxClass** value)
	{
		return RxClassArraySetAt(self, index, value);
	}

	/// <summary>
	/// RxClassArrayFindFrom returns -1 when the value is not found at or after start. In that case nothing is
	/// removed and the result is false. Otherwise only the first match is removed.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool RemoveRxClass(NativeRXClassCollection* self, AcRxClass** value, int start)
	{
		int num = RxClassArrayFindFrom(self, value, start);
		if (num == -1)
		{
			return false;
		}
		RxClassArrayRemoveAt(self, num);
		return true;
	}

	/// <summary>
	/// Returns true when RxClassArrayFindFrom finds the value at or after start. The found index is
	/// discarded; FindRxClassIndex keeps it.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool ContainsRxClass(NativeRXClassCollection* self, AcRxClass** value, int start)
	{
		int num;
		if (RxClassArrayFindFrom(self, value, start) == -1)
		{
			num = 0;
		}
		else
		{
			num = 1;
		}
		return (byte)num != 0;
	}

	/// <summary>
	/// foundAt is written only on success. When the search returns -1, foundAt keeps its previous
	/// value.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool FindRxClassIndex(NativeRXClassCollection* self, AcRxClass** value, int* foundAt, int start)
	{
		int num = RxClassArrayFindFrom(self, value, start);
		if (num == -1)
		{
			return false;
		}
		*foundAt = num;
		return true;
	}

	/// <summary>
	/// Error codes are 4 bytes each, so index 5 is base + 20, with no bound check.
	/// </summary>
	internal static unsafe AcMapObjClass.EErrCode* ErrCodeElementAddress(ErrCodeArray* self, int index)
	{
		return (AcMapObjClass.EErrCode*)(index * 4L + *(long*)self);
	}

	/// <summary>
	/// Forwards to ErrCodeArraySetAt and returns its result for chaining.
	/// </summary>
	internal static unsafe ErrCodeArray* SetErrCodeElement(ErrCodeArray* self, int index, AcMapObjClass.EErrCode* value)
	{
		return ErrCodeArraySetAt(self, index, value);
	}

	/// <summary>
	/// ErrCodeArrayFindFrom uses -1 for "not found from start on". Only the first match is removed.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool RemoveErrCode(ErrCodeArray* self, AcMapObjClass.EErrCode* value, int start)
	{
		int num = ErrCodeArrayFindFrom(self, value, start);
		if (num == -1)
		{
			return false;
		}
		ErrCodeArrayRemoveAt(self, num);
		return true;
	}

	/// <summary>
	/// Returns true whenever ErrCodeArrayFindFrom returns anything other than -1.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool ContainsErrCode(ErrCodeArray* self, AcMapObjClass.EErrCode* value, int start)
	{
		int num;
		if (ErrCodeArrayFindFrom(self, value, start) == -1)
		{
			num = 0;
		}
		else
		{
			num = 1;
		}
		return (byte)num != 0;
	}

	/// <summary>
	/// foundAt is written only when a match is found.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool FindErrCodeIndex(ErrCodeArray* self, AcMapObjClass.EErrCode* value, int* foundAt, int start)
	{
		int num = ErrCodeArrayFindFrom(self, value, start);
		if (num == -1)
		{
			return false;
		}
		*foundAt = num;
		return true;
	}

	/// <summary>
	/// Slots hold 8-byte property pointers, so index 2 is base + 16, with no bound check.
	/// </summary>
	internal static unsafe AcMapObjClassProperty** PropertyElementAddress(NativePropertyCollection* self, int index)
	{
		return (AcMapObjClassProperty**)(index * 8L + *(long*)self);
	}

	internal static unsafe NativePropertyCollection* SetPropertyElement(NativePropertyCollection* self, int index, AcMapObjClassProperty** value)
	{
		return PropertyArraySetAt(self, index, value);
	}

	/// <summary>
	/// PropertyArrayFindFrom uses -1 for "not found from start on". Only the first match is removed.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool RemoveProperty(NativePropertyCollection* self, AcMapObjClassProperty** value, int start)
	{
		int num = PropertyArrayFindFrom(self, value, start);
		if (num == -1)
		{
			return false;
		}
		PropertyArrayRemoveAt(self, num);
		return true;
	}

	/// <summary>
	/// Returns true whenever PropertyArrayFindFrom returns anything other than -1.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool ContainsProperty(NativePropertyCollection* self, AcMapObjClassProperty** value, int start)
	{
		int num;
		if (PropertyArrayFindFrom(self, value, start) == -1)
		{
			num = 0;
		}
		else
		{
			num = 1;
		}
		return (byte)num != 0;
	}

	/// <summary>
	/// foundAt is written only when a match is found, and otherwise keeps its previous value.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool FindPropertyIndex(NativePropertyCollection* self, AcMapObjClassProperty** value, int* foundAt, int start)
	{
		int num = PropertyArrayFindFrom(self, value, start);
		if (num == -1)
		{
			return false;
		}
		*foundAt = num;
		return true;
	}

	/// <summary>
	/// Follows the same flow as MoveRxClasses for 8-byte property pointers. It uses
	/// CopyMemoryCheckedAlt within one buffer and CheckedMemcpyPropertyArrays between separate
	/// buffers.
	/// </summary>
	internal static unsafe void MovePropertyArrays(AcMapObjClassProperty** pDest, int nBufLen, AcMapObjClassProperty** pSource, int nCount, [MarshalAs(UnmanagedType.U1)] bool bSameBuffer)
	{
		PreparePropertyMove(bSameBuffer, pDest, nBufLen, pSource, nCount);
		if (nCount > 0)
		{
			if (bSameBuffer)
			{
				CopyMemoryCheckedAlt((void*)pDest, (ulong)nBufLen * 8uL, (void*)pSource, (ulong)nCount * 8uL);
			}
			else
			{
				CheckedMemcpyPropertyArrays((void*)pDest, (ulong)nBufLen * 8uL, (void*)pSource, (ulong)nCount * 8uL);
			}
		}
	}

	internal static unsafe void PreparePropertyMove([MarshalAs(UnmanagedType.U1)] bool bSameBuffer, AcMapObjClassProperty** pDest, int nBufLen, AcMapObjClassProperty** pSource, int nCount)
	{
	}

	internal static unsafe AcRxClass** ReturnRxClassPtr(AcRxClass** _Arg)
	{
		return _Arg;
	}

	internal static unsafe AcMapObjClass.EErrCode* ReturnErrCodePtr(AcMapObjClass.EErrCode* _Arg)
	{
		return _Arg;
	}

	internal static unsafe AcMapObjClassProperty** ReturnPropertyPtr(AcMapObjClassProperty** _Arg)
	{
		return _Arg;
	}

	/// <summary>
	/// Integer version of LargerULongPointer that returns _Left on a tie. The comparison is signed,
	/// so -1 against 0 returns _Right.
	/// </summary>
	internal static unsafe int* LargerIntPointer(int* _Left, int* _Right)
	{
		int* result;
		if (*_Left >= *_Right)
		{
			result = _Left;
		}
		else
		{
			result = _Right;
		}
		return result;
	}

	/// <summary>
	/// Uses the same checks, results and order as CopyMemoryChecked.
	/// </summary>
	internal unsafe static int CopyMemoryCheckedAlt(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
	{
		if (_SourceSize == 0uL)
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

	/// <summary>
	/// Uses the same checks, results and order as CopyMemoryChecked.
	/// </summary>
	internal unsafe static int CopyMemoryCheckedBeta(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
	{
		if (_SourceSize == 0uL)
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

	internal static unsafe tagVARIANT* GetNativeVariantForObject(object pVal)
	{
		IntPtr intPtr = (IntPtr)@new(24uL);
		Marshal.GetNativeVariantForObject(pVal, intPtr);
		return (tagVARIANT*)(void*)intPtr;
	}

	/// <summary>
	/// Uses the same checks, results and order as CopyMemoryChecked.
	/// </summary>
	internal unsafe static int CopyMemoryCheckedGamma(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
	{
		if (_SourceSize == 0uL)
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

	/// <summary>
	/// Uses the same checks, results and order as CopyMemoryChecked.
	/// </summary>
	internal unsafe static int CopyMemoryCheckedDelta(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
	{
		if (_SourceSize == 0uL)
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

	/// <summary>
	/// Uses the same checks, results and order as CopyMemoryChecked.
	/// </summary>
	internal unsafe static int CopyMemoryCheckedEpsilon(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
	{
		if (_SourceSize == 0uL)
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

	/// <summary>
	/// Uses the same checks, results and order as CopyMemoryChecked.
	/// </summary>
	internal unsafe static int CopyMemoryCheckedZeta(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
	{
		if (_SourceSize == 0uL)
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
}
