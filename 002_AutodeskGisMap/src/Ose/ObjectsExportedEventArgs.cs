/*
 * Carries the list handed to ObjectsExported handlers. The same ArrayList instance is stored and
 * returned, so any changes a handler makes are visible to the list's other holders.
 */
using System.Collections;

namespace Autodesk.Gis.Map.Ose 
{
    public class ObjectsExportedEventArgs :
      System.EventArgs
    {
        public ObjectsExportedEventArgs(ArrayList exportedObjects)
        {
            m_pOracleIDs = exportedObjects;
        }
        
        public ArrayList ExportedObjects 
        { 
            get 
            { 
                return m_pOracleIDs;
            } 
        }
        
        private ArrayList m_pOracleIDs;
    }
}
