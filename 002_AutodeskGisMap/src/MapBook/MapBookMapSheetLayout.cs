/*
 * Exposes native map book objects (tile sets, tiles, books, tile and name generator settings,
 * sheet layout settings, sheet templates and iterators) as managed wrapper classes, along with an
 * error helper and a value-type indexer. Each wrapper keeps its native pointer in the base class's
 * UnmanagedObject, and its GetImpObj turns that into a typed pointer. That pointer is handed to a
 * NativeMethods entry point, which the static using brings into scope. Setters and most actions
 * pass the returned native status through Interop.Check, which raises an exception on failure, and
 * then call GC.KeepAlive(this) so the wrapper outlives the native call. Managed and native enums
 * are converted by plain casts, so their numeric values must stay aligned.
 */
using System;
using static NativeMethods;
namespace Autodesk.Gis.Map.MapBook
{

[Autodesk.AutoCAD.Runtime.Wrapper("AcMapMbTileSet::AcMapContainer")]
public sealed partial class Container:Autodesk.AutoCAD.Runtime.DisposableWrapper
{
  /// <summary>
  /// Every GetImpObj in this document follows this pattern: read the base-held handle, reinterpret
  /// it as the typed native pointer, and return it.
  /// </summary>
  internal unsafe AcMapMbTileSet.AcMapContainer *GetImpObj()
  {
    // UnmanagedObject is the handle stored by the base constructor; for wrappers made without a
    // pointer it holds whatever the base default leaves there.
    IntPtr unmanagedObject=UnmanagedObject;
    void *resultAsVoid=unmanagedObject.ToPointer();
    // KeepAlive only keeps the wrapper reachable up to this point; the raw pointer returned is
    // invisible to the garbage collector, which is why each caller repeats GC.KeepAlive(this)
    // after its own native call.
    GC.KeepAlive(this);
    return (AcMapMbTileSet.AcMapContainer*)resultAsVoid;
  }

  /// <summary>
  /// The pointer and the autoDelete flag go straight to the base class, which uses the flag to
  /// decide whether disposing this wrapper also deletes the native container.
  /// </summary>
  internal Container(IntPtr unmanagedPointer, bool autoDelete) : 
      base(unmanagedPointer, autoDelete)
  {
  }
#region AcMapMbIterator
[Autodesk.AutoCAD.Runtime.Wrapper("AcMapMbTileSet::AcMapContainerIterator")]
sealed partial class ContainerIterator:Autodesk.AutoCAD.Runtime.DisposableWrapper, System.Collections.IEnumerator
{
  /// <summary>
  /// Starts true in the pointer constructor so the iterator knows it has not yet been moved onto an
  /// element, where IEnumerator rules make Current invalid.
  /// </summary>
  private bool m_bBeforeFirst;

  internal ContainerIterator(IntPtr unmanagedPointer, bool autoDelete)
      : base(unmanagedPointer, autoDelete)
  {
    // The flag stays false if anything in the try block throws, and the finally block then
    // disposes the half-built wrapper so the native pointer just handed over is released according
    // to autoDelete.
    bool noExceptions=false;
    try
    {
      m_bBeforeFirst=true;
      noExceptions=true;
    }
    finally
    {
      // Dispose(true) runs the full disposal path here, because the object is being torn down
      // deliberately rather than by the finalizer.
      if (!noExceptions)
        this.Dispose(true);
    }
  }

  /// <summary>
  /// Leaves the base default-constructed with no native pointer, and m_bBeforeFirst keeps its
  /// default of false.
  /// </summary>
  internal ContainerIterator()
  {
  }

  /// <summary>
  /// Returns the iterator's native pointer; as in the outer Container, callers must keep this
  /// wrapper alive until they stop using the result.
  /// </summary>
  internal unsafe AcMapMbTileSet.AcMapContainerIterator *GetImpObj()
  {
    IntPtr unmanagedObject=UnmanagedObject;
    void *resultAsVoid=unmanagedObject.ToPointer();
    GC.KeepAlive(this);
    return (AcMapMbTileSet.AcMapContainerIterator*)resultAsVoid;
  }
}
#endregion
}
#region AcMapMbIterator
[Autodesk.AutoCAD.Runtime.Wrapper("AcMapMbTileSet::AcMapTileIterator")]
public sealed partial class TileIterator:Autodesk.AutoCAD.Runtime.DisposableWrapper, System.Collections.IEnumerator
{
  /// <summary>
  /// Set true on construction to mark that no element has been reached yet.
  /// </summary>
  private bool m_bBeforeFirst;

  internal unsafe AcMapMbTileSet.AcMapTileIterator *GetImpObj()
  {
    IntPtr unmanagedObject=UnmanagedObject;
    void *resultAsVoid=unmanagedObject.ToPointer();
    GC.KeepAlive(this);
    return (AcMapMbTileSet.AcMapTileIterator*)resultAsVoid;
  }

  /// <summary>
  /// Uses the same guarded construction as ContainerIterator: if the try body fails, Dispose(true)
  /// releases the native iterator before the exception leaves the constructor.
  /// </summary>
  internal TileIterator(IntPtr unmanagedPointer, bool autoDelete)
      : base(unmanagedPointer, autoDelete)
  {
    bool noExceptions=false;
    try
    {
      m_bBeforeFirst=true;
      noExceptions=true;
    }
    finally
    {
      if (!noExceptions)
        this.Dispose(true);
    }
  }

  #region IEnumerator Members

