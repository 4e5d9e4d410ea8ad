/*
 * Tests topologies on the active project against a fixed drawing built by the constructor: a
 * four-edge network and two squares, each with a centroid point. Make creates a named topology,
 * fetches it by name and opens it for write, so most tests start from a writable topology. Net
 * builds the linear one and Squares the polygon one. The tests cover creation and lookup, open
 * status, refresh after drawing edits, the node, edge and polygon graphs, network attributes,
 * deletion, tracing, marker styles, overlays, cleanup sessions, action lists and project filters.
 * Failures come back as MapException codes, which Code extracts.
 */
using System;
using System.Linq;
using Autodesk.AutoCAD;
using Autodesk.AutoCAD.ApplicationServices;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Interop;
using Autodesk.AutoCAD.Interop.Common;
using Autodesk.Gis.Map;
using ErrorCode = Autodesk.Gis.Map.Constants.ErrorCode;
using DataType = Autodesk.Gis.Map.Constants.DataType;
using Autodesk.Gis.Map.Filters;
using Autodesk.Gis.Map.Project;
using Autodesk.Gis.Map.Topology;
using Xunit;

[Collection("Host")]
public class TopologyTests
{
    // A network: A(0,0)-B(10,0)-D(20,0) and the longer A-C(10,10)-D; two squares with a centroid point in each.
    readonly AcadModelSpace ms;
    /// <summary>
    /// Entities are added in the order ab, bd, ac, cd, sq1, sq2, c1, c2, and the ms.Item indexes
    /// used below depend on that order.
    /// </summary>
    readonly ObjectId ab, bd, ac, cd, sq1, sq2, c1, c2;
    /// <summary>
    /// xunit creates a new instance for each test, so each test restarts the host and draws these
    /// entities again.
    /// </summary>
    public TopologyTests()
    {
        Host.Start();
        ms = ((AcadDocument)Application.DocumentManager.MdiActiveDocument.AcadDocument).ModelSpace;
        ab = Pl(0, 0, 10, 0); bd = Pl(10, 0, 20, 0); ac = Pl(0, 0, 10, 10); cd = Pl(10, 10, 20, 0);
        sq1 = Pl(0, 20, 10, 20, 10, 30, 0, 30, 0, 20); sq2 = Pl(10, 20, 20, 20, 20, 30, 10, 30, 10, 20);
        // EntityIds.IdOf turns each COM entity into the ObjectId that the topology API takes.
        c1 = EntityIds.IdOf(ms.AddPoint(new double[] { 5, 25, 0 })); c2 = EntityIds.IdOf(ms.AddPoint(new double[] { 15, 25, 0 }));
    }
    /// <summary>
    /// Coordinates are flat x,y pairs. The squares repeat their first point to close the ring.
    /// </summary>
    ObjectId Pl(params double[] xy) => EntityIds.IdOf(ms.AddLightWeightPolyline(xy));
    static ObjectIdCollection Ids(params ObjectId[] ids) => new ObjectIdCollection(ids);
    /// <summary>
    /// The collection is read again on every use, so after a drawing switch it follows the newly
    /// active project.
    /// </summary>
    static Topologies Topologies => HostMapApplicationServices.Application.Projects.Cast<ProjectModel>().Single(p => p.Active).Topologies;
    static TopologyModel Make(string name, TopologyTypes type, params ObjectId[] ids)
    {
        Topologies.Create(name, Ids(ids), type);
        var t = Topologies[name];
        t.Open(OpenMode.ForWrite);
        return t;
    }
    TopologyModel Net() => Make("net", TopologyTypes.Linear, ab, bd, ac, cd);
    TopologyModel Squares() => Make("sq", TopologyTypes.Polygon, sq1, sq2, c1, c2);
    /// <summary>
    /// Nodes are indexed in the order their points first appear across ab, bd, ac and cd: 0 is A, 1
    /// is B, 2 is D and 3 is C.
    /// </summary>
    static Node At(TopologyModel t, int i) => t.GetNodes()[i];
    static int Code(Action a) => Assert.Throws<MapException>(a).ErrorCode;

