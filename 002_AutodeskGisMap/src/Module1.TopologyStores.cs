/*
 * Low-level helpers for the native memory behind the topology wrappers. They cover four node-based
 * stores (named for nodes, half-edges, full-edges and polygons) and their iterators, managed
 * objects kept in native slots, checked byte copies, indexed element access, COM error checks and
 * string allocator plumbing. An iterator carries its state only in its first 8 bytes, a node
 * address. That address comes from a store lookup, from a copy of the store's first field or from
 * a raw node pointer; iterators are compared by it, and dereferencing adds 32 to it. Managed
 * Polygon, FullEdge, HalfEdge and Node objects cross into native memory as GCHandle values in
 * 8-byte slots: the Set and Copy helpers allocate the handles, and the Get helpers turn them back
 * into objects. Allocation helpers reject oversized counts before multiplying, then pick a
 * large-block or ordinary allocator by byte size.
 */
using System;
using System.Linq;

#pragma warning disable CS0108
#pragma warning disable CS1591
#pragma warning disable CS1573

internal unsafe partial class Module1 {
  
  /// <summary>
  /// Reinterprets the storage pointer as a node store at the same address and hands it to
  /// DestroyRootNodeA. The storage must therefore begin with a valid node store.
  /// </summary>
  internal static unsafe void ReleaseListIteratorHandle(NativeNodeStorage* e) {
    DestroyRootNodeA((NativeNodeStore*)e);
  }
  
  ///<summary>Provide element with key index of sequenced container.</summary>
  internal static unsafe AcMapTopoOverlayData* GetOverlayDataAt(NativeOverlayDataArray* e, int index) {
    // The first 8 bytes of the array header hold the base address of the elements, which are 16
    // bytes apart. For index 3 the result is base + 48. The index is never compared with any count
    // and is widened to long before the multiply, so a negative index yields an address before the
    // base.
    return (AcMapTopoOverlayData*) (index*16L + *(long*) (e));
  }
  
  ///<summary>Provide element with key index of sequenced container.</summary>
  internal static unsafe NativeOverlayDataArray* SetOverlayDataAt(NativeOverlayDataArray* e, int index, AcMapTopoOverlayData* value) {
    // Computes the same 16-byte slot address as GetOverlayDataAt and lets CopyOverlayData fill it
    // from value. The header pointer is returned unchanged so calls can be chained.
    CopyOverlayData((AcMapTopoOverlayData*) (index*16L + *(long*) (e)), value);
    return e;
  }
  
  /// <summary>
  /// Reinterprets the storage as a polygon store at the same address and destroys it through
  /// DestroyPolygonStore.
  /// </summary>
  internal static unsafe void ReleaseNodeIteratorHandle(NativePolygonStorage* e) {
    DestroyPolygonStore((NativePolygonStore*)e);
  }
  
  /// <summary>
  /// Same pattern for the full-edge store: a same-address cast, then DestroyFullEdgeStore.
  /// </summary>
  internal static unsafe void ReleaseEdgeIteratorHandle(NativeFullEdgeStorage* e) {
    DestroyFullEdgeStore((NativeFullEdgeStore*)e);
  }
  
  /// <summary>
  /// Same pattern for the half-edge store: a same-address cast, then DestroyHalfEdgeStore.
  /// </summary>
  internal static unsafe void ReleaseRecordIteratorHandle(NativeHalfEdgeStorage* e) {
    DestroyHalfEdgeStore((NativeHalfEdgeStore*)e);
  }
  
  /// <summary>
  /// Takes the same storage type as ReleaseListIteratorHandle but sends it to DestroyNodeStore, not
  /// DestroyRootNodeA.
  /// </summary>
  internal static unsafe void ReleaseSequenceIteratorHandle(NativeNodeStorage* e) {
    DestroyNodeStore((NativeNodeStore*)e);
  }
  
  ///<summary>Dereference non-end iterator.</summary>
  internal static unsafe Block16Slot39* GetValueAddressFromHandle(NativeBlock8N030* e) {
    // The iterator's first 8 bytes hold a node address, and the element value begins 32 bytes into
    // that node. With a node at 0x2000 the value address is 0x2020. Nothing here tests for the end
    // position, so the caller must pass a non-end iterator.
    return (Block16Slot39*) (*(long*) (e) + 32L);
  }
  
