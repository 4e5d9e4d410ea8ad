/*
 * Wraps native map book objects for managed callers: an iterator over a native
 * AcDbDictionaryIterator, a value type for tile ids, and a tile id collection with its enumerator.
 * MapBookDictionaryIterator and TileIdCollection hold a native pointer through their base wrappers
 * and cast it back in GetImpObj before each native call. TileIdEnumerator reads a live collection
 * by index and checks Count again on every step. GC.KeepAlive calls placed after native use keep
 * each wrapper reachable until that use has finished.
 */
using System;
using System.Collections;
using Autodesk.AutoCAD.Runtime;
using Autodesk.AutoCAD.Geometry;

namespace Autodesk.Gis.Map.MapBook
{
  [Wrapper("AcDbDictionaryIterator")]
  internal partial class MapBookDictionaryIterator : RXObject,IDictionaryEnumerator
  {
    /// <summary>
    /// Reinterprets the wrapper's stored handle as the native iterator type; the KeepAlive call
    /// comes after the pointer is read, so the wrapper can't be collected while the handle is being
    /// taken.
    /// </summary>
    internal unsafe AcDbDictionaryIterator* GetImpObj()
    {
      void* ptr = this.UnmanagedObject.ToPointer();
      GC.KeepAlive((object) this);
      return (AcDbDictionaryIterator*) ptr;
    }

    private bool m_bBeforeFirst = true;

    internal MapBookDictionaryIterator(IntPtr unmanagedPointer, bool autoDelete)
      : base(unmanagedPointer, autoDelete)
    {
    }

    /// <summary>
    /// Always throws InvalidOperationException, so this iterator can't be rewound.
    /// </summary>
    public virtual void Reset()
    {
      throw new InvalidOperationException();
    }

    /// <summary>
    /// Builds a DictionaryEntry from the Key and Value properties, which is the shape
    /// IDictionaryEnumerator requires.
    /// </summary>
    public virtual DictionaryEntry Entry
    {
      get
      {
        DictionaryEntry dictionaryEntry = new DictionaryEntry(this.Key, this.Value);
        GC.KeepAlive((object) this);
        return dictionaryEntry;
      }
    }
  }

  /// <summary>
  /// Wraps a uint tile id; equality, ordering and hashing all compare that one number and nothing
  /// else.
  /// </summary>
  public struct TileId
  {
    private uint m_tileId;

    public TileId(uint id)
    {
      this.m_tileId = id;
    }

    public uint OldId
    {
      get
      { return this.m_tileId; }
    }

    /// <summary>
    /// Returns false for null and for any object that isn't a TileId, including a boxed uint
    /// holding the same number; otherwise it defers to the == operator.
    /// </summary>
    public override bool Equals(object obj)
    {
      if (!(obj is TileId))
        return false;
      return this == (TileId) obj;
    }

    public static bool operator !=(TileId left, TileId right)
    {
      return left.m_tileId != right.m_tileId;
    }

    public static bool operator ==(TileId left, TileId right)
    {
      return left.m_tileId == right.m_tileId;
    }

    /// <summary>
    /// In the default unchecked context the cast keeps the bit pattern, so ids above int.MaxValue
    /// hash to negative values; for example, 4294967295 gives -1.
    /// </summary>
    public override int GetHashCode()
    {
      return (int) this.m_tileId;
    }

    /// <summary>
    /// Formats the number in parentheses, so id 42 gives (42); the provider controls only how the
    /// number itself is formatted, and a null provider falls back to the current culture.
    /// </summary>
    public string ToString(IFormatProvider provider)
    {
      return string.Format(provider, "({0})", new object[1]
      {
        (object) this.m_tileId
      });
    }

    public override string ToString()
    {
      return this.ToString((IFormatProvider) null);
    }

    /// <summary>
    /// Only &lt;= and &gt;= are defined for ordering; there is no &lt; or &gt;, so a strict
    /// comparison has to go through OldId.
    /// </summary>
    public static bool operator <=(TileId left, TileId right)
    {
      return left.m_tileId <= right.m_tileId;
    }

