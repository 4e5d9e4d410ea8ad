/*
 * Constructs query location boundaries. Each parameterless constructor allocates the matching
 * native boundary, and each shaped constructor calls it first and then sets the shape's properties
 * by name. Point and vertex collections are flattened into arrays by the shared LocationBoundary
 * helpers before they are set, and the buffer variants add a Width on top of the plain shape.
 */
using System;
using System.Linq;
using Autodesk.AutoCAD.Geometry;

namespace Autodesk.Gis.Map.Query
{
	public unsafe partial class LocationBoundary
	{
		/// <summary>
		/// Copies the collection in enumeration order, so three points give a three-element array
		/// and an empty collection gives an empty one. The array, not the collection, is what gets
		/// set on the native object.
		/// </summary>
		internal static Point3d[] Points(Point3dCollection c) => c.Cast<Point3d>().ToArray();
		internal static PolylineVertex[] Vertices(PolylineVertexCollection c) => c.Cast<PolylineVertex>().ToArray();
	}
	public sealed unsafe partial class AllBoundary
	{
		public AllBoundary() : base((IntPtr)Module1.NewObject<AcMapAllBoundary>(), true) { }
	}
	public unsafe partial class PointBoundary
	{
		public PointBoundary() : base((IntPtr)Module1.NewObject<AcMapPointBoundary>(), true) { }
	}
	public sealed unsafe partial class CircleBoundary
	{
		public CircleBoundary() : base((IntPtr)Module1.NewObject<AcMapCircleBoundary>(), true) { }
		/// <summary>
		/// this() runs first, so the native circle exists before Center and Radius are written to
		/// it.
		/// </summary>
		public CircleBoundary(Point3d center, double radius) : this() { Module1.SetValue(GetImpObj(), "Center", center); Module1.SetValue(GetImpObj(), "Radius", radius); }
	}
	public unsafe partial class FenceBoundary
	{
		public FenceBoundary() : base((IntPtr)Module1.NewObject<AcMapFenceBoundary>(), true) { }
		public FenceBoundary(Point3dCollection points) : this() { Module1.SetValue(GetImpObj(), "Points", Points(points)); }
	}
	public sealed unsafe partial class BufferFenceBoundary
	{
		public BufferFenceBoundary() : base((IntPtr)Module1.NewObject<AcMapBufferFenceBoundary>(), true) { }
		public BufferFenceBoundary(Point3dCollection points, double width) : this() { Module1.SetValue(GetImpObj(), "Points", Points(points)); Module1.SetValue(GetImpObj(), "Width", width); }
	}
	public unsafe partial class PolygonBoundary
	{
		public PolygonBoundary() : base((IntPtr)Module1.NewObject<AcMapPolygonBoundary>(), true) { }
		public PolygonBoundary(Point3dCollection points) : this() { Module1.SetValue(GetImpObj(), "Points", Points(points)); }
	}
	public sealed unsafe partial class WindowBoundary
	{
		public WindowBoundary() : base((IntPtr)Module1.NewObject<AcMapWindowBoundary>(), true) { }
		/// <summary>
		/// A window is stored as a two-element "Points" array, point1 then point2.
		/// </summary>
		public WindowBoundary(Point3d point1, Point3d point2) : this() { Module1.SetValue(GetImpObj(), "Points", new[] { point1, point2 }); }
	}
	public unsafe partial class PolylineBoundary
	{
		public PolylineBoundary() : base((IntPtr)Module1.NewObject<AcMapPolylineBoundary>(), true) { }
		/// <summary>
		/// Normal and Closed are set alongside the flattened vertices; the buffered variant below
		/// sets the same three plus Width.
		/// </summary>
		public PolylineBoundary(PolylineVertexCollection vertices, Vector3d normal, bool isClosed) : this() { Module1.SetValue(GetImpObj(), "Vertices", Vertices(vertices)); Module1.SetValue(GetImpObj(), "Normal", normal); Module1.SetValue(GetImpObj(), "Closed", isClosed); }
	}
	public sealed unsafe partial class BufferPolylineBoundary
	{
		public BufferPolylineBoundary() : base((IntPtr)Module1.NewObject<AcMapBufferPolylineBoundary>(), true) { }
		public BufferPolylineBoundary(PolylineVertexCollection vertices, Vector3d normal, bool isClosed, double width) : this() { Module1.SetValue(GetImpObj(), "Vertices", Vertices(vertices)); Module1.SetValue(GetImpObj(), "Normal", normal); Module1.SetValue(GetImpObj(), "Closed", isClosed); Module1.SetValue(GetImpObj(), "Width", width); }
	}
	public sealed unsafe partial class ClosedPolylineBoundary
	{
		public ClosedPolylineBoundary() : base((IntPtr)Module1.NewObject<AcMapClosedPolylineBoundary>(), true) { }
		/// <summary>
		/// Closed is always set to true here, so this type cannot describe an open outline.
		/// </summary>
		public ClosedPolylineBoundary(PolylineVertexCollection vertices, Vector3d normal) : this() { Module1.SetValue(GetImpObj(), "Vertices", Vertices(vertices)); Module1.SetValue(GetImpObj(), "Normal", normal); Module1.SetValue(GetImpObj(), "Closed", true); }
	}
}
