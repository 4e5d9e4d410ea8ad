/*
 * Bridges RXClass wrappers to a native pointer list. The constructor creates a new native array
 * and passes true to the base, and members store or wrap UnmanagedObject pointers.
 */
using System;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.Classification
{
	public sealed unsafe partial class RXClassCollection
	{
		public RXClassCollection() : base((IntPtr)Module1.NewArray<NativeRXClassCollection>(), true) { }
		public int Count => Module1.Items(GetImpObj()).Count;
		/// <summary>
		/// The setter stores only the pointer. The returned wrappers use autoDelete false.
		/// </summary>
		public RXClass this[int i] { get => (RXClass)DisposableWrapper.Create(typeof(RXClass), (IntPtr)Module1.Items(GetImpObj())[i], false); set => Module1.Items(GetImpObj())[i] = value.UnmanagedObject; }
		public int Add(RXClass v) { Module1.Items(GetImpObj()).Add(v.UnmanagedObject); return Count - 1; }
		public bool Contains(RXClass v) => IndexOf(v) >= 0;
		/// <summary>
		/// Matching is by native pointer, not by wrapper identity.
		/// </summary>
		public int IndexOf(RXClass v) => Module1.Items(GetImpObj()).IndexOf(v.UnmanagedObject);
		public void Insert(int i, RXClass v) => Module1.Items(GetImpObj()).Insert(i, v.UnmanagedObject);
		public void Remove(RXClass v) => Module1.Items(GetImpObj()).Remove(v.UnmanagedObject);
		private partial class Enumerator { public object Current => m_pCol[m_nIdx]; }
	}
}
