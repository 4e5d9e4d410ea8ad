/*
 * Wraps a native raster data source descriptor so managed code can create one and hand its pointer
 * to native calls. Create allocates the native object and builds a wrapper that owns it. GetImpObj
 * turns the wrapper's stored handle back into a typed pointer.
 */
using System;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;
using Autodesk.AutoCAD.Geometry;
using Autodesk.Gis.Map.Internal;

namespace Autodesk.Gis.Map.DisplayManagement
{
  [Wrapper("AcMapDMRasterDataSourceDescriptor")]
  public class RasterDataSourceDescriptor : DataSourceDescriptor
  {
    internal unsafe AcMapDMRasterDataSourceDescriptor* GetImpObj()
    {
      unsafe
      {
        System.IntPtr ptr = UnmanagedObject;
        void* pUnmanagedObject = (void*)ptr;
        GC.KeepAlive(this);
        return (AcMapDMRasterDataSourceDescriptor*)pUnmanagedObject;
      }
    }
    /// <summary>
    /// Passing true as autoDelete gives the new wrapper ownership of the native instance that
    /// createInstance just allocated.
    /// </summary>
    public static unsafe RasterDataSourceDescriptor Create()
    {
      unsafe
      {
        AcMapDMRasterDataSourceDescriptor* pUnmanagedRetVal =
          AcMapDMRasterDataSourceDescriptor.createInstance();
        return new RasterDataSourceDescriptor((IntPtr)pUnmanagedRetVal, true);
      }
    }
    protected internal RasterDataSourceDescriptor(IntPtr unmanagedObjPtr, bool autoDelete):
      base(unmanagedObjPtr, autoDelete)
    {
    }
  }
}
