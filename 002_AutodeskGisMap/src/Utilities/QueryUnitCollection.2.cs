using System;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.Utilities
{
	public sealed unsafe partial class QueryUnitCollection
	{
		public int Count => Module1.Items(GetImpObj()).Count;
		public Autodesk.Gis.Map.Query.QueryUnit this[int i] { get => (Autodesk.Gis.Map.Query.QueryUnit)DisposableWrapper.Create(typeof(Autodesk.Gis.Map.Query.QueryUnit), (IntPtr)Module1.Items(GetImpObj())[i], false); set => Module1.Items(GetImpObj())[i] = value.UnmanagedObject; }
		public int Add(Autodesk.Gis.Map.Query.QueryUnit v) { Module1.Items(GetImpObj()).Add(v.UnmanagedObject); return Count - 1; }
		public void Insert(int i, Autodesk.Gis.Map.Query.QueryUnit v) => Module1.Items(GetImpObj()).Insert(i, v.UnmanagedObject);
		private partial class Enumerator { public object Current => m_col[m_i]; }
	}
}
