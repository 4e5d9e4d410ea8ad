// Stand-in for the CAD host's Document.Database: each open drawing's database object.
using System;
using System.Runtime.InteropServices;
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
                IntPtr p = Marshal.AllocHGlobal(8); Marshal.WriteInt64(p, 0);
                RXObject.NativeClass[p] = "AcDbDatabase";
                return m_db = new Database(p, false);
            }
        }
    }
}
