// Opaque native types of the C++ runtime, STL, ATL and start-up code the glue layer uses (sizes from their names, else one pointer).
// Module1.TopologyStores.cs and TopologyModel.cs name these std.* storage types without their namespace: one type, two names.
global using NativeBlock48N058 = std.NativeBlock48N058;
global using NativeBlock48N059 = std.NativeBlock48N059;
global using NativeBlock48N060 = std.NativeBlock48N060;
global using NativeBlock48N061 = std.NativeBlock48N061;
global using NativeFullEdgeStore = std.NativeFullEdgeStore;
global using NativeHalfEdgeStore = std.NativeHalfEdgeStore;
global using NativeNodeStore = std.NativeNodeStore;
global using NativePolygonStore = std.NativePolygonStore;
global using NodeBase = std.NodeBase;
global using RootAllocatorA = std.RootAllocatorA;
global using RootAllocatorB = std.RootAllocatorB;
global using RootAllocatorC = std.RootAllocatorC;
global using RootAllocatorD = std.RootAllocatorD;
global using RootLinkE = std.RootLinkE;
global using RootLinkF = std.RootLinkF;
global using RootLinkG = std.RootLinkG;
global using RootLinkH = std.RootLinkH;
global using RootNodePtrA = std.RootNodePtrA;
global using RootNodePtrB = std.RootNodePtrB;
global using RootNodePtrC = std.RootNodePtrC;
global using RootNodePtrD = std.RootNodePtrD;
global using StdAllocatorBase = std.StdAllocatorBase;
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

