/*
 * Keeps polyline vertices in a native array reached through Module1.Items and offers list-style
 * members over it. Each PolylineVertex holds a copy of the native vertex data and compares by that
 * data.
 */
using System;
using Autodesk.AutoCAD.Geometry;

namespace Autodesk.Gis.Map.Query
{
	public sealed unsafe partial class PolylineVertexCollection
	{
		public PolylineVertexCollection() : base((IntPtr)Module1.NewArray<NativePolylineVertexArray>(), true) { }
		public int Count => Module1.Items(GetImpObj()).Count;
		public PolylineVertex this[int i] { get => (PolylineVertex)Module1.Items(GetImpObj())[i]; set => Module1.Items(GetImpObj())[i] = value; }
		/// <summary>
		/// Returns the index of the appended vertex: with two vertices already stored, the result
		/// is 2.
		/// </summary>
		public int Add(PolylineVertex v) { Module1.Items(GetImpObj()).Add(v); return Count - 1; }
		public bool Contains(PolylineVertex v) => IndexOf(v) >= 0;
		public int IndexOf(PolylineVertex v) => Module1.Items(GetImpObj()).IndexOf(v);
		public void Insert(int i, PolylineVertex v) => Module1.Items(GetImpObj()).Insert(i, v);
		public void Remove(PolylineVertex v) => Module1.Items(GetImpObj()).Remove(v);
		public void Clear() => Module1.Items(GetImpObj()).Clear();
		public void RemoveAt(int i) => Module1.Items(GetImpObj()).RemoveAt(i);
	}
	public partial class PolylineVertex
	{
		internal unsafe PolylineVertex(AcMapPolylineVertex* value) { unmgdData = *(NativePolylineVertex*)value; }
		public PolylineVertex(Point3d point, double bulge) { unmgdData.pt = new AcGePoint3d { x = point.X, y = point.Y, z = point.Z }; unmgdData.bulge = bulge; }
		/// <summary>
		/// Two vertices built separately from the same point and bulge are equal, and GetHashCode
		/// uses the same data, so hashing agrees with Equals.
		/// </summary>
		public override bool Equals(object obj) => obj is PolylineVertex v && unmgdData.Equals(v.unmgdData);
		public override int GetHashCode() => unmgdData.GetHashCode();
	}
}
