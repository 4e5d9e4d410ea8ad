/*
 * Holds topology nodes as native pointers: setters and Add store UnmanagedObject, while every read
 * builds a new Node wrapper with DisposableWrapper.Create, passing false.
 */
using System;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.Topology
{
	public sealed unsafe partial class NodeCollection
	{
		public NodeCollection() : base((IntPtr)Module1.NewArray<NativeNodeArray>(), true) { }
		public int Count => Module1.Items(GetImpObj()).Count;
		public Node this[int i] { get => (Node)DisposableWrapper.Create(typeof(Node), (IntPtr)Module1.Items(GetImpObj())[i], false); set => Module1.Items(GetImpObj())[i] = value.UnmanagedObject; }
		public int Add(Node v) { Module1.Items(GetImpObj()).Add(v.UnmanagedObject); return Count - 1; }
		/// <summary>
		/// Matching compares native pointers, so a fresh wrapper of a node is still found, and Add
		/// returns Count - 1.
		/// </summary>
		public bool Contains(Node v) => IndexOf(v) >= 0;
		public int IndexOf(Node v) => Module1.Items(GetImpObj()).IndexOf(v.UnmanagedObject);
		public void Insert(int i, Node v) => Module1.Items(GetImpObj()).Insert(i, v.UnmanagedObject);
		public void Remove(Node v) => Module1.Items(GetImpObj()).Remove(v.UnmanagedObject);
		private partial class Enumerator { public object Current => m_col[m_i]; }
	}
}
