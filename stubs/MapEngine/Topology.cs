// Stand-in for the native GIS engine: topologies built from the host drawing's objects, their traces and edits, overlay and clean requests, marker styles.
global using AcMapTopoElement = Autodesk.Gis.Map.Topology.AcMapTopoElement;
global using AcMapTopoFullEdge = Autodesk.Gis.Map.Topology.AcMapTopoFullEdge;
global using AcMapTopoHalfEdge = Autodesk.Gis.Map.Topology.AcMapTopoHalfEdge;
global using AcMapTopoPolygon = Autodesk.Gis.Map.Topology.AcMapTopoPolygon;
global using AcMapTopoRing = Autodesk.Gis.Map.Topology.AcMapTopoRing;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Interop.Common;
using EC = Autodesk.Gis.Map.Constants.ErrorCode;
using TT = Autodesk.Gis.Map.Topology.TopologyTypes;

/// <summary>
/// Topologies are built from drawing points and lines into node, full-edge, half-edge, ring and
/// polygon handles, whose fields sit in EngineStore. Topo keeps the topologies by name in a
/// case-insensitive table. The table belongs to the active project, or to the session when no
/// project is active. Each read or edit first checks that the topology is registered and checks its
/// status, which Open and Close set to 0 (closed), 1 (read) or 2 (write). Polygons come only from
/// closed edges, one ring each, with a centroid chosen from the centroid points. Traces run a
/// least-cost walk over node and half-edge resistances. Module1 exposes all of this as engine entry
/// points and keeps clean-session and variable handles in static tables.
/// </summary>
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapEntityCreationSettings { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapFloodParameters { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapMarkerStyles { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapNetAnalysisParameters { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapPointCreationSettings { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapTopoNode
{
	public int GetEdges(HalfEdgeCollectionImp* a0) { fixed (void* p = &this) { Module1.Items(a0).AddRange(Topo.NodeEdges(p).Cast<object>()); return 0; } }
	public bool GetMoveable() { fixed (void* p = &this) return EngineStore.Get<bool>(p, "Moveable"); }
	public double GetResistance() { fixed (void* p = &this) return EngineStore.Get<double>(p, "Resistance"); }
	public int put_Moveable(bool a0) { fixed (void* p = &this) return Topo.SetAttr(p, "Moveable", a0); }
	public int put_Resistance(double a0) { fixed (void* p = &this) return a0 < 0 ? (int)EC.ErrorBadInput : Topo.SetAttr(p, "Resistance", a0); }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapTopology
{
	/// <summary>
	/// This enum has no members here, unlike the engine's open mode enum; Open still accepts only 0
	/// and 1 and stores status mode + 1.
	/// </summary>
	internal enum EOpenMode {  }
}
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapTraceParameters { }
[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct HalfEdgeCollectionImp { }
namespace Autodesk.Gis.Map.Topology
{
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapTopoElement { }
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct AcMapTopoFullEdge
	{
		/// <summary>
		/// This enum has no members here, unlike the engine's direction enum; the values -1, 0 and
		/// 1 are cast in and stored as plain ints.
		/// </summary>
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
		internal static int SetMarkerSize(AcMapMarkerStyles* a0, int a1) => a1 <= 0 ? (int)EC.ErrorTopologyInvalidHeight : EngineStore.Set(a0, "MarkerSize", a1);
		static int Mark(void* p, string k, ETopologyMarkType t, int c) => (int)t < 1 || (int)t > 4 ? (int)EC.ErrorTopologyInvalidMarkerType : c < 0 || c > 256 ? (int)EC.ErrorTopologyInvalidColor : EngineStore.Set(p, k, ((int)t, c));
		internal static int SetTopologyDuplicateCentroidMarker(AcMapMarkerStyles* a0, ETopologyMarkType a1, int a2) => Mark(a0, "DuplicateCentroid", a1, a2);
		internal static int SetTopologyIncompleteAreaMarker(AcMapMarkerStyles* a0, ETopologyMarkType a1, int a2) => Mark(a0, "IncompleteArea", a1, a2);
		internal static int SetTopologyIntersectionMarker(AcMapMarkerStyles* a0, ETopologyMarkType a1, int a2) => Mark(a0, "Intersection", a1, a2);
		internal static int SetTopologyMissingCentroidMarker(AcMapMarkerStyles* a0, ETopologyMarkType a1, int a2) => Mark(a0, "MissingCentroid", a1, a2);
	}
}
namespace LISP_Behind
{
	[StructLayout(LayoutKind.Sequential, Size = 8)] internal unsafe struct DLL_xDataServ
	{
		internal static void TopoOverlayDataAssign(AcMapTopoOverlayData* a0, AcMapTopoOverlayData* a1) { foreach (var k in EngineStore.State(a1).ToList()) if (k.Key[0] != '\0') EngineStore.Set(a0, k.Key, k.Value); }
		internal static char* TopoOverlayDataColumnName(AcMapTopoOverlayData* a0) => EngineStore.Str(a0, "ColumnName");
		internal static EDataType TopoOverlayDataColumnType(AcMapTopoOverlayData* a0) => EngineStore.Get<EDataType>(a0, "ColumnType");
		internal static char* TopoOverlayDataExpression(AcMapTopoOverlayData* a0) => EngineStore.Str(a0, "Expression");
		internal static int TopoOverlayDataSetColumnType(AcMapTopoOverlayData* a0, EDataType a1) => EngineStore.Set(a0, "ColumnType", a1);
	}
}
/// <summary>The topology model: nodes, full edges (two half edges each), polygons (rings of half edges) built from drawing objects, kept per project by name.</summary>
internal static unsafe class Topo
{
	internal static List<IntPtr> ListAt(void* p, string k) { var l = EngineStore.Get<List<IntPtr>>(p, k); if (l == null) EngineStore.Set(p, k, l = new List<IntPtr>()); return l; }
	internal static List<ObjectId> Src(void* t, string k) { var l = EngineStore.Get<List<ObjectId>>(t, k); if (l == null) EngineStore.Set(t, k, l = new List<ObjectId>()); return l; }
	static void* AsPointer(IntPtr p) => (void*)p;
	static Dictionary<string, IntPtr> Table()
	{
		void* scope = AcMapGetSession();
		foreach (IntPtr p in SyncProjects()) if (EngineStore.Get<bool>(AsPointer(p), "Active")) scope = AsPointer(p);
		var d = EngineStore.Get<Dictionary<string, IntPtr>>(scope, "Topologies");
		if (d == null) EngineStore.Set(scope, "Topologies", d = new Dictionary<string, IntPtr>(StringComparer.OrdinalIgnoreCase));
		return d;
	}
	internal static AcMapTopology* ByName(string name) => Table().TryGetValue(name ?? "", out var p) ? (AcMapTopology*)p : New(name);
	static AcMapTopology* New(string name) { var t = EngineStore.New<AcMapTopology>(); EngineStore.Set(t, "Name", name); return t; }
	internal static bool Exists(string name) => name != null && Table().ContainsKey(name);
	static bool Registered(void* t) => Table().TryGetValue(EngineStore.Get<string>(t, "Name") ?? "", out var p) && AsPointer(p) == t;
	internal static int Status(void* t) => EngineStore.Get<int>(t, "Status");
	internal static int Readable(void* t) => !Registered(t) ? (int)EC.ErrorTopologyNotExist : Status(t) == 0 ? (int)EC.ErrorTopologyNotLoaded : 0;
	internal static int Writable(void* t) => Readable(t) is int r && r != 0 ? r : Status(t) != 2 ? (int)EC.ErrorTopologyNotOpenForWrite : 0;
	internal static int SetAttr(void* p, string k, object v) => Writable(AsPointer(EngineStore.Get<IntPtr>(p, "Topo"))) is int r && r != 0 ? r : EngineStore.Set(p, k, v);

	internal static int Create(AcMapTopology* t, ObjectId[] edges, ObjectId[] nodes, ObjectId[] cents, int type, int opts, double tol)
	{
		string name = EngineStore.Get<string>(t, "Name");
		if (string.IsNullOrWhiteSpace(name)) return (int)EC.ErrorTopologyInvalidName;
		if (Exists(name)) return (int)EC.ErrorTopologyExist;
		if (tol < 0) return (int)EC.ErrorTopologyInvalidTolerance;
		EngineStore.Set(t, "Edges", edges.ToList()); EngineStore.Set(t, "Nodes", nodes.ToList()); EngineStore.Set(t, "Centroids", cents.ToList());
		EngineStore.Set(t, "Type", type); EngineStore.Set(t, "Opts", opts); EngineStore.Set(t, "Tol", tol);
		int r = Build(t);
		if (r != 0) return r;
		Table()[name] = (IntPtr)t;
		EngineStore.Set(t, "Status", 2);
		return 0;
	}
	internal static ObjectId[] Ids(void* a) => EntityIds.Ids((IntPtr)a)?.ToArray() ?? new ObjectId[0];
	/// <summary>A one-collection create sorts the objects: points are centroids of a polygon topology, else nodes; linear objects are edges.</summary>
	internal static int Create(AcMapTopology* t, ObjectId[] all, int type, int opts, double tol)
	{
		var pts = all.Where(i => EntityIds.Entity(i) is AcadPoint).ToArray();
		var lin = all.Except(pts).ToArray();
		bool poly = (type & (int)TT.Polygon) != 0;
		return Create(t, lin, poly ? new ObjectId[0] : pts, poly ? pts : new ObjectId[0], type, opts, tol);
	}
	static double[] Linear(AcadEntity e) => e is AcadLine l ? new[] { l.StartPoint[0], l.StartPoint[1], l.EndPoint[0], l.EndPoint[1] } : e is AcadLWPolyline p ? p.Coordinates : null;
	static string Sig(void* t) => string.Join(";", new[] { "Nodes", "Edges", "Centroids" }.SelectMany(k => Src(t, k)).Select(i => EntityIds.Entity(i) is AcadEntity e ? string.Join(",", Linear(e) ?? (e as AcadPoint)?.Coordinates ?? new double[0]) : "-"));
	internal static bool NeedsRefresh(void* t) => EngineStore.Get<string>(t, "Sig") != Sig(t);

	static int Build(void* t)
	{
		foreach (var k in new[] { "N", "F", "P" }) ListAt(t, k).Clear();
		foreach (var k in new[] { "NextN", "NextF", "NextP" }) EngineStore.Set(t, k, 0);
		double tol = EngineStore.Get<double>(t, "Tol");
		foreach (var id in Src(t, "Nodes").Concat(Src(t, "Centroids")))
			if (!(EntityIds.Entity(id) is AcadPoint)) return EntityIds.Entity(id) == null ? (int)EC.ErrorTopologySourceObjectId : (int)EC.ErrorTopologyInvalidEntityType;
		foreach (var id in Src(t, "Nodes")) { var c = ((AcadPoint)EntityIds.Entity(id)).Coordinates; EngineStore.Set(NodeAt(t, c[0], c[1], tol), "Object", id); }
		foreach (var id in Src(t, "Edges"))
		{
			var e = EntityIds.Entity(id);
			if (e == null) return (int)EC.ErrorTopologySourceObjectId;
			if (Linear(e) == null || Linear(e).Length < 4) return (int)EC.ErrorTopologyInvalidEntityType;
			var f = NewEdge(t, Linear(e), id, tol);
			if ((EngineStore.Get<int>(t, "Type") & (int)TT.Polygon) != 0 && EngineStore.Get<IntPtr>(f, "S") == EngineStore.Get<IntPtr>(f, "T")) NewPolygon(t, f);
		}
		EngineStore.Set(t, "Sig", Sig(t));
		return 0;
	}
	static int Next(void* t, string k) { int n = EngineStore.Get<int>(t, k) + 1; EngineStore.Set(t, k, n); return n; }
	static void* NodeAt(void* t, double x, double y, double tol)
	{
		foreach (var n in ListAt(t, "N")) if (Math.Abs(EngineStore.Get<double>(AsPointer(n), "X") - x) <= tol && Math.Abs(EngineStore.Get<double>(AsPointer(n), "Y") - y) <= tol) return AsPointer(n);
		var p = EngineStore.New<AcMapTopoNode>();
		EngineStore.Set(p, "Topo", (IntPtr)t); EngineStore.Set(p, "Id", Next(t, "NextN")); EngineStore.Set(p, "X", x); EngineStore.Set(p, "Y", y);
		ListAt(t, "N").Add((IntPtr)p);
		return p;
	}
	static double Length(double[] c) { double s = 0; for (int i = 2; i + 1 < c.Length; i += 2) s += Math.Sqrt(Math.Pow(c[i] - c[i - 2], 2) + Math.Pow(c[i + 1] - c[i - 1], 2)); return s; }
	static double Area(double[] c) { double s = 0; for (int i = 0; i + 1 < c.Length; i += 2) { int j = (i + 2) % c.Length; s += c[i] * c[j + 1] - c[j] * c[i + 1]; } return Math.Abs(s) / 2; }
	static bool Inside(double[] g, double x, double y)
	{
		bool c = false;
		for (int i = 0, j = g.Length - 2; i < g.Length; j = i, i += 2)
			if ((g[i + 1] > y) != (g[j + 1] > y) && x < (g[j] - g[i]) * (y - g[i + 1]) / (g[j + 1] - g[i + 1]) + g[i]) c = !c;
		return c;
	}
	static void* NewEdge(void* t, double[] c, ObjectId id, double tol)
	{
		var f = EngineStore.New<AcMapTopoFullEdge>();
		EngineStore.Set(f, "Topo", (IntPtr)t); EngineStore.Set(f, "Id", Next(t, "NextF")); EngineStore.Set(f, "Object", id); EngineStore.Set(f, "Pts", c); EngineStore.Set(f, "Length", Length(c));
		EngineStore.Set(f, "S", (IntPtr)NodeAt(t, c[0], c[1], tol)); EngineStore.Set(f, "T", (IntPtr)NodeAt(t, c[c.Length - 2], c[c.Length - 1], tol));
		foreach (var fw in new[] { true, false })
		{
			var h = EngineStore.New<AcMapTopoHalfEdge>();
			EngineStore.Set(h, "Topo", (IntPtr)t); EngineStore.Set(h, "Edge", (IntPtr)f); EngineStore.Set(h, "Resistance", Length(c));
			EngineStore.Set(f, fw ? "H+" : "H-", (IntPtr)h);
		}
		ListAt(t, "F").Add((IntPtr)f);
		return f;
	}
	static void NewPolygon(void* t, void* f)
	{
		var pts = EngineStore.Get<double[]>(f, "Pts");
		var r = EngineStore.New<AcMapTopoRing>();
		ListAt(r, "H").Add(EngineStore.Get<IntPtr>(f, "H+")); EngineStore.Set(r, "Exterior", true); EngineStore.Set(r, "Area", Area(pts)); EngineStore.Set(r, "Length", Length(pts));
		var p = EngineStore.New<AcMapTopoPolygon>();
		EngineStore.Set(p, "Topo", (IntPtr)t); EngineStore.Set(p, "Id", Next(t, "NextP")); ListAt(p, "R").Add((IntPtr)r); EngineStore.Set(p, "Pts", new List<double[]> { pts });
		ListAt(t, "P").Add((IntPtr)p);
		foreach (var q in ListAt(t, "P")) EngineStore.Set(AsPointer(q), "Centroid", Centroid(t, AsPointer(q)));
	}
	static bool Contains(void* p, double x, double y) => EngineStore.Get<List<double[]>>(p, "Pts").Any(g => Inside(g, x, y));
	internal static double PolygonArea(void* p) => ListAt(p, "R").Sum(r => EngineStore.Get<double>(AsPointer(r), "Area"));
	/// <summary>The centroid object inside the polygon and inside none of the smaller polygons within it.</summary>
	static ObjectId Centroid(void* t, void* p)
	{
		foreach (var id in Src(t, "Centroids"))
		{
			var c = ((AcadPoint)EntityIds.Entity(id))?.Coordinates;
			if (c != null && Contains(p, c[0], c[1]) && !ListAt(t, "P").Any(q => AsPointer(q) != p && PolygonArea(AsPointer(q)) < PolygonArea(p) && Contains(AsPointer(q), c[0], c[1]))) return id;
		}
		return ObjectId.Null;
	}
	/// <summary>Rebuilds from the source objects still in the drawing.</summary>
	internal static int Refresh(void* t)
	{
		if (Readable(t) is int r && r != 0) return r;
		foreach (var k in new[] { "Nodes", "Edges", "Centroids" }) Src(t, k).RemoveAll(i => EntityIds.Entity(i) == null);
		return Build(t);
	}
	internal static bool IsComplete(void* t) => ListAt(t, "P").All(p => EngineStore.Get<ObjectId>(AsPointer(p), "Centroid") != ObjectId.Null);
	internal static List<IntPtr> NodeEdges(void* n)
	{
		var l = new List<IntPtr>();
		foreach (var f in ListAt(AsPointer(EngineStore.Get<IntPtr>(n, "Topo")), "F"))
		{
			if (EngineStore.Get<IntPtr>(AsPointer(f), "S") == (IntPtr)n) l.Add(EngineStore.Get<IntPtr>(AsPointer(f), "H+"));
			if (EngineStore.Get<IntPtr>(AsPointer(f), "T") == (IntPtr)n) l.Add(EngineStore.Get<IntPtr>(AsPointer(f), "H-"));
		}
		return l;
	}
	internal static int Fill(void* t, string k, void* a) { int r = Readable(t); if (r == 0) Module1.Items(a).AddRange(ListAt(t, k).Cast<object>()); return r; }
	internal static int EntityIdsOf(void* t, void* a) { var l = EntityIds.Ids((IntPtr)a); if (Registered(t)) foreach (var i in new[] { "Nodes", "Edges", "Centroids" }.SelectMany(k => Src(t, k)).Distinct()) l?.Add(i); return Registered(t) ? 0 : (int)EC.ErrorTopologyNotExist; }
	internal static int Open(void* t, int mode) => !Registered(t) ? (int)EC.ErrorTopologyNotExist : Status(t) != 0 ? (int)EC.ErrorTopologyLoaded : mode < 0 || mode > 1 ? (int)EC.ErrorWrongMode : EngineStore.Set(t, "Status", mode + 1);
	internal static int Close(void* t) => Readable(t) is int r && r != 0 ? r : EngineStore.Set(t, "Status", 0);
	static IntPtr Find(void* t, string k, int id) => ListAt(t, k).FirstOrDefault(p => EngineStore.Get<int>(AsPointer(p), "Id") == id);

	internal static int DeleteNode(void* t, IntPtr n)
	{
		if (Writable(t) is int r && r != 0) return r;
		if (!ListAt(t, "N").Contains(n)) return (int)EC.ErrorTopologyIdNotExist;
		foreach (var f in ListAt(t, "F").Where(f => EngineStore.Get<IntPtr>(AsPointer(f), "S") == n || EngineStore.Get<IntPtr>(AsPointer(f), "T") == n).ToList()) DropEdge(t, f);
		ListAt(t, "N").Remove(n); Src(t, "Nodes").Remove(EngineStore.Get<ObjectId>(AsPointer(n), "Object"));
		EngineStore.Set(t, "Sig", Sig(t));
		return 0;
	}
	internal static int DeleteNode(void* t, int id) => DeleteNode(t, Find(t, "N", id));
	internal static int DeleteEdge(void* t, int id)
	{
		if (Writable(t) is int r && r != 0) return r;
		var f = Find(t, "F", id);
		if (f == IntPtr.Zero) return (int)EC.ErrorTopologyIdNotExist;
		DropEdge(t, f); EngineStore.Set(t, "Sig", Sig(t));
		return 0;
	}
	static void DropEdge(void* t, IntPtr f)
	{
		var h = new[] { EngineStore.Get<IntPtr>(AsPointer(f), "H+"), EngineStore.Get<IntPtr>(AsPointer(f), "H-") };
		foreach (var p in ListAt(t, "P").Where(p => ListAt(AsPointer(p), "R").Any(r => ListAt(AsPointer(r), "H").Intersect(h).Any())).ToList()) DropPolygon(t, p);
		ListAt(t, "F").Remove(f); Src(t, "Edges").Remove(EngineStore.Get<ObjectId>(AsPointer(f), "Object"));
	}
	static void DropPolygon(void* t, IntPtr p) => ListAt(t, "P").Remove(p);
	internal static int DeletePolygon(void* t, IntPtr p)
	{
		if (Writable(t) is int r && r != 0) return r;
		if (!ListAt(t, "P").Contains(p)) return (int)EC.ErrorTopologyIdNotExist;
		DropPolygon(t, p); EngineStore.Set(t, "Sig", Sig(t));
		return 0;
	}
	internal static int DeletePolygon(void* t, int id) => DeletePolygon(t, Find(t, "P", id));
	/// <summary>Each closed linear object becomes a polygon (its edge is added when the topology lacks it).</summary>
	internal static int AddPolygons(void* t, ObjectId[] ids)
	{
		if (Writable(t) is int r && r != 0) return r;
		foreach (var id in ids)
		{
			var c = EntityIds.Entity(id) is AcadEntity e ? Linear(e) : null;
			if (c == null) return (int)EC.ErrorTopologySourceObjectId;
			if (Math.Abs(c[0] - c[c.Length - 2]) > EngineStore.Get<double>(t, "Tol") || Math.Abs(c[1] - c[c.Length - 1]) > EngineStore.Get<double>(t, "Tol")) return (int)EC.ErrorTopologyBuildPolygon;
		}
		foreach (var id in ids)
		{
			var f = ListAt(t, "F").FirstOrDefault(x => EngineStore.Get<ObjectId>(AsPointer(x), "Object") == id);
			if (f == IntPtr.Zero) { Src(t, "Edges").Add(id); f = (IntPtr)NewEdge(t, Linear(EntityIds.Entity(id)), id, EngineStore.Get<double>(t, "Tol")); }
			NewPolygon(t, AsPointer(f));
		}
		EngineStore.Set(t, "Sig", Sig(t));
		return 0;
	}
	/// <summary>The first polygon takes the second's area and boundary; edges the two share leave the boundary.</summary>
	internal static int Merge(void* t, IntPtr a, IntPtr b)
	{
		if (Writable(t) is int r && r != 0) return r;
		if (!ListAt(t, "P").Contains(a) || !ListAt(t, "P").Contains(b) || a == b) return (int)EC.ErrorTopologyIdNotExist;
		var hs = ListAt(AsPointer(a), "R").Concat(ListAt(AsPointer(b), "R")).SelectMany(x => ListAt(AsPointer(x), "H")).ToList();
		var edges = hs.Select(h => EngineStore.Get<IntPtr>(AsPointer(h), "Edge")).ToList();
		var ring = EngineStore.New<AcMapTopoRing>();
		EngineStore.Set(ring, "Exterior", true);
		ListAt(ring, "H").AddRange(hs.Where(h => edges.Count(f => f == EngineStore.Get<IntPtr>(AsPointer(h), "Edge")) == 1));
		EngineStore.Set(ring, "Area", PolygonArea(AsPointer(a)) + PolygonArea(AsPointer(b)));
		EngineStore.Set(ring, "Length", ListAt(ring, "H").Sum(h => EngineStore.Get<double>(AsPointer(EngineStore.Get<IntPtr>(AsPointer(h), "Edge")), "Length")));
		ListAt(AsPointer(a), "R").Clear(); ListAt(AsPointer(a), "R").Add((IntPtr)ring);
		EngineStore.Get<List<double[]>>(AsPointer(a), "Pts").AddRange(EngineStore.Get<List<double[]>>(AsPointer(b), "Pts"));
		if (EngineStore.Get<ObjectId>(AsPointer(a), "Centroid") == ObjectId.Null) EngineStore.Set(AsPointer(a), "Centroid", EngineStore.Get<ObjectId>(AsPointer(b), "Centroid"));
		ListAt(t, "P").Remove(b);
		return 0;
	}
	internal static int Merge(void* t, IEnumerable<IntPtr> ps) { var l = ps.ToList(); for (int i = 1; i < l.Count; i++) if (Merge(t, l[0], l[i]) is int r && r != 0) return r; return 0; }
	internal static int Merge(void* t, int a, int b) => Merge(t, Find(t, "P", a), Find(t, "P", b));
	internal static IEnumerable<IntPtr> Children(void* p)
	{
		void* t = AsPointer(EngineStore.Get<IntPtr>(p, "Topo"));
		return ListAt(t, "P").Where(q => AsPointer(q) != p && PolygonArea(AsPointer(q)) < PolygonArea(p) && EngineStore.Get<List<double[]>>(AsPointer(q), "Pts").All(g => Contains(p, g[0], g[1])));
	}

	/// <summary>Least-cost walk from a node: a half edge costs its resistance plus the resistance of the node it enters; an edge is walked only along its direction.</summary>
	static Dictionary<IntPtr, (double c, IntPtr f, IntPtr from)> Walk(void* t, IntPtr s)
	{
		var best = new Dictionary<IntPtr, (double c, IntPtr f, IntPtr from)> { [s] = (0, IntPtr.Zero, IntPtr.Zero) };
		var done = new HashSet<IntPtr>();
		while (best.Keys.Where(n => !done.Contains(n)).OrderBy(n => best[n].c).FirstOrDefault() is IntPtr u && u != IntPtr.Zero)
		{
			done.Add(u);
			foreach (var f in ListAt(t, "F"))
			{
				int dir = EngineStore.Get<int>(AsPointer(f), "Direction");
				foreach (var fw in new[] { true, false })
				{
					if (EngineStore.Get<IntPtr>(AsPointer(f), fw ? "S" : "T") != u || dir == (fw ? -1 : 1)) continue;
					var v = EngineStore.Get<IntPtr>(AsPointer(f), fw ? "T" : "S");
					double c = best[u].c + EngineStore.Get<double>(AsPointer(EngineStore.Get<IntPtr>(AsPointer(f), fw ? "H+" : "H-")), "Resistance") + EngineStore.Get<double>(AsPointer(v), "Resistance");
					if (!best.ContainsKey(v) || c < best[v].c) best[v] = (c, f, u);
				}
			}
		}
		return best;
	}
	static int Check(void* t, params IntPtr[] nodes) => Readable(t) is int r && r != 0 ? r : nodes.All(n => ListAt(t, "N").Contains(n)) ? 0 : (int)EC.ErrorTopologyTraceNodeNotExist;
	internal static int Flood(void* t, void* a, IntPtr s)
	{
		if (Check(t, s) is int r && r != 0) return r;
		var w = Walk(t, s);
		foreach (var n in w.Keys.OrderBy(n => w[n].c)) { if (w[n].f != IntPtr.Zero) Module1.Items(a).Add(w[n].f); Module1.Items(a).Add(n); }
		return 0;
	}
	static List<IntPtr> Path(void* t, IntPtr s, IntPtr e, out double cost)
	{
		var w = Walk(t, s);
		cost = w.TryGetValue(e, out var x) ? x.c : double.PositiveInfinity;
		if (double.IsInfinity(cost)) return null;
		var l = new List<IntPtr> { e };
		for (var n = e; n != s; n = w[n].from) { l.Insert(0, w[n].f); l.Insert(0, w[n].from); }
		return l;
	}
	internal static int LeastCost(void* t, void* a, IntPtr s, IntPtr e)
	{
		if (Check(t, s, e) is int r && r != 0) return r;
		var l = Path(t, s, e, out _);
		if (l == null) return (int)EC.ErrorTopologyTraceNoPath;
		Module1.Items(a).AddRange(l.Cast<object>());
		return 0;
	}
	/// <summary>The cheapest path from start to end through every intermediate node, over each order of the intermediates.</summary>
	internal static int BestPath(void* t, void* a, IntPtr s, IntPtr e, List<IntPtr> mids)
	{
		if (Check(t, mids.Concat(new[] { s, e }).ToArray()) is int r && r != 0) return r;
		List<IntPtr> best = null; double bc = double.PositiveInfinity;
		foreach (var order in Orders(mids))
		{
			var stops = new[] { s }.Concat(order).Concat(new[] { e }).ToList();
			var l = new List<IntPtr> { s }; double c = 0;
			for (int i = 1; i < stops.Count && l != null; i++) { var leg = Path(t, stops[i - 1], stops[i], out double lc); c += lc; if (leg == null) l = null; else l.AddRange(leg.Skip(1)); }
			if (l != null && c < bc) { best = l; bc = c; }
		}
		if (best == null) return (int)EC.ErrorTopologyTraceNoPath;
		Module1.Items(a).AddRange(best.Cast<object>());
		return 0;
	}
	static IEnumerable<List<IntPtr>> Orders(List<IntPtr> l) => l.Count == 0 ? new[] { new List<IntPtr>() } : l.SelectMany(x => Orders(l.Where(y => y != x).ToList()).Select(o => { o.Insert(0, x); return o; }));

	/// <summary>An overlay is the engine's own analysis, not rebuilt here: it records the request and makes the named topology from the source's objects.</summary>
	internal static int Overlay(AcMapTopology* source, string op, AcMapTopology* overlay, string name, string description)
	{
		if (!Registered(source) || overlay == null || !Registered(overlay)) return (int)EC.ErrorTopologyNotExist;
		if (source == overlay) return (int)EC.ErrorTopologyOverlayItself;
		var t = New(name);
		int r = Create(t, Src(source, "Edges").ToArray(), Src(source, "Nodes").ToArray(), Src(source, "Centroids").ToArray(), EngineStore.Get<int>(source, "Type"), EngineStore.Get<int>(source, "Opts"), EngineStore.Get<double>(source, "Tol"));
		if (r != 0) { EngineStore.Free(t); return r; }
		EngineStore.Set(t, "Description", description); EngineStore.Set(t, "Operation", op); EngineStore.Set(t, "Overlay", EngineStore.Get<string>(overlay, "Name")); EngineStore.Set(t, "Status", 0);
		return 0;
	}
	internal static void* Markers(void* t) { var p = EngineStore.Get<IntPtr>(t, "Markers"); if (p == IntPtr.Zero) EngineStore.Set(t, "Markers", p = (IntPtr)EngineStore.New<AcMapMarkerStyles>()); return AsPointer(p); }
}
internal unsafe partial class Module1
{
	const int RTNORM = 5100, RTERROR = -5001;
	static readonly Dictionary<double, List<(int action, double var)>> s_vars = new Dictionary<double, List<(int, double)>>();
	static readonly Dictionary<double, int[]> s_cleans = new Dictionary<double, int[]>();
	static double s_nextHandle;
	internal static int tpm_cleanactionlistdel(double a0, int a1) { if (!s_vars.TryGetValue(a0, out var l) || a1 < 0 || a1 >= l.Count) return RTERROR; l.RemoveAt(a1); return RTNORM; }
	internal static int tpm_cleanactionlistgetat(double a0, int a1, double a2) => s_vars.TryGetValue(a0, out var l) && a1 >= 0 && a1 < l.Count && s_vars.ContainsKey(a2) ? l[a1].action : RTERROR;
	internal static int tpm_cleanactionlistins(double a0, int a1, int a2, double a3) { if (!s_vars.TryGetValue(a0, out var l) || a1 < 0 || a1 > l.Count || !s_vars.ContainsKey(a3)) return RTERROR; l.Insert(a1, (a2, a3)); return RTNORM; }
	/// <summary>A clean session's state: [started, groups left, ended].</summary>
	internal static double tpm_cleanalloc() { s_cleans[++s_nextHandle] = new int[3]; return s_nextHandle; }
	static int Clean(double h, Func<int[], bool> ok, Action<int[]> act) { if (!s_cleans.TryGetValue(h, out var c) || !ok(c)) return RTERROR; act?.Invoke(c); return RTNORM; }
	internal static int tpm_cleancancel(double a0) => Clean(a0, c => c[0] == 1, c => c[0] = 0);
	internal static int tpm_cleancomplete(double a0) => s_cleans.TryGetValue(a0, out var c) && c[0] == 1 && c[1] == 0 ? 1 : 0;
	internal static int tpm_cleanend(double a0) => Clean(a0, c => c[0] == 1, c => { c[0] = 0; c[2] = 1; });
	internal static int tpm_cleanerrorcur(double a0, int a1) => Clean(a0, c => c[0] == 1 && c[1] > 0, null);
	internal static int tpm_cleanerrordraw(double a0) => Clean(a0, c => c[0] == 1 && c[1] > 0, null);
	internal static int tpm_cleanerrorfix(double a0) => Clean(a0, c => c[0] == 1 && c[1] > 0, null);
	internal static int tpm_cleanerrormark(double a0) => Clean(a0, c => c[0] == 1 && c[1] > 0, null);
	internal static int tpm_cleanfree(double a0) => s_cleans.Remove(a0) ? RTNORM : RTERROR;
	internal static int tpm_cleangroupdraw(double a0) => Clean(a0, c => c[0] == 1 && c[1] > 0, null);
	internal static int tpm_cleangroupfix(double a0) => Clean(a0, c => c[0] == 1 && c[1] > 0, null);
	internal static int tpm_cleangroupmark(double a0) => Clean(a0, c => c[0] == 1 && c[1] > 0, null);
	internal static int tpm_cleangroupnext(double a0) => Clean(a0, c => c[0] == 1, c => c[1] = Math.Max(c[1] - 1, 0));
	internal static int tpm_cleangroupsubtype(double a0) => s_cleans.TryGetValue(a0, out var c) && c[1] > 0 ? 0 : RTERROR;
	internal static int tpm_cleangrouptype(double a0) => s_cleans.TryGetValue(a0, out var c) && c[1] > 0 ? 0 : RTERROR;
	/// <summary>Starting records the request; the clean analysis itself is the engine's and is not rebuilt, so no error groups are found.</summary>
	internal static int tpm_cleanstart(double a0) => Clean(a0, c => c[0] == 0, c => { c[0] = 1; c[1] = 0; c[2] = 0; });
	internal static double tpm_varalloc() { s_vars[++s_nextHandle] = new List<(int, double)>(); return s_nextHandle; }
	internal static int tpm_varfree(double a0) => s_vars.Remove(a0) ? RTNORM : RTERROR;
	/// <summary>The variable's action list as a result-buffer chain, one buffer per action (its type).</summary>
	internal static nint tpm_varlist(double a0)
	{
		resbuf* head = null;
		if (s_vars.TryGetValue(a0, out var l)) for (int i = l.Count - 1; i >= 0; i--) { var b = EngineStore.New<resbuf>(); b->restype = (short)l[i].action; b->rbnext = head; head = b; }
		return (nint)head;
	}
	internal static int TopologyAddPolygons(AcMapTopology* a0, NativeObjectIdArray* a1) => Topo.AddPolygons(a0, Topo.Ids(a1));
	internal static int TopologyClose(AcMapTopology* a0) => Topo.Close(a0);
	internal static int TopologyCreate(AcMapTopology* a0, NativeObjectIdArray* a1, NativeObjectIdArray* a2, NativeObjectIdArray* a3, int a4, int a5, double a6) => Topo.Create(a0, Topo.Ids(a1), Topo.Ids(a2), Topo.Ids(a3), a4, a5, a6);
	internal static int TopologyCreate(AcMapTopology* a0, NativeObjectIdArray* a1, int a2, int a3, double a4) => Topo.Create(a0, Topo.Ids(a1), a2, a3, a4);
	internal static int TopologyDeleteEdge(AcMapTopology* a0, int a1) => Topo.DeleteEdge(a0, a1);
	internal static int TopologyDeleteNode(AcMapTopology* a0, AcMapTopoNode* a1) => Topo.DeleteNode(a0, (IntPtr)a1);
	internal static int TopologyDeleteNode(AcMapTopology* a0, int a1) => Topo.DeleteNode(a0, a1);
	internal static int TopologyDeletePolygon(AcMapTopology* a0, AcMapTopoPolygon* a1) => Topo.DeletePolygon(a0, (IntPtr)a1);
	internal static int TopologyDeletePolygon(AcMapTopology* a0, int a1) => Topo.DeletePolygon(a0, a1);
	internal static char* TopologyGetDescription(AcMapTopology* a0) => EngineStore.Str(a0, "Description");
	internal static int TopologyGetEntityIds(AcMapTopology* a0, NativeObjectIdArray* a1) => Topo.EntityIdsOf(a0, a1);
	internal static int TopologyGetFullEdges(AcMapTopology* a0, NativeFullEdgeArray* a1) => Topo.Fill(a0, "F", a1);
	internal static void* TopologyGetMarkerStyles(AcMapTopology* a0) => Topo.Markers(a0);
	internal static char* TopologyGetName(AcMapTopology* a0) => EngineStore.Str(a0, "Name");
	internal static int TopologyGetNodes(AcMapTopology* a0, NativeNodeArray* a1) => Topo.Fill(a0, "N", a1);
	internal static int TopologyGetPolygons(AcMapTopology* a0, NativePolygonArray* a1) => Topo.Fill(a0, "P", a1);
	internal static Autodesk.Gis.Map.Topology.Status TopologyGetStatus(AcMapTopology* a0) => (Autodesk.Gis.Map.Topology.Status)Topo.Status(a0);
	internal static TT TopologyGetType(AcMapTopology* a0) => (TT)EngineStore.Get<int>(a0, "Type");
	internal static bool TopologyIsComplete(AcMapTopology* a0) => Topo.IsComplete(a0);
	internal static bool TopologyIsFixed(AcMapTopology* a0) => (EngineStore.Get<int>(a0, "Type") & (int)TT.Fixed) != 0;
	internal static bool TopologyIsLinear(AcMapTopology* a0) => (EngineStore.Get<int>(a0, "Type") & (int)TT.Linear) != 0;
	internal static bool TopologyIsLogical(AcMapTopology* a0) => (EngineStore.Get<int>(a0, "Type") & (int)TT.Logical) != 0;
	internal static bool TopologyIsPoint(AcMapTopology* a0) => (EngineStore.Get<int>(a0, "Type") & (int)TT.Point) != 0;
	internal static bool TopologyIsPolygon(AcMapTopology* a0) => (EngineStore.Get<int>(a0, "Type") & (int)TT.Polygon) != 0;
	internal static int TopologyMergePolygons(AcMapTopology* a0, AcMapTopoPolygon* a1, AcMapTopoPolygon* a2) => Topo.Merge(a0, (IntPtr)a1, (IntPtr)a2);
	internal static int TopologyMergePolygons(AcMapTopology* a0, NativeLongList* a1) => Topo.Merge(a0, Items(a1).Select(i => Topo.ListAt(a0, "P").FirstOrDefault(p => EngineStore.Get<int>((void*)p, "Id") == (int)i)));
	internal static int TopologyMergePolygons(AcMapTopology* a0, NativePolygonArray* a1) => Topo.Merge(a0, Items(a1).Cast<IntPtr>());
	internal static int TopologyMergePolygons(AcMapTopology* a0, int a1, int a2) => Topo.Merge(a0, a1, a2);
	internal static bool TopologyNeedsRefresh(AcMapTopology* a0) => Topo.NeedsRefresh(a0);
	internal static int TopologyOpen(AcMapTopology* a0, AcMapTopology.EOpenMode a1) => Topo.Open(a0, (int)a1);
	internal static int TopologyOpen(AcMapTopology* a0, AcMapTopology.EOpenMode a1, bool a2, bool a3, object a4) => Topo.Open(a0, (int)a1);
	internal static int TopologyRefresh(AcMapTopology* a0) => Topo.Refresh(a0);
	internal static int TopologySetCentroidCreationSettings(AcMapTopology* a0, AcMapPointCreationSettings* a1) => EngineStore.Set(a0, "CentroidSettings", (IntPtr)a1);
	internal static int TopologySetEdgeCreationSettings(AcMapTopology* a0, AcMapEntityCreationSettings* a1) => EngineStore.Set(a0, "EdgeSettings", (IntPtr)a1);
	internal static int TopologySetNodeCreationSettings(AcMapTopology* a0, AcMapPointCreationSettings* a1) => EngineStore.Set(a0, "NodeSettings", (IntPtr)a1);
	internal static int TopologyShowGeometry(AcMapTopology* a0, int a1) => a1 < 0 || a1 > 256 ? (int)EC.ErrorTopologyInvalidColor : EngineStore.Set(a0, "Color", a1);
	internal static int TopologyTraceBestPath(AcMapTopology* a0, NativeElementArray* a1, AcMapTopoNode* a2, AcMapTopoNode* a3, NativeNodeArray* a4, AcMapTraceParameters* a5) => Topo.BestPath(a0, a1, (IntPtr)a2, (IntPtr)a3, Items(a4).Cast<IntPtr>().ToList());
	internal static int TopologyTraceFlood(AcMapTopology* a0, NativeElementArray* a1, AcMapTopoNode* a2, AcMapFloodParameters* a3) => Topo.Flood(a0, a1, (IntPtr)a2);
	/// <summary>
	/// The trace parameters are ignored here, so a trace uses only the stored half-edge and node
	/// resistances and the edge directions. In the engine, the parameters also bound and weight the
	/// trace, for example with minimum and maximum resistance.
	/// </summary>
	internal static int TopologyTraceLeastCostPath(AcMapTopology* a0, NativeElementArray* a1, AcMapTopoNode* a2, AcMapTopoNode* a3, AcMapTraceParameters* a4) => Topo.LeastCost(a0, a1, (IntPtr)a2, (IntPtr)a3);
	internal static Autodesk.Gis.Map.Topology.FullEdgeDirection FullEdgeGetDirection(AcMapTopoFullEdge* a0) => (Autodesk.Gis.Map.Topology.FullEdgeDirection)EngineStore.Get<int>(a0, "Direction");
	internal static int FullEdgeSetDirection(AcMapTopoFullEdge* a0, AcMapTopoFullEdge.EDirection a1) => (int)a1 < -1 || (int)a1 > 1 ? (int)EC.ErrorBadInput : Topo.SetAttr(a0, "Direction", (int)a1);
	internal static double FullEdgeGetResistance(AcMapTopoFullEdge* a0, bool a1) => EngineStore.Get<double>((void*)EngineStore.Get<IntPtr>(a0, a1 ? "H+" : "H-"), "Resistance");
	internal static int FullEdgeSetResistance(AcMapTopoFullEdge* a0, bool a1, double a2) => HalfEdgeSetResistance((AcMapTopoHalfEdge*)EngineStore.Get<IntPtr>(a0, a1 ? "H+" : "H-"), a2);
	internal static double FullEdgeGetLength(AcMapTopoFullEdge* a0) => EngineStore.Get<double>(a0, "Length");
	internal static int HalfEdgeSetResistance(AcMapTopoHalfEdge* a0, double a1) => a1 < 0 ? (int)EC.ErrorBadInput : Topo.SetAttr(a0, "Resistance", a1);
	internal static double HalfEdgeGetResistance(AcMapTopoHalfEdge* a0) => EngineStore.Get<double>(a0, "Resistance");
	internal static int PolygonGetHierarchicalChildren(AcMapTopoPolygon* a0, NativePolygonArray* a1) { Items(a1).AddRange(Topo.Children(a0).Cast<object>()); return 0; }
	internal static double PolygonGetPerimeter(AcMapTopoPolygon* a0) => Topo.ListAt(a0, "R").Sum(r => EngineStore.Get<double>((void*)r, "Length"));
	internal static double PolygonGetArea(AcMapTopoPolygon* a0) => Topo.PolygonArea(a0);
	internal static int PolygonGetBoundary(AcMapTopoPolygon* a0, NativeRingArray* a1) { Items(a1).AddRange(Topo.ListAt(a0, "R").Cast<object>()); return 0; }
	internal static double RingGetLength(AcMapTopoRing* a0) => EngineStore.Get<double>(a0, "Length");
	internal static double RingGetArea(AcMapTopoRing* a0) => EngineStore.Get<double>(a0, "Area");
	internal static bool RingIsExterior(AcMapTopoRing* a0) => EngineStore.Get<bool>(a0, "Exterior");
	internal static void SetOverlayDataElement(long a0, AcMapTopoOverlayData* a1) { }
	internal static int RingGetEdges(AcMapTopoRing* a0, HalfEdgeCollectionImp* a1) { Items(a1).AddRange(Topo.ListAt(a0, "H").Cast<object>()); return 0; }
	internal static AcMapTopology* TopologyByName(string name) => Topo.ByName(name);
	internal static bool TopologyExists(string name) => Topo.Exists(name);
	internal static int TopologyOverlay(AcMapTopology* source, string op, AcMapTopology* overlay, string name, string description) => Topo.Overlay(source, op, overlay, name, description);
}
