/*
 * Wraps a native thematic table legend text item as a DBObject. Assign passes both typed native
 * pointers to the native assign, which copies into this item. GetHashCode takes its value from the
 * native pointer.
 */
using System;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;
using Autodesk.AutoCAD.Geometry;
using Autodesk.Gis.Map.Internal;

namespace Autodesk.Gis.Map.DisplayManagement
{
  [Wrapper("AcMapDMThematicTableItemLegendText")]
  public class ThematicTableItemLegendText : DBObject
  {
    internal virtual unsafe AcMapDMThematicTableItemLegendText* GetImpObj()
    {
      unsafe
      {
        System.IntPtr ptr = UnmanagedObject;
        void* pUnmanagedObject = (void*)ptr;
        GC.KeepAlive(this);
        return (AcMapDMThematicTableItemLegendText*)pUnmanagedObject;
      }
    }
    protected internal ThematicTableItemLegendText(IntPtr unmanagedObjPtr, bool autoDelete):
      base(unmanagedObjPtr, autoDelete)
    {
    }
    /// <summary>
    /// Both pointers are resolved through GetImpObj before the native copy runs. Passing null as
    /// other throws NullReferenceException at the second lookup.
    /// </summary>
    public unsafe void Assign(ThematicTableItemLegendText other)
    {
      unsafe
      {
        AcMapDMThematicTableItemLegendText* pThisPtr = GetImpObj();
        AcMapDMThematicTableItemLegendText* pOtherPtr = other.GetImpObj();
        AcMapDMThematicTableItemLegendText.assign(pThisPtr, pOtherPtr);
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
