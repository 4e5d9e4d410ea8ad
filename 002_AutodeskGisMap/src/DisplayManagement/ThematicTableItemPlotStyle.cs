/*
 * Wraps a native thematic table plot style item as a DBObject. Assign copies another item's native
 * state into this one through the native assign. GetHashCode uses the address of the native
 * object.
 */
using System;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;
using Autodesk.AutoCAD.Geometry;
using Autodesk.Gis.Map.Internal;

namespace Autodesk.Gis.Map.DisplayManagement
{
  [Wrapper("AcMapDMThematicTableItemPlotstyle")]
  public class ThematicTableItemPlotstyle : DBObject
  {
    internal virtual unsafe AcMapDMThematicTableItemPlotstyle* GetImpObj()
    {
      unsafe
      {
        System.IntPtr ptr = UnmanagedObject;
        void* pUnmanagedObject = (void*)ptr;
        GC.KeepAlive(this);
        return (AcMapDMThematicTableItemPlotstyle*)pUnmanagedObject;
      }
    }
    protected internal ThematicTableItemPlotstyle(IntPtr unmanagedObjPtr, bool autoDelete):
      base(unmanagedObjPtr, autoDelete)
    {
    }
    /// <summary>
    /// This item is the copy target and other is the source. A null other throws
    /// NullReferenceException before the native assign is called.
    /// </summary>
    public unsafe void Assign(ThematicTableItemPlotstyle other)
    {
      unsafe
      {
        AcMapDMThematicTableItemPlotstyle* pThisPtr = GetImpObj();
        AcMapDMThematicTableItemPlotstyle* pOtherPtr = other.GetImpObj();
        AcMapDMThematicTableItemPlotstyle.assign(pThisPtr, pOtherPtr);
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
