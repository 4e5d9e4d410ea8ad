/*
 * Covers queries on the active project and the query object types. It tests loading a query file
 * as the current query, editing a QueryBranch operand list with index checks, grouping and
 * cloning, building every location boundary kind, and the PolylineVertexCollection list contract.
 * Project restarts the host with one drawing and returns its active project. Fails asserts that an
 * action throws a MapException with the given code.
 */
using System;
using System.IO;
using System.Linq;
using Autodesk.AutoCAD;
using Autodesk.AutoCAD.Geometry;
using Autodesk.Gis.Map;
using Autodesk.Gis.Map.Project;
using Autodesk.Gis.Map.Query;
using Xunit;

[Collection("Host")]
public class QueryTests
{
    /// <summary>
    /// Each call restarts the host, so every query test begins from a freshly opened drawing.
    /// </summary>
    internal static ProjectModel Project() { Host.Start(); return HostMapApplicationServices.Application.Projects.Cast<ProjectModel>().Single(p => p.Active); }
    internal static void Fails(int code, Action a) => Assert.Equal(code, Assert.Throws<MapException>(a).ErrorCode);

    [Fact]
    public void LoadAQueryFileAsTheCurrentQuery()
    {
        var p = Project();
        string f = Path.GetTempFileName();
        // An empty temporary file loads as the current query.
        p.LoadExternalQuery(f);
        var q = p.CurQuery;
        Assert.Same(q, p.CurQuery);
        // CreateQuery returns a new query without replacing the current one.
        Assert.NotSame(q, p.CreateQuery());
        Assert.Same(q, p.CurQuery);
        File.Delete(f);
        // After the file is deleted, reloading it fails with code 21, as does loading a directory
        // path.
        Fails(21, () => q.Load(f));
        Fails(21, () => p.LoadExternalQuery(Path.GetTempPath()));
        // Even though the external load failed, CurQuery now returns a different object from
        // before.
        Assert.NotSame(q, p.CurQuery);
    }

    [Fact]
    public void BuildAQueryTree()
    {
        QueryBranch root = QueryBranch.Create(), a = QueryBranch.Create(), b = QueryBranch.Create();
        root.AppendOperand(a);
        root.AppendOperand(b);
        // After the insert at 0 the operands are [new, a, b]. The substitution at index 2 then
        // replaces b, giving [new, a, new2].
        root.InsertOperand(0, QueryBranch.Create());
        root.SubstituteOperand(2, QueryBranch.Create());
        // Group takes a start index and a count: it folds operands 1 and 2 into one group, leaving
        // 2 operands, and Ungroup(1) spreads them back out to 3.
        root.Group(1, 2);
        Assert.Equal(2, root.OperandCount);
        root.Ungroup(1);
        Assert.Equal(3, root.OperandCount);
        root.RemoveOperand(0);
        Assert.Equal(2, root.OperandCount);
    }

    [Fact]
    public void OperandIndexesAreCheckedAndGroupsNest()
    {
        QueryBranch root = QueryBranch.Create(), sub = QueryBranch.Create();
        // With no operands, removing index 0 fails. Inserting at index 1 also fails, because only
        // index 0, the current count, is allowed.
        Fails(11, () => root.RemoveOperand(0));
        Fails(11, () => root.InsertOperand(1, sub));
        // A branch may not contain itself, directly or through a child, as the append of root into
        // sub below also shows.
        Fails(11, () => root.AppendOperand(root));
        root.InsertOperand(0, sub);
        root.InsertOperand(1, QueryBranch.Create());
        // The inserts at 0, 1 and 2 each use the current count as the index, which is allowed, and
        // leave three operands.
        root.InsertOperand(2, QueryBranch.Create());
        Fails(11, () => sub.AppendOperand(root));
        Fails(11, () => root.SubstituteOperand(3, QueryBranch.Create()));
        Fails(11, () => root.RemoveOperand(-1));
        // With three operands, Group(2, 2) runs past the end and Group(0, 0) is empty, so both are
        // rejected.
        Fails(11, () => root.Group(2, 2));
        Fails(11, () => root.Group(0, 0));
        Fails(11, () => root.Ungroup(3));
        // Grouping all three leaves one operand. The first Ungroup restores [sub, x, y]. The
        // second ungroups sub, which has no operands, so the count drops to 2.
        root.Group(0, 3);
        Assert.Equal(1, root.OperandCount);
        root.Ungroup(0);
        root.Ungroup(0);
        Assert.Equal(2, root.OperandCount);
    }

    [Fact]
    public void AQueryCloneHasItsOwnOperands()
    {
        QueryBranch root = QueryBranch.Create(), sub = QueryBranch.Create();
        sub.AppendOperand(QueryBranch.Create());
        root.AppendOperand(sub);
        // Clone copies the operands deeply, so the child appended to sub afterwards shows up only
        // in the original.
        var copy = (QueryBranch)root.Clone();
        sub.AppendOperand(QueryBranch.Create());
        // Ungrouping sub gives root its two children, while the copy's sub still has its one
        // child.
        root.Ungroup(0);
        copy.Ungroup(0);
        Assert.Equal(2, root.OperandCount);
        Assert.Equal(1, copy.OperandCount);
    }