  /// <summary>
  /// The explicit non-generic Current just forwards to the class's own Current member, boxing the
  /// result as object for IEnumerator consumers.
  /// </summary>
  object System.Collections.IEnumerator.Current
  {
    get
    {
      return Current;
    }
  }
  #endregion //IEnumerator Members
}
#endregion
#region AcMapMbTileSet
/// <summary>
/// Wraps a native tile set; instances come only from a native pointer, for example through
/// Tile.TileSet, since the parameterless constructor is private.
/// </summary>
[Autodesk.AutoCAD.Runtime.Wrapper("AcMapMbTileSet")]
public sealed class TileSet:Autodesk.AutoCAD.Runtime.DisposableWrapper
{
  internal TileSet(IntPtr unmanagedPointer, bool autoDelete):base(unmanagedPointer, autoDelete)
  {
  }

  /// <summary>
  /// Private, so code outside the class cannot build a TileSet that has no native object behind it.
  /// </summary>
  private TileSet()
    : base()
  {
  }

  internal unsafe AcMapMbTileSet *GetImpObj()
  {
    IntPtr unmanagedObject=UnmanagedObject;
    void *resultAsVoid=unmanagedObject.ToPointer();
    GC.KeepAlive(this);
    return (AcMapMbTileSet*)resultAsVoid;
  }

  /// <summary>
  /// Asks the native tile set to compute adjacency data; a failing status becomes an exception
  /// through Interop.Check.
  /// </summary>
  public unsafe void BuildAdjacentInfo()
  {
    // The native call is made before KeepAlive so the wrapper cannot be finalized, and the native
    // object possibly deleted, while the call is still running.
    Autodesk.AutoCAD.Runtime.Interop.Check(AcMapMbTileSet_buildAdjacentInfo(GetImpObj()));
    GC.KeepAlive(this);
  }

  /// <summary>
  /// Forwards to the native setAdjacentProperties call with no arguments; the outcome is checked
  /// the same way as BuildAdjacentInfo.
  /// </summary>
  public unsafe void SetAdjacentProperties()
  {
    Autodesk.AutoCAD.Runtime.Interop.Check(AcMapMbTileSet_setAdjacentProperties(GetImpObj()));
    GC.KeepAlive(this);
  }

  /// <summary>
  /// The tile is named by id.OldId, the raw native identifier inside TileId, and eraseSheet is
  /// passed through unchanged to control the sheet's fate.
  /// </summary>
  public unsafe void Erase(TileId id, bool eraseSheet)
  {
    Autodesk.AutoCAD.Runtime.Interop.Check(AcMapMbTileSet_erase(GetImpObj(), id.OldId, eraseSheet));
    GC.KeepAlive(this);
  }
}
#endregion
#region AcMapMbMapBook
/// <summary>
/// Map book as a database object, inheriting DBObject's database behaviour; all its reads and
/// writes go through the typed pointer from GetImpObj.
/// </summary>
[Autodesk.AutoCAD.Runtime.Wrapper("AcMapMbMapBook")]
public sealed class Book:Autodesk.AutoCAD.DatabaseServices.DBObject
{
  internal unsafe AcMapMbMapBook *GetImpObj()
  {
    IntPtr unmanagedObject=UnmanagedObject;
    void *resultAsVoid=unmanagedObject.ToPointer();
    GC.KeepAlive(this);
    return (AcMapMbMapBook*)resultAsVoid;
  }

  /// <summary>
  /// Internal, so Book instances are created only from a native pointer supplied by this assembly.
  /// </summary>
  internal Book(IntPtr unmanagedPointer, bool autoDelete) : 
      base(unmanagedPointer, autoDelete)
  {
  }

  public unsafe string Name
  {
    get
    {
      // new string builds a managed copy of the characters from the returned pointer, so the
      // result stays valid after the native buffer changes.
      string __result=new string(AcMapMbMapBook_getName(GetImpObj()));
      GC.KeepAlive(this);
      return __result;
    }
  }

  public unsafe string SheetSetFileName
  {
    get
    {
      string __result=new string(AcMapMbMapBook_getSheetSetFileName(GetImpObj()));
      GC.KeepAlive(this);
      return __result;
    }
  }

  public unsafe string SheetSetSubsetName
  {
    get
    {
      string __result=new string(AcMapMbMapBook_getSheetSetSubsetName(GetImpObj()));
      GC.KeepAlive(this);
      return __result;
    }
  }

  /// <summary>
  /// Write-only: the value goes to the native setter unchanged, and any failing status is raised by
  /// Interop.Check; there is no getter to read it back.
  /// </summary>
  public unsafe double NorthDirection
  {
    set
    {
      Autodesk.AutoCAD.Runtime.Interop.Check(AcMapMbMapBook_setNorthDirection(GetImpObj(), value));
      GC.KeepAlive(this);
    }
  }

  /// <summary>
  /// The flag is forwarded to the native call that shows or hides grid objects, and its status is
  /// checked.
  /// </summary>
  public unsafe void ShowGridObjects(bool toBeShown)
  {
    Autodesk.AutoCAD.Runtime.Interop.Check(AcMapMbMapBook_showGridObjects(GetImpObj(), toBeShown));
    GC.KeepAlive(this);
  }
}
#endregion
#region AcMapMbError
/// <summary>
/// Process-wide helper for map book status codes; it owns no native object, and every query is a
/// static native function taking the status value.
/// </summary>
[Autodesk.AutoCAD.Runtime.Wrapper("AcMapMbError")]
public sealed class ErrorManager:Autodesk.AutoCAD.Runtime.DisposableWrapper
{
  /// <summary>
  /// Runs the base default constructor, so no native pointer is ever stored.
  /// </summary>
  private ErrorManager()
  {
    return;
  }

