/*
 * Managed wrapper for a native style category that removes, reorders and counts its styles. Each
 * member gets the native pointer from GetImpObj, calls the matching CMapDMStyleCategory function
 * and, for changes, passes the returned status to Interop.Check.
 */
using System;

namespace Autodesk.Gis.Map.DisplayManagement
{
    [Autodesk.AutoCAD.Runtime.Wrapper("AcMapDMStyleCategory")]
    public unsafe class StyleCategory : Autodesk.AutoCAD.DatabaseServices.DBObject
    {
        internal new virtual AcMapDMStyleCategory *GetImpObj()
        {
            IntPtr unmanagedPointer = UnmanagedObject;
            void* ptr = unmanagedPointer.ToPointer();
            GC.KeepAlive(this);
            return (AcMapDMStyleCategory*)ptr;
        }

        protected internal StyleCategory(IntPtr unmanagedObjPtr, bool autoDelete) : base(unmanagedObjPtr, autoDelete)
        {
        }

        /// <summary>
        /// The index is cast to ushort without a range test, so -1 reaches the native call as 65535
        /// and 70000 as 4464.
        /// </summary>
        public void RemoveAt(int index)
        {
            Autodesk.AutoCAD.Runtime.Interop.Check((int)CMapDMStyleCategory.removeAt(GetImpObj(), (ushort)index));
            GC.KeepAlive(this);
        }

        public void Move(int oldIndex, int newIndex)
        {
            Autodesk.AutoCAD.Runtime.Interop.Check((int)CMapDMStyleCategory.move(GetImpObj(), (ushort)oldIndex, (ushort)newIndex));
            GC.KeepAlive(this);
        }

        /// <summary>
        /// Widens the native ushort count to int, so the result lies between 0 and 65535.
        /// </summary>
        public int StyleCount
        {
            get
            {
                ushort ret_val;
                ret_val = CMapDMStyleCategory.styleCount(GetImpObj());
                GC.KeepAlive(this);
                return ret_val;
            }
        }
    }
}
