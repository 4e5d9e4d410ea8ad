/*
 * Carries the native dynaset pointer given to RecordImporting handlers. The pointer is stored as
 * passed and never read here.
 */
namespace Autodesk.Gis.Map.Ose 
{
    public class RecordImportingEventArgs :
      System.EventArgs,
      System.IDisposable
    {
        /// <summary>
        /// Explicit and empty, so disposing these arguments does not release the dynaset.
        /// </summary>
        void System.IDisposable.Dispose()
        {
        }

        public RecordImportingEventArgs(System.IntPtr dynaset)
        {
            m_pDynaset = dynaset;
        }
        
        public System.IntPtr Dynaset 
        { 
            get 
            { 
                return m_pDynaset;
            } 
        }
        
        private System.IntPtr m_pDynaset;
    }
}