/// <summary>
/// Declares fixed-size value types that hold no fields, so each one is only a byte count set by
/// StructLayout Size and is handled by embedding it or by pointer. Because every such struct is
/// unmanaged, code can take sizeof, step pointers and pin instances, and a default value is that
/// many zero bytes. The only behaviour among them is EntryArray.removeAt, which hands the
/// instance's own address to Module1.Items and removes an element from what it returns. Namespaces
/// keep same-named types apart, such as the several __clr_placement_new_t declarations. At the end
/// come start-up helpers: a three-step Progress enum, module-load exceptions, and a hook onto the
/// current AppDomain's DomainUnload event.
/// </summary>
[StructLayout(LayoutKind.Sequential, Size = 16)] internal unsafe struct Block16Slot37 { }
/// <summary>
/// The four Block16Slot types reserve 16 bytes each, yet they are separate types, so a pointer to
/// one cannot be assigned to a pointer of another without an explicit cast even though their sizes
/// match.
/// </summary>
[StructLayout(LayoutKind.Sequential, Size = 16)] internal unsafe struct Block16Slot38 { }
[StructLayout(LayoutKind.Sequential, Size = 16)] internal unsafe struct Block16Slot39 { }
[StructLayout(LayoutKind.Sequential, Size = 16)] internal unsafe struct Block16Slot40 { }
/// <summary>
/// Each 8-byte struct here has no fields, so any instance, including default(CDumpContext), is
/// eight zero bytes and sizeof returns 8; a pointer to one advances 8 bytes per step, so p + 3
/// lands 24 bytes past p.
/// </summary>
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct CDumpContext { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct DisplayManagerHandle { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct DrawingSetHandle { }
/// <summary>
/// ETopologyMarkType declares no members, so it has no named value; its underlying type is still
/// int, so any int can be cast to it and default(ETopologyMarkType) is 0.
/// </summary>
internal enum ETopologyMarkType {  }
/// <summary>
/// EntryArray holds no fields either, so its 8 bytes serve only as the location whose address
/// removeAt passes on.
/// </summary>
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct EntryArray
{
	/// <summary>
	/// fixed pins this for the length of the call, so the pointer handed to Module1.Items stays
	/// valid even when the EntryArray sits inside a movable managed object; the element at index a0
	/// is then removed from whatever Items returns for that address. The address is the argument,
	/// so calling removeAt on a copy passes a different pointer than calling it on the original.
	/// </summary>
	public void removeAt(int a0) { fixed (void* p = &this) Module1.Items(p).RemoveAt(a0); }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct ErrCodeArray { }
/// <summary>
/// FullEdgeHandle, HalfEdgeHandle, NodeHandle and PolygonHandle share the same 8-byte size but are
/// distinct types, so passing one where another is expected fails to compile unless it is cast
/// through a pointer.
/// </summary>
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct FullEdgeHandle { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct GcHandleHolder { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct GcHandleSlot { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct HalfEdgeHandle { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct LanguageSupportHandle { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct MapEventHandle { }
/// <summary>
/// MsvcPlacementRuntime nests its own __clr_placement_new_t. The nested type adds no bytes to the
/// outer struct, which stays at 8, and MsvcPlacementRuntime.__clr_placement_new_t is unrelated to
/// any other type of that name.
/// </summary>
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct MsvcPlacementRuntime
{
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct __clr_placement_new_t { }
}
/// <summary>
/// The Alt struct mirrors MsvcPlacementRuntime in size and in its nested member, yet the two are
/// separate types and neither can be assigned to the other.
/// </summary>
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct MsvcPlacementRuntimeAlt
{
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct __clr_placement_new_t { }
}
/// <summary>
/// These 16-byte blocks sit at file scope, apart from the std blocks of the same size; an array of
/// four NativeBlock16N116 values spans 64 bytes.
/// </summary>
[StructLayout(LayoutKind.Sequential, Size = 16)] internal unsafe struct NativeBlock16N116 { }
[StructLayout(LayoutKind.Sequential, Size = 16)] internal unsafe struct NativeBlock16N117 { }
[StructLayout(LayoutKind.Sequential, Size = 16)] internal unsafe struct NativeBlock16N118 { }
[StructLayout(LayoutKind.Sequential, Size = 16)] internal unsafe struct NativeBlock16N119 { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativeBlock8N028 { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativeBlock8N029 { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativeBlock8N030 { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativeBlock8N031 { }
/// <summary>
/// The array, storage and Edit variants all share the 8-byte size, so swapping one for another in a
/// field declaration leaves a containing struct's layout unchanged. Code that reinterprets one as
/// another still needs an explicit pointer cast.
/// </summary>
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativeElementArray { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativeElementArrayEdit { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativeFullEdgeArray { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativeFullEdgeArrayEdit { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativeFullEdgeStorage { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativeHalfEdgeArrayEdit { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativeHalfEdgeStorage { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativeLongList { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativeNodeArray { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativeNodeArrayEdit { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativeNodeStorage { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativeObjectIdArray { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativeOverlayDataArray { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativePolygonArray { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativePolygonArrayEdit { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativePolygonStorage { }
/// <summary>
/// This is the only file-scope struct with real fields, and no Size is given, so its size comes
/// from those fields. Sequential layout keeps pt first and bulge after it, so bulge starts at
/// offset sizeof(AcGePoint3d). Reordering the two fields would move bulge to offset 0 and break any
/// code that reads these bytes in this order.
/// </summary>
[StructLayout(LayoutKind.Sequential)] internal unsafe struct NativePolylineVertex { public AcGePoint3d pt; public double bulge; }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativePolylineVertexArray { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativePropertyCollection { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativeRXClassCollection { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativeRingArray { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativeRingArrayEdit { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativeTileIdCollection { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativeTopologySourceData { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NodeHandle { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct ObjectDataFieldStorage { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct ObjectDataTableStorage { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct PolygonHandle { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct ProjectModelHandle { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct QueryLibraryHandle { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct StringToCIF { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct VariantArray { }
/// <summary>
/// _RTL_CRITICAL_SECTION reserves 40 bytes, the size of the Windows CRITICAL_SECTION structure on
/// 64-bit builds, and larger than the 8 bytes most types here take.
/// </summary>
[StructLayout(LayoutKind.Sequential, Size = 40)] internal unsafe struct _RTL_CRITICAL_SECTION { }
/// <summary>
/// __scrt_native_startup_state names only uninitialized. That value is 0, so it is also what a
/// fresh field of this type holds before any assignment.
/// </summary>
internal enum __scrt_native_startup_state { uninitialized }
/// <summary>
/// _variant_t reserves 24 bytes, the size of a COM VARIANT on 64-bit Windows.
/// </summary>
[StructLayout(LayoutKind.Sequential, Size = 24)] internal unsafe struct _variant_t { }
/// <summary>
/// These types and the two at the end of this block take 8 bytes each and expose no members, so
/// code in this file can only hold, copy or point to them; nothing here reads their bytes.
/// </summary>
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct GeometryPEGcRoot { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct QueryPEGcRoot { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct MapBookEventGcRoot { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct DisposableWrapperGcRoot { }
/// <summary>
/// NativeCharPtrArray and NativePoint3dArray stay at 8 bytes whatever they refer to, so their size
/// does not grow with any element count; no element is stored inside the struct itself.
/// </summary>
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativeCharPtrArray { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativePoint3dArray { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapObjectIdArrayEx { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct ImporterGcRoot { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct ExporterGcRoot { }
namespace ATL
{
	/// <summary>
	/// The ATL types are written with the ATL qualifier, for example ATL.CComBSTR, because none of
	/// them is among the global aliases at the top; that keeps them apart from same-named types in
	/// other namespaces.
	/// </summary>
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AtlAwfPointer { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct CAtlStringMgr { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct CComBSTR { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct CComCriticalSection { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct CComVariant { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct CFileTimeSpan { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct CHandle { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct CNilStringData { }
	/// <summary>
	/// CodeCell through WeightCell are identical 8-byte empty structs that differ only by type. The
	/// compiler therefore refuses to let a pointer to one be assigned to a pointer to another
	/// without an explicit cast.
	/// </summary>
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct CodeCell { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct FlagCell { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct HandleCell { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct IAtlStringMgr { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct IndexCell { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct KindCell { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct LevelCell { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct LimitCell { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct MarkCell { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct MaskCell { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct ModeCell { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct PositionCell { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct PriorityCell { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct RankCell { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct RatioCell { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct RegionCell { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct RoleCell { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct ScoreCell { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct SlotCell { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct StateCell { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct TagCell { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct ThresholdCell { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct ValueCell { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct WeightCell { }
}
namespace ATL.ATLImplementationDetails
{
	/// <summary>
	/// ATL.ATLImplementationDetails is a nested namespace, so code inside namespace ATL still needs
	/// the ATLImplementationDetails qualifier or a using directive to name this type.
	/// </summary>
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct CAtlStringMgrStaticInitializer { }
}
namespace Clr
{
	/// <summary>
	/// Clr, bp, dh, dp and q each declare their own __clr_placement_new_t. With the two nested ones
	/// above, that makes seven distinct types of that name, told apart only by their qualifier.
	/// </summary>
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct __clr_placement_new_t { }
}
namespace CrtImplementationDetails
{
	/// <summary>
	/// CrtImplementationDetails is declared twice in this file, and C# merges both blocks into one
	/// namespace, so LanguageSupport and ThisModule share it with Progress and the exception types
	/// below.
	/// </summary>
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct LanguageSupport { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct ThisModule { }
}
namespace bp
{
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct __clr_placement_new_t { }
}
namespace dh
{
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct __clr_placement_new_t { }
}
namespace dp
{
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct __clr_placement_new_t { }
}
namespace q
{
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct __clr_placement_new_t { }
}
namespace std
{
	/// <summary>
	/// Of the std types, this file gives unqualified names only to those listed in the global
	/// aliases at the top. The rest, such as Allocator, are written std.Allocator unless another
	/// using brings them in.
	/// </summary>
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct Allocator { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AllocatorAdapter { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AllocatorBase { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AllocatorBase2 { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AssignIteratorBase { }
	/// <summary>
	/// std.Block16Slot35 is a different type from the file-scope Block16Slot37 to Block16Slot40,
	/// although all of them reserve 16 bytes.
	/// </summary>
	[StructLayout(LayoutKind.Sequential, Size = 16)] internal unsafe struct Block16Slot35 { }
	/// <summary>
	/// BlockContainer nests BlockType, which is named std.BlockContainer.BlockType; the nesting
	/// adds no bytes to BlockContainer, which stays at 8.
	/// </summary>
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct BlockContainer
	{
		[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct BlockType { }
	}
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct ConstIteratorBase { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct FullEdgeStoreConstIterator { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct FullEdgeStoreIteratorBase { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct FullEdgeStoreStorageCore { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct FullEdgeStoreTreeValue { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct HalfEdgeStoreConstIterator { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct HalfEdgeStoreIteratorBase { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct HalfEdgeStoreStorageCore { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct HalfEdgeStoreTreeValue { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct HeadIteratorRef { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct HeadNodeRef { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct IteratorRefB { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct LinkPointer { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct ListBase { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct ListIterator { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativeAdapterBase { }
	/// <summary>
	/// NativeBlock01 reserves a single byte, the smallest size C++ gives an object with no data
	/// members, so an array of ten of them spans ten bytes.
	/// </summary>
	[StructLayout(LayoutKind.Sequential, Size = 1)] internal unsafe struct NativeBlock01 { }
	[StructLayout(LayoutKind.Sequential, Size = 16)] internal unsafe struct NativeBlock16N062 { }
	[StructLayout(LayoutKind.Sequential, Size = 16)] internal unsafe struct NativeBlock16N091 { }
	[StructLayout(LayoutKind.Sequential, Size = 16)] internal unsafe struct NativeBlock16N108 { }
	[StructLayout(LayoutKind.Sequential, Size = 16)] internal unsafe struct NativeBlock16N111 { }
	[StructLayout(LayoutKind.Sequential, Size = 16)] internal unsafe struct NativeBlock16N114 { }
	/// <summary>
	/// Each 48-byte block is six pointers wide on 64-bit builds. Stepping a NativeBlock48N032* by
	/// one advances 48 bytes, and three in a row occupy 144.
	/// </summary>
	[StructLayout(LayoutKind.Sequential, Size = 48)] internal unsafe struct NativeBlock48N032 { }
	[StructLayout(LayoutKind.Sequential, Size = 48)] internal unsafe struct NativeBlock48N049 { }
	[StructLayout(LayoutKind.Sequential, Size = 48)] internal unsafe struct NativeBlock48N050 { }
	[StructLayout(LayoutKind.Sequential, Size = 48)] internal unsafe struct NativeBlock48N051 { }
	[StructLayout(LayoutKind.Sequential, Size = 48)] internal unsafe struct NativeBlock48N052 { }
	[StructLayout(LayoutKind.Sequential, Size = 48)] internal unsafe struct NativeBlock48N053 { }
	[StructLayout(LayoutKind.Sequential, Size = 48)] internal unsafe struct NativeBlock48N056 { }
	/// <summary>
	/// NativeBlock48N058 to NativeBlock48N061 are the four 48-byte types with global aliases at the
	/// top. Renaming or moving any of them means changing the matching global using as well, or
	/// every unqualified use of that alias fails to compile.
	/// </summary>
	[StructLayout(LayoutKind.Sequential, Size = 48)] internal unsafe struct NativeBlock48N058 { }
	[StructLayout(LayoutKind.Sequential, Size = 48)] internal unsafe struct NativeBlock48N059 { }
	[StructLayout(LayoutKind.Sequential, Size = 48)] internal unsafe struct NativeBlock48N060 { }
	[StructLayout(LayoutKind.Sequential, Size = 48)] internal unsafe struct NativeBlock48N061 { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativeBlock8N002 { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativeBlock8N019 { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativeBlock8N022 { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativeBlock8N023 { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativeBlock8N026 { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativeBlock8N120 { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativeCallbackAdapter { }
	/// <summary>
	/// The four store types here, and NodeBase below, are also aliased at the top; as with the
	/// 48-byte blocks, each alias and its declaration must change together.
	/// </summary>
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativeFullEdgeStore { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativeHalfEdgeStore { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativeNodeStore { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativePolygonStore { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NativeString { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NodeAllocator { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NodeBase { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NodeBaseA { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NodeBaseB { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NodeHeadValue { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NodeIterator { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NodePointer { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NodeStoreConstIterator { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NodeStoreIteratorBase { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NodeStoreStorageCore { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NodeStoreTreeValue { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct NodeBaseRef { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct PolygonStoreConstIterator { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct PolygonStoreIteratorBase { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct PolygonStoreStorageCore { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct PolygonStoreTreeValue { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct ProxyAllocator { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct RaIterator { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct RingStorage { }
	/// <summary>
	/// RootAllocatorA to D, RootLinkE to H and RootNodePtrA to D have aliases at the top, but
	/// RootNodeA to D do not. Outside std, only the RootNode types need the std qualifier when this
	/// file's aliases are the only usings in play.
	/// </summary>
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct RootAllocatorA { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct RootAllocatorB { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct RootAllocatorC { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct RootAllocatorD { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct RootLinkE { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct RootLinkF { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct RootLinkG { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct RootLinkH { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct RootNodeA { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct RootNodeB { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct RootNodeC { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct RootNodeD { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct RootNodePtrA { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct RootNodePtrB { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct RootNodePtrC { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct RootNodePtrD { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct SentinelRef { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct SlotRef { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct StdAhgPointer { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct StdAllocatorAdapterA { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct StdAllocatorAdapterB { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct StdAllocatorBase { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct StdApsPointer { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct StdContainerProxy { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct StdNode
	{
		[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct StdNodeBxty { }
	}
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct StringAllocator { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct StringAllocatorHolder { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct StringBase { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct StringBufferHolder { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct StringProxy { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct TaIterator { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct TbNode { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct TbNodeRef { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct TfNode { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct TgNode { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct ToNode { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct ToNodeBaseA { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct ToNodeBaseB { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct ToNodeRef { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct TreeBaseRef { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct TreeHeadRef { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct TreeLinkRef { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct TxNode { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct TzNode { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct UcNode { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct ValueSlot { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct VectorAllocBase { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct VectorBase { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct WideStringBufferHolder { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct _Basic_container_proxy_ptr12 { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct _Container_base0 { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct _Container_base12 { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct _Container_proxy { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct _Fake_allocator { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct _Fake_proxy_ptr_impl { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct _Iterator_base0 { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct _Iterator_base12 { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct _Zero_then_variadic_args_t { }
	/// <summary>
	/// The importer and exporter tree types come in matching pairs, each a separate 8-byte type, so
	/// a pointer to an importer iterator cannot stand in for an exporter one without a cast.
	/// </summary>
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct ExporterTreeIterator { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct ImporterTreeIterator { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct exception_ptr { }
	/// <summary>
	/// Every member of the KeyedMap group is declared with the same 8-byte Size, so KeyedMap itself
	/// is no larger here than its own iterator, node or pair types.
	/// </summary>
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct KeyedMapUncheckedIterator { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct KeyedMapEntry { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct KeyedMapConstIterator { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct KeyedMapBase { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct KeyedMapTreeValue { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct KeyedMapNodeRef { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct KeyedMapNodeAllocator { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct KeyedMapAllocatorHolder { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct KeyedMap { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct KeyedMapCompareHolder { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct KeyedMapPair { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct ImporterTreeConstIterator { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct ExporterTreeConstIterator { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct ExporterTreeValue { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct ImporterTreeValue { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct ImporterTreeUncheckedIterator { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct ExporterTreeUncheckedIterator { }
}
namespace CrtImplementationDetails
{
	/// <summary>
	/// Progress runs not_started = 0, started = 1, initialized = 2. An uninitialised field
	/// therefore reads not_started, and the rising values let code compare them to tell how far a
	/// step has got.
	/// </summary>
	internal enum Progress { not_started, started, initialized }
	/// <summary>
	/// ModuleLoadException adds no state of its own. Its two constructors forward the message, and
	/// the inner exception when given, to Exception, so InnerException is null when the
	/// one-argument form is used.
	/// </summary>
	internal class ModuleLoadException : Exception { public ModuleLoadException(string m) : base(m) { } public ModuleLoadException(string m, Exception inner) : base(m, inner) { } }
	/// <summary>
	/// This variant keeps three exceptions apart: inner becomes InnerException through the base
	/// constructor, while nested is stored in the read-only NestedException, which is set only
	/// here. Neither argument is checked, so null is accepted for both, and a catch for
	/// ModuleLoadException also catches this derived type.
	/// </summary>
	internal class ModuleLoadExceptionHandlerException : ModuleLoadException { public ModuleLoadExceptionHandlerException(string m, Exception inner, Exception nested) : base(m, inner) { NestedException = nested; } public Exception NestedException { get; } }
	/// <summary>
	/// AddHandler subscribes h to the current AppDomain's DomainUnload event. Each call adds one
	/// more subscription, so a handler passed twice runs twice when the event is raised, and
	/// handlers run in the order they were added; nothing here unsubscribes them.
	/// </summary>
	internal static class ModuleUninitializer { internal static class _ModuleUninitializer { internal static void AddHandler(EventHandler h) => AppDomain.CurrentDomain.DomainUnload += h; } }
}
