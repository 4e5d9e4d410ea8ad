/*
 * Lets a managed collection of feature class properties sit over a native list of raw pointers.
 * Writes store each wrapper's UnmanagedObject, and reads wrap the stored pointer in a new
 * FeatureClassProperty.
 */
using System;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.Classification
{
	public sealed unsafe partial class FeatureClassPropertyCollection
	{
		public FeatureClassPropertyCollection() : base((IntPtr)Module1.NewArray<NativePropertyCollection>(), true) { }
		public int Count => Module1.Items(GetImpObj()).Count;
		/// <summary>
		/// Each read creates a fresh wrapper with autoDelete false, so disposing it leaves the
		/// native property alone. Two reads of one index give different wrapper objects.
		/// </summary>
		public FeatureClassProperty this[int i] { get => (FeatureClassProperty)DisposableWrapper.Create(typeof(FeatureClassProperty), (IntPtr)Module1.Items(GetImpObj())[i], false); set => Module1.Items(GetImpObj())[i] = value.UnmanagedObject; }
		public int Add(FeatureClassProperty v) { Module1.Items(GetImpObj()).Add(v.UnmanagedObject); return Count - 1; }
		public bool Contains(FeatureClassProperty v) => IndexOf(v) >= 0;
		/// <summary>
		/// Lookup compares native pointers, so a second wrapper around the same native property is
		/// still found.
		/// </summary>
		public int IndexOf(FeatureClassProperty v) => Module1.Items(GetImpObj()).IndexOf(v.UnmanagedObject);
		public void Insert(int i, FeatureClassProperty v) => Module1.Items(GetImpObj()).Insert(i, v.UnmanagedObject);
		public void Remove(FeatureClassProperty v) => Module1.Items(GetImpObj()).Remove(v.UnmanagedObject);
		private partial class Enumerator { public object Current => m_pCol[m_nIdx]; }
	}
}