  /// <summary>
  /// Overridden to do nothing, so disposing the helper never tries to delete a native object it
  /// does not have.
  /// </summary>
  protected override sealed void DeleteUnmanagedObject()
  {
    return;
  }
#region Data Members
  /// <summary>
  /// Holds the single shared instance, which Create fills on first use.
  /// </summary>
  private static ErrorManager m_mapBookErrorManager=null;
#endregion

  /// <summary>
  /// The first call creates the instance and every later call returns that same object.
  /// </summary>
  internal static ErrorManager Create()
  {
    if (null == m_mapBookErrorManager)
    {
      m_mapBookErrorManager=new ErrorManager();
    }
    return m_mapBookErrorManager;
  }

  /// <summary>
  /// Static, so the native error type can be read without calling Create first.
  /// </summary>
  public static int ErrorType
  {
    get
    {
      return AcMapMbError_errorType();
    }
  }

  public unsafe string Message(ErrorStatus errorStatus)
  {
    // The managed ErrorStatus is cast to the native EMbStatus, so both enums must share numeric
    // values for the right message to come back.
    string __result=new string(AcMapMbError_message((AcMapMbError.EMbStatus)errorStatus));
    GC.KeepAlive(this);
    return __result;
  }

  public bool IsSuccess(ErrorStatus errorStatus)
  {
    // The native bool is turned into a byte and compared with zero, so the method returns exactly
    // the native answer; IsWarning and IsError below do the same.
    byte __result=AcMapMbError_isSuccess((AcMapMbError.EMbStatus)errorStatus) ? ((byte)1) : ((byte)0);
    GC.KeepAlive(this);
    return __result != 0;
  }

  public bool IsWarning(ErrorStatus errorStatus)
  {
    byte __result=AcMapMbError_isWarning((AcMapMbError.EMbStatus)errorStatus) ? ((byte)1) : ((byte)0);
    GC.KeepAlive(this);
    return __result != 0;
  }

  public bool IsError(ErrorStatus errorStatus)
  {
    byte __result=AcMapMbError_isError((AcMapMbError.EMbStatus)errorStatus) ? ((byte)1) : ((byte)0);
    GC.KeepAlive(this);
    return __result != 0;
  }

  /// <summary>
  /// Unlike the setters elsewhere, the native push returns nothing checked here and no KeepAlive
  /// follows, since no instance pointer is used.
  /// </summary>
  public void PushErrorMessage(ErrorStatus errorStatus)
  {
    AcMapMbError_pushErrorMessage((AcMapMbError.EMbStatus)errorStatus);
    return;
  }
}
#endregion
#region AcMapMbTile
/// <summary>
/// Single map book tile, wrapped as an RXObject; all of its properties are read-only apart from the
/// adjacency setter.
/// </summary>
[Autodesk.AutoCAD.Runtime.Wrapper("AcMapMbTile")]
public sealed class Tile:Autodesk.AutoCAD.Runtime.RXObject
{
  internal unsafe AcMapMbTile *GetImpObj()
  {
    IntPtr unmanagedObject=UnmanagedObject;
    void *resultAsVoid=unmanagedObject.ToPointer();
    GC.KeepAlive(this);
    return (AcMapMbTile*)resultAsVoid;
  }

  internal Tile(IntPtr unmanagedPointer, bool autoDelete)
      : base(unmanagedPointer, autoDelete)
  {
  }

  public unsafe TileId TileId
  {
    get
    {
      // Builds a managed TileId from the native identifier value the call returns.
      TileId __result=new TileId(AcMapMbTile_getTileId(GetImpObj()));
      GC.KeepAlive(this);
      return __result;
    }
  }

  public unsafe TileSet TileSet
  {
    get
    {
      // Each read creates a new TileSet wrapper around the native tile set, with autoDelete false,
      // so the wrapper does not own it and disposing it leaves the set alone.
      IntPtr __result=new IntPtr(AcMapMbTile_getTileSet(GetImpObj()));
      TileSet __disposableResult=new TileSet(__result, false);
      GC.KeepAlive(this);
      return __disposableResult;
    }
  }

  public unsafe string SheetHandle
  {
    get
    {
      string __result=new string(AcMapMbTile_getSheetHandle(GetImpObj()));
      GC.KeepAlive(this);
      return __result;
    }
  }

  public unsafe string Name
  {
    get
    {
      string __result=new string(AcMapMbTile_getName(GetImpObj()));
      GC.KeepAlive(this);
      return __result;
    }
  }

  /// <summary>
  /// Returns the native enabled flag as it is.
  /// </summary>
  public unsafe bool Enabled
  {
    get
    {
      bool __result=AcMapMbTile_isEnabled(GetImpObj());
      GC.KeepAlive(this);
      return __result;
    }
  }

  /// <summary>
  /// The neighbour is passed by its raw OldId, and the managed direction is cast to the native
  /// EAdjacentTile, so the enum values must match.
  /// </summary>
  public unsafe void SetAdjacentTile(TileId tileId, AdjacentTile tileDirection)
  {
    Autodesk.AutoCAD.Runtime.Interop.Check(AcMapMbTile_setAdjacentTile(GetImpObj(), tileId.OldId, (AcMapMbMapBookManager.EAdjacentTile)tileDirection));
    GC.KeepAlive(this);
  }
}
#endregion
#region AcMapMbTileGeneratorSettings
/// <summary>
/// Shared settings for tile generation; the Area, Grid and Manual classes below derive from it,
/// which is why the constructor is protected and the class is not sealed.
/// </summary>
[Autodesk.AutoCAD.Runtime.Wrapper("AcMapMbTileGeneratorSettings")]
public class TileGeneratorSettings:Autodesk.AutoCAD.DatabaseServices.DBObject
{
  protected TileGeneratorSettings(IntPtr unmanagedPointer, bool autoDelete) : 
      base(unmanagedPointer, autoDelete)
  {
  }

