/*
 * Handler signature for Connection.OseRecordImported.
 */
namespace Autodesk.Gis.Map.Ose 
{
    public delegate void OseRecordImportedEventHandler(object sender, OseRecordImportedEventArgs e);
}
