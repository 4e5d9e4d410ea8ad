/*
 * Presents a native entry array of map values as a non-generic IList. The explicit IList members
 * cast each object to MapValue and forward to the typed methods, so a value of another type throws
 * InvalidCastException. The enumerator keeps an index into the live collection rather than a
 * snapshot.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Collections;
using Autodesk.AutoCAD.Runtime;

#pragma warning disable CS1591

namespace Autodesk.Gis.Map.Utilities
{
  public sealed partial class MapValueCollection : DisposableWrapper, IList
  {
    internal unsafe EntryArray* GetImpObj()
    {
      EntryArray* impObj = (EntryArray*)UnmanagedObject.ToPointer();
      GC.KeepAlive(this);
      return impObj;
    }

    internal MapValueCollection(IntPtr array, [MarshalAs(UnmanagedType.U1)] bool autoDelete) : base(array, autoDelete) { }

    /// <summary>
    /// SyncRoot is null and IsSynchronized is false, so there is no lock object; IsFixedSize and
    /// IsReadOnly report that the list can change.
    /// </summary>
    object ICollection.SyncRoot { get { return (null); } }
    bool ICollection.IsSynchronized { [return: MarshalAs(UnmanagedType.U1)] get { return (false); } }
    bool IList.IsFixedSize { [return: MarshalAs(UnmanagedType.U1)] get { return (false); } }
    bool IList.IsReadOnly { [return: MarshalAs(UnmanagedType.U1)] get { return (false); } }

    int IList.Add(object value) { return (Add((MapValue)value)); }
    [return: MarshalAs(UnmanagedType.U1)]
    bool IList.Contains(object value) { return (Contains((MapValue)value)); }
    int IList.IndexOf(object value) { return (IndexOf((MapValue)value)); }
    void IList.Insert(int index, object value) { Insert(index, (MapValue)value); }
    void IList.Remove(object value) { Remove((MapValue)value); }

    object IList.this[int i]
    {
      get { return( this[i] ); }
      set { this[i] = ((MapValue)value); }
    }

    /// <summary>
    /// Calls the native removeAt directly instead of going through a typed method.
    /// </summary>
    unsafe void IList.RemoveAt(int index)
    {
      GetImpObj()->removeAt(index);
      GC.KeepAlive(this);
    }

    // IEnumerable implementation
    public IEnumerator GetEnumerator()
    { return( new Enumerator(this) ); }

    // IEnumerator implementation
    private partial class Enumerator : IEnumerator
    {
      private MapValueCollection m_col;
      private int m_i;

      public Enumerator(MapValueCollection col)
      {
        m_col = col;
        m_i = -1;
      }

      [return: MarshalAs(UnmanagedType.U1)]
      public virtual bool MoveNext()
      {
        ++m_i;
        // Count is read again on every step. With Count 2, three calls move the index to 0, 1 and
        // 2 and return true, true, false.
        bool ret = ( m_i < m_col.Count );
        GC.KeepAlive(this);
        return( ret );
      }

      /// <summary>
      /// Returns the index to -1, so the next MoveNext starts again at element 0.
      /// </summary>
      public virtual void Reset()
      { m_i = -1; }
    }
  }
}
