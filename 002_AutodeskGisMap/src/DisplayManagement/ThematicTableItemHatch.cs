/*
 * Wraps a native thematic table hatch item as a DBObject. Assign copies another hatch item's
 * native state into this one. GetHashCode returns a value taken from the native object's address.
 */
using System;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;
using Autodesk.AutoCAD.Geometry;
using Autodesk.Gis.Map.Internal;

namespace Autodesk.Gis.Map.DisplayManagement
{
  [Wrapper("AcMapDMThematicTableItemHatch")]
  public class ThematicTableItemHatch : DBObject
  {
    internal virtual unsafe AcMapDMThematicTableItemHatch* GetImpObj()
    {
      unsafe
      {
        System.IntPtr ptr = UnmanagedObject;
        void* pUnmanagedObject = (void*)ptr;
        GC.KeepAlive(this);
        return (AcMapDMThematicTableItemHatch*)pUnmanagedObject;
      }
    }
    protected internal ThematicTableItemHatch(IntPtr unmanagedObjPtr, bool autoDelete):
      base(unmanagedObjPtr, autoDelete)
    {
    }
    public unsafe void Assign(ThematicTableItemHatch other)
    {
      unsafe
      {
        AcMapDMThematicTableItemHatch* pThisPtr = GetImpObj();
        AcMapDMThematicTableItemHatch* pOtherPtr = other.GetImpObj();
        AcMapDMThematicTableItemHatch.assign(pThisPtr, pOtherPtr);
      }
      GC.KeepAlive(this);
    }
    /// <summary>
    /// Because the hash is the native address, it stays the same while this wrapper points at one
    /// native object, whatever that object holds.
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