  ///<summary>Test for iterator inequality.</summary>
  [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
  internal static unsafe bool IsIteratorNotEqual(std.NodeStoreConstIterator* e, std.NodeStoreConstIterator* _Right) {
    // Only the stored node addresses are compared, so two iterators are unequal exactly when their
    // first 8-byte fields differ. The byte round trip only turns that comparison into a
    // U1-marshalled bool.
    return ((*(long*) (e) == *(long*) (_Right) ? (byte)1 : (byte)0)) == (byte)0;
  }
  
  ///<summary>Test for iterator equality.</summary>
  [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
  internal static unsafe bool IsIteratorEqual(std.NodeStoreConstIterator* e, std.NodeStoreConstIterator* _Right) {
    // Mirror of the inequality test: true exactly when both first fields hold the same node
    // address.
    return (*(long*) (e) == *(long*) (_Right) ? (byte)1 : (byte)0) != (byte)0;
  }
  
  ///<summary>Dereference non-end iterator.</summary>
  internal static unsafe Block16Slot39* GetIteratorValueAddress(std.NodeStoreConstIterator* e) {
    // Same 32-byte step past the node's leading bytes as GetValueAddressFromHandle, applied to the
    // const iterator of the node store.
    return (Block16Slot39*) (*(long*) (e) + 32L);
  }
  
  ///<summary>Dereference non-end iterator.</summary>
  internal static unsafe Block16Slot38* GetNodeValueAddress(NativeBlock8N029* e) {
    // Half-edge store counterpart of the 32-byte dereference. It reads the node address from the
    // iterator and returns the address 32 bytes further on.
    return (Block16Slot38*) (*(long*) (e) + 32L);
  }
  
  ///<summary>Test for iterator inequality.</summary>
  [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
  internal static unsafe bool IsNodeIteratorNotEqual(std.HalfEdgeStoreConstIterator* e, std.HalfEdgeStoreConstIterator* _Right) {
    // Compares the single stored node address of each half-edge const iterator; any difference
    // makes the result true.
    return ((*(long*) (e) == *(long*) (_Right) ? (byte)1 : (byte)0)) == (byte)0;
  }
  
  ///<summary>Test for iterator equality.</summary>
  [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
  internal static unsafe bool IsNodeIteratorEqual(std.HalfEdgeStoreConstIterator* e, std.HalfEdgeStoreConstIterator* _Right) {
    // True only when both half-edge const iterators hold the same node address.
    return (*(long*) (e) == *(long*) (_Right) ? (byte)1 : (byte)0) != (byte)0;
  }
  
  ///<summary>Dereference non-end iterator.</summary>
  internal static unsafe Block16Slot38* GetNodeIteratorValueAddress(std.HalfEdgeStoreConstIterator* e) {
    // Reads the node address from the half-edge const iterator and adds 32 to reach the value.
    return (Block16Slot38*) (*(long*) (e) + 32L);
  }
  
  ///<summary>Dereference non-end iterator.</summary>
  internal static unsafe Block16Slot37* GetEdgeValueAddress(NativeBlock8N028* e) {
    // Full-edge store counterpart: the value sits 32 bytes past the node address held in the
    // iterator.
    return (Block16Slot37*) (*(long*) (e) + 32L);
  }
  
  ///<summary>Test for iterator inequality.</summary>
  [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
  internal static unsafe bool IsEdgeIteratorNotEqual(std.FullEdgeStoreConstIterator* e, std.FullEdgeStoreConstIterator* _Right) {
    // Full-edge const iterators differ exactly when their stored node addresses differ.
    return ((*(long*) (e) == *(long*) (_Right) ? (byte)1 : (byte)0)) == (byte)0;
  }
  
  ///<summary>Test for iterator equality.</summary>
  [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
  internal static unsafe bool IsEdgeIteratorEqual(std.FullEdgeStoreConstIterator* e, std.FullEdgeStoreConstIterator* _Right) {
    // Full-edge const iterators are equal exactly when they hold the same node address.
    return (*(long*) (e) == *(long*) (_Right) ? (byte)1 : (byte)0) != (byte)0;
  }
  
  ///<summary>Dereference non-end iterator.</summary>
  internal static unsafe Block16Slot37* GetEdgeIteratorValueAddress(std.FullEdgeStoreConstIterator* e) {
    // Same 32-byte offset from the stored node address, for the full-edge const iterator.
    return (Block16Slot37*) (*(long*) (e) + 32L);
  }
  
  ///<summary>Dereference non-end iterator.</summary>
  internal static unsafe Block16Slot40* GetRecordValueAddress(NativeBlock8N031* e) {
    // Polygon store counterpart: the value starts 32 bytes after the node address kept in the
    // iterator.
    return (Block16Slot40*) (*(long*) (e) + 32L);
  }
  
  ///<summary>Test for iterator inequality.</summary>
  [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
  internal static unsafe bool IsRecordIteratorNotEqual(std.PolygonStoreConstIterator* e, std.PolygonStoreConstIterator* _Right) {
    // Polygon const iterators differ exactly when their single stored node addresses differ.
    return ((*(long*) (e) == *(long*) (_Right) ? (byte)1 : (byte)0)) == (byte)0;
  }
  
  ///<summary>Test for iterator equality.</summary>
  [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
  internal static unsafe bool IsRecordIteratorEqual(std.PolygonStoreConstIterator* e, std.PolygonStoreConstIterator* _Right) {
    // Polygon const iterators are equal only when both hold the same node address.
    return (*(long*) (e) == *(long*) (_Right) ? (byte)1 : (byte)0) != (byte)0;
  }
  
  ///<summary>Dereference non-end iterator.</summary>
  internal static unsafe Block16Slot40* GetRecordIteratorValueAddress(std.PolygonStoreConstIterator* e) {
    // Dereferences a polygon const iterator by adding 32 to its stored node address.
    return (Block16Slot40*) (*(long*) (e) + 32L);
  }
  
  ///<summary>Dereference a managed pointer.  Old syntax: %0^</summary>
  [System.Security.SecuritySafeCritical()]
  internal static unsafe Autodesk.Gis.Map.Topology.Polygon GetPolygonFromHandle(PolygonHandle* e) {
    // The slot's 8 bytes are the integer form of a GCHandle, and converting it back and reading
    // Target yields the object. A zero slot makes the conversion throw InvalidOperationException.
    // A target that is not a Polygon makes the cast throw InvalidCastException.
    System.IntPtr ptr = new System.IntPtr(*(long*) (e));
    System.Runtime.InteropServices.GCHandle handle = (System.Runtime.InteropServices.GCHandle) ptr;
    return (Autodesk.Gis.Map.Topology.Polygon) handle.Target;
  }
  
  ///<summary>Cast to a managed pointer.  Old syntax: (type^)%0</summary>
  internal static unsafe PolygonHandle* SetPolygonHandle(PolygonHandle* e, Autodesk.Gis.Map.Topology.Polygon t) {
    // GCHandle.Alloc with no type argument makes a Normal handle, which keeps t reachable until
    // that handle is freed. Its integer value goes into the slot's first 8 bytes, and the slot is
    // returned. Each call creates a new handle.
    System.IntPtr ptr = (System.IntPtr) (System.Runtime.InteropServices.GCHandle.Alloc(t));
    *(long*) (e) = (long) ptr.ToPointer();
    return e;
  }
  
  ///<summary>Dereference a managed pointer.  Old syntax: %0^</summary>
  [System.Security.SecuritySafeCritical()]
  internal static unsafe Autodesk.Gis.Map.Topology.FullEdge GetFullEdgeFromHandle(FullEdgeHandle* e) {
    // Same handle-to-object conversion as GetPolygonFromHandle with a FullEdge cast, so a zero
    // slot or a target of another type throws.
    System.IntPtr ptr = new System.IntPtr(*(long*) (e));
    System.Runtime.InteropServices.GCHandle handle = (System.Runtime.InteropServices.GCHandle) ptr;
    return (Autodesk.Gis.Map.Topology.FullEdge) handle.Target;
  }
  
  ///<summary>Cast to a managed pointer.  Old syntax: (type^)%0</summary>
  internal static unsafe FullEdgeHandle* SetFullEdgeHandle(FullEdgeHandle* e, Autodesk.Gis.Map.Topology.FullEdge t) {
    // Allocates a fresh Normal handle for the FullEdge and stores its integer value in the slot,
    // as SetPolygonHandle does.
    System.IntPtr ptr = (System.IntPtr) (System.Runtime.InteropServices.GCHandle.Alloc(t));
    *(long*) (e) = (long) ptr.ToPointer();
    return e;
  }
  
  ///<summary>Dereference a managed pointer.  Old syntax: %0^</summary>
  [System.Security.SecuritySafeCritical()]
  internal static unsafe Autodesk.Gis.Map.Topology.HalfEdge GetHalfEdgeFromHandle(HalfEdgeHandle* e) {
    // Turns the stored GCHandle value back into its HalfEdge target; a zero slot or a mismatched
    // target type throws.
    System.IntPtr ptr = new System.IntPtr(*(long*) (e));
    System.Runtime.InteropServices.GCHandle handle = (System.Runtime.InteropServices.GCHandle) ptr;
    return (Autodesk.Gis.Map.Topology.HalfEdge) handle.Target;
  }
  
  ///<summary>Cast to a managed pointer.  Old syntax: (type^)%0</summary>
  internal static unsafe HalfEdgeHandle* SetHalfEdgeHandle(HalfEdgeHandle* e, Autodesk.Gis.Map.Topology.HalfEdge t) {
    // Stores the integer value of a new Normal handle to the HalfEdge in the slot and returns the
    // slot.
    System.IntPtr ptr = (System.IntPtr) (System.Runtime.InteropServices.GCHandle.Alloc(t));
    *(long*) (e) = (long) ptr.ToPointer();
    return e;
  }
  
  ///<summary>Dereference a managed pointer.  Old syntax: %0^</summary>
  [System.Security.SecuritySafeCritical()]
  internal static unsafe Autodesk.Gis.Map.Topology.Node GetNodeFromHandle(NodeHandle* e) {
    // Recovers the Node target of the stored GCHandle value, with the same failure cases as the
    // other Get helpers.
    System.IntPtr ptr = new System.IntPtr(*(long*) (e));
    System.Runtime.InteropServices.GCHandle handle = (System.Runtime.InteropServices.GCHandle) ptr;
    return (Autodesk.Gis.Map.Topology.Node) handle.Target;
  }
  
  ///<summary>Cast to a managed pointer.  Old syntax: (type^)%0</summary>
  internal static unsafe NodeHandle* SetNodeHandle(NodeHandle* e, Autodesk.Gis.Map.Topology.Node t) {
    // Allocates a new Normal handle for the Node and writes its integer value into the slot.
    System.IntPtr ptr = (System.IntPtr) (System.Runtime.InteropServices.GCHandle.Alloc(t));
    *(long*) (e) = (long) ptr.ToPointer();
    return e;
  }
  
  /// <summary>
  /// Writes whatever address FindInNodeStore returns for the key into the iterator's single field
  /// and returns the iterator. The iterator is only as valid as that lookup result.
  /// </summary>
  internal static unsafe NativeBlock8N030* CreateListIteratorAt(NativeNodeStore* e, NativeBlock8N030* h, void** _Keyval) {
    *(long*) (h) = (long) FindInNodeStore(e, _Keyval);
    return h;
  }
  
  /// <summary>
  /// Copies the store's first 8-byte field into the iterator, so the iterator points at whatever
  /// node address the store keeps at its start.
  /// </summary>
  internal static unsafe NativeBlock8N030* CopyListIterator(NativeNodeStore* e, NativeBlock8N030* h) {
    *(long*) (h) = *(long*) (e);
    return h;
  }
  
  /// <summary>
  /// Half-edge form of the lookup iterator: the FindInHalfEdgeStore result becomes the iterator's
  /// node address.
  /// </summary>
  internal static unsafe NativeBlock8N029* CreateNodeIteratorAt(NativeHalfEdgeStore* e, NativeBlock8N029* h, void** _Keyval) {
    *(long*) (h) = (long) FindInHalfEdgeStore(e, _Keyval);
    return h;
  }
  
  /// <summary>
  /// Copies the half-edge store's first 8-byte field into the iterator.
  /// </summary>
  internal static unsafe NativeBlock8N029* CopyNodeIterator(NativeHalfEdgeStore* e, NativeBlock8N029* h) {
    *(long*) (h) = *(long*) (e);
    return h;
  }
  
  /// <summary>
  /// The FindInFullEdgeStore result for the key is stored as the iterator's node address.
  /// </summary>
  internal static unsafe NativeBlock8N028* CreateEdgeIteratorAt(NativeFullEdgeStore* e, NativeBlock8N028* h, void** _Keyval) {
    *(long*) (h) = (long) FindInFullEdgeStore(e, _Keyval);
    return h;
  }
  
  /// <summary>
  /// Copies the full-edge store's leading 8 bytes into the iterator.
  /// </summary>
  internal static unsafe NativeBlock8N028* CopyEdgeIterator(NativeFullEdgeStore* e, NativeBlock8N028* h) {
    *(long*) (h) = *(long*) (e);
    return h;
  }
  
  /// <summary>
  /// The FindInPolygonStore result for the key becomes the iterator's node address.
  /// </summary>
  internal static unsafe NativeBlock8N031* CreateRecordIteratorAt(NativePolygonStore* e, NativeBlock8N031* h, void** _Keyval) {
    *(long*) (h) = (long) FindInPolygonStore(e, _Keyval);
    return h;
  }
  
  /// <summary>
  /// Copies the polygon store's leading 8 bytes into the iterator.
  /// </summary>
  internal static unsafe NativeBlock8N031* CopyRecordIterator(NativePolygonStore* e, NativeBlock8N031* h) {
    *(long*) (h) = *(long*) (e);
    return h;
  }
  
  /// <summary>
  /// The owner pointer is accepted but not stored. The iterator keeps only the node address, which
  /// is why the equality tests compare a single field.
  /// </summary>
  internal static unsafe NativeBlock8N030* SetListIteratorNode(NativeBlock8N030* e, NativeBlock48N060* node, RootNodePtrA* owner) {
    *(long*) (e) = (long) node;
    return e;
  }
  
  /// <summary>
  /// Stores only the node address; the owner argument is not kept.
  /// </summary>
  internal static unsafe NativeBlock8N029* SetNodeIteratorNode(NativeBlock8N029* e, NativeBlock48N059* node, RootNodePtrB* owner) {
    *(long*) (e) = (long) node;
    return e;
  }
  
  /// <summary>
  /// Stores only the node address in the full-edge iterator; the owner argument is not kept.
  /// </summary>
  internal static unsafe NativeBlock8N028* SetEdgeIteratorNode(NativeBlock8N028* e, NativeBlock48N058* node, RootNodePtrC* owner) {
    *(long*) (e) = (long) node;
    return e;
  }
  
  /// <summary>
  /// Stores only the node address in the polygon iterator; the owner argument is not kept.
  /// </summary>
  internal static unsafe NativeBlock8N031* SetRecordIteratorNode(NativeBlock8N031* e, NativeBlock48N061* node, RootNodePtrD* owner) {
    *(long*) (e) = (long) node;
    return e;
  }
  
  /// <summary>
  /// Const iterator counterpart: the node address is written to the first field and the owner is
  /// dropped.
  /// </summary>
  internal static unsafe std.NodeStoreConstIterator* SetSequenceIteratorNode(std.NodeStoreConstIterator* e, NativeBlock48N060* node, RootNodePtrA* owner) {
    *(long*) (e) = (long) node;
    return e;
  }
  
  /// <summary>
  /// Writes the half-edge node address into the const iterator's first field.
  /// </summary>
  internal static unsafe std.HalfEdgeStoreConstIterator* SetNodeSequenceIteratorNode(std.HalfEdgeStoreConstIterator* e, NativeBlock48N059* node, RootNodePtrB* owner) {
    *(long*) (e) = (long) node;
    return e;
  }
  
  /// <summary>
  /// Writes the full-edge node address into the const iterator's first field.
  /// </summary>
  internal static unsafe std.FullEdgeStoreConstIterator* SetEdgeSequenceIteratorNode(std.FullEdgeStoreConstIterator* e, NativeBlock48N058* node, RootNodePtrC* owner) {
    *(long*) (e) = (long) node;
    return e;
  }
  
  /// <summary>
  /// Writes the polygon node address into the const iterator's first field.
  /// </summary>
  internal static unsafe std.PolygonStoreConstIterator* SetRecordSequenceIteratorNode(std.PolygonStoreConstIterator* e, NativeBlock48N061* node, RootNodePtrD* owner) {
    *(long*) (e) = (long) node;
    return e;
  }
  
  /// <summary>
  /// The const iterator begins with the iterator base layout, so the reset runs on the same address
  /// before the iterator is returned.
  /// </summary>
  internal static unsafe std.NodeStoreConstIterator* ClearSequenceIterator(std.NodeStoreConstIterator* e) {
    ResetNodeStoreIteratorBase((std.NodeStoreIteratorBase*)e);
    return e;
  }
  
  /// <summary>
  /// Only _Pnode is written to the first field; _Plist is not stored.
  /// </summary>
  internal static unsafe std.NodeStoreIteratorBase* InitSequenceIterator(std.NodeStoreIteratorBase* e, NativeBlock48N060* _Pnode, RootNodePtrA* _Plist) {
    *(long*) (e) = (long) _Pnode;
    return e;
  }
  
  /// <summary>
  /// Resets the half-edge const iterator through its base at the same address.
  /// </summary>
  internal static unsafe std.HalfEdgeStoreConstIterator* ClearNodeSequenceIterator(std.HalfEdgeStoreConstIterator* e) {
    ResetHalfEdgeStoreIteratorBase((std.HalfEdgeStoreIteratorBase*)e);
    return e;
  }
  
  /// <summary>
  /// Writes _Pnode into the half-edge iterator base; _Plist is not stored.
  /// </summary>
  internal static unsafe std.HalfEdgeStoreIteratorBase* InitNodeSequenceIterator(std.HalfEdgeStoreIteratorBase* e, NativeBlock48N059* _Pnode, RootNodePtrB* _Plist) {
    *(long*) (e) = (long) _Pnode;
    return e;
  }
  
  /// <summary>
  /// Resets the full-edge const iterator through its base at the same address.
  /// </summary>
  internal static unsafe std.FullEdgeStoreConstIterator* ClearEdgeSequenceIterator(std.FullEdgeStoreConstIterator* e) {
    ResetFullEdgeStoreIteratorBase((std.FullEdgeStoreIteratorBase*)e);
    return e;
  }
  
  /// <summary>
  /// Writes _Pnode into the full-edge iterator base; _Plist is not stored.
  /// </summary>
  internal static unsafe std.FullEdgeStoreIteratorBase* InitEdgeSequenceIterator(std.FullEdgeStoreIteratorBase* e, NativeBlock48N058* _Pnode, RootNodePtrC* _Plist) {
    *(long*) (e) = (long) _Pnode;
    return e;
  }
  
  /// <summary>
  /// Resets the polygon const iterator through its base at the same address.
  /// </summary>
  internal static unsafe std.PolygonStoreConstIterator* ClearRecordSequenceIterator(std.PolygonStoreConstIterator* e) {
    ResetPolygonStoreIteratorBase((std.PolygonStoreIteratorBase*)e);
    return e;
  }
  
  /// <summary>
  /// Writes _Pnode into the polygon iterator base; _Plist is not stored.
  /// </summary>
  internal static unsafe std.PolygonStoreIteratorBase* InitRecordSequenceIterator(std.PolygonStoreIteratorBase* e, NativeBlock48N061* _Pnode, RootNodePtrD* _Plist) {
    *(long*) (e) = (long) _Pnode;
    return e;
  }
  
  internal static unsafe void DestroyListNodePointer(RootNodePtrA* e, NativeBlock48N060* _Ptr) {
  }
  
  internal static unsafe void DestroyNodeNodePointer(RootNodePtrB* e, NativeBlock48N059* _Ptr) {
  }
  
  internal static unsafe void DestroyEdgeNodePointer(RootNodePtrC* e, NativeBlock48N058* _Ptr) {
  }
  
  internal static unsafe void DestroyRecordNodePointer(RootNodePtrD* e, NativeBlock48N061* _Ptr) {
  }
  
  ///<summary>Copy-assign a managed pointer.</summary>
  [System.Runtime.CompilerServices.SpecialName()]
  internal static unsafe PolygonHandle* CopyPolygonHandle(PolygonHandle* e, PolygonHandle* r) {
    // The source handle is read before the destination is written, so assigning a slot to itself
    // still works. The source target is read first, and then a second, independent Normal handle
    // to it is stored. Source and destination then hold separate handles that can be freed
    // separately. A zero source slot throws during conversion before the destination is touched.
    System.IntPtr source = new System.IntPtr(*(long*) (r));
    System.IntPtr ptr;
    {
      System.Runtime.InteropServices.GCHandle handle = (System.Runtime.InteropServices.GCHandle) source;
      ptr = (System.IntPtr) (System.Runtime.InteropServices.GCHandle.Alloc(handle.Target));
    }
    *(long*) (e) = (long) ptr.ToPointer();
    return e;
  }
  
  ///<summary>Copy-assign a managed pointer.</summary>
  [System.Runtime.CompilerServices.SpecialName()]
  internal static unsafe FullEdgeHandle* CopyFullEdgeHandle(FullEdgeHandle* e, FullEdgeHandle* r) {
    // Same copy order as CopyPolygonHandle: read the source handle, allocate a second handle to
    // its FullEdge target, then store it.
    System.IntPtr source = new System.IntPtr(*(long*) (r));
    System.IntPtr ptr;
    {
      System.Runtime.InteropServices.GCHandle handle = (System.Runtime.InteropServices.GCHandle) source;
      ptr = (System.IntPtr) (System.Runtime.InteropServices.GCHandle.Alloc(handle.Target));
    }
    *(long*) (e) = (long) ptr.ToPointer();
    return e;
  }
  
  ///<summary>Copy-assign a managed pointer.</summary>
  [System.Runtime.CompilerServices.SpecialName()]
  internal static unsafe HalfEdgeHandle* CopyHalfEdgeHandle(HalfEdgeHandle* e, HalfEdgeHandle* r) {
    // Duplicates the HalfEdge handle the same way, so the destination owns its own handle to the
    // same target.
    System.IntPtr source = new System.IntPtr(*(long*) (r));
    System.IntPtr ptr;
    {
      System.Runtime.InteropServices.GCHandle handle = (System.Runtime.InteropServices.GCHandle) source;
      ptr = (System.IntPtr) (System.Runtime.InteropServices.GCHandle.Alloc(handle.Target));
    }
    *(long*) (e) = (long) ptr.ToPointer();
    return e;
  }
  
  ///<summary>Copy-assign a managed pointer.</summary>
  [System.Runtime.CompilerServices.SpecialName()]
  internal static unsafe NodeHandle* CopyNodeHandle(NodeHandle* e, NodeHandle* r) {
    // Duplicates the Node handle the same way; a zero source throws before anything is written.
    System.IntPtr source = new System.IntPtr(*(long*) (r));
    System.IntPtr ptr;
    {
      System.Runtime.InteropServices.GCHandle handle = (System.Runtime.InteropServices.GCHandle) source;
      ptr = (System.IntPtr) (System.Runtime.InteropServices.GCHandle.Alloc(handle.Target));
    }
    *(long*) (e) = (long) ptr.ToPointer();
    return e;
  }
  
  ///<summary>Provide address of element 0.</summary>
  internal static unsafe RootNodePtrA* AsListNodePointer(NativeNodeStore* e) {
    // The store's first member sits at offset zero, so the cast returns the same address with a
    // narrower type.
    return (RootNodePtrA*)e;
  }
  
  ///<summary>Provide address of element 0.</summary>
  internal static unsafe RootNodePtrB* AsNodeNodePointer(NativeHalfEdgeStore* e) {
    // Same zero-offset view for the half-edge store.
    return (RootNodePtrB*)e;
  }
  
  ///<summary>Provide address of element 0.</summary>
  internal static unsafe RootNodePtrC* AsEdgeNodePointer(NativeFullEdgeStore* e) {
    // Same zero-offset view for the full-edge store.
    return (RootNodePtrC*)e;
  }
  
  ///<summary>Provide address of element 0.</summary>
  internal static unsafe RootNodePtrD* AsRecordNodePointer(NativePolygonStore* e) {
    // Same zero-offset view for the polygon store.
    return (RootNodePtrD*)e;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe PolygonHandle* ReturnPolygonHandle(PolygonHandle* _Arg) {
    // Identity function: the pointer comes back unchanged, and only its static type matters to
    // callers.
    return _Arg;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe Block16Slot40* ReturnRecordHandle(Block16Slot40* _Arg) {
    return _Arg;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe FullEdgeHandle* ReturnFullEdgeHandle(FullEdgeHandle* _Arg) {
    return _Arg;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe Block16Slot37* ReturnEdgeHandle(Block16Slot37* _Arg) {
    return _Arg;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe HalfEdgeHandle* ReturnHalfEdgeHandle(HalfEdgeHandle* _Arg) {
    return _Arg;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe Block16Slot38* ReturnNodeValueHandle(Block16Slot38* _Arg) {
    return _Arg;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe NodeHandle* ReturnNodeHandle(NodeHandle* _Arg) {
    return _Arg;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe Block16Slot39* ReturnListHandle(Block16Slot39* _Arg) {
    return _Arg;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe RootNodePtrA* ReturnListNodeValue(RootNodePtrA* _Val) {
    return _Val;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe RootNodePtrB* ReturnNodeNodeValue(RootNodePtrB* _Val) {
    return _Val;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe RootNodePtrC* ReturnEdgeNodeValue(RootNodePtrC* _Val) {
    return _Val;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe RootNodePtrD* ReturnRecordNodeValue(RootNodePtrD* _Val) {
    return _Val;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe void** GetListHandleAsVoidPointers(Block16Slot39* _Val) {
    // Views the value block as an array of void pointers at the same address, so its first 8 bytes
    // are read as the first pointer.
    return (void**)(_Val);
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe void** GetNodeHandleAsVoidPointers(Block16Slot38* _Val) {
    return (void**)(_Val);
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe void** GetEdgeHandleAsVoidPointers(Block16Slot37* _Val) {
    return (void**)(_Val);
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe void** GetRecordHandleAsVoidPointers(Block16Slot40* _Val) {
    return (void**)(_Val);
  }
  
  /// <summary>
  /// Reinterprets the store as NodeBase at the same address. No offset is applied, so NodeBase must
  /// describe the store's leading bytes.
  /// </summary>
  internal static unsafe NodeBase* AsListBaseProxy(NativeNodeStore* e) {
    return (NodeBase*)e;
  }
  
  /// <summary>
  /// Same-address NodeBase view of the half-edge store.
  /// </summary>
  internal static unsafe NodeBase* AsNodeBaseProxy(NativeHalfEdgeStore* e) {
    return (NodeBase*)e;
  }
  
  internal static unsafe NodeBase* AsEdgeBaseProxy(NativeFullEdgeStore* e) {
    return (NodeBase*)e;
  }
  
  internal static unsafe NodeBase* AsRecordBaseProxy(NativePolygonStore* e) {
    return (NodeBase*)e;
  }
  
  /// <summary>
  /// Casts the 16-byte block to the node store storage core and disposes it; no other cleanup runs
  /// here.
  /// </summary>
  internal static unsafe void DisposeListStorage(NativeBlock16N118* e) {
    DisposeNodeStoreStorageCore((std.NodeStoreStorageCore*)e);
  }
  
  /// <summary>
  /// Disposes the half-edge storage core reached by the same-address cast.
  /// </summary>
  internal static unsafe void DisposeNodeStorage(NativeBlock16N117* e) {
    DisposeHalfEdgeStoreStorageCore((std.HalfEdgeStoreStorageCore*)e);
  }
  
  internal static unsafe void DisposeEdgeStorage(NativeBlock16N116* e) {
    DisposeFullEdgeStoreStorageCore((std.FullEdgeStoreStorageCore*)e);
  }
  
  internal static unsafe void DisposeRecordStorage(NativeBlock16N119* e) {
    DisposePolygonStoreStorageCore((std.PolygonStoreStorageCore*)e);
  }
  
  ///<summary>Convert pointer from one type to another.</summary>
  internal static unsafe NodeBase* AsStorageBase(std.NodeStoreTreeValue* e) {
    // Same-address cast from the tree value to NodeBase, with no offset applied.
    return (NodeBase*)e;
  }
  
  internal static unsafe ulong GetListMaxSize(NativeNodeStore* e) {
    // Returns one fixed limit, whatever store is passed. The same constant is returned by all
    // eight max-size helpers here, for every store type and allocator view.
    return 384307168202282325L;
  }
  
  ///<summary>Convert pointer from one type to another.</summary>
  internal static unsafe NodeBase* AsNodeStorageBase(std.HalfEdgeStoreTreeValue* e) {
    return (NodeBase*)e;
  }
  
  internal static unsafe ulong GetNodeMaxSize(NativeHalfEdgeStore* e) {
    return 384307168202282325L;
  }
  
  ///<summary>Convert pointer from one type to another.</summary>
  internal static unsafe NodeBase* AsEdgeStorageBase(std.FullEdgeStoreTreeValue* e) {
    return (NodeBase*)e;
  }
  
  internal static unsafe ulong GetEdgeMaxSize(NativeFullEdgeStore* e) {
    return 384307168202282325L;
  }
  
  ///<summary>Convert pointer from one type to another.</summary>
  internal static unsafe NodeBase* AsRecordStorageBase(std.PolygonStoreTreeValue* e) {
    return (NodeBase*)e;
  }
  
  internal static unsafe ulong GetRecordMaxSize(NativePolygonStore* e) {
    return 384307168202282325L;
  }
  
  ///<summary>Provide address of element 0.</summary>
  internal static unsafe RootAllocatorA* AsListSizeNode(NativeNodeStore* e) {
    // Treats the store's own address as its allocator, so allocator calls get the store pointer
    // unchanged.
    return (RootAllocatorA*)e;
  }
  
  internal static unsafe ulong GetListSizeNodeMax(RootAllocatorA* allocator) {
    // Ignores the allocator and returns the same fixed limit as GetListMaxSize.
    return 384307168202282325L;
  }
  
  ///<summary>Provide address of element 0.</summary>
  internal static unsafe RootAllocatorB* AsNodeSizeNode(NativeHalfEdgeStore* e) {
    return (RootAllocatorB*)e;
  }
  
  internal static unsafe ulong GetNodeSizeNodeMax(RootAllocatorB* allocator) {
    return 384307168202282325L;
  }
  
  ///<summary>Provide address of element 0.</summary>
  internal static unsafe RootAllocatorC* AsEdgeSizeNode(NativeFullEdgeStore* e) {
    return (RootAllocatorC*)e;
  }
  
  internal static unsafe ulong GetEdgeSizeNodeMax(RootAllocatorC* allocator) {
    return 384307168202282325L;
  }
  
  ///<summary>Provide address of element 0.</summary>
  internal static unsafe RootAllocatorD* AsRecordSizeNode(NativePolygonStore* e) {
    return (RootAllocatorD*)e;
  }
  
  internal static unsafe ulong GetRecordSizeNodeMax(RootAllocatorD* allocator) {
    return 384307168202282325L;
  }
  
  ///<summary>Provide address of element 0.</summary>
  internal static unsafe RootAllocatorA* AsListSizeNodeBase(RootLinkE* e) {
    // Same-address cast from the link type to the allocator type.
    return (RootAllocatorA*)e;
  }
  
  ///<summary>Provide address of element 0.</summary>
  internal static unsafe RootAllocatorB* AsNodeSizeNodeBase(RootLinkF* e) {
    return (RootAllocatorB*)e;
  }
  
  ///<summary>Provide address of element 0.</summary>
  internal static unsafe RootAllocatorC* AsEdgeSizeNodeBase(RootLinkG* e) {
    return (RootAllocatorC*)e;
  }
  
  ///<summary>Provide address of element 0.</summary>
  internal static unsafe RootAllocatorD* AsRecordSizeNodeBase(RootLinkH* e) {
    return (RootAllocatorD*)e;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe Block16Slot40* ReturnRecordHandleCopy(Block16Slot40* _Arg) {
    return _Arg;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe NativeBlock8N031* ReturnRecordIteratorCopy(NativeBlock8N031* _Arg) {
    return _Arg;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe Block16Slot37* ReturnEdgeHandleCopy(Block16Slot37* _Arg) {
    return _Arg;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe NativeBlock8N028* ReturnEdgeIteratorCopy(NativeBlock8N028* _Arg) {
    return _Arg;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe Block16Slot38* ReturnNodeHandleCopy(Block16Slot38* _Arg) {
    return _Arg;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe NativeBlock8N029* ReturnNodeIteratorCopy(NativeBlock8N029* _Arg) {
    return _Arg;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe Block16Slot39* ReturnListHandleCopy(Block16Slot39* _Arg) {
    return _Arg;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe NativeBlock8N030* ReturnListIteratorCopy(NativeBlock8N030* _Arg) {
    return _Arg;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe void** GetListHandleVoidPointers(Block16Slot39* _Val) {
    // Second set of void-pointer views: gives the same result as GetListHandleAsVoidPointers for
    // the same argument.
    return (void**)(_Val);
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe void** GetNodeHandleVoidPointers(Block16Slot38* _Val) {
    return (void**)(_Val);
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe void** GetEdgeHandleVoidPointers(Block16Slot37* _Val) {
    return (void**)(_Val);
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe void** GetRecordHandleVoidPointers(Block16Slot40* _Val) {
    return (void**)(_Val);
  }
  
  internal static unsafe NativeBlock48N060* ExchangeListNodePointer(NativeBlock48N060** _Val, void** _New_val) {
    // Swaps in a new node pointer and returns the old one. If *_Val holds node A and *_New_val
    // holds node B, *_Val becomes B and A is returned. The old value is read before the write, and
    // *_New_val is left as it was.
    NativeBlock48N060* tmp = (NativeBlock48N060*) *(long*) (_Val);
    *(long*) (_Val) = *(long*) (_New_val);
    return tmp;
  }
  
  internal static unsafe NativeBlock48N059* ExchangeNodeNodePointer(NativeBlock48N059** _Val, void** _New_val) {
    // Same read-then-write exchange for half-edge store nodes.
    NativeBlock48N059* tmp = (NativeBlock48N059*) *(long*) (_Val);
    *(long*) (_Val) = *(long*) (_New_val);
    return tmp;
  }
  
  internal static unsafe NativeBlock48N058* ExchangeEdgeNodePointer(NativeBlock48N058** _Val, void** _New_val) {
    // Same read-then-write exchange for full-edge store nodes.
    NativeBlock48N058* tmp = (NativeBlock48N058*) *(long*) (_Val);
    *(long*) (_Val) = *(long*) (_New_val);
    return tmp;
  }
  
  internal static unsafe NativeBlock48N061* ExchangeRecordNodePointer(NativeBlock48N061** _Val, void** _New_val) {
    // Same read-then-write exchange for polygon store nodes.
    NativeBlock48N061* tmp = (NativeBlock48N061*) *(long*) (_Val);
    *(long*) (_Val) = *(long*) (_New_val);
    return tmp;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe NativeBlock48N061** ReturnRecordNodePointerRef(NativeBlock48N061** _Arg) {
    return _Arg;
  }
  
  ///<summary>Write new value to *_Obj.</summary>
  internal static unsafe void AssignRecordNodePointer(NativeBlock48N061** _Obj, NativeBlock48N061** e) {
    *(long*) (_Obj) = *(long*) (e);
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe NativeBlock48N061** ReturnRecordNodePointerCopy(NativeBlock48N061** _Arg) {
    return _Arg;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe NativeBlock48N058** ReturnEdgeNodePointerRef(NativeBlock48N058** _Arg) {
    return _Arg;
  }
  
  ///<summary>Write new value to *_Obj.</summary>
  internal static unsafe void AssignEdgeNodePointer(NativeBlock48N058** _Obj, NativeBlock48N058** e) {
    *(long*) (_Obj) = *(long*) (e);
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe NativeBlock48N058** ReturnEdgeNodePointerCopy(NativeBlock48N058** _Arg) {
    return _Arg;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe NativeBlock48N059** ReturnNodeNodePointerRef(NativeBlock48N059** _Arg) {
    return _Arg;
  }
  
  ///<summary>Write new value to *_Obj.</summary>
  internal static unsafe void AssignNodeNodePointer(NativeBlock48N059** _Obj, NativeBlock48N059** e) {
    *(long*) (_Obj) = *(long*) (e);
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe NativeBlock48N059** ReturnNodeNodePointerCopy(NativeBlock48N059** _Arg) {
    return _Arg;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe NativeBlock48N060** ReturnListNodePointerRef(NativeBlock48N060** _Arg) {
    return _Arg;
  }
  
  ///<summary>Write new value to *_Obj.</summary>
  internal static unsafe void AssignListNodePointer(NativeBlock48N060** _Obj, NativeBlock48N060** e) {
    *(long*) (_Obj) = *(long*) (e);
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe NativeBlock48N060** ReturnListNodePointerCopy(NativeBlock48N060** _Arg) {
    return _Arg;
  }
  
  /// <summary>
  /// Byte copy with checks run in a fixed order. A zero _SourceSize returns 0 at once, even if both
  /// pointers are null. A null destination or source sets errno to 22, calls the invalid-parameter
  /// handler and returns 22. A destination smaller than the source sets 34 and returns 34, leaving
  /// the destination untouched. Only then does memmove copy _SourceSize bytes, which also handles
  /// overlapping ranges.
  /// </summary>
  internal static unsafe int CopyMemorySafe2(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize) {
    int result;
    int result2;
    
    if (_SourceSize == 0UL) {         // nothing to do
      result = 0;
    } else {
      int result3;
      // The destination is tested first, so when both pointers are null the 22 comes from this
      // branch.
      if (_Destination == null) {
        *_errno() = 22;
        _invalid_parameter_noinfo();
        result3 = (22);
      } else {
        int result4;
        if (_Source == null) {
          *_errno() = 22;
          _invalid_parameter_noinfo();
          result4 = 22;
        } else if (_DestinationSize < _SourceSize) {
          *_errno() = 34;
          _invalid_parameter_noinfo();
          result4 = 34;
        } else {         // copy
          memmove(_Destination, _Source, _SourceSize);
          result4 = 0;
        }
        result3 = result4;
      }
      result2 = result3;
      result = result2;
    }
    return result;
  }
  
  /// <summary>
  /// Same checks, order and return codes as CopyMemorySafe2. For example, an 8-byte destination and
  /// a 12-byte source give 34 with nothing copied.
  /// </summary>
  internal static unsafe int CopyMemorySafeChecked(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize) {
    int result;
    int result2;
    
    if (_SourceSize == 0UL) {         // nothing to do
      result = 0;
    } else {
      int result3;
      if (_Destination == null) {
        *_errno() = 22;
        _invalid_parameter_noinfo();
        result3 = (22);
      } else {
        int result4;
        if (_Source == null) {
          *_errno() = 22;
          _invalid_parameter_noinfo();
          result4 = 22;
        } else if (_DestinationSize < _SourceSize) {
          *_errno() = 34;
          _invalid_parameter_noinfo();
          result4 = 34;
        } else {         // copy
          memmove(_Destination, _Source, _SourceSize);
          result4 = 0;
        }
        result3 = result4;
      }
      result2 = result3;
      result = result2;
    }
    return result;
  }
  
  /// <summary>
  /// Identical in behaviour to CopyMemorySafe2: zero size gives 0, a null pointer gives 22, a short
  /// destination gives 34, and otherwise memmove runs and 0 is returned.
  /// </summary>
  internal static unsafe int CopyMemoryBounded(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize) {
    int result;
    int result2;
    
    if (_SourceSize == 0UL) {         // nothing to do
      result = 0;
    } else {
      int result3;
      if (_Destination == null) {
        *_errno() = 22;
        _invalid_parameter_noinfo();
        result3 = (22);
      } else {
        int result4;
        if (_Source == null) {
          *_errno() = 22;
          _invalid_parameter_noinfo();
          result4 = 22;
        } else if (_DestinationSize < _SourceSize) {
          *_errno() = 34;
          _invalid_parameter_noinfo();
          result4 = 34;
        } else {         // copy
          memmove(_Destination, _Source, _SourceSize);
          result4 = 0;
        }
        result3 = result4;
      }
      result2 = result3;
      result = result2;
    }
    return result;
  }
  
  /// <summary>
  /// Same checked memmove as CopyMemorySafe2. A 16-byte source into a 16-byte destination passes
  /// the size test and returns 0.
  /// </summary>
  internal static unsafe int CopyMemoryVerified(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize) {
    int result;
    int result2;
    
    if (_SourceSize == 0UL) {         // nothing to do
      result = 0;
    } else {
      int result3;
      if (_Destination == null) {
        *_errno() = 22;
        _invalid_parameter_noinfo();
        result3 = (22);
      } else {
        int result4;
        if (_Source == null) {
          *_errno() = 22;
          _invalid_parameter_noinfo();
          result4 = 22;
        } else if (_DestinationSize < _SourceSize) {
          *_errno() = 34;
          _invalid_parameter_noinfo();
          result4 = 34;
        } else {         // copy
          memmove(_Destination, _Source, _SourceSize);
          result4 = 0;
        }
        result3 = result4;
      }
      result2 = result3;
      result = result2;
    }
    return result;
  }
  
  ///<summary>Provide element with key index of sequenced container.</summary>
  internal static unsafe AcMapTopologySource* GetTopologySourceAt(TopologySourceNative* e, int index) {
    // Elements are 16 bytes apart from the base address kept in the header's first 8 bytes, so
    // index 2 gives base + 32. No count check is made.
    return (AcMapTopologySource*) (index*16L + *(long*) (e));
  }
  
  ///<summary>Dereference .</summary>
  internal static unsafe AcMapTopologySource* GetTopologySourceBase(TopologySourceNative* e) {
    // Returns the base address itself, the same result as GetTopologySourceAt with index 0.
    return (AcMapTopologySource*) *(long*) (e);
  }
  
  /// <summary>
  /// Same checked memmove as CopyMemorySafe2, with the same zero-size shortcut and the codes 22 and
  /// 34.
  /// </summary>
  internal static unsafe int CopyMemoryGuarded(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize) {
    int result;
    int result2;
    
    if (_SourceSize == 0UL) {         // nothing to do
      result = 0;
    } else {
      int result3;
      if (_Destination == null) {
        *_errno() = 22;
        _invalid_parameter_noinfo();
        result3 = (22);
      } else {
        int result4;
        if (_Source == null) {
          *_errno() = 22;
          _invalid_parameter_noinfo();
          result4 = 22;
        } else if (_DestinationSize < _SourceSize) {
          *_errno() = 34;
          _invalid_parameter_noinfo();
          result4 = 34;
        } else {         // copy
          memmove(_Destination, _Source, _SourceSize);
          result4 = 0;
        }
        result3 = result4;
      }
      result2 = result3;
      result = result2;
    }
    return result;
  }
  
  ///<summary>Provide element at _Off from _Ptr.</summary>
  internal static unsafe int* GetIntSlotAt(NativeLongList* e, int index) {
    // Integer elements sit 4 bytes apart from the stored base, so index 5 gives base + 20. The
    // index is not range-checked.
    return (int*) (index*4L + *(long*) (e));
  }
  
  ///<summary>Search the vector for a value starting from start position.</summary>
  [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
  internal static unsafe bool TryFindIndex(NativeLongList* e, int* value, int start) {
    // On a match the element is also removed. Only a position other than -1 from FindIndexFrom is
    // passed to RemoveAt. If FindIndexFrom reports 2, element 2 is removed and true is returned;
    // if it reports -1, the list is unchanged and false is returned.
    int foundAt = FindIndexFrom(e, value, start);
    if (foundAt == -1) {
      return false;
    }
    RemoveAt(e, foundAt);
    return true;
  }
  
  ///<summary>Search the vector for a value starting from start position.</summary>
  [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
  internal static unsafe bool ContainsIndex(NativeLongList* e, int* value, int start) {
    // Read-only variant: any result other than -1 counts as found, and the list is not changed.
    bool result = (FindIndexFrom(e, value, start) == -1 ? (byte)0 : (byte)1) != (byte)0;
    return result;
  }
  
  ///<summary>Search the vector for a value starting from start position.</summary>
  [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
  internal static unsafe bool TryFindIndexAt(NativeLongList* e, int* value, int* foundAt, int start) {
    // *foundAt is written only on success. On -1 it keeps whatever the caller put there, so
    // callers must test the return value before using it.
    int foundAt2 = FindIndexFrom(e, value, start);
    if (foundAt2 == -1) {
      return false;
    }
    *foundAt = foundAt2;
    return true;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe int* ReturnIntPointer(int* _Arg) {
    return _Arg;
  }
  
  /// <summary>
  /// Same checked memmove as CopyMemorySafe2; only the method name differs.
  /// </summary>
  internal static unsafe int CopyMemoryFast(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize) {
    int result;
    int result2;
    
    if (_SourceSize == 0UL) {         // nothing to do
      result = 0;
    } else {
      int result3;
      if (_Destination == null) {
        *_errno() = 22;
        _invalid_parameter_noinfo();
        result3 = (22);
      } else {
        int result4;
        if (_Source == null) {
          *_errno() = 22;
          _invalid_parameter_noinfo();
          result4 = 22;
        } else if (_DestinationSize < _SourceSize) {
          *_errno() = 34;
          _invalid_parameter_noinfo();
          result4 = 34;
        } else {         // copy
          memmove(_Destination, _Source, _SourceSize);
          result4 = 0;
        }
        result3 = result4;
      }
      result2 = result3;
      result = result2;
    }
    return result;
  }
  
  /// <summary>
  /// Same checked memmove as CopyMemorySafe2; only the method name differs.
  /// </summary>
  internal static unsafe int CopyMemoryChecked3(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize) {
    int result;
    int result2;
    
    if (_SourceSize == 0UL) {         // nothing to do
      result = 0;
    } else {
      int result3;
      if (_Destination == null) {
        *_errno() = 22;
        _invalid_parameter_noinfo();
        result3 = (22);
      } else {
        int result4;
        if (_Source == null) {
          *_errno() = 22;
          _invalid_parameter_noinfo();
          result4 = 22;
        } else if (_DestinationSize < _SourceSize) {
          *_errno() = 34;
          _invalid_parameter_noinfo();
          result4 = 34;
        } else {         // copy
          memmove(_Destination, _Source, _SourceSize);
          result4 = 0;
        }
        result3 = result4;
      }
      result2 = result3;
      result = result2;
    }
    return result;
  }
  
  /// <summary>
  /// Same checked memmove as CopyMemorySafe2, including the zero-size shortcut that skips all
  /// pointer checks.
  /// </summary>
  internal static unsafe int CopyMemoryRange(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize) {
    int result;
    int result2;
    
    if (_SourceSize == 0UL) {         // nothing to do
      result = 0;
    } else {
      int result3;
      if (_Destination == null) {
        *_errno() = 22;
        _invalid_parameter_noinfo();
        result3 = (22);
      } else {
        int result4;
        if (_Source == null) {
          *_errno() = 22;
          _invalid_parameter_noinfo();
          result4 = 22;
        } else if (_DestinationSize < _SourceSize) {
          *_errno() = 34;
          _invalid_parameter_noinfo();
          result4 = 34;
        } else {         // copy
          memmove(_Destination, _Source, _SourceSize);
          result4 = 0;
        }
        result3 = result4;
      }
      result2 = result3;
      result = result2;
    }
    return result;
  }
  
  ///<summary>Throws an HResult based exception if hr is a Failed HResult.</summary>
  internal static void ThrowIfComError(int hr) {
    // Negative values are failure HRESULTs with the high bit set. Zero and positive success codes
    // such as S_FALSE pass without a call to _com_issue_error.
    if (hr < 0) {
      _com_issue_error(hr);
    }
  }
  
  ///<summary>Copy a _variant_t.</summary>
  [System.Runtime.CompilerServices.SpecialName()]
  internal static unsafe _variant_t* AssignVariant(_variant_t* e, _variant_t* varSrc) {
    // VariantCopy frees what the destination held before it copies, and leaves a variant
    // assigned to itself as it is.
    int hr = VariantCopy((tagVARIANT*) (e), (tagVARIANT*) (varSrc));
    // On failure the error is raised through _com_issue_error before e is returned. With a
    // non-negative result the destination now holds the copy.
    if (hr < 0) {
      _com_issue_error(hr);
    }
    return e;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe std.StringProxy* AsStringBase(std.NativeString* e) {
    // Same-address view of the native string as its proxy type.
    return (std.StringProxy*)e;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe std.StringAllocator* AsStringCore(std.NativeString* e) {
    return (std.StringAllocator*)e;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe std.StringAllocator* AsStringCoreAlt(std.NativeString* e) {
    return (std.StringAllocator*)e;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe std.StringAllocator* ReturnStringAlloc(std.StringAllocator* e, std.StringAllocator* _Al) {
    // Ignores _Al and returns e unchanged.
    return e;
  }
  
  /// <summary>
  /// Assignment copies nothing: e is returned as it is and other is never read.
  /// </summary>
  [System.Runtime.CompilerServices.SpecialName()]
  internal static unsafe std.StringAllocator* AssignStringAlloc(std.StringAllocator* e, std.StringAllocator* other) {
    return e;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe std.StringAllocator* AsStringAllocBase(std.StringAllocatorHolder* e) {
    return (std.StringAllocator*)e;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe std.StringAllocator* AsStringCoreBase(std.StringAllocatorHolder* e) {
    return (std.StringAllocator*)e;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe std.StringProxy* AsStringView(std.NativeString* e) {
    return (std.StringProxy*)e;
  }
  
  internal static unsafe void ResetStringState(std.NativeString* e) {
  }
  
  internal static unsafe std.ProxyAllocator* ReturnStringAllocator(std.ProxyAllocator* e, std.StringAllocator* allocator) {
    // Returns e; the allocator argument is not read.
    return e;
  }
  
  ///<summary>Free a block of memory.</summary>
  internal static unsafe void DeallocateContainerProxy(std.ProxyAllocator* _Al, std._Container_proxy* _Ptr) {
    // The proxy block is released with a sized delete of 16 bytes, matching one 16-byte element
    // from AllocateContainerProxy. The catch only rethrows, so any exception passes through
    // unchanged.
    try {
      delete((void*)(void*)_Ptr, 16UL);
    } catch {
      throw;
    }
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe std.StringProxy* ReturnStringProxy(std.StringProxy* _Val) {
    return _Val;
  }
  
  internal static unsafe void ResetCharPointerRef(char*** _Obj) {
  }
  
  internal static unsafe StdAllocatorBase* ReturnStringIterator(StdAllocatorBase* e, std.StringAllocator* allocator) {
    return e;
  }
  
  internal static unsafe void DestroyStringBuffer(std.StringAllocator* allocator, char** _Ptr) {
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe char** ReturnCharPointer(char** _Ptr) {
    return _Ptr;
  }
  
  internal static unsafe void ReleaseStringBuffer(std.StringBufferHolder* e) {
    // A zero first field means no buffer, so FreeStringBuffer is called only for a non-zero
    // address.
    if (*(long*) (e) != 0L) {
      FreeStringBuffer(*(ulong*) (e));
    }
  }
  
  internal static unsafe void ReleaseWideStringBuffer(std.WideStringBufferHolder* e) {
    // Reads the stored address once and sized-deletes 16 bytes at it when it is non-zero; a zero
    // field is left alone.
    ulong _Ptr = *(ulong*) (e);
    if (_Ptr != 0UL) {
      delete(_Ptr, 16UL);
    }
  }
  
  /// <summary>
  /// Zeroing the first 8 bytes leaves the proxy pointer null; the instance is returned for
  /// chaining.
  /// </summary>
  internal static unsafe std._Basic_container_proxy_ptr12* ClearProxyPointer(std._Basic_container_proxy_ptr12* e) {
    *(long*) (e) = 0L;
    return e;
  }
  
  /// <summary>
  /// Zeroing the first 8 bytes clears the container base's only tracked pointer.
  /// </summary>
  internal static unsafe std._Container_base12* ClearContainerBase(std._Container_base12* e) {
    *(long*) (e) = 0L;
    return e;
  }
  
  ///<summary>Allocate storage for a specified number of elements.</summary>
  internal static unsafe std._Container_proxy* AllocateContainerProxy(std.ProxyAllocator* e, ulong _Count) {
    // The count guard runs before the multiply, so count * 16 cannot wrap; a larger count goes to
    // ThrowBadArrayLength.
    if (_Count > 1152921504606846975UL) {         // 18446744073709551600 / sizeof(_Ty)
      ThrowBadArrayLength();
    }
    ulong _Size = _Count * 16UL;
    void* result;
    // The byte size picks the allocator. Zero gives null with no allocation, 4096 bytes or more go
    // to AllocateLargeBlock, and anything smaller goes to @new. Count 10 is 160 bytes via @new;
    // count 256 is exactly 4096 bytes via AllocateLargeBlock.
    if (_Size == 0UL) {
      result = null;
    } else if (_Size >= 4096UL) {
      result = AllocateLargeBlock(_Size);
    } else {
      result = @new(_Size);
    }
    return (std._Container_proxy*)result;
  }
  
  ///<summary>Free a block of memory.</summary>
  internal static unsafe void DeallocateProxy(std.ProxyAllocator* _Al, std._Container_proxy* _Ptr) {
    try {
      // Same 16-byte sized delete and pass-through catch as DeallocateContainerProxy.
      delete((void*)(void*)_Ptr, 16UL);
    } catch {
      throw;
    }
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe std.StringAllocator* ReturnStringBufferCopy(std.StringAllocator* _Arg) {
    return _Arg;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe std._Container_proxy* ReturnContainerProxy(std._Container_proxy* _Ptr) {
    return _Ptr;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe std._Container_base12* ReturnContainerBase(std._Container_base12* _Val) {
    return _Val;
  }
  
  /// <summary>
  /// Byte size for 16-byte elements, using the same guard as AllocateContainerProxy; count 3 gives
  /// 48.
  /// </summary>
  internal static ulong ComputeAllocationSize(ulong _Count) {
    if (_Count > 1152921504606846975UL) {       // = 18446744073709551600ULL / sizeof(_Ty)
      ThrowBadArrayLength();
    }
    return _Count * 16UL;         // guaranteed no overflow, _Count * sizeof(_Ty)
  }
  
  ///<summary>Allocate storage for a specified number of elements.</summary>
  internal static unsafe char** AllocateCharPointerArray(std.StringAllocator* e, ulong _Count) {
    // Guard for 8-byte elements, checked before the multiply so count * 8 does not wrap. The same
    // constant is reported by GetMaxStringSize and GetMaxStringCapacity.
    if (_Count > 2305843009213693951UL) {
      ThrowBadArrayLength();
    }
    ulong _Size = _Count * 8UL;
    void* result;
    // Same size-based choice as AllocateContainerProxy, with 8-byte elements. Count 511 is 4088
    // bytes via @new, count 512 reaches 4096 and goes to AllocateLargeBlock, and count 0 returns
    // null.
    if (_Size == 0UL) {
      result = null;
    } else if (_Size >= 4096UL) {
      result = AllocateLargeBlock(_Size);
    } else {
      result = @new(_Size);
    }
    return (char**)result;
  }
  
  ///<summary>Get maximum allocation count.</summary>
  internal static unsafe ulong GetMaxStringSize(std.NativeString* e) {
    // Fixed limit, independent of the string, equal to the count guard in
    // AllocateCharPointerArray.
    return 2305843009213693951UL;
  }
  
  ///<summary>Get maximum count.</summary>
  internal static unsafe ulong GetMaxStringCapacity(std.StringAllocator* allocator) {
    // Same fixed limit as GetMaxStringSize; the allocator is not read.
    return 2305843009213693951UL;
  }
  
  ///<summary>Write new value to *_Ptr.</summary>
  internal static unsafe void CopyStringPointer(std.StringAllocator* allocator, char** _Ptr, char** e) {
    *(long*) (_Ptr) = *(long*) (e);
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe std._Container_proxy* ReturnProxyCopy(std._Container_proxy* _Val) {
    return _Val;
  }
  
  ///<summary>Retype pointed-to value.</summary>
  internal static unsafe std._Container_base12** ReturnContainerBaseRef(std._Container_base12** _Arg) {
    return _Arg;
  }
  
  ///<summary>Allocate through _Getal.Allocate.</summary>
  internal static unsafe char*** AllocateStringIteratorRange(StdAllocatorBase* _Al, ulong* _Count) {
    // The count is read as a signed 64-bit value and reinterpreted as unsigned before
    // AllocatePointerArray, so its bits pass through unchanged.
    return AllocatePointerArray(_Al, (ulong)(*(long*) (_Count)));
  }
  
  ///<summary>Copy [_First, _Last) [forward] to [_Dest, ...).</summary>
  internal static unsafe char*** CopyStringRange(char*** _First, char*** _Last, char*** _Dest) {
    // Forwards the three pointers to CopyRange and returns its result.
    return CopyRange(_First, _Last, _Dest);
  }
  
  ///<summary>Dereference pointer-to-const.</summary>
  internal static unsafe char*** GetStringIteratorPointer(char**** _It) {
    // Reads the pointer stored in _It.
    return (char***) *(long*) (_It);
  }
  
  ///<summary>Get _Last - _First.</summary>
  internal static unsafe long ComputeStringIteratorDistance(char**** _First, char**** _Last) {
    // Subtracts the stored addresses and shifts right by 3 to turn bytes into 8-byte elements.
    // Addresses 0x1000 and 0x1028 differ by 40 bytes, giving 5. The shift is arithmetic, so a
    // _Last before _First gives a negative count such as -5.
    return (*(long*) (_Last) - *(long*) (_First)) >> 3;
  }
  
  internal static unsafe char*** OffsetStringIterator(char**** _It, long _Off) {
    return (char***) *(long*) (_It);
  }
  
  internal static unsafe void ResetStringRange(char*** _First, char*** _Last) {
  }
  
  internal static ulong ComputePointerArraySize(ulong _Count) {
    // Same 8-byte guard as AllocateCharPointerArray; count 4 gives 32 bytes.
    if (_Count > 2305843009213693951UL) {
      ThrowBadArrayLength();
    }
    return _Count * 8UL;         // guaranteed no overflow, _Count * sizeof(_Ty)
  }
  
}
