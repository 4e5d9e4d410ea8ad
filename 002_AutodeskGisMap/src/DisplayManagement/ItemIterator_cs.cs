/*
 * Internal enumerator over a native all-items iterator, returned by Group.NewIterator with
 * autoDelete true. The non-generic IEnumerator.Current is implemented explicitly and forwards to
 * the class's own Current property.
 */
using System;
using System.Runtime.CompilerServices;
using System.Collections;
using Autodesk.Gis.Map.Project;
using Autodesk.AutoCAD.Runtime;
using Autodesk.Gis.Map;

namespace Autodesk.Gis.Map.DisplayManagement
{
    [Wrapper("AcMapDMAllItemsIterator")]
    internal partial class ItemIterator : DisposableWrapper, IEnumerator
    {
        unsafe internal AcMapDMAllItemsIterator* GetImpObj()
        {
            IntPtr unmanagedObj = this.UnmanagedObject;
            AcMapDMAllItemsIterator* obj_ptr = (AcMapDMAllItemsIterator*)unmanagedObj.ToPointer();
            System.GC.KeepAlive(this);
            return obj_ptr;
        }
        /// <summary>
        /// Starts true when the iterator is constructed.
        /// </summary>
        private bool m_bBeforeFirst = true;
        #region Constructors


        internal ItemIterator(IntPtr unmanagedObjPtr, bool autoDelete)
            : base(unmanagedObjPtr, autoDelete)
        {
        }
        #endregion

        #region IEnumerator Members

        /// <summary>
        /// Lets foreach over the IEnumerator see the same value as the typed Current property.
        /// </summary>
        object IEnumerator.Current
        {
            get
            {
                return this.Current;
            }
        }

        #endregion


    }
}
