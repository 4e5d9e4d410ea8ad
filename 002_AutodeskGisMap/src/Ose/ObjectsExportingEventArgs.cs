/*
 * Carries the list handed to ObjectsExporting handlers. The ArrayList reference is kept as passed,
 * so a handler and the creator of these arguments see the same list.
 */
namespace Autodesk.Gis.Map.Ose 
{
    public class ObjectsExportingEventArgs :
      System.EventArgs
    {
        public ObjectsExportingEventArgs(System.Collections.ArrayList exportingObjects)
        {
            m_pOracleIDs = exportingObjects;
        }
        
        public System.Collections.ArrayList ExportingObjects 
        { 
            get 
            { 
                return m_pOracleIDs;
            } 
        }
        
        private System.Collections.ArrayList m_pOracleIDs;
    }
}
