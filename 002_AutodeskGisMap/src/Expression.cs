/*
 * Wraps an unmanaged expression object and gives internal code its typed raw pointer; the
 * autodelete flag goes to the DisposableWrapper base.
 */
using System;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map
{
  public class Expression : DisposableWrapper
  {
    internal unsafe AcMapExpression* GetImpObj()
    {
      if (this == null)
      {
        return null;
      }
      IntPtr intPtr = UnmanagedObject;
      void* pUnmanagedObj = intPtr.ToPointer();
      // Keeps the wrapper reachable until the pointer has been read, so it cannot be finalized
      // mid-call.
      GC.KeepAlive(this);
      return (AcMapExpression*)pUnmanagedObj;
    }

    internal Expression(IntPtr pUnmanagedObjPtr, [MarshalAs(UnmanagedType.U1)] bool bAutoDelete)
      : base(pUnmanagedObjPtr, bAutoDelete)
    {
    }
  }
}
