/*
 * Carries the entity that an ObjectRejected handler receives. The reference is stored as passed.
 */
using Autodesk.AutoCAD.DatabaseServices;

namespace Autodesk.Gis.Map.Ose 
{
    public class ObjectRejectedEventArgs :
      System.EventArgs
    {
        public ObjectRejectedEventArgs(Entity entity)
        {
            m_pEntity = entity;
        }

      public Entity Entity  { get { return m_pEntity; } }
        
        private Entity m_pEntity;
    }
}
