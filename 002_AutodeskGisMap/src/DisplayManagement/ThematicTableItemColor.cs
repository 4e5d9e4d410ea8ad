/*
 * Wraps a native thematic table color item as a DBObject. Assign hands this item's and another
 * item's native pointers to the native assign call, which copies into this item. GetHashCode is
 * built from the native address.
 */
using System;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;
using Autodesk.AutoCAD.Geometry;
using Autodesk.Gis.Map.Internal;

namespace Autodesk.Gis.Map.DisplayManagement
{
  [Wrapper("AcMapDMThematicTableItemColor")]
  public class ThematicTableItemColor : DBObject
  {
    internal virtual unsafe AcMapDMThematicTableItemColor* GetImpObj()
    {
      unsafe
      {
        System.IntPtr ptr = UnmanagedObject;
        void* pUnmanagedObject = (void*)ptr;
        GC.KeepAlive(this);
        return (AcMapDMThematicTableItemColor*)pUnmanagedObject;
      }
    }
    protected internal ThematicTableItemColor(IntPtr unmanagedObjPtr, bool autoDelete):
      base(unmanagedObjPtr, autoDelete)
    {
    }
    public unsafe void Assign(ThematicTableItemColor other)
    {
      unsafe
      {
        AcMapDMThematicTableItemColor* pThisPtr = GetImpObj();
        AcMapDMThematicTableItemColor* pOtherPtr = other.GetImpObj();
        AcMapDMThematicTableItemColor.assign(pThisPtr, pOtherPtr);
      }
      GC.KeepAlive(this);
    }
    /// <summary>
    /// Two wrappers around the same native object hash alike, because the hash comes from the
    /// native address and not from the item's content.
    /// </summary>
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
