/*
 * Wraps a native thematic table data value item as a DBObject. Assign copies the other item's
 * native state into this one through the native assign call. GetHashCode uses the address of the
 * wrapped native object.
 */
using System;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;
using Autodesk.AutoCAD.Geometry;
using Autodesk.Gis.Map.Internal;

namespace Autodesk.Gis.Map.DisplayManagement
{
  [Wrapper("AcMapDMThematicTableItemDataValue")]
  public class ThematicTableItemDataValue : DBObject
  {
    internal virtual unsafe AcMapDMThematicTableItemDataValue* GetImpObj()
    {
      unsafe
      {
        System.IntPtr ptr = UnmanagedObject;
        void* pUnmanagedObject = (void*)ptr;
        GC.KeepAlive(this);
        return (AcMapDMThematicTableItemDataValue*)pUnmanagedObject;
      }
    }
    protected internal ThematicTableItemDataValue(IntPtr unmanagedObjPtr, bool autoDelete):
      base(unmanagedObjPtr, autoDelete)
    {
    }
    /// <summary>
    /// The native assign receives this item first and the source second, so data flows from other
    /// into this item. A null other throws before the native call.
    /// </summary>
    public unsafe void Assign(ThematicTableItemDataValue other)
    {
      unsafe
      {
        AcMapDMThematicTableItemDataValue* pThisPtr = GetImpObj();
        AcMapDMThematicTableItemDataValue* pOtherPtr = other.GetImpObj();
        AcMapDMThematicTableItemDataValue.assign(pThisPtr, pOtherPtr);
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