  internal unsafe AcMapMbTileGeneratorSettings *GetImpObj()
  {
    IntPtr unmanagedObject=UnmanagedObject;
    void *resultAsVoid=unmanagedObject.ToPointer();
    GC.KeepAlive(this);
    return (AcMapMbTileGeneratorSettings*)resultAsVoid;
  }

  /// <summary>
  /// Both accessors convert between the managed MapBookSource and the native EMapBookSource by
  /// cast, and the setter's status goes through Interop.Check.
  /// </summary>
  public unsafe MapBookSource MapBookSource
  {
    get
    {
      AcMapMbTileGeneratorSettings.EMapBookSource __result=AcMapMbTileGeneratorSettings_getMapBookSource(GetImpObj());
      GC.KeepAlive(this);
      return (Autodesk.Gis.Map.MapBook.MapBookSource)__result;
    }
    set
    {
      Autodesk.AutoCAD.Runtime.Interop.Check(AcMapMbTileGeneratorSettings_setMapBookSource(GetImpObj(), (AcMapMbTileGeneratorSettings.EMapBookSource)value));
      GC.KeepAlive(this);
    }
  }

  public unsafe double ScaleFactor
  {
    get
    {
      double __result=AcMapMbTileGeneratorSettings_getScaleFactor(GetImpObj());
      GC.KeepAlive(this);
      return __result;
    }
    set
    {
      Autodesk.AutoCAD.Runtime.Interop.Check(AcMapMbTileGeneratorSettings_setScaleFactor(GetImpObj(), value));
      GC.KeepAlive(this);
    }
  }

  /// <summary>
  /// Read-only name copied into a managed string.
  /// </summary>
  public unsafe string DMMapName
  {
    get
    {
      string __result=new string(AcMapMbTileGeneratorSettings_getDMMapName(GetImpObj()));
      GC.KeepAlive(this);
      return __result;
    }
  }

  /// <summary>
  /// The getter reads the native DM scale factor, but the setter goes through a native call named
  /// syncDMScaleFactor, not a plain set.
  /// </summary>
  public unsafe double DMScaleFactor
  {
    get
    {
      double __result=AcMapMbTileGeneratorSettings_getDMScaleFactor(GetImpObj());
      GC.KeepAlive(this);
      return __result;
    }
    set
    {
      Autodesk.AutoCAD.Runtime.Interop.Check(AcMapMbTileGeneratorSettings_syncDMScaleFactor(GetImpObj(), value));
      GC.KeepAlive(this);
    }
  }

  /// <summary>
  /// As with MapBookSource, the tiling scheme is cast in both directions, and a rejected value
  /// surfaces as an exception from the setter.
  /// </summary>
  public unsafe TilingScheme ActiveTilingScheme
  {
    get
    {
      AcMapMbTileGeneratorSettings.ETilingScheme __result=AcMapMbTileGeneratorSettings_getActiveTilingScheme(GetImpObj());
      GC.KeepAlive(this);
      return (Autodesk.Gis.Map.MapBook.TilingScheme)__result;
    }
    set
    {
      Autodesk.AutoCAD.Runtime.Interop.Check(AcMapMbTileGeneratorSettings_setActiveTilingScheme(GetImpObj(), (AcMapMbTileGeneratorSettings.ETilingScheme)value));
      GC.KeepAlive(this);
    }
  }

  /// <summary>
  /// The getter queries the native flag, and the setter passes the new bool through a checked
  /// native call.
  /// </summary>
  public unsafe bool DisableEmptyTiles
  {
    get
    {
      bool __result=AcMapMbTileGeneratorSettings_isDisableEmptyTiles(GetImpObj());
      GC.KeepAlive(this);
      return __result;
    }
    set
    {
      Autodesk.AutoCAD.Runtime.Interop.Check(AcMapMbTileGeneratorSettings_disableEmptyTiles(GetImpObj(), value));
      GC.KeepAlive(this);
    }
  }

  public unsafe bool IntersectEntities
  {
    get
    {
      bool __result=AcMapMbTileGeneratorSettings_isIntersectEntities(GetImpObj());
      GC.KeepAlive(this);
      return __result;
    }
    set
    {
      Autodesk.AutoCAD.Runtime.Interop.Check(AcMapMbTileGeneratorSettings_intersectEntities(GetImpObj(), value));
      GC.KeepAlive(this);
    }
  }

  public unsafe Autodesk.AutoCAD.DatabaseServices.ObjectIdCollection GetIntersectEntitySet()
  {
    // A fresh empty collection is created and its native array is handed to the native call, which
    // fills it in place; the caller receives and owns the filled collection.
    Autodesk.AutoCAD.DatabaseServices.ObjectIdCollection __disposableResult=new Autodesk.AutoCAD.DatabaseServices.ObjectIdCollection();
    NativeObjectIdArray *temp;
    IntPtr __unmanagedResult=__disposableResult.UnmanagedObject;
    temp=(NativeObjectIdArray*)__unmanagedResult.ToPointer();
    // If the native call fails, Interop.Check throws before the collection is returned.
    Autodesk.AutoCAD.Runtime.Interop.Check(AcMapMbTileGeneratorSettings_getIntersectEntitySet(GetImpObj(), temp));
    GC.KeepAlive(this);
    return __disposableResult;
  }

