/*
 * Handler signature for Connection.ObjectRejected.
 */
namespace Autodesk.Gis.Map.Ose 
{
    public delegate void ObjectRejectedEventHandler(object sender, ObjectRejectedEventArgs e);
}
