internal partial class Module1
{
    /// <summary>
    /// Returns the native color item behind the managed wrapper by reading
    /// DisposableWrapper.UnmanagedObject and reinterpreting that address as a typed pointer.
    /// Nothing is allocated or copied and the caller takes no ownership, so the pointer is only
    /// usable while the native object held by the wrapper exists. A null pObj makes the property
    /// read throw NullReferenceException.
    /// </summary>
    internal static unsafe AcMapDMThematicTableItemColor* GetImpObj(
        Autodesk.Gis.Map.DisplayManagement.ThematicTableItemColor pObj)
    {
        // The cast to DisposableWrapper is a reference conversion, so it succeeds for any
        // wrapper-derived item; UnmanagedObject is the nint address of the native object.
        nint unmanagedObject = ((Autodesk.AutoCAD.Runtime.DisposableWrapper)pObj).UnmanagedObject;
        return (AcMapDMThematicTableItemColor*)unmanagedObject.ToPointer();
    }

    /// <summary>
    /// Same unwrapping as the color overload, typed for linestyle items. The overloads differ only
    /// in the pointer type they return, so the static type of the argument decides which native
    /// type the caller gets.
    /// </summary>
    internal static unsafe AcMapDMThematicTableItemLinestyle* GetImpObj(
        Autodesk.Gis.Map.DisplayManagement.ThematicTableItemLinestyle pObj)
    {
        nint unmanagedObject = ((Autodesk.AutoCAD.Runtime.DisposableWrapper)pObj).UnmanagedObject;
        return (AcMapDMThematicTableItemLinestyle*)unmanagedObject.ToPointer();
    }

    /// <summary>
    /// Block item variant of the same borrowed-pointer read; the wrapper keeps its lifetime.
    /// </summary>
    internal static unsafe AcMapDMThematicTableItemBlock* GetImpObj(
        Autodesk.Gis.Map.DisplayManagement.ThematicTableItemBlock pObj)
    {
        nint unmanagedObject = ((Autodesk.AutoCAD.Runtime.DisposableWrapper)pObj).UnmanagedObject;
        return (AcMapDMThematicTableItemBlock*)unmanagedObject.ToPointer();
    }

    /// <summary>
    /// Text item variant; as with the other GetImpObj overloads, the address is returned as is,
    /// without checks.
    /// </summary>
    internal static unsafe AcMapDMThematicTableItemText* GetImpObj(
        Autodesk.Gis.Map.DisplayManagement.ThematicTableItemText pObj)
    {
        nint unmanagedObject = ((Autodesk.AutoCAD.Runtime.DisposableWrapper)pObj).UnmanagedObject;
        return (AcMapDMThematicTableItemText*)unmanagedObject.ToPointer();
    }

    /// <summary>
    /// Hatch item variant of the same read.
    /// </summary>
    internal static unsafe AcMapDMThematicTableItemHatch* GetImpObj(
        Autodesk.Gis.Map.DisplayManagement.ThematicTableItemHatch pObj)
    {
        nint unmanagedObject = ((Autodesk.AutoCAD.Runtime.DisposableWrapper)pObj).UnmanagedObject;
        return (AcMapDMThematicTableItemHatch*)unmanagedObject.ToPointer();
    }

    /// <summary>
    /// Linetype item variant of the same read.
    /// </summary>
    internal static unsafe AcMapDMThematicTableItemLinetype* GetImpObj(
        Autodesk.Gis.Map.DisplayManagement.ThematicTableItemLinetype pObj)
    {
        nint unmanagedObject = ((Autodesk.AutoCAD.Runtime.DisposableWrapper)pObj).UnmanagedObject;
        return (AcMapDMThematicTableItemLinetype*)unmanagedObject.ToPointer();
    }

    /// <summary>
    /// Lineweight item variant of the same read.
    /// </summary>
    internal static unsafe AcMapDMThematicTableItemLineweight* GetImpObj(
        Autodesk.Gis.Map.DisplayManagement.ThematicTableItemLineweight pObj)
    {
        nint unmanagedObject = ((Autodesk.AutoCAD.Runtime.DisposableWrapper)pObj).UnmanagedObject;
        return (AcMapDMThematicTableItemLineweight*)unmanagedObject.ToPointer();
    }

    /// <summary>
    /// Plotstyle item variant of the same read.
    /// </summary>
    internal static unsafe AcMapDMThematicTableItemPlotstyle* GetImpObj(
        Autodesk.Gis.Map.DisplayManagement.ThematicTableItemPlotstyle pObj)
    {
        nint unmanagedObject = ((Autodesk.AutoCAD.Runtime.DisposableWrapper)pObj).UnmanagedObject;
        return (AcMapDMThematicTableItemPlotstyle*)unmanagedObject.ToPointer();
    }

    /// <summary>
    /// Annotation item variant of the same read.
    /// </summary>
    internal static unsafe AcMapDMThematicTableItemAnnotation* GetImpObj(
        Autodesk.Gis.Map.DisplayManagement.ThematicTableItemAnnotation pObj)
    {
        nint unmanagedObject = ((Autodesk.AutoCAD.Runtime.DisposableWrapper)pObj).UnmanagedObject;
        return (AcMapDMThematicTableItemAnnotation*)unmanagedObject.ToPointer();
    }