  public unsafe void SetIntersectEntitySet(Autodesk.AutoCAD.DatabaseServices.ObjectIdCollection selectionSet)
  {
    NativeObjectIdArray *temp;
    // The caller's collection is read here, so passing null throws NullReferenceException before
    // any native call.
    IntPtr __unmanagedResult=selectionSet.UnmanagedObject;
    temp=(NativeObjectIdArray*)__unmanagedResult.ToPointer();
    Autodesk.AutoCAD.Runtime.Interop.Check(AcMapMbTileGeneratorSettings_setIntersectEntitySet(GetImpObj(), temp));
    // KeepAlive covers this wrapper and selectionSet, so neither is finalized before the native
    // call has returned.
    GC.KeepAlive(selectionSet);
    // The existing KeepAlive pair finishes the call; nothing is copied back, so the caller's
    // collection is left as it was.
    GC.KeepAlive(this);
    return;
  }

  /// <summary>
  /// The percentage is stored and read as a double, with no range check on the managed side; any
  /// limits are enforced only by the native setter.
  /// </summary>
  public unsafe double OverlapPercent
  {
    get
    {
      double __result=AcMapMbTileGeneratorSettings_getOverlapPercent(GetImpObj());
      GC.KeepAlive(this);
      return __result;
    }
    set
    {
      Autodesk.AutoCAD.Runtime.Interop.Check(AcMapMbTileGeneratorSettings_setOverlapPercent(GetImpObj(), value));
      GC.KeepAlive(this);
    }
  }
}
#endregion
#region AcMapMbTileNameGeneratorIndexer
/// <summary>
/// Immutable value describing one part of a generated tile name: orientation, inversion, numeric or
/// not, position index and increment; the fields are written only in the constructor.
/// </summary>
[Autodesk.AutoCAD.Runtime.Wrapper("AcMapMbTileNameGeneratorIndexer")]
public struct TileNameGeneratorIndexer
{
  /// <summary>
  /// Arguments are stored unchanged; a default-constructed indexer has Index 0, Increment 0 and
  /// both flags false.
  /// </summary>
  public TileNameGeneratorIndexer(IndexOrientation orient, bool isInverted, bool isNumeric, int index, ushort increment)
  {
    _Orientation=orient;
    _Inverted=isInverted;
    _Numeric=isNumeric;
    _Index=index;
    _Increment=increment;
  }

  public IndexOrientation Orientation
  {
    get
    {
      return _Orientation;
    }
  }

  public bool Inverted
  {
    get
    {
      return _Inverted;
    }
  }

  public bool Numeric
  {
    get
    {
      return _Numeric;
    }
  }

  public int Index
  {
    get
    {
      return _Index;
    }
  }

  public ushort Increment
  {
    get
    {
      return _Increment;
    }
  }

  public override bool Equals(object obj)
  {
    // The is test fails for null and for any other type, so those objects are never equal to an
    // indexer.
    if (!(obj is TileNameGeneratorIndexer))
      return false;
    return this == (TileNameGeneratorIndexer)obj;
  }

  /// <summary>
  /// Two indexers are equal only when all five fields match; the trailing ternary just returns the
  /// result of the chained conditions.
  /// </summary>
  public static bool operator ==(TileNameGeneratorIndexer left, TileNameGeneratorIndexer right)
  {
    return (((((left._Orientation == right._Orientation) && (left._Inverted == right._Inverted)) && (left._Numeric == right._Numeric)) && (left._Index == right._Index)) && (left._Increment == right._Increment)) ? true : false;
  }

  /// <summary>
  /// Defined as the negation of ==, so the two operators never disagree.
  /// </summary>
  public static bool operator !=(TileNameGeneratorIndexer left, TileNameGeneratorIndexer right)
  {
    return (left == right) ? false : true;
  }

  /// <summary>
  /// Only Index feeds the hash, which is consistent with == because equal values share Index.
  /// Indexers that differ only in other fields collide: two with Index 3 and different orientations
  /// both hash to 3.
  /// </summary>
  public override int GetHashCode()
  {
    return _Index;
  }
#region Data Members
  private IndexOrientation _Orientation;
  private bool _Inverted;
  private bool _Numeric;
  private int _Index;
  private ushort _Increment;
#endregion
}
#endregion
#region AcMapMbTileNameGeneratorSettings
/// <summary>
/// Base for tile naming settings, with TileNameGeneratorSettingsData deriving from it; the
/// constructor is protected for that reason.
/// </summary>
[Autodesk.AutoCAD.Runtime.Wrapper("AcMapMbTileNameGeneratorSettings")]
public class TileNameGeneratorSettings:Autodesk.AutoCAD.DatabaseServices.DBObject
{
  internal unsafe AcMapMbTileNameGeneratorSettings *GetImpObj()
  {
    IntPtr unmanagedObject=UnmanagedObject;
    void *resultAsVoid=unmanagedObject.ToPointer();
    GC.KeepAlive(this);
    return (AcMapMbTileNameGeneratorSettings*)resultAsVoid;
  }

  protected TileNameGeneratorSettings(IntPtr unmanagedPointer, bool autoDelete)
      : base(unmanagedPointer, autoDelete)
  {
  }

#region Methods
  /// <summary>
  /// Private and empty, so it cannot override anything; calling it from Dispose releases nothing by
  /// itself.
  /// </summary>
  private void DeleteUnmanagedObject()
  {
    return;
  }
#endregion