    [Fact]
    public void CreatesTopologiesAndFindsThemByName()
    {
        Topologies.Create("lines", Ids(ab, bd), Ids(), Ids(), TopologyTypes.Linear, CreateOptions.HighlightErrors, 0.5);
        Assert.True(Topologies.Exists("lines"));
        // Repeated lookups by name return the cached wrapper.
        Assert.Same(Topologies["lines"], Topologies["lines"]);
        Assert.Equal("lines", Topologies["lines"].Name);
        Assert.False(Topologies.Exists("other"));
        Assert.False((CreateOptions.HighlightErrors | CreateOptions.StopAtMultipleCentroid).HasFlag(CreateOptions.HighlightSliverPolygons));
        // An unknown name throws from the indexer, while Exists returns false.
        Assert.Throws<IndexOutOfRangeException>(() => Topologies["other"]);
        // Reusing a name fails with ErrorTopologyExist.
        Assert.Equal((int)ErrorCode.ErrorTopologyExist, Code(() => Topologies.Create("lines", Ids(ac), TopologyTypes.Linear)));
        // A rejected create leaves no topology behind under its name.
        Assert.Equal((int)ErrorCode.ErrorTopologyInvalidEntityType, Code(() => Topologies.Create("bad", Ids(ab), Ids(c1), Ids(ac), TopologyTypes.Polygon)));
        Assert.False(Topologies.Exists("bad"));
    }

    [Fact]
    public void TopologiesBelongToTheirDrawingsProject()
    {
        Net();
        // Opening a second drawing makes it active, and its project has no topology named net
        // until SWITCH 1 returns to the first drawing.
        Host.Open(null);
        Assert.False(Topologies.Exists("net"));
        Host.Type("SWITCH 1");
        Assert.True(Topologies.Exists("net"));
    }

    [Fact]
    public void OpenCloseRefreshAndState()
    {
        var t = Net();
        Assert.Equal(Status.OpenForWrite, t.Status);
        Assert.True(t.IsLinearType); Assert.False(t.IsPolygonType); Assert.Equal(TopologyTypes.Linear, t.Type);
        Assert.Equal(4, t.GetEntityIds().Count);
        // After Close, reading nodes fails with ErrorTopologyNotLoaded until the topology is
        // opened again.
        t.Close();
        Assert.Equal(Status.Closed, t.Status);
        Assert.Equal((int)ErrorCode.ErrorTopologyNotLoaded, Code(() => t.GetNodes()));
        t.Open(OpenMode.ForRead);
        // Opening an already loaded topology returns an error code instead of throwing.
        Assert.Equal((int)ErrorCode.ErrorTopologyLoaded, t.Open(OpenMode.ForWrite, true, false));
        // While the topology is open for read, edits are rejected, both through a method and
        // through a property setter.
        Assert.Equal((int)ErrorCode.ErrorTopologyNotOpenForWrite, Code(() => t.DeleteEdge(1)));
        Assert.Equal((int)ErrorCode.ErrorTopologyNotOpenForWrite, Code(() => t.GetFullEdges()[0].Direction = FullEdgeDirection.Forward));
        Assert.False(t.NeedsRefresh);
        ((AcadLWPolyline)ms.Item(1)).Coordinates = new double[] { 10, 0, 30, 0 };
        Assert.True(t.NeedsRefresh);
        t.Refresh();
        Assert.False(t.NeedsRefresh);
        // After the refresh the edge measures 20. There are 5 nodes, because D still ends cd and
        // (30,0) adds a new node.
        Assert.Equal(20, t.GetFullEdges()[1].Length);
        Assert.Equal(5, t.GetNodes().Count);
        // Item 0 is ab. Deleting it leaves three source entities after the refresh.
        ms.Item(0).Delete();
        Assert.True(t.NeedsRefresh);
        t.Refresh();
        Assert.Equal(3, t.GetEntityIds().Count);
        // 300 is rejected as a colour with ErrorTopologyInvalidColor.
        Assert.Equal((int)ErrorCode.ErrorTopologyInvalidColor, Code(() => t.ShowGeometry(300)));
    }

    [Fact]
    public void EdgesAndNodesComeFromTheDrawing()
    {
        var t = Net();
        var nodes = t.GetNodes();
        Assert.Equal(4, nodes.Count);
        Assert.Equal(4, t.GetFullEdges().Count);
        // A, B, C and D each join exactly two of the four polylines.
        Assert.Equal(new[] { 2, 2, 2, 2 }, nodes.Cast<Node>().Select(n => n.GetEdges().Count));
        // The total length is 10 + 10 for the lower route plus two diagonals of √200 each, about
        // 48.28.
        Assert.Equal(20 + 2 * Math.Sqrt(200), t.GetFullEdges().Cast<FullEdge>().Sum(e => e.Length), 6);
        var s = Squares();
        Assert.True(s.IsComplete);
        var polys = s.GetPolygons();
        Assert.Equal(2, polys.Count);
        var ring = polys[0].GetBoundary()[0];
        Assert.True(ring.IsExterior);
        // Each square's boundary is one exterior ring made of a single edge, with area 100 and
        // perimeter 40.
        Assert.Equal(1, ring.GetEdges().Count);
        Assert.Equal(100, polys[0].Area); Assert.Equal(40, polys[0].Perimeter); Assert.Equal(40, ring.Length);
        Assert.Equal(0, polys[0].GetHierarchicalChildren().Count);
        Assert.Equal(2, s.GetNodes().Count);
    }

