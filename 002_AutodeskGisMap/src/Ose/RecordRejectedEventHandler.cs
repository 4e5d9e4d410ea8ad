/*
 * Handler signature for Connection.RecordRejected.
 */
namespace Autodesk.Gis.Map.Ose 
{
    public delegate void RecordRejectedEventHandler(object sender, RecordRejectedEventArgs e);
}