  /// <summary>
  /// Converts between the managed and native naming scheme enums by cast; the setter's status is
  /// checked.
  /// </summary>
  public unsafe TileNamingScheme TileNamingScheme
  {
    get
    {
      AcMapMbTileNameGeneratorSettings.ETileNamingScheme __result=AcMapMbTileNameGeneratorSettings_getTileNamingScheme(GetImpObj());
      GC.KeepAlive(this);
      return (Autodesk.Gis.Map.MapBook.TileNamingScheme)__result;
    }
    set
    {
      Autodesk.AutoCAD.Runtime.Interop.Check(AcMapMbTileNameGeneratorSettings_setTileNamingScheme(GetImpObj(), (AcMapMbTileNameGeneratorSettings.ETileNamingScheme)value));
      GC.KeepAlive(this);
    }
  }

  /// <summary>
  /// Reads and writes the native countDisabledTiles flag; any failing status on write raises
  /// through Interop.Check.
  /// </summary>
  public unsafe bool CountDisabledTiles
  {
    get
    {
      bool __result=AcMapMbTileNameGeneratorSettings_isCountDisabledTiles(GetImpObj());
      GC.KeepAlive(this);
      return __result;
    }
    set
    {
      Autodesk.AutoCAD.Runtime.Interop.Check(AcMapMbTileNameGeneratorSettings_countDisabledTiles(GetImpObj(), value));
      GC.KeepAlive(this);
    }
  }

  /// <summary>
  /// The explicit path runs the empty local hook first, and the finalizer path goes straight to
  /// base.Dispose(false).
  /// </summary>
  protected override void Dispose(bool disposing)
  {
    if (disposing)
    {
      try
      {
        DeleteUnmanagedObject();
      }
      finally
      {
        // Placed in finally so the base class still cleans up even if the hook throws.
        base.Dispose(true);
      }
    }
    else
      base.Dispose(false);
    return;
  }
}
#endregion
#region AcMapMbMapSheetLayoutSettings
/// <summary>
/// Layout options for map sheets: template and block names are read-only strings, while legend
/// type, key type and the title-block and arrow flags can also be set.
/// </summary>
[Autodesk.AutoCAD.Runtime.Wrapper("AcMapMbMapSheetLayoutSettings")]
public sealed class SheetLayoutSettings:Autodesk.AutoCAD.DatabaseServices.DBObject
{
  internal unsafe AcMapMbMapSheetLayoutSettings *GetImpObj()
  {
    IntPtr unmanagedObject=UnmanagedObject;
    void *resultAsVoid=unmanagedObject.ToPointer();
    GC.KeepAlive(this);
    return (AcMapMbMapSheetLayoutSettings*)resultAsVoid;
  }

  internal SheetLayoutSettings(IntPtr unmanagedPointer, bool autoDelete)
      : base(unmanagedPointer, autoDelete)
  {
  }

  public unsafe string TemplateFileName
  {
    get
    {
      string __result=new string(AcMapMbMapSheetLayoutSettings_getTemplateFileName(GetImpObj()));
      GC.KeepAlive(this);
      return __result;
    }
  }

  public unsafe string TemplateLayoutName
  {
    get
    {
      string __result=new string(AcMapMbMapSheetLayoutSettings_getTemplateLayoutName(GetImpObj()));
      GC.KeepAlive(this);
      return __result;
    }
  }

  /// <summary>
  /// The legend type is cast between MapLegendType and EMapLegendType; a native rejection of a
  /// value surfaces as an exception.
  /// </summary>
  public unsafe MapLegendType LegendType
  {
    get
    {
      AcMapMbMapSheetLayoutSettings.EMapLegendType __result=AcMapMbMapSheetLayoutSettings_getLegendType(GetImpObj());
      GC.KeepAlive(this);
      return (Autodesk.Gis.Map.MapBook.MapLegendType)__result;
    }
    set
    {
      Autodesk.AutoCAD.Runtime.Interop.Check(AcMapMbMapSheetLayoutSettings_setLegendType(GetImpObj(), (AcMapMbMapSheetLayoutSettings.EMapLegendType)value));
      GC.KeepAlive(this);
    }
  }

  /// <summary>
  /// The setter passes the flag to the native includeTitleBlock call; the matching block name is
  /// read separately through TitleBlockName.
  /// </summary>
  public unsafe bool IncludeTitleBlock
  {
    get
    {
      bool __result=AcMapMbMapSheetLayoutSettings_isIncludeTitleBlock(GetImpObj());
      GC.KeepAlive(this);
      return __result;
    }
    set
    {
      Autodesk.AutoCAD.Runtime.Interop.Check(AcMapMbMapSheetLayoutSettings_includeTitleBlock(GetImpObj(), value));
      GC.KeepAlive(this);
    }
  }

  public unsafe string TitleBlockName
  {
    get
    {
      string __result=new string(AcMapMbMapSheetLayoutSettings_getTitleBlockName(GetImpObj()));
      GC.KeepAlive(this);
      return __result;
    }
  }

  /// <summary>
  /// Works like IncludeTitleBlock, with AdjacentArrowBlockName giving the block that goes with it.
  /// </summary>
  public unsafe bool IncludeAdjacentArrows
  {
    get
    {
      bool __result=AcMapMbMapSheetLayoutSettings_isIncludeAdjacentArrows(GetImpObj());
      GC.KeepAlive(this);
      return __result;
    }
    set
    {
      Autodesk.AutoCAD.Runtime.Interop.Check(AcMapMbMapSheetLayoutSettings_includeAdjacentArrows(GetImpObj(), value));
      GC.KeepAlive(this);
    }
  }

  public unsafe string AdjacentArrowBlockName
  {
    get
    {
      string __result=new string(AcMapMbMapSheetLayoutSettings_getAdjacentArrowBlockName(GetImpObj()));
      GC.KeepAlive(this);
      return __result;
    }
  }

