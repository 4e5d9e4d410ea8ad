/*
 * Middle layer of the data source descriptor wrappers, between DataSourceDescriptor and the
 * attached-drawings descriptor. It adds only its own typed native pointer accessor and forwards
 * the native pointer and ownership flag upward.
 */
using System;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.DisplayManagement
{
    [Wrapper("AcMapDMQueryDataSourceDescriptor")]
    public class QueryDataSourceDescriptor : DataSourceDescriptor
    {
        unsafe internal AcMapDMQueryDataSourceDescriptor* GetImpObj()
        {
            IntPtr unmanagedObj = this.UnmanagedObject;
            AcMapDMQueryDataSourceDescriptor* obj_ptr = (AcMapDMQueryDataSourceDescriptor*)unmanagedObj.ToPointer();
            System.GC.KeepAlive(this);
            return obj_ptr;
        }

        protected internal QueryDataSourceDescriptor(IntPtr unmanagedObjPtr, bool autoDelete)
            : base(unmanagedObjPtr, autoDelete)
        {
        }

    }
}
