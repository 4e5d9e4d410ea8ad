/*
 * Carries the entity that an ObjectCaching handler receives. The reference is stored as passed.
 */
using Autodesk.AutoCAD.DatabaseServices;

namespace Autodesk.Gis.Map.Ose 
{
    public class ObjectCachingEventArgs :
       System.EventArgs
    {
        public ObjectCachingEventArgs(Entity entity)
        {
            m_pEntity = entity;
        }
        
        public Entity Entity 
        { 
            get 
            { 
                return m_pEntity;
            } 
        }
        
        private Entity m_pEntity;
    }
}