  /// <summary>
  /// Same cast-based enum mapping as LegendType, using MapKeyType and EMapKeyType.
  /// </summary>
  public unsafe MapKeyType KeyType
  {
    get
    {
      AcMapMbMapSheetLayoutSettings.EMapKeyType __result=AcMapMbMapSheetLayoutSettings_getKeyType(GetImpObj());
      GC.KeepAlive(this);
      return (Autodesk.Gis.Map.MapBook.MapKeyType)__result;
    }
    set
    {
      Autodesk.AutoCAD.Runtime.Interop.Check(AcMapMbMapSheetLayoutSettings_setKeyType(GetImpObj(), (AcMapMbMapSheetLayoutSettings.EMapKeyType)value));
      GC.KeepAlive(this);
    }
  }

  public unsafe string MapKeyLayerPattern
  {
    get
    {
      string __result=new string(AcMapMbMapSheetLayoutSettings_getMapKeyLayerPattern(GetImpObj()));
      GC.KeepAlive(this);
      return __result;
    }
  }

  public unsafe string MapKeyExternalFileName
  {
    get
    {
      string __result=new string(AcMapMbMapSheetLayoutSettings_getMapKeyExternalFileName(GetImpObj()));
      GC.KeepAlive(this);
      return __result;
    }
  }
}
#endregion
#region AcMapMbMapSheetTemplate
/// <summary>
/// Wraps a native sheet template whose only public action is Close.
/// </summary>
[Autodesk.AutoCAD.Runtime.Wrapper("AcMapMbMapSheetTemplate")]
public sealed class SheetTemplate:Autodesk.AutoCAD.Runtime.DisposableWrapper
{
  internal SheetTemplate(IntPtr unmanagedPointer, bool autoDelete)
      : base(unmanagedPointer, autoDelete)
  {
  }

  /// <summary>
  /// Leaves the base default-constructed with no native pointer, so Close would act on whatever
  /// handle that leaves.
  /// </summary>
  internal SheetTemplate()
  {
  }

  internal unsafe AcMapMbMapSheetTemplate *GetImpObj()
  {
    IntPtr unmanagedObject=UnmanagedObject;
    void *resultAsVoid=unmanagedObject.ToPointer();
    GC.KeepAlive(this);
    return (AcMapMbMapSheetTemplate*)resultAsVoid;
  }

  /// <summary>
  /// Closes the native template and turns a failing status into an exception.
  /// </summary>
  public unsafe void Close()
  {
    Autodesk.AutoCAD.Runtime.Interop.Check(AcMapMbMapSheetTemplate_close(GetImpObj()));
    GC.KeepAlive(this);
  }
}
#endregion
#region AcMapMbTileGenerator
/// <summary>
/// Holds a native tile generator pointer but exposes no public members; the private default
/// constructor keeps outside code from building one without a pointer.
/// </summary>
[Autodesk.AutoCAD.Runtime.Wrapper("AcMapMbTileGenerator")]
public sealed class TileGenerator:Autodesk.AutoCAD.Runtime.DisposableWrapper
{
  internal TileGenerator(IntPtr unmanagedPointer, bool autoDelete)
      : base(unmanagedPointer, autoDelete)
  {
  }

  private TileGenerator()
    : base()
  {
  }

  internal unsafe AcMapMbTileGenerator *GetImpObj()
  {
    IntPtr unmanagedObject=UnmanagedObject;
    void *resultAsVoid=unmanagedObject.ToPointer();
    GC.KeepAlive(this);
    return (AcMapMbTileGenerator*)resultAsVoid;
  }
}
#endregion
#region AcMapMbTileGeneratorSettingsArea
[Autodesk.AutoCAD.Runtime.Wrapper("AcMapMbTileGeneratorSettingsArea")]
public sealed class TileGeneratorSettingsArea:TileGeneratorSettings
{
  internal TileGeneratorSettingsArea(IntPtr unmanagedPointer, bool autoDelete)
      : base(unmanagedPointer, autoDelete)
  {
  }

  /// <summary>
  /// This GetImpObj hides the base version, so code in this class sees the Area native type, while
  /// inherited settings members still call the base GetImpObj on the same handle.
  /// </summary>
  internal unsafe AcMapMbTileGeneratorSettingsArea *GetImpObj()
  {
    IntPtr unmanagedObject=UnmanagedObject;
    void *resultAsVoid=unmanagedObject.ToPointer();
    GC.KeepAlive(this);
    return (AcMapMbTileGeneratorSettingsArea*)resultAsVoid;
  }
}
#endregion
#region AcMapMbTileGeneratorSettingsGrid
/// <summary>
/// Grid tiling settings, which add a row count and a column count to the inherited generator
/// settings.
/// </summary>
[Autodesk.AutoCAD.Runtime.Wrapper("AcMapMbTileGeneratorSettingsGrid")]
public sealed class TileGeneratorSettingsGrid:TileGeneratorSettings
{
  internal unsafe AcMapMbTileGeneratorSettingsGrid *GetImpObj()
  {
    IntPtr unmanagedObject=UnmanagedObject;
    void *resultAsVoid=unmanagedObject.ToPointer();
    GC.KeepAlive(this);
    return (AcMapMbTileGeneratorSettingsGrid*)resultAsVoid;
  }

  internal TileGeneratorSettingsGrid(IntPtr unmanagedPointer, bool autoDelete)
      : base(unmanagedPointer, autoDelete)
  {
  }

