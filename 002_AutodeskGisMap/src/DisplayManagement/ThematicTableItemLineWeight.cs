/*
 * Wraps a native thematic table line weight item as a DBObject. Assign copies the other item's
 * native state into this one. GetHashCode is taken from the address of the wrapped native object.
 */
using System;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;
using Autodesk.AutoCAD.Geometry;
using Autodesk.Gis.Map.Internal;

namespace Autodesk.Gis.Map.DisplayManagement
{
  [Wrapper("AcMapDMThematicTableItemLineWeight")]
  public class ThematicTableItemLineweight : DBObject
  {
    internal virtual unsafe AcMapDMThematicTableItemLineweight* GetImpObj()
    {
      unsafe
      {
        System.IntPtr ptr = UnmanagedObject;
        void* pUnmanagedObject = (void*)ptr;
        GC.KeepAlive(this);
        return (AcMapDMThematicTableItemLineweight*)pUnmanagedObject;
      }
    }
    protected internal ThematicTableItemLineweight(IntPtr unmanagedObjPtr, bool autoDelete):
      base(unmanagedObjPtr, autoDelete)
    {
    }
    public unsafe void Assign(ThematicTableItemLineweight other)
    {
      unsafe
      {
        AcMapDMThematicTableItemLineweight* pThisPtr = GetImpObj();
        AcMapDMThematicTableItemLineweight* pOtherPtr = other.GetImpObj();
        AcMapDMThematicTableItemLineweight.assign(pThisPtr, pOtherPtr);
      }
      GC.KeepAlive(this);
    }
    /// <summary>
    /// Wrappers that share one native object get equal hashes, since only the native address feeds
    /// the result.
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
