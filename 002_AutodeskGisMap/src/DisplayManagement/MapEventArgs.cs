/*
 * Event arguments carrying the Map an event concerns, set once by the constructor and read-only
 * afterwards.
 */
using System;

namespace Autodesk.Gis.Map.DisplayManagement
{
    public class MapEventArgs : EventArgs
    {
        Map m_pMap;
        public MapEventArgs(Map map)
        {
            m_pMap = map;
        }
        public Map Map
        {
            get
            {
                return m_pMap;
            }
        }
    }
}
