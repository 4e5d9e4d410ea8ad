/*
 * Public iterator over an element's native style references, produced by
 * Element.GetStyleReferenceIterator with autoDelete false and accepted back by Element.RemoveStyle
 * as a position. Its constructor is internal, so code outside the assembly cannot wrap a native
 * pointer itself.
 */
using System;
using System.Runtime.CompilerServices;
using System.Collections;
using Autodesk.Gis.Map.Project;
using Autodesk.AutoCAD.Runtime;
using Autodesk.Gis.Map;

namespace Autodesk.Gis.Map.DisplayManagement
{
    [Wrapper("AcMapDMAllStyleReferencesIterator")]
    public sealed partial class StyleReferenceIterator : DisposableWrapper, IEnumerator
    {
        unsafe internal AcMapDMAllStyleReferencesIterator* GetImpObj()
        {
            IntPtr unmanagedObj = this.UnmanagedObject;
            AcMapDMAllStyleReferencesIterator* obj_ptr = (AcMapDMAllStyleReferencesIterator*)unmanagedObj.ToPointer();
            System.GC.KeepAlive(this);
            return obj_ptr;
        }

        #region IEnumerator Members

        /// <summary>
        /// The explicit IEnumerator.Current forwards to the typed Current property.
        /// </summary>
        object IEnumerator.Current
        {
            get
            {
                return this.Current;
            }
        }

        #endregion

        #region Constructors

        private bool m_bBeforeFirst = true;
        internal StyleReferenceIterator(IntPtr unmanagedObjPtr, bool autoDelete)
            : base(unmanagedObjPtr, autoDelete)
        {
        }

        #endregion
    }
}
