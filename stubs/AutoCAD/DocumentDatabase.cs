// Stand-in for the CAD host's Document.Database: one drawing database per open document, disposed when the document closes.
using System;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.AutoCAD.ApplicationServices
{
    public partial class Document
    {
        Database m_db;
        public Database Database
        {
            get
            {
                if (m_db != null) return m_db;
                Application.DocumentManager.DocumentDestroyed += Gone;
                return m_db = new Database(RXObject.NewBlock("AcDbDatabase"), false);
            }
        }
        void Gone(object sender, DocumentDestroyedEventArgs e)
        {
            if (Application.DocumentManager.Docs.Contains(this)) return;
            Application.DocumentManager.DocumentDestroyed -= Gone;
            m_db.Dispose();
        }
    }
}