    public static bool operator >=(TileId left, TileId right)
    {
      return left.m_tileId >= right.m_tileId;
    }
  }

  /// <summary>
  /// Walks a TileIdCollection by index, starting at -1. It takes no snapshot, so Count is read
  /// again on each MoveNext, and items removed during enumeration shorten the walk.
  /// </summary>
  public class TileIdEnumerator : IEnumerator
  {
    private TileIdCollection m_col;
    private int m_i;

    internal TileIdEnumerator(TileIdCollection col)
    {
      this.m_col = col;
      this.m_i = -1;
    }

    object IEnumerator.Current
    {
      get
      { return (object) this.Current; }
    }

    /// <summary>
    /// Throws InvalidOperationException both before the first MoveNext, while the index is -1, and
    /// once the index reaches Count; for example, with 2 items only indices 0 and 1 return a value.
    /// </summary>
    public TileId Current
    {
      get
      {
        if (this.m_i >= 0)
        {
          int index = this.m_i;
          if (index < this.m_col.Count)
          {
            TileId tileId 
              = this.m_col[index];
            GC.KeepAlive((object) this);
            return tileId;
          }
        }
        throw new InvalidOperationException();
      }
    }

    /// <summary>
    /// Increments even past the end, so once it has returned false, Current keeps throwing until
    /// Reset sets the index back to -1.
    /// </summary>
    public virtual bool MoveNext()
    {
      ++this.m_i;
      bool flag = this.m_i < this.m_col.Count;
      GC.KeepAlive((object) this);
      return flag;
    }

    public virtual void Reset()
    {
      this.m_i = -1;
    }
  }

  public sealed partial class TileIdCollection : DisposableWrapper, IList
  {
    internal TileIdCollection(IntPtr unmanagedPointer, bool autoDelete)
      : base(unmanagedPointer, autoDelete)
    {
    }

    internal unsafe NativeTileIdCollection* GetImpObj()
    {
      void* ptr = this.UnmanagedObject.ToPointer();
      GC.KeepAlive((object) this);
      return (NativeTileIdCollection*) ptr;
    }

    void ICollection.CopyTo(Array array, int size)
    {
    }

    /// <summary>
    /// Returns null and reports the collection as unsynchronized, so any locking is up to the
    /// caller.
    /// </summary>
    object ICollection.SyncRoot
    {
      get { return (object) null; }
    }

    bool ICollection.IsSynchronized
    {
      get { return false; }
    }

    bool IList.IsFixedSize
    {
      get { return false; }
    }

    bool IList.IsReadOnly
    {
      get { return false; }
    }

    /// <summary>
    /// Reads go through the typed indexer and box the resulting TileId; writes through this
    /// interface always throw NotSupportedException.
    /// </summary>
    object IList.this[int i]
    {
      get { return (object) this[i]; }
      set { throw new NotSupportedException(); }
    }

    public unsafe void RemoveAt(int index)
    {
      Module1.TileIdCollectionRemoveAt(this.GetImpObj(), index);
      GC.KeepAlive((object) this);
    }

    public unsafe void Clear()
    {
      // Empties the collection by setting its native length to 0 in one call, instead of removing
      // items one at a time.
      Module1.TileIdCollectionSetLength(this.GetImpObj(), 0);
      GC.KeepAlive((object) this);
    }

    public IEnumerator GetEnumeratorEnum()
    {
      return this.GetEnumerator();
    }

    IEnumerator IEnumerable.GetEnumerator()
    {
      return this.GetEnumeratorEnum();
    }

    /// <summary>
    /// Each call returns a fresh enumerator positioned before the first item, so separate loops
    /// over the same collection don't share a position.
    /// </summary>
    public TileIdEnumerator GetEnumerator()
    {
      return new TileIdEnumerator(this);
    }
  
}
}
