/*
 * Holds rings as native pointers: setters and Add store UnmanagedObject, while every read builds a
 * new Ring wrapper with DisposableWrapper.Create, passing false.
 */
using System;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.Topology
{
	public sealed unsafe partial class RingCollection
	{
		public RingCollection() : base((IntPtr)Module1.NewArray<NativeRingArray>(), true) { }
		public int Count => Module1.Items(GetImpObj()).Count;
		public Ring this[int i] { get => (Ring)DisposableWrapper.Create(typeof(Ring), (IntPtr)Module1.Items(GetImpObj())[i], false); set => Module1.Items(GetImpObj())[i] = value.UnmanagedObject; }
		public int Add(Ring v) { Module1.Items(GetImpObj()).Add(v.UnmanagedObject); return Count - 1; }
		/// <summary>
		/// Matching compares native pointers, so a fresh wrapper of a ring is still found, and Add
		/// returns Count - 1.
		/// </summary>
		public bool Contains(Ring v) => IndexOf(v) >= 0;
		public int IndexOf(Ring v) => Module1.Items(GetImpObj()).IndexOf(v.UnmanagedObject);
		public void Insert(int i, Ring v) => Module1.Items(GetImpObj()).Insert(i, v.UnmanagedObject);
		public void Remove(Ring v) => Module1.Items(GetImpObj()).Remove(v.UnmanagedObject);
		private partial class Enumerator { public object Current => m_col[m_i]; }
	}
}
