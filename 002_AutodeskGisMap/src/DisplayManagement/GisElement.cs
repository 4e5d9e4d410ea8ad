/*
 * Wraps a native GIS display element as a managed Element. Create allocates and constructs the
 * native element through Module1. It wraps the result with autoDelete set, which gives the wrapper
 * ownership. GetImpObj casts the stored pointer back for native calls.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.DisplayManagement
{
    [Wrapper("AcMapDMGisElement")]
    public class GisElement : Element
    {

        internal unsafe AcMapDMGisElement* GetImpObj()
        {
            IntPtr unmanagedObject = base.UnmanagedObject;
            return (AcMapDMGisElement*)unmanagedObject.ToPointer();
        }

        protected internal GisElement(IntPtr unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)] bool autoDelete)
            : base(unmanagedObjPtr, autoDelete)
        {
        }

        public static unsafe GisElement Create()
        {
            void* ptr = Module1.AllocateGisElement(12u);
            AcMapDMGisElement* ptr3;
            try
            {
                AcMapDMGisElement* ptr2 = (AcMapDMGisElement*)ptr;
                ptr3 = Module1.GisElementConstruct(ptr2);
            }
            catch
            {
                // If construction throws, the allocated block is released through the unwind
                // helper, then the exception is rethrown.
                Module1.___CxxCallUnwindDelDtor(&Module1.far, ptr);
                throw;
            }
            // When construction yields null, Create returns null instead of a wrapper.
            if (ptr3 != null)
            {
                IntPtr intPtr = new IntPtr(ptr3);
                return new GisElement(intPtr, true);
            }
            return null;
        }
    }
}
