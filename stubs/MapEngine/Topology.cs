// Stand-in for the native GIS engine: topology.
global using AcMapTopoElement = Autodesk.Gis.Map.Topology.AcMapTopoElement;
global using AcMapTopoFullEdge = Autodesk.Gis.Map.Topology.AcMapTopoFullEdge;
global using AcMapTopoHalfEdge = Autodesk.Gis.Map.Topology.AcMapTopoHalfEdge;
global using AcMapTopoPolygon = Autodesk.Gis.Map.Topology.AcMapTopoPolygon;
global using AcMapTopoRing = Autodesk.Gis.Map.Topology.AcMapTopoRing;
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapEntityCreationSettings { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapFloodParameters { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapMarkerStyles { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapNetAnalysisParameters { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapPointCreationSettings { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapTopoNode
{
	public int GetEdges(HalfEdgeCollectionImp* a0) => default;
	public bool GetMoveable() { fixed (void* p = &this) return E.Get<bool>(p, "Moveable"); }
	public double GetResistance() { fixed (void* p = &this) return E.Get<double>(p, "Resistance"); }
	public int put_Moveable(bool a0) => default;
	public int put_Resistance(double a0) => default;
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapTopology
{
	internal enum EOpenMode {  }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapTraceParameters { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct HalfEdgeCollectionImp { }
namespace Autodesk.Gis.Map.Topology
{
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapTopoElement { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapTopoFullEdge
	{
		internal enum EDirection {  }
	}
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapTopoHalfEdge { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapTopoPolygon { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapTopoRing { }
}
namespace LISP
{
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct DLL_Topo
	{
		internal static int SetMarkerSize(AcMapMarkerStyles* a0, int a1) => E.Set(a0, "MarkerSize", a1);
		internal static int SetTopologyDuplicateCentroidMarker(AcMapMarkerStyles* a0, ETopologyMarkType a1, int a2) => default;
		internal static int SetTopologyIncompleteAreaMarker(AcMapMarkerStyles* a0, ETopologyMarkType a1, int a2) => default;
		internal static int SetTopologyIntersectionMarker(AcMapMarkerStyles* a0, ETopologyMarkType a1, int a2) => default;
		internal static int SetTopologyMissingCentroidMarker(AcMapMarkerStyles* a0, ETopologyMarkType a1, int a2) => default;
	}
}
namespace LISP_Behind
{
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct DLL_xDataServ
	{
		internal static void TopoOverlayDataAssign(AcMapTopoOverlayData* a0, AcMapTopoOverlayData* a1) { }
		internal static char* TopoOverlayDataColumnName(AcMapTopoOverlayData* a0) => default;
		internal static Autodesk.AutoCAD.Interop.Common.EDataType TopoOverlayDataColumnType(AcMapTopoOverlayData* a0) => default;
		internal static char* TopoOverlayDataExpression(AcMapTopoOverlayData* a0) => default;
		internal static int TopoOverlayDataSetColumnType(AcMapTopoOverlayData* a0, Autodesk.AutoCAD.Interop.Common.EDataType a1) => default;
	}
}
internal unsafe partial class Module1
{
	internal static int tpm_cleanactionlistdel(double a0, int a1) => default;
	internal static int tpm_cleanactionlistgetat(double a0, int a1, double a2) => default;
	internal static int tpm_cleanactionlistins(double a0, int a1, int a2, double a3) => default;
	internal static double tpm_cleanalloc() => default;
	internal static int tpm_cleancancel(double a0) => default;
	internal static int tpm_cleancomplete(double a0) => default;
	internal static int tpm_cleanend(double a0) => default;
	internal static int tpm_cleanerrorcur(double a0, int a1) => default;
	internal static int tpm_cleanerrordraw(double a0) => default;
	internal static int tpm_cleanerrorfix(double a0) => default;
	internal static int tpm_cleanerrormark(double a0) => default;
	internal static int tpm_cleanfree(double a0) => default;
	internal static int tpm_cleangroupdraw(double a0) => default;
	internal static int tpm_cleangroupfix(double a0) => default;
	internal static int tpm_cleangroupmark(double a0) => default;
	internal static int tpm_cleangroupnext(double a0) => default;
	internal static int tpm_cleangroupsubtype(double a0) => default;
	internal static int tpm_cleangrouptype(double a0) => default;
	internal static int tpm_cleanstart(double a0) => default;
	internal static double tpm_varalloc() => default;
	internal static int tpm_varfree(double a0) => default;
	internal static nint tpm_varlist(double a0) => default;
	internal static void SetOverlayDataElement(long a0, AcMapTopoOverlayData* a1) { }
	internal static int TopologyAddPolygons(AcMapTopology* a0, NativeObjectIdArray* a1) => default;
	internal static int TopologyClose(AcMapTopology* a0) => default;
	internal static int TopologyCreate(AcMapTopology* a0, NativeObjectIdArray* a1, NativeObjectIdArray* a2, NativeObjectIdArray* a3, int a4, int a5, double a6) => default;
	internal static int TopologyCreate(AcMapTopology* a0, NativeObjectIdArray* a1, int a2, int a3, double a4) => default;
	internal static int TopologyDeleteEdge(AcMapTopology* a0, int a1) => default;
	internal static int TopologyDeleteNode(AcMapTopology* a0, AcMapTopoNode* a1) => default;
	internal static int TopologyDeleteNode(AcMapTopology* a0, int a1) => default;
	internal static int TopologyDeletePolygon(AcMapTopology* a0, AcMapTopoPolygon* a1) => default;
	internal static int TopologyDeletePolygon(AcMapTopology* a0, int a1) => default;
	internal static char* TopologyGetDescription(AcMapTopology* a0) => default;
	internal static int TopologyGetEntityIds(AcMapTopology* a0, NativeObjectIdArray* a1) => default;
	internal static int TopologyGetFullEdges(AcMapTopology* a0, NativeFullEdgeArray* a1) => default;
	internal static void* TopologyGetMarkerStyles(AcMapTopology* a0) => default;
	internal static char* TopologyGetName(AcMapTopology* a0) => default;
	internal static int TopologyGetNodes(AcMapTopology* a0, NativeNodeArray* a1) => default;
	internal static int TopologyGetPolygons(AcMapTopology* a0, NativePolygonArray* a1) => default;
	internal static Autodesk.Gis.Map.Topology.Status TopologyGetStatus(AcMapTopology* a0) => default;
	internal static Autodesk.Gis.Map.Topology.TopologyTypes TopologyGetType(AcMapTopology* a0) => default;
	internal static bool TopologyIsComplete(AcMapTopology* a0) => default;
	internal static bool TopologyIsFixed(AcMapTopology* a0) => default;
	internal static bool TopologyIsLinear(AcMapTopology* a0) => default;
	internal static bool TopologyIsLogical(AcMapTopology* a0) => default;
	internal static bool TopologyIsPoint(AcMapTopology* a0) => default;
	internal static bool TopologyIsPolygon(AcMapTopology* a0) => default;
	internal static int TopologyMergePolygons(AcMapTopology* a0, AcMapTopoPolygon* a1, AcMapTopoPolygon* a2) => default;
	internal static int TopologyMergePolygons(AcMapTopology* a0, NativeLongList* a1) => default;
	internal static int TopologyMergePolygons(AcMapTopology* a0, NativePolygonArray* a1) => default;
	internal static int TopologyMergePolygons(AcMapTopology* a0, int a1, int a2) => default;
	internal static bool TopologyNeedsRefresh(AcMapTopology* a0) => default;
	internal static int TopologyOpen(AcMapTopology* a0, AcMapTopology.EOpenMode a1) => default;
	internal static int TopologyOpen(AcMapTopology* a0, AcMapTopology.EOpenMode a1, bool a2, bool a3, object a4) => default;
	internal static int TopologyRefresh(AcMapTopology* a0) => default;
	internal static int TopologySetCentroidCreationSettings(AcMapTopology* a0, AcMapPointCreationSettings* a1) => default;
	internal static int TopologySetEdgeCreationSettings(AcMapTopology* a0, AcMapEntityCreationSettings* a1) => default;
	internal static int TopologySetNodeCreationSettings(AcMapTopology* a0, AcMapPointCreationSettings* a1) => default;
	internal static int TopologyShowGeometry(AcMapTopology* a0, int a1) => default;
	internal static int TopologyTraceBestPath(AcMapTopology* a0, NativeElementArray* a1, AcMapTopoNode* a2, AcMapTopoNode* a3, NativeNodeArray* a4, AcMapTraceParameters* a5) => default;
	internal static int TopologyTraceFlood(AcMapTopology* a0, NativeElementArray* a1, AcMapTopoNode* a2, AcMapFloodParameters* a3) => default;
	internal static int TopologyTraceLeastCostPath(AcMapTopology* a0, NativeElementArray* a1, AcMapTopoNode* a2, AcMapTopoNode* a3, AcMapTraceParameters* a4) => default;
	internal static Autodesk.Gis.Map.Topology.FullEdgeDirection ngf(AcMapTopoFullEdge* a0) => default;
	internal static int ngg(AcMapTopoFullEdge* a0, AcMapTopoFullEdge.EDirection a1) => default;
	internal static double ngh(AcMapTopoFullEdge* a0, bool a1) => default;
	internal static int ngi(AcMapTopoFullEdge* a0, bool a1, double a2) => default;
	internal static double ngj(AcMapTopoFullEdge* a0) => default;
	internal static int ngq(AcMapTopoHalfEdge* a0, double a1) => default;
	internal static double ngr(AcMapTopoHalfEdge* a0) => default;
	internal static int nka(AcMapTopoPolygon* a0, NativePolygonArray* a1) => default;
	internal static double nkc(AcMapTopoPolygon* a0) => default;
	internal static double nkd(AcMapTopoPolygon* a0) => default;
	internal static int nkf(AcMapTopoPolygon* a0, NativeRingArray* a1) => default;
	internal static double nkg(AcMapTopoRing* a0) => default;
	internal static double nkh(AcMapTopoRing* a0) => default;
	internal static bool nki(AcMapTopoRing* a0) => default;
	internal static int nkk(AcMapTopoRing* a0, HalfEdgeCollectionImp* a1) => default;
}
internal unsafe partial class Module1
{
	static readonly System.Collections.Generic.Dictionary<string, IntPtr> s_topologies = new System.Collections.Generic.Dictionary<string, IntPtr>(StringComparer.OrdinalIgnoreCase);
	/// <summary>The named topology of the drawing (made on first use).</summary>
	internal static AcMapTopology* TopologyByName(string name) { if (!s_topologies.TryGetValue(name, out var p)) { p = (IntPtr)E.New<AcMapTopology>(); E.Set((void*)p, "Name", name); s_topologies[name] = p; } return (AcMapTopology*)p; }
	internal static bool TopologyExists(string name) => s_topologies.ContainsKey(name);
	/// <summary>An overlay writes a new topology named by the caller, recording its operation and inputs.</summary>
	internal static int TopologyOverlay(AcMapTopology* source, string op, AcMapTopology* overlay, string name, string description)
	{
		if (overlay == null || string.IsNullOrEmpty(name) || TopologyExists(name)) return 1;
		var t = TopologyByName(name);
		E.Set(t, "Description", description); E.Set(t, "Operation", op); E.Set(t, "Source", (IntPtr)source); E.Set(t, "Overlay", (IntPtr)overlay);
		return 0;
	}
}
