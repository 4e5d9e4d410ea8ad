/*
 * Wraps the native input-layer object and its layer iterator as disposable wrappers. InputLayer is
 * enumerable and InputLayerIterator is an enumerator. In both, GetImpObj casts the pointer held by
 * the base to the native type and keeps the wrapper reachable until the cast is done.
 */
namespace Autodesk.Gis.Map.ImportExport {
    using System.Runtime.InteropServices;
    using Autodesk.AutoCAD.Runtime;

    internal sealed partial class InputLayerIterator : Autodesk.AutoCAD.Runtime.DisposableWrapper, System.Collections.IEnumerator
    {
        internal unsafe AcMapIEInputLayerIterator* GetImpObj()
        {
          { nint ptr = base.UnmanagedObject;
            void* retVal = (ptr).ToPointer();
            System.GC.KeepAlive(this);
          return (AcMapIEInputLayerIterator*) retVal;
          };
        }
        /// <summary>
        /// The field initializer sets it to true for every new iterator, and the constructor below
        /// does not change it.
        /// </summary>
        private bool m_bBeforeFirst = true;
        internal InputLayerIterator(global::System.IntPtr unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)]global::System.Boolean autoDelete)
            : base(unmanagedObjPtr, autoDelete)
        {
        }
    }
    [Autodesk.AutoCAD.Runtime.WrapperAttribute("AcMapIEInputLayer")]
    public sealed partial class InputLayer : Autodesk.AutoCAD.Runtime.DisposableWrapper, System.Collections.IEnumerable
    {
        internal unsafe AcMapIEInputLayer* GetImpObj()
        {
          { nint ptr = base.UnmanagedObject;
            void* retVal = (ptr).ToPointer();
            System.GC.KeepAlive(this);
          return (AcMapIEInputLayer*) retVal;
          };
        }

        internal InputLayer(global::System.IntPtr unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)]global::System.Boolean autoDelete)
            : base(unmanagedObjPtr, autoDelete)
        {
        }
    }
}
