/*
 * Wraps a native OSE export object made from a connection. It sends either a chosen set of object
 * IDs or a whole database to the native exporter, and hands each native result to
 * Interop.CheckBool.
 */
using System;
using Autodesk.AutoCAD.Runtime;
using Autodesk.AutoCAD.DatabaseServices;


namespace Autodesk.Gis.Map.Ose 
{
    [WrapperAttribute("AcMapOSEExport")]
    public sealed partial class Exporter :
     DisposableWrapper
{
    internal unsafe AcMapOSEExport* GetImpObj() { 
        System.IntPtr hptr = UnmanagedObject; 
        return (AcMapOSEExport*) hptr.ToPointer();
    }
    internal  Exporter(System.IntPtr unmanagedPointer, bool autoDelete)
    : base(unmanagedPointer, autoDelete)
    {
    }

    public static Exporter Create(
        Connection connection)
    { 
        return(new Exporter(connection));
    }

    public unsafe  void ExportObjects(ObjectIdCollection exported)
    {
        Autodesk.Gis.Map.Interop.CheckNull(exported);
        // A null collection goes to CheckNull, and an empty one raises the map exception for
        // status 3, so the native call is never made with no IDs.
        if (exported.Count == 0)
            Autodesk.Gis.Map.Interop.ThrowMapExceptionForErrorStatus(3);
        
        AcDbObjectIdArray* arr;
        System.IntPtr p = ((DisposableWrapper) exported).UnmanagedObject;
        arr = (AcDbObjectIdArray*) p.ToPointer();
        
        Autodesk.Gis.Map.Interop.CheckBool(Autodesk.Gis.Map.Ose.Module1.OseExportExportObjects((AcMapOSEExport*) GetImpObj(), arr));
    }

    public unsafe  void ExportObjectsAll(Autodesk.AutoCAD.DatabaseServices.Database database)
    {
        // No null check comes first, so a null database fails with a null reference error when
        // UnmanagedObject is read.
        System.IntPtr p = ((DisposableWrapper) database).UnmanagedObject;
        Autodesk.Gis.Map.Interop.CheckBool(Autodesk.Gis.Map.Ose.Module1.OseExportExportObjectsAll((AcMapOSEExport*) GetImpObj(), (AcDbDatabase*) p.ToPointer()));
    }

    /// <summary>
    /// Bit flags that can be combined: UpdateModified | UpdateErased gives 6.
    /// </summary>
    [Flags()]
    public enum ExportOptions
    {
        RollbackAtError = 1,
        UpdateModified = 2,
        UpdateErased = 4,
        RemoveExported = 8
    }
}
}
