/*
 * Wraps a native thematic table line style item as a DBObject. Assign copies the other item's
 * native state into this one through a single native call. GetHashCode derives from the native
 * object's address.
 */
using System;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;
using Autodesk.AutoCAD.Geometry;
using Autodesk.Gis.Map.Internal;

namespace Autodesk.Gis.Map.DisplayManagement
{
  [Wrapper("AcMapDMThematicTableItemLinestyle")]
  public class ThematicTableItemLinestyle : DBObject
  {
    internal virtual unsafe AcMapDMThematicTableItemLinestyle* GetImpObj()
    {
      unsafe
      {
        System.IntPtr ptr = UnmanagedObject;
        void* pUnmanagedObject = (void*)ptr;
        GC.KeepAlive(this);
        return (AcMapDMThematicTableItemLinestyle*)pUnmanagedObject;
      }
    }
    protected internal ThematicTableItemLinestyle(IntPtr unmanagedObjPtr, bool autoDelete):
      base(unmanagedObjPtr, autoDelete)
    {
    }
    /// <summary>
    /// The source pointer is taken from other before the native copy, so a null other fails with
    /// NullReferenceException and leaves this item untouched.
    /// </summary>
    public unsafe void Assign(ThematicTableItemLinestyle other)
    {
      unsafe
      {
        AcMapDMThematicTableItemLinestyle* pThisPtr = GetImpObj();
        AcMapDMThematicTableItemLinestyle* pOtherPtr = other.GetImpObj();
        AcMapDMThematicTableItemLinestyle.assign(pThisPtr, pOtherPtr);
      }
      GC.KeepAlive(this);
    }
    public override int GetHashCode()
    {
      unsafe
      {
        int retValue = (int)UnmanagedObject;
        GC.KeepAlive(this);
        return retValue;
      }
    }
  }
}
