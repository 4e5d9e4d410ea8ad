/*
 * Holds polygons as native pointers: setters and Add store UnmanagedObject, while every read
 * builds a new Polygon wrapper with DisposableWrapper.Create, passing false.
 */
using System;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.Topology
{
	public sealed unsafe partial class PolygonCollection
	{
		public PolygonCollection() : base((IntPtr)Module1.NewArray<NativePolygonArray>(), true) { }
		public int Count => Module1.Items(GetImpObj()).Count;
		public Polygon this[int i] { get => (Polygon)DisposableWrapper.Create(typeof(Polygon), (IntPtr)Module1.Items(GetImpObj())[i], false); set => Module1.Items(GetImpObj())[i] = value.UnmanagedObject; }
		public int Add(Polygon v) { Module1.Items(GetImpObj()).Add(v.UnmanagedObject); return Count - 1; }
		/// <summary>
		/// Matching compares native pointers, so a fresh wrapper of a polygon is still found, and
		/// Add returns Count - 1.
		/// </summary>
		public bool Contains(Polygon v) => IndexOf(v) >= 0;
		public int IndexOf(Polygon v) => Module1.Items(GetImpObj()).IndexOf(v.UnmanagedObject);
		public void Insert(int i, Polygon v) => Module1.Items(GetImpObj()).Insert(i, v.UnmanagedObject);
		public void Remove(Polygon v) => Module1.Items(GetImpObj()).Remove(v.UnmanagedObject);
		private partial class Enumerator { public object Current => m_col[m_i]; }
	}
}
