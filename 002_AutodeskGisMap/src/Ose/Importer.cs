/*
 * Wraps a native OSE import object made from a connection, and runs an import driven by a Query's
 * native query object.
 */
using System;
using Autodesk.AutoCAD.Runtime;
using Autodesk.AutoCAD.DatabaseServices;

namespace Autodesk.Gis.Map.Ose 
{
    public sealed partial class Importer :
     DisposableWrapper
{
    internal unsafe AcMapOSEImport* GetImpObj() { 
        System.IntPtr hptr = UnmanagedObject; 
        return (AcMapOSEImport*) hptr.ToPointer();
    }
    internal  Importer(System.IntPtr unmanagedPointer, bool autoDelete)
    : base(unmanagedPointer, autoDelete)
    {
    }

    public static Importer Create(
        Connection connection)
    { 
        return(new Importer(connection));
    }

    public unsafe  void Import(Query queryImport)
    {
        // A null query fails when its GetImpObj is called, before the native import starts.
        Autodesk.Gis.Map.Interop.CheckBool(Autodesk.Gis.Map.Ose.Module1.OseImportImport((AcMapOSEImport*) GetImpObj(), (AcMapOSEQuery*) queryImport.GetImpObj()));
    }
}
}
