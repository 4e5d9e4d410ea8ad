using System;
using System.Collections;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.ImportExport
{
  [Wrapper("AcMapIEFormatIterator")]
  public sealed partial class FormatCollection : DisposableWrapper, ICollection
  {
    // Keep a count of the items in the collection
    private int m_nCount;

    internal unsafe AcMapIEFormatIterator* GetImpObj() 
    {
      IntPtr ptr = UnmanagedObject;
      void* ptr2 = ptr.ToPointer();
      GC.KeepAlive(this);
      return (AcMapIEFormatIterator*)ptr2;
    }

    /// <summary>
    /// The constructor walks the native iterator once to count its items, because ICollection needs
    /// a count and the iterator gives none; it then rewinds so callers start at the first format.
    /// </summary>
    internal FormatCollection(IntPtr unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)] bool autoDelete) : base(unmanagedObjPtr, autoDelete)
    {
      bool flag;
      flag = false;

      try
      {
        // For ICollection we need a count...
        m_nCount = 0;
        Rewind();
        if (!Done)
        {
          do
          {
            ++m_nCount;
            Step();
          }
          while(!Done);
        }
        Rewind();
        flag = true;
      }
      finally
      {
        // If counting throws, the base is disposed here, so a half-built wrapper never keeps the
        // native pointer.
        if (!(flag))
        {
          base.Dispose(true);
        }
      }
    }

    /// <summary>
    /// Left empty, so disposing this wrapper never frees the native iterator; the session creates
    /// these with autoDelete false.
    /// </summary>
    protected sealed override void DeleteUnmanagedObject() 
    {
    }

    // The following members are part of the ICollection interface

    // property Count: Int32 , getter only
    Int32 ICollection.Count 
    {
      // The count is taken once in the constructor; formats added to or removed from the native
      // iterator later are not reflected.
      get 
      {
        return m_nCount;
      }
    }

    // property IsSynchronized: Boolean , getter only
    bool ICollection.IsSynchronized 
    {
      [return: MarshalAs(UnmanagedType.U1)]
      get 
      {
        return false;
      }
    }

    // property SyncRoot: Object , getter only
    Object ICollection.SyncRoot 
    {
      get 
      {
        // Returns null although ICollection callers commonly lock on SyncRoot; this collection
        // gives no object for that.
        return null;
      }
    }

    // function CopyTo
    private void CopyTo(Format[] array, Int32 index) 
    {
      throw new NotSupportedException();
    }

    // function ICollection.CopyTo
    // Not used
    void ICollection.CopyTo(System.Array array, Int32 size) 
    {
      throw new NotSupportedException();
    }

    // Indexer (lookup by name)
    public Format this[string i] 
    {
      get 
      {
        // A null name is rejected before it reaches the native lookup.
        if (null == i) 
        {
          throw new ArgumentNullException();
        }
        GC.KeepAlive(this);
        return Find(i);
      }
    }

    // We return an instance of one of our nested classes
    public IEnumerator GetEnumerator()
    {
      // Each enumerator moves the one shared native cursor, so two enumerations running at once,
      // or a count taken during one, disturb each other.
      return new FormatEnumerator(this);
    }

    // Implements IEnumerator for FormatCollection
    private sealed class FormatEnumerator : IEnumerator
    {
      // We need separate state variables because we can't ever get back to
      // the "first item" after we've advanced beyond it.
      private bool m_bBeforeFirst;
      /// <summary>
      /// Set once Done has been seen, so later MoveNext calls return false without stepping the
      /// native iterator past its end.
      /// </summary>
      private bool m_bOutOfRange;
      private FormatCollection m_pHost;

      internal FormatEnumerator(FormatCollection host)
      {
        m_pHost = host;
        Reset();
      }

      public Object Current
      {
        // Reads whatever item the shared native cursor is on now, not a value captured at
        // MoveNext.
        get 
        {
          Format result = null;
          m_pHost.Get(ref result);
          GC.KeepAlive(this);
          return result;
        }
      }

      [return: MarshalAs(UnmanagedType.U1)]
      public bool MoveNext()
      {
        // The first MoveNext must not Step, because Reset already left the cursor on the first
        // item; stepping would skip it.
        if (m_bBeforeFirst) 
        {
          m_bBeforeFirst = false;
          // An empty collection ends here: Done is already true after the rewind.
          if (m_pHost.Done)
          {
            m_bOutOfRange = true;
            return false;
          }
          return true;
        }

        if (m_bOutOfRange) 
        {
          return false;
        }

        m_pHost.Step();
        if (!m_pHost.Done) 
        {
          GC.KeepAlive(this);
          return true;
        }
        m_bOutOfRange = true;
        return false;
      }

      public void Reset()
      {
        m_bBeforeFirst = true;
        m_bOutOfRange = false;
        // Rewinding the host affects every enumerator and indexer lookup on the same collection.
        m_pHost.Rewind();
        GC.KeepAlive(this);
      }

    }
  }
}
