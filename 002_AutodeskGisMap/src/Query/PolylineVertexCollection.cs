using System;
using System.Collections;
using System.Diagnostics.CodeAnalysis;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.Query
{
    /// <summary>
    /// strongly-typed indexed collection that holds PolylineVertex instances.
    /// </summary>
    [Wrapper("AcMapVertexArray")]
    public sealed partial class PolylineVertexCollection : DisposableWrapper, IList
    {
        unsafe internal new NativePolylineVertexArray* GetImpObj()
        {
            return (NativePolylineVertexArray*)UnmanagedObject.ToPointer();
        }

        internal PolylineVertexCollection(System.IntPtr array, bool autoDelete) : base (array, autoDelete)
        { 
        }
        
		/// <summary>
		/// Copies the elements of the collection to a one-dimensional array, starting at the specified index.
		/// </summary>
		/// <param name="array">The one-dimensional array that is the destination of the elements copied from this collection</param>
		/// <param name="startAt">The zero-based index in array at which copying begins.</param>
        public void CopyTo(PolylineVertex[] array, int startAt)
        {
            if(array == null)
                throw new ArgumentNullException();
            if(startAt<0)
                throw new ArgumentOutOfRangeException();
            // One dimension and room for Count items from startAt.
            if(array.Rank==1 && (this.Count+startAt) <= array.Length)
            {
                for(int i=0; i<this.Count; i++)
                    array.SetValue(this[i], i+startAt);
            }
            else 
                throw new ArgumentException();
        }
        
        /// <summary>
        /// Copies the elements of the collection to a one-dimensional array, starting at the specified index.
        /// </summary>
        void System.Collections.ICollection.CopyTo(System.Array array, int index)
        {
            if(array == null)
                throw new ArgumentNullException();
            if(index < 0)
                throw new ArgumentOutOfRangeException();
            if(array.Rank == 1 && (this.Count+index) <= array.Length)
            {
                for(int i=0; i<this.Count; i++)
                    array.SetValue(this[i], i+index);
            }
            else
                throw new ArgumentException();
        }
        
        /// <summary>
        /// Gets the collection object by which synchronization can be achieved. 
        /// Currently it is null, since it is not synchronized
        /// </summary>
        object System.Collections.ICollection.SyncRoot
        { get { return null; } }

        /// <summary>
        /// Gets a value indicating whether the collection is synchronized.
        /// </summary>
        bool System.Collections.ICollection.IsSynchronized
        { get { return false; } }
        
        /// <summary>
        /// Gets a value indicating whether the collection is a fixed size.
        /// </summary>
        bool System.Collections.IList.IsFixedSize
        { get { return false; } }
        
        /// <summary>
        /// Gets a value indicating whether the collection is read-only.
        /// </summary>
        bool System.Collections.IList.IsReadOnly
        { get { return false; } }

        /// <summary>
        /// Adds a PolylineVertex onto the end of the collection
        /// </summary>
        /// <param name="value"> A PolylineVertex to be added to the end of the collection.</param>
        /// <returns>The index into which it was added.</returns>
        int System.Collections.IList.Add(Object value)
        {
            // The non-generic members cast to PolylineVertex, so any other type throws
            // InvalidCastException.
            return this.Add((PolylineVertex)value);
        }

        bool System.Collections.IList.Contains(Object value)
        {
            return this.Contains((PolylineVertex)value); 
        }

        int System.Collections.IList.IndexOf(Object value)
        {
            return this.IndexOf((PolylineVertex)value);
        }
                
        void System.Collections.IList.Insert(Int32 index, Object value)
        {
            this.Insert(index, (PolylineVertex)value);
        }
                
        void System.Collections.IList.Remove(Object value)
        { 
            this.Remove((PolylineVertex)value); 
        }

        Object System.Collections.IList.this[int i]
        {
            get { return this[i]; } 
            set { this[i] = ((PolylineVertex)value); }
        }

        public System.Collections.IEnumerator GetEnumerator()
        { 
            return new Enumerator(this); 
        }
        
        /// <summary>
        /// Walks by index, not a snapshot. Items added or removed during enumeration are seen or
        /// skipped rather than raising an error.
        /// </summary>
        class Enumerator : System.Collections.IEnumerator
        {
            private PolylineVertexCollection m_pCol;
            private int m_nIdx;

            public Enumerator(PolylineVertexCollection vertices)
            { 
                m_pCol = vertices; 
                // Starts before the first item; Current throws until MoveNext has been called.
                m_nIdx = -1; 
            }
            
            public object Current
            {
                get
                {
                    // Current also throws once the index has run past Count, including after the
                    // collection shrinks.
                    if(m_nIdx >= 0)
                    {
                        int index = m_nIdx;
                        if( index < m_pCol.Count)
                            return m_pCol[index];
                    }
                    
                    throw new System.InvalidOperationException();
                }
            }

            public virtual bool MoveNext()
            { 
                m_nIdx ++;
                // The index keeps growing on further calls after the end; Reset goes back to the
                // start.
                return m_nIdx < m_pCol.Count; 
            }
        
            public virtual void Reset()
            { 
                m_nIdx = -1; 
            }
        }
       
    }
}
