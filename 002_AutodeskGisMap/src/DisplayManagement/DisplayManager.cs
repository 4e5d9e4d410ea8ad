/*
 * Wraps the native map display manager for managed callers and sends its notifications out as .NET
 * events. DisplayManager reads status and project data through static native calls, and passes its
 * wrapper's UnmanagedObject pointer to the ones that need it. Each of its events keeps its own
 * delegate field; the first subscriber triggers a reactor add-ref call with that event's flag, and
 * removing the last one triggers the matching release. The internal Fire methods then raise those
 * events with the small immutable argument classes declared first. The remaining classes are thin
 * wrappers that turn their UnmanagedObject handle into a typed native pointer, and some of them
 * can create a new native object.
 */
namespace Autodesk.Gis.Map.DisplayManagement
{
  using global::System;
  using global::System.CodeDom.Compiler;
  using global::System.Collections;
  using global::System.ComponentModel;
  using global::System.Diagnostics;
  using global::System.Diagnostics.CodeAnalysis;
  using global::System.Runtime;
  using global::System.Runtime.CompilerServices;
  using global::System.Runtime.InteropServices;
  using global::System.Security;
  using global::Autodesk.AutoCAD.Runtime;

  /// <summary>
  /// <para>The MapGoodByeEventArgs class.</para>
  /// </summary>
  public class MapGoodByeEventArgs : global::System.EventArgs
  {
  /// <summary>
  /// Set once by the constructor and never reassigned, so handlers see the map the notification was
  /// built with.
  /// </summary>
  private global::Autodesk.Gis.Map.DisplayManagement.Map m_pMap;
  /// <summary>
  /// The map is stored as given; a null argument is kept and later returned by Map.
  /// </summary>
  public MapGoodByeEventArgs(global::Autodesk.Gis.Map.DisplayManagement.Map map)
  {
    this.m_pMap = map;
  }
  /// <summary>
  /// Read-only access to the map passed to the constructor.
  /// </summary>
  public global::Autodesk.Gis.Map.DisplayManagement.Map Map
  {
    get
    {
      return m_pMap;
    }
  }
  }

  /// <summary>
  /// <para>The MapSetCurrentFailsEventArgs class.</para>
  /// </summary>
  public class MapSetCurrentFailsEventArgs : global::System.EventArgs
  {
  /// <summary>
  /// Holds the map whose set-current attempt failed; it is only written in the constructor.
  /// </summary>
  private global::Autodesk.Gis.Map.DisplayManagement.Map m_pMap;
  /// <summary>
  /// Stores the map unchanged; this argument type reaches subscribers through
  /// FireMapSetCurrentFails.
  /// </summary>
  public MapSetCurrentFailsEventArgs(global::Autodesk.Gis.Map.DisplayManagement.Map map)
  {
    this.m_pMap = map;
  }
  public global::Autodesk.Gis.Map.DisplayManagement.Map Map
  {
    get
    {
      return m_pMap;
    }
  }
  }

  /// <summary>
  /// <para>The MapSetCurrentEndEventArgs class.</para>
  /// </summary>
  public class MapSetCurrentEndEventArgs : global::System.EventArgs
  {
  /// <summary>
  /// Holds the map whose set-current process finished; it is only written in the constructor.
  /// </summary>
  private global::Autodesk.Gis.Map.DisplayManagement.Map m_pMap;
  /// <summary>
  /// Stores the map as given; DisplayManager.FireMapSetCurrentEnd passes an instance of this class
  /// to subscribers.
  /// </summary>
  public MapSetCurrentEndEventArgs(global::Autodesk.Gis.Map.DisplayManagement.Map map)
  {
    this.m_pMap = map;
  }
  public global::Autodesk.Gis.Map.DisplayManagement.Map Map
  {
    get
    {
      return m_pMap;
    }
  }
  }

  /// <summary>
  /// <para>The MapAppendedEventArgs class.</para>
  /// </summary>
  public class MapAppendedEventArgs : global::System.EventArgs
  {
  /// <summary>
  /// Holds the map that was appended; it is only written in the constructor.
  /// </summary>
  private global::Autodesk.Gis.Map.DisplayManagement.Map m_pMap;
  /// <summary>
  /// Stores the map as given; subscribers receive it through FireMapAppended.
  /// </summary>
  public MapAppendedEventArgs(global::Autodesk.Gis.Map.DisplayManagement.Map map)
  {
    this.m_pMap = map;
  }
  public global::Autodesk.Gis.Map.DisplayManagement.Map Map
  {
    get
    {
      return m_pMap;
    }
  }
  }

