/*
 * Wraps a native OSE query made from a connection. A query is filled from the current state for a
 * database, cleared, or read back as its SQL text; an Importer then consumes it.
 */
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.Ose 
{
    public sealed partial class Query :
     DisposableWrapper
{
    internal unsafe AcMapOSEQuery* GetImpObj() { 
        System.IntPtr hptr = UnmanagedObject; 
        return (AcMapOSEQuery*) hptr.ToPointer();
    }
    internal  Query(System.IntPtr unmanagedPointer, bool autoDelete)
    : base(unmanagedPointer, autoDelete)
    {
    }
    public static Query Create(
        Connection connection)
    { 
        return(new Query(connection));
    }

    public unsafe  void InitWithCurrent()
    {
        // Passes a null database pointer. The overload below passes the given database's native
        // pointer instead.
        Autodesk.Gis.Map.Interop.CheckBool(Autodesk.Gis.Map.Ose.Module1.OseQueryInitWithCurrent((AcMapOSEQuery*) GetImpObj(), (AcDbDatabase*) 0));
    }

    public unsafe  void InitWithCurrent(Database database)
    {
        System.IntPtr p = ((DisposableWrapper) database).UnmanagedObject;
        Autodesk.Gis.Map.Interop.CheckBool(Autodesk.Gis.Map.Ose.Module1.OseQueryInitWithCurrent((AcMapOSEQuery*) GetImpObj(), (AcDbDatabase*) p.ToPointer()));
    }

    public unsafe  void Clear()
    {
        // Unlike the other calls here, Clear hands no result to CheckBool.
        Autodesk.Gis.Map.Ose.Module1.OseQueryClear((AcMapOSEQuery*) GetImpObj());
    }

    /// <summary>
    /// Each read copies the native SQL text into a new managed string.
    /// </summary>
    public unsafe  string SqlString  { 
        get {
            return new string(Autodesk.Gis.Map.Ose.Module1.OseQueryGetSqlString((AcMapOSEQuery*) GetImpObj()));
        }
    }
}
}
