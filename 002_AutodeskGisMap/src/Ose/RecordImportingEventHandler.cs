/*
 * Handler signature for Connection.RecordImporting.
 */
namespace Autodesk.Gis.Map.Ose 
{
    public delegate void RecordImportingEventHandler(object sender, RecordImportingEventArgs e);
}
