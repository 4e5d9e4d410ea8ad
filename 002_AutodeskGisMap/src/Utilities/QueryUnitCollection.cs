/*
 * Presents a native collection of query units as a non-generic IList. Contains, IndexOf and Remove
 * throw NotSupportedException. Their IList forms cast the argument to QueryUnit first, so a value
 * of another type throws InvalidCastException instead. Add and Insert pass through to typed
 * methods, and the enumerator walks by index against Count.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Collections;
using Autodesk.AutoCAD.Runtime;
using Autodesk.Gis.Map.Query;

#pragma warning disable CS1591

namespace Autodesk.Gis.Map.Utilities
{
  public sealed partial class QueryUnitCollection : DisposableWrapper, IList
  {
    internal unsafe QueryUnitCollectionImpl* GetImpObj()
    {
      QueryUnitCollectionImpl* impObj = (QueryUnitCollectionImpl*)UnmanagedObject.ToPointer();
      GC.KeepAlive(this);
      return impObj;
    }

    internal QueryUnitCollection(IntPtr array, [MarshalAs(UnmanagedType.U1)] bool autoDelete) : base(array, autoDelete) { }

    /// <summary>
    /// No lock object is offered: SyncRoot is null and IsSynchronized is false.
    /// </summary>
    object ICollection.SyncRoot { get { return (null); } }
    bool ICollection.IsSynchronized { [return: MarshalAs(UnmanagedType.U1)] get { return (false); } }
    bool IList.IsFixedSize { [return: MarshalAs(UnmanagedType.U1)] get { return (false); } }
    bool IList.IsReadOnly { [return: MarshalAs(UnmanagedType.U1)] get { return (false); } }

    int IList.Add(object value) { return (Add((QueryUnit)value)); }
    [return: MarshalAs(UnmanagedType.U1)]
    public bool Contains(QueryUnit value) { throw new NotSupportedException(); }
    [return: MarshalAs(UnmanagedType.U1)]
    bool IList.Contains(object value) { return (Contains((QueryUnit)value)); }
    public int IndexOf(QueryUnit value) { throw new NotSupportedException(); }
    int IList.IndexOf(object value) { return (IndexOf((QueryUnit)value)); }
    void IList.Insert(int index, object value) { Insert(index, (QueryUnit)value); }
    public void Remove(QueryUnit value) { throw new NotSupportedException(); }
    void IList.Remove(object value) { Remove((QueryUnit)value); }

    // IEnumerable implementation
    public IEnumerator GetEnumerator()
    { return (new Enumerator(this)); }

    // IEnumerator implementation
    private partial class Enumerator : IEnumerator
    {
      private QueryUnitCollection m_col;
      private int m_i;

      public Enumerator(QueryUnitCollection col)
      {
        m_col = col;
        m_i = -1;
      }

      [return: MarshalAs(UnmanagedType.U1)]
      public virtual bool MoveNext()
      {
        // The index starts at -1, so the first call checks element 0, and Count is read again on
        // each call; with Count 0 the first call returns false.
        ++m_i;
        bool ret = ( m_i < m_col.Count );
        GC.KeepAlive(this);
        return (ret);
      }

      /// <summary>
      /// Goes back to the start, so the next MoveNext checks element 0 again.
      /// </summary>
      public virtual void Reset()
      { m_i = -1; }
    }
  }
}
