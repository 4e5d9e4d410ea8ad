/*
 * Lets foreach walk the projects of a native project iterator and wraps each one as a
 * ProjectModel. Each GetEnumerator call returns a fresh Enumerator, whose MoveNext steps the
 * native iterator and whose Current reads from it.
 */
using System;
using System.Runtime.CompilerServices;
using System.Collections;
using Autodesk.AutoCAD.Runtime;

#pragma warning disable CS1591

namespace Autodesk.Gis.Map.Project
{
  public sealed partial class ProjectCollection : IEnumerable
  {
    public IEnumerator GetEnumerator()
    {
      return (new Enumerator());
    }

    // IEnumerator implementation for ProjectCollection
    private partial class Enumerator : IEnumerator, IDisposable
    {
      private unsafe AcMapProjectIterator* m_pIterator;
      private bool m_bBeforeFirst;

      [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
      private unsafe bool Done()
      {
        bool ret = m_pIterator->done();
        GC.KeepAlive(this);
        return ret;
      }

      public unsafe object Current
      {
        get
        {
          // Current is valid only after a MoveNext that returned true; before the first MoveNext,
          // or once the iterator is done, it throws InvalidOperationException.
          if (!m_bBeforeFirst && !Done())
          {
            IntPtr impObj = new IntPtr(m_pIterator->dereference());
            // Every read of Current gives the one wrapper ManagedMapApi keeps for the native project.
            ProjectModel ret = ProjectModel.Create(impObj);
            GC.KeepAlive(this);
            return ret;
          }
          else
          {
            throw new System.InvalidOperationException();
          }
        }
      }

      [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
      public virtual unsafe bool MoveNext()
      {
        // The first call only clears the flag and tests the iterator's starting position, and
        // later calls step first. With two projects the calls return true, true, then false.
        if (m_bBeforeFirst)
          m_bBeforeFirst = false;
        else
          m_pIterator->step();
        bool ret = (!Done());
        GC.KeepAlive(this);
        return ret;
      }

      /// <summary>
      /// Only the disposing path calls FinalizeUnmanagedObject; a false argument does nothing.
      /// </summary>
      protected virtual void Dispose([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing)
      {
        if (disposing)
        {
          FinalizeUnmanagedObject();
        }
      }

      public void Dispose()
      {
        Dispose(true);
        GC.SuppressFinalize(this);
        GC.KeepAlive(this);
      }
    }
  }
}
