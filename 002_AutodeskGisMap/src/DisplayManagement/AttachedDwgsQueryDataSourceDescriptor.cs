/*
 * Wraps a native attached-drawings query data source descriptor and adds only a typed pointer
 * accessor. Construction hands an existing native pointer and its ownership flag up through
 * QueryDataSourceDescriptor and DataSourceDescriptor to RXObject.
 */
using System;
using System.Runtime.CompilerServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.DisplayManagement
{
    [Wrapper("AcMapDMAttachedDwgsQueryDataSourceDescriptor")]
    public class AttachedDwgsQueryDataSourceDescriptor : QueryDataSourceDescriptor
    {
        unsafe internal AcMapDMAttachedDwgsQueryDataSourceDescriptor* GetImpObj()
        {
            IntPtr unmanagedObj = this.UnmanagedObject;
            // Reinterprets the wrapper's stored native address as this type; nothing here checks
            // that the address really is one.
            AcMapDMAttachedDwgsQueryDataSourceDescriptor* obj_ptr = (AcMapDMAttachedDwgsQueryDataSourceDescriptor*)unmanagedObj.ToPointer();
            System.GC.KeepAlive(this);
            return obj_ptr;
        }

        protected internal AttachedDwgsQueryDataSourceDescriptor(IntPtr unmanagedObjPtr, bool autoDelete)
            : base(unmanagedObjPtr, autoDelete)
        {
        }

    }
}