    /// <summary>
    /// The row variant reads UnmanagedObject straight off ThematicTableRow without the
    /// DisposableWrapper cast; the result is the same kind of borrowed address.
    /// </summary>
    internal static unsafe AcMapDMThematicTableRow* GetImpObj(Autodesk.Gis.Map.DisplayManagement.ThematicTableRow pObj)
    {
        nint unmanagedObject = pObj.UnmanagedObject;
        return (AcMapDMThematicTableRow*)unmanagedObject.ToPointer();
    }

    /// <summary>
    /// Copies an object id as one 8-byte value from source to target and returns target, so it can
    /// be chained like an assignment. Both pointers must address at least 8 bytes; when target
    /// equals source the same value is written back, which is harmless.
    /// </summary>
    internal static unsafe AcDbObjectId* AssignObjectId(AcDbObjectId* target, AcDbObjectId* source)
    {
        *(long*)target = *(long*)source;
        return target;
    }


    /// <summary>
    /// Counterpart of PlacementNew: that call allocated nothing, so nothing is released here.
    /// </summary>
    internal static unsafe void delete(void* A_0, void* A_1, q.__clr_placement_new_t A_2)
    {
    }

    /// <summary>
    /// Returns _Where unchanged. No memory is allocated and the size argument is ignored, so the
    /// caller must supply storage big enough for the object it then builds at that address.
    /// </summary>
    internal static unsafe void* PlacementNew(ulong __unnamed000, void* _Where, q.__clr_placement_new_t __unnamed002)
    {
        return _Where;
    }

