/*
 * Wraps a native GIS grid element as a managed Element, using the same create-and-own steps as the
 * plain GIS element. Create calls AllocateGisElement with the same size argument and builds the
 * grid element in that block. A non-null result is wrapped with autoDelete set. GetImpObj casts
 * the stored pointer back for native calls.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.DisplayManagement
{
    [Wrapper("AcMapDMGisGridElement")]
    public class GisGridElement : Element
    {

        internal unsafe AcMapDMGisGridElement* GetImpObj()
        {
            IntPtr unmanagedObject = base.UnmanagedObject;
            return (AcMapDMGisGridElement*)unmanagedObject.ToPointer();
        }

        protected internal GisGridElement(IntPtr unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)] bool autoDelete)
            : base(unmanagedObjPtr, autoDelete)
        {
        }

        public static unsafe GisGridElement Create()
        {
            void* ptr = Module1.AllocateGisElement(12u);
            AcMapDMGisGridElement* ptr3;
            try
            {
                AcMapDMGisGridElement* ptr2 = (AcMapDMGisGridElement*)ptr;
                ptr3 = Module1.GisGridElementConstruct(ptr2);
            }
            catch
            {
                // Releases the raw block if the grid constructor throws, then rethrows.
                Module1.___CxxCallUnwindDelDtor(&Module1.far, ptr);
                throw;
            }
            // A null result from construction makes Create return null rather than a wrapper.
            if (ptr3 != null)
            {
                IntPtr intPtr = new IntPtr(ptr3);
                return new GisGridElement(intPtr, true);
            }
            return null;
        }
    }
}
