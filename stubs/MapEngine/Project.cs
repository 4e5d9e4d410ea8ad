// Stand-in for the native GIS engine: the session, projects, drawing sets, options and the other root objects.
global using static ProjectNative;
using System;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

[StructLayout(LayoutKind.Sequential, Size = 4)] internal unsafe struct AcCmEntityColor { }
[StructLayout(LayoutKind.Sequential, Size = 4)] internal unsafe struct AcCmTransparency { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcDbEntity { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcDbHandle
{
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct HandleValue { }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcDbStub { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapAliases { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapAttachedDrawing { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDataSources { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDrawingSet { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapDriveAlias { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapErrorEntry { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapErrorParameter { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapErrorStack { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapEventReactor { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapHostApplicationServices { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapQueryLibrary { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapQueryUnit { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapSaveSet { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapSession { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapTopoOverlayData { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapTopologySource { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapValue
{
	public double getDouble() { fixed (void* p = &this) return EngineStore.Get<double>(p, "Double"); }
	public short getInt16() { fixed (void* p = &this) return EngineStore.Get<short>(p, "Int16"); }
	public int getInt32() { fixed (void* p = &this) return EngineStore.Get<int>(p, "Int32"); }
	public char* getString() { fixed (void* p = &this) return EngineStore.Str(p, "String"); }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMgObjectFactoryBase { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcRxClass { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcString { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct CAliasesReactorImpl { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct CDrawingSetEvents
{
	public const int kDrawingActivated  = 1;
	public const int kDrawingActivationCancelled  = 2;
	public const int kDrawingAttachCancelled  = 4;
	public const int kDrawingAttached  = 8;
	public const int kDrawingDeactivated  = 16;
	public const int kDrawingDetached  = 32;
	public const int kDrawingSettingsModified  = 64;
	public const int kDrawingToBeActivated  = 128;
	public const int kDrawingToBeAttached  = 256;
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct CDrawingSetReactorImpl { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct CEventReactorImpl { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct COptionsReactorImpl { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct CProjectReactorImpl { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct CQueryLibraryEvents
{
	public const int kQueryAdded  = 1;
	public const int kQueryCategoryAdded  = 2;
	public const int kQueryCategoryDeleted  = 4;
	public const int kQueryCategoryRenamed  = 8;
	public const int kQueryDeleted  = 16;
	public const int kQueryModified  = 32;
	public const int kQueryRenamed  = 64;
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct CQueryLibraryReactorImpl { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct CSessionOptionsReactorImpl { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct CSessionReactorImpl { }
internal static unsafe partial class NativeMethods
{
	internal static void Delete(std.NativeCallbackAdapter* a0, int a1) { }
	internal static void DestroyAdapter(std.NativeAdapterBase* a0) { }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct TopologySourceNative { }
namespace AcDb
{
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct OpenMode { }
}
namespace Acad
{
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct ErrorStatus { }
}
internal unsafe partial class Module1
{
	internal static void CopyOverlayData(AcMapTopoOverlayData* a0, AcMapTopoOverlayData* a1) { }
	internal static void __ctor(GisStringP* a0, GisStringP* a1) { }
	internal static void __dtor(GisStringP* a0) { }
	/// <summary>
	/// This stub opens nothing and never writes to the object pointer, where ObjectARX's
	/// acdbOpenObject hands back the opened object through that pointer.
	/// </summary>
	internal static Acad.ErrorStatus acdbOpenObject(AcDbObject** a0, AcDbObjectId a1, AcDb.OpenMode a2, bool a3, long a4) => default;
	/// <summary>
	/// This stub frees nothing and leaves the pointer as it is, where ObjectARX's acutDelBuffer
	/// releases the buffer and sets the pointer to null.
	/// </summary>
	internal static void acutDelBuffer(void** a0) { }
	internal static void AcStringDestroy(AcString* a0) { }
}
internal static unsafe class ProjectNative
{
	internal static void DataSourcesClearDataSourcesVariable(AcMapDataSources* a0) { }
	internal static void DataSourcesDetachAllDataSources(AcMapDataSources* a0) => DataSourceList().Clear();
	internal static void DataSourcesDisconnectAllDataSources(AcMapDataSources* a0) { var l = DataSourceList(); for (int i = 0; i < l.Count; i++) l[i] = false; }
	internal static int DataSourcesGetAttachedDataSourcesCount(AcMapDataSources* a0) => DataSourceList().Count;
	internal static int DataSourcesGetConnectedDataSourcesCount(AcMapDataSources* a0) => DataSourceList().Count(c => (bool)c);
}
