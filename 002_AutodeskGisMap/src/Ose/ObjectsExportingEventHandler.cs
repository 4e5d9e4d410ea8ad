/*
 * Handler signature for Connection.ObjectsExporting.
 */
namespace Autodesk.Gis.Map.Ose 
{
    public delegate void ObjectsExportingEventHandler(object sender, ObjectsExportingEventArgs e);
}
