// Stand-in for the CAD host's Autodesk.AutoCAD.Geometry value types that part 002 passes through.
using System;
using System.Collections.Generic;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.AutoCAD.Geometry
{
    public struct Point3d
    {
        public Point3d(double x, double y, double z) { X = x; Y = y; Z = z; }
        public double X { get; }
        public double Y { get; }
        public double Z { get; }
        public override string ToString() => "(" + X + "," + Y + "," + Z + ")";
    }

    public struct Vector3d
    {
        public Vector3d(double x, double y, double z) { X = x; Y = y; Z = z; }
        public double X { get; }
        public double Y { get; }
        public double Z { get; }
    }

    public sealed class Point3dCollection : DisposableWrapper, IEnumerable<Point3d>
    {
        readonly List<Point3d> m_points = new List<Point3d>();
        public Point3dCollection() { }
        public Point3dCollection(Point3d[] points) { m_points.AddRange(points); }
        public int Count => m_points.Count;
        public Point3d this[int i] { get => m_points[i]; set => m_points[i] = value; }
        public int Add(Point3d p) { m_points.Add(p); return m_points.Count - 1; }
        public IEnumerator<Point3d> GetEnumerator() => m_points.GetEnumerator();
        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() => GetEnumerator();
    }
}
