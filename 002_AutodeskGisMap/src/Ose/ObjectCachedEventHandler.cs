/*
 * Handler signature for Connection.ObjectCached.
 */
namespace Autodesk.Gis.Map.Ose 
{
    public delegate void ObjectCachedEventHandler(object sender, ObjectCachedEventArgs e);
}
