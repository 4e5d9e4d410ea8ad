using System;
using System.Collections;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;
using Autodesk.Gis.Map.Query;

namespace Autodesk.Gis.Map.Utilities
{
	public sealed unsafe partial class LongCollection
	{
		public LongCollection() : base((IntPtr)Module1.NewArray<NativeLongList>(), true) { }
		public int Count => Module1.Items(GetImpObj()).Count;
		public int this[int i] { get => (int)Module1.Items(GetImpObj())[i]; set => Module1.Items(GetImpObj())[i] = value; }
		public int Add(int v) { Module1.Items(GetImpObj()).Add(v); return Count - 1; }
		public bool Contains(int v) => IndexOf(v) >= 0;
		public int IndexOf(int v) => Module1.Items(GetImpObj()).IndexOf(v);
		public void Insert(int i, int v) => Module1.Items(GetImpObj()).Insert(i, v);
		public void Remove(int v) => Module1.Items(GetImpObj()).Remove(v);
		public void Clear() => Module1.Items(GetImpObj()).Clear();
		object IList.this[int i] { get => this[i]; set => this[i] = (int)value; }
		private partial class Enumerator { public object Current => Collections.At(m_col, m_i); }
	}
	public sealed unsafe partial class MapValueCollection
	{
		public MapValueCollection() : base((IntPtr)Module1.NewArray<EntryArray>(), true) { }
		public int Count => Module1.Items(GetImpObj()).Count;
		public MapValue this[int i] { get => (MapValue)DisposableWrapper.Create(typeof(MapValue), (IntPtr)Module1.Items(GetImpObj())[i], false); set => Module1.Items(GetImpObj())[i] = value.UnmanagedObject; }
		public int Add(MapValue v) { Module1.Items(GetImpObj()).Add(v.UnmanagedObject); return Count - 1; }
		public void Insert(int i, MapValue v) => Module1.Items(GetImpObj()).Insert(i, v.UnmanagedObject);
		public bool Contains(MapValue v) => IndexOf(v) >= 0;
		public int IndexOf(MapValue v) => Module1.Items(GetImpObj()).IndexOf(v.UnmanagedObject);
		public void Remove(MapValue v) => Module1.Items(GetImpObj()).Remove(v.UnmanagedObject);
		public void Clear() => Module1.Items(GetImpObj()).Clear();
		public void CopyTo(Array a, int i) => Collections.CopyTo(this, a, i);
		private partial class Enumerator { public object Current => Collections.At(m_col, m_i); }
	}
	public sealed unsafe partial class QueryUnitCollection
	{
		public QueryUnitCollection() : base((IntPtr)Module1.NewArray<QueryUnitCollectionImpl>(), true) { }
		public void Clear() => Module1.Items(GetImpObj()).Clear();
		public void RemoveAt(int i) => Module1.Items(GetImpObj()).RemoveAt(i);
		public void CopyTo(Array a, int i) => Collections.CopyTo(this, a, i);
		object IList.this[int i] { get => this[i]; set => this[i] = (QueryUnit)value; }
	}
	public sealed unsafe partial class MapObjectId
	{
		internal MapObjectId(MapObjectId other, bool autoDelete) : base((IntPtr)Module1.CopyObject(other.GetImpObj()), autoDelete) { }
		/// <summary>The id of an object in a drawing of the drawing set.</summary>
		public MapObjectId(MapId drawingId, ObjectId objectId) : base((IntPtr)Module1.NewObject<AcMapObjectId>(), true)
		{
			Module1.SetValue(GetImpObj(), "Drawing", drawingId.OldId);
			Module1.SetValue(GetImpObj(), "Object", objectId.OldId);
		}
	}
	static class Collections
	{
		internal static object At(IList c, int i) => i >= 0 && i < c.Count ? c[i] : throw new InvalidOperationException();
		internal static void CopyTo(ICollection c, Array a, int i)
		{
			if (a == null) throw new ArgumentNullException();
			if (i < 0) throw new ArgumentOutOfRangeException();
			if (a.Rank != 1 || c.Count + i > a.Length) throw new ArgumentException();
			Module1.CopyItems(c, a, i);
		}
	}
}