    [Fact]
    public void NetworkAttributesKeepWhatIsSet()
    {
        var t = Net();
        var e = t.GetFullEdges()[0];
        // For edge A-B, GetResistance(true) starts at the edge's length, 10.
        Assert.Equal(10, e.GetResistance(true));
        e.Direction = FullEdgeDirection.Backward;
        e.SetResistance(false, 3);
        Assert.Equal(FullEdgeDirection.Backward, t.GetFullEdges()[0].Direction);
        Assert.Equal(3, t.GetFullEdges()[0].GetResistance(false));
        // The resistance set on the full edge shows up as the lowest resistance among the
        // half-edges at A and B.
        Assert.Equal(3, At(t, 0).GetEdges().Cast<HalfEdge>().Concat(At(t, 1).GetEdges().Cast<HalfEdge>()).Min(h => h.Resistance));
        var n = At(t, 0);
        n.Resistance = 4; n.Moveable = true;
        Assert.Equal(4, At(t, 0).Resistance); Assert.True(At(t, 0).Moveable);
        // A negative node resistance is rejected with ErrorBadInput.
        Assert.Equal((int)ErrorCode.ErrorBadInput, Code(() => n.Resistance = -1));
    }

    [Fact]
    public void DeletionKeepsTheCollectionsConsistent()
    {
        var t = Net();
        var b = At(t, 1);
        // Deleting B removes its edges ab and bd. That leaves 3 nodes and 2 edges, A with only its
        // edge to C, and 2 source entities.
        t.DeleteNode(b);
        Assert.Equal(3, t.GetNodes().Count);
        Assert.Equal(2, t.GetFullEdges().Count);
        Assert.Equal(1, At(t, 0).GetEdges().Count);
        Assert.False(t.GetNodes().Contains(b));
        Assert.Equal(2, t.GetEntityIds().Count);
        // Deleting a node that is already gone fails with ErrorTopologyIdNotExist.
        Assert.Equal((int)ErrorCode.ErrorTopologyIdNotExist, Code(() => t.DeleteNode(b)));
        t.DeleteEdge(3);
        Assert.Equal(1, t.GetFullEdges().Count);
        // Refresh does not bring back the deleted edge from the drawing.
        t.Refresh();
        Assert.Equal(1, t.GetFullEdges().Count);
    }

    [Fact]
    public void PolygonsAreDeletedAddedAndMerged()
    {
        var s = Squares();
        s.DeletePolygon(s.GetPolygons()[1]);
        Assert.Equal(1, s.GetPolygons().Count);
        // Adding sq2 again restores the second polygon. A line cannot build a polygon and fails
        // with ErrorTopologyBuildPolygon.
        s.AddPolygons(Ids(sq2));
        Assert.Equal(2, s.GetPolygons().Count);
        Assert.Equal((int)ErrorCode.ErrorTopologyBuildPolygon, Code(() => s.AddPolygons(Ids(ab))));
        s.MergePolygons(s.GetPolygons()[0], s.GetPolygons()[1]);
        var p = s.GetPolygons();
        Assert.Equal(1, p.Count);
        // Merging the two squares gives one polygon of area 200 whose ring has both edges.
        Assert.Equal(200, p[0].Area); Assert.Equal(2, p[0].GetBoundary()[0].GetEdges().Count);
        s.DeletePolygon(1);
        Assert.Equal(0, s.GetPolygons().Count);
        // Deleting the polygon keeps its two edges.
        Assert.Equal(2, s.GetFullEdges().Count);
    }

    [Fact]
    public void LeastCostPathTakesTheCheaperRoute()
    {
        var t = Net();
        var tp = new TraceParameters();
        Node a = At(t, 0), d = At(t, 2);
        // The lower route A-B-D costs 20 against about 28.28 via C. The path alternates node,
        // edge, node, edge, node, so there are 5 items, and item 2 is B.
        var path = t.TraceLeastCostPath(a, d, tp);
        Assert.Equal(5, path.Count);
        Assert.IsType<FullEdge>(path[1]);
        Assert.Equal(At(t, 1).UnmanagedObject, path[2].UnmanagedObject);
        var mid = new NodeCollection(); mid.Add(At(t, 3));
        // Requiring C as a stop forces the path through C.
        Assert.Equal(At(t, 3).UnmanagedObject, t.TraceBestPath(a, d, mid, tp)[2].UnmanagedObject);
        // Edge 1 is bd. Raising its resistance to 100 makes the route via C the cheaper one.
        t.GetFullEdges()[1].SetResistance(true, 100);
        Assert.Equal(At(t, 3).UnmanagedObject, t.TraceLeastCostPath(a, d, tp)[2].UnmanagedObject);
        Assert.Equal(7, t.TraceFlood(a, new FloodParameters()).Count);
        // Once every edge is backward, a flood from A reaches only A, and no path from A to D
        // exists.
        foreach (FullEdge e in t.GetFullEdges()) e.Direction = FullEdgeDirection.Backward;
        Assert.Equal(1, t.TraceFlood(a, new FloodParameters()).Count);
        Assert.Equal((int)ErrorCode.ErrorTopologyTraceNoPath, Code(() => t.TraceLeastCostPath(a, d, tp)));
    }

