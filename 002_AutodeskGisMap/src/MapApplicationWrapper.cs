/*
 * Exposes the Map session as a managed singleton. It hands out lazily created wrappers for the
 * importer, the exporter, the import and export format lists and the system options, and it raises
 * session-level events. The static Application property wraps the native session on first use, and
 * again after the wrapper has been disposed. Each event keeps its own delegate chain, registers
 * with the options or session reactor when its first handler is added, and releases it when the
 * last handler is removed. Native code reaches the handlers through the internal Fire methods. The
 * constructor attaches an UnloadApp handler that disposes the singleton, so the next read of
 * Application builds a fresh one.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;
using Autodesk.Gis.Map.Project;

namespace Autodesk.Gis.Map
{
  /// <summary>
  /// Event data holding the project the event refers to. The three project event-args classes below
  /// follow the same pattern, each with one read-only ProjectModel.
  /// </summary>
  public class ProjectCreatedEventArgs : EventArgs
  {
    private ProjectModel m_project;

    public ProjectCreatedEventArgs(ProjectModel project)
    {
         m_project = project;
    }

    public ProjectModel Project
    {
         get 
         {
        return m_project;
         }
    }
  }

  public class ProjectOpenedEventArgs : EventArgs
  {
    private ProjectModel m_project;

    public ProjectOpenedEventArgs(ProjectModel project)
    {
         m_project = project;
    }

    public ProjectModel Project
    {
         get 
         {
        return m_project;
         }
    }
  }

  public class ProjectBeginCloseEventArgs : EventArgs
  {
    private ProjectModel m_project;

    public ProjectBeginCloseEventArgs(ProjectModel project)
    {
      m_project = project;
    }

    public ProjectModel Project
    {
      get 
      {
        return m_project;
      }
    }
  }

  public class ProjectEndCloseEventArgs : EventArgs
  {
    private ProjectModel m_project;

    public ProjectEndCloseEventArgs(ProjectModel project)
    {
      m_project = project;
    }

    public ProjectModel Project
    {
      get 
      {
        return m_project;
      }
    }
  }

  /// <summary>
  /// Thin wrapper around the native host services object. DeleteUnmanagedObject is empty, so
  /// disposing this wrapper does not delete the native object.
  /// </summary>
  [Wrapper("AcMapHostApplicationServices")]
  public sealed class MapHostApplicationServices : DisposableWrapper
  {
    internal unsafe AcMapHostApplicationServices * GetImpObj()
    {
      IntPtr ptr = UnmanagedObject;
      void * ptr2 = ptr.ToPointer();
      GC.KeepAlive(this);
      return (AcMapHostApplicationServices*)ptr2;
    }

    internal MapHostApplicationServices(IntPtr pUnmgdObj, [MarshalAs(UnmanagedType.I1)] bool bAutoDelete) : base(pUnmgdObj, bAutoDelete)
    {
    }

    protected sealed override void DeleteUnmanagedObject() 
    {
    }
  }

  [Wrapper("AcMapSession")]
  public sealed partial class MapApplication : RXObject
  {
    /// <summary>
    /// Cached instance returned by Application; it is replaced whenever it is null or disposed.
    /// </summary>
    private static MapApplication m_pApplication = null;

    // Keep project collection
    private ProjectCollection m_pProjects;

    // Private internal members for holding onto the member objects.
    private SystemOptions m_pSystemOptions;
    private Autodesk.Gis.Map.ImportExport.Exporter m_pExporter;
    private Autodesk.Gis.Map.ImportExport.Importer m_pImporter;
    private Autodesk.Gis.Map.ImportExport.FormatCollection m_pImportFormatIterator;
    private Autodesk.Gis.Map.ImportExport.FormatCollection m_pExportFormatIterator;

    // The managed reactors below respond to the native events.
    private StringOptionModifiedEventHandler m_StringOptionModified;

    private IntOptionModifiedEventHandler m_IntOptionModified;

    private EventHandler m_UnloadApp;

    private ProjectCreatedEventHandler m_ProjectCreated;

    private ProjectOpenedEventHandler m_ProjectOpened;

    private ProjectBeginCloseEventHandler m_ProjectBeginClose;

    private ProjectEndCloseEventHandler m_ProjectEndClose;

    /// <summary>
    /// Native reactor pointers; the constructor sets both to null.
    /// </summary>
    private unsafe CSessionOptionsReactorImpl* m_SessionOptionsReactor;
    private unsafe CSessionReactorImpl* m_SessionReactor;

    // Hook up the goodbye handler
    private EventHandler m_goodByeEventHandler;

    /// <summary>
    /// The flag becomes true only after every field is initialised and the UnloadApp handler is
    /// attached. If any step throws, the finally block disposes the base wrapper before the
    /// exception propagates.
    /// </summary>
    internal unsafe MapApplication(IntPtr pUnmgdObj, [MarshalAs(UnmanagedType.I1)] bool bAutoDelete) : base(pUnmgdObj, bAutoDelete)
    {
      bool flag;
      flag = false;
      try
      {
        m_pProjects = new ProjectCollection();
        m_pSystemOptions = null;
        m_pExporter = null;
        m_pImporter = null;
        m_pImportFormatIterator = null;
        m_pExportFormatIterator = null;
        m_SessionOptionsReactor = null;
        m_SessionReactor = null;

        // Hook up the goodbye handler
        EventHandler handler = new EventHandler(goodBye);
        // The delegate is stored in a field so the same instance can be named again later. Adding
        // it to UnloadApp is that event's first subscription, so it registers the session reactor
        // during construction.
        m_goodByeEventHandler = handler;
        UnloadApp += handler;

        flag = true;
      }
      finally
      {
        if (!(flag))
        {
          base.Dispose(true);
        }
      }
    }
    internal unsafe AcMapSession * GetImpObj()
    {
      IntPtr ptr = UnmanagedObject;
      void * ptr2 = ptr.ToPointer();
      GC.KeepAlive(this);
      return (AcMapSession*)ptr2;
    }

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

    static protected internal unsafe MapApplication Application
    {
      get 
      {
        // A disposed singleton, for example after goodBye ran on UnloadApp, is replaced by a new
        // wrapper around the current native session pointer, created with autoDelete false. The
        // new instance's constructor attaches its own goodBye handler again.
        if (null == m_pApplication || m_pApplication.IsDisposed) 
        {
          IntPtr pUnmgdObj = new IntPtr(AcMapGetSession());
          m_pApplication = new MapApplication(pUnmgdObj, false);
        }
        return m_pApplication;
      }
    }

    // Books are per-database, so we implement this method here.
    public Autodesk.Gis.Map.MapBook.BookManager GetBookManager(Database database)
    {
      // Delegates to the static BookManager lookup for the given database; this instance is only
      // kept alive across the call.
      Autodesk.Gis.Map.MapBook.BookManager result = Autodesk.Gis.Map.MapBook.BookManager.GetBookManager(database);
      GC.KeepAlive(this);
      return result;
    }

    // Data Sources are not per-database, so they are only per-session.
    public DataSources DataSources
    {
      get 
      {
        // Nothing is cached here: every read calls DataSources.Create. Importer and Exporter, by
        // contrast, are stored on first read.
        DataSources result = Autodesk.Gis.Map.DataSources.Create();
        GC.KeepAlive(this);
        return result;
      }
    }

    // property Importer: const Importer* , getter only
    public unsafe Autodesk.Gis.Map.ImportExport.Importer Importer 
    {
      get 
      {
        // The first read asks native code for the importer pointer and wraps it through
        // NewImporter. Later reads return the same wrapper, so handlers attached to its events
        // stay attached.
        if (null == m_pImporter) 
        {
          IntPtr pUnmgdObj = new IntPtr(AcMapImporter());
          m_pImporter = NewImporter(pUnmgdObj);
        }
        GC.KeepAlive(this);
        return m_pImporter;
      }
    }

    // property Exporter: const Exporter* , getter only
    public unsafe Autodesk.Gis.Map.ImportExport.Exporter Exporter 
    {
      get 
      {
        if (null == m_pExporter) 
        {
          IntPtr pUnmgdObj = new IntPtr(AcMapExporter());
          m_pExporter = NewExporter(pUnmgdObj);
        }
        GC.KeepAlive(this);
        return m_pExporter;
      }
    }

    // property ImportFormats: const FormatCollection* , getter only
    public unsafe Autodesk.Gis.Map.ImportExport.FormatCollection ImportFormats 
    {
      get 
      {
        // The FormatCollection constructor walks the native iterator once to count its items, so
        // that walk happens only on the first read. The collection is wrapped with autoDelete
        // false.
        if (null == m_pImportFormatIterator) 
        {
          IntPtr pUnmgdObj = new IntPtr(AcMapImportFormatIterator());
          m_pImportFormatIterator = new Autodesk.Gis.Map.ImportExport.FormatCollection(pUnmgdObj, false);
        }
        GC.KeepAlive(this);
        return m_pImportFormatIterator;
      }
    }

    // property ExportFormats: const FormatCollection* , getter only
    public unsafe Autodesk.Gis.Map.ImportExport.FormatCollection ExportFormats 
    {
      get 
      {
        if (null == m_pExportFormatIterator) 
        {
          // Same lazy pattern as ImportFormats, over the export format iterator.
          IntPtr pUnmgdObj = new IntPtr(AcMapExportFormatIterator());
          m_pExportFormatIterator = new Autodesk.Gis.Map.ImportExport.FormatCollection(pUnmgdObj, false);
        }
        GC.KeepAlive(this);
        return m_pExportFormatIterator;
      }
    }

    // property Options: const SystemOptions* , getter only
    public SystemOptions Options
    {
      get 
      {
        // Created once, passing this session, and reused on every later read.
        if (null == m_pSystemOptions) 
        {
          m_pSystemOptions = new SystemOptions(this);
        }
        return m_pSystemOptions;
      }
    }

    // Projects
    public ProjectCollection Projects
    {
      get 
      {
        // Assigned in the constructor, so any constructed instance returns a non-null collection
        // here.
        return m_pProjects;
      }
    }

    // Find out the user name for the current AutoCAD Map 3D session
    public string GetCurrentUser() 
    {
      return GetCurrentUser(true);
    }

    public event StringOptionModifiedEventHandler StringOptionModified
    {
      add 
      {
        // StringOptionModified and IntOptionModified register with the session options reactor;
        // the other events use the session reactor. Each event passes its own value to AddRef and
        // the same value to Release.
        if (null == m_StringOptionModified) 
        {
          SessionOptionsReactorAddRef(1);
        }
        m_StringOptionModified = (StringOptionModifiedEventHandler)Delegate.Combine (
            m_StringOptionModified, value);
        GC.KeepAlive(this);
      }
      remove 
      {
        m_StringOptionModified =
          (StringOptionModifiedEventHandler)Delegate.Remove (
            m_StringOptionModified, value);
        if (null == m_StringOptionModified) 
        {
          SessionOptionsReactorRelease(1);
        }
      }
    }

    public event IntOptionModifiedEventHandler IntOptionModified
    {
      add 
      {
        if (null == m_IntOptionModified) 
        {
          SessionOptionsReactorAddRef(2);
        }
        m_IntOptionModified = (IntOptionModifiedEventHandler)Delegate.Combine (
            m_IntOptionModified, value);
        GC.KeepAlive(this);
      }
      remove 
      {
        m_IntOptionModified =
          (IntOptionModifiedEventHandler)Delegate.Remove (
            m_IntOptionModified, value);
        if (null == m_IntOptionModified) 
        {
          SessionOptionsReactorRelease(2);
        }
      }
    }

    public event EventHandler UnloadApp
    {
      add 
      {
        // UnloadApp receives the goodBye handler in the constructor, so this registration happens
        // during construction and later handlers only extend the chain.
        if (null == m_UnloadApp) 
        {
          SessionReactorAddRef(4);
        }
        m_UnloadApp = (EventHandler)Delegate.Combine (
            m_UnloadApp, value);
        GC.KeepAlive(this);
      }
      remove 
      {
        m_UnloadApp =
          (EventHandler)Delegate.Remove (
            m_UnloadApp, value);
        // Removing handlers added from outside does not release the reactor while goodBye is still
        // in the chain.
        if (null == m_UnloadApp) 
        {
          SessionReactorRelease(4);
        }
      }
    }

    public event ProjectCreatedEventHandler ProjectCreated
    {
      add 
      {
        if (null == m_ProjectCreated) 
        {
          SessionReactorAddRef(8);
        }
        m_ProjectCreated = (ProjectCreatedEventHandler)Delegate.Combine (
            m_ProjectCreated, value);
        GC.KeepAlive(this);
      }
      remove 
      {
        m_ProjectCreated =
          (ProjectCreatedEventHandler)Delegate.Remove (
            m_ProjectCreated, value);
        if (null == m_ProjectCreated) 
        {
          SessionReactorRelease(8);
        }
      }
    }

    public event ProjectOpenedEventHandler ProjectOpened
    {
      add 
      {
        if (null == m_ProjectOpened) 
        {
          SessionReactorAddRef(16);
        }
        m_ProjectOpened = (ProjectOpenedEventHandler)Delegate.Combine (
            m_ProjectOpened, value);
        GC.KeepAlive(this);
      }
      remove 
      {
        m_ProjectOpened =
          (ProjectOpenedEventHandler)Delegate.Remove (
            m_ProjectOpened, value);
        if (null == m_ProjectOpened) 
        {
          SessionReactorRelease(16);
        }
      }
    }

    public event ProjectBeginCloseEventHandler ProjectBeginClose
    {
      add 
      {
        if (null == m_ProjectBeginClose) 
        {
          SessionReactorAddRef(32);
        }
        m_ProjectBeginClose = (ProjectBeginCloseEventHandler)Delegate.Combine (
            m_ProjectBeginClose, value);
        GC.KeepAlive(this);
      }
      remove 
      {
        m_ProjectBeginClose =
          (ProjectBeginCloseEventHandler)Delegate.Remove (
            m_ProjectBeginClose, value);
        if (null == m_ProjectBeginClose) 
        {
          SessionReactorRelease(32);
        }
      }
    }

    public event ProjectEndCloseEventHandler ProjectEndClose
    {
      add 
      {
        if (null == m_ProjectEndClose) 
        {
          SessionReactorAddRef(64);
        }
        m_ProjectEndClose = (ProjectEndCloseEventHandler)Delegate.Combine (
            m_ProjectEndClose, value);
        GC.KeepAlive(this);
      }
      remove 
      {
        m_ProjectEndClose =
          (ProjectEndCloseEventHandler)Delegate.Remove (
            m_ProjectEndClose, value);
        if (null == m_ProjectEndClose) 
        {
          SessionReactorRelease(64);
        }
      }
    }

    // For internal use.
    internal void FireStringOptionModified(StringOptionModifiedEventArgs e)
    {
      // The Fire methods run on native notifications. With no handlers they return without doing
      // anything; otherwise they invoke the whole chain with this MapApplication as sender.
      if (null != m_StringOptionModified) 
      {
        m_StringOptionModified(this, e);
      }
    }

    // For internal use.
    internal void FireIntOptionModified(IntOptionModifiedEventArgs e)
    {
      if (null != m_IntOptionModified) 
      {
        m_IntOptionModified(this, e);
      }
    }

    // For internal use.
    internal void FireUnloadApp(EventArgs e)
    {
      if (null != m_UnloadApp) 
      {
        m_UnloadApp(this, e);
      }
    }

    // For internal use.
    internal void FireProjectCreated(ProjectCreatedEventArgs e)
    {
      if (null != m_ProjectCreated) 
      {
        m_ProjectCreated(this, e);
      }
    }

    // For internal use.
    internal void FireProjectOpened(ProjectOpenedEventArgs e)
    {
      if (null != m_ProjectOpened) 
      {
        m_ProjectOpened(this, e);
      }
    }

    // For internal use.
    internal void FireProjectBeginClose(ProjectBeginCloseEventArgs e)
    {
      if (null != m_ProjectBeginClose) 
      {
        m_ProjectBeginClose(this, e);
      }
    }

    // For internal use.
    internal void FireProjectEndClose(ProjectEndCloseEventArgs e)
    {
      if (null != m_ProjectEndClose) 
      {
        m_ProjectEndClose(this, e);
      }
    }

    /// <summary>
    /// Runs when UnloadApp fires and disposes this session wrapper. Application's IsDisposed check
    /// then creates a new wrapper on the next read.
    /// </summary>
    private void goodBye(Object sender, EventArgs e) 
    {
      if (null != this)
      {
        ((IDisposable)this).Dispose();
      }
      GC.KeepAlive(this);
    }

    /// <summary>
    /// Same structure as Importer.Dispose: local cleanup runs first, and the base Dispose sits in
    /// finally so it runs even if the local step throws.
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

  /// <summary>
  /// Static entry point. The private constructor keeps code outside this class from deriving from
  /// it or creating it, which leaves only the Application accessor.
  /// </summary>
  public abstract class HostMapApplicationServices
  {
    private protected abstract void NoImp();

    private HostMapApplicationServices()
    {
    }
    
    static public MapApplication Application
    {
      get 
      {
        // Returns the cached session singleton, creating it first if it is missing or disposed.
        return MapApplication.Application;
      }
    }
  }

}
