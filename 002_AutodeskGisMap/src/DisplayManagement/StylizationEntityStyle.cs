/*
 * Serves as the common wrapper base for the annotation, hatch and text stylization entity styles.
 * It adds only a typed native pointer accessor, and a constructor that passes the native pointer
 * and ownership flag on to the Style base.
 */
using System;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;
using Autodesk.AutoCAD.Geometry;
using Autodesk.Gis.Map.Internal;

namespace Autodesk.Gis.Map.DisplayManagement
{
  [Wrapper("AcMapDMStylizationEntityStyle")]
  public class StylizationEntityStyle : Style
  {
    internal unsafe AcMapDMStylizationEntityStyle* GetImpObj()
    {
      unsafe
      {
        System.IntPtr ptr = UnmanagedObject;
        void* pUnmanagedObject = (void*)ptr;
        GC.KeepAlive(this);
        return (AcMapDMStylizationEntityStyle*)pUnmanagedObject;
      }
    }
    protected internal StylizationEntityStyle(IntPtr unmanagedObjPtr, bool autoDelete):
      base(unmanagedObjPtr, autoDelete)
    {
    }
  }
}