  public unsafe uint NumberOfRows
  {
    get
    {
      int __result=AcMapMbTileGeneratorSettingsGrid_getNumberOfRows(GetImpObj());
      GC.KeepAlive(this);
      // The native int is cast to uint in an unchecked context, so a negative native value would
      // come back as a large number, for example -1 as 4294967295.
      return (uint)__result;
    }
    set
    {
      // The uint value is passed to the native setter, which decides whether the count is
      // acceptable.
      Autodesk.AutoCAD.Runtime.Interop.Check(AcMapMbTileGeneratorSettingsGrid_setNumberOfRows(GetImpObj(), value));
      GC.KeepAlive(this);
    }
  }

  public unsafe uint NumberOfColumns
  {
    get
    {
      int __result=AcMapMbTileGeneratorSettingsGrid_getNumberOfColumns(GetImpObj());
      GC.KeepAlive(this);
      return (uint)__result;
    }
    set
    {
      Autodesk.AutoCAD.Runtime.Interop.Check(AcMapMbTileGeneratorSettingsGrid_setNumberOfColumns(GetImpObj(), value));
      GC.KeepAlive(this);
    }
  }
}
#endregion
#region AcMapMbTileGeneratorSettingsManual
/// <summary>
/// Manual tiling settings, where tile boundaries are given as a set of object ids instead of being
/// generated.
/// </summary>
[Autodesk.AutoCAD.Runtime.Wrapper("AcMapMbTileGeneratorSettingsManual")]
public sealed class TileGeneratorSettingsManual:TileGeneratorSettings
{
  internal TileGeneratorSettingsManual(IntPtr unmanagedPointer, bool autoDelete)
      : base(unmanagedPointer, autoDelete)
  {
  }

  internal unsafe AcMapMbTileGeneratorSettingsManual *GetImpObj()
  {
    IntPtr unmanagedObject=UnmanagedObject;
    void *resultAsVoid=unmanagedObject.ToPointer();
    GC.KeepAlive(this);
    return (AcMapMbTileGeneratorSettingsManual*)resultAsVoid;
  }

  /// <summary>
  /// Uses the same fill-in-place pattern as GetIntersectEntitySet: a new collection's native array
  /// is filled by the native call and returned to the caller.
  /// </summary>
  public unsafe Autodesk.AutoCAD.DatabaseServices.ObjectIdCollection GetSelectedTileBoundaries()
  {
    Autodesk.AutoCAD.DatabaseServices.ObjectIdCollection __disposableResult=new Autodesk.AutoCAD.DatabaseServices.ObjectIdCollection();
    NativeObjectIdArray *temp;
    IntPtr __unmanagedResult=__disposableResult.UnmanagedObject;
    temp=(NativeObjectIdArray*)__unmanagedResult.ToPointer();
    Autodesk.AutoCAD.Runtime.Interop.Check(AcMapMbTileGeneratorSettingsManual_getSelectedTileBoundaries(GetImpObj(), temp));
    GC.KeepAlive(this);
    return __disposableResult;
  }

  /// <summary>
  /// Hands the caller's collection straight to native code; a null argument throws when
  /// UnmanagedObject is read.
  /// </summary>
  public unsafe void SetSelectedTileBoundaries(Autodesk.AutoCAD.DatabaseServices.ObjectIdCollection selectionSet)
  {
    NativeObjectIdArray *temp;
    IntPtr __unmanagedResult=selectionSet.UnmanagedObject;
    temp=(NativeObjectIdArray*)__unmanagedResult.ToPointer();
    Autodesk.AutoCAD.Runtime.Interop.Check(AcMapMbTileGeneratorSettingsManual_setSelectedTileBoundaries(GetImpObj(), temp));
    // Keeps the passed collection reachable until the native call that read its array has
    // returned.
    GC.KeepAlive(selectionSet);
    GC.KeepAlive(this);
    return;
  }
}
#endregion
#region AcMapMbTileNameGenerator
/// <summary>
/// Wraps a native tile name generator and exposes only construction and the typed pointer.
/// </summary>
[Autodesk.AutoCAD.Runtime.Wrapper("AcMapMbTileNameGenerator")]
public sealed class TileNameGenerator:Autodesk.AutoCAD.Runtime.DisposableWrapper
{
  internal TileNameGenerator(IntPtr unmanagedPointer, bool autoDelete)
      : base(unmanagedPointer, autoDelete)
  {
  }

  private TileNameGenerator()
    : base()
  {
  }

  internal unsafe AcMapMbTileNameGenerator *GetImpObj()
  {
    IntPtr unmanagedObject=UnmanagedObject;
    void *resultAsVoid=unmanagedObject.ToPointer();
    GC.KeepAlive(this);
    return (AcMapMbTileNameGenerator*)resultAsVoid;
  }
}
#endregion
#region AcMapMbTileNameGeneratorSettingsData
/// <summary>
/// Expression-based naming settings; the expression is read-only here and is returned as a managed
/// copy of the native string.
/// </summary>
[Autodesk.AutoCAD.Runtime.Wrapper("AcMapMbTileNameGeneratorSettingsData")]
public sealed class TileNameGeneratorSettingsData:TileNameGeneratorSettings
{
  internal TileNameGeneratorSettingsData(IntPtr unmanagedPointer, bool autoDelete)
      : base(unmanagedPointer, autoDelete)
  {
  }

  internal unsafe AcMapMbTileNameGeneratorSettingsData *GetImpObj()
  {
    IntPtr unmanagedObject=UnmanagedObject;
    void *resultAsVoid=unmanagedObject.ToPointer();
    GC.KeepAlive(this);
    return (AcMapMbTileNameGeneratorSettingsData*)resultAsVoid;
  }

  public unsafe string Expression
  {
    get
    {
      string __result=new string(AcMapMbTileNameGeneratorSettingsData_getExpression(GetImpObj()));
      GC.KeepAlive(this);
      return __result;
    }
  }
}
#endregion
}
