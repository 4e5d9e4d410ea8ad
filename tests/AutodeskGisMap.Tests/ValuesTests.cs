/*
 * Tests, run in the "Host" collection, that cover object-data field definitions and records, how
 * MapValue reads back as other kinds, MapObjectId equality and hashing, and IList behaviour on
 * three collection types. Project() and Fails come from QueryTests.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Geometry;
using Autodesk.AutoCAD.Runtime;
using Autodesk.Gis.Map.Constants;
using Autodesk.Gis.Map.ObjectData;
using Autodesk.Gis.Map.Query;
using Autodesk.Gis.Map.Utilities;
using Xunit;

[Collection("Host")]
public class ValuesTests
{
    [Fact]
    public void DefineObjectDataFields()
    {
        var defs = QueryTests.Project().MapUtility.NewODFieldDefinitions();
        Assert.NotNull(defs.Add("Name", "owner", DataType.Character, 0).Clone());
        defs.Add("Area", "m2", DataType.Real, -1);
        // The clone is independent: "Use" then goes into copy as Character and into defs as
        // Integer, and both adds succeed.
        var copy = defs.Clone();
        copy.Add("Use", "", DataType.Character, 5);
        defs.Add("Use", "", DataType.Integer, 1);
        // copy already holds "Name" and "Area", so these lower-case adds are expected to fail,
        // meaning names clash regardless of case.
        QueryTests.Fails(20, () => copy.Add("name", "", DataType.Integer, 0));
        QueryTests.Fails(20, () => copy.Add("area", "", DataType.Real, 0));
        // A fresh collection accepts "Name" again, so the clash applies only within one
        // collection.
        FieldDefinitions.Create().Add("Name", "", DataType.Real, 0);
        // Each Create overload is checked, and its clone must wrap a different unmanaged object.
        foreach (var f in new[] { FieldDefinition.Create("P", "", new Point3d(1, 2, 3)), FieldDefinition.Create("S", "", "x"), FieldDefinition.Create("D", "", 1.5),
            FieldDefinition.Create("I", "", 7), FieldDefinition.Create("V", "", new MapValue(8)), FieldDefinition.Create("T", "", DataType.Point) })
            Assert.NotEqual(f.UnmanagedObject, f.Clone().UnmanagedObject);
    }

    [Fact]
    public void AnObjectDataRecordKeepsItsProjectUntilInit()
    {
        var p = QueryTests.Project();
        var r = Autodesk.Gis.Map.ObjectData.Record.Create();
        r.Project = p;
        Assert.Same(p, r.Project);
        // A clone carries the Project over.
        Assert.Same(p, r.Clone().Project);
        // Init clears the Project set above.
        r.Init();
        Assert.Null(r.Project);
    }

    [Fact]
    public void ValuesReadBackByKind()
    {
        var i = new MapValue(100000);
        Assert.Equal(100000, i.Int32Value);
        Assert.Equal(100000.0, i.DoubleValue);
        Assert.Equal("100000", i.StrValue);
        var d = new MapValue(2.5);
        Assert.Equal(2.5, d.DoubleValue);
        // Reading 2.5 as Int16 is expected to give 2.
        Assert.Equal((short)2, d.Int16Value);
        Assert.Equal("2.5", d.StrValue);
        Assert.Equal("text", new MapValue("text").StrValue);
    }

    [Fact]
    public void ObjectIdsEqualByValueAndHashAlike()
    {
        var a = new MapObjectId(new MapId { OldId = 3 }, new ObjectId((IntPtr)42));
        var other = new MapObjectId(new MapId { OldId = 3 }, new ObjectId((IntPtr)43));
        var c = a.Clone(true);
        // Clone(true) gives an equal but separate instance with the same hash and drawing id.
        Assert.True(a.Equals(c) && !ReferenceEquals(a, c));
        Assert.Equal(a.GetHashCode(), c.GetHashCode());
        Assert.Equal(3UL, c.DrawingId.OldId);
        Assert.False(a.Equals(other) || a.Equals(null) || a.Equals("x"));
        // Init copies a's ids into other, so the set below keeps a single element.
        other.Init(a);
        Assert.Single(new HashSet<MapObjectId> { a, c, other });
        // NullId resets DrawingId to 0 and ends equality with a.
        c.NullId();
        Assert.False(c.Equals(a));
        Assert.Equal(0UL, c.DrawingId.OldId);
    }

    /// <summary>
    /// Unwraps a DisposableWrapper to its unmanaged object, so wrapped items compare by what they
    /// wrap rather than by managed instance.
    /// </summary>
    static object K(object o) => o is DisposableWrapper w ? w.UnmanagedObject : o;

    [Fact]
    public void CollectionsAsLists()
    {
        var lists = new (IList l, object[] xs)[]
        {
            (new LongCollection(), new object[] { 1, 2, 3 }),
            (new MapValueCollection(), new object[] { new MapValue(1), new MapValue("b"), new MapValue(3.0) }),
            (new QueryUnitCollection(), new object[] { QueryBranch.Create(), QueryBranch.Create(), QueryBranch.Create() }),
        };
        foreach (var (l, xs) in lists)
        {
            // Copying an empty list into a zero-length array at index 0 must not throw.
            l.CopyTo(new object[0], 0);
            var e = l.GetEnumerator();
            Assert.False(e.MoveNext());
            Assert.Throws<InvalidOperationException>(() => e.Current);
            // Add returns the new index. The inserts at 0 and 2 then restore the order of xs.
            Assert.Equal(0, l.Add(xs[1]));
            l.Insert(0, xs[0]);
            l.Insert(2, xs[2]);
            Assert.Equal(xs.Select(K), l.Cast<object>().Select(K));
            var arr = new object[4];
            l.CopyTo(arr, 1);
            // Copying at offset 1 leaves arr[0] null.
            Assert.Equal(new object[] { null }.Concat(xs).Select(K), arr.Select(K));
            // From offset 2, three items need slots 2 to 4, but arr has only four slots (0 to 3).
            Assert.Throws<ArgumentException>(() => l.CopyTo(arr, 2));
            Assert.Throws<ArgumentOutOfRangeException>(() => l[3]);
            Assert.IsType(xs[2].GetType(), l[2]);
            // QueryUnitCollection skips IndexOf and Remove and drops its last item with RemoveAt
            // instead.
            if (!(l is QueryUnitCollection))
            {
                Assert.Equal(2, l.IndexOf(xs[2]));
                l.Remove(xs[2]);
                Assert.False(l.Contains(xs[2]));
            }
            else l.RemoveAt(2);
            l.RemoveAt(0);
            // Once the first and third items are gone, the middle one is at index 0.
            Assert.Equal(K(xs[1]), K(l[0]));
            l.Clear();
            Assert.Empty(l);
        }
        new LongCollection().CopyTo(new int[0], 0);
    }
}
