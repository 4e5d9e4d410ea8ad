/*
 * Wraps native object filters in managed classes. ObjectFilter exposes the filter's active flag.
 * BasicFilter reads and resets layer, feature class and block name lists and the layer status
 * mask. ObjectFilterGroup reports its filter count and owns a native callback adapter. Each class
 * reinterprets the wrapped pointer or a stored native pointer as its own native type and passes it
 * to static native calls, with returned statuses sent through Interop.Check. The list getters turn
 * one comma-separated native string into a StringCollection through ParseString. ObjectFilters is
 * a separate managed list of filters that forwards most work to an ArrayList.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Autodesk.AutoCAD;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.Filters
{
    /// <summary>
    /// Base wrapper for native filters. Its constructor is internal, so code outside this assembly
    /// cannot create one directly, and the pointer it receives is what GetImpObj later
    /// reinterprets.
    /// </summary>
    public class ObjectFilter : DisposableWrapper
    {
        /// <summary>
        /// Casts the wrapped address with no check, so the result is only meaningful while the
        /// unmanaged object still exists.
        /// </summary>
        unsafe internal AcDbObjectFilter* GetImpObj()
        {
            return (AcDbObjectFilter*)this.UnmanagedObject.ToPointer();
        }
        internal ObjectFilter(System.IntPtr unmanagedPointer, bool autoDelete) : 
            base(unmanagedPointer, autoDelete)
        {
        }
        unsafe public bool Active
        {
            get
            {
                return  AcDbObjectFilter.GetActive(this.GetImpObj());
            }
            set
            {
                // The native setter returns a status, and it is handed to Interop.Check so that a
                // failed assignment surfaces to the caller.
                Autodesk.AutoCAD.Runtime.Interop.Check(AcDbObjectFilter.SetActive(this.GetImpObj(), value));
            }
        }
        private void DoDispose()
        {
        }
        /// <summary>
        /// On explicit disposal DoDispose runs first, and the finally block makes sure
        /// base.Dispose(true) still runs if DoDispose throws. On the finalizer path DoDispose is
        /// skipped and only the base release runs.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                try
                {
                    this.DoDispose();
                }
                finally
                {
                   base.Dispose(true);
                } 
            }
            else
            {
                base.Dispose(false);
            }
        }
    }

    /// <summary>
    /// Map 3d Basic Filter class
    /// </summary>
    public sealed partial class BasicFilter : ObjectFilter
    { 
        /// <summary>
        /// Hides the base GetImpObj with new, so a call made through an ObjectFilter reference
        /// still gets the base pointer type. This version casts the same address to the
        /// basic-filter type.
        /// </summary>
        unsafe internal new AcDbBasicFilter* GetImpObj()
        {
            return (AcDbBasicFilter*) base.GetImpObj();
        }   
        /// <summary>
        /// Native pointer passed to every layer, feature class and block call below. Those calls
        /// read this field, not GetImpObj.
        /// </summary>
        unsafe AcDbBasicFilter* basicFilter;

        //
        // basicFilter properties
        //
        [System.Flags]
        public enum LayerStatus
        {
            /// <summary>
            /// Flags combine bitwise, e.g. IncludeFrozenLayers | IncludeOffLayers = 1 | 4 = 5.
            /// NotSet is the empty mask.
            /// </summary>
            NotSet = 0,
            IncludeFrozenLayers = 1,
            IncludeLockedLayers = 2,
            IncludeOffLayers = 4
        }

        //
        // Functions
        //

        #region Layers    
        /// <summary>
        /// Gets the layers string
        /// </summary>
        /// <returns>A System.Collections.Specialized.StringCollection that contains the
        /// layers strings</returns>
        unsafe public System.Collections.Specialized.StringCollection GetLayers()
        {
            // Native code returns all layer names in one string, and ParseString splits it at
            // commas into separate entries.
            string layerStrs = new string(AcDbBasicFilter.GetLayers(basicFilter));
            return ParseString(layerStrs);
        }

        /// <summary>
        /// Resets the layer list.
        /// </summary>
        /// <remarks>Call this method to prevent the default behavior.</remarks>
        unsafe public void ResetLayers()
        {
            // Hands the native status to Interop.Check, as the other reset methods do.
            Autodesk.AutoCAD.Runtime.Interop.Check(AcDbBasicFilter.ResetLayers(basicFilter));
        }

        /// <summary>
        /// Gets or sets the layer status to use as a mask.
        /// </summary>
        unsafe public LayerStatus LayerStatusMask
        {
            get 
            { 
                return (LayerStatus)AcDbBasicFilter.GetLayersStatusMask(basicFilter); 
            }

            set
            {
                // The managed flags are cast to the native enum by number, so both enums must keep
                // the same bit values.
                Autodesk.AutoCAD.Runtime.Interop.Check(AcDbBasicFilter.SetLayersStatusMask(basicFilter, (AcDbBasicFilter.LayerStatus)value));
            }
        }

        #endregion // Layers

        #region Feature Classes
        unsafe public System.Collections.Specialized.StringCollection GetFeatureClasses()
        {
            // Same conversion as GetLayers: one native comma-separated string is split into
            // entries.
            string strFeatClasses = new string(AcDbBasicFilter.GetFeatureClasses(basicFilter));
            return ParseString(strFeatClasses);
        }

        /// <summary>
        /// Resets feature class list.
        /// </summary>
        /// <remarks>Call this method to prevent the default behavior.</remarks>
        unsafe public void ResetFeatureClasses()
        {
            Autodesk.AutoCAD.Runtime.Interop.Check(AcDbBasicFilter.ResetFeatureClasses(basicFilter));
        }

        unsafe public System.Collections.Specialized.StringCollection GetBlocks()
        {
            // Block names arrive the same way and are split by the same parser.
            string strBlocks = new string(AcDbBasicFilter.GetBlocks(basicFilter));
            return ParseString(strBlocks);
        }

        /// <summary>
        /// Resets block name list.
        /// </summary>
        /// <remarks>Call this method to prevent the default behavior.</remarks>
        unsafe public void ResetBlocks()
        {
            Autodesk.AutoCAD.Runtime.Interop.Check(AcDbBasicFilter.ResetBlocks(basicFilter));
        }
        #endregion //Feature Classes

        /// <summary>
        /// Splits at commas from left to right. For "a,b,c" it adds "a", moves past the comma to
        /// "b,c", adds "b", then leaves the loop with "c" and adds it after the loop. A trailing
        /// comma ("a,") adds no empty entry. Leading or doubled commas (",a" or "a,,b") do add
        /// empty strings. An empty input returns an empty collection.
        /// </summary>
        System.Collections.Specialized.StringCollection ParseString(string parseString )
        {
            int index;
            System.Collections.Specialized.StringCollection strList = new System.Collections.Specialized.StringCollection();

            //search for a comma in the parsed string
            index = parseString.IndexOf(',');
            if (index > -1)
            {
                do
                {
                    //add the fist substring to the string array
                    string name = parseString.Substring(0, index);
                    strList.Add(name);

                    // Step past the comma. If that reaches the end of the text, the input ended
                    // with a comma.
                    index++;
                    // examine if there is no character after the last comma
                    if (index >= parseString.Length)
                    {
                        // Without clearing, the check after the loop would add the remaining text,
                        // comma included, a second time.
                        parseString = "";
                        break;
                    }
                    // if there is character next to the padding comma, then
                    // parse the remaining string
                    parseString = parseString.Substring(index, parseString.Length-index);
                    index = parseString.IndexOf(',');

                } while (index > -1);

            }

            // Adds the text after the last comma, or the whole input when it had no comma. An
            // empty remainder adds nothing.
            if (parseString.Length > 0)
                strList.Add(parseString);

            return strList;
        }

        private void DoDispose()
        {
        }
        /// <summary>
        /// Uses the same two-path disposal as ObjectFilter. This class's DoDispose has nothing to
        /// release, so the call goes on to ObjectFilter.Dispose and then DisposableWrapper.
        /// </summary>
        protected sealed override void Dispose(bool disposing)
        {
            if (disposing)
            {
                try
                {
                    this.DoDispose();
                }
                finally
                {
                   base.Dispose(true);
                } 
            }
            else
            {
                base.Dispose(false);
            }
        }
    }

    /// <summary>
    /// Composite filter class that holds a set of filter objects and a logical condition to indicate how
    /// the filter set should be evaluated
    /// </summary>
    public sealed partial class ObjectFilterGroup : ObjectFilter
    {
        /// <summary>
        /// Callback adapter owned by this group. DoDispose tears it down, but only when the group
        /// is disposed explicitly.
        /// </summary>
        unsafe std.NativeCallbackAdapter* pUnMgdToMgd;
        unsafe AcDbObjectFilterGroup* objFilterGroup;
        /// <summary>
        /// Runs the adapter's teardown and then frees its memory, like a destructor followed by
        /// delete. It is skipped when no adapter is present.
        /// </summary>
        unsafe private void DoDispose()
        {
            if (pUnMgdToMgd != null)
            {
                NativeMethods.DestroyAdapter((std.NativeAdapterBase*)pUnMgdToMgd);
                NativeMethods.Delete(pUnMgdToMgd, 16);
            }
        }
        //
        // Public Functions
        //

        #region ObjectFilterGroup        
        /// <summary>
        /// Gets the number of ObjectFilters in the collection
        /// </summary>
        /// <returns>The number of ObjectFilters in the collection</returns>
        unsafe public int ObjectFilterCount()
        {
            // Reads the count straight from the native group through objFilterGroup, not through
            // GetImpObj.
            return objFilterGroup->GetCount();
        }
        #endregion

        /// <summary>
        /// Frees the adapter before the base chain releases the wrapped filter. The finally block
        /// keeps that release even if freeing the adapter throws.
        /// </summary>
        protected sealed override void Dispose(bool disposing)
        {
            if (disposing)
            {
                try
                {
                    this.DoDispose();
                }
                finally
                {
                   base.Dispose(true);
                } 
            }
            else
            {
                base.Dispose(false);
            }
        }
    }

    /// <summary> 
    /// Object Filter Collection
    /// </summary>
    public sealed class ObjectFilters : System.Collections.IList
    {
        /// <summary>
        /// Backing list that accepts any object, so only the typed methods limit entries to
        /// ObjectFilter.
        /// </summary>
        private System.Collections.ArrayList container;

        public ObjectFilters()
        {
            container = new System.Collections.ArrayList();
        }

        /// <summary>
        /// Requires a one-dimensional array, startAt inside the array, and room for every item.
        /// With 3 items, startAt 2 fits a 5-slot array but throws ArgumentException for 4 slots.
        /// Because startAt must be below array.Length, an empty destination array throws even when
        /// the collection is empty.
        /// </summary>
        public void CopyTo(ObjectFilter[] array, int startAt)
        {
            if(null == array)
                throw new ArgumentNullException();
            if(startAt < 0)
                throw new ArgumentOutOfRangeException();
            if(array.Rank == 1 && startAt < array.Length && (this.Count+startAt) <= array.Length)
            {
                // Each item is read through the IList indexer and cast, so a non-ObjectFilter
                // added through IList throws InvalidCastException here.
                for(int i=0; i<this.Count; i++)
                    array.SetValue((ObjectFilter)((System.Collections.IList)this)[i], i+startAt);
            }
            else 
                throw new ArgumentException();
        }
        /// <summary>
        /// Same bounds checks as the typed CopyTo, with size used as the start index. The copy
        /// itself is done by ArrayList.CopyTo.
        /// </summary>
        void System.Collections.ICollection.CopyTo(System.Array array, int size)
        {
            if(null == array)
                throw new ArgumentNullException();
            if(size< 0)
                throw new ArgumentOutOfRangeException();
            if(array.Rank == 1 && size < array.Length && (this.Count+size) <= array.Length)
            {
                container.CopyTo(array, size);
            }
            else
                throw new ArgumentException();
        }
        /// <summary>
        /// Synchronization state and size flags come straight from the ArrayList. A plain ArrayList
        /// is neither fixed-size nor read-only.
        /// </summary>
        object System.Collections.ICollection.SyncRoot
        { get { return this.container.SyncRoot; } }
        
        bool System.Collections.ICollection.IsSynchronized
        { get { return this.container.IsSynchronized; } }

        bool System.Collections.IList.IsFixedSize
        { get { return this.container.IsFixedSize; } }

        bool System.Collections.IList.IsReadOnly
        { get { return this.container.IsReadOnly; } }

        public int Add(ObjectFilter value)
        { 
            return this.container.Add(value); 
        }

        /// <summary>
        /// The untyped Add accepts any object, null included, because the ArrayList does no type
        /// check.
        /// </summary>
        int System.Collections.IList.Add(Object value)
        { 
            return this.container.Add(value); 
        }

        public bool Contains(ObjectFilter value)
        { 
            return this.container.Contains(value); 
        }
        
        bool System.Collections.IList.Contains(Object value) 
        {
            return this.container.Contains(value); 
        }

        public int IndexOf(ObjectFilter value)
        { 
            return this.container.IndexOf(value); 
        }
        
        int System.Collections.IList.IndexOf(Object value)
        { 
            return this.container.IndexOf(value); 
        }

        public void Insert(int index, ObjectFilter value)
        { 
            this.container.Insert(index, value); 
        }
        
        void System.Collections.IList.Insert(int index, Object value)
        { 
            this.container.Insert(index, value); 
        }

        /// <summary>
        /// Removes only the first matching entry. A value that is not present is ignored.
        /// </summary>
        public void Remove(ObjectFilter value)
        { 
            this.container.Remove(value); 
        }
        
        void System.Collections.IList.Remove(Object value)
        { 
            this.container.Remove(value); 
        }

        /// <summary>
        /// The typed indexer below goes through this one, so both use ArrayList's range check,
        /// which throws ArgumentOutOfRangeException.
        /// </summary>
        Object System.Collections.IList.this[int i]
        {
            get { return this.container[i]; } 
            set { this.container[i] = value; }
        }

        public void RemoveAt(int index)
        { 
            this.container.RemoveAt(index); 
        }
        
        public void Clear()
        { 
            this.container.Clear(); 
        }
    
        public System.Collections.IEnumerator GetEnumerator()
        { 
            return this.container.GetEnumerator(); 
        }

        public int Count
        { get { return this.container.Count; } }
        
        /// <summary>
        /// Typed view over the same storage. The getter casts, so it throws InvalidCastException
        /// for an entry that is not an ObjectFilter.
        /// </summary>
        public ObjectFilter this[int i]
        { 
            get { return (ObjectFilter)((System.Collections.IList)this)[i]; }
            set { ((System.Collections.IList)this)[i] = value; }
        }
    }

}
