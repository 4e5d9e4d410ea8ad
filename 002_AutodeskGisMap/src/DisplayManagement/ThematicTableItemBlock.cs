/*
 * Wraps a native thematic table block item as a DBObject, with copying and hashing. Assign copies
 * another item's native state into this one through the native assign call. GetHashCode derives
 * the hash from the native object's address.
 */
using System;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;
using Autodesk.AutoCAD.Geometry;
using Autodesk.Gis.Map.Internal;

namespace Autodesk.Gis.Map.DisplayManagement
{
  [Wrapper("AcMapDMThematicTableItemBlock")]
  public class ThematicTableItemBlock : DBObject
  {
    internal virtual unsafe AcMapDMThematicTableItemBlock* GetImpObj()
    {
      unsafe
      {
        System.IntPtr ptr = UnmanagedObject;
        void* pUnmanagedObject = (void*)ptr;
        GC.KeepAlive(this);
        return (AcMapDMThematicTableItemBlock*)pUnmanagedObject;
      }
    }
    protected internal ThematicTableItemBlock(IntPtr unmanagedObjPtr, bool autoDelete):
      base(unmanagedObjPtr, autoDelete)
    {
    }
    /// <summary>
    /// Both native pointers are fetched before the copy. A null other throws
    /// NullReferenceException, and no native call is made.
    /// </summary>
    public unsafe void Assign(ThematicTableItemBlock other)
    {
      unsafe
      {
        AcMapDMThematicTableItemBlock* pThisPtr = GetImpObj();
        AcMapDMThematicTableItemBlock* pOtherPtr = other.GetImpObj();
        AcMapDMThematicTableItemBlock.assign(pThisPtr, pOtherPtr);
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
