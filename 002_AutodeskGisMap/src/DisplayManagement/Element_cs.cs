/*
 * Managed face of a native display management element. It sets which drawing entities the element
 * acquires, excludes entities from stylization or restores them, and reaches the element's style
 * references at a given scale. Each member fetches the typed native pointer, unwraps any
 * ObjectIdCollection argument to its native id array, makes one native call, then keeps the
 * arguments and the wrapper reachable until that call has returned. Style references come out
 * either as a StyleReferenceIterator that RemoveStyle takes back, or as an enumerable built from
 * enumerators that own their native iterators.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.Gis.Map.Project;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.DisplayManagement
{
    [Wrapper("AcMapDMElement")]
    public partial class Element : Item
    {
        /// <summary>
        /// Hides Item's accessor with one typed for the element class. The KeepAlive here covers
        /// only the read of UnmanagedObject, which is why every caller repeats it after its own
        /// native call.
        /// </summary>
        unsafe internal AcMapDMElement* GetImpObj()
        {
            IntPtr unmanagedObj = this.UnmanagedObject;
            AcMapDMElement* obj_ptr = (AcMapDMElement*)unmanagedObj.ToPointer();
            System.GC.KeepAlive(this);
            return obj_ptr;
        }

        #region Constructors

        protected internal Element(IntPtr unmanagedPointer, bool autoDelete)
            : base(unmanagedPointer, autoDelete)
        {
        }
        #endregion
        #region Public methods and properties

        /// <summary>
        /// Hands over the collection's native id array as a raw pointer. KeepAlive(ids) keeps the
        /// collection wrapper reachable until the call returns, so its finalizer cannot release
        /// that array mid-call.
        /// </summary>
        public unsafe void SetAcquiredEntities(ObjectIdCollection ids)
        {
            NativeObjectIdArray* ptrAcq;
            IntPtr ptrAcqIP = ids.UnmanagedObject;
            ptrAcq = (NativeObjectIdArray*)ptrAcqIP.ToPointer();
            Autodesk.AutoCAD.Runtime.Interop.Check((int)this.GetImpObj()->SetAcquiredEntities(ptrAcq));
            System.GC.KeepAlive(ids);
            System.GC.KeepAlive(this);
        }
        /// <summary>
        /// Both collections are unwrapped to native id arrays and kept alive until the native call
        /// returns; collection is passed first and selectedIds second.
        /// </summary>
        public unsafe void FilterOutStylizationEntities(ObjectIdCollection collection, ObjectIdCollection selectedIds)
        {
            NativeObjectIdArray* ptrFilteredIds;
            NativeObjectIdArray* ptrFilteredCol;
            IntPtr ptrFilteredColIP = collection.UnmanagedObject;
            ptrFilteredCol = (NativeObjectIdArray*)ptrFilteredColIP.ToPointer();
            IntPtr ptrFilteredIdsIP = selectedIds.UnmanagedObject;
            ptrFilteredIds = (NativeObjectIdArray*)ptrFilteredIdsIP.ToPointer();

            this.GetImpObj()->FilterOutStylizationEntities(ptrFilteredCol, ptrFilteredIds);

            System.GC.KeepAlive(collection);
            System.GC.KeepAlive(selectedIds);
            System.GC.KeepAlive(this);
        }
        public unsafe bool Stylized
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool ret_val = this.GetImpObj()->IsStylized();
                System.GC.KeepAlive(this);
                return ret_val;
            }
        }

        /// <summary>
        /// Creates the wrapper with autoDelete false, unlike the enumerators below, which pass
        /// true. The returned iterator's native pointer is what RemoveStyle accepts as its position
        /// argument.
        /// </summary>
        public unsafe StyleReferenceIterator GetStyleReferenceIterator(double scale, bool forward, bool skipProxies)
        {
            IntPtr iter;
            AcMapDMAllStyleReferencesIterator* pIter = this.GetImpObj()->GetStyleReferenceIterator(scale, forward, skipProxies);

            iter = new System.IntPtr(pIter);
            StyleReferenceIterator iterator = new StyleReferenceIterator(iter, false);
            System.GC.KeepAlive(this);
            return iterator;
        }

        /// <summary>
        /// Builds the first enumerator eagerly, walking forward and including proxies. The lambda
        /// captures scale, so later enumerations repeat the same query.
        /// </summary>
        public unsafe IEnumerable GetStyleReferences(double scale)
        {
            IntPtr pIter;
            AcMapDMElement* obj_ptr = this.GetImpObj();
            pIter = new System.IntPtr(obj_ptr->GetStyleReferenceIterator(scale, true, false)); StyleReferenceEnumerator srEnum = new StyleReferenceEnumerator(pIter, true);
            System.GC.KeepAlive(this);
            // The container hands out this enumerator first and a new one on each later call.
            return new StyleReferencesContainer(srEnum, () => CreateStyleReferenceEnumerator(scale));
        }

        /// <summary>
        /// Factory for the container: each call asks the native element for a fresh forward
        /// iterator at the captured scale and wraps it with autoDelete true.
        /// </summary>
        private unsafe IEnumerator CreateStyleReferenceEnumerator(double scale)
        {
            IntPtr pIter = new System.IntPtr(this.GetImpObj()->GetStyleReferenceIterator(scale, true, false));
            StyleReferenceEnumerator srEnum = new StyleReferenceEnumerator(pIter, true);
            System.GC.KeepAlive(this);
            return srEnum;
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public unsafe bool IsUniqueStyleSet(double scale)
        {
            bool ret_val = this.GetImpObj()->IsUniqueStyleSet(scale);
            System.GC.KeepAlive(this);
            return ret_val;
        }

        public unsafe void MakeStyleSetUnique([MarshalAs(UnmanagedType.U1)] bool isUnique, double scale)
        {
            Autodesk.AutoCAD.Runtime.Interop.Check((int)this.GetImpObj()->MakeStyleSetUnique(isUnique, scale));
            System.GC.KeepAlive(this);
        }

        /// <summary>
        /// Unwraps the iterator to its native pointer and passes it as the position to remove at.
        /// </summary>
        public unsafe void RemoveStyle(StyleReferenceIterator position)
        {
            AcMapDMAllStyleReferencesIterator* pIter;
            IntPtr pIterIP = position.UnmanagedObject;
            pIter = (AcMapDMAllStyleReferencesIterator*)pIterIP.ToPointer();
            Autodesk.AutoCAD.Runtime.Interop.Check((int)this.GetImpObj()->RemoveStyle(pIter));
            System.GC.KeepAlive(this);
        }

        /// <summary>
        /// Returns the native int unchanged, with no status check applied to it.
        /// </summary>
        public unsafe int QueueObjectsForRegenerate()
        {
            int ret_val = this.GetImpObj()->QueueObjectsForRegenerate();
            System.GC.KeepAlive(this);
            return ret_val;
        }

        /// <summary>
        /// Pairs with RemoveEntitiesFromStylizationExclusion, which takes the same kind of id
        /// collection.
        /// </summary>
        public unsafe void ExcludeEntitiesFromStylization(ObjectIdCollection entityIds)
        {
            NativeObjectIdArray* ptrIds;
            IntPtr ptrIdsIP = entityIds.UnmanagedObject;
            ptrIds = (NativeObjectIdArray*)ptrIdsIP.ToPointer();
            Autodesk.AutoCAD.Runtime.Interop.Check((int)this.GetImpObj()->ExcludeEntitiesFromStylization(ptrIds));
            System.GC.KeepAlive(entityIds);
            System.GC.KeepAlive(this);
        }
        public unsafe void RemoveEntitiesFromStylizationExclusion(ObjectIdCollection entityIds)
        {
            NativeObjectIdArray* ptrIds;
            IntPtr ptrIdsIP = entityIds.UnmanagedObject;
            ptrIds = (NativeObjectIdArray*)ptrIdsIP.ToPointer();
            Autodesk.AutoCAD.Runtime.Interop.Check((int)this.GetImpObj()->RemoveEntitiesFromStylizationExclusion(ptrIds));
            System.GC.KeepAlive(entityIds);
            System.GC.KeepAlive(this);
        }

        #endregion

        private sealed partial class StyleReferenceEnumerator : DisposableWrapper, IEnumerator
        {
            unsafe internal AcMapDMAllStyleReferencesIterator* GetImpObj()
            {
                IntPtr unmanagedObj = this.UnmanagedObject;
                AcMapDMAllStyleReferencesIterator* obj_ptr = (AcMapDMAllStyleReferencesIterator*)unmanagedObj.ToPointer();
                System.GC.KeepAlive(this);
                return obj_ptr;
            }
            /// <summary>
            /// Starts true for every new enumerator.
            /// </summary>
            private bool m_bBeforeFirst = true;
            protected internal StyleReferenceEnumerator(IntPtr unmanagedObjPtr, bool autoDelete)
                : base(unmanagedObjPtr, autoDelete)
            {
            }
        }

        /// <summary>
        /// Holds one enumerator and hands it out first; with a factory, later calls get new ones.
        /// </summary>
        private sealed class StyleReferencesContainer : IEnumerable
        {
            /// <summary>
            /// The enumerator to hand out next; when a factory exists, it is set to null once
            /// handed out.
            /// </summary>
            private IEnumerator styleRefEnumerator;
            private Func<IEnumerator> enumeratorFactory;
            internal StyleReferencesContainer(IEnumerator srEnum)
            {
                styleRefEnumerator = srEnum;
            }
            internal StyleReferencesContainer(IEnumerator srEnum, Func<IEnumerator> factory)
                : this(srEnum)
            {
                enumeratorFactory = factory;
            }
            /// <summary>
            /// Without a factory, every call returns the same stored enumerator, already advanced
            /// by any earlier pass. With a factory, the first call returns the stored enumerator
            /// and clears it, and each later call invokes the factory. Example: two foreach loops
            /// over GetStyleReferences(1.0) get the eager enumerator first, then a fresh one built
            /// at scale 1.0.
            /// </summary>
            public IEnumerator GetEnumerator()
            {
                if (enumeratorFactory == null)
                    return styleRefEnumerator;
                IEnumerator result = styleRefEnumerator ?? enumeratorFactory();
                styleRefEnumerator = null;
                return result;
            }
        }

        #region Enumerations

        /// <summary>
        /// PreviewDefault and PreviewLine share the value 2, so they compare equal, and a value of
        /// 2 cannot tell which name was meant.
        /// </summary>
        public enum ThumbnailPreviewEntityType
        {
            PreviewDefault = 2,
            PreviewArc = 1,
            PreviewLine = 2,
            PreviewPoint = 3,
            PreviewPolyline = 4,
            PreviewPolygon = 5,
            PreviewText = 6,
            PreviewBlock = 7,
            PreviewCustom = 8
        }

        #endregion
    }
}
