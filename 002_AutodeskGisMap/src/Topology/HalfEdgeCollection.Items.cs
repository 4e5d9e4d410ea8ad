/*
 * Holds half edges as native pointers: setters and Add store UnmanagedObject, while every read
 * builds a new HalfEdge wrapper with DisposableWrapper.Create, passing false.
 */
using System;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.Topology
{
	public sealed unsafe partial class HalfEdgeCollection
	{
		public HalfEdgeCollection() : base((IntPtr)Module1.NewArray<HalfEdgeCollectionImp>(), true) { }
		public int Count => Module1.Items(GetImpObj()).Count;
		public HalfEdge this[int i] { get => (HalfEdge)DisposableWrapper.Create(typeof(HalfEdge), (IntPtr)Module1.Items(GetImpObj())[i], false); set => Module1.Items(GetImpObj())[i] = value.UnmanagedObject; }
		public int Add(HalfEdge v) { Module1.Items(GetImpObj()).Add(v.UnmanagedObject); return Count - 1; }
		/// <summary>
		/// Matching compares native pointers, so a fresh wrapper of an edge is still found, and Add
		/// returns Count - 1, the new index.
		/// </summary>
		public bool Contains(HalfEdge v) => IndexOf(v) >= 0;
		public int IndexOf(HalfEdge v) => Module1.Items(GetImpObj()).IndexOf(v.UnmanagedObject);
		public void Insert(int i, HalfEdge v) => Module1.Items(GetImpObj()).Insert(i, v.UnmanagedObject);
		public void Remove(HalfEdge v) => Module1.Items(GetImpObj()).Remove(v.UnmanagedObject);
		private partial class Enumerator { public object Current => m_col[m_i]; }
	}
}
