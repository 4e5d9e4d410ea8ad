using System;
using System.Collections;
using Autodesk.AutoCAD.Runtime;
using System.Runtime.InteropServices;
using Autodesk.Gis.Map;
using Autodesk.Gis.Map.Topology;

namespace Autodesk.Gis.Map.Topology
{
    /// <summary>
    ///Represents a collection to overlay data used in overlay operations.
    /// </summary>
    [Wrapper("AcMapOverlayDataArray")]
    public sealed partial class OverlayDataCollection: DisposableWrapper, IList
    {
        /// <summary>
        /// Returns the raw native array pointer. KeepAlive keeps this wrapper from being finalized
        /// while the pointer is being read out.
        /// </summary>
        internal unsafe NativeOverlayDataArray* GetImpObj()
        {
            if(this == null)
                return null;
            IntPtr o;
            
            o = UnmanagedObject;
            try
            {
                
                return (NativeOverlayDataArray*) o.ToPointer();
            }
            finally
            {
                GC.KeepAlive(this);
            }
            
        }
    
        /// <summary>
        /// With autoDelete set, the base wrapper owns the native array and frees it when disposed.
        /// </summary>
        internal OverlayDataCollection(IntPtr array, [MarshalAs(UnmanagedType.U1)] bool autoDelete) :
            base(array, autoDelete)
        {
            

        }
        /// <summary>
        /// Returns null, so callers cannot lock on this collection through ICollection.
        /// </summary>
        object ICollection.SyncRoot
        {
            get
            {
                return null;
            }
        }

        bool ICollection.IsSynchronized
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                return false;
            }
        }

        bool IList.IsFixedSize
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                return false;
            }
        }

        bool IList.IsReadOnly
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                return false;
            }
        }

        /// <summary>
        /// The non-generic IList members cast to OverlayData, so an object of another type throws
        /// InvalidCastException.
        /// </summary>
        int IList.Add(object value)
        {
            return Add((OverlayData) value);
        }

        [return: MarshalAs(UnmanagedType.U1)]
        bool IList.Contains(object value)
        {
            return Contains((OverlayData) value);
        }

        int IList.IndexOf(object value)
        {
            return IndexOf((OverlayData) value);
        }

        void IList.Insert(int index, object value)
        {
            Insert(index, (OverlayData) value);
        }

        void IList.Remove(object value)
        {
            Remove((OverlayData) value);
        }

        object IList.this[int i]
        {
            get
            {
                return this[i];
            }
            set
            {
                this[i] = (OverlayData) value;
            }
        }

        /// <summary>
        /// <para>Returns an enumerator that can iterate through the OverlayDataCollection.</para>
        /// </summary>
        /// <returns>
        /// An IEnumerator for the entire OverlayDataCollection.
        /// </returns>
        public IEnumerator GetEnumerator()
        {
            return new Enumerator(this);
        }
        
        /// <summary>
        /// Walks the collection by index only. It asks for Count again on every step, so items
        /// added or removed during enumeration change where it stops.
        /// </summary>
        private partial class Enumerator : IEnumerator
        {
            private OverlayDataCollection m_col;
            private int m_i;
            
            public Enumerator(OverlayDataCollection col)
            {
            
                m_col = col;
                m_i = -1;
                
            }
            
            [return: MarshalAs(UnmanagedType.U1)]
            public virtual bool MoveNext()
            {
                // The index starts at -1, so the first MoveNext moves to 0. On an empty collection
                // it returns false at once.
                ++m_i;
                bool functionReturnValue = default(bool);
                if(m_i < m_col.Count)
                    functionReturnValue = true;
                else
                    functionReturnValue = false;
                GC.KeepAlive(this);
                return functionReturnValue;
                
            }
            
            public virtual void Reset()
            {
                m_i = -1;
            }
        }
        
        /// <summary>
        /// <para>Gets or sets the OverlayData element at a specified array index. </para>
        /// </summary>
        /// <param name="i">
        /// The array index  of the Type element.
        /// </param>
        /// <value>
        /// The OverlayData at the specified index.
        /// </value>
        /// <exception cref="ArgumentException">
        ///  i is outside the range of the OverlayDataCollection, or  OverlayData is a null reference. 
        /// </exception>
        
        public unsafe OverlayData this[int i]
        {
            get { return new OverlayData((IntPtr)(i * 16L + *(long*)GetImpObj()), false); }
            set
            {
                AcMapTopoOverlayData* temp1;

                    // Reading value.GetImpObj() first means a null value throws before the native
                    // array is touched.
                    temp1 = value.GetImpObj();
                    NativeOverlayDataArray* temp0 = GetImpObj();
                    

                    // Writes the element at byte offset i * 16 from the base address held in the
                    // array's first field; for i = 3 that is base + 48. No bounds check happens on
                    // this side, so range errors come only from the native setter.
                    Module1.SetOverlayDataElement(i * 16L + *(long *) temp0, temp1);

                GC.KeepAlive(this);
            }
        }
        
        /// <summary>
        /// <para>Removes an item at index i </para>
        /// </summary>
        /// <param name="index">
        /// the zero based index to remove
        /// </param>
        /// <exception cref="ArgumentException">
        /// index  is outside the range of the OverlayDataCollection 
        /// </exception>
        /// <seealso cref="Clear">
        /// </seealso>
        public unsafe void RemoveAt(int index)
        {
            // The index goes to the native side unchanged and any range check happens there.
            NativeOverlayDataArray* temp0 = GetImpObj();
            

            Module1.RemoveOverlayDataAt(temp0, index);

            GC.KeepAlive(this);
        }

        
    }
}
