/*
 * Wraps the native import/export format object in a sealed disposable wrapper. Its members only
 * cast the held pointer back to the native type and pass a pointer and an autoDelete flag to the
 * base.
 */
namespace Autodesk.Gis.Map.ImportExport {
    using System.Runtime.InteropServices;
    using Autodesk.AutoCAD.Runtime;

    [Autodesk.AutoCAD.Runtime.WrapperAttribute("AcMapIEFormat")]
    public sealed class Format : Autodesk.AutoCAD.Runtime.DisposableWrapper
    {
        internal unsafe AcMapIEFormat* GetImpObj()
        {
          { nint ptr = base.UnmanagedObject;
            void* retVal = (ptr).ToPointer();
            System.GC.KeepAlive(this);
          return (AcMapIEFormat*) retVal;
          };
        }

        internal Format(global::System.IntPtr unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)]global::System.Boolean autoDelete)
            : base(unmanagedObjPtr, autoDelete)
        {
        }
    }
}
