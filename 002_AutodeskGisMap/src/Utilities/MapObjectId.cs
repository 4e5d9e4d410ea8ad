/*
 * Wraps a native map object id that DisposableWrapper holds, and gives managed code equality, the
 * drawing id, and in-place copy or reset. Every member reaches the native object through
 * GetImpObj. The autoDelete flag, given at construction or to Clone, is passed to
 * DisposableWrapper together with the pointer.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using Autodesk.AutoCAD.Runtime;

#pragma warning disable CS1591

namespace Autodesk.Gis.Map.Utilities
{
  public sealed partial class MapObjectId : DisposableWrapper
  {
    internal unsafe AcMapObjectId* GetImpObj()
    {
      AcMapObjectId* impObj = (AcMapObjectId*)UnmanagedObject.ToPointer();
      GC.KeepAlive(this);
      return impObj;
    }

    internal MapObjectId(IntPtr unmanagedPtr, [MarshalAs(UnmanagedType.U1)] bool bAutoDele)
      :base(unmanagedPtr, bAutoDele)
    { }

    public MapObjectId Clone([MarshalAs(UnmanagedType.U1)] bool autoDelete)
    {
      MapObjectId tmp = new MapObjectId(this, autoDelete);
      return (tmp);
    }

    [return: MarshalAs(UnmanagedType.U1)]
    public sealed override unsafe bool Equals(object obj)
    {
      // A null or non-MapObjectId argument returns false; otherwise the native equals of the two
      // ids decides.
      MapObjectId other = obj as MapObjectId;
      if (other == null)
      {
        GC.KeepAlive(this);
        return (false);
      }

      AcMapObjectId* thisImpObj = GetImpObj();
      AcMapObjectId* otherImpObj = other.GetImpObj();
      bool ret = thisImpObj->equals(otherImpObj);
      GC.KeepAlive(this);
      return ret;
    }

    public sealed override unsafe int GetHashCode()
    {
      // The hash comes from the drawing id, so equal ids hash alike whatever wrapper holds them.
      int hash = GetImpObj()->drawingId().GetHashCode();
      GC.KeepAlive(this);
      return (hash);
    }

    public unsafe MapId DrawingId
    {
      get
      {
        // Each read builds a new MapId around the native drawing id.
        MapId id = new MapId();
        id.OldId = GetImpObj()->drawingId();
        GC.KeepAlive(this);
        return (id);
      }
    }

    public unsafe void Init(MapObjectId id)
    {
      AcMapObjectId* impObj = GetImpObj();
      AcMapObjectId* otherImpObj = id.GetImpObj();
      // Copies the state of id into this native object, and CheckMapError turns a failing init
      // status into an exception.
      Interop.CheckMapError(impObj->init(otherImpObj));
      GC.KeepAlive(this);
    }

    public unsafe void NullId()
    {
      AcMapObjectId* impObj = GetImpObj();
      impObj->nullId();
      GC.KeepAlive(this);
    }

    protected sealed override void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
    {
      if (disposing)
      {
        // The finally makes base.Dispose(true) run even if FinalizeUnmanagedObject throws; the
        // finalizer path goes straight to base.Dispose(false).
        try
        {
          FinalizeUnmanagedObject();
        }
        finally
        {
          base.Dispose(true);
        }
      }
      else
      {
        base.Dispose(false);
      }
    }

    /// <summary>
    /// This method is empty, so disposing leaves all cleanup to DisposableWrapper.
    /// </summary>
    private void FinalizeUnmanagedObject()
    { }
  }
}
