/*
 * Managed wrapper for a native style library that removes, reorders and counts its categories.
 * Each member gets the native pointer from GetImpObj, calls the matching CMapDMStyleLibrary
 * function and, for changes, passes the returned status to Interop.Check.
 */
using System;

namespace Autodesk.Gis.Map.DisplayManagement
{
    [Autodesk.AutoCAD.Runtime.Wrapper("AcMapDMStyleLibrary")]
    unsafe public class StyleLibrary : Autodesk.AutoCAD.DatabaseServices.DBObject
    {
        internal new virtual AcMapDMStyleLibrary *GetImpObj()
        {
            IntPtr unmanagedPointer = UnmanagedObject;
            void* ptr = unmanagedPointer.ToPointer();
            GC.KeepAlive(this);
            return (AcMapDMStyleLibrary*)ptr;
        }

        protected internal StyleLibrary(IntPtr unmanagedObjPtr, bool autoDelete) : base(unmanagedObjPtr, autoDelete)
        {
        }


        public void RemoveAt(int index)
        {
            Autodesk.AutoCAD.Runtime.Interop.Check((int)CMapDMStyleLibrary.removeAt(GetImpObj(), (ushort)index));
            GC.KeepAlive(this);
        }


        /// <summary>
        /// Both indices are truncated to ushort without a range test; for example, Move(1, 65537)
        /// passes 1 and 1 to the native call.
        /// </summary>
        public void Move(int oldIndex, int newIndex)
        {
            Autodesk.AutoCAD.Runtime.Interop.Check((int)CMapDMStyleLibrary.move(GetImpObj(), (ushort)oldIndex, (ushort)newIndex));
            GC.KeepAlive(this);
        }


        /// <summary>
        /// Widens the native ushort category count to int, so the result lies between 0 and 65535.
        /// </summary>
        public int CategoryCount
        {
            get
            {
                ushort ret_val;
                ret_val = CMapDMStyleLibrary.categoryCount(GetImpObj());
                GC.KeepAlive(this);
                return ret_val;
            }
        }
    }
}