    [Fact]
    public void MarkerStylesCheckTypeAndColour()
    {
        var m = Net().MarkerStyles;
        m.SetMarkerSize(5);
        m.SetTopologyMissingCentroidMarker(TopologyMarkType.MarkSquare, 1);
        // Marker type 9 falls outside TopologyMarkType, and colour 999 is rejected.
        Assert.Equal((int)ErrorCode.ErrorTopologyInvalidMarkerType, Code(() => m.SetTopologyIntersectionMarker((TopologyMarkType)9, 1)));
        Assert.Equal((int)ErrorCode.ErrorTopologyInvalidColor, Code(() => m.SetTopologyIncompleteAreaMarker(TopologyMarkType.MarkOctagon, 999)));
    }

    [Fact]
    public void OverlayMakesTheNamedTopology()
    {
        var s = Squares(); var n = Net();
        // Union creates a new topology named u with the given description; a default
        // ObjectDataTable is passed.
        s.Union(n, "u", "union", default(ObjectDataTable));
        var u = Topologies["u"];
        Assert.Equal("union", u.Description);
        u.Open(OpenMode.ForRead);
        Assert.Equal(2, u.GetPolygons().Count);
        // Overlaying onto an existing name fails, and so does overlaying a topology with itself.
        Assert.Equal((int)ErrorCode.ErrorTopologyExist, Code(() => s.Clip(n, "u", "", default(ObjectDataTable))));
        Assert.Equal((int)ErrorCode.ErrorTopologyOverlayItself, Code(() => s.Erase(s, "e", "", default(ObjectDataTable))));
        var d = OverlayData.Create();
        d.ColumnType = DataType.Character;
        // Assign copies ColumnType into the new OverlayData and returns it.
        Assert.Equal(DataType.Character, ((OverlayData)new OverlayData().Assign(d)).ColumnType);
    }

    [Fact]
    public void CleanSessionAndActionListReportAdsErrors()
    {
        using (var v = new Variable())
        using (var a = new Variable())
        {
            // Inserting at index 0 with type 3 reads back 3. After the one entry is deleted, a
            // second delete throws with AdsErrorCode -5001.
            v.InsertActionToList(0, 3, a);
            Assert.Equal(3, v.GetActionTypeAt(0, a));
            Assert.NotNull(v.List());
            v.DeleteActionFromList(0);
            Assert.Equal(-5001, Assert.Throws<MapTopologyException>(() => v.DeleteActionFromList(0)).AdsErrorCode);
        }
        using (var c = new TopologyClean())
        {
            // GroupNext before Start throws. After Start, one GroupNext completes the session, and
            // GroupFix then throws.
            Assert.Throws<MapTopologyException>(() => c.GroupNext());
            c.Start();
            c.GroupNext();
            Assert.True(c.Completed);
            Assert.Throws<MapTopologyException>(() => c.GroupFix());
            c.End();
        }
    }

    [Fact]
    public void ProjectKeepsObjectFilters()
    {
        var filters = HostMapApplicationServices.Application.Projects.Cast<ProjectModel>().Single(p => p.Active).Filters;
        var f = new BasicFilter();
        filters.Add(f);
        // The filter is changed after it is added, and the copy read back by index shows those
        // changes.
        f.Active = true;
        f.LayerStatusMask = BasicFilter.LayerStatus.IncludeOffLayers | BasicFilter.LayerStatus.IncludeLockedLayers;
        var g = (BasicFilter)filters[filters.IndexOf(f)];
        Assert.True(g.Active);
        Assert.Equal(BasicFilter.LayerStatus.IncludeOffLayers | BasicFilter.LayerStatus.IncludeLockedLayers, g.LayerStatusMask);
        g.ResetLayers();
        // ResetLayers leaves the filter with no layers, and removing the filter empties the
        // collection.
        Assert.Empty(g.GetLayers());
        filters.Remove(f);
        Assert.Equal(0, filters.Count);
    }
}
