/*
 * Provides low-level helpers over native memory. Four byte-copy routines check their sizes and
 * pointers and return errno-style codes. Slots carry managed DrawingSet, ProjectModel and
 * QueryLibrary objects as GCHandle values stored in 8-byte native fields: a Write* call allocates
 * the handle, Read* rebuilds it to reach the object, Copy* allocates a second handle for the same
 * target, and Free* releases it and zeroes the slot, so each slot must be written before it is
 * read and freed once. Node stores use 48-byte blocks from the Allocate* routines, which reject
 * counts that would overflow and split requests between two allocators by size; Deallocate*
 * routines return blocks with the same 48-byte size. Most remaining methods are one-line casts,
 * identity returns and address comparisons that treat a struct's first 8 bytes as a pointer.
 */
using System;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;
using dh;
using Autodesk.AutoCAD.Colors;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;
using Autodesk.Gis.Map.Project;
using Autodesk.Gis.Map.Query;

internal partial class Module1
{
	/// <summary>
	/// Bounds-checked byte copy. It returns 0 on success, or 22 or 34 on failure after setting
	/// errno and calling _invalid_parameter_noinfo.
	/// </summary>
	internal unsafe static int SafeCopyBytes(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
	{
		// The result is kept in num and returned once at the end. The checks run in a fixed order
		// (zero length, null destination, null source, size), so the first failing check decides
		// the code; for example, a null destination together with a too-small destination still
		// gives 22, not 34.
		int num;
		// A zero-length copy succeeds even when either pointer is null, because the pointers are
		// checked only after the length.
		if (_SourceSize == 0L)
		{
			num = 0;
		}
		else
		{
			if (_Destination == null)
			{
				// 22 is the C errno value EINVAL. It is stored in errno and also returned, so
				// callers can use either.
				ref int ptr = ref *(int*)_errno();
				int num2 = 22;
				ptr = num2;
				_invalid_parameter_noinfo();
				num = num2;
			}
			else
			{
				// A null source is only examined once the destination is known to be non-null, so
				// two null pointers are reported by the destination branch; the result is the same
				// 22 either way.
				if (_Source == null)
				{
					ref int ptr2 = ref *(int*)_errno();
					int num3 = 22;
					ptr2 = num3;
					_invalid_parameter_noinfo();
					num = num3;
				}
				else
				{
					// 34 is the C errno value ERANGE. No bytes are written when the destination is
					// too small; the copy is never truncated.
					if (_DestinationSize < _SourceSize)
					{
						ref int ptr3 = ref *(int*)_errno();
						int num4 = 34;
						ptr3 = num4;
						_invalid_parameter_noinfo();
						num = num4;
					}
					else
					{
						// memmove is used, so overlapping source and destination ranges are copied
						// correctly.
						memmove(_Destination, _Source, _SourceSize);
						num = 0;
					}
				}
			}
		}
		int result = num;
		return result;
	}

	/// <summary>
	/// Same checks and error codes as SafeCopyBytes. It also relies on memmove, so overlapping
	/// ranges are allowed.
	/// </summary>
	internal unsafe static int SafeMoveBytes(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
	{
		int num;
		// Worked trace: both pointers set, _DestinationSize 16 and _SourceSize 24 pass the first
		// three checks, fail at 16 < 24, store 34 in errno and return 34 without touching the
		// destination.
		if (_SourceSize == 0L)
		{
			num = 0;
		}
		else
		{
			if (_Destination == null)
			{
				ref int ptr = ref *(int*)_errno();
				int num2 = 22;
				ptr = num2;
				_invalid_parameter_noinfo();
				num = num2;
			}
			else
			{
				if (_Source == null)
				{
					ref int ptr2 = ref *(int*)_errno();
					int num3 = 22;
					ptr2 = num3;
					_invalid_parameter_noinfo();
					num = num3;
				}
				else
				{
					if (_DestinationSize < _SourceSize)
					{
						ref int ptr3 = ref *(int*)_errno();
						int num4 = 34;
						ptr3 = num4;
						_invalid_parameter_noinfo();
						num = num4;
					}
					else
					{
						// Only _SourceSize bytes are moved. With sizes 32 and 16, the first 16
						// destination bytes are replaced and the last 16 keep their earlier
						// contents.
						memmove(_Destination, _Source, _SourceSize);
						num = 0;
					}
				}
			}
		}
		int result = num;
		return result;
	}

	/// <summary>
	/// Same contract as SafeCopyBytes: 0 on success, 22 for a null pointer, 34 when the destination
	/// is shorter than the source.
	/// </summary>
	internal unsafe static int SafeCopyRange(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
	{
		int num;
		if (_SourceSize == 0L)
		{
			num = 0;
		}
		else
		{
			if (_Destination == null)
			{
				ref int ptr = ref *(int*)_errno();
				int num2 = 22;
				ptr = num2;
				_invalid_parameter_noinfo();
				num = num2;
			}
			else
			{
				if (_Source == null)
				{
					ref int ptr2 = ref *(int*)_errno();
					int num3 = 22;
					ptr2 = num3;
					_invalid_parameter_noinfo();
					num = num3;
				}
				else
				{
					// The sizes are unsigned, so there is no negative-size branch; a huge
					// _SourceSize simply fails this comparison and returns 34.
					if (_DestinationSize < _SourceSize)
					{
						ref int ptr3 = ref *(int*)_errno();
						int num4 = 34;
						ptr3 = num4;
						_invalid_parameter_noinfo();
						num = num4;
					}
					else
					{
						memmove(_Destination, _Source, _SourceSize);
						num = 0;
					}
				}
			}
		}
		int result = num;
		return result;
	}

	internal unsafe static ObjectId ReadObjectId(AcDbObjectId* id)
	{
		// The id is carried as the raw 64-bit value of the native id.
		ObjectId result = new ObjectId((IntPtr)(*(long*)id));
		return result;
	}

	[SecuritySafeCritical]
	internal unsafe static DrawingSet ReadDrawingSet(DrawingSetHandle* e)
	{
		// The slot's first 8 bytes hold the handle value as a long. It is turned back into an
		// IntPtr and then into a GCHandle, without copying the target object.
		IntPtr intPtr = new IntPtr(*(long*)e);
		// The stored long is a GCHandle made by WriteDrawingSetHandle. It must not already have
		// been freed by FreeDrawingSetHandle.
		GCHandle gCHandle = (GCHandle)intPtr;
		// If the handle's target is null the cast yields null. A target of some other type makes
		// the cast throw InvalidCastException.
		DrawingSet result = (DrawingSet)gCHandle.Target;
		return result;
	}

	[DebuggerStepThrough]
	[SecurityCritical]
	internal unsafe static void FreeDrawingSetHandle(DrawingSetHandle* e)
	{
		// Converting a zero IntPtr to a GCHandle throws InvalidOperationException. Because the
		// slot is zeroed after Free, a second call on the same slot fails here instead of freeing
		// twice.
		IntPtr intPtr = new IntPtr(*(long*)e);
		GCHandle gCHandle = (GCHandle)intPtr;
		// After Free the handle value is invalid. The slot is zeroed so that later reads see 0
		// instead of a stale handle.
		gCHandle.Free();
		*(long*)e = 0L;
	}

	internal unsafe static DrawingSetHandle* WriteDrawingSetHandle(DrawingSetHandle* e, DrawingSet t)
	{
		// GCHandle.Alloc keeps the DrawingSet reachable until the handle is freed. Every write
		// must be paired with exactly one Free, or the object is never collected.
		IntPtr intPtr = (IntPtr)GCHandle.Alloc(t);
		*(long*)e = (long)intPtr.ToPointer();
		// The same slot pointer is returned so the call can be used directly as an initializer
		// expression.
		return e;
	}

	internal unsafe static AcDbObjectId* ObjectIdAt(NativeObjectIdArray* e, int index)
	{
		// Each AcDbObjectId occupies 8 bytes. Example: index 3 is 24 bytes past the array's base
		// pointer, and no bounds check is made.
		AcDbObjectId* result = (AcDbObjectId*)((long)index * 8L + (long)((void*)(*(long*)e)));
		return result;
	}

	internal unsafe static AcCmColor* ColorUnmanagedPointer(Color pObj)
	{
		// The returned pointer is owned by the Color wrapper and is valid only while that wrapper
		// is alive and not disposed.
		IntPtr unmanagedObject = ((DisposableWrapper)pObj).UnmanagedObject;
		// The pointer is not a copy of the color. Writes through it change the native color held
		// by the wrapper.
		AcCmColor* result = (AcCmColor*)unmanagedObject.ToPointer();
		return result;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal unsafe static bool IsDifferentPointer(std.NodePointer* e, std.NodePointer* _Right)
	{
		// Only the stored 8-byte addresses are compared, not the nodes they point to. Two nodes
		// with equal contents at different addresses count as different.
		bool result = *(long*)e != *(long*)_Right;
		return result;
	}

	internal unsafe static std.NativeBlock8N022* AssignFindResult(std.TreeBaseRef* e, std.NativeBlock8N022* result, void** _Keyval)
	{
		*(long*)result = (long)FindInTreeBase(e, _Keyval);
		// The node pointer returned by FindInTreeBase becomes the whole content of the 8-byte
		// result, which is then returned so callers can use it as the found position.
		return result;
	}

	internal unsafe static std.NativeBlock8N022* AssignCopyPointer(std.TreeBaseRef* e, std.NativeBlock8N022* result)
	{
		*(long*)result = *(long*)e;
		return result;
	}

	internal unsafe static std.NativeBlock8N022* InitNodeHeadLink(std.NativeBlock8N022* e, std.NativeBlock48N052* A_0, std.SlotRef* A_1)
	{
		*(long*)e = (long)((ulong)A_0);
		// Only the node address A_0 goes into the 8-byte link. The resulting value carries no
		// record of the owning list A_1.
		return e;
	}

	internal unsafe static std.NodePointer* InitNodePointer(std.NodePointer* e, std.NativeBlock48N052* A_0, std.SlotRef* A_1)
	{
		*(long*)e = (long)((ulong)A_0);
		return e;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal unsafe static bool IsSamePointer(std.NodePointer* e, std.NodePointer* _Right)
	{
		bool result = *(long*)e == *(long*)_Right;
		return result;
	}

	internal unsafe static std.NodeIterator* InitNodeIterator(std.NodeIterator* e, std.NativeBlock48N052* _Pnode, std.SlotRef* _Plist)
	{
		*(long*)e = (long)_Pnode;
		// The iterator is just the node address. Comparisons such as IsSameIterator therefore
		// match iterators from different containers only by address.
		return e;
	}

	internal unsafe static std.SlotRef* CastToListHead(std.TreeBaseRef* e)
	{
		// The tree base and its list-head view share one address and the cast makes no offset
		// adjustment, so the list-head data must start at the tree base's first byte.
		return (std.SlotRef*)((void*)e);
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal unsafe static bool IsDifferentIterator(std.NodeIterator* e, std.NodeIterator* _Right)
	{
		bool result = *(long*)e != *(long*)_Right;
		return result;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal unsafe static bool IsSameIterator(std.NodeIterator* e, std.NodeIterator* _Right)
	{
		bool result = *(long*)e == *(long*)_Right;
		return result;
	}

	internal unsafe static std.ListIterator* InitListIterator(std.ListIterator* e, std.NativeBlock48N052* A_0, std.SlotRef* A_1)
	{
		*(long*)e = (long)((ulong)A_0);
		return e;
	}

	internal unsafe static void DestroyNodeSlot(std.SlotRef* e, std.NativeBlock48N052* _Ptr)
	{
	}

	internal unsafe static std.NodeAllocator* CastToTreeBase(std.TreeBaseRef* e)
	{
		return (std.NodeAllocator*)((void*)e);
	}

	internal unsafe static std.NodeAllocator* CastToTreeBaseFromHead(std.TreeHeadRef* e)
	{
		return (std.NodeAllocator*)((void*)e);
	}

	internal unsafe static std.SlotRef* PassThroughValue(std.SlotRef* _Val)
	{
		return _Val;
	}

	internal unsafe static std.NodeIterator* PassThroughIterator(std.NodeIterator* _It)
	{
		return _It;
	}

	internal unsafe static void DestroyHeadNode(std.HeadNodeRef* e)
	{
		// Head-node teardown is forwarded to DestroyTreeNodes, which passes the same address on to
		// ReleaseTreeBaseNodes.
		DestroyTreeNodes((std.TreeBaseRef*)e);
	}

	internal unsafe static std.SlotRef* CastToNodeBase(std.TreeBaseRef* e)
	{
		return (std.SlotRef*)((void*)e);
	}

	internal unsafe static std.NodeBase* CastToTreeRoot(std.TreeBaseRef* e)
	{
		return (std.NodeBase*)((void*)e);
	}

	internal unsafe static void DestroyTreeNodes(std.TreeBaseRef* e)
	{
		// The same address is passed both as the list and as its allocator, because both views
		// share one object.
		ReleaseTreeBaseNodes((std.SlotRef*)((void*)e), (std.NodeAllocator*)((void*)e));
	}

	internal unsafe static std.NodeBase* CastToTreeRootFromLink(std.TreeLinkRef* e)
	{
		return (std.NodeBase*)((void*)e);
	}

	internal unsafe static void ResetTreeRoot(std.TreeBaseRef* e)
	{
		*(long*)e = (long)AllocateTreeBaseHead((std.NodeAllocator*)((void*)e));
	}

	internal unsafe static void** ToVoidPointerPointer(std.LinkPointer* _Val)
	{
		return (void**)((void*)_Val);
	}

	internal unsafe static void NoOpRange(std.NodeIterator* _First, std.NodeIterator* _Last)
	{
	}

	internal unsafe static std.NativeBlock48N052* SwapPointers(std.NativeBlock48N052** _Val, std.NativeBlock48N052** val)
	{
		// Returns the old pointer and stores the new one. This is not atomic.
		std.NativeBlock48N052* result = (std.NativeBlock48N052*)((long)(*(long*)((void*)_Val)));
		*(long*)_Val = *(long*)val;
		// Worked example: if *_Val holds node P and *val holds Q, afterwards *_Val holds Q, *val
		// still holds Q, and P is returned for the caller to release or reuse.
		return result;
	}

	internal unsafe static std.LinkPointer* PassThroughLinkPointer(std.LinkPointer* _Val)
	{
		return _Val;
	}

	internal unsafe static void DeallocateNode(std.NodeAllocator* _Al, std.NativeBlock48N052* _Ptr)
	{
		// Only the block pointer and the fixed size reach delete; the allocator argument is not
		// read.
		void* p = (void*)_Ptr;
		// The size 48 must match the node size used when the block was allocated.
		delete(p, 48uL);
	}

	internal unsafe static std.SlotRef* PassThroughPointer(std.SlotRef* _Val)
	{
		return _Val;
	}

	internal unsafe static std.NativeBlock48N052* AllocateNodes(std.NodeAllocator* e, ulong _Count)
	{
		// 384307168202282325 is ulong.MaxValue / 48 rounded down, so any larger count would make
		// _Count * 48 wrap around; _Throw_bad_array_new_length is called for such counts before the multiplication.
		if (_Count > 384307168202282325uL)
		{
			_Throw_bad_array_new_length();
		}
		// Example: 3 nodes take 3 * 48 = 144 bytes. Each node block is 48 bytes, the same size
		// passed to delete in DeallocateNode.
		ulong num = _Count * 48uL;
		void* value;
		// A zero count yields null rather than a zero-byte block, so callers must accept a null
		// result for an empty request.
		if (num == 0L)
		{
			value = null;
		}
		else
		{
			// Requests of 4096 bytes or more go through _Allocate_manually_vector_aligned and smaller ones through @new. Free
			// the memory from each path the way that path expects.
			if (num >= 4096L)
			{
				// Worked threshold: 85 nodes need 4080 bytes and go through @new, while 86 nodes
				// need 4128 bytes and go through _Allocate_manually_vector_aligned.
				value = _Allocate_manually_vector_aligned(num);
			}
			else
			{
				value = @new(num);
			}
		}
		// The cast only retypes the address; no node fields are set here.
		return (std.NativeBlock48N052*)value;
	}

	internal unsafe static std.NativeBlock48N052** PassThroughArg(std.NativeBlock48N052** _Arg)
	{
		return _Arg;
	}

	internal unsafe static std.NativeBlock48N052** PassThroughSlotRef(std.NativeBlock48N052** _Val)
	{
		return _Val;
	}

	internal unsafe static std.NativeBlock48N052** PassThroughArgRef(std.NativeBlock48N052** _Arg)
	{
		return _Arg;
	}

	internal unsafe static std.NodeAllocator* PassThroughAllocator(std.NodeAllocator* e)
	{
		return e;
	}

	internal unsafe static void NoOpReleaseSlot(std.NativeBlock48N052** _Obj)
	{
	}

	internal unsafe static void CopyPointerSlot(std.NativeBlock48N052** _Obj, std.NativeBlock48N052** rhs)
	{
		*(long*)_Obj = *(long*)rhs;
	}

	internal unsafe static void CopyObjectIdRegionChecked([MarshalAs(UnmanagedType.U1)] bool bSameBuffer, AcDbObjectId* pDest, int nBufLen, AcDbObjectId* pSource, int nCount)
	{
	}

	/// <summary>
	/// Copies nCount ids of 8 bytes each into a buffer of nBufLen ids. Example: nBufLen 10 and
	/// nCount 4 pass 80 and 32 as byte sizes.
	/// </summary>
	internal unsafe static void CopyObjectIdRegion(AcDbObjectId* pDest, int nBufLen, AcDbObjectId* pSource, int nCount, [MarshalAs(UnmanagedType.U1)] bool bSameBuffer)
	{
		CopyObjectIdRegionChecked(bSameBuffer, pDest, nBufLen, pSource, nCount);
		// A zero or negative count copies nothing. The int to ulong casts below must never see a
		// negative count.
		if (nCount > 0)
		{
			if (bSameBuffer)
			{
				// The destination size is the whole buffer, nBufLen * 8 bytes, so a count larger
				// than nBufLen is refused. Example: nBufLen 2 and nCount 3 give 16 < 24, so
				// SafeCopyChecked returns 34 and copies nothing.
				SafeCopyChecked((void*)pDest, (ulong)nBufLen * 8uL, (void*)pSource, (ulong)nCount * 8uL);
			}
			else
			{
				// The byte sizes are computed as in the same-buffer branch. CopyObjectIdRegion
				// returns void and does not examine the result of the call, so the outcome of the
				// size check is not passed back to its caller.
				CheckedMemcpyObjectIdRegion((void*)pDest, (ulong)nBufLen * 8uL, (void*)pSource, (ulong)nCount * 8uL);
			}
		}
	}

	internal unsafe static void delete(void* A_0, void* A_1, __clr_placement_new_t A_2)
	{
	}

	internal unsafe static void* PlacementNew(ulong size, void* _Where, __clr_placement_new_t placement)
	{
		// This is the placement form: nothing is allocated, size is not used, and the
		// caller-supplied address _Where is returned as the object's location.
		return _Where;
	}

	/// <summary>
	/// Same contract as SafeCopyBytes. CopyObjectIdRegion uses it when both ranges lie in one
	/// buffer, where memmove's overlap handling matters.
	/// </summary>
	internal unsafe static int SafeCopyChecked(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
	{
		int num;
		if (_SourceSize == 0L)
		{
			num = 0;
		}
		else
		{
			if (_Destination == null)
			{
				ref int ptr = ref *(int*)_errno();
				int num2 = 22;
				ptr = num2;
				_invalid_parameter_noinfo();
				num = num2;
			}
			else
			{
				if (_Source == null)
				{
					ref int ptr2 = ref *(int*)_errno();
					int num3 = 22;
					ptr2 = num3;
					_invalid_parameter_noinfo();
					num = num3;
				}
				else
				{
					// Both sizes are byte counts. CopyObjectIdRegion multiplies its element counts
					// by 8 before calling, so element counts must not be passed here directly.
					if (_DestinationSize < _SourceSize)
					{
						ref int ptr3 = ref *(int*)_errno();
						int num4 = 34;
						ptr3 = num4;
						_invalid_parameter_noinfo();
						num = num4;
					}
					else
					{
						memmove(_Destination, _Source, _SourceSize);
						num = 0;
					}
				}
			}
		}
		return num;
	}

	internal unsafe static NativePolygonStorage* FinalizeNodeA(NativePolygonStorage* result)
	{
		// The storage is built in place at result and the same pointer is returned, so the caller
		// supplies the memory and keeps ownership of it.
		ConstructPolygonStorage((std.RootNodeA*)result);
		return result;
	}

	internal unsafe static NativeFullEdgeStorage* FinalizeNodeB(NativeFullEdgeStorage* result)
	{
		// The full-edge storage is built in place in the same way, with the caller's memory
		// reinterpreted as RootNodeB.
		ConstructFullEdgeStorage((std.RootNodeB*)result);
		return result;
	}

	internal unsafe static NativeHalfEdgeStorage* FinalizeNodeC(NativeHalfEdgeStorage* result)
	{
		ConstructHalfEdgeStorage((std.RootNodeC*)result);
		return result;
	}

	internal unsafe static NativeNodeStorage* FinalizeNodeD(NativeNodeStorage* result)
	{
		ConstructNodeStorage((std.RootNodeD*)result);
		return result;
	}

	internal unsafe static void DestroyNodeA(std.RootNodeA* e)
	{
		// The letters do not line up. Node A is torn down through DestroyRootNodeD on the polygon
		// store, B through C, C through B and D through A; the pairs match by storage type, not by
		// letter.
		DestroyRootNodeD((std.NativePolygonStore*)e);
	}

	internal unsafe static void DestroyNodeB(std.RootNodeB* e)
	{
		DestroyRootNodeC((std.NativeFullEdgeStore*)e);
	}

	internal unsafe static void DestroyNodeC(std.RootNodeC* e)
	{
		// The half-edge root node is released through DestroyRootNodeB; see the mapping noted at
		// DestroyNodeA.
		DestroyRootNodeB((std.NativeHalfEdgeStore*)e);
	}

	internal unsafe static void DestroyNodeD(std.RootNodeD* e)
	{
		DestroyRootNodeA((std.NativeNodeStore*)e);
	}

	internal unsafe static void UnusedReactorHook(AcMapEventReactor* e)
	{
	}

	[SecuritySafeCritical]
	internal unsafe static ProjectModel ReadProjectModel(ProjectModelHandle* e)
	{
		IntPtr intPtr = new IntPtr(*(long*)e);
		GCHandle gCHandle = (GCHandle)intPtr;
		// The handle is rebuilt as in ReadDrawingSet. The slot must hold a live handle from
		// WriteProjectModelHandle or CopyProjectModelHandle; a zeroed slot makes the GCHandle
		// conversion throw.
		ProjectModel result = (ProjectModel)gCHandle.Target;
		return result;
	}

	[DebuggerStepThrough]
	[SecurityCritical]
	internal unsafe static void FreeProjectModelHandle(ProjectModelHandle* e)
	{
		IntPtr intPtr = new IntPtr(*(long*)e);
		GCHandle gCHandle = (GCHandle)intPtr;
		// Zeroing after Free marks the slot as empty; the freed handle value must not be used
		// again.
		gCHandle.Free();
		*(long*)e = 0L;
	}

	internal unsafe static ProjectModelHandle* WriteProjectModelHandle(ProjectModelHandle* e, ProjectModel t)
	{
		// Pair each write with one FreeProjectModelHandle call; an existing handle in the slot is
		// not freed here.
		IntPtr intPtr = (IntPtr)GCHandle.Alloc(t);
		*(long*)e = (long)intPtr.ToPointer();
		return e;
	}

	internal unsafe static void DestroyRootNodeA(std.NativeNodeStore* e)
	{
		// The store address serves both as the node-pointer view and as the allocator view, so
		// both views must begin at the same byte of NativeNodeStore.
		ReleaseNodeStoreNodes((std.RootNodePtrA*)e, (std.RootAllocatorA*)e);
	}

	internal unsafe static void DestroyRootNodeB(std.NativeHalfEdgeStore* e)
	{
		ReleaseHalfEdgeStoreNodes((std.RootNodePtrB*)e, (std.RootAllocatorB*)e);
	}

	internal unsafe static void DestroyRootNodeC(std.NativeFullEdgeStore* e)
	{
		// The full-edge store is released the same way, with its one address passed as both the
		// node-pointer view and the allocator view.
		ReleaseFullEdgeStoreNodes((std.RootNodePtrC*)e, (std.RootAllocatorC*)e);
	}

	internal unsafe static void DestroyRootNodeD(std.NativePolygonStore* e)
	{
		ReleasePolygonStoreNodes((std.RootNodePtrD*)e, (std.RootAllocatorD*)e);
	}

	internal unsafe static std.RootNodePtrA* CastToRootNodeA(std.NativeNodeStore* e)
	{
		return (std.RootNodePtrA*)e;
	}

	internal unsafe static std.RootAllocatorA* CastToRootLinkA(std.NativeNodeStore* e)
	{
		return (std.RootAllocatorA*)e;
	}

	internal unsafe static std.RootNodePtrB* CastToRootNodeB(std.NativeHalfEdgeStore* e)
	{
		return (std.RootNodePtrB*)e;
	}

	internal unsafe static std.RootAllocatorB* CastToRootLinkB(std.NativeHalfEdgeStore* e)
	{
		return (std.RootAllocatorB*)e;
	}

	internal unsafe static std.RootNodePtrC* CastToRootNodeC(std.NativeFullEdgeStore* e)
	{
		return (std.RootNodePtrC*)e;
	}

	internal unsafe static std.RootAllocatorC* CastToRootLinkC(std.NativeFullEdgeStore* e)
	{
		return (std.RootAllocatorC*)e;
	}

	internal unsafe static std.RootNodePtrD* CastToRootNodeD(std.NativePolygonStore* e)
	{
		return (std.RootNodePtrD*)e;
	}

	internal unsafe static std.RootAllocatorD* CastToRootLinkD(std.NativePolygonStore* e)
	{
		return (std.RootAllocatorD*)e;
	}

	internal unsafe static std.RootAllocatorA* CastToRootLinkE(std.RootLinkE* e)
	{
		return (std.RootAllocatorA*)e;
	}

	internal unsafe static void AssignRootLinkA(std.NativeNodeStore* e)
	{
		*(long*)e = (long)AllocateNodeStoreHead((std.RootAllocatorA*)e);
	}

	internal unsafe static std.RootAllocatorB* CastToRootLinkF(std.RootLinkF* e)
	{
		return (std.RootAllocatorB*)e;
	}

	internal unsafe static void AssignRootLinkB(std.NativeHalfEdgeStore* e)
	{
		*(long*)e = (long)AllocateHalfEdgeStoreHead((std.RootAllocatorB*)e);
	}

	internal unsafe static std.RootAllocatorC* CastToRootLinkG(std.RootLinkG* e)
	{
		return (std.RootAllocatorC*)e;
	}

	internal unsafe static void AssignRootLinkC(std.NativeFullEdgeStore* e)
	{
		*(long*)e = (long)AllocateFullEdgeStoreHead((std.RootAllocatorC*)e);
	}

	internal unsafe static std.RootAllocatorD* CastToRootLinkH(std.RootLinkH* e)
	{
		return (std.RootAllocatorD*)e;
	}

	internal unsafe static void AssignRootLinkD(std.NativePolygonStore* e)
	{
		*(long*)e = (long)AllocatePolygonStoreHead((std.RootAllocatorD*)e);
	}

	internal unsafe static AcDbObjectId* ReadObjectIdPointer(NativeObjectIdArray* e)
	{
		return (AcDbObjectId*)((void*)(*(long*)e));
	}

	internal unsafe static std.RootNodePtrA* PassThroughRootA(std.RootNodePtrA* _Val)
	{
		return _Val;
	}

	internal unsafe static std.RootNodePtrB* PassThroughRootB(std.RootNodePtrB* _Val)
	{
		return _Val;
	}

	internal unsafe static std.RootNodePtrC* PassThroughRootC(std.RootNodePtrC* _Val)
	{
		return _Val;
	}

	internal unsafe static std.RootNodePtrD* PassThroughRootD(std.RootNodePtrD* _Val)
	{
		return _Val;
	}

	internal unsafe static std.NodeHeadValue* NodeHeadOffset(std.NativeBlock8N023* e)
	{
		// The value sits 32 bytes into the 48-byte node the iterator points to. This offset must
		// match the native node layout.
		return (std.NodeHeadValue*)((void*)((long)(*(ulong*)e) + 32L));
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal unsafe static bool IsDifferentSentinel(std.SentinelRef* e, std.SentinelRef* _Right)
	{
		// Sentinel comparison is by address alone and is the exact negation of IsSameSentinel, so
		// for any pair exactly one of the two returns true.
		return *(long*)e != *(long*)_Right;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal unsafe static bool IsSameSentinel(std.SentinelRef* e, std.SentinelRef* _Right)
	{
		return *(long*)e == *(long*)_Right;
	}

	internal unsafe static std.Block16Slot35* NodeHeadOffsetAlt(std.NativeBlock8N026* e)
	{
		// Uses the same 32-byte offset as NodeHeadOffset. Example: a node at address 0x1000 yields
		// a value pointer of 0x1020.
		return (std.Block16Slot35*)((void*)((long)(*(ulong*)e) + 32L));
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal unsafe static bool IsSameHeadIterator(std.HeadIteratorRef* e, std.HeadIteratorRef* _Right)
	{
		return *(long*)e == *(long*)_Right;
	}

	internal unsafe static std.NativeBlock8N026* AssignFindResultAlt(std.ToNodeBaseA* e, std.NativeBlock8N026* result, void** _Keyval)
	{
		*(long*)result = (long)FindInToNodeTree(e, _Keyval);
		// The lookup goes through FindInToNodeTree; AssignFindResultSecond does the same with
		// FindInTbNodeTree for the other tree type.
		return result;
	}

	internal unsafe static std.NativeBlock8N026* AssignCopyPointerAlt(std.ToNodeBaseA* e, std.NativeBlock8N026* result)
	{
		*(long*)result = *(long*)e;
		return result;
	}

	internal unsafe static std.NativeBlock8N023* AssignFindResultSecond(std.ToNodeBaseB* e, std.NativeBlock8N023* result, void** _Keyval)
	{
		*(long*)result = (long)FindInTbNodeTree(e, _Keyval);
		return result;
	}

	internal unsafe static std.NativeBlock8N023* AssignCopyPointerSecond(std.ToNodeBaseB* e, std.NativeBlock8N023* result)
	{
		*(long*)result = *(long*)e;
		return result;
	}

	[SecuritySafeCritical]
	internal unsafe static ProjectModel ReadProjectModelAlt(ProjectModelHandle* e)
	{
		IntPtr intPtr = new IntPtr(*(long*)e);
		GCHandle gCHandle = (GCHandle)intPtr;
		// Same handle rebuild and cast as ReadProjectModel, with the same requirement of a live,
		// non-zero slot.
		ProjectModel result = (ProjectModel)gCHandle.Target;
		return result;
	}

	internal unsafe static std.NativeBlock48N060* AllocateRootNodesA(std.RootAllocatorA* e, ulong _Count)
	{
		// Same limit and 48-byte layout as AllocateNodes; the A, B, C and D variants differ only
		// in the pointer type they return.
		if (_Count > 384307168202282325uL)
		{
			_Throw_bad_array_new_length();
		}
		ulong num = _Count * 48uL;
		void* value;
		if (num == 0L)
		{
			value = null;
		}
		else
		{
			// Example: a count of 100 needs 4800 bytes and takes the aligned path; 10 nodes need
			// 480 bytes and go through @new.
			if (num >= 4096L)
			{
				value = _Allocate_manually_vector_aligned(num);
			}
			else
			{
				value = @new(num);
			}
		}
		return (std.NativeBlock48N060*)value;
	}

	internal unsafe static std.NativeBlock48N059* AllocateRootNodesB(std.RootAllocatorB* e, ulong _Count)
	{
		if (_Count > 384307168202282325uL)
		{
			_Throw_bad_array_new_length();
		}
		// Example: _Count 2 gives 96 bytes, which is below 4096 and is served by @new.
		ulong num = _Count * 48uL;
		void* value;
		if (num == 0L)
		{
			value = null;
		}
		else
		{
			if (num >= 4096L)
			{
				value = _Allocate_manually_vector_aligned(num);
			}
			else
			{
				value = @new(num);
			}
		}
		return (std.NativeBlock48N059*)value;
	}

	internal unsafe static std.NativeBlock48N058* AllocateRootNodesC(std.RootAllocatorC* e, ulong _Count)
	{
		if (_Count > 384307168202282325uL)
		{
			_Throw_bad_array_new_length();
		}
		ulong num = _Count * 48uL;
		void* value;
		// A zero count returns null here, as in AllocateNodes, so callers must check for null
		// before using the block.
		if (num == 0L)
		{
			value = null;
		}
		else
		{
			if (num >= 4096L)
			{
				value = _Allocate_manually_vector_aligned(num);
			}
			else
			{
				value = @new(num);
			}
		}
		return (std.NativeBlock48N058*)value;
	}

	internal unsafe static std.NativeBlock48N061* AllocateRootNodesD(std.RootAllocatorD* e, ulong _Count)
	{
		if (_Count > 384307168202282325uL)
		{
			_Throw_bad_array_new_length();
		}
		ulong num = _Count * 48uL;
		void* value;
		if (num == 0L)
		{
			value = null;
		}
		else
		{
			if (num >= 4096L)
			{
				value = _Allocate_manually_vector_aligned(num);
			}
			else
			{
				value = @new(num);
			}
		}
		return (std.NativeBlock48N061*)value;
	}

	[SecuritySafeCritical]
	internal unsafe static QueryLibrary ReadQueryLibrary(QueryLibraryHandle* e)
	{
		IntPtr intPtr = new IntPtr(*(long*)e);
		GCHandle gCHandle = (GCHandle)intPtr;
		QueryLibrary result = (QueryLibrary)gCHandle.Target;
		return result;
	}

	[DebuggerStepThrough]
	[SecurityCritical]
	internal unsafe static void FreeQueryLibraryHandle(QueryLibraryHandle* e)
	{
		IntPtr intPtr = new IntPtr(*(long*)e);
		GCHandle gCHandle = (GCHandle)intPtr;
		// Releasing the handle lets the QueryLibrary be collected once nothing else refers to it.
		// The zeroing that follows makes a later ReadQueryLibrary on this slot throw during the
		// GCHandle conversion instead of reaching a released handle.
		gCHandle.Free();
		*(long*)e = 0L;
	}

	internal unsafe static QueryLibraryHandle* WriteQueryLibraryHandle(QueryLibraryHandle* e, QueryLibrary t)
	{
		// Pair each write with one FreeQueryLibraryHandle call; overwriting a live slot leaks the
		// earlier handle.
		IntPtr intPtr = (IntPtr)GCHandle.Alloc(t);
		*(long*)e = (long)intPtr.ToPointer();
		// The slot pointer is returned unchanged so the write can be chained.
		return e;
	}

	internal unsafe static std.NativeBlock8N026* InitNodeHeadAlt(std.NativeBlock8N026* e, std.NativeBlock48N056* A_0, std.NodeBaseA* A_1)
	{
		*(long*)e = (long)((ulong)A_0);
		return e;
	}

	internal unsafe static std.NativeBlock8N023* InitNodeHeadSecond(std.NativeBlock8N023* e, std.NativeBlock48N053* A_0, std.NodeBaseB* A_1)
	{
		*(long*)e = (long)((ulong)A_0);
		return e;
	}

	internal unsafe static std.HeadIteratorRef* InitHeadIterator(std.HeadIteratorRef* e, std.NativeBlock48N056* A_0, std.NodeBaseA* A_1)
	{
		*(long*)e = (long)((ulong)A_0);
		return e;
	}

	internal unsafe static std.SentinelRef* InitSentinelIterator(std.SentinelRef* e, std.NativeBlock48N053* A_0, std.NodeBaseB* A_1)
	{
		*(long*)e = (long)((ulong)A_0);
		return e;
	}

	internal unsafe static std.NodeHeadValue* NodeSentinelOffset(std.SentinelRef* e)
	{
		// Gives the value address for a sentinel-iterator position: the node address plus 32, the
		// same layout NodeHeadOffset assumes.
		return (std.NodeHeadValue*)((void*)((long)(*(ulong*)e) + 32L));
	}

	internal unsafe static std.RaIterator* InitRaIterator(std.RaIterator* e, std.NativeBlock48N053* _Pnode, std.NodeBaseB* _Plist)
	{
		*(long*)e = (long)_Pnode;
		return e;
	}

	internal unsafe static std.Block16Slot35* NodeHeadOffsetBeta(std.HeadIteratorRef* e)
	{
		return (std.Block16Slot35*)((void*)((long)(*(ulong*)e) + 32L));
	}

	internal unsafe static std.IteratorRefB* InitSzIterator(std.IteratorRefB* e, std.NativeBlock48N056* _Pnode, std.NodeBaseA* _Plist)
	{
		*(long*)e = (long)_Pnode;
		return e;
	}

	internal unsafe static std.NodeBaseA* CastToSwNode(std.ToNodeBaseA* e)
	{
		return (std.NodeBaseA*)e;
	}

	internal unsafe static std.NodeBaseB* CastToSyNode(std.ToNodeBaseB* e)
	{
		return (std.NodeBaseB*)e;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal unsafe static bool IsDifferentRaIterator(std.RaIterator* e, std.RaIterator* _Right)
	{
		// Random-access iterator inequality compares the stored node addresses only, as the other
		// iterator comparisons here do.
		return *(long*)e != *(long*)_Right;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal unsafe static bool IsSameRaIterator(std.RaIterator* e, std.RaIterator* _Right)
	{
		return *(long*)e == *(long*)_Right;
	}

	internal unsafe static std.TaIterator* InitTaIterator(std.TaIterator* e, std.NativeBlock48N053* A_0, std.NodeBaseB* A_1)
	{
		*(long*)e = (long)((ulong)A_0);
		return e;
	}

	internal unsafe static void DestroySyNode(std.NodeBaseB* e, std.NativeBlock48N053* _Ptr)
	{
	}

	internal unsafe static std.TbNode* CastToTbNode(std.ToNodeBaseB* e)
	{
		return (std.TbNode*)e;
	}

	internal unsafe static std.TbNode* CastToTbNodeAlt(std.TbNodeRef* e)
	{
		return (std.TbNode*)e;
	}

	internal unsafe static void DeallocateRootNodesA(std.RootAllocatorA* _Al, std.NativeBlock48N060* ptr)
	{
		void* p = (void*)ptr;
		// Each call returns exactly one 48-byte block. Blocks from AllocateRootNodesA should come
		// back here with a matching size.
		delete(p, 48uL);
	}

	internal unsafe static void DeallocateRootNodesB(std.RootAllocatorB* _Al, std.NativeBlock48N059* ptr)
	{
		void* p = (void*)ptr;
		delete(p, 48uL);
	}

	internal unsafe static void DeallocateRootNodesC(std.RootAllocatorC* _Al, std.NativeBlock48N058* ptr)
	{
		void* p = (void*)ptr;
		delete(p, 48uL);
	}

	internal unsafe static void DeallocateRootNodesD(std.RootAllocatorD* _Al, std.NativeBlock48N061* ptr)
	{
		void* p = (void*)ptr;
		delete(p, 48uL);
	}

	internal unsafe static void CopyRootPointerA(std.NativeBlock48N060** _Obj, std.NativeBlock48N060** rhs)
	{
		*(long*)_Obj = *(long*)rhs;
	}

	internal unsafe static void CopyRootPointerB(std.NativeBlock48N059** _Obj, std.NativeBlock48N059** rhs)
	{
		*(long*)_Obj = *(long*)rhs;
	}

	internal unsafe static void CopyRootPointerC(std.NativeBlock48N058** _Obj, std.NativeBlock48N058** rhs)
	{
		*(long*)_Obj = *(long*)rhs;
	}

	internal unsafe static void CopyRootPointerD(std.NativeBlock48N061** _Obj, std.NativeBlock48N061** rhs)
	{
		*(long*)_Obj = *(long*)rhs;
	}

	internal unsafe static std.NodeBaseA* PassThroughSwNode(std.NodeBaseA* _Val)
	{
		return _Val;
	}

	internal unsafe static std.NodeBaseB* PassThroughSyNode(std.NodeBaseB* _Val)
	{
		return _Val;
	}

	internal unsafe static std.RaIterator* PassThroughRaIterator(std.RaIterator* _It)
	{
		return _It;
	}

	internal unsafe static void DestroyTfNode(std.TfNode* e)
	{
		// TfNode teardown reinterprets the address as ToNodeBaseA and continues through
		// DestroySrNode to ReleaseToNodeTreeNodes.
		DestroySrNode((std.ToNodeBaseA*)e);
	}

	internal unsafe static void DestroyTgNode(std.TgNode* e)
	{
		// TgNode teardown goes through DestroyStNode, which hands the same address to
		// ReleaseTbNodeTreeNodes as both the node view and the TbNode view.
		DestroyStNode((std.ToNodeBaseB*)e);
	}

	internal unsafe static std.NodeBaseA* CastToSwNodeAlt(std.ToNodeBaseA* e)
	{
		return (std.NodeBaseA*)e;
	}

	internal unsafe static void DestroySrNode(std.ToNodeBaseA* e)
	{
		// The address is passed twice, once as the node base and once as the ToNode view, so both
		// must start at the same byte.
		ReleaseToNodeTreeNodes((std.NodeBaseA*)e, (std.ToNode*)e);
	}

	internal unsafe static std.NodeBaseB* CastToSyNodeAlt(std.ToNodeBaseB* e)
	{
		return (std.NodeBaseB*)e;
	}

	internal unsafe static std.NodeBase* CastToNodeBase(std.ToNodeBaseB* e)
	{
		return (std.NodeBase*)e;
	}

	internal unsafe static void DestroyStNode(std.ToNodeBaseB* e)
	{
		ReleaseTbNodeTreeNodes((std.NodeBaseB*)e, (std.TbNode*)e);
	}

	[SpecialName]
	internal unsafe static ProjectModelHandle* CopyProjectModelHandle(ProjectModelHandle* e, ProjectModelHandle* value)
	{
		// The source slot is only read. Its handle stays valid and remains the source's
		// responsibility to free.
		IntPtr intPtr = new IntPtr(*(long*)value);
		GCHandle gCHandle = (GCHandle)intPtr;
		// A second, separate GCHandle is allocated for the same target. Source and destination
		// must each be freed once; freeing only one leaves the other object rooted.
		IntPtr intPtr2 = (IntPtr)GCHandle.Alloc(gCHandle.Target);
		*(long*)e = (long)intPtr2.ToPointer();
		return e;
	}

	internal unsafe static std.RootAllocatorA* PassThroughRootE(std.RootAllocatorA* e)
	{
		return e;
	}

	internal unsafe static std.RootAllocatorB* PassThroughRootF(std.RootAllocatorB* e)
	{
		return e;
	}

	internal unsafe static std.RootAllocatorC* PassThroughRootG(std.RootAllocatorC* e)
	{
		return e;
	}

	internal unsafe static std.RootAllocatorD* PassThroughRootH(std.RootAllocatorD* e)
	{
		return e;
	}

	[SpecialName]
	internal unsafe static QueryLibraryHandle* CopyQueryLibraryHandle(QueryLibraryHandle* e, QueryLibraryHandle* value)
	{
		// Writing into e does not free a handle e may already hold. If the destination slot was
		// live, free it first, or that earlier object stays rooted.
		IntPtr intPtr = new IntPtr(*(long*)value);
		GCHandle gCHandle = (GCHandle)intPtr;
		// As with project models, the copy owns its own handle and must be freed on its own.
		IntPtr intPtr2 = (IntPtr)GCHandle.Alloc(gCHandle.Target);
		*(long*)e = (long)intPtr2.ToPointer();
		return e;
	}

	internal unsafe static std.ToNode* CastToToNode(std.ToNodeBaseA* e)
	{
		return (std.ToNode*)e;
	}

	internal unsafe static std.NodeBase* CastToNodeBaseAlt(std.NodeBaseRef* e)
	{
		return (std.NodeBase*)e;
	}

	internal unsafe static std.ToNode* CastToToNodeAlt(std.ToNodeRef* e)
	{
		return (std.ToNode*)e;
	}

	internal unsafe static void AssignToNodeLink(std.ToNodeBaseA* e)
	{
		*(long*)e = (long)AllocateToNodeTreeHead((std.ToNode*)e);
	}

	internal unsafe static void AssignTbNodeLink(std.ToNodeBaseB* e)
	{
		*(long*)e = (long)AllocateTbNodeTreeHead((std.TbNode*)e);
	}

	internal unsafe static QueryLibraryHandle* PassThroughQueryLibrary(QueryLibraryHandle* _Arg)
	{
		return _Arg;
	}

	internal unsafe static std.Block16Slot35* PassThroughSmNode(std.Block16Slot35* _Arg)
	{
		return _Arg;
	}

	internal unsafe static ProjectModelHandle* PassThroughProjectModel(ProjectModelHandle* _Arg)
	{
		return _Arg;
	}

	internal unsafe static std.NodeHeadValue* PassThroughSoNode(std.NodeHeadValue* _Arg)
	{
		return _Arg;
	}

	internal unsafe static void** ToVoidPointerPointerSo(std.NodeHeadValue* _Val)
	{
		return (void**)((void*)_Val);
	}

	internal unsafe static std.NativeBlock48N060* ExchangeRootPointerA(std.NativeBlock48N060** _Val, std.NativeBlock48N060** val)
	{
		// Returns the previous root pointer after storing the new one; the caller then owns the
		// old value.
		std.NativeBlock48N060* result = (std.NativeBlock48N060*)((long)(*(long*)((void*)_Val)));
		*(long*)_Val = *(long*)val;
		return result;
	}

	internal unsafe static void NoOpReleaseRootA(std.NativeBlock48N060** _Obj)
	{
	}

	internal unsafe static std.NativeBlock48N059* ExchangeRootPointerB(std.NativeBlock48N059** _Val, std.NativeBlock48N059** val)
	{
		// Performs the same exchange as ExchangeRootPointerA for the B root type and returns the
		// old pointer before it is overwritten.
		std.NativeBlock48N059* result = (std.NativeBlock48N059*)((long)(*(long*)((void*)_Val)));
		*(long*)_Val = *(long*)val;
		return result;
	}

	internal unsafe static void NoOpReleaseRootB(std.NativeBlock48N059** _Obj)
	{
	}

	internal unsafe static std.NativeBlock48N058* ExchangeRootPointerC(std.NativeBlock48N058** _Val, std.NativeBlock48N058** val)
	{
		std.NativeBlock48N058* result = (std.NativeBlock48N058*)((long)(*(long*)((void*)_Val)));
		*(long*)_Val = *(long*)val;
		return result;
	}

	internal unsafe static void NoOpReleaseRootC(std.NativeBlock48N058** _Obj)
	{
	}

	internal unsafe static std.NativeBlock48N061* ExchangeRootPointerD(std.NativeBlock48N061** _Val, std.NativeBlock48N061** val)
	{
		std.NativeBlock48N061* result = (std.NativeBlock48N061*)((long)(*(long*)((void*)_Val)));
		*(long*)_Val = *(long*)val;
		return result;
	}

	internal unsafe static void NoOpReleaseRootD(std.NativeBlock48N061** _Obj)
	{
	}

	internal unsafe static std.NativeBlock48N060** PassThroughRootSlotA(std.NativeBlock48N060** _Val)
	{
		return _Val;
	}

	internal unsafe static std.NativeBlock48N060** PassThroughRootArgA(std.NativeBlock48N060** _Arg)
	{
		return _Arg;
	}

	internal unsafe static std.NativeBlock48N059** PassThroughRootSlotB(std.NativeBlock48N059** _Val)
	{
		return _Val;
	}

	internal unsafe static std.NativeBlock48N059** PassThroughRootArgB(std.NativeBlock48N059** _Arg)
	{
		return _Arg;
	}

	internal unsafe static std.NativeBlock48N058** PassThroughRootSlotC(std.NativeBlock48N058** _Val)
	{
		return _Val;
	}

	internal unsafe static std.NativeBlock48N058** PassThroughRootArgC(std.NativeBlock48N058** _Arg)
	{
		return _Arg;
	}

	internal unsafe static std.NativeBlock48N061** PassThroughRootSlotD(std.NativeBlock48N061** _Val)
	{
		return _Val;
	}

	internal unsafe static std.NativeBlock48N061** PassThroughRootArgD(std.NativeBlock48N061** _Arg)
	{
		return _Arg;
	}

	internal unsafe static void NoOpRaRange(std.RaIterator* _First, std.RaIterator* _Last)
	{
	}

	internal unsafe static std.NativeBlock48N053* ExchangeNodePointer(std.NativeBlock48N053** _Val, std.NativeBlock48N053** val)
	{
		// Exchange for TbNode blocks. Example: with *_Val = P and *val = Q, both end at Q and P is
		// returned.
		std.NativeBlock48N053* result = (std.NativeBlock48N053*)((long)(*(long*)((void*)_Val)));
		*(long*)_Val = *(long*)val;
		return result;
	}

	internal unsafe static std.NodeHeadValue* PassThroughSoValue(std.NodeHeadValue* _Val)
	{
		return _Val;
	}

	internal unsafe static void DeallocateTbNode(std.TbNode* _Al, std.NativeBlock48N053* _Ptr)
	{
		void* p = (void*)_Ptr;
		// Pairs with AllocateTbNodes. The 48 passed here is the single-node size, so each block is
		// released individually.
		delete(p, 48uL);
	}

	internal unsafe static void CopyTopoOverlayRegionChecked([MarshalAs(UnmanagedType.U1)] bool bSameBuffer, AcMapTopoOverlayData* pDest, int nBufLen, AcMapTopoOverlayData* pSource, int nCount)
	{
	}

	internal unsafe static AcMapTopoOverlayData* PassThroughTopoOverlay(AcMapTopoOverlayData* _Arg)
	{
		return _Arg;
	}

	internal unsafe static void CopyTopologySourceRegionChecked([MarshalAs(UnmanagedType.U1)] bool bSameBuffer, AcMapTopologySource* pDest, int nBufLen, AcMapTopologySource* pSource, int nCount)
	{
	}

	internal unsafe static AcMapTopologySource* PassThroughTopologySource(AcMapTopologySource* _Arg)
	{
		return _Arg;
	}

	internal unsafe static std.NodeBaseA* PassThroughSwValue(std.NodeBaseA* _Val)
	{
		return _Val;
	}

	internal unsafe static std.NodeBaseB* PassThroughSyValue(std.NodeBaseB* _Val)
	{
		return _Val;
	}

	internal unsafe static void** ToVoidPointerPointerSoAlt(std.NodeHeadValue* _Val)
	{
		return (void**)((void*)_Val);
	}

	internal unsafe static void** ToVoidPointerPointerSm(std.Block16Slot35* _Val)
	{
		return (void**)((void*)_Val);
	}

	internal unsafe static std.NodeBase* CastToNodeBaseBeta(std.ToNodeBaseA* e)
	{
		return (std.NodeBase*)e;
	}

	internal unsafe static std.NativeBlock48N056* AllocateToNodes(std.ToNode* e, ulong _Count)
	{
		// Same overflow limit and 48-byte sizing as AllocateNodes; MaxNodeCountTo reports the same
		// bound.
		if (_Count > 384307168202282325uL)
		{
			_Throw_bad_array_new_length();
		}
		// Example: _Count 1 gives 48 bytes through @new; _Count 0 gives 0 bytes and a null return.
		ulong num = _Count * 48uL;
		void* value;
		if (num == 0L)
		{
			value = null;
		}
		else
		{
			if (num >= 4096L)
			{
				value = _Allocate_manually_vector_aligned(num);
			}
			else
			{
				value = @new(num);
			}
		}
		return (std.NativeBlock48N056*)value;
	}

	internal unsafe static std.NativeBlock48N053* AllocateTbNodes(std.TbNode* e, ulong _Count)
	{
		// Counts above the bound reported by MaxNodeCountTb are rejected before any size is
		// computed.
		if (_Count > 384307168202282325uL)
		{
			_Throw_bad_array_new_length();
		}
		ulong num = _Count * 48uL;
		void* value;
		if (num == 0L)
		{
			value = null;
		}
		else
		{
			if (num >= 4096L)
			{
				value = _Allocate_manually_vector_aligned(num);
			}
			else
			{
				value = @new(num);
			}
		}
		return (std.NativeBlock48N053*)value;
	}

	internal unsafe static void DestroyUeNode(std.NativeBlock16N111* e)
	{
		// Reinterprets the 16-byte block as a TzNode and delegates all teardown to DestroyTzNode.
		DestroyTzNode((std.TzNode*)e);
	}

	internal unsafe static void DestroyUfNode(std.NativeBlock16N114* e)
	{
		DestroyUcNode((std.UcNode*)e);
	}

	internal unsafe static std.NodeBase* CastToNodeBaseGamma(std.TxNode* e)
	{
		return (std.NodeBase*)e;
	}

	internal unsafe static ulong MaxNodeCountSr(std.ToNodeBaseA* _)
	{
		// Matches the overflow limit in the allocators: the largest count whose size in 48-byte
		// nodes still fits in a ulong.
		return 384307168202282325uL;
	}

	internal unsafe static ulong MaxNodeCountSt(std.ToNodeBaseB* _)
	{
		// Returns the same bound as MaxNodeCountSr, applied to the TbNode-based tree, so both
		// trees share one capacity limit.
		return 384307168202282325uL;
	}

	internal unsafe static std.ToNode* CastToToNodeBeta(std.ToNodeBaseA* e)
	{
		return (std.ToNode*)e;
	}

	internal unsafe static ulong MaxNodeCountTo(std.ToNode* _)
	{
		// Returns the same bound that AllocateToNodes enforces, so a count accepted by this limit
		// passes that allocator's overflow check.
		return 384307168202282325uL;
	}

	internal unsafe static std.TbNode* CastToTbNodeBeta(std.ToNodeBaseB* e)
	{
		return (std.TbNode*)e;
	}

	internal unsafe static ulong MaxNodeCountTb(std.TbNode* _)
	{
		return 384307168202282325uL;
	}

	internal unsafe static std.ToNode* CastToToNodeGamma(std.ToNodeRef* e)
	{
		return (std.ToNode*)e;
	}

	internal unsafe static std.TbNode* CastToTbNodeGamma(std.TbNodeRef* e)
	{
		return (std.TbNode*)e;
	}

	internal unsafe static std.Block16Slot35* PassThroughSmValue(std.Block16Slot35* _Arg)
	{
		return _Arg;
	}

	internal unsafe static std.NativeBlock8N026* PassThroughSlValue(std.NativeBlock8N026* _Arg)
	{
		// Identity return: the 8-byte value pointer is handed back unchanged.
		return _Arg;
	}
}
