/*
 * Wraps a native data-source manager in a disposable managed object and forwards each call to the
 * native pointer held by the base wrapper. Every member gets that pointer through GetImpObj, makes
 * the native call, then calls GC.KeepAlive(this). That keeps the wrapper from being finalized, and
 * its native object deleted, while the native call is still running.
 */
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map
{
    public sealed partial class DataSources : Autodesk.AutoCAD.Runtime.DisposableWrapper
    {
        /// <summary>
        /// Casts the base wrapper's UnmanagedObject handle to the native type. A zero handle
        /// becomes a null pointer, which DeleteUnmanagedObject checks for.
        /// </summary>
        internal unsafe AcMapDataSources* GetImpObj()
        {
            System.IntPtr ptr = UnmanagedObject;
            void* ptr2 = ptr.ToPointer();
            System.GC.KeepAlive(this);
            return (AcMapDataSources*)ptr2;
        }

        internal DataSources(System.IntPtr unmanagedPointer, [MarshalAs(UnmanagedType.I1)] bool autoDelete)
            : base(unmanagedPointer, autoDelete)
        {
        }

        /// <summary>
        /// The base wrapper runs this when it deletes its native object. A null pointer is skipped;
        /// otherwise the native variable is cleared first and the delete call follows, in that
        /// order.
        /// </summary>
        protected sealed override unsafe void DeleteUnmanagedObject()
        {
            AcMapDataSources* impObj = GetImpObj();
            if (impObj != null)
            {
                // Call the delete operator
                DataSourcesClearDataSourcesVariable(impObj);
                delete(impObj, 8UL);
            }
            System.GC.KeepAlive(this);
        }

        // Method Wrap::DetachAllDataSources 
        public unsafe void DetachAllDataSources()
        {
            DataSourcesDetachAllDataSources(GetImpObj());
            System.GC.KeepAlive(this);
        }

        // Method Wrap::DisconnectAllDataSources 
        public unsafe void DisconnectAllDataSources()
        {
            DataSourcesDisconnectAllDataSources(GetImpObj());
            System.GC.KeepAlive(this);
        }

        // property AttachedDataSourcesCount: Int32 , getter only
        public unsafe int AttachedDataSourcesCount
        {
            get
            {
                // Read from the native side on every access; nothing is cached, so the value
                // reflects attaches and detaches made since the last read.
                int returnValue = DataSourcesGetAttachedDataSourcesCount(GetImpObj());
                System.GC.KeepAlive(this);
                return returnValue;
            }
        }

        // property ConnectedDataSourcesCount: Int32 , getter only
        public unsafe int ConnectedDataSourcesCount
        {
            get
            {
                int returnValue = DataSourcesGetConnectedDataSourcesCount(GetImpObj());
                System.GC.KeepAlive(this);
                return returnValue;
            }
        }

        internal DataSources()
        {
        }
    }
}
