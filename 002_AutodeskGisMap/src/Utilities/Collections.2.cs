using System;
using Autodesk.AutoCAD.Runtime;
using Autodesk.Gis.Map.Query;

namespace Autodesk.Gis.Map.Utilities
{
	public sealed unsafe partial class LongCollection
	{
		public int Count => Module1.Items(GetImpObj()).Count;
		public int this[int i] { get => (int)Module1.Items(GetImpObj())[i]; set => Module1.Items(GetImpObj())[i] = value; }
		public int Add(int v) { Module1.Items(GetImpObj()).Add(v); return Count - 1; }
		public bool Contains(int v) => IndexOf(v) >= 0;
		public int IndexOf(int v) => Module1.Items(GetImpObj()).IndexOf(v);
		public void Insert(int i, int v) => Module1.Items(GetImpObj()).Insert(i, v);
		public void Remove(int v) => Module1.Items(GetImpObj()).Remove(v);
		public void Clear() => Module1.Items(GetImpObj()).Clear();
		object System.Collections.IList.this[int i] { get => this[i]; set => this[i] = (int)value; }
		private partial class Enumerator { public object Current => m_col[m_i]; }
	}
	public sealed unsafe partial class MapValueCollection
	{
		public int Count => Module1.Items(GetImpObj()).Count;
		public MapValue this[int i] { get => (MapValue)DisposableWrapper.Create(typeof(MapValue), (IntPtr)Module1.Items(GetImpObj())[i], false); set => Module1.Items(GetImpObj())[i] = value.UnmanagedObject; }
		public int Add(MapValue v) { Module1.Items(GetImpObj()).Add(v.UnmanagedObject); return Count - 1; }
		public void Insert(int i, MapValue v) => Module1.Items(GetImpObj()).Insert(i, v.UnmanagedObject);
		public void Clear() => Module1.Items(GetImpObj()).Clear();
		public void CopyTo(Array a, int i) => Module1.CopyItems(this, a, i);
		private partial class Enumerator { public object Current => m_col[m_i]; }
	}
	public sealed unsafe partial class QueryUnitCollection
	{
		public void Clear() => Module1.Items(GetImpObj()).Clear();
		public void RemoveAt(int i) => Module1.Items(GetImpObj()).RemoveAt(i);
		public void CopyTo(Array a, int i) => Module1.CopyItems(this, a, i);
		object System.Collections.IList.this[int i] { get => this[i]; set => this[i] = (QueryUnit)value; }
	}
}
namespace Autodesk.Gis.Map.Utilities
{
	public sealed unsafe partial class MapObjectId { internal MapObjectId(MapObjectId other, bool autoDelete) : base((IntPtr)Module1.CopyObject(other.GetImpObj()), autoDelete) { } }
}