  /// <summary>
  /// <para>The MapUnappendedEventArgs class.</para>
  /// </summary>
  public unsafe class MapUnappendedEventArgs : global::System.EventArgs
  {
  /// <summary>
  /// Holds the map that was removed from the project; it is only written in the constructor.
  /// </summary>
  private global::Autodesk.Gis.Map.DisplayManagement.Map m_pMap;
  /// <summary>
  /// Stores the erased flag exactly as the caller passed it, so a handler can tell the two kinds of
  /// removal apart.
  /// </summary>
  private bool m_bErased;
  /// <summary>
  /// The MarshalAs U1 attribute marshals the bool as a single byte when the value crosses to or
  /// from native code.
  /// </summary>
  public MapUnappendedEventArgs(global::Autodesk.Gis.Map.DisplayManagement.Map map, [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool erased)
  {
    this.m_pMap = map;
    this.m_bErased = erased;
  }
  /// <summary>
  /// Returns the erased flag given at construction; the getter's return value is also marshalled as
  /// one byte.
  /// </summary>
  public bool Erased
  {
    [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    get
    {
      return m_bErased;
    }
  }
  public global::Autodesk.Gis.Map.DisplayManagement.Map Map
  {
    get
    {
      return m_pMap;
    }
  }
  }

  /// <summary>
  /// <para>The MapSetCurrentBeginEventArgs class.</para>
  /// </summary>
  public class MapSetCurrentBeginEventArgs : global::System.EventArgs
  {
  /// <summary>
  /// Holds the map whose set-current process is starting; it is only written in the constructor.
  /// </summary>
  private global::Autodesk.Gis.Map.DisplayManagement.Map m_pMap;
  /// <summary>
  /// Stores the map as given; it is raised through FireMapSetCurrentBegin before the matching End
  /// or Fails notification.
  /// </summary>
  public MapSetCurrentBeginEventArgs(global::Autodesk.Gis.Map.DisplayManagement.Map map)
  {
    this.m_pMap = map;
  }
  public global::Autodesk.Gis.Map.DisplayManagement.Map Map
  {
    get
    {
      return m_pMap;
    }
  }
  }

  /// <summary>
  /// <para>The CategoryAppendedEventArgs class.</para>
  /// </summary>
  public class CategoryAppendedEventArgs : global::System.EventArgs
  {
  /// <summary>
  /// The library and category fields are both set once in the constructor and then only read.
  /// </summary>
  private global::Autodesk.Gis.Map.DisplayManagement.StyleLibrary m_pStyleLibrary;
  private global::Autodesk.Gis.Map.DisplayManagement.StyleCategory m_pStyleCategory;
  /// <summary>
  /// Takes the library first and the category second; the derived unappended class passes both on
  /// through base(library, category).
  /// </summary>
  public CategoryAppendedEventArgs(global::Autodesk.Gis.Map.DisplayManagement.StyleLibrary library, global::Autodesk.Gis.Map.DisplayManagement.StyleCategory category)
  {
    this.m_pStyleLibrary = library;
    this.m_pStyleCategory = category;
  }
  /// <summary>
  /// Returns the category given at construction.
  /// </summary>
  public global::Autodesk.Gis.Map.DisplayManagement.StyleCategory Category
  {
    get
    {
      return m_pStyleCategory;
    }
  }
  /// <summary>
  /// Returns the library given at construction.
  /// </summary>
  public global::Autodesk.Gis.Map.DisplayManagement.StyleLibrary Library
  {
    get
    {
      return m_pStyleLibrary;
    }
  }
  }

  /// <summary>
  /// <para>The CategoryUnappendedEventArgs class.</para>
  /// </summary>
  public unsafe class CategoryUnappendedEventArgs : Autodesk.Gis.Map.DisplayManagement.CategoryAppendedEventArgs
  {
  /// <summary>
  /// Only extra state over the base class; Library and Category come from
  /// CategoryAppendedEventArgs.
  /// </summary>
  private bool m_bErased;
  /// <summary>
  /// Forwards library and category to the base constructor and then records the erased flag, so one
  /// instance carries all three values.
  /// </summary>
  public CategoryUnappendedEventArgs(global::Autodesk.Gis.Map.DisplayManagement.StyleLibrary library, global::Autodesk.Gis.Map.DisplayManagement.StyleCategory category, [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool erased) : 
      base(library, category)
  {
    this.m_bErased = erased;
  }
  /// <summary>
  /// Returns the erased flag given at construction, marshalled as one byte.
  /// </summary>
  public bool Erased
  {
    [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    get
    {
      return m_bErased;
    }
  }
  }

  /// <summary>
  /// <para>The CategoryModifiedEventArgs class.</para>
  /// </summary>
  public class CategoryModifiedEventArgs : global::System.EventArgs
  {
  /// <summary>
  /// Holds the category that changed; it is only written in the constructor.
  /// </summary>
  private global::Autodesk.Gis.Map.DisplayManagement.StyleCategory m_pStyleCategory;
  public CategoryModifiedEventArgs(global::Autodesk.Gis.Map.DisplayManagement.StyleCategory category)
  {
    this.m_pStyleCategory = category;
  }
  public global::Autodesk.Gis.Map.DisplayManagement.StyleCategory Category
  {
    get
    {
      return m_pStyleCategory;
    }
  }
  }

  /// <summary>
  /// <para>The StyleAppendedToCategoryEventArgs class.</para>
  /// </summary>
  public class StyleAppendedToCategoryEventArgs : global::System.EventArgs
  {
  /// <summary>
  /// The style and category are both set once in the constructor and then only read.
  /// </summary>
  private global::Autodesk.Gis.Map.DisplayManagement.Style m_pStyle;
  private global::Autodesk.Gis.Map.DisplayManagement.StyleCategory m_pStyleCategory;
  /// <summary>
  /// The category comes first and the style second, in the reverse order of the fields; callers
  /// must keep this argument order.
  /// </summary>
  public StyleAppendedToCategoryEventArgs(global::Autodesk.Gis.Map.DisplayManagement.StyleCategory category, global::Autodesk.Gis.Map.DisplayManagement.Style style)
  {
    this.m_pStyle = style;
    this.m_pStyleCategory = category;
  }
  public global::Autodesk.Gis.Map.DisplayManagement.StyleCategory Category
  {
    get
    {
      return m_pStyleCategory;
    }
  }
  public global::Autodesk.Gis.Map.DisplayManagement.Style Style
  {
    get
    {
      return m_pStyle;
    }
  }
  }

  /// <summary>
  /// <para>The StyleUnappendedEventArgs class.</para>
  /// </summary>
  public unsafe class StyleUnappendedEventArgs : global::System.EventArgs
  {
  /// <summary>
  /// The erased flag and the style are both fixed at construction.
  /// </summary>
  private bool m_bErased;
  private global::Autodesk.Gis.Map.DisplayManagement.Style m_pStyle;
  /// <summary>
  /// The style is passed in as item and exposed through the Style property together with the erased
  /// flag.
  /// </summary>
  public StyleUnappendedEventArgs(global::Autodesk.Gis.Map.DisplayManagement.Style item, [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool erased)
  {
    this.m_pStyle = item;
    this.m_bErased = erased;
  }
  public bool Erased
  {
    [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    get
    {
      return m_bErased;
    }
  }
  public global::Autodesk.Gis.Map.DisplayManagement.Style Style
  {
    get
    {
      return m_pStyle;
    }
  }
  }

  /// <summary>
  /// <para>The DisplayManager class.</para>
  /// </summary>
  public sealed unsafe partial class DisplayManager : IDisposable
  {
  /// <summary>
  /// Holds a double; DisposeManaged runs managed disposal only while this value equals zero.
  /// </summary>
  private double m_disposed;
  /// <summary>
  /// Each event has its own backing delegate field; a null field means no handler is attached to
  /// that event.
  /// </summary>
  private Autodesk.Gis.Map.DisplayManagement.MapAppendedEventHandler m_MapAppended;
  private Autodesk.Gis.Map.DisplayManagement.MapUnappendedEventHandler m_MapUnappended;
  private Autodesk.Gis.Map.DisplayManagement.MapSetCurrentBeginEventHandler m_MapSetCurrentBegin;
  private Autodesk.Gis.Map.DisplayManagement.MapSetCurrentEndEventHandler m_MapSetCurrentEnd;
  private Autodesk.Gis.Map.DisplayManagement.MapSetCurrentFailsEventHandler m_MapSetCurrentFails;
  private Autodesk.Gis.Map.DisplayManagement.MapGoodByeEventHandler m_MapGoodBye;
  private Autodesk.Gis.Map.DisplayManagement.CategoryAppendedEventHandler m_CategoryAppended;
  private Autodesk.Gis.Map.DisplayManagement.CategoryUnappendedEventHandler m_CategoryUnappended;
  private Autodesk.Gis.Map.DisplayManagement.CategoryModifiedEventHandler m_CategoryModified;
  private Autodesk.Gis.Map.DisplayManagement.StyleAppendedToCategoryEventHandler m_StyleAppendedToCategory;
  private Autodesk.Gis.Map.DisplayManagement.StyleUnappendedEventHandler m_StyleUnappended;
  private Autodesk.Gis.Map.DisplayManagement.StyleModifiedEventHandler m_StyleModified;
  /// <summary>
  /// The scale event uses the separate scale reactor helpers, while the other twelve events use the
  /// project reactor helpers.
  /// </summary>
  private Autodesk.Gis.Map.DisplayManagement.ScaleChangedEventHandler m_ScaleChanged;
  /// <summary>
  /// Both native reactor pointers start as null in the private constructor.
  /// </summary>
  private ConcreteProjectReactor* m_pReactor;
  private ScaleChangeReactor* m_pScaleChangeReactor;
  /// <summary>
  /// The project the manager was created for, stored by the constructor.
  /// </summary>
  private global::Autodesk.Gis.Map.Project.ProjectModel m_pProject;
  /// <summary>
  /// Managed code gets a manager only through this factory because the constructor is private; each
  /// call returns a new wrapper for the project.
  /// </summary>
  public static global::Autodesk.Gis.Map.DisplayManagement.DisplayManager Create(global::Autodesk.Gis.Map.Project.ProjectModel project)
  {
    return new Autodesk.Gis.Map.DisplayManagement.DisplayManager(project);
  }
  public global::Autodesk.Gis.Map.DisplayManagement.Status CurrentStatus
  {
    get
    {
      // The status comes from a static native call, so it does not depend on which manager
      // instance reads it.
      uint retval = AcMapDisplayManager.getStatus();
      global::System.GC.KeepAlive(this);
      // The unsigned native value is converted to int first and then cast to the Status enum, so
      // values with no named enum member pass through unchanged.
      return (global::Autodesk.Gis.Map.DisplayManagement.Status)(int)(retval);
    }
  }
  [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.U1)]
  public bool HasDMData(global::Autodesk.Gis.Map.Project.ProjectModel project)
  {
    bool retval;
    // The project must be non-null, because its UnmanagedObject property is read right away; the
    // handle is then cast to the native project pointer type.
    IntPtr tmp0_project = project.UnmanagedObject;
    retval = AcMapDisplayManager.hasDMData((AcMapProject*)((void*)tmp0_project));
    // Keeps this wrapper reachable until the native call has returned.
    global::System.GC.KeepAlive(this);
    // The native result is returned unchanged; the return attribute marshals it as one byte.
    return retval;
  }
  public void OnBeginWritingToDataStore(global::Autodesk.AutoCAD.DatabaseServices.Database database)
  {
    // The database wrapper's native handle is passed directly; the database must be non-null.
    IntPtr tmp0_database = database.UnmanagedObject;
    // Paired with OnEndWritingToDataStore, which forwards the same database handle to the matching
    // end call.
    AcMapDisplayManager.onBeginWritingToDataStore((AcDbDatabase*)((void*)tmp0_database));
    global::System.GC.KeepAlive(this);
  }
  public void OnEndWritingToDataStore(global::Autodesk.AutoCAD.DatabaseServices.Database database)
  {
    IntPtr tmp0_database = database.UnmanagedObject;
    // Closes the write phase that OnBeginWritingToDataStore opened for the same database.
    AcMapDisplayManager.onEndWritingToDataStore((AcDbDatabase*)((void*)tmp0_database));
    global::System.GC.KeepAlive(this);
  }
  /// <summary>
  /// <para>Event called when a Map or Layer File is appended to the project.</para>
  /// </summary>
  public event Autodesk.Gis.Map.DisplayManagement.MapAppendedEventHandler MapAppended
  {
    add
    {
      // The add-ref call runs only when the list is still empty, that is for the first subscriber,
      // so later subscribers do not repeat it.
      if (m_MapAppended == null)
      {
        DisplayManagerReactorAddRef(1);
      }
      // Delegate.Combine appends the new handler; subscribing the same handler twice puts it in
      // the list twice, so it is called twice per notification.
      m_MapAppended = (Autodesk.Gis.Map.DisplayManagement.MapAppendedEventHandler)global::System.Delegate.Combine(m_MapAppended, value);
      global::System.GC.KeepAlive(this);
    }
    remove
    {
      // Delegate.Remove drops the last occurrence of the handler; it returns null once the list is
      // empty.
      global::System.Delegate tmp0_value = global::System.Delegate.Remove(m_MapAppended, value);
      m_MapAppended = (Autodesk.Gis.Map.DisplayManagement.MapAppendedEventHandler)tmp0_value;
      // The release call runs only when removal leaves no handlers, matching the single add-ref
      // made for the first subscriber.
      if (tmp0_value == null)
      {
        DisplayManagerReactorRelease(1);
      }
    }
  }
  /// <summary>
  /// <para>Event called when a Map or Layer File is unappended from the project.</para>
  /// </summary>
  public event Autodesk.Gis.Map.DisplayManagement.MapUnappendedEventHandler MapUnappended
  {
    add
    {
      if (m_MapUnappended == null)
      {
        // Same pattern as MapAppended, using flag 2 for the first subscriber and the release below
        // for the last.
        DisplayManagerReactorAddRef(2);
      }
      m_MapUnappended = (Autodesk.Gis.Map.DisplayManagement.MapUnappendedEventHandler)global::System.Delegate.Combine(m_MapUnappended, value);
      global::System.GC.KeepAlive(this);
    }
    remove
    {
      global::System.Delegate tmp0_value = global::System.Delegate.Remove(m_MapUnappended, value);
      m_MapUnappended = (Autodesk.Gis.Map.DisplayManagement.MapUnappendedEventHandler)tmp0_value;
      if (tmp0_value == null)
      {
        DisplayManagerReactorRelease(2);
      }
    }
  }
  /// <summary>
  /// <para>Event called when the Map set current process begins.</para>
  /// </summary>
  public event Autodesk.Gis.Map.DisplayManagement.MapSetCurrentBeginEventHandler MapSetCurrentBegin
  {
    add
    {
      if (m_MapSetCurrentBegin == null)
      {
        // Flag 4; this event is raised at the start of a set-current, before the End or Fails
        // event.
        DisplayManagerReactorAddRef(4);
      }
      m_MapSetCurrentBegin = (Autodesk.Gis.Map.DisplayManagement.MapSetCurrentBeginEventHandler)global::System.Delegate.Combine(m_MapSetCurrentBegin, value);
      global::System.GC.KeepAlive(this);
    }
    remove
    {
      global::System.Delegate tmp0_value = global::System.Delegate.Remove(m_MapSetCurrentBegin, value);
      m_MapSetCurrentBegin = (Autodesk.Gis.Map.DisplayManagement.MapSetCurrentBeginEventHandler)tmp0_value;
      if (tmp0_value == null)
      {
        DisplayManagerReactorRelease(4);
      }
    }
  }
  /// <summary>
  /// <para>Event called when the Map set current process has succeeded.</para>
  /// </summary>
  public event Autodesk.Gis.Map.DisplayManagement.MapSetCurrentEndEventHandler MapSetCurrentEnd
  {
    add
    {
      if (m_MapSetCurrentEnd == null)
      {
        // Flag 8; raised when a set-current completes successfully.
        DisplayManagerReactorAddRef(8);
      }
      m_MapSetCurrentEnd = (Autodesk.Gis.Map.DisplayManagement.MapSetCurrentEndEventHandler)global::System.Delegate.Combine(m_MapSetCurrentEnd, value);
      global::System.GC.KeepAlive(this);
    }
    remove
    {
      global::System.Delegate tmp0_value = global::System.Delegate.Remove(m_MapSetCurrentEnd, value);
      m_MapSetCurrentEnd = (Autodesk.Gis.Map.DisplayManagement.MapSetCurrentEndEventHandler)tmp0_value;
      if (tmp0_value == null)
      {
        DisplayManagerReactorRelease(8);
      }
    }
  }
  /// <summary>
  /// <para>Event called when the Map set current process has failed.</para>
  /// </summary>
  public event Autodesk.Gis.Map.DisplayManagement.MapSetCurrentFailsEventHandler MapSetCurrentFails
  {
    add
    {
      if (m_MapSetCurrentFails == null)
      {
        // Flag 16; raised instead of the End event when a set-current does not succeed.
        DisplayManagerReactorAddRef(16);
      }
      m_MapSetCurrentFails = (Autodesk.Gis.Map.DisplayManagement.MapSetCurrentFailsEventHandler)global::System.Delegate.Combine(m_MapSetCurrentFails, value);
      global::System.GC.KeepAlive(this);
    }
    remove
    {
      global::System.Delegate tmp0_value = global::System.Delegate.Remove(m_MapSetCurrentFails, value);
      m_MapSetCurrentFails = (Autodesk.Gis.Map.DisplayManagement.MapSetCurrentFailsEventHandler)tmp0_value;
      if (tmp0_value == null)
      {
        DisplayManagerReactorRelease(16);
      }
    }
  }
  /// <summary>
  /// <para>Event called when a Map or Layer File is not attached to the DisplayManager anymore.</para>
  /// </summary>
  public event Autodesk.Gis.Map.DisplayManagement.MapGoodByeEventHandler MapGoodBye
  {
    add
    {
      if (m_MapGoodBye == null)
      {
        // Flag 32, the last of the map-related events.
        DisplayManagerReactorAddRef(32);
      }
      m_MapGoodBye = (Autodesk.Gis.Map.DisplayManagement.MapGoodByeEventHandler)global::System.Delegate.Combine(m_MapGoodBye, value);
      global::System.GC.KeepAlive(this);
    }
    remove
    {
      global::System.Delegate tmp0_value = global::System.Delegate.Remove(m_MapGoodBye, value);
      m_MapGoodBye = (Autodesk.Gis.Map.DisplayManagement.MapGoodByeEventHandler)tmp0_value;
      if (tmp0_value == null)
      {
        DisplayManagerReactorRelease(32);
      }
    }
  }
  /// <summary>
  /// <para>Event called when a style category is appended to a style library.</para>
  /// </summary>
  public event Autodesk.Gis.Map.DisplayManagement.CategoryAppendedEventHandler CategoryAppended
  {
    add
    {
      if (m_CategoryAppended == null)
      {
        // Flag 64; the category events pass 64, 128 and 256.
        DisplayManagerReactorAddRef(64);
      }
      m_CategoryAppended = (Autodesk.Gis.Map.DisplayManagement.CategoryAppendedEventHandler)global::System.Delegate.Combine(m_CategoryAppended, value);
      global::System.GC.KeepAlive(this);
    }
    remove
    {
      global::System.Delegate tmp0_value = global::System.Delegate.Remove(m_CategoryAppended, value);
      m_CategoryAppended = (Autodesk.Gis.Map.DisplayManagement.CategoryAppendedEventHandler)tmp0_value;
      if (tmp0_value == null)
      {
        DisplayManagerReactorRelease(64);
      }
    }
  }
  /// <summary>
  /// <para>Event called when a style category is unappended from a style library.</para>
  /// </summary>
  public event Autodesk.Gis.Map.DisplayManagement.CategoryUnappendedEventHandler CategoryUnappended
  {
    add
    {
      if (m_CategoryUnappended == null)
      {
        DisplayManagerReactorAddRef(128);
      }
      m_CategoryUnappended = (Autodesk.Gis.Map.DisplayManagement.CategoryUnappendedEventHandler)global::System.Delegate.Combine(m_CategoryUnappended, value);
      global::System.GC.KeepAlive(this);
    }
    remove
    {
      global::System.Delegate tmp0_value = global::System.Delegate.Remove(m_CategoryUnappended, value);
      m_CategoryUnappended = (Autodesk.Gis.Map.DisplayManagement.CategoryUnappendedEventHandler)tmp0_value;
      if (tmp0_value == null)
      {
        DisplayManagerReactorRelease(128);
      }
    }
  }
  /// <summary>
  /// <para>Event called when a style category is modified.</para>
  /// </summary>
  public event Autodesk.Gis.Map.DisplayManagement.CategoryModifiedEventHandler CategoryModified
  {
    add
    {
      if (m_CategoryModified == null)
      {
        DisplayManagerReactorAddRef(256);
      }
      m_CategoryModified = (Autodesk.Gis.Map.DisplayManagement.CategoryModifiedEventHandler)global::System.Delegate.Combine(m_CategoryModified, value);
      global::System.GC.KeepAlive(this);
    }
    remove
    {
      global::System.Delegate tmp0_value = global::System.Delegate.Remove(m_CategoryModified, value);
      m_CategoryModified = (Autodesk.Gis.Map.DisplayManagement.CategoryModifiedEventHandler)tmp0_value;
      if (tmp0_value == null)
      {
        DisplayManagerReactorRelease(256);
      }
    }
  }
  /// <summary>
  /// <para>Event called when a style is appended to a style category.</para>
  /// </summary>
  public event Autodesk.Gis.Map.DisplayManagement.StyleAppendedToCategoryEventHandler StyleAppendedToCategory
  {
    add
    {
      if (m_StyleAppendedToCategory == null)
      {
        // Flag 512; the style events pass 512, 1024 and 2048, each a distinct power of two.
        DisplayManagerReactorAddRef(512);
      }
      m_StyleAppendedToCategory = (Autodesk.Gis.Map.DisplayManagement.StyleAppendedToCategoryEventHandler)global::System.Delegate.Combine(m_StyleAppendedToCategory, value);
      global::System.GC.KeepAlive(this);
    }
    remove
    {
      global::System.Delegate tmp0_value = global::System.Delegate.Remove(m_StyleAppendedToCategory, value);
      m_StyleAppendedToCategory = (Autodesk.Gis.Map.DisplayManagement.StyleAppendedToCategoryEventHandler)tmp0_value;
      if (tmp0_value == null)
      {
        DisplayManagerReactorRelease(512);
      }
    }
  }
  /// <summary>
  /// <para>Event called when a style is unappended from a style category.</para>
  /// </summary>
  public event Autodesk.Gis.Map.DisplayManagement.StyleUnappendedEventHandler StyleUnappended
  {
    add
    {
      if (m_StyleUnappended == null)
      {
        DisplayManagerReactorAddRef(1024);
      }
      m_StyleUnappended = (Autodesk.Gis.Map.DisplayManagement.StyleUnappendedEventHandler)global::System.Delegate.Combine(m_StyleUnappended, value);
      global::System.GC.KeepAlive(this);
    }
    remove
    {
      global::System.Delegate tmp0_value = global::System.Delegate.Remove(m_StyleUnappended, value);
      m_StyleUnappended = (Autodesk.Gis.Map.DisplayManagement.StyleUnappendedEventHandler)tmp0_value;
      if (tmp0_value == null)
      {
        DisplayManagerReactorRelease(1024);
      }
    }
  }
  /// <summary>
  /// <para>Event called when a style is modified.</para>
  /// </summary>
  public event Autodesk.Gis.Map.DisplayManagement.StyleModifiedEventHandler StyleModified
  {
    add
    {
      if (m_StyleModified == null)
      {
        DisplayManagerReactorAddRef(2048);
      }
      m_StyleModified = (Autodesk.Gis.Map.DisplayManagement.StyleModifiedEventHandler)global::System.Delegate.Combine(m_StyleModified, value);
      global::System.GC.KeepAlive(this);
    }
    remove
    {
      global::System.Delegate tmp0_value = global::System.Delegate.Remove(m_StyleModified, value);
      m_StyleModified = (Autodesk.Gis.Map.DisplayManagement.StyleModifiedEventHandler)tmp0_value;
      if (tmp0_value == null)
      {
        DisplayManagerReactorRelease(2048);
      }
    }
  }
  /// <summary>
  /// <para>Event called when the working scale has changed.</para>
  /// </summary>
  public event Autodesk.Gis.Map.DisplayManagement.ScaleChangedEventHandler ScaleChanged
  {
    add
    {
      if (m_ScaleChanged == null)
      {
        // Unlike the other events, this one calls the scale reactor helpers, with flag 4096.
        DisplayManagerScaleReactorAddRef(4096);
      }
      m_ScaleChanged = (Autodesk.Gis.Map.DisplayManagement.ScaleChangedEventHandler)global::System.Delegate.Combine(m_ScaleChanged, value);
      global::System.GC.KeepAlive(this);
    }
    remove
    {
      global::System.Delegate tmp0_value = global::System.Delegate.Remove(m_ScaleChanged, value);
      m_ScaleChanged = (Autodesk.Gis.Map.DisplayManagement.ScaleChangedEventHandler)tmp0_value;
      if (tmp0_value == null)
      {
        // Paired with the scale add-ref above; it is called once removal leaves no handlers.
        DisplayManagerScaleReactorRelease(4096);
      }
    }
  }
  /// <summary>
  /// Called internally when a notification arrives; the event is raised with this manager as
  /// sender, and the call does nothing when no handler is attached.
  /// </summary>
  internal void FireMapAppended(global::Autodesk.Gis.Map.DisplayManagement.MapAppendedEventArgs e)
  {
    if (m_MapAppended != null)
      m_MapAppended(this, e);
  }
  internal void FireMapUnappended(global::Autodesk.Gis.Map.DisplayManagement.MapUnappendedEventArgs e)
  {
    if (m_MapUnappended != null)
      m_MapUnappended(this, e);
  }
  /// <summary>
  /// Raises the begin notification of a set-current; either FireMapSetCurrentEnd or
  /// FireMapSetCurrentFails follows it.
  /// </summary>
  internal void FireMapSetCurrentBegin(global::Autodesk.Gis.Map.DisplayManagement.MapSetCurrentBeginEventArgs e)
  {
    if (m_MapSetCurrentBegin != null)
      m_MapSetCurrentBegin(this, e);
  }
  internal void FireMapSetCurrentEnd(global::Autodesk.Gis.Map.DisplayManagement.MapSetCurrentEndEventArgs e)
  {
    if (m_MapSetCurrentEnd != null)
      m_MapSetCurrentEnd(this, e);
  }
  internal void FireMapSetCurrentFails(global::Autodesk.Gis.Map.DisplayManagement.MapSetCurrentFailsEventArgs e)
  {
    if (m_MapSetCurrentFails != null)
      m_MapSetCurrentFails(this, e);
  }
  internal void FireMapGoodBye(global::Autodesk.Gis.Map.DisplayManagement.MapGoodByeEventArgs e)
  {
    if (m_MapGoodBye != null)
      m_MapGoodBye(this, e);
  }
  internal void FireCategoryAppended(global::Autodesk.Gis.Map.DisplayManagement.CategoryAppendedEventArgs e)
  {
    if (m_CategoryAppended != null)
      m_CategoryAppended(this, e);
  }
  /// <summary>
  /// Its argument type derives from CategoryAppendedEventArgs, so handlers also see the library and
  /// category.
  /// </summary>
  internal void FireCategoryUnappended(global::Autodesk.Gis.Map.DisplayManagement.CategoryUnappendedEventArgs e)
  {
    if (m_CategoryUnappended != null)
      m_CategoryUnappended(this, e);
  }
  internal void FireCategoryModified(global::Autodesk.Gis.Map.DisplayManagement.CategoryModifiedEventArgs e)
  {
    if (m_CategoryModified != null)
      m_CategoryModified(this, e);
  }
  internal void FireStyleAppendedToCategory(global::Autodesk.Gis.Map.DisplayManagement.StyleAppendedToCategoryEventArgs e)
  {
    if (m_StyleAppendedToCategory != null)
      m_StyleAppendedToCategory(this, e);
  }
  internal void FireStyleUnappended(global::Autodesk.Gis.Map.DisplayManagement.StyleUnappendedEventArgs e)
  {
    if (m_StyleUnappended != null)
      m_StyleUnappended(this, e);
  }
  internal void FireStyleModified(global::Autodesk.Gis.Map.DisplayManagement.StyleModifiedEventArgs e)
  {
    if (m_StyleModified != null)
      m_StyleModified(this, e);
  }
  /// <summary>
  /// The only Fire method tied to the scale reactor rather than the project reactor.
  /// </summary>
  internal void FireScaleChanged(global::Autodesk.Gis.Map.DisplayManagement.ScaleChangedEventArgs e)
  {
    if (m_ScaleChanged != null)
      m_ScaleChanged(this, e);
  }
  /// <summary>
  /// Starts with no native reactors; the pointers stay null here and are only touched by the
  /// reactor helpers.
  /// </summary>
  private DisplayManager(global::Autodesk.Gis.Map.Project.ProjectModel project)
  {
    this.m_pReactor = (ConcreteProjectReactor*)null;
    this.m_pScaleChangeReactor = (ScaleChangeReactor*)null;
    this.m_pProject = project;
  }
  /// <summary>
  /// Managed disposal runs only while m_disposed is zero, so it does not reach
  /// DisposeInternal(true) again after the state leaves zero.
  /// </summary>
  private void DisposeManaged()
  {
    if (m_disposed == 0)
      this.DisposeInternal(true);
  }
  /// <summary>
  /// Calls DisposeInternal(false) without checking m_disposed.
  /// </summary>
  private void DisposeUnmanaged()
  {
    this.DisposeInternal(false);
  }
  /// <summary>
  /// Follows the standard dispose pattern: true comes from the public Dispose and selects the
  /// managed path, and false selects the unmanaged-only path.
  /// </summary>
  protected void Dispose([global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing)
  {
    if (disposing)
    {
      this.DisposeManaged();
    }
    else
    {
      this.DisposeUnmanaged();
    }
  }
  public void Dispose()
  {
    // Managed disposal has to come first; SuppressFinalize then tells the runtime not to finalize
    // this object.
    this.Dispose(true);
    global::System.GC.SuppressFinalize(this);
    global::System.GC.KeepAlive(this);
  }
  }

  /// <summary>
  /// <para>The TopologyQueryDataSourceDescriptor class.</para>
  /// </summary>
  [global::Autodesk.AutoCAD.Runtime.WrapperAttribute("AcMapDMTopoQueryDataSourceDescriptor")]
  public class TopologyQueryDataSourceDescriptor : Autodesk.Gis.Map.DisplayManagement.AttachedDwgsQueryDataSourceDescriptor
  {
  /// <summary>
  /// Reinterprets the inherited UnmanagedObject handle as the typed native pointer; KeepAlive stops
  /// the wrapper from being collected before the pointer is read.
  /// </summary>
  internal unsafe AcMapDMTopoQueryDataSourceDescriptor* GetImpObj()
  {
    IntPtr tmp0 = this.UnmanagedObject;
    void* tmp1 = (void*)tmp0;
    GC.KeepAlive(this);
    return (AcMapDMTopoQueryDataSourceDescriptor*)tmp1;
  }
  /// <summary>
  /// Forwards the handle and ownership flag unchanged to the base wrapper; autoDelete is true when
  /// the wrapper owns the native object, as in Create.
  /// </summary>
  protected internal TopologyQueryDataSourceDescriptor(IntPtr unmanagedObjPtr, [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool autoDelete) : 
      base(unmanagedObjPtr, autoDelete)
  {
  }
  }

  /// <summary>
  /// <para>The TopologyQueryElement class.</para>
  /// </summary>
  [global::Autodesk.AutoCAD.Runtime.WrapperAttribute("AcMapDMTopoQueryElement")]
  public class TopologyQueryElement : Autodesk.Gis.Map.DisplayManagement.AttachedDwgsQueryElement
  {
  /// <summary>
  /// Same handle-to-pointer conversion as the other wrappers; TopologyElement below inherits from
  /// this class and adds its own GetImpObj.
  /// </summary>
  internal unsafe AcMapDMTopoQueryElement* GetImpObj()
  {
    IntPtr tmp0 = this.UnmanagedObject;
    void* tmp1 = (void*)tmp0;
    GC.KeepAlive(this);
    return (AcMapDMTopoQueryElement*)tmp1;
  }
  protected internal TopologyQueryElement(IntPtr unmanagedObjPtr, [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool autoDelete) : 
      base(unmanagedObjPtr, autoDelete)
  {
  }
  }

  /// <summary>
  /// <para>The TopologyDataSourceDescriptor class.</para>
  /// </summary>
  [global::Autodesk.AutoCAD.Runtime.WrapperAttribute("AcMapDMTopoElementDataSourceDescriptor")]
  public class TopologyDataSourceDescriptor : Autodesk.Gis.Map.DisplayManagement.DataSourceDescriptor
  {
  internal unsafe AcMapDMTopoElementDataSourceDescriptor* GetImpObj()
  {
    IntPtr tmp0 = this.UnmanagedObject;
    void* tmp1 = (void*)tmp0;
    GC.KeepAlive(this);
    return (AcMapDMTopoElementDataSourceDescriptor*)tmp1;
  }
  /// <summary>
  /// Creates a new native descriptor and wraps it in a wrapper that owns it.
  /// </summary>
  public static unsafe Autodesk.Gis.Map.DisplayManagement.TopologyDataSourceDescriptor Create()
  {
    // Requests a raw block of 72 bytes; the same count is passed to Free below, and the two must
    // match.
    AcMapDMTopoElementDataSourceDescriptor* tmp0 = (AcMapDMTopoElementDataSourceDescriptor*)Allocator.Allocate(72ul);
    // Stays false until construction finishes, so the finally block can tell a completed
    // construction from one that threw.
    bool cleanAlloc=false;
    AcMapDMTopoElementDataSourceDescriptor* tmp2;
    try
    {
      // When the allocator returns null, no constructor runs and the wrapper receives a null
      // pointer.
      if (tmp0 != null)
      {
        // Runs the native constructor on the raw block; if it throws, cleanAlloc is still false.
        tmp2 = AcMapDMTopoElementDataSourceDescriptor.operator_new(tmp0);
        cleanAlloc=true;
      }
      else
      {
        // cleanAlloc is set here too, because there is no block to free.
        tmp2 = (AcMapDMTopoElementDataSourceDescriptor*)null;
        cleanAlloc=true;
      }
    }
    finally
    {
      // Frees the raw block only when construction threw, so a successfully built object is never
      // freed here.
      if (!cleanAlloc)
        Allocator.Free((void*)tmp0, 72ul);
    }
    // Wraps the native pointer; a failed allocation produces a zero handle.
    IntPtr __unmanagedObject = new IntPtr((void*)tmp2);
    // Passing true makes the new wrapper the owner of the native object.
    return new global::Autodesk.Gis.Map.DisplayManagement.TopologyDataSourceDescriptor(__unmanagedObject, true);
  }
  protected internal TopologyDataSourceDescriptor(IntPtr unmanagedObjPtr, [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool autoDelete) : 
      base(unmanagedObjPtr, autoDelete)
  {
  }
  }

  /// <summary>
  /// <para>The TopologyElement class.</para>
  /// </summary>
  [global::Autodesk.AutoCAD.Runtime.WrapperAttribute("AcMapDMTopoElement")]
  public class TopologyElement : Autodesk.Gis.Map.DisplayManagement.TopologyQueryElement
  {
  /// <summary>
  /// The cast targets the element type named in the WrapperAttribute; the base classes' GetImpObj
  /// methods stay in place.
  /// </summary>
  internal unsafe AcMapDMTopoElement* GetImpObj()
  {
    IntPtr tmp0 = this.UnmanagedObject;
    void* tmp1 = (void*)tmp0;
    GC.KeepAlive(this);
    return (AcMapDMTopoElement*)tmp1;
  }
  protected internal TopologyElement(IntPtr unmanagedObjPtr, [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool autoDelete) : 
      base(unmanagedObjPtr, autoDelete)
  {
  }
  }

  /// <summary>
  /// <para>The EntityStyle class.</para>
  /// </summary>
  [global::Autodesk.AutoCAD.Runtime.WrapperAttribute("AcMapDMEntityStyle")]
  public class EntityStyle : Autodesk.Gis.Map.DisplayManagement.Style
  {
  /// <summary>
  /// Every member below sends its work through this pointer, so the wrapper must still hold a
  /// native object when they are called.
  /// </summary>
  internal unsafe AcMapDMEntityStyle* GetImpObj()
  {
    IntPtr tmp0 = this.UnmanagedObject;
    void* tmp1 = (void*)tmp0;
    GC.KeepAlive(this);
    return (AcMapDMEntityStyle*)tmp1;
  }
  protected internal EntityStyle(IntPtr unmanagedPointer, [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool autoDelete) : 
      base(unmanagedPointer, autoDelete)
  {
  }
  /// <summary>
  /// The managed LineWeight value is cast to the native enum and passed to the native setter.
  /// </summary>
  public unsafe global::Autodesk.AutoCAD.DatabaseServices.LineWeight LineWeight
  {
    set
    {
      // The native status is converted to int and given to Interop.Check; KeepAlive runs afterward
      // so the wrapper stays reachable for the whole call.
      Interop.Check(
        (int)AcMapDMEntityStyle.setLineWeight(this.GetImpObj(), ((AcDb.LineWeight)value))
        );
      GC.KeepAlive(this);
    }
  }
  /// <summary>
  /// The double is passed unchanged to the native setter; any range check happens in native code.
  /// </summary>
  public unsafe System.Double LinetypeScale
  {
    set
    {
      Interop.Check(
        (int)AcMapDMEntityStyle.setLinetypeScale(this.GetImpObj(), value)
        );
      GC.KeepAlive(this);
    }
  }
  /// <summary>
  /// The five Clear methods pair with the five Cleared properties below (line weight, linetype,
  /// linetype scale, plot style name and color), and each pair calls its own native clear and
  /// is-cleared functions.
  /// </summary>
  public unsafe void ClearLineWeight()
  {
    Interop.Check(
      (int)AcMapDMEntityStyle.clearLineWeight(this.GetImpObj())
      );
    GC.KeepAlive(this);
  }
  public unsafe void ClearLinetype()
  {
    Interop.Check(
      (int)AcMapDMEntityStyle.clearLinetype(this.GetImpObj())
      );
    GC.KeepAlive(this);
  }
  public unsafe void ClearLinetypeScale()
  {
    Interop.Check(
      (int)AcMapDMEntityStyle.clearLinetypeScale(this.GetImpObj())
      );
    GC.KeepAlive(this);
  }
  public unsafe void ClearPlotstyleName()
  {
    Interop.Check(
      (int)AcMapDMEntityStyle.clearPlotstyleName(this.GetImpObj())
      );
    GC.KeepAlive(this);
  }
  public unsafe void ClearColor()
  {
    Interop.Check(
      (int)AcMapDMEntityStyle.clearColor(this.GetImpObj())
      );
    GC.KeepAlive(this);
  }
  /// <summary>
  /// Asks native code whether line weight is cleared, for example after ClearLineWeight; the value
  /// is marshalled as one byte.
  /// </summary>
  public unsafe System.Boolean LineWeightCleared
  {
    [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    get
    {
      System.Boolean __result0 = AcMapDMEntityStyle.isLineWeightCleared(this.GetImpObj());
      GC.KeepAlive(this);
      return ((System.Boolean)__result0);
    }
  }
  public unsafe System.Boolean LinetypeCleared
  {
    [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    get
    {
      System.Boolean __result0 = AcMapDMEntityStyle.isLinetypeCleared(this.GetImpObj());
      GC.KeepAlive(this);
      return ((System.Boolean)__result0);
    }
  }
  public unsafe System.Boolean LinetypeScaleCleared
  {
    [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    get
    {
      System.Boolean __result0 = AcMapDMEntityStyle.isLinetypeScaleCleared(this.GetImpObj());
      GC.KeepAlive(this);
      return ((System.Boolean)__result0);
    }
  }
  public unsafe System.Boolean PlotstyleNameCleared
  {
    [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    get
    {
      System.Boolean __result0 = AcMapDMEntityStyle.isPlotstyleNameCleared(this.GetImpObj());
      GC.KeepAlive(this);
      return ((System.Boolean)__result0);
    }
  }
  public unsafe System.Boolean ColorCleared
  {
    [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.U1)]
    get
    {
      System.Boolean __result0 = AcMapDMEntityStyle.isColorCleared(this.GetImpObj());
      GC.KeepAlive(this);
      return ((System.Boolean)__result0);
    }
  }
  }

  /// <summary>
  /// <para>The FeatureDataSourceDescriptor class.</para>
  /// </summary>
  [global::Autodesk.AutoCAD.Runtime.WrapperAttribute("AcMapDMFeatureDataSourceDescriptor")]
  public class FeatureDataSourceDescriptor : Autodesk.Gis.Map.DisplayManagement.DataSourceDescriptor
  {
  /// <summary>
  /// Feature descriptor counterpart of the topology descriptor, with the same handle-to-pointer
  /// conversion.
  /// </summary>
  internal unsafe AcMapDMFeatureDataSourceDescriptor* GetImpObj()
  {
    IntPtr tmp0 = this.UnmanagedObject;
    void* tmp1 = (void*)tmp0;
    GC.KeepAlive(this);
    return (AcMapDMFeatureDataSourceDescriptor*)tmp1;
  }
  /// <summary>
  /// Same allocate, construct and free-on-failure sequence as TopologyDataSourceDescriptor.Create,
  /// with a 40-byte block.
  /// </summary>
  public static unsafe Autodesk.Gis.Map.DisplayManagement.FeatureDataSourceDescriptor Create()
  {
    // The 40-byte count here must equal the one passed to Free in the finally block.
    AcMapDMFeatureDataSourceDescriptor* tmp0 = (AcMapDMFeatureDataSourceDescriptor*)Allocator.Allocate(40ul);
    bool cleanAlloc=false;
    AcMapDMFeatureDataSourceDescriptor* tmp2;
    try
    {
      if (tmp0 != null)
      {
        tmp2 = AcMapDMFeatureDataSourceDescriptor.operator_new(tmp0);
        cleanAlloc=true;
      }
      else
      {
        tmp2 = (AcMapDMFeatureDataSourceDescriptor*)null;
        cleanAlloc=true;
      }
    }
    finally
    {
      if (!cleanAlloc)
        Allocator.Free((void*)tmp0, 40ul);
    }
    IntPtr __unmanagedObject = new IntPtr((void*)tmp2);
    // The wrapper owns the new native object, because autoDelete is true.
    return new global::Autodesk.Gis.Map.DisplayManagement.FeatureDataSourceDescriptor(__unmanagedObject, true);
  }
  protected internal FeatureDataSourceDescriptor(IntPtr unmanagedObjPtr, [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool autoDelete) : 
      base(unmanagedObjPtr, autoDelete)
  {
  }
  }

  /// <summary>
  /// <para>The FeatureElement class.</para>
  /// </summary>
  [global::Autodesk.AutoCAD.Runtime.WrapperAttribute("AcMapDMFeatureElement")]
  public class FeatureElement : Autodesk.Gis.Map.DisplayManagement.CurrentDwgQueryElement
  {
  /// <summary>
  /// Feature elements derive from CurrentDwgQueryElement, while the topology elements derive from
  /// the attached-drawings query element.
  /// </summary>
  internal unsafe AcMapDMFeatureElement* GetImpObj()
  {
    IntPtr tmp0 = this.UnmanagedObject;
    void* tmp1 = (void*)tmp0;
    GC.KeepAlive(this);
    return (AcMapDMFeatureElement*)tmp1;
  }
  protected internal FeatureElement(IntPtr unmanagedObjPtr, [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool autoDelete) : 
      base(unmanagedObjPtr, autoDelete)
  {
  }
  }

  /// <summary>
  /// <para>The LayerDataSourceDescriptor class.</para>
  /// </summary>
  [global::Autodesk.AutoCAD.Runtime.WrapperAttribute("AcMapDMLayerDataSourceDescriptor")]
  public class LayerDataSourceDescriptor : Autodesk.Gis.Map.DisplayManagement.DataSourceDescriptor
  {
  /// <summary>
  /// Layer descriptor counterpart of the feature descriptor, with the same handle-to-pointer
  /// conversion.
  /// </summary>
  internal unsafe AcMapDMLayerDataSourceDescriptor* GetImpObj()
  {
    IntPtr tmp0 = this.UnmanagedObject;
    void* tmp1 = (void*)tmp0;
    GC.KeepAlive(this);
    return (AcMapDMLayerDataSourceDescriptor*)tmp1;
  }
  /// <summary>
  /// Uses the same 40-byte allocate, construct and free-on-failure sequence as
  /// FeatureDataSourceDescriptor.Create.
  /// </summary>
  public static unsafe Autodesk.Gis.Map.DisplayManagement.LayerDataSourceDescriptor Create()
  {
    AcMapDMLayerDataSourceDescriptor* tmp0 = (AcMapDMLayerDataSourceDescriptor*)Allocator.Allocate(40ul);
    bool cleanAlloc=false;
    AcMapDMLayerDataSourceDescriptor* tmp2;
    try
    {
      if (tmp0 != null)
      {
        tmp2 = AcMapDMLayerDataSourceDescriptor.operator_new(tmp0);
        cleanAlloc=true;
      }
      else
      {
        tmp2 = (AcMapDMLayerDataSourceDescriptor*)null;
        cleanAlloc=true;
      }
    }
    finally
    {
      if (!cleanAlloc)
        Allocator.Free((void*)tmp0, 40ul);
    }
    IntPtr __unmanagedObject = new IntPtr((void*)tmp2);
    return new global::Autodesk.Gis.Map.DisplayManagement.LayerDataSourceDescriptor(__unmanagedObject, true);
  }
  protected internal LayerDataSourceDescriptor(IntPtr unmanagedObjPtr, [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool autoDelete) : 
      base(unmanagedObjPtr, autoDelete)
  {
  }
  }

  /// <summary>
  /// <para>The LayerElement class.</para>
  /// </summary>
  [global::Autodesk.AutoCAD.Runtime.WrapperAttribute("AcMapDMLayerElement")]
  public class LayerElement : Autodesk.Gis.Map.DisplayManagement.CurrentDwgQueryElement
  {
  /// <summary>
  /// Layer elements share the CurrentDwgQueryElement base with feature elements.
  /// </summary>
  internal unsafe AcMapDMLayerElement* GetImpObj()
  {
    IntPtr tmp0 = this.UnmanagedObject;
    void* tmp1 = (void*)tmp0;
    GC.KeepAlive(this);
    return (AcMapDMLayerElement*)tmp1;
  }
  protected internal LayerElement(IntPtr unmanagedObjPtr, [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool autoDelete) : 
      base(unmanagedObjPtr, autoDelete)
  {
  }
  }

  /// <summary>
  /// <para>The Legend class.</para>
  /// </summary>
  [global::Autodesk.AutoCAD.Runtime.WrapperAttribute("AcMapDMLegend")]
  public class Legend : Autodesk.AutoCAD.DatabaseServices.Table
  {
  /// <summary>
  /// Derives from the AutoCAD Table wrapper; this GetImpObj is virtual, unlike the others in this
  /// namespace, so a derived class can override it.
  /// </summary>
  internal virtual unsafe AcMapDMLegend* GetImpObj()
  {
    IntPtr tmp0 = this.UnmanagedObject;
    void* tmp1 = (void*)tmp0;
    GC.KeepAlive(this);
    return (AcMapDMLegend*)tmp1;
  }
  /// <summary>
  /// Passes the handle and ownership flag straight to the Table base constructor.
  /// </summary>
  protected internal Legend(IntPtr unmanagedObjPtr, [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool autoDelete) : 
      base(unmanagedObjPtr, autoDelete)
  {
  }
  }
}
