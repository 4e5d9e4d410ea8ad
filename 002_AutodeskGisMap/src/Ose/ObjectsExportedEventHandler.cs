/*
 * Handler signature for Connection.ObjectsExported.
 */
namespace Autodesk.Gis.Map.Ose 
{
    public delegate void ObjectsExportedEventHandler(object sender, ObjectsExportedEventArgs e);
}
