/*
 * Wraps a native raster element. It adds only a typed pointer accessor over the base element
 * wrapper, and a constructor that forwards the native pointer and ownership flag to that base.
 */
using System;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;
using Autodesk.AutoCAD.Geometry;
using Autodesk.Gis.Map.Internal;

namespace Autodesk.Gis.Map.DisplayManagement
{
  [Wrapper("AcMapDMRasterElement")]
  public class RasterElement : Element
  {
    internal unsafe AcMapDMRasterElement* GetImpObj()
    {
      unsafe
      {
        System.IntPtr ptr = UnmanagedObject;
        void* pUnmanagedObject = (void*)ptr;
        GC.KeepAlive(this);
        return (AcMapDMRasterElement*)pUnmanagedObject;
      }
    }
    protected internal RasterElement(IntPtr unmanagedPointer, bool autoDelete):
      base(unmanagedPointer, autoDelete)
    {
    }
  }
}
