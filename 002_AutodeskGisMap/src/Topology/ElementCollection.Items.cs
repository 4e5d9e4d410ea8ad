/*
 * Lists topology elements in a native pointer array: writes store each element's UnmanagedObject,
 * and reads wrap the stored pointer through Module1.Wrap.
 */
using System;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.Topology
{
	public sealed unsafe partial class ElementCollection
	{
		public ElementCollection() : base((IntPtr)Module1.NewArray<NativeElementArray>(), true) { }
		public int Count => Module1.Items(GetImpObj()).Count;
		public Element this[int i] { get => (Element)Module1.Wrap(Module1.Items(GetImpObj())[i]); set => Module1.Items(GetImpObj())[i] = value.UnmanagedObject; }
		public int Add(Element v) { Module1.Items(GetImpObj()).Add(v.UnmanagedObject); return Count - 1; }
		/// <summary>
		/// Matching compares native pointers, so two different wrappers of one element are treated
		/// as the same item; the enumerator's Current goes through the same indexer.
		/// </summary>
		public bool Contains(Element v) => IndexOf(v) >= 0;
		public int IndexOf(Element v) => Module1.Items(GetImpObj()).IndexOf(v.UnmanagedObject);
		public void Insert(int i, Element v) => Module1.Items(GetImpObj()).Insert(i, v.UnmanagedObject);
		public void Remove(Element v) => Module1.Items(GetImpObj()).Remove(v.UnmanagedObject);
		private partial class Enumerator { public object Current => m_col[m_i]; }
	}
}