    [Fact]
    public void MakeEachBoundaryAndCloneIt()
    {
        var u = Project().MapUtility;
        var pts = new Point3dCollection(new[] { new Point3d(0, 0, 0), new Point3d(5, 0, 0), new Point3d(5, 5, 0) });
        var vs = new PolylineVertexCollection();
        foreach (var pt in pts) vs.Add(new PolylineVertex(pt, 0));
        var n = new Vector3d(0, 0, 1);
        // Every MapUtility factory except NewAllBoundary is called both with arguments and
        // without. These are followed by the static Create of each of ten types, including
        // PointBoundary, which has no factory here.
        LocationBoundary[] made =
        {
            u.NewAllBoundary(), u.NewCircleBoundary(pts[0], 2), u.NewCircleBoundary(), u.NewFenceBoundary(pts), u.NewFenceBoundary(),
            u.NewBufferFenceBoundary(pts, 1), u.NewBufferFenceBoundary(), u.NewPolygonBoundary(pts), u.NewPolygonBoundary(),
            u.NewWindowBoundary(pts[0], pts[2]), u.NewWindowBoundary(), u.NewPolylineBoundary(vs, n, false), u.NewPolylineBoundary(),
            u.NewBufferPolylineBoundary(vs, n, true, 1), u.NewBufferPolylineBoundary(), u.NewClosedPolylineBoundary(vs, n), u.NewClosedPolylineBoundary(),
            AllBoundary.Create(), PointBoundary.Create(), CircleBoundary.Create(), FenceBoundary.Create(), BufferFenceBoundary.Create(),
            PolygonBoundary.Create(), WindowBoundary.Create(), PolylineBoundary.Create(), BufferPolylineBoundary.Create(), ClosedPolylineBoundary.Create(),
        };
        Type[] kinds = { typeof(AllBoundary), typeof(CircleBoundary), typeof(FenceBoundary), typeof(BufferFenceBoundary), typeof(PolygonBoundary),
            typeof(WindowBoundary), typeof(PolylineBoundary), typeof(BufferPolylineBoundary), typeof(ClosedPolylineBoundary) };
        // The expected sequence is AllBoundary, then each of the other eight kinds twice, then
        // AllBoundary, PointBoundary and the eight kinds once more.
        Assert.Equal(kinds.Take(1).Concat(kinds.Skip(1).SelectMany(k => new[] { k, k })).Concat(kinds.Take(1)).Concat(new[] { typeof(PointBoundary) }).Concat(kinds.Skip(1)), made.Select(b => b.GetType()));
        foreach (var b in made)
        {
            // The clone is made before the source is disposed. It must keep its own native object
            // and its type, and it must clone again.
            var c = (LocationBoundary)b.Clone();
            b.Dispose();
            Assert.IsType(b.GetType(), c);
            Assert.NotEqual(IntPtr.Zero, c.UnmanagedObject);
            Assert.IsType(b.GetType(), c.Clone());
        }
    }

    [Fact]
    public void VertexCollectionEdges()
    {
        var vs = new PolylineVertexCollection();
        PolylineVertex a = new PolylineVertex(new Point3d(1, 2, 0), 0), b = new PolylineVertex(new Point3d(3, 4, 0), 0.5);
        // Copying an empty collection into an empty array at index 0 must not throw.
        vs.CopyTo(new PolylineVertex[0], 0);
        // Current before any MoveNext throws.
        Assert.Throws<InvalidOperationException>(() => vs.GetEnumerator().Current);
        vs.Add(a);
        // Inserting at 0 gives [b, a].
        vs.Insert(0, b);
        // Vertices compare by value, and the operators handle null on either side.
        Assert.True(a == new PolylineVertex(new Point3d(1, 2, 0), 0) && a != b);
        Assert.True((PolylineVertex)null == null && null != a && !(a == null));
        // IndexOf finds a by value through an equal new vertex.
        Assert.Equal(1, vs.IndexOf(new PolylineVertex(new Point3d(1, 2, 0), 0)));
        var arr = new PolylineVertex[3];
        // Copying at offset 1 leaves slot 0 null. Copying at offset 2 would need four slots, so
        // that call throws ArgumentException.
        vs.CopyTo(arr, 1);
        Assert.Equal(new[] { null, b, a }, arr);
        Assert.Throws<ArgumentException>(() => vs.CopyTo(arr, 2));
        // Index 2 is past the two items.
        Assert.Throws<ArgumentOutOfRangeException>(() => vs[2]);
        vs.Remove(b);
        Assert.False(vs.Contains(b));
        vs.RemoveAt(0);
        Assert.Empty(vs);
    }
}
