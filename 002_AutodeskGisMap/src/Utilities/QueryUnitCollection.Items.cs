using System;
using Autodesk.Gis.Map.Query;

namespace Autodesk.Gis.Map.Utilities
{
	public sealed unsafe partial class QueryUnitCollection
	{
		public int Count => Module1.Items(GetImpObj()).Count;
		public QueryUnit this[int i] { get => (QueryUnit)Module1.Wrap(Module1.Items(GetImpObj())[i]); set => Module1.Items(GetImpObj())[i] = value.UnmanagedObject; }
		public int Add(QueryUnit v) { Module1.Items(GetImpObj()).Add(v.UnmanagedObject); return Count - 1; }
		public void Insert(int i, QueryUnit v) => Module1.Items(GetImpObj()).Insert(i, v.UnmanagedObject);
		private partial class Enumerator { public object Current => Collections.At(m_col, m_i); }
	}
}
