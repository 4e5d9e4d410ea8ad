/*
 * Handler signature for Connection.ObjectCaching.
 */
namespace Autodesk.Gis.Map.Ose 
{
    public delegate void ObjectCachingEventHandler(object sender, ObjectCachingEventArgs e);
}
