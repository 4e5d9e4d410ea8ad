/*
 * Wraps a native GIS data-source descriptor as a managed DataSourceDescriptor. Create allocates a
 * native block, builds the descriptor in it and hands the pointer to the wrapper with autoDelete
 * set, so the wrapper owns the native object. GetImpObj casts the stored pointer back to the
 * native type for native calls.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.DisplayManagement
{
    [Wrapper("AcMapDMGisDataSourceDescriptor")]
    public class GisDataSourceDescriptor : DataSourceDescriptor
    {

        internal unsafe AcMapDMGisDataSourceDescriptor* GetImpObj()
        {
            IntPtr unmanagedObject = base.UnmanagedObject;
            return (AcMapDMGisDataSourceDescriptor*)unmanagedObject.ToPointer();
        }

        public static unsafe GisDataSourceDescriptor Create()
        {
            AcMapDMGisDataSourceDescriptor* ptr = (AcMapDMGisDataSourceDescriptor*)Module1.@new(36u);
            AcMapDMGisDataSourceDescriptor* ptr2;
            // If the native constructor throws, the catch frees the raw block before rethrowing so
            // it is not leaked. If the allocation returns null, construction is skipped and a null
            // pointer is wrapped.
            try
            {
                if (ptr != null)
                {
                    ptr2 = Module1.GisDataSourceDescriptorConstruct(ptr);
                }
                else
                {
                    ptr2 = null;
                }
            }
            catch
            {
                Module1.delete((void*)ptr);
                throw;
            }
            IntPtr intPtr = new IntPtr(ptr2);
            return new GisDataSourceDescriptor(intPtr, true);
        }

        protected internal GisDataSourceDescriptor(IntPtr unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)] bool autoDelete)
            : base(unmanagedObjPtr, autoDelete)
        {
        }
    }
}
