/*
 * Wraps a native thematic table as a DataTable subclass. It adds only a virtual accessor that
 * casts the stored handle to the typed native pointer, and a constructor that forwards that handle
 * and the ownership flag.
 */
using System;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;
using Autodesk.AutoCAD.Geometry;
using Autodesk.Gis.Map.Internal;

namespace Autodesk.Gis.Map.DisplayManagement
{
  [Wrapper("AcMapDMThematicTable")]
  public class ThematicTable : DataTable
  {
    internal virtual unsafe AcMapDMThematicTable* GetImpObj()
    {
      unsafe
      {
        System.IntPtr ptr = UnmanagedObject;
        void* pUnmanagedObject = (void*)ptr;
        GC.KeepAlive(this);
        return (AcMapDMThematicTable*)pUnmanagedObject;
      }
    }
    protected internal ThematicTable(IntPtr unmanagedObjPtr, bool autoDelete):
      base(unmanagedObjPtr, autoDelete)
    {
    }
  }
}
