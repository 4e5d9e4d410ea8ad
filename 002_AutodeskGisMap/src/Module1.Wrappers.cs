internal partial class Module1
{
	internal static unsafe char*** AllocatePointerArray(
		std.StdAllocatorBase* allocator, 
		System.UInt64 _Count)
	{
		// 2305843009213693951 is UInt64.MaxValue / 8. Any larger count would overflow the
		// multiplication by 8, so such counts go to _Throw_bad_array_new_length before the byte size is computed.
		if ((_Count > 2305843009213693951UL))
		        _Throw_bad_array_new_length();

		// This cannot wrap around, because the check above limits _Count so that _Count * 8 fits
		// in a UInt64.
		System.UInt64 _Count_bytes = (_Count * 8UL);
		void* ret;
		// A zero count yields null rather than a zero-byte allocation, so callers have to accept a
		// null result for an empty array.
		if (_Count_bytes == 0UL)
		{
		        ret = null;
		}
		else if (_Count_bytes >= 4096UL)
		{
		        // The boundary is inclusive: a block of exactly 4096 bytes already uses the
		        // aligned allocator.
		        ret = _Allocate_manually_vector_aligned(_Count_bytes);
		}
		else
		{
		        ret = @new(_Count_bytes);
		}
		
		// The untyped block is reinterpreted as an array of char** slots, and no slot is cleared.
		return (char***)ret;
	}

	/// <summary>
	/// The body is empty, so the range [_First, _Last) is left as it is and no memory is touched.
	/// </summary>
	internal static unsafe void ReleaseRange(
		char**** _First, 
		char**** _Last)
	{
	}

	/// <summary>
	/// Copies the char** elements in [_First, _Last) to _Dest by delegating to _Copy_memmove, and
	/// returns whatever position that call returns.
	/// </summary>
	internal static unsafe char*** CopyRange(
		char*** _First, 
		char*** _Last, 
		char*** _Dest)
	{
		return _Copy_memmove(_First, _Last, _Dest);
	}

	/// <summary>
	/// Copies only the pointer stored at _UIt into the slot at _It. The pointed-to data is then
	/// shared, not duplicated.
	/// </summary>
	internal static unsafe void AssignIterator(
		char**** _It, 
		char**** _UIt)
	{
		(*_It) = (*_UIt);
	}

	/// <summary>
	/// Dereferences one level: given the address of a char*** slot, it returns the char*** stored
	/// there.
	/// </summary>
	internal static unsafe char*** GetPointerValue(
		char**** _Val)
	{
		return (*_Val);
	}

	internal static unsafe void DestroyProxy(
		std.StdContainerProxy* proxy)
	{
	}

	internal static unsafe char**** PassThroughIterator(
		char**** _Arg)
	{
		return _Arg;
	}

	internal static unsafe char*** PassThroughPointer(
		char*** _Arg)
	{
		return _Arg;
	}

	/// <summary>
	/// Writes the char** held at source into the slot at _Obj. Both arguments are dereferenced
	/// without a null check.
	/// </summary>
	internal static unsafe void AssignPointer(
		char*** _Obj, 
		char*** source)
	{
		(*_Obj) = (*source);
	}

	internal static unsafe char*** PassThroughPointerValue(
		char*** _Val)
	{
		return _Val;
	}

	internal static unsafe char** PassThroughCharPointer(
		char** _Arg)
	{
		return _Arg;
	}

	/// <summary>
	/// Clears the proxy by writing null into its first pointer-sized field. Because of the cast to
	/// void**, any later fields of the structure keep their values.
	/// </summary>
	internal static unsafe void ClearProxyPointer2(
		std._Basic_container_proxy_ptr12* proxy)
	{
		(*((void**)proxy)) = null;
	}

	internal static unsafe void DestroyContainerBase(
		std._Container_base12* container)
	{
	}

	/// <summary>
	/// Bounded byte copy. It returns 0 on success, 22 when either pointer is null, and 34 when the
	/// destination is too small. On a failure it stores the same nonzero code in errno and calls
	/// _invalid_parameter_noinfo before returning. The checks run in a fixed order, so one call
	/// reports only the first problem it finds.
	/// </summary>
	internal static unsafe int SafeMemoryCopy(
		void* _Destination, 
		System.UInt64 _DestinationSize, 
		void* _Source, 
		System.UInt64 _SourceSize)
	{
		// A zero-length copy succeeds before any pointer is examined, so null pointers are
		// accepted when _SourceSize is 0.
		if ((_SourceSize == 0UL))
		{
		        return 0;
		}
		
		// The destination is tested before the source. If both are null, 22 comes from this
		// branch.
		if ((_Destination == null))
		{
		        (*_errno()) = 22;
		        _invalid_parameter_noinfo();
		        return 22;
		}
		
		if ((_Source == null))
		{
		        (*_errno()) = 22;
		        _invalid_parameter_noinfo();
		        return 22;
		}
		
		// Both sizes are byte counts, and equal sizes pass. A 16-byte source fits a 16-byte
		// destination, but a 20-byte source into 16 bytes returns 34 and copies nothing.
		if ((_DestinationSize < _SourceSize))
		{
		    // Source too long for destination.
		        (*_errno()) = 34;
		        _invalid_parameter_noinfo();
		        return 34;
		}
		
		// memmove is used, so overlapping source and destination ranges still copy correctly. Only
		// _SourceSize bytes are written, and destination bytes beyond that keep their old
		// contents.
		memmove(_Destination, _Source, _SourceSize);
		return 0;
	}

	/// <summary>
	/// Reads the first pointer-sized field of the EntryArray as the base of an AcMapValue* array
	/// and returns the address of slot index. Pointer arithmetic scales by the element size, so
	/// index 3 lands 24 bytes past the base. The index is not compared with any length here, so the
	/// caller has to keep it in range.
	/// </summary>
	internal static unsafe AcMapValue** GetEntryPointer(
		EntryArray* entries, 
		System.Int32 index)
	{
		return ((*((AcMapValue***)entries)) + index);
	}

	internal static unsafe EntryArray* SetEntryPointer(
		EntryArray* entries, 
		System.Int32 index, 
		AcMapValue** value)
	{
		// Delegates the store to MapValueArraySetAt and returns the EntryArray pointer that call
		// returns.
		return (MapValueArraySetAt(entries, index, value));
	}

	internal static unsafe AcMapValue** PassThroughEntry(
		AcMapValue** _Arg)
	{
		return _Arg;
	}

	/// <summary>
	/// Same contract as SafeMemoryCopy: 0 on success, 22 for a null pointer, and 34 when
	/// _DestinationSize is smaller than _SourceSize. Each failure sets errno and calls
	/// _invalid_parameter_noinfo.
	/// </summary>
	internal static unsafe int SafeBlockCopy(
		void* _Destination, 
		System.UInt64 _DestinationSize, 
		void* _Source, 
		System.UInt64 _SourceSize)
	{
		// The zero-length check runs first, so a call with both pointers null and both sizes 0
		// returns 0.
		if ((_SourceSize == 0UL))
		{
		        return 0;
		}
		
		if ((_Destination == null))
		{
		        (*_errno()) = 22;
		        _invalid_parameter_noinfo();
		        return 22;
		}
		
		if ((_Source == null))
		{
		        (*_errno()) = 22;
		        _invalid_parameter_noinfo();
		        return 22;
		}
		
		// For example, _DestinationSize 8 with _SourceSize 9 fails with 34, while 9 with 9 copies
		// all nine bytes.
		if ((_DestinationSize < _SourceSize))
		{
		    // Source too long for destination.
		        (*_errno()) = 34;
		        _invalid_parameter_noinfo();
		        return 34;
		}
		
		memmove(_Destination, _Source, _SourceSize);
		return 0;
	}

	/// <summary>
	/// Overwrites only the first 4 bytes of the handle with low. Any bytes after them keep their
	/// previous values.
	/// </summary>
	internal static unsafe void SetHandleLow(
		AcDbHandle* handle, 
		System.UInt32 low)
	{
		(*((System.UInt32*)handle)) = low;
	}

	/// <summary>
	/// Uses the same checks, order and return values as SafeMemoryCopy. Any nonzero result means
	/// memmove was not called, so no destination byte changed.
	/// </summary>
	internal static unsafe int CheckedByteCopy(
		void* _Destination, 
		System.UInt64 _DestinationSize, 
		void* _Source, 
		System.UInt64 _SourceSize)
	{
		if ((_SourceSize == 0UL))
		{
		        return 0;
		}
		
		if ((_Destination == null))
		{
		        (*_errno()) = 22;
		        _invalid_parameter_noinfo();
		        return 22;
		}
		
		if ((_Source == null))
		{
		        (*_errno()) = 22;
		        _invalid_parameter_noinfo();
		        return 22;
		}
		
		if ((_DestinationSize < _SourceSize))
		{
		    // Source too long for destination.
		        (*_errno()) = 34;
		        _invalid_parameter_noinfo();
		        return 34;
		}
		
		memmove(_Destination, _Source, _SourceSize);
		return 0;
	}

	/// <summary>
	/// Same validation as the other bounded copies. The size test comes last, so a null destination
	/// paired with an oversized source reports 22, not 34.
	/// </summary>
	internal static unsafe int ValidatedMemoryCopy(
		void* _Destination, 
		System.UInt64 _DestinationSize, 
		void* _Source, 
		System.UInt64 _SourceSize)
	{
		if ((_SourceSize == 0UL))
		{
		        return 0;
		}
		
		if ((_Destination == null))
		{
		        (*_errno()) = 22;
		        _invalid_parameter_noinfo();
		        return 22;
		}
		
		if ((_Source == null))
		{
		        (*_errno()) = 22;
		        _invalid_parameter_noinfo();
		        return 22;
		}
		
		if ((_DestinationSize < _SourceSize))
		{
		    // Source too long for destination.
		        (*_errno()) = 34;
		        _invalid_parameter_noinfo();
		        return 34;
		}
		
		memmove(_Destination, _Source, _SourceSize);
		return 0;
	}

	/// <summary>
	/// Reinterprets the managed ResultBuffer's UnmanagedObject address as the native resbuf.
	/// Nothing is copied, so the pointer refers to the very object the wrapper holds. A null pObj
	/// throws NullReferenceException when the property is read.
	/// </summary>
	internal static unsafe resbuf* GetResultBufferPointer(
	    Autodesk.AutoCAD.DatabaseServices.ResultBuffer pObj)
	{
		System.IntPtr ptr = pObj.UnmanagedObject;
		return (resbuf*)ptr.ToPointer();
	}

	/// <summary>
	/// Another copy with the SafeMemoryCopy contract. Traced: with a 32-byte destination, a 32-byte
	/// source and both pointers non-null, it performs a full 32-byte memmove and returns 0.
	/// </summary>
	internal static unsafe int GuardedMemoryCopy(
		void* _Destination, 
		System.UInt64 _DestinationSize, 
		void* _Source, 
		System.UInt64 _SourceSize)
	{
		if ((_SourceSize == 0UL))
		{
		        return 0;
		}
		
		if ((_Destination == null))
		{
		        (*_errno()) = 22;
		        _invalid_parameter_noinfo();
		        return 22;
		}
		
		if ((_Source == null))
		{
		        (*_errno()) = 22;
		        _invalid_parameter_noinfo();
		        return 22;
		}
		
		if ((_DestinationSize < _SourceSize))
		{
		    // Source too long for destination.
		        (*_errno()) = 34;
		        _invalid_parameter_noinfo();
		        return 34;
		}
		
		memmove(_Destination, _Source, _SourceSize);
		return 0;
	}

	/// <summary>
	/// Gives the same result as SafeMemoryCopy. Here the copy sits in the else branch of the size
	/// test, which changes the layout but not the outcome.
	/// </summary>
	internal static unsafe int BoundedMemoryCopy(
		void* _Destination, 
		System.UInt64 _DestinationSize, 
		void* _Source, 
		System.UInt64 _SourceSize)
	{
		if ((_SourceSize == 0UL))
		{
		        return 0;
		}
		
		if ((_Destination == null))
		{
		        (*_errno()) = 22;
		        _invalid_parameter_noinfo();
		        return 22;
		}
		
		if ((_Source == null))
		{
		        (*_errno()) = 22;
		        _invalid_parameter_noinfo();
		        return 22;
		}
		
		if ((_DestinationSize < _SourceSize))
		{
		    // Source too long for destination.
		        (*_errno()) = 34;
		        _invalid_parameter_noinfo();
		        return 34;
		    }
		    else
		    {
			// This is reached only when every earlier check passed: the size is nonzero, both
			// pointers are non-null, and _DestinationSize is at least _SourceSize.
			memmove(_Destination, _Source, _SourceSize);
			return 0;
		}
	}

	/// <summary>
	/// Reinterprets the collection's UnmanagedObject address as the native id array. Nothing is
	/// allocated or copied.
	/// </summary>
	internal static unsafe NativeObjectIdArray* GetObjectIdCollectionPointer(
	    Autodesk.AutoCAD.DatabaseServices.ObjectIdCollection pObj)
	{
		System.IntPtr ptr = pObj.UnmanagedObject;
		return (NativeObjectIdArray*)ptr.ToPointer();
	}

	/// <summary>
	/// Builds a new managed StyleReferenceIterator around the native iterator address, with false
	/// as the second constructor argument. Every call creates a separate wrapper object, even for
	/// the same pointer.
	/// </summary>
	internal static unsafe Autodesk.Gis.Map.DisplayManagement.StyleReferenceIterator WrapStyleReferenceIterator(
	    AcMapDMAllStyleReferencesIterator* pObj)
	{
		System.IntPtr ptr = new System.IntPtr(((void*)(pObj)));
		return new Autodesk.Gis.Map.DisplayManagement.StyleReferenceIterator(ptr, false);
	}

	/// <summary>
	/// Returns the native AcMapDMStyle address held in the Style wrapper's UnmanagedObject.
	/// </summary>
	internal static unsafe AcMapDMStyle* GetStylePointer(
	    Autodesk.Gis.Map.DisplayManagement.Style pObj)
	{
		System.IntPtr ptr = pObj.UnmanagedObject;
		return (AcMapDMStyle*)ptr.ToPointer();
	}

	/// <summary>
	/// Reads the native iterator address back out of a StyleReferenceIterator wrapper. No check is
	/// made that it is non-null.
	/// </summary>
	internal static unsafe AcMapDMAllStyleReferencesIterator* GetStyleReferenceIteratorPointer(
	    Autodesk.Gis.Map.DisplayManagement.StyleReferenceIterator pObj)
	{
		System.IntPtr ptr = pObj.UnmanagedObject;
		return (AcMapDMAllStyleReferencesIterator*)ptr.ToPointer();
	}

	/// <summary>
	/// Returns the AcMapProject address behind a ProjectModel wrapper by reinterpreting its
	/// UnmanagedObject.
	/// </summary>
	internal static unsafe AcMapProject* GetProjectPointer(
	    Autodesk.Gis.Map.Project.ProjectModel pObj)
	{
		System.IntPtr ptr = pObj.UnmanagedObject;
		return (AcMapProject*)ptr.ToPointer();
	}

	/// <summary>
	/// The body is empty, so neither the container nor the allocator is changed.
	/// </summary>
	internal static unsafe void DestroyContainerWithAllocator(
		std._Container_base0* container, 
		std._Fake_allocator* allocator)
	{
	}

	internal static unsafe void DestroyNode(
		std.StdNode* node)
	{
	}

	internal static unsafe void ReleaseCharPointer(
		char** _Obj)
	{
	}

	internal static unsafe void DestroyNodeBxty(
		std.StdNode.StdNodeBxty* buffer)
	{
	}

	internal static unsafe std.StdAhgPointer* PassThroughAllocator(
		std.StdAhgPointer* allocator)
	{
		return allocator;
	}

	internal static unsafe void ReleaseNodeBxty(
		std.StdNode.StdNodeBxty* buffer)
	{
	}

	internal static unsafe void ReleaseNode(
		std.StdNode* node)
	{
	}

	internal static unsafe void ReleaseAdapterA(
		std.StdAllocatorAdapterA* adapter)
	{
	}

	/// <summary>
	/// Reinterprets the adapter's address as an allocator pointer. No conversion or check takes
	/// place, so the same address is read under the other type's layout.
	/// </summary>
	internal static unsafe std.StdAhgPointer* CastToAllocator(
		std.StdAllocatorAdapterA* adapter)
	{
		return (std.StdAhgPointer*)adapter;
	}

	/// <summary>
	/// Same reinterpreting cast as CastToAllocator, applied to the B adapter type.
	/// </summary>
	internal static unsafe std.StdAhgPointer* CastAdapterBToAllocator(
		std.StdAllocatorAdapterB* adapter)
	{
		return (std.StdAhgPointer*)adapter;
	}

	/// <summary>
	/// Returns the fixed limit 9223372036854775807, which is Int64.MaxValue, whatever allocator is
	/// passed.
	/// </summary>
	internal static unsafe System.UInt64 GetMaxAllocationSize(
		std.StdAhgPointer* allocator)
	{
		return 9223372036854775807UL;
	}

	internal static unsafe std.StdAhgPointer* ConvertAdapterAToAllocator(
		std.StdAllocatorAdapterA* adapter)
	{
		return (std.StdAhgPointer*)adapter;
	}

	internal static unsafe std.StdAhgPointer* ConvertAdapterBToAllocator(
		std.StdAllocatorAdapterB* adapter)
	{
		return (std.StdAhgPointer*)adapter;
	}

	/// <summary>
	/// Returns a fixed limit one below Int64.MaxValue. The adapter argument does not affect the
	/// result.
	/// </summary>
	internal static unsafe System.UInt64 GetMaxElementCount(
		std.StdAllocatorAdapterB* adapter)
	{
		return 9223372036854775806UL;
	}

	/// <summary>
	/// Converts a count of 2-byte chars to bytes. Counts above Int64.MaxValue would overflow when
	/// doubled, so they go to _Throw_bad_array_new_length first. For example, 10 chars become 20 bytes.
	/// </summary>
	internal static System.UInt64 ScaleCountByTwo(
	    System.UInt64 _Count)
	{
		if ((_Count > 9223372036854775807UL))
		{
		        _Throw_bad_array_new_length();
		}
		
		// The check above prevents wrap-around: the largest accepted count, Int64.MaxValue,
		// doubles to UInt64.MaxValue - 1.
		return (_Count * 2UL);
	}

	internal static unsafe char* AllocateCharBuffer(
		std.StdAhgPointer* allocator, 
		System.UInt64 _Count)
	{
		// Rejects any count whose doubling would not fit in a UInt64, before the byte size is
		// computed.
		if ((_Count > 9223372036854775807UL))
		{
		        _Throw_bad_array_new_length();
		}
		
		System.UInt64 _Count_bytes = (_Count * 2UL);
		void* ret;
		if ((_Count_bytes == 0UL))
		{
		        ret = null;
		}
		else if ((4096UL <= _Count_bytes))
		{
		        ret = _Allocate_manually_vector_aligned(_Count_bytes);
		}
		else
		{
		        ret = @new(_Count_bytes);
		}
		
		// The returned chars are not initialized.
		return (char*)ret;
	}

	/// <summary>
	/// Reads the count through the pointer and forwards it. *_Count is not modified.
	/// </summary>
	internal static unsafe char* AllocateCharBufferFromCount(
		std.StdAhgPointer* _Al, 
		System.UInt64* _Count)
	{
		return AllocateCharBuffer(_Al, (*_Count));
	}

	/// <summary>
	/// Allocates one char more than *_Capacity and then restores *_Capacity, so the caller sees its
	/// original value after a successful return. For example, *_Capacity 7 is raised to 8, 8 chars
	/// (16 bytes) are allocated, and *_Capacity reads 7 again.
	/// </summary>
	internal static unsafe char* AllocateCharBufferWithCapacity(
		std.StdAhgPointer* _Al, 
		System.UInt64* _Capacity)
	{
		(*_Capacity) += 1UL;
		// The raised value is copied into _Bx before the call, so AllocateCharBuffer receives the
		// count that includes the extra slot.
		System.UInt64 _Bx = (*_Capacity);
		char* ret = AllocateCharBuffer(_Al, _Bx);
		(*_Capacity) -= 1UL;
		return ret;
	}

	internal static unsafe char** PassThroughCharPointerAlt(
		char** _Val)
	{
		return _Val;
	}

	internal static unsafe void AssignCharPointer(
		char** _Obj, 
		char** source)
	{
		(*_Obj) = (*source);
	}

	internal static unsafe void AssignWideChar(
		char* _Left, 
		char* _Right)
	{
		(*_Left) = (*_Right);
	}

	internal static System.UInt64 PassThroughSize(
	    System.UInt64 _Len)
	{
		return _Len;
	}

	internal static unsafe char* PassThroughCharPtr(
		char* _Ptr)
	{
		return _Ptr;
	}

	/// <summary>
	/// Treats the adapter address as a StdNode and asks GetStringDataPointer for its character
	/// data. The cast performs no check, so the adapter's memory is read as if it were a node.
	/// </summary>
	internal static unsafe char* GetStringDataFromAdapterB(
		std.StdAllocatorAdapterB* adapter)
	{
		return GetStringDataPointer((std.StdNode*)adapter);
	}

	/// <summary>
	/// Same contract as SafeMemoryCopy. For example, with _SourceSize 0 it returns 0 even if
	/// _Destination and _Source are both null, and errno is not touched.
	/// </summary>
	internal static unsafe int SecureMemoryCopy(
		void* _Destination, 
		System.UInt64 _DestinationSize, 
		void* _Source, 
		System.UInt64 _SourceSize)
	{
		if ((_SourceSize == 0UL))
		{
		        return 0;
		}
		
		if ((_Destination == null))
		{
		        (*_errno()) = 22;
		        _invalid_parameter_noinfo();
		        return 22;
		}
		
		if ((_Source == null))
		{
		        (*_errno()) = 22;
		        _invalid_parameter_noinfo();
		        return 22;
		}
		
		if ((_DestinationSize < _SourceSize))
		{
		    // Source too long for destination.
		        (*_errno()) = 34;
		        _invalid_parameter_noinfo();
		        return 34;
		    }
		    else
		    {
			memmove(_Destination, _Source, _SourceSize);
			return 0;
		}
	}

	/// <summary>
	/// Creates a new ProjectModel around the native project address on every call, with false as
	/// the second constructor argument. pObj is not dereferenced here, so a null pointer is passed
	/// on as a zero IntPtr.
	/// </summary>
	internal static unsafe Autodesk.Gis.Map.Project.ProjectModel WrapProjectModel(
	    AcMapProject* pObj)
	{
		System.IntPtr ptr = new System.IntPtr(((void*)(pObj)));
		return new Autodesk.Gis.Map.Project.ProjectModel(ptr, false);
	}

	/// <summary>
	/// Same checks as SafeMemoryCopy. errno is written only on the failing paths, so a successful
	/// call leaves any earlier errno value in place.
	/// </summary>
	internal static unsafe int RangeCheckedCopy(
		void* _Destination, 
		System.UInt64 _DestinationSize, 
		void* _Source, 
		System.UInt64 _SourceSize)
	{
		if ((_SourceSize == 0UL))
		{
		        return 0;
		}
		
		if ((_Destination == null))
		{
		        (*_errno()) = 22;
		        _invalid_parameter_noinfo();
		        return 22;
		}
		
		if ((_Source == null))
		{
		        (*_errno()) = 22;
		        _invalid_parameter_noinfo();
		        return 22;
		}
		
		if ((_DestinationSize < _SourceSize))
		{
		    // Source too long for destination.
		        (*_errno()) = 34;
		        _invalid_parameter_noinfo();
		        return 34;
		}
		
		memmove(_Destination, _Source, _SourceSize);
		return 0;
	}

	/// <summary>
	/// Recovers the managed DisplayManager behind a native handle. StoreDisplayManagerHandle puts a
	/// GCHandle, as a raw pointer, into the handle's first pointer-sized field. GCHandle.FromIntPtr
	/// turns that back into a GCHandle, and Target yields the object. The slot must have been
	/// filled by StoreDisplayManagerHandle and not yet cleared by FreeDisplayManagerHandle, because
	/// a null slot makes FromIntPtr throw InvalidOperationException.
	/// </summary>
	[System.Security.SecuritySafeCritical()]
	internal static unsafe Autodesk.Gis.Map.DisplayManagement.DisplayManager GetDisplayManagerFromHandle(
		DisplayManagerHandle* handle)
	{
		System.IntPtr ptr = new System.IntPtr((*((void**)handle)));
		System.Runtime.InteropServices.GCHandle gcHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(ptr);
		// The cast throws InvalidCastException if the GCHandle targets an object of another type.
		return (Autodesk.Gis.Map.DisplayManagement.DisplayManager)gcHandle.Target;
	}

	/// <summary>
	/// Releases the GCHandle stored by StoreDisplayManagerHandle, so the handle no longer keeps the
	/// DisplayManager reachable, and then nulls the slot.
	/// </summary>
	[System.Diagnostics.DebuggerStepThrough()]
	[System.Security.SecurityCritical()]
	internal static unsafe void FreeDisplayManagerHandle(
		DisplayManagerHandle* handle)
	{
		System.IntPtr ptr = new System.IntPtr((*((void**)handle)));
		System.Runtime.InteropServices.GCHandle gcHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(ptr);
		// The GCHandle is freed first and the slot cleared after. A second Free on the same slot
		// then finds null and throws in FromIntPtr instead of freeing a stale handle.
		gcHandle.Free();
		(*((void**)handle)) = null;
	}

	/// <summary>
	/// Allocates a normal (not pinned) GCHandle for t. This keeps the DisplayManager reachable
	/// while native code holds only the raw value, which is written into the handle's first field.
	/// Any earlier value in the slot is overwritten without being freed, so each store has to be
	/// matched by one FreeDisplayManagerHandle.
	/// </summary>
	internal static unsafe DisplayManagerHandle* StoreDisplayManagerHandle(
		DisplayManagerHandle* handle, 
		Autodesk.Gis.Map.DisplayManagement.DisplayManager t)
	{
		System.IntPtr ptr = System.Runtime.InteropServices.GCHandle.ToIntPtr(System.Runtime.InteropServices.GCHandle.Alloc((object)t));
		(*((void**)handle)) = ptr.ToPointer();
		// Returns the same handle pointer it received.
		return handle;
	}

	/// <summary>
	/// Reads the native database address from the Database wrapper's UnmanagedObject, without
	/// copying anything.
	/// </summary>
	internal static unsafe AcDbDatabase* GetDatabasePointer(
	    Autodesk.AutoCAD.DatabaseServices.Database pObj)
	{
		System.IntPtr ptr = pObj.UnmanagedObject;
		return (AcDbDatabase*)ptr.ToPointer();
	}

	/// <summary>
	/// Like the other wrap methods, this creates a fresh managed Map over the native address on
	/// every call. Two calls with one pointer give two distinct wrapper objects.
	/// </summary>
	internal static unsafe Autodesk.Gis.Map.DisplayManagement.Map WrapMap(
		AcMapDMMap* pObj)
	{
		System.IntPtr ptr = new System.IntPtr(((void*)(pObj)));
		return new Autodesk.Gis.Map.DisplayManagement.Map(ptr, false);
	}

	internal static unsafe Autodesk.Gis.Map.DisplayManagement.StyleLibrary WrapStyleLibrary(
		AcMapDMStyleLibrary* pObj)
	{
		System.IntPtr ptr = new System.IntPtr(((void*)(pObj)));
		return new Autodesk.Gis.Map.DisplayManagement.StyleLibrary(ptr, false);
	}

	internal static unsafe Autodesk.Gis.Map.DisplayManagement.StyleCategory WrapStyleCategory(
		AcMapDMStyleCategory* pObj)
	{
		System.IntPtr ptr = new System.IntPtr(((void*)(pObj)));
		return new Autodesk.Gis.Map.DisplayManagement.StyleCategory(ptr, false);
	}

	internal static unsafe Autodesk.Gis.Map.DisplayManagement.Style WrapStyle(
		AcMapDMStyle* pObj)
	{
		System.IntPtr ptr = new System.IntPtr(((void*)(pObj)));
		return new Autodesk.Gis.Map.DisplayManagement.Style(ptr, false);
	}

	/// <summary>
	/// Same contract as SafeMemoryCopy. A 64-byte destination takes a source of up to 64 bytes,
	/// while a 65-byte source returns 34 and leaves the destination untouched.
	/// </summary>
	internal static unsafe int StrictMemoryCopy(
		void* _Destination, 
		System.UInt64 _DestinationSize, 
		void* _Source, 
		System.UInt64 _SourceSize)
	{
		if ((_SourceSize == 0UL))
		{
		        return 0;
		}
		
		if ((_Destination == null))
		{
		        (*_errno()) = 22;
		        _invalid_parameter_noinfo();
		        return 22;
		}
		
		if ((_Source == null))
		{
		        (*_errno()) = 22;
		        _invalid_parameter_noinfo();
		        return 22;
		}
		
		if ((_DestinationSize < _SourceSize))
		{
		    // Source too long for destination.
		        (*_errno()) = 34;
		        _invalid_parameter_noinfo();
		        return 34;
		}
		
		memmove(_Destination, _Source, _SourceSize);
		return 0;
	}

	/// <summary>
	/// Returns the native AcDbEntity address behind an Entity wrapper by reinterpreting its
	/// UnmanagedObject.
	/// </summary>
	internal static unsafe AcDbEntity* GetEntityPointer(
	    Autodesk.AutoCAD.DatabaseServices.Entity pObj)
	{
		System.IntPtr ptr = pObj.UnmanagedObject;
		return (AcDbEntity*)ptr.ToPointer();
	}

	/// <summary>
	/// Same outcomes as SafeMemoryCopy, with the final copy placed in the else branch of the size
	/// test.
	/// </summary>
	internal static unsafe int VerifiedMemoryCopy(
		void* _Destination, 
		System.UInt64 _DestinationSize, 
		void* _Source, 
		System.UInt64 _SourceSize)
	{
		if ((_SourceSize == 0UL))
		{
		        return 0;
		}
		
		if ((_Destination == null))
		{
		        (*_errno()) = 22;
		        _invalid_parameter_noinfo();
		        return 22;
		}
		
		if ((_Source == null))
		{
		        (*_errno()) = 22;
		        _invalid_parameter_noinfo();
		        return 22;
		}
		
		if ((_DestinationSize < _SourceSize))
		{
		    // Source too long for destination.
		        (*_errno()) = 34;
		        _invalid_parameter_noinfo();
		        return 34;
		    }
		    else
		    {
			memmove(_Destination, _Source, _SourceSize);
			return 0;
		}
	}

	/// <summary>
	/// The SafeMemoryCopy contract written as nested if/else. Each later test sits in the else of
	/// the one before, so the checks still run in the order zero size, destination, source, size,
	/// and stop at the first failure.
	/// </summary>
	internal static unsafe int CheckedCopyBlock(
		void* _Destination, 
		System.UInt64 _DestinationSize, 
		void* _Source, 
		System.UInt64 _SourceSize)
	{
		if ((_SourceSize == 0UL))
		{
		        return 0;
		    }
		    else
		    {
			if ((_Destination == null))
			{
			        (*_errno()) = 22;
			        _invalid_parameter_noinfo();
			        return 22;
			    }
			    else
			    {
				if ((_Source == null))
				{
				        (*_errno()) = 22;
				        _invalid_parameter_noinfo();
				        return 22;
				    }
				    else
				    {
					if ((_DestinationSize < _SourceSize))
					{
					    // Source too long for destination.
					        (*_errno()) = 34;
					        _invalid_parameter_noinfo();
					        return 34;
					    }
					    else
					    {
						// This is reached only with a nonzero size, two non-null pointers and
						// enough room in the destination.
						memmove(_Destination, _Source, _SourceSize);
						return 0;
					}
				}
			}
		}
	}

	/// <summary>
	/// The body is empty, so the storage at where is not released.
	/// </summary>
	internal static unsafe void PlacementDelete(
		void* pointer, 
		void* where, 
		MsvcPlacementRuntime.__clr_placement_new_t placement)
	{
	}

	/// <summary>
	/// Placement form that allocates nothing and returns _Where as the object's address. size and
	/// placement are not read, so the storage at _Where has to be provided by the caller.
	/// </summary>
	internal static unsafe void* PlacementNew(
		System.UInt64 size, 
		void* _Where, 
		MsvcPlacementRuntime.__clr_placement_new_t placement)
	{
		return _Where;
	}

	/// <summary>
	/// Flat form of the SafeMemoryCopy contract. _SourceSize is a byte count passed straight to
	/// memmove, so callers copying typed elements multiply by the element size first.
	/// </summary>
	internal static unsafe int CheckedCopyRange(
		void* _Destination, 
		System.UInt64 _DestinationSize, 
		void* _Source, 
		System.UInt64 _SourceSize)
	{
		if ((_SourceSize == 0UL))
		{
		        return 0;
		}
		
		if ((_Destination == null))
		{
		        (*_errno()) = 22;
		        _invalid_parameter_noinfo();
		        return 22;
		}
		
		if ((_Source == null))
		{
		        (*_errno()) = 22;
		        _invalid_parameter_noinfo();
		        return 22;
		}
		
		if ((_DestinationSize < _SourceSize))
		{
		    // Source too long for destination.
		        (*_errno()) = 34;
		        _invalid_parameter_noinfo();
		        return 34;
		}
		
		memmove(_Destination, _Source, _SourceSize);
		return 0;
	}

	/// <summary>
	/// Same contract as SafeMemoryCopy. A failed call both returns the code and leaves it in errno,
	/// so a caller may check either one.
	/// </summary>
	internal static unsafe int CheckedCopyBytes(
		void* _Destination, 
		System.UInt64 _DestinationSize, 
		void* _Source, 
		System.UInt64 _SourceSize)
	{
		if ((_SourceSize == 0UL))
		{
		        return 0;
		}
		
		if ((_Destination == null))
		{
		        (*_errno()) = 22;
		        _invalid_parameter_noinfo();
		        return 22;
		}
		
		if ((_Source == null))
		{
		        (*_errno()) = 22;
		        _invalid_parameter_noinfo();
		        return 22;
		}
		
		if ((_DestinationSize < _SourceSize))
		{
		    // Source too long for destination.
		        (*_errno()) = 34;
		        _invalid_parameter_noinfo();
		        return 34;
		}
		
		memmove(_Destination, _Source, _SourceSize);
		return 0;
	}

	/// <summary>
	/// Returns the native AcMapDMItem address held by the Item wrapper.
	/// </summary>
	internal static unsafe AcMapDMItem* GetItemPointer(
	    Autodesk.Gis.Map.DisplayManagement.Item pObj)
	{
		System.IntPtr ptr = pObj.UnmanagedObject;
		return (AcMapDMItem*)ptr.ToPointer();
	}

	/// <summary>
	/// Reads the native item iterator address out of the ItemIterator wrapper's UnmanagedObject.
	/// </summary>
	internal static unsafe AcMapDMAllItemsIterator* GetItemIteratorPointer(
	    Autodesk.Gis.Map.DisplayManagement.ItemIterator pObj)
	{
		System.IntPtr ptr = pObj.UnmanagedObject;
		return (AcMapDMAllItemsIterator*)ptr.ToPointer();
	}

	/// <summary>
	/// Nested if/else form of the SafeMemoryCopy contract. A null destination returns 22 before the
	/// source pointer is looked at.
	/// </summary>
	internal static unsafe int CheckedCopyUnits(
		void* _Destination, 
		System.UInt64 _DestinationSize, 
		void* _Source, 
		System.UInt64 _SourceSize)
	{
		if ((_SourceSize == 0UL))
		{
		        return 0;
		    }
		    else
		    {
			if ((_Destination == null))
			{
			        (*_errno()) = 22;
			        _invalid_parameter_noinfo();
			        return 22;
			    }
			    else
			    {
				if ((_Source == null))
				{
				        (*_errno()) = 22;
				        _invalid_parameter_noinfo();
				        return 22;
				    }
				    else
				    {
					if ((_DestinationSize < _SourceSize))
					{
					    // Source too long for destination.
					        (*_errno()) = 34;
					        _invalid_parameter_noinfo();
					        return 34;
					    }
					    else
					    {
						memmove(_Destination, _Source, _SourceSize);
						return 0;
					}
				}
			}
		}
	}

	/// <summary>
	/// Nested form of the same checks. Traced: with _DestinationSize 10, _SourceSize 4 and both
	/// pointers set, it passes every test and moves 4 bytes, leaving destination bytes 4 through 9
	/// as they were.
	/// </summary>
	internal static unsafe int CheckedCopyBuffer(
		void* _Destination, 
		System.UInt64 _DestinationSize, 
		void* _Source, 
		System.UInt64 _SourceSize)
	{
		if ((_SourceSize == 0UL))
		{
		        return 0;
		    }
		    else
		    {
			if ((_Destination == null))
			{
			        (*_errno()) = 22;
			        _invalid_parameter_noinfo();
			        return 22;
			    }
			    else
			    {
				if ((_Source == null))
				{
				        (*_errno()) = 22;
				        _invalid_parameter_noinfo();
				        return 22;
				    }
				    else
				    {
					if ((_DestinationSize < _SourceSize))
					{
					    // Source too long for destination.
					        (*_errno()) = 34;
					        _invalid_parameter_noinfo();
					        return 34;
					    }
					    else
					    {
						memmove(_Destination, _Source, _SourceSize);
						return 0;
					}
				}
			}
		}
	}

	/// <summary>
	/// Returns the native AcMapDMMap address held by the Map wrapper.
	/// </summary>
	internal static unsafe AcMapDMMap* GetMapPointer(
	    Autodesk.Gis.Map.DisplayManagement.Map pObj)
	{
		System.IntPtr ptr = pObj.UnmanagedObject;
		return (AcMapDMMap*)ptr.ToPointer();
	}

	/// <summary>
	/// Same contract and check order as CheckedCopyBlock, laid out as nested else branches.
	/// </summary>
	internal static unsafe int CheckedCopySpan(
		void* _Destination, 
		System.UInt64 _DestinationSize, 
		void* _Source, 
		System.UInt64 _SourceSize)
	{
		if ((_SourceSize == 0UL))
		{
		        return 0;
		    }
		    else
		    {
			if ((_Destination == null))
			{
			        (*_errno()) = 22;
			        _invalid_parameter_noinfo();
			        return 22;
			    }
			    else
			    {
				if ((_Source == null))
				{
				        (*_errno()) = 22;
				        _invalid_parameter_noinfo();
				        return 22;
				    }
				    else
				    {
					if ((_DestinationSize < _SourceSize))
					{
					    // Source too long for destination.
					        (*_errno()) = 34;
					        _invalid_parameter_noinfo();
					        return 34;
					    }
					    else
					    {
						memmove(_Destination, _Source, _SourceSize);
						return 0;
					}
				}
			}
		}
	}

	/// <summary>
	/// Same GCHandle round trip as GetDisplayManagerFromHandle, for a CMgdDMMapEventImpl stored by
	/// StoreMapEventHandle. The slot must be filled and not yet freed.
	/// </summary>
	[System.Security.SecuritySafeCritical()]
	internal static unsafe Autodesk.Gis.Map.DisplayManagement.CMgdDMMapEventImpl GetMapEventFromHandle(
		MapEventHandle* handle)
	{
		System.IntPtr ptr = new System.IntPtr((*((void**)handle)));
		System.Runtime.InteropServices.GCHandle gcHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(ptr);
		return (Autodesk.Gis.Map.DisplayManagement.CMgdDMMapEventImpl)gcHandle.Target;
	}

	/// <summary>
	/// Frees the GCHandle set by StoreMapEventHandle and nulls the slot. A later
	/// GetMapEventFromHandle on this handle then throws rather than reading a freed handle.
	/// </summary>
	[System.Diagnostics.DebuggerStepThrough()]
	[System.Security.SecurityCritical()]
	internal static unsafe void FreeMapEventHandle(
		MapEventHandle* handle)
	{
		System.IntPtr ptr = new System.IntPtr((*((void**)handle)));
		System.Runtime.InteropServices.GCHandle gcHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(ptr);
		gcHandle.Free();
		(*((void**)handle)) = null;
	}

	/// <summary>
	/// Allocates a normal GCHandle for t so the event object stays reachable while native code
	/// holds only the raw value. It stores that value in the handle's first field and returns the
	/// handle. An earlier value in the slot is overwritten, not freed.
	/// </summary>
	internal static unsafe MapEventHandle* StoreMapEventHandle(
		MapEventHandle* handle, 
		Autodesk.Gis.Map.DisplayManagement.CMgdDMMapEventImpl t)
	{
		System.IntPtr ptr = System.Runtime.InteropServices.GCHandle.ToIntPtr(System.Runtime.InteropServices.GCHandle.Alloc((object)t));
		(*((void**)handle)) = ptr.ToPointer();
		return handle;
	}

	/// <summary>
	/// Reads the native draw-order iterator address from the nested DrawOrderEnumerator wrapper.
	/// </summary>
	internal static unsafe AcMapDMAllDrawOrderItemsIterator* GetDrawOrderEnumeratorPointer(
	    Autodesk.Gis.Map.DisplayManagement.Map.DrawOrderEnumerator pObj)
	{
		System.IntPtr ptr = pObj.UnmanagedObject;
		return (AcMapDMAllDrawOrderItemsIterator*)ptr.ToPointer();
	}

	/// <summary>
	/// Returns the native AcMapDMElement address behind an Element wrapper.
	/// </summary>
	internal static unsafe AcMapDMElement* GetElementPointer(
	    Autodesk.Gis.Map.DisplayManagement.Element pObj)
	{
		System.IntPtr ptr = pObj.UnmanagedObject;
		return (AcMapDMElement*)ptr.ToPointer();
	}

	/// <summary>
	/// Returns the native AcDbIdMapping address behind an IdMapping wrapper, without copying
	/// anything.
	/// </summary>
	internal static unsafe AcDbIdMapping* GetIdMappingPointer(
	    Autodesk.AutoCAD.DatabaseServices.IdMapping pObj)
	{
		System.IntPtr ptr = pObj.UnmanagedObject;
		return (AcDbIdMapping*)ptr.ToPointer();
	}

	/// <summary>
	/// Creates a new Item wrapper over the native address on every call, with false as the second
	/// constructor argument.
	/// </summary>
	internal static unsafe Autodesk.Gis.Map.DisplayManagement.Item WrapItem(
		AcMapDMItem* pObj)
	{
		System.IntPtr ptr = new System.IntPtr(((void*)(pObj)));
		return new Autodesk.Gis.Map.DisplayManagement.Item(ptr, false);
	}

	internal static unsafe Autodesk.Gis.Map.DisplayManagement.Element WrapElement(
		AcMapDMElement* pObj)
	{
		System.IntPtr ptr = new System.IntPtr(((void*)(pObj)));
		return new Autodesk.Gis.Map.DisplayManagement.Element(ptr, false);
	}

	internal static unsafe Autodesk.Gis.Map.DisplayManagement.StyleReference WrapStyleReference(
		AcMapDMStyleReference* pObj)
	{
		System.IntPtr ptr = new System.IntPtr(((void*)(pObj)));
		return new Autodesk.Gis.Map.DisplayManagement.StyleReference(ptr, false);
	}

	/// <summary>
	/// Flat form of the SafeMemoryCopy contract. On success it returns 0 without setting errno.
	/// </summary>
	internal static unsafe int CheckedCopyChunk(
		void* _Destination, 
		System.UInt64 _DestinationSize, 
		void* _Source, 
		System.UInt64 _SourceSize)
	{
		if ((_SourceSize == 0UL))
		{
		        return 0;
		}
		
		if ((_Destination == null))
		{
		        (*_errno()) = 22;
		        _invalid_parameter_noinfo();
		        return 22;
		}
		
		if ((_Source == null))
		{
		        (*_errno()) = 22;
		        _invalid_parameter_noinfo();
		        return 22;
		}
		
		if ((_DestinationSize < _SourceSize))
		{
		    // Source too long for destination.
		        (*_errno()) = 34;
		        _invalid_parameter_noinfo();
		        return 34;
		}
		
		memmove(_Destination, _Source, _SourceSize);
		return 0;
	}

	/// <summary>
	/// Same contract as SafeMemoryCopy. Only the final size test uses an else branch, and the
	/// outcome is unchanged.
	/// </summary>
	internal static unsafe int CheckedCopySegment(
		void* _Destination, 
		System.UInt64 _DestinationSize, 
		void* _Source, 
		System.UInt64 _SourceSize)
	{
		if ((_SourceSize == 0UL))
		{
		        return 0;
		}
		
		if ((_Destination == null))
		{
		        (*_errno()) = 22;
		        _invalid_parameter_noinfo();
		        return 22;
		}
		
		if ((_Source == null))
		{
		        (*_errno()) = 22;
		        _invalid_parameter_noinfo();
		        return 22;
		}
		
		if ((_DestinationSize < _SourceSize))
		{
		    // Source too long for destination.
		        (*_errno()) = 34;
		        _invalid_parameter_noinfo();
		        return 34;
		    }
		    else
		    {
			memmove(_Destination, _Source, _SourceSize);
			return 0;
		}
	}

	/// <summary>
	/// Same checks and codes as SafeMemoryCopy. A 0 result means exactly _SourceSize bytes were
	/// moved.
	/// </summary>
	internal static unsafe int CheckedCopyPayload(
		void* _Destination, 
		System.UInt64 _DestinationSize, 
		void* _Source, 
		System.UInt64 _SourceSize)
	{
		if ((_SourceSize == 0UL))
		{
		        return 0;
		}
		
		if ((_Destination == null))
		{
		        (*_errno()) = 22;
		        _invalid_parameter_noinfo();
		        return 22;
		}
		
		if ((_Source == null))
		{
		        (*_errno()) = 22;
		        _invalid_parameter_noinfo();
		        return 22;
		}
		
		if ((_DestinationSize < _SourceSize))
		{
		    // Source too long for destination.
		        (*_errno()) = 34;
		        _invalid_parameter_noinfo();
		        return 34;
		    }
		    else
		    {
			memmove(_Destination, _Source, _SourceSize);
			return 0;
		}
	}

	/// <summary>
	/// Nested if/else form of the bounded copy, with the same four checks in the same order as
	/// CheckedCopyBlock.
	/// </summary>
	internal static unsafe int CheckedCopyFrame(
		void* _Destination, 
		System.UInt64 _DestinationSize, 
		void* _Source, 
		System.UInt64 _SourceSize)
	{
		if ((_SourceSize == 0UL))
		{
		        return 0;
		    }
		    else
		    {
			if ((_Destination == null))
			{
			        (*_errno()) = 22;
			        _invalid_parameter_noinfo();
			        return 22;
			    }
			    else
			    {
				if ((_Source == null))
				{
				        (*_errno()) = 22;
				        _invalid_parameter_noinfo();
				        return 22;
				    }
				    else
				    {
					if ((_DestinationSize < _SourceSize))
					{
					    // Source too long for destination.
					        (*_errno()) = 34;
					        _invalid_parameter_noinfo();
					        return 34;
					    }
					    else
					    {
						memmove(_Destination, _Source, _SourceSize);
						return 0;
					}
				}
			}
		}
	}

	/// <summary>
	/// Same contract as SafeMemoryCopy. A destination exactly as large as the source passes the
	/// size test.
	/// </summary>
	internal static unsafe int CheckedCopyRegion(
		void* _Destination, 
		System.UInt64 _DestinationSize, 
		void* _Source, 
		System.UInt64 _SourceSize)
	{
		if ((_SourceSize == 0UL))
		{
		        return 0;
		}
		
		if ((_Destination == null))
		{
		        (*_errno()) = 22;
		        _invalid_parameter_noinfo();
		        return 22;
		}
		
		if ((_Source == null))
		{
		        (*_errno()) = 22;
		        _invalid_parameter_noinfo();
		        return 22;
		}
		
		if ((_DestinationSize < _SourceSize))
		{
		    // Source too long for destination.
		        (*_errno()) = 34;
		        _invalid_parameter_noinfo();
		        return 34;
		    }
		    else
		    {
			memmove(_Destination, _Source, _SourceSize);
			return 0;
		}
	}

	/// <summary>
	/// Nested form of the bounded copy. A zero _SourceSize returns 0 before either pointer is
	/// examined.
	/// </summary>
	internal static unsafe int CheckedCopyStream(
		void* _Destination, 
		System.UInt64 _DestinationSize, 
		void* _Source, 
		System.UInt64 _SourceSize)
	{
		if ((_SourceSize == 0UL))
		{
		        return 0;
		    }
		    else
		    {
			if ((_Destination == null))
			{
			        (*_errno()) = 22;
			        _invalid_parameter_noinfo();
			        return 22;
			    }
			    else
			    {
				if ((_Source == null))
				{
				        (*_errno()) = 22;
				        _invalid_parameter_noinfo();
				        return 22;
				    }
				    else
				    {
					if ((_DestinationSize < _SourceSize))
					{
					    // Source too long for destination.
					        (*_errno()) = 34;
					        _invalid_parameter_noinfo();
					        return 34;
					    }
					    else
					    {
						memmove(_Destination, _Source, _SourceSize);
						return 0;
					}
				}
			}
		}
	}

	/// <summary>
	/// Same empty placement delete as the MsvcPlacementRuntime overload, selected by the
	/// MsvcPlacementRuntimeAlt tag type.
	/// </summary>
	internal static unsafe void PlacementDelete(
		void* pointer, 
		void* where, 
		MsvcPlacementRuntimeAlt.__clr_placement_new_t placement)
	{
	}

	/// <summary>
	/// This overload differs only in the tag type. It likewise returns _Where and allocates
	/// nothing.
	/// </summary>
	internal static unsafe void* PlacementNew(
		System.UInt64 size, 
		void* _Where, 
		MsvcPlacementRuntimeAlt.__clr_placement_new_t placement)
	{
		return _Where;
	}

	/// <summary>
	/// Nested form of the SafeMemoryCopy contract. Failures return 22 or 34, and the destination is
	/// left untouched.
	/// </summary>
	internal static unsafe int CheckedCopyTarget(
		void* _Destination, 
		System.UInt64 _DestinationSize, 
		void* _Source, 
		System.UInt64 _SourceSize)
	{
		if ((_SourceSize == 0UL))
		{
		        return 0;
		    }
		    else
		    {
			if ((_Destination == null))
			{
			        (*_errno()) = 22;
			        _invalid_parameter_noinfo();
			        return 22;
			    }
			    else
			    {
				if ((_Source == null))
				{
				        (*_errno()) = 22;
				        _invalid_parameter_noinfo();
				        return 22;
				    }
				    else
				    {
					if ((_DestinationSize < _SourceSize))
					{
					    // Source too long for destination.
					        (*_errno()) = 34;
					        _invalid_parameter_noinfo();
					        return 34;
					    }
					    else
					    {
						memmove(_Destination, _Source, _SourceSize);
						return 0;
					}
				}
			}
		}
	}

	/// <summary>
	/// Same nested checks as CheckedCopyBlock. The source pointer is tested only after the
	/// destination passes.
	/// </summary>
	internal static unsafe int CheckedCopySource(
		void* _Destination, 
		System.UInt64 _DestinationSize, 
		void* _Source, 
		System.UInt64 _SourceSize)
	{
		if ((_SourceSize == 0UL))
		{
		        return 0;
		    }
		    else
		    {
			if ((_Destination == null))
			{
			        (*_errno()) = 22;
			        _invalid_parameter_noinfo();
			        return 22;
			    }
			    else
			    {
				if ((_Source == null))
				{
				        (*_errno()) = 22;
				        _invalid_parameter_noinfo();
				        return 22;
				    }
				    else
				    {
					if ((_DestinationSize < _SourceSize))
					{
					    // Source too long for destination.
					        (*_errno()) = 34;
					        _invalid_parameter_noinfo();
					        return 34;
					    }
					    else
					    {
						memmove(_Destination, _Source, _SourceSize);
						return 0;
					}
				}
			}
		}
	}

	/// <summary>
	/// Nested bounded copy. With a 4-byte destination and an 8-byte source it returns 34 after
	/// setting errno.
	/// </summary>
	internal static unsafe int CheckedCopyMemory(
		void* _Destination, 
		System.UInt64 _DestinationSize, 
		void* _Source, 
		System.UInt64 _SourceSize)
	{
		if ((_SourceSize == 0UL))
		{
		        return 0;
		    }
		    else
		    {
			if ((_Destination == null))
			{
			        (*_errno()) = 22;
			        _invalid_parameter_noinfo();
			        return 22;
			    }
			    else
			    {
				if ((_Source == null))
				{
				        (*_errno()) = 22;
				        _invalid_parameter_noinfo();
				        return 22;
				    }
				    else
				    {
					if ((_DestinationSize < _SourceSize))
					{
					    // Source too long for destination.
					        (*_errno()) = 34;
					        _invalid_parameter_noinfo();
					        return 34;
					    }
					    else
					    {
						memmove(_Destination, _Source, _SourceSize);
						return 0;
					}
				}
			}
		}
	}

	/// <summary>
	/// Returns the native AcMapDMStyleCategory address held by the StyleCategory wrapper.
	/// </summary>
	internal static unsafe AcMapDMStyleCategory* GetStyleCategoryPointer(
	    Autodesk.Gis.Map.DisplayManagement.StyleCategory pObj)
	{
		System.IntPtr ptr = pObj.UnmanagedObject;
		return (AcMapDMStyleCategory*)ptr.ToPointer();
	}

	/// <summary>
	/// Same contract as SafeMemoryCopy. _SourceSize counts bytes, not 2-byte or wider units.
	/// </summary>
	internal static unsafe int CheckedCopyWords(
		void* _Destination, 
		System.UInt64 _DestinationSize, 
		void* _Source, 
		System.UInt64 _SourceSize)
	{
		if ((_SourceSize == 0UL))
		{
		        return 0;
		}
		
		if ((_Destination == null))
		{
		        (*_errno()) = 22;
		        _invalid_parameter_noinfo();
		        return 22;
		}
		
		if ((_Source == null))
		{
		        (*_errno()) = 22;
		        _invalid_parameter_noinfo();
		        return 22;
		}
		
		if ((_DestinationSize < _SourceSize))
		{
		    // Source too long for destination.
		        (*_errno()) = 34;
		        _invalid_parameter_noinfo();
		        return 34;
		    }
		    else
		    {
			memmove(_Destination, _Source, _SourceSize);
			return 0;
		}
	}

	/// <summary>
	/// Nested bounded copy with the SafeMemoryCopy return codes: 0, 22 or 34.
	/// </summary>
	internal static unsafe int CheckedCopyItems(
		void* _Destination, 
		System.UInt64 _DestinationSize, 
		void* _Source, 
		System.UInt64 _SourceSize)
	{
		if ((_SourceSize == 0UL))
		{
		        return 0;
		    }
		    else
		    {
			if ((_Destination == null))
			{
			        (*_errno()) = 22;
			        _invalid_parameter_noinfo();
			        return 22;
			    }
			    else
			    {
				if ((_Source == null))
				{
				        (*_errno()) = 22;
				        _invalid_parameter_noinfo();
				        return 22;
				    }
				    else
				    {
					if ((_DestinationSize < _SourceSize))
					{
					    // Source too long for destination.
					        (*_errno()) = 34;
					        _invalid_parameter_noinfo();
					        return 34;
					    }
					    else
					    {
						memmove(_Destination, _Source, _SourceSize);
						return 0;
					}
				}
			}
		}
	}

	/// <summary>
	/// Nested bounded copy. Overlapping ranges are handled because the final step is memmove.
	/// </summary>
	internal static unsafe int CheckedCopyElements(
		void* _Destination, 
		System.UInt64 _DestinationSize, 
		void* _Source, 
		System.UInt64 _SourceSize)
	{
		if ((_SourceSize == 0UL))
		{
		        return 0;
		    }
		    else
		    {
			if ((_Destination == null))
			{
			        (*_errno()) = 22;
			        _invalid_parameter_noinfo();
			        return 22;
			    }
			    else
			    {
				if ((_Source == null))
				{
				        (*_errno()) = 22;
				        _invalid_parameter_noinfo();
				        return 22;
				    }
				    else
				    {
					if ((_DestinationSize < _SourceSize))
					{
					    // Source too long for destination.
					        (*_errno()) = 34;
					        _invalid_parameter_noinfo();
					        return 34;
					    }
					    else
					    {
						memmove(_Destination, _Source, _SourceSize);
						return 0;
					}
				}
			}
		}
	}

	/// <summary>
	/// Returns the native thematic data-value address behind the ThematicTableItemDataValue
	/// wrapper.
	/// </summary>
	internal static unsafe AcMapDMThematicTableItemDataValue* GetThematicDataValuePointer(
	    Autodesk.Gis.Map.DisplayManagement.ThematicTableItemDataValue pObj)
	{
		System.IntPtr ptr = pObj.UnmanagedObject;
		return (AcMapDMThematicTableItemDataValue*)ptr.ToPointer();
	}

	/// <summary>
	/// Returns the native legend-text address behind the ThematicTableItemLegendText wrapper by
	/// reinterpreting its UnmanagedObject.
	/// </summary>
	internal static unsafe AcMapDMThematicTableItemLegendText* GetThematicLegendTextPointer(
	    Autodesk.Gis.Map.DisplayManagement.ThematicTableItemLegendText pObj)
	{
		System.IntPtr ptr = pObj.UnmanagedObject;
		return (AcMapDMThematicTableItemLegendText*)ptr.ToPointer();
	}
}
