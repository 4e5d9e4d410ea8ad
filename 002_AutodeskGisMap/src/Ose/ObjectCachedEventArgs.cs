/*
 * Carries the entity and the native Oracle ID pointer that an ObjectCached handler receives. Both
 * are stored exactly as passed.
 */
using Autodesk.AutoCAD.DatabaseServices;

namespace Autodesk.Gis.Map.Ose 
{
    public class ObjectCachedEventArgs :
      System.EventArgs,
      System.IDisposable
    {
        /// <summary>
        /// Explicit and empty, so disposing these arguments releases nothing.
        /// </summary>
        void System.IDisposable.Dispose()
        {
        }

        public ObjectCachedEventArgs(Entity entity, System.IntPtr oracleId)
        {
       m_pEntity = entity;
       m_pOracleID = oracleId;
    }

        public Entity Entity  { get { return m_pEntity; } }
        
        public System.IntPtr OracleID 
        {       
            get 
            { 
                return m_pOracleID;
            } 
        }
        
        private System.IntPtr m_pOracleID;
        private Entity m_pEntity;
    }
}
