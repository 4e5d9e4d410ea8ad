/*
 * Root of the data source descriptor wrappers, sitting directly on RXObject.
 * QueryDataSourceDescriptor and its attached-drawings subtype derive from it, and each level adds
 * only its own typed native pointer accessor.
 */
using System;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.DisplayManagement
{
    [Wrapper("AcMapDMDataSourceDescriptor")]
    public class DataSourceDescriptor : RXObject
    {
        unsafe internal AcMapDMDataSourceDescriptor* GetImpObj()
        {
            IntPtr unmanagedObj = this.UnmanagedObject;
            AcMapDMDataSourceDescriptor* obj_ptr = (AcMapDMDataSourceDescriptor*)unmanagedObj.ToPointer();
            System.GC.KeepAlive(this);
            return obj_ptr;
        }
        protected internal DataSourceDescriptor(IntPtr unmanagedObjPtr, bool autoDelete)
            : base(unmanagedObjPtr, autoDelete)
        {
        }
    }
}
