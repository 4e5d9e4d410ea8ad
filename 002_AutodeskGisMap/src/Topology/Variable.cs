using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.Topology
{
  /// <summary>
  /// Owns one native variable handle used to build and read a clean action list.
  /// </summary>
  public class Variable : IDisposable
  {
    private double m_dID;
    private bool m_disposed;

    // Dispose all unmanaged objects
    private void DisposeInternal([MarshalAs(UnmanagedType.U1)] bool disposing)
    {
      if (this.m_disposed)
        return;
      if (disposing)
      {
        double dID = this.m_dID;
        // Zero means no handle is held, so freeing is skipped.
        if (0.0 != dID)
        {
          Interop.CheckTopologyError(Module1.tpm_varfree(dID));
          this.m_dID = 0.0;
        }
      }
      // Marked disposed even from the finalizer path, which never frees the native handle.
      this.m_disposed = true;
    }

    /// <summary>
    /// Exposes the raw handle so other wrappers can pass this variable to native calls; it reads
    /// 0.0 after disposal.
    /// </summary>
    internal double ID
    {
      get
      {
        return this.m_dID;
      }
    }

    public Variable()
    {
      this.m_dID = Module1.tpm_varalloc();
      this.m_disposed = false;
    }

    private void OnDispose()
    {
      if (this.m_disposed)
        return;
      this.DisposeInternal(true);
    }

    private void OnFinalize()
    {
      this.DisposeInternal(false);
    }

    /// <summary>
    /// Liste les variables et le type de valeur de la variable.
    /// </summary>
    public unsafe ResultBuffer List()
    {
      // The returned ResultBuffer takes ownership of the native list, so the caller must dispose
      // it.
      ResultBuffer obj = (ResultBuffer) DisposableWrapper.Create(typeof (ResultBuffer), (IntPtr) Module1.tpm_varlist(this.m_dID), true);
      GC.KeepAlive((object) this);
      return obj;
    }

    /// <summary>
    /// Ajout d'une action dans le script
    /// </summary>
    /// <param name="index">Index de l'action dans la liste.</param>
    /// <param name="action">Code action KLC_CLEAN_ACTIONS_xxx.</param>
    /// <param name="actionVariable">Variable req.</param>
    public void InsertActionToList(int index, int action, Variable actionVariable)
    {
      // actionVariable must not be null; its handle is read before any native call is made.
      double did = actionVariable.ID;
      double dID = this.m_dID;
      Interop.CheckTopologyError(Module1.tpm_cleanactionlistins(dID, index, action, did));
    }

    /// <summary>
    /// Suppression d'une action dans le script
    /// </summary>
    /// <param name="index">Index de l'action dans la liste.</param>
    public void DeleteActionFromList(int index)
    {
      Interop.CheckTopologyError(Module1.tpm_cleanactionlistdel(this.m_dID, index));
    }

    /// <summary>
    /// Returns the Action type of the Clean Action Command.
    /// </summary>
    /// <param name="index">Index de l'action dans la liste.</param>
    /// <param name="actionVariable">Valeur de retour des paramètres de l'action (variable).</param>
    /// <returns>Code action KLC_CLEAN_ACTIONS_xxx</returns>
    public int GetActionTypeAt(int index, Variable actionVariable)
    {
      double did = actionVariable.ID;
      double dID = this.m_dID;
      // The return value is the action code itself and is not passed through error checking, so a
      // failure comes back as a plain int.
      return Module1.tpm_cleanactionlistgetat(dID, index, did);
    }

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
