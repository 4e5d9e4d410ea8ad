/*
 * Defines the event data passed to import handlers and the Importer wrapper that raises those
 * events. Each of the three events keeps a managed delegate chain. When the first handler is
 * added, the event registers with a native reactor through ImporterReactorAddRef, using its own
 * value. When the last handler is removed, the event releases that same value. Native
 * notifications therefore reach managed code only while someone listens, through the internal Fire
 * methods. DeleteUnmanagedObject is empty, so this wrapper does not delete the native importer.
 */
using System;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.ImportExport
{
  public class RecordReadyForImportEventArgs : EventArgs
  {
    private Entity m_pEntity;

    /// <summary>
    /// Starts true, so the import goes on for this record unless a handler sets it to false.
    /// </summary>
    private bool m_continueImport = true;

    public RecordReadyForImportEventArgs(Entity entity)
    {
      m_pEntity = entity;
    }

    public Entity Entity
    {
      get 
      {
        return m_pEntity;
      }
    }

    public bool ContinueImport
    {
      [return: MarshalAs(UnmanagedType.I1)]
      get 
      {
        return m_continueImport;
      }
      [param: MarshalAs(UnmanagedType.I1)]
      set 
      {
        m_continueImport = value;
      }
    }
  }

  public class RecordImportedEventArgs : EventArgs
  {
    // property ObjectId: ObjectId , getter only
    private ObjectId m_oId;

    public RecordImportedEventArgs(ObjectId objId)
    {
      m_oId = objId;
    }

    public ObjectId ObjectId
    {
      get 
      {
        return m_oId;
      }
    }
  }

  /// <summary>
  /// Carries the error message for a record that failed to import; the text is stored as given,
  /// including null.
  /// </summary>
  public class ImportRecordErrorEventArgs : EventArgs
  {
    private string m_psError;

    public ImportRecordErrorEventArgs(string errorMessage)
    {
      m_psError = errorMessage;
    }

    public string Error
    {
      get 
      {
        return m_psError;
      }
    }
  }

  [Wrapper("AcMapIEImporter")]
  public sealed partial class Importer : DisposableWrapper, System.Collections.IEnumerable
  {
    private RecordReadyForImportEventHandler m_RecordReadyForImport;

    private RecordImportedEventHandler m_RecordImported;

    private ImportRecordErrorEventHandler m_ImportRecordError;

    /// <summary>
    /// Pointer to the native reactor; the constructor sets it to null.
    /// </summary>
    private unsafe CImporterReactorImpl * m_ImporterReactor;
    internal unsafe AcMapIEImporter * GetImpObj()
    {
      IntPtr ptr = UnmanagedObject;
      void * ptr2 = ptr.ToPointer();
      GC.KeepAlive(this);
      return (AcMapIEImporter*)ptr2;
    }

    internal unsafe Importer(IntPtr unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)] bool autoDelete) : base(unmanagedObjPtr, autoDelete)
    {
        m_ImporterReactor = null;
    }

    /// <summary>
    /// Reached from Dispose(true); the IsDisposed check keeps DisposeInternal(true) from running
    /// again on a wrapper that is already disposed.
    /// </summary>
    private void Finalise() 
    {
        if (! IsDisposed) 
        {
            DisposeInternal(true);
        }
    }

    private void FinaliseBase() 
    {
        DisposeInternal(false);
    }

    protected sealed override void DeleteUnmanagedObject()
    {
    }

    public ImportResults Import()
    {
      return Import(false);
    }

    public event RecordReadyForImportEventHandler RecordReadyForImport
    {
      add 
      {
        // Only the step from no handlers to one registers with the reactor; adding a second
        // handler just extends the chain.
        if (null == m_RecordReadyForImport) 
        {
          ImporterReactorAddRef(1);
        }
        m_RecordReadyForImport = 
          (RecordReadyForImportEventHandler)Delegate.Combine (
            m_RecordReadyForImport, value);
        GC.KeepAlive(this);
      }
      remove 
      {
        m_RecordReadyForImport =
          (RecordReadyForImportEventHandler)Delegate.Remove (
            m_RecordReadyForImport, value);
        // Delegate.Remove returns null once the last handler is gone, and that is when this
        // event's reactor reference is released.
        if (null == m_RecordReadyForImport) 
        {
          ImporterReactorRelease(1);
        }
      }
    }

    public event RecordImportedEventHandler RecordImported
    {
      add 
      {
        if (null == m_RecordImported) 
        {
          ImporterReactorAddRef(2);
        }
        m_RecordImported = (RecordImportedEventHandler)Delegate.Combine (
            m_RecordImported, value);
        GC.KeepAlive(this);
      }
      remove 
      {
        m_RecordImported =
          (RecordImportedEventHandler)Delegate.Remove (
            m_RecordImported, value);
        if (null == m_RecordImported) 
        {
          ImporterReactorRelease(2);
        }
      }
    }

    public event ImportRecordErrorEventHandler ImportRecordError
    {
      add 
      {
        if (null == m_ImportRecordError) 
        {
          ImporterReactorAddRef(4);
        }
        m_ImportRecordError = 
          (ImportRecordErrorEventHandler)Delegate.Combine (
            m_ImportRecordError, value);
        GC.KeepAlive(this);
      }
      remove 
      {
        m_ImportRecordError =
          (ImportRecordErrorEventHandler)Delegate.Remove (
            m_ImportRecordError, value);
        if (null == m_ImportRecordError) 
        {
          ImporterReactorRelease(4);
        }
      }
    }

    // For internal use.
    internal void FireRecordReadyForImport(RecordReadyForImportEventArgs e)
    {
      // With no handlers this does nothing; otherwise every handler in the chain runs in order,
      // with this Importer as sender.
      if (null != m_RecordReadyForImport) 
      {
        m_RecordReadyForImport(this, e);
      }
    }

    // For internal use.
    internal void FireRecordImported(RecordImportedEventArgs e)
    {
      if (null != m_RecordImported) 
      {
        m_RecordImported(this, e);
      }
    }

    // For internal use.
    internal void FireImportRecordError(ImportRecordErrorEventArgs e)
    {
      if (null != m_ImportRecordError) 
      {
        m_ImportRecordError(this, e);
      }
    }

    /// <summary>
    /// Both branches run the local cleanup first and call the base Dispose inside finally, so the
    /// base wrapper is disposed even if the local step throws. The disposing flag chooses Finalise
    /// for an explicit Dispose or FinaliseBase for the finalizer path.
    /// </summary>
    protected sealed override void Dispose([MarshalAs(UnmanagedType.I1)] bool disposing)
    {
        if (disposing) 
        {
            try 
            {
                Finalise();
            }
            finally 
            {
                base.Dispose(true);
            }
        }
        else 
        {
            try 
            {
                FinaliseBase();
            }
            finally 
            {
                base.Dispose(false);
            }
        }
    }
  }
}
