/*
 * Wraps a native OSE connection: each property and method gets the native pointer through
 * GetImpObj and forwards the call to a Module1 function, handing boolean results to
 * Interop.CheckBool. Fourteen events each have a private delegate field and a distinct bit. The
 * first subscriber to an event makes the matching AddRef helper create one of three native
 * reactors (connection, import or export) on demand and set the event's bit in it. The last
 * unsubscriber calls the matching release helper with the same bit. The internal Fire methods
 * invoke a handler list with this connection as sender.
 */
using System;
using System.Security;

using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.Ose 
{
    public sealed partial class Connection :
     DisposableWrapper
{
    /// <summary>
    /// Invocation lists for the six connection-group events. A field is null exactly when its event
    /// has no subscribers, and the add and remove accessors test that to decide when to register or
    /// release the event's reactor bit.
    /// </summary>
    private EventHandler  m_Connected;
    private EventHandler  m_Connecting;
    private EventHandler  m_SchemaChanged;
    private EventHandler  m_SchemaChanging;
    private EventHandler  m_Disconnected;
    private EventHandler  m_Disconnecting;
    /// <summary>
    /// Invocation lists for the three import-group events, tied to m_ImportReactor.
    /// </summary>
    private RecordImportingEventHandler  m_RecordImporting;
    private OseRecordImportedEventHandler  m_OseRecordImported;
    private RecordRejectedEventHandler  m_RecordRejected;
    /// <summary>
    /// Invocation lists for the five export-group events, tied to m_ExportReactor.
    /// </summary>
    private ObjectCachingEventHandler  m_ObjectCaching;
    private ObjectCachedEventHandler  m_ObjectCached;
    private ObjectRejectedEventHandler  m_ObjectRejected;
    private ObjectsExportingEventHandler  m_ObjectsExporting;
    private ObjectsExportedEventHandler  m_ObjectsExported;
    /// <summary>
    /// Native reactors, one per event group. Each is null until the first subscriber of its group
    /// arrives, and is then built by its AddRef helper with a reference to this connection.
    /// </summary>
    private unsafe CConnectionReactorImpl* m_ConnectionReactor;
    private unsafe CImportReactorImpl* m_ImportReactor;
    private unsafe CExportReactorImpl* m_ExportReactor;
    
    /// <summary>
    /// Reinterprets the wrapper's stored native address as the connection type that every Module1
    /// call here expects. No check is made on the address.
    /// </summary>
    internal unsafe AcMapOSEConnection* GetImpObj() { 
        System.IntPtr hptr = UnmanagedObject; 
        return (AcMapOSEConnection*) hptr.ToPointer();
    }
    internal  unsafe Connection(System.IntPtr unmanagedPointer, bool autoDelete)
    : base(unmanagedPointer, autoDelete)
    {
            // The reactor pointers start null so each AddRef helper builds its reactor on the
            // first subscription of its group.
            m_ConnectionReactor = null;
            m_ImportReactor = null;
            m_ExportReactor = null;
    }

    /// <summary>
    /// Empty override, so this hook frees nothing native for a Connection.
    /// </summary>
    protected sealed override void DeleteUnmanagedObject()
    {
    }

    /// <summary>
    /// Like every property here, this queries the native object on each read and caches nothing.
    /// </summary>
    public unsafe  bool IsConnected  { 
        [return : System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
        get {
            return(Autodesk.Gis.Map.Ose.Module1.OseConnectionIsConnected((AcMapOSEConnection*) GetImpObj()))
;
        }
    }

    /// <summary>
    /// Disconnect returns nothing; the native success flag goes to CheckBool rather than to the
    /// caller.
    /// </summary>
    public unsafe  void Disconnect()
    {
        Autodesk.Gis.Map.Interop.CheckBool(Autodesk.Gis.Map.Ose.Module1.OseConnectionDisconnect((AcMapOSEConnection*) GetImpObj()));
    }

    /// <summary>
    /// Same pattern as Disconnect. IsSchemaValid can be read afterwards to get the native schema
    /// state.
    /// </summary>
    public unsafe  void RefreshSchema()
    {
        Autodesk.Gis.Map.Interop.CheckBool(Autodesk.Gis.Map.Ose.Module1.OseConnectionRefreshSchema((AcMapOSEConnection*) GetImpObj()));
    }

    public unsafe  bool IsSchemaValid  { 
        [return : System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
        get {
            return(Autodesk.Gis.Map.Ose.Module1.OseConnectionIsSchemaValid((AcMapOSEConnection*) GetImpObj()))
;
        }
    }

    /// <summary>
    /// Each read copies the native text, up to its terminating null, into a new managed string. A
    /// string already returned does not change when the native value changes later. Schema and
    /// UserName work the same way.
    /// </summary>
    public unsafe  string Service  { 
        get {
            return new string(Autodesk.Gis.Map.Ose.Module1.OseConnectionGetService((AcMapOSEConnection*) GetImpObj()));
        }
    }

    public unsafe  string Schema  { 
        get {
            return new string(Autodesk.Gis.Map.Ose.Module1.OseConnectionGetSchema((AcMapOSEConnection*) GetImpObj()));
        }
    }

    public unsafe  string UserName  { 
        get {
            return new string(Autodesk.Gis.Map.Ose.Module1.OseConnectionGetUserName((AcMapOSEConnection*) GetImpObj()));
        }
    }

    /// <summary>
    /// Returns the native database address as a bare IntPtr, with no managed wrapper created around
    /// it.
    /// </summary>
    public unsafe  System.IntPtr Database  { 
        get {
            System.IntPtr ret;
            ret = new System.IntPtr((void*) Autodesk.Gis.Map.Ose.Module1.OseConnectionGetDatabase((AcMapOSEConnection*) GetImpObj()));
            return ret;
        }
    }

    /// <summary>
    /// Connected uses bit 1 in the connection reactor. Only the first add registers the bit,
    /// because later adds find m_Connected non-null. Remove releases the bit once Delegate.Remove
    /// leaves the list empty. A handler added twice appears twice and must be removed twice before
    /// the bit is released.
    /// </summary>
    public event EventHandler Connected  {
        add {
            if(m_Connected == null)
            {
                ConnectionReactorAddRef(1);
            }

            // Combine runs after AddRef, so if reactor setup throws, the handler is not left
            // subscribed.
            m_Connected = (EventHandler) Delegate.Combine(m_Connected, value);
        }

        remove {
            m_Connected = (EventHandler) Delegate.Remove(m_Connected, value);
            // The test comes after Remove so that it sees the list without the removed handler.
            if(m_Connected == null)
            {
                ConnectionReactorRelease(1);
            }
        }
    }

    /// <summary>
    /// Connecting uses bit 128. Bits are assigned per event across all three reactors, so no two
    /// events share a bit, and the values are not in declaration order.
    /// </summary>
    public event EventHandler Connecting  {
        add {
            if(m_Connecting == null)
            {
                ConnectionReactorAddRef(128);
            }

            m_Connecting = (EventHandler) Delegate.Combine(m_Connecting, value);
        }

        remove {
            m_Connecting = (EventHandler) Delegate.Remove(m_Connecting, value);
            if(m_Connecting == null)
            {
                ConnectionReactorRelease(128);
            }
        }
    }

    /// <summary>
    /// Bit 4 on the connection reactor, with the same first-add, last-remove pattern as Connected.
    /// </summary>
    public event EventHandler SchemaChanged  {
        add {
            if(m_SchemaChanged == null)
            {
                ConnectionReactorAddRef(4);
            }

            m_SchemaChanged = (EventHandler) Delegate.Combine(m_SchemaChanged, value);
        }

        remove {
            m_SchemaChanged = (EventHandler) Delegate.Remove(m_SchemaChanged, value);
            if(m_SchemaChanged == null)
            {
                ConnectionReactorRelease(4);
            }
        }
    }

    /// <summary>
    /// Bit 8 on the connection reactor.
    /// </summary>
    public event EventHandler SchemaChanging  {
        add {
            if(m_SchemaChanging == null)
            {
                ConnectionReactorAddRef(8);
            }

            m_SchemaChanging = (EventHandler) Delegate.Combine(m_SchemaChanging, value);
        }

        remove {
            m_SchemaChanging = (EventHandler) Delegate.Remove(m_SchemaChanging, value);
            if(m_SchemaChanging == null)
            {
                ConnectionReactorRelease(8);
            }
        }
    }

    /// <summary>
    /// Bit 16 on the connection reactor.
    /// </summary>
    public event EventHandler Disconnected  {
        add {
            if(m_Disconnected == null)
            {
                ConnectionReactorAddRef(16);
            }

            m_Disconnected = (EventHandler) Delegate.Combine(m_Disconnected, value);
        }

        remove {
            m_Disconnected = (EventHandler) Delegate.Remove(m_Disconnected, value);
            if(m_Disconnected == null)
            {
                ConnectionReactorRelease(16);
            }
        }
    }

    /// <summary>
    /// Bit 32 on the connection reactor.
    /// </summary>
    public event EventHandler Disconnecting  {
        add {
            if(m_Disconnecting == null)
            {
                ConnectionReactorAddRef(32);
            }

            m_Disconnecting = (EventHandler) Delegate.Combine(m_Disconnecting, value);
        }

        remove {
            m_Disconnecting = (EventHandler) Delegate.Remove(m_Disconnecting, value);
            if(m_Disconnecting == null)
            {
                ConnectionReactorRelease(32);
            }
        }
    }

    /// <summary>
    /// Bit 64 on the import reactor. If no other import event has subscribers yet, this add creates
    /// that reactor.
    /// </summary>
    public event RecordImportingEventHandler RecordImporting  {
        add {
            if(m_RecordImporting == null)
            {
                ImportReactorAddRef(64);
            }

            m_RecordImporting = (RecordImportingEventHandler) Delegate.Combine(m_RecordImporting, value);
        }

        remove {
            m_RecordImporting = (RecordImportingEventHandler) Delegate.Remove(m_RecordImporting, value);
            if(m_RecordImporting == null)
            {
                ImportReactorRelease(64);
            }
        }
    }

    /// <summary>
    /// Bit 2 on the import reactor, a value the connection group leaves free.
    /// </summary>
    public event OseRecordImportedEventHandler OseRecordImported  {
        add {
            if(m_OseRecordImported == null)
            {
                ImportReactorAddRef(2);
            }

            m_OseRecordImported = (OseRecordImportedEventHandler) Delegate.Combine(m_OseRecordImported, value);
        }

        remove {
            m_OseRecordImported = (OseRecordImportedEventHandler) Delegate.Remove(m_OseRecordImported, value);
            if(m_OseRecordImported == null)
            {
                ImportReactorRelease(2);
            }
        }
    }

    /// <summary>
    /// Bit 256 on the import reactor.
    /// </summary>
    public event RecordRejectedEventHandler RecordRejected  {
        add {
            if(m_RecordRejected == null)
            {
                ImportReactorAddRef(256);
            }

            m_RecordRejected = (RecordRejectedEventHandler) Delegate.Combine(m_RecordRejected, value);
        }

        remove {
            m_RecordRejected = (RecordRejectedEventHandler) Delegate.Remove(m_RecordRejected, value);
            if(m_RecordRejected == null)
            {
                ImportReactorRelease(256);
            }
        }
    }

    /// <summary>
    /// Bit 512 on the export reactor. If no other export event has subscribers yet, this add
    /// creates that reactor.
    /// </summary>
    public event ObjectCachingEventHandler ObjectCaching  {
        add {
            if(m_ObjectCaching == null)
            {
                ExportReactorAddRef(512);
            }

            m_ObjectCaching = (ObjectCachingEventHandler) Delegate.Combine(m_ObjectCaching, value);
        }

        remove {
            m_ObjectCaching = (ObjectCachingEventHandler) Delegate.Remove(m_ObjectCaching, value);
            if(m_ObjectCaching == null)
            {
                ExportReactorRelease(512);
            }
        }
    }

    /// <summary>
    /// Bit 1024 on the export reactor.
    /// </summary>
    public event ObjectCachedEventHandler ObjectCached  {
        add {
            if(m_ObjectCached == null)
            {
                ExportReactorAddRef(1024);
            }

            m_ObjectCached = (ObjectCachedEventHandler) Delegate.Combine(m_ObjectCached, value);
        }

        remove {
            m_ObjectCached = (ObjectCachedEventHandler) Delegate.Remove(m_ObjectCached, value);
            if(m_ObjectCached == null)
            {
                ExportReactorRelease(1024);
            }
        }
    }

    /// <summary>
    /// Bit 2048 on the export reactor.
    /// </summary>
    public event ObjectRejectedEventHandler ObjectRejected  {
        add {
            if(m_ObjectRejected == null)
            {
                ExportReactorAddRef(2048);
            }

            m_ObjectRejected = (ObjectRejectedEventHandler) Delegate.Combine(m_ObjectRejected, value);
        }

        remove {
            m_ObjectRejected = (ObjectRejectedEventHandler) Delegate.Remove(m_ObjectRejected, value);
            if(m_ObjectRejected == null)
            {
                ExportReactorRelease(2048);
            }
        }
    }

    /// <summary>
    /// Bit 4096 on the export reactor.
    /// </summary>
    public event ObjectsExportingEventHandler ObjectsExporting  {
        add {
            if(m_ObjectsExporting == null)
            {
                ExportReactorAddRef(4096);
            }

            m_ObjectsExporting = (ObjectsExportingEventHandler) Delegate.Combine(m_ObjectsExporting, value);
        }

        remove {
            m_ObjectsExporting = (ObjectsExportingEventHandler) Delegate.Remove(m_ObjectsExporting, value);
            if(m_ObjectsExporting == null)
            {
                ExportReactorRelease(4096);
            }
        }
    }

    /// <summary>
    /// Bit 8192 on the export reactor, the highest bit any event uses.
    /// </summary>
    public event ObjectsExportedEventHandler ObjectsExported  {
        add {
            if(m_ObjectsExported == null)
            {
                ExportReactorAddRef(8192);
            }

            m_ObjectsExported = (ObjectsExportedEventHandler) Delegate.Combine(m_ObjectsExported, value);
        }

        remove {
            m_ObjectsExported = (ObjectsExportedEventHandler) Delegate.Remove(m_ObjectsExported, value);
            if(m_ObjectsExported == null)
            {
                ExportReactorRelease(8192);
            }
        }
    }

    /// <summary>
    /// Raises Connected with this connection as sender, and does nothing when there are no
    /// subscribers. The field is copied to a local first, so a remove between the null test and the
    /// call cannot null the delegate being invoked. Handlers run in subscription order, and an
    /// exception from one stops the rest.
    /// </summary>
    internal void FireConnected(System.EventArgs e)
    {
        EventHandler _handler = m_Connected;
        if (_handler != null)
            _handler (this, e);
    }

    internal void FireConnecting(System.EventArgs e)
    {
        EventHandler _handler = m_Connecting;
        if (_handler != null)
            _handler (this, e);
    }

    internal void FireSchemaChanged(System.EventArgs e)
    {
        EventHandler _handler = m_SchemaChanged;
        if (_handler != null)
            _handler (this, e);
    }

    internal void FireSchemaChanging(System.EventArgs e)
    {
        EventHandler _handler = m_SchemaChanging;
        if (_handler != null)
            _handler (this, e);
    }

    internal void FireDisconnected(System.EventArgs e)
    {
        EventHandler _handler = m_Disconnected;
        if (_handler != null)
            _handler (this, e);
    }

    internal void FireDisconnecting(System.EventArgs e)
    {
        EventHandler _handler = m_Disconnecting;
        if (_handler != null)
            _handler (this, e);
    }

    /// <summary>
    /// The import and export Fire methods use the same snapshot-and-invoke pattern and pass their
    /// typed argument objects through unchanged.
    /// </summary>
    internal void FireRecordImporting(RecordImportingEventArgs e)
    {
        RecordImportingEventHandler _handler = m_RecordImporting;
        if (_handler != null)
            _handler (this, e);
    }

    internal void FireOseRecordImported(OseRecordImportedEventArgs e)
    {
        OseRecordImportedEventHandler _handler = m_OseRecordImported;
        if (_handler != null)
            _handler (this, e);
    }

    internal void FireRecordRejected(RecordRejectedEventArgs e)
    {
        RecordRejectedEventHandler _handler = m_RecordRejected;
        if (_handler != null)
            _handler (this, e);
    }

    internal void FireObjectCaching(ObjectCachingEventArgs e)
    {
        ObjectCachingEventHandler _handler = m_ObjectCaching;
        if (_handler != null)
            _handler (this, e);
    }

    internal void FireObjectCached(ObjectCachedEventArgs e)
    {
        ObjectCachedEventHandler _handler = m_ObjectCached;
        if (_handler != null)
            _handler (this, e);
    }

    internal void FireObjectRejected(ObjectRejectedEventArgs e)
    {
        ObjectRejectedEventHandler _handler = m_ObjectRejected;
        if (_handler != null)
            _handler (this, e);
    }

    internal void FireObjectsExporting(ObjectsExportingEventArgs e)
    {
        ObjectsExportingEventHandler _handler = m_ObjectsExporting;
        if (_handler != null)
            _handler (this, e);
    }

    internal void FireObjectsExported(ObjectsExportedEventArgs e)
    {
        ObjectsExportedEventHandler _handler = m_ObjectsExported;
        if (_handler != null)
            _handler (this, e);
    }

    /// <summary>
    /// Creates the connection reactor on first use, then records which event bit is now wanted.
    /// Memory comes from Module1.@new, sized to CConnectionReactorImpl.
    /// OseConnectionReactorConstruct builds the reactor in that memory with this connection, and
    /// the pointer it returns is what gets stored.
    /// </summary>
    private unsafe void ConnectionReactorAddRef(long flag)
    {
        if(m_ConnectionReactor == null)
        {
            CConnectionReactorImpl* impl = (CConnectionReactorImpl*) Autodesk.Gis.Map.Ose.Module1.@new((uint) sizeof(CConnectionReactorImpl));
            // The flag becomes true only when the try body completes. If construction throws, the
            // finally block passes the raw allocation to Module1.delete and the exception
            // propagates with m_ConnectionReactor still null.
            bool constructed = false;
            try
            {
                if(impl != null)
                    m_ConnectionReactor = Autodesk.Gis.Map.Ose.Module1.OseConnectionReactorConstruct((CConnectionReactorImpl*) impl, (Autodesk.Gis.Map.Ose.Connection) this);
                else
                    m_ConnectionReactor = null;
                constructed = true;
            }
            finally 
{
                if (!constructed)
                    Autodesk.Gis.Map.Ose.Module1.delete((void*) impl);
            }
        }

        CConnectionReactorImpl* pReactor = m_ConnectionReactor;
        // OR keeps bits already set: if m_nInitializedEvents holds 1 for Connected, subscribing
        // SchemaChanged (4) makes it 5.
        pReactor->m_nInitializedEvents = pReactor->m_nInitializedEvents | flag;
    }

    /// <summary>
    /// Same allocate, construct or free sequence as ConnectionReactorAddRef, for the import reactor
    /// that carries bits 64, 2 and 256.
    /// </summary>
    private unsafe void ImportReactorAddRef(long flag)
    {
        if(m_ImportReactor == null)
        {
            CImportReactorImpl* impl = (CImportReactorImpl*) Autodesk.Gis.Map.Ose.Module1.@new((uint) sizeof(CImportReactorImpl));
            bool constructed = false;
            try
            {
                if(impl != null)
                    m_ImportReactor = Autodesk.Gis.Map.Ose.Module1.OseImportReactorConstruct((CImportReactorImpl*) impl, (Autodesk.Gis.Map.Ose.Connection) this);
                else
                    m_ImportReactor = null;
                constructed = true;
            }
            finally 
{
                if (!constructed)
                    Autodesk.Gis.Map.Ose.Module1.delete((void*) impl);
            }
        }

        CImportReactorImpl* pReactor = m_ImportReactor;
        // For example, with both RecordImporting and OseRecordImported subscribed, the value holds
        // 64 | 2 = 66.
        pReactor->m_nInitializedEvents = pReactor->m_nInitializedEvents | flag;
    }

    /// <summary>
    /// Export counterpart of the helper above, for the reactor that carries bits 512 through 8192.
    /// </summary>
    private unsafe void ExportReactorAddRef(long flag)
    {
        if(m_ExportReactor == null)
        {
            CExportReactorImpl* impl = (CExportReactorImpl*) Autodesk.Gis.Map.Ose.Module1.@new((uint) sizeof(CExportReactorImpl));
            bool constructed = false;
            try
            {
                if(impl != null)
                    m_ExportReactor = Autodesk.Gis.Map.Ose.Module1.OseExportReactorConstruct((CExportReactorImpl*) impl, (Autodesk.Gis.Map.Ose.Connection) this);
                else
                    m_ExportReactor = null;
                constructed = true;
            }
            finally 
{
                if (!constructed)
                    Autodesk.Gis.Map.Ose.Module1.delete((void*) impl);
            }
        }

        CExportReactorImpl* pReactor = m_ExportReactor;
        // For example, with both ObjectCaching and ObjectsExported subscribed, the value holds 512
        // | 8192 = 8704.
        pReactor->m_nInitializedEvents = pReactor->m_nInitializedEvents | flag;
    }
}
}
