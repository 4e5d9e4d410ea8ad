/*
 * Carries the native dynaset pointer and the entity that an OseRecordImported handler receives.
 * Both are stored exactly as passed, and the pointer is not read or checked here.
 */
using Autodesk.AutoCAD.DatabaseServices;

namespace Autodesk.Gis.Map.Ose 
{
    public class OseRecordImportedEventArgs :
      System.EventArgs,
      System.IDisposable
    {
        /// <summary>
        /// Explicit and empty, so disposing these arguments releases neither the dynaset pointer
        /// nor the entity.
        /// </summary>
        void System.IDisposable.Dispose()
        {
        }

        public OseRecordImportedEventArgs(System.IntPtr dynaset, Entity entity)
        {
            m_pDynaset = dynaset;
            m_pEntity = entity;
        }
        
        public System.IntPtr Dynaset 
        { 
            get 
            { 
                return m_pDynaset;
            } 
        }
        
        public Entity Entity 
        { 
            get 
            { 
                return m_pEntity;
            } 
        }
        
        private System.IntPtr m_pDynaset;
        private Entity m_pEntity;
    }
}