    /// <summary>
    /// Bounded byte move in the style of the C runtime's memmove_s. Sizes are in bytes, overlapping
    /// ranges are allowed because the copy goes through memmove, and the result is 0 on success or
    /// an errno code when the move is refused.
    /// </summary>
    internal static unsafe int SafeMemmove01(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
    {
        // A zero-length request succeeds before any pointer is checked, so null pointers are
        // accepted when there is nothing to move.
        if (_SourceSize == 0UL)
        {
            return 0;
        }

        // A null destination with a nonzero size sets the thread's errno to 22 (EINVAL) and raises
        // the CRT invalid-parameter handler; 22 is returned only if that handler returns.
        if (_Destination == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        // A null source is refused the same way, after the destination check, so when both are
        // null errno is set once and the handler is raised once.
        if (_Source == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        // Refuses without copying any byte when the source is larger than the destination.
        // Example: _DestinationSize 48 and _SourceSize 72 set errno to 34 (ERANGE) and return 34,
        // while 72 and 48 move 48 bytes and return 0.
        if (_DestinationSize < _SourceSize)
        {
            *(int*)_errno() = 34;
            _invalid_parameter_noinfo();
            return 34;
        }

        // Reached only when both pointers are non-null and the bytes fit; memmove gives correct
        // results even when the regions overlap.
        memmove(_Destination, _Source, _SourceSize);
        return 0;
    }

    /// <summary>
    /// Same contract as SafeMemmove01: 0 for an empty or completed move, 22 for a null pointer, 34
    /// when the destination is too small.
    /// </summary>
    internal static unsafe int SafeMemmove02(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
    {
        if (_SourceSize == 0UL)
        {
            return 0;
        }

        if (_Destination == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_Source == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_DestinationSize < _SourceSize)
        {
            *(int*)_errno() = 34;
            _invalid_parameter_noinfo();
            return 34;
        }

        memmove(_Destination, _Source, _SourceSize);
        return 0;
    }

    /// <summary>
    /// Recovers the managed Exporter kept alive through a GC root. The root's first 8 bytes hold a
    /// GCHandle value, which is converted back to a GCHandle and its Target cast to Exporter; a
    /// Target of another type makes the cast throw InvalidCastException, and a null Target gives
    /// null.
    /// </summary>
    [System.Security.SecuritySafeCritical]
    internal static unsafe Autodesk.Gis.Map.ImportExport.Exporter GetRootTarget(ExporterGcRoot* root)
    {
        var target = (System.Runtime.InteropServices.GCHandle)new System.IntPtr(*(long*)root);
        return (Autodesk.Gis.Map.ImportExport.Exporter)target.Target;
    }

    /// <summary>
    /// True when the two const iterators hold different node pointers. Only the first 8 bytes of
    /// each iterator are compared, and the nested byte conversions amount to a plain logical not of
    /// equality.
    /// </summary>
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool IteratorsDiffer(std.ExporterTreeConstIterator* _Left, std.ExporterTreeConstIterator* _Right)
    {
        return (byte)((byte)((*(long*)_Left == *(long*)_Right) ? 1 : 0) == 0 ? 1 : 0) != 0;
    }

    /// <summary>
    /// Same inequality test for unchecked iterators, used to drive loops until the end iterator is
    /// reached.
    /// </summary>
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool IteratorsDiffer(std.ExporterTreeUncheckedIterator* _Left, std.ExporterTreeUncheckedIterator* _Right)
    {
        return (byte)((byte)((*(long*)_Left == *(long*)_Right) ? 1 : 0) == 0 ? 1 : 0) != 0;
    }

    /// <summary>
    /// True when _It has reached _Last; it is the exact complement of IteratorsDiffer, comparing
    /// the same stored 8-byte node pointers.
    /// </summary>
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool IteratorsEqual(std.ExporterTreeUncheckedIterator* _It, std.ExporterTreeUncheckedIterator* _Last)
    {
        return (byte)((*(long*)_It == *(long*)_Last) ? 1 : 0) != 0;
    }

    /// <summary>
    /// Stores the node pointer in the iterator's first 8 bytes and returns the iterator. The
    /// container argument is not read, so the iterator records nothing but the pointer itself.
    /// </summary>
    internal static unsafe std.ExporterTreeIterator* InitIterator(std.ExporterTreeIterator* iterator, std.NativeBlock48N050* pointer, std.ExporterTreeValue* container)
    {
        *(long*)iterator = (long)pointer;
        return iterator;
    }

    internal static unsafe void AdoptPointer(std.ExporterTreeValue* container, std.NativeBlock48N050* _Ptr)
    {
    }

    /// <summary>
    /// Identity: the unchecked iterator is already the raw form callers need, so it is handed back
    /// as is.
    /// </summary>
    internal static unsafe std.ExporterTreeUncheckedIterator* UnwrapIterator(std.ExporterTreeUncheckedIterator* _It) => _It;

    internal static unsafe void VerifyRange(std.ExporterTreeUncheckedIterator* _First, std.ExporterTreeUncheckedIterator* _Last)
    {
    }

    /// <summary>
    /// Same checks and error codes as SafeMemmove01, in the same order: empty size first, then
    /// destination, source and capacity.
    /// </summary>
    internal static unsafe int SafeMemmove03(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
    {
        if (_SourceSize == 0UL)
        {
            return 0;
        }

        if (_Destination == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_Source == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_DestinationSize < _SourceSize)
        {
            *(int*)_errno() = 34;
            _invalid_parameter_noinfo();
            return 34;
        }

        memmove(_Destination, _Source, _SourceSize);
        return 0;
    }

    /// <summary>
    /// Another identical bounded move; a refused request leaves the destination untouched.
    /// </summary>
    internal static unsafe int SafeMemmove04(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
    {
        if (_SourceSize == 0UL)
        {
            return 0;
        }

        if (_Destination == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_Source == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_DestinationSize < _SourceSize)
        {
            *(int*)_errno() = 34;
            _invalid_parameter_noinfo();
            return 34;
        }

        memmove(_Destination, _Source, _SourceSize);
        return 0;
    }

    /// <summary>
    /// Importer counterpart of the Exporter root lookup: the slot's 8 bytes are turned back into a
    /// GCHandle and its Target is cast to Importer.
    /// </summary>
    [System.Security.SecuritySafeCritical]
    internal static unsafe Autodesk.Gis.Map.ImportExport.Importer GetRootTarget(ImporterGcRoot* root)
    {
        var target = (System.Runtime.InteropServices.GCHandle)new System.IntPtr(*(long*)root);
        return (Autodesk.Gis.Map.ImportExport.Importer)target.Target;
    }

    /// <summary>
    /// Const-iterator inequality for the importer tree, by comparing the first 8 bytes of both
    /// iterators.
    /// </summary>
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool IteratorsDiffer(std.ImporterTreeConstIterator* _Left, std.ImporterTreeConstIterator* _Right)
    {
        return (byte)((byte)((*(long*)_Left == *(long*)_Right) ? 1 : 0) == 0 ? 1 : 0) != 0;
    }

    /// <summary>
    /// Unchecked-iterator inequality for the importer tree, same comparison.
    /// </summary>
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool IteratorsDiffer(std.ImporterTreeUncheckedIterator* _Left, std.ImporterTreeUncheckedIterator* _Right)
    {
        return (byte)((byte)((*(long*)_Left == *(long*)_Right) ? 1 : 0) == 0 ? 1 : 0) != 0;
    }

    /// <summary>
    /// Equality test for importer tree iterators; true exactly when IteratorsDiffer on the same
    /// pair would be false.
    /// </summary>
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool IteratorsEqual(std.ImporterTreeUncheckedIterator* _It, std.ImporterTreeUncheckedIterator* _Last)
    {
        return (byte)((*(long*)_It == *(long*)_Last) ? 1 : 0) != 0;
    }

    /// <summary>
    /// Writes the node pointer into the importer iterator and returns it; as in the exporter
    /// version the container argument is ignored.
    /// </summary>
    internal static unsafe std.ImporterTreeIterator* InitIterator(std.ImporterTreeIterator* iterator, std.NativeBlock48N051* pointer, std.ImporterTreeValue* container)
    {
        *(long*)iterator = (long)pointer;
        return iterator;
    }

    internal static unsafe void AdoptPointer(std.ImporterTreeValue* container, std.NativeBlock48N051* _Ptr)
    {
    }

    /// <summary>
    /// Returns the importer iterator unchanged.
    /// </summary>
    internal static unsafe std.ImporterTreeUncheckedIterator* UnwrapIterator(std.ImporterTreeUncheckedIterator* _It) => _It;

    internal static unsafe void VerifyRange(std.ImporterTreeUncheckedIterator* _First, std.ImporterTreeUncheckedIterator* _Last)
    {
    }

    /// <summary>
    /// Bounded move identical to SafeMemmove01; overlap is allowed because memmove does the copy.
    /// </summary>
    internal static unsafe int SafeMemmove05(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
    {
        if (_SourceSize == 0UL)
        {
            return 0;
        }

        if (_Destination == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_Source == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_DestinationSize < _SourceSize)
        {
            *(int*)_errno() = 34;
            _invalid_parameter_noinfo();
            return 34;
        }

        memmove(_Destination, _Source, _SourceSize);
        return 0;
    }

    /// <summary>
    /// Identical bounded move; 22 for a null pointer, 34 when _SourceSize exceeds _DestinationSize.
    /// </summary>
    internal static unsafe int SafeMemmove06(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
    {
        if (_SourceSize == 0UL)
        {
            return 0;
        }

        if (_Destination == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_Source == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_DestinationSize < _SourceSize)
        {
            *(int*)_errno() = 34;
            _invalid_parameter_noinfo();
            return 34;
        }

        memmove(_Destination, _Source, _SourceSize);
        return 0;
    }

    /// <summary>
    /// Identical bounded move; a zero _SourceSize returns 0 whatever the pointers are.
    /// </summary>
    internal static unsafe int SafeMemmove07(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
    {
        if (_SourceSize == 0UL)
        {
            return 0;
        }

        if (_Destination == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_Source == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_DestinationSize < _SourceSize)
        {
            *(int*)_errno() = 34;
            _invalid_parameter_noinfo();
            return 34;
        }

        memmove(_Destination, _Source, _SourceSize);
        return 0;
    }

    /// <summary>
    /// Identical bounded move with the same order of checks.
    /// </summary>
    internal static unsafe int SafeMemmove08(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
    {
        if (_SourceSize == 0UL)
        {
            return 0;
        }

        if (_Destination == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_Source == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_DestinationSize < _SourceSize)
        {
            *(int*)_errno() = 34;
            _invalid_parameter_noinfo();
            return 34;
        }

        memmove(_Destination, _Source, _SourceSize);
        return 0;
    }

    /// <summary>
    /// Wraps a native entity in a managed Entity through RXObject.Create, passing autoDelete
    /// through so that flag decides whether the wrapper is responsible for deleting the native
    /// object. The result is cast to Entity, which throws InvalidCastException if the created
    /// wrapper is of another type.
    /// </summary>
    internal static unsafe Autodesk.AutoCAD.DatabaseServices.Entity CreateEntityWrapper(AcDbEntity* pEnt,
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
        bool autoDelete)
    {
        var pointer = new System.IntPtr(pEnt);
        return (Autodesk.AutoCAD.DatabaseServices.Entity)Autodesk.AutoCAD.Runtime.RXObject.Create(pointer, autoDelete);
    }

    internal static unsafe void DestroyNative(AcMapGeometryPE* obj)
    {
    }

    /// <summary>
    /// Returns the GeometryPE object held by the root's GCHandle; the root must hold a live handle
    /// set by InitRoot.
    /// </summary>
    [System.Security.SecuritySafeCritical]
    internal static unsafe Autodesk.Gis.Map.PE.GeometryPE GetRootTarget(GeometryPEGcRoot* root)
    {
        var target = (System.Runtime.InteropServices.GCHandle)new System.IntPtr(*(long*)root);
        return (Autodesk.Gis.Map.PE.GeometryPE)target.Target;
    }

    /// <summary>
    /// Points an existing GeometryPE root at a new object in place. The handle already stored in
    /// the slot is retargeted, so no handle is allocated and the single FreeRoot that pairs with
    /// InitRoot still releases it; the root must have been set up by InitRoot first.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static unsafe GeometryPEGcRoot* SetRootTarget(GeometryPEGcRoot* root, Autodesk.Gis.Map.PE.GeometryPE value)
    {
        // HandleRef with a null wrapper only carries the address here; its Handle returns the same
        // IntPtr, which is then converted to a GCHandle.
        var handle = new System.Runtime.InteropServices.HandleRef(null, new System.IntPtr(*(long*)root));
        var target = (System.Runtime.InteropServices.GCHandle)handle.Handle;
        // GCHandle is a struct, but setting Target on this copy changes the handle table entry it
        // names, so the value stored in the slot stays valid and now reaches the new object.
        target.Target = value;
        return root;
    }

    /// <summary>
    /// Releases the GeometryPE root's handle so its object can be collected, then clears the slot.
    /// Each InitRoot must be matched by exactly one call here.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static unsafe void FreeRoot(GeometryPEGcRoot* root)
    {
        var handle = new System.Runtime.InteropServices.HandleRef(null, new System.IntPtr(*(long*)root));
        var gchandle = (System.Runtime.InteropServices.GCHandle)handle.Handle;
        // After Free the old handle value no longer names an allocated handle, which is why the
        // slot is zeroed right after.
        gchandle.Free();
        *(long*)root = 0L;
    }

    /// <summary>
    /// Allocates a normal GCHandle, which keeps value reachable for the garbage collector while
    /// native code holds only the slot, and writes the handle value into the root's first 8 bytes.
    /// Each call allocates a fresh handle, so calling it again on a live root without FreeRoot
    /// leaves the earlier handle allocated with nothing referring to it.
    /// </summary>
    internal static unsafe GeometryPEGcRoot* InitRoot(GeometryPEGcRoot* root, Autodesk.Gis.Map.PE.GeometryPE value)
    {
        var pValue = (System.IntPtr)System.Runtime.InteropServices.GCHandle.Alloc(value);
        *(long*)root = (long)pValue.ToPointer();
        return root;
    }

    /// <summary>
    /// Bounded move identical to SafeMemmove01.
    /// </summary>
    internal static unsafe int SafeMemmove09(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
    {
        if (_SourceSize == 0UL)
        {
            return 0;
        }

        if (_Destination == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_Source == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_DestinationSize < _SourceSize)
        {
            *(int*)_errno() = 34;
            _invalid_parameter_noinfo();
            return 34;
        }

        memmove(_Destination, _Source, _SourceSize);
        return 0;
    }

    /// <summary>
    /// Wraps a native database through DisposableWrapper.Create, naming Database as the wrapper
    /// type; autoDelete is passed through unchanged and governs whether the wrapper deletes the
    /// native database.
    /// </summary>
    internal static unsafe Autodesk.AutoCAD.DatabaseServices.Database CreateDatabaseWrapper(AcDbDatabase* pDb,
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
        bool autoDelete)
    {
        var pointer = new System.IntPtr(pDb);
        return
            (Autodesk.AutoCAD.DatabaseServices.Database)Autodesk.AutoCAD.Runtime.DisposableWrapper.Create(
                typeof(Autodesk.AutoCAD.DatabaseServices.Database), pointer, autoDelete);
    }

    internal static unsafe void DestroyNative(AcMapQueryPE* obj)
    {
    }

    /// <summary>
    /// Returns the QueryPE object held by the root's GCHandle, cast from Target.
    /// </summary>
    [System.Security.SecuritySafeCritical]
    internal static unsafe Autodesk.Gis.Map.PE.QueryPE GetRootTarget(QueryPEGcRoot* root)
    {
        var target = (System.Runtime.InteropServices.GCHandle)new System.IntPtr(*(long*)root);
        return (Autodesk.Gis.Map.PE.QueryPE)target.Target;
    }

    /// <summary>
    /// Retargets the QueryPE root's existing handle in place, exactly as the GeometryPE version
    /// does; no new handle, so the pairing with FreeRoot is unchanged.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static unsafe QueryPEGcRoot* SetRootTarget(QueryPEGcRoot* root, Autodesk.Gis.Map.PE.QueryPE value)
    {
        var handle = new System.Runtime.InteropServices.HandleRef(null, new System.IntPtr(*(long*)root));
        var target = (System.Runtime.InteropServices.GCHandle)handle.Handle;
        target.Target = value;
        return root;
    }

    /// <summary>
    /// Frees the QueryPE root's handle and zeroes the slot, letting the object be collected if
    /// nothing else holds it.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static unsafe void FreeRoot(QueryPEGcRoot* root)
    {
        var handle = new System.Runtime.InteropServices.HandleRef(null, new System.IntPtr(*(long*)root));
        var gchandle = (System.Runtime.InteropServices.GCHandle)handle.Handle;
        gchandle.Free();
        *(long*)root = 0L;
    }

    /// <summary>
    /// A null value is accepted: the handle is still allocated and its Target is null, so
    /// GetRootTarget would then return null.
    /// </summary>
    internal static unsafe QueryPEGcRoot* InitRoot(QueryPEGcRoot* root, Autodesk.Gis.Map.PE.QueryPE value)
    {
        // This has the same pairing rule as the GeometryPE root. One Alloc here must be matched by
        // one FreeRoot(QueryPEGcRoot*).
        var pValue = (System.IntPtr)System.Runtime.InteropServices.GCHandle.Alloc(value);
        *(long*)root = (long)pValue.ToPointer();
        return root;
    }

    /// <summary>
    /// Copies the points of source into target unless both pointers name the same array, in which
    /// case nothing is done; target is returned either way so the call works like an assignment.
    /// </summary>
    internal static unsafe NativePoint3dArray* AssignPointArray(NativePoint3dArray* target, NativePoint3dArray* source)
    {
        if (target != source)
        {
            Point3dArrayCopyFrom(target, source);
        }

        return target;
    }

    /// <summary>
    /// Point3dCollection variant of GetImpObj: returns the native point array behind the managed
    /// collection without copying it.
    /// </summary>
    internal static unsafe NativePoint3dArray* GetImpObj(Autodesk.AutoCAD.Geometry.Point3dCollection pObj)
    {
        var unmanagedObject = ((Autodesk.AutoCAD.Runtime.DisposableWrapper)pObj).UnmanagedObject;
        return (NativePoint3dArray*)unmanagedObject.ToPointer();
    }

    /// <summary>
    /// Copies nCount points into a buffer of nBufLen points; both counts are in points and become
    /// byte sizes at 24 bytes per point. Example: nBufLen 4 and nCount 3 give a 96-byte destination
    /// and a 72-byte source, so 72 bytes move; nCount 5 gives 120 bytes, which does not fit.
    /// </summary>
    internal static unsafe void CopyPoints(AcGePoint3d* pDest, int nBufLen, AcGePoint3d* pSource, int nCount,
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
        bool bSameBuffer)
    {
        CheckPointCopy(bSameBuffer, pDest, nBufLen, pSource, nCount);
        // A count of zero or less copies nothing, so an empty source needs no valid pointers.
        if (nCount > 0)
        {
            if (bSameBuffer)
            {
                // When source and destination lie in one buffer, for example when points are
                // shifted within one array, the ranges may overlap, so the move goes through
                // SafeMemmove10. Its result is not passed on: a refused move shows only through
                // errno and the invalid-parameter handler.
                SafeMemmove10(pDest, (ulong)nBufLen * 24uL, pSource, (ulong)nCount * 24uL);
            }
            else
            {
                // For separate buffers memcpy_s is used; it also checks that the byte count fits
                // the destination, and its result is likewise not returned.
                memcpy_s(pDest, (ulong)nBufLen * 24uL, pSource, (ulong)nCount * 24uL);
            }
        }
    }

    /// <summary>
    /// Same as CopyPoints with bSameBuffer false: source and destination must not overlap, because
    /// memcpy_s makes no promise for overlapping ranges.
    /// </summary>
    internal static unsafe void CopyPointsApart(AcGePoint3d* pDest, int nBufLen, AcGePoint3d* pSource, int nCount)
    {
        CheckPointCopy(false, pDest, nBufLen, pSource, nCount);
        if (nCount > 0)
        {
            memcpy_s(pDest, (ulong)nBufLen * 24uL, pSource, (ulong)nCount * 24uL);
        }
    }

    internal static unsafe void CheckPointCopy(
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
        bool bSameBuffer, AcGePoint3d* pDest, int nBufLen, AcGePoint3d* pSource, int nCount
    )
    {
    }

    /// <summary>
    /// Copies the ids of source into target unless both name the same array, and returns target
    /// either way.
    /// </summary>
    internal static unsafe NativeObjectIdArray* AssignObjectIdArray(NativeObjectIdArray* target, NativeObjectIdArray* source)
    {
        if (target != source)
        {
            ObjectIdArrayCopyFrom(target, source);
        }

        return target;
    }

    /// <summary>
    /// The bounded move CopyPoints uses for overlapping point ranges; byte sizes arrive already
    /// multiplied by 24.
    /// </summary>
    internal static unsafe int SafeMemmove10(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
    {
        if (_SourceSize == 0UL)
        {
            return 0;
        }

        if (_Destination == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_Source == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_DestinationSize < _SourceSize)
        {
            *(int*)_errno() = 34;
            _invalid_parameter_noinfo();
            return 34;
        }

        memmove(_Destination, _Source, _SourceSize);
        return 0;
    }

    /// <summary>
    /// Identical bounded move with the same three refusal cases.
    /// </summary>
    internal static unsafe int SafeMemmove11(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
    {
        if (_SourceSize == 0UL)
        {
            return 0;
        }

        if (_Destination == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_Source == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_DestinationSize < _SourceSize)
        {
            *(int*)_errno() = 34;
            _invalid_parameter_noinfo();
            return 34;
        }

        memmove(_Destination, _Source, _SourceSize);
        return 0;
    }

    /// <summary>
    /// Returns the map book event object held by the root's GCHandle, cast from Target.
    /// </summary>
    [System.Security.SecuritySafeCritical]
    internal static unsafe Autodesk.Gis.Map.MapBook.CMgdMapBookEventImpl GetRootTarget(MapBookEventGcRoot* root)
    {
        var target = (System.Runtime.InteropServices.GCHandle)new System.IntPtr(*(long*)root);
        return (Autodesk.Gis.Map.MapBook.CMgdMapBookEventImpl)target.Target;
    }

    /// <summary>
    /// Frees the event root's handle and clears the slot; it must run once for each InitRoot on
    /// that root.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static unsafe void FreeRoot(MapBookEventGcRoot* root)
    {
        var handle = new System.Runtime.InteropServices.HandleRef(null, new System.IntPtr(*(long*)root));
        var gchandle = (System.Runtime.InteropServices.GCHandle)handle.Handle;
        gchandle.Free();
        *(long*)root = 0L;
    }

    /// <summary>
    /// Allocates a handle that keeps the event object reachable while native code holds the slot,
    /// and stores its value in the root.
    /// </summary>
    internal static unsafe MapBookEventGcRoot* InitRoot(MapBookEventGcRoot* root, Autodesk.Gis.Map.MapBook.CMgdMapBookEventImpl value)
    {
        var pValue = (System.IntPtr)System.Runtime.InteropServices.GCHandle.Alloc(value);
        *(long*)root = (long)pValue.ToPointer();
        return root;
    }

    /// <summary>
    /// Copies nCount object pointers into a buffer of nBufLen pointers at 8 bytes per element.
    /// Example: nBufLen 10 and nCount 4 give a destination of 80 bytes and a source of 32 bytes.
    /// Only the pointers are copied; the objects they point to are not touched.
    /// </summary>
    internal static unsafe void CopyObjectPointers(AcDbObject** pDest, int nBufLen, AcDbObject** pSource, int nCount,
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
        bool bSameBuffer)
    {
        CheckObjectPointerCopy(bSameBuffer, pDest, nBufLen, pSource, nCount);
        if (nCount > 0)
        {
            if (bSameBuffer)
            {
                // Overlapping ranges in one buffer go through the memmove-based SafeMemmove12; its
                // result is not passed on.
                SafeMemmove12(pDest, (ulong)nBufLen * 8uL, pSource, (ulong)nCount * 8uL);
            }
            else
            {
                // Separate buffers use memcpy_s with the same byte sizes.
                memcpy_s(pDest, (ulong)nBufLen * 8uL, pSource, (ulong)nCount * 8uL);
            }
        }
    }

    internal static unsafe void CheckObjectPointerCopy(
        [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
        bool bSameBuffer, AcDbObject** pDest, int nBufLen, AcDbObject** pSource, int nCount
    )
    {
    }

    /// <summary>
    /// The bounded move CopyObjectPointers uses for overlapping ranges; sizes arrive already
    /// multiplied by 8.
    /// </summary>
    internal static unsafe int SafeMemmove12(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
    {
        if (_SourceSize == 0UL)
        {
            return 0;
        }

        if (_Destination == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_Source == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_DestinationSize < _SourceSize)
        {
            *(int*)_errno() = 34;
            _invalid_parameter_noinfo();
            return 34;
        }

        memmove(_Destination, _Source, _SourceSize);
        return 0;
    }

    /// <summary>
    /// Identical bounded move.
    /// </summary>
    internal static unsafe int SafeMemmove13(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
    {
        if (_SourceSize == 0UL)
        {
            return 0;
        }

        if (_Destination == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_Source == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_DestinationSize < _SourceSize)
        {
            *(int*)_errno() = 34;
            _invalid_parameter_noinfo();
            return 34;
        }

        memmove(_Destination, _Source, _SourceSize);
        return 0;
    }


    /// <summary>
    /// Identical bounded move; on success the whole _SourceSize bytes are moved.
    /// </summary>
    internal static unsafe int SafeMemmove14(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
    {
        if (_SourceSize == 0UL)
        {
            return 0;
        }

        if (_Destination == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_Source == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_DestinationSize < _SourceSize)
        {
            *(int*)_errno() = 34;
            _invalid_parameter_noinfo();
            return 34;
        }

        memmove(_Destination, _Source, _SourceSize);
        return 0;
    }

    /// <summary>
    /// Identical bounded move.
    /// </summary>
    internal static unsafe int SafeMemmove15(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
    {
        if (_SourceSize == 0UL)
        {
            return 0;
        }

        if (_Destination == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_Source == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_DestinationSize < _SourceSize)
        {
            *(int*)_errno() = 34;
            _invalid_parameter_noinfo();
            return 34;
        }

        memmove(_Destination, _Source, _SourceSize);
        return 0;
    }

    /// <summary>
    /// Identical bounded move; errno is written only on refusal.
    /// </summary>
    internal static unsafe int SafeMemmove16(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
    {
        if (_SourceSize == 0UL)
        {
            return 0;
        }

        if (_Destination == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_Source == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_DestinationSize < _SourceSize)
        {
            *(int*)_errno() = 34;
            _invalid_parameter_noinfo();
            return 34;
        }

        memmove(_Destination, _Source, _SourceSize);
        return 0;
    }

    /// <summary>
    /// Identical bounded move.
    /// </summary>
    internal static unsafe int SafeMemmove17(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
    {
        if (_SourceSize == 0UL)
        {
            return 0;
        }

        if (_Destination == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_Source == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_DestinationSize < _SourceSize)
        {
            *(int*)_errno() = 34;
            _invalid_parameter_noinfo();
            return 34;
        }

        memmove(_Destination, _Source, _SourceSize);
        return 0;
    }

    /// <summary>
    /// Identical bounded move with the same return codes 0, 22 and 34.
    /// </summary>
    internal static unsafe int SafeMemmove18(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
    {
        if (_SourceSize == 0UL)
        {
            return 0;
        }

        if (_Destination == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_Source == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_DestinationSize < _SourceSize)
        {
            *(int*)_errno() = 34;
            _invalid_parameter_noinfo();
            return 34;
        }

        memmove(_Destination, _Source, _SourceSize);
        return 0;
    }

    /// <summary>
    /// Identical bounded move.
    /// </summary>
    internal static unsafe int SafeMemmove19(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
    {
        if (_SourceSize == 0UL)
        {
            return 0;
        }

        if (_Destination == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_Source == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_DestinationSize < _SourceSize)
        {
            *(int*)_errno() = 34;
            _invalid_parameter_noinfo();
            return 34;
        }

        memmove(_Destination, _Source, _SourceSize);
        return 0;
    }

    /// <summary>
    /// Identical bounded move; the capacity check is last, so a null pointer is reported as 22 even
    /// if the size would also be wrong.
    /// </summary>
    internal static unsafe int SafeMemmove20(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
    {
        if (_SourceSize == 0UL)
        {
            return 0;
        }

        if (_Destination == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_Source == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_DestinationSize < _SourceSize)
        {
            *(int*)_errno() = 34;
            _invalid_parameter_noinfo();
            return 34;
        }

        memmove(_Destination, _Source, _SourceSize);
        return 0;
    }

    /// <summary>
    /// Identical bounded move.
    /// </summary>
    internal static unsafe int SafeMemmove21(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
    {
        if (_SourceSize == 0UL)
        {
            return 0;
        }

        if (_Destination == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_Source == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_DestinationSize < _SourceSize)
        {
            *(int*)_errno() = 34;
            _invalid_parameter_noinfo();
            return 34;
        }

        memmove(_Destination, _Source, _SourceSize);
        return 0;
    }

    /// <summary>
    /// Identical bounded move.
    /// </summary>
    internal static unsafe int SafeMemmove22(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
    {
        if (_SourceSize == 0UL)
        {
            return 0;
        }

        if (_Destination == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_Source == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_DestinationSize < _SourceSize)
        {
            *(int*)_errno() = 34;
            _invalid_parameter_noinfo();
            return 34;
        }

        memmove(_Destination, _Source, _SourceSize);
        return 0;
    }

    /// <summary>
    /// Identical bounded move.
    /// </summary>
    internal static unsafe int SafeMemmove23(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
    {
        if (_SourceSize == 0UL)
        {
            return 0;
        }

        if (_Destination == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_Source == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_DestinationSize < _SourceSize)
        {
            *(int*)_errno() = 34;
            _invalid_parameter_noinfo();
            return 34;
        }

        memmove(_Destination, _Source, _SourceSize);
        return 0;
    }

    /// <summary>
    /// Identical bounded move.
    /// </summary>
    internal static unsafe int SafeMemmove24(void* _Destination, ulong _DestinationSize, void* _Source, ulong _SourceSize)
    {
        if (_SourceSize == 0UL)
        {
            return 0;
        }

        if (_Destination == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_Source == (void*)null)
        {
            *(int*)_errno() = 22;
            _invalid_parameter_noinfo();
            return 22;
        }

        if (_DestinationSize < _SourceSize)
        {
            *(int*)_errno() = 34;
            _invalid_parameter_noinfo();
            return 34;
        }

        memmove(_Destination, _Source, _SourceSize);
        return 0;
    }

    /// <summary>
    /// Unloads the module named by UnloadModuleName only when UnloadModuleRequested is set and the
    /// dynamic linker reports that module loaded; otherwise it does nothing. A managed string is
    /// built from the stored name for each of the two linker calls.
    /// </summary>
    internal static unsafe void UnloadModuleIfLoaded()
    {
        if (UnloadModuleRequested)
        {
            var dynamicLinker = Autodesk.AutoCAD.Runtime.SystemObjects.DynamicLinker;
            var str = new string(UnloadModuleName);
            if (dynamicLinker.IsModuleLoaded(str))
            {
                var dynamicLinker2 = Autodesk.AutoCAD.Runtime.SystemObjects.DynamicLinker;
                str = new string(UnloadModuleName);
                dynamicLinker2.UnloadModule(str, true);
            }
        }
    }

    /// <summary>
    /// Frees the DisposableWrapper root's handle and zeroes the slot; the wrapper itself is not
    /// disposed, it only stops being kept reachable by this root.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static unsafe void FreeRoot(DisposableWrapperGcRoot* root)
    {
        var handle = new System.Runtime.InteropServices.HandleRef(null, new System.IntPtr(*(long*)root));
        var gchandle = (System.Runtime.InteropServices.GCHandle)handle.Handle;
        gchandle.Free();
        *(long*)root = 0L;
    }

    /// <summary>
    /// Gives root its own new handle to the object that source's handle targets, so the two roots
    /// never share a handle and each must be freed on its own; freeing one leaves the other
    /// working. source must hold a live handle, and whatever root held before is overwritten
    /// without being freed.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialName]
    internal static unsafe DisposableWrapperGcRoot* CopyRoot(DisposableWrapperGcRoot* root, DisposableWrapperGcRoot* source)
    {
        var pValue =
            (System.IntPtr)System.Runtime.InteropServices.GCHandle.Alloc(
                ((System.Runtime.InteropServices.GCHandle)new System.IntPtr(*(long*)source)).Target);
        *(long*)root = (long)pValue.ToPointer();
        return root;
    }

    /// <summary>
    /// Allocates a handle that keeps the DisposableWrapper reachable and stores its value in the
    /// root; it pairs with one FreeRoot, and CopyRoot can give other roots their own handles to the
    /// same wrapper.
    /// </summary>
    internal static unsafe DisposableWrapperGcRoot* InitRoot(DisposableWrapperGcRoot* root, Autodesk.AutoCAD.Runtime.DisposableWrapper value)
    {
        var pValue = (System.IntPtr)System.Runtime.InteropServices.GCHandle.Alloc(value);
        *(long*)root = (long)pValue.ToPointer();
        return root;
    }
}
