/*
 * Wraps a native clean session held as a double handle: the constructor allocates it with
 * tpm_cleanalloc, and disposal frees it with tpm_cleanfree. The public methods pass the handle to
 * the matching Module1 call and send most status codes through Interop.CheckTopologyError.
 * Completed, GroupType and GroupSubType return the native values unchecked.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Autodesk.Gis.Map.Topology
{
  public class TopologyClean : IDisposable
  {
    /// <summary>
    /// Native handle; 0.0 means none is allocated, or it has already been freed.
    /// </summary>
    private double m_dID;
    /// <summary>
    /// Used as a flag: 0.0 until disposal, 1.0 after.
    /// </summary>
    private double m_disposed;

    // Dispose all unmanaged objects
    private void DisposeInternal([MarshalAs(UnmanagedType.U1)] bool disposing)
    {
      // Returns at once if already disposed, so the handle is freed at most once. A false argument
      // only marks the object disposed and leaves the handle unfreed.
      if (this.m_disposed != 0.0)
        return;
      if (disposing)
      {
        double dID = this.m_dID;
        if (0.0 != dID)
        {
          Interop.CheckTopologyError(Module1.tpm_cleanfree(dID));
          // After the free the handle is reset to 0.0, so the zero test skips freeing it again.
          this.m_dID = 0.0;
        }
      }
      this.m_disposed = 1.0;
    }

    public TopologyClean()
    {
      this.m_dID = 0.0;
      this.m_dID = Module1.tpm_cleanalloc();
      this.m_disposed = 0.0;
    }

    private void OnDispose()
    {
      if (this.m_disposed != 0.0)
        return;
      this.DisposeInternal(true);
    }

    private void OnFinalize()
    {
      this.DisposeInternal(false);
    }

    public void Start()
    {
      Interop.CheckTopologyError(Module1.tpm_cleanstart(this.m_dID));
    }

    public void GroupNext()
    {
      Interop.CheckTopologyError(Module1.tpm_cleangroupnext(this.m_dID));
    }

    public bool Completed
    {
      [return: MarshalAs(UnmanagedType.U1)]
      get
      {
        // True only when the native call returns exactly 1; any other value reads as not
        // completed.
        return Module1.tpm_cleancomplete(this.m_dID) == 1;
      }
    }

    public int GroupType
    {
      get
      {
        return Module1.tpm_cleangrouptype(this.m_dID);
      }
    }

    public int GroupSubType
    {
      get
      {
        return Module1.tpm_cleangroupsubtype(this.m_dID);
      }
    }

    public void GroupDraw()
    {
      Interop.CheckTopologyError(Module1.tpm_cleangroupdraw(this.m_dID));
    }

    public void GroupMark()
    {
      Interop.CheckTopologyError(Module1.tpm_cleangroupmark(this.m_dID));
    }

    public void GroupFix()
    {
      Interop.CheckTopologyError(Module1.tpm_cleangroupfix(this.m_dID));
    }

    public void ErrorCur(int index)
    {
      Interop.CheckTopologyError(Module1.tpm_cleanerrorcur(this.m_dID, index));
    }

    public void ErrorDraw()
    {
      Interop.CheckTopologyError(Module1.tpm_cleanerrordraw(this.m_dID));
    }

    public void ErrorMark()
    {
      Interop.CheckTopologyError(Module1.tpm_cleanerrormark(this.m_dID));
    }

    public void ErrorFix()
    {
      Interop.CheckTopologyError(Module1.tpm_cleanerrorfix(this.m_dID));
    }

    public void End()
    {
      Interop.CheckTopologyError(Module1.tpm_cleanend(this.m_dID));
    }

    public void Cancel()
    {
      Interop.CheckTopologyError(Module1.tpm_cleancancel(this.m_dID));
    }

    /// <summary>
    /// True routes to OnDispose, which frees the handle. False routes to OnFinalize, which only
    /// marks the object disposed.
    /// </summary>
    protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
    {
      if (disposing)
        this.OnDispose();
      else
        this.OnFinalize();
    }

    public void Dispose()
    {
      this.Dispose(true);
      GC.SuppressFinalize((object) this);
    }
  }
}
