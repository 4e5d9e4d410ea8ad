/*
 * Wraps the native import/export column and column-iterator objects as disposable wrappers. In
 * each class, GetImpObj casts the pointer held by the base back to the native type, with KeepAlive
 * holding the wrapper until the cast is done.
 */
namespace Autodesk.Gis.Map.ImportExport {
    using System.Runtime.InteropServices;
    using Autodesk.AutoCAD.Runtime;

    [Autodesk.AutoCAD.Runtime.WrapperAttribute("AcMapIEColumn")]
    public sealed class Column : Autodesk.AutoCAD.Runtime.DisposableWrapper
    {
        internal unsafe AcMapIEColumn* GetImpObj()
        {
          { nint ptr = base.UnmanagedObject;
            void* retVal = (ptr).ToPointer();
            System.GC.KeepAlive(this);
          return (AcMapIEColumn*) retVal;
          };
        }

        internal Column(global::System.IntPtr unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)]global::System.Boolean autoDelete)
            : base(unmanagedObjPtr, autoDelete)
        {
        }
    }
    internal sealed partial class ColumnIterator : Autodesk.AutoCAD.Runtime.DisposableWrapper, System.Collections.IEnumerator
    {
        internal unsafe AcMapIEColumnIterator* GetImpObj()
        {
          { nint ptr = base.UnmanagedObject;
            void* retVal = (ptr).ToPointer();
            System.GC.KeepAlive(this);
          return (AcMapIEColumnIterator*) retVal;
          };
        }
        /// <summary>
        /// The field initializer sets it to true for every new iterator, and the wrapper
        /// constructor below leaves it as it is.
        /// </summary>
        private bool m_bBeforeFirst = true;
        internal ColumnIterator(global::System.IntPtr unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)]global::System.Boolean autoDelete)
            : base(unmanagedObjPtr, autoDelete)
        {
        }
    }
}
