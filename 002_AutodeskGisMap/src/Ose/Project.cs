/*
 * Wraps a native OSE project made from a connection. Init hands it the native pointer behind a
 * drawing database and passes the result to Interop.CheckBool.
 */
using System;
using Autodesk.AutoCAD.Runtime;
using Autodesk.AutoCAD.DatabaseServices;

namespace Autodesk.Gis.Map.Ose 
{
    public sealed partial class Project :
     DisposableWrapper
{
    internal unsafe AcMapOSEProject* GetImpObj() { 
        System.IntPtr hptr = UnmanagedObject; 
        return (AcMapOSEProject*) hptr.ToPointer();
    }
    internal  Project(System.IntPtr unmanagedPointer, bool autoDelete)
    : base(unmanagedPointer, autoDelete)
    {
    }

    public static Project Create(
        Connection connection)
    { 
        return(new Project(connection));
    }

    public unsafe  void Init(Database database)
    {
        System.IntPtr p = ((DisposableWrapper) database).UnmanagedObject;
        AcDbDatabase* pDb = (AcDbDatabase*) p.ToPointer();
        Autodesk.Gis.Map.Interop.CheckBool(Autodesk.Gis.Map.Ose.Module1.OseProjectInit((AcMapOSEProject*) GetImpObj(), (AcDbDatabase*) pDb));
    }
    
    /// <summary>
    /// Not a flags enum: NotInEditSet takes the next implicit value, 2.
    /// </summary>
    public enum ProjectOption
    {
        InEditSet = 1,
        NotInEditSet
    }
}
}
