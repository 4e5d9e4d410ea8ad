/*
 * Wraps a native display group of items and lets callers walk its children. NewIterator,
 * GetEnumerator and GetReverseEnumerator each ask the native group for a new iterator, so every
 * call starts a separate walk, and each wrapper is created with autoDelete true. Because
 * GetEnumerator is public and returns IEnumerator, a Group can be used directly in foreach without
 * implementing IEnumerable.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.Gis.Map.Project;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.DisplayManagement
{
    [Wrapper("AcMapDMGroup")]
    public partial class Group : Item
    {
        unsafe internal AcMapDMGroup* GetImpObj()
        {
            IntPtr unmanagedObj = this.UnmanagedObject;
            AcMapDMGroup* obj_ptr = (AcMapDMGroup*)unmanagedObj.ToPointer();
            System.GC.KeepAlive(this);
            return obj_ptr;
        }
        #region Constructors
        protected internal Group(IntPtr unmanagedObjPtr, bool autoDelete)
            : base(unmanagedObjPtr, autoDelete)
        {
        }
        #endregion
        #region Public methods and properties
        /// <summary>
        /// Exposes both native options and returns the internal ItemIterator type, typed as
        /// IEnumerator, rather than the nested ItemEnumerator that the other two methods use.
        /// </summary>
        public unsafe IEnumerator NewIterator(bool forward, bool skipProxies)
        { 
            IntPtr iter;
            AcMapDMGroup* pGrp = this.GetImpObj();

            iter = new System.IntPtr(pGrp->NewIterator(forward, skipProxies));
            ItemIterator iterator = new ItemIterator(iter, true);
            System.GC.KeepAlive(this);
            return iterator;
        }
        /// <summary>
        /// Walks forward with proxies included; it is virtual, so a subclass can change the walk.
        /// </summary>
        public virtual unsafe IEnumerator GetEnumerator()
        {
            IntPtr iter;
            AcMapDMGroup* pGrp = this.GetImpObj();

            iter = new System.IntPtr(pGrp->NewIterator(true, false));
            ItemEnumerator iterator = new ItemEnumerator(iter, true);
            System.GC.KeepAlive(this);
            return iterator;
        }
        /// <summary>
        /// Same as GetEnumerator but walks backward; foreach does not use it, so callers must drive
        /// it with MoveNext and Current.
        /// </summary>
        public virtual unsafe IEnumerator GetReverseEnumerator()
        {
            IntPtr iter;
            AcMapDMGroup* pGrp = this.GetImpObj();

            iter = new System.IntPtr(pGrp->NewIterator(false, false));
            ItemEnumerator iterator = new ItemEnumerator(iter, true);
            System.GC.KeepAlive(this);
            return iterator;
        }
        /// <summary>
        /// Both state and the result marshal as one-byte booleans.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public unsafe bool HasChildrenInSpecifiedVisibleState([MarshalAs(UnmanagedType.U1)] bool state, double scale)
        {
            bool ret_val = this.GetImpObj()->HasChildrenInSpecifiedVisibleState(state, scale);
            System.GC.KeepAlive(this);
            return ret_val;
        }

        #endregion

        private sealed partial class ItemEnumerator : DisposableWrapper, IEnumerator
        {
            unsafe internal AcMapDMAllItemsIterator* GetImpObj()
            {
                IntPtr unmanagedObj = this.UnmanagedObject;
                AcMapDMAllItemsIterator* obj_ptr = (AcMapDMAllItemsIterator*)unmanagedObj.ToPointer();
                System.GC.KeepAlive(this);
                return obj_ptr;
            }
            private bool m_bBeforeFirst = true;
            protected internal ItemEnumerator(IntPtr unmanagedObjPtr, bool autoDelete)
                : base(unmanagedObjPtr, autoDelete)
            {
            }
        }
    }
}
