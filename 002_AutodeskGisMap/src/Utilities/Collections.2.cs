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
namespace Autodesk.Gis.Map.Classification
{
	public sealed unsafe partial class FeatureClassErrorCodeCollection
	{
		public int Count => Module1.Items(GetImpObj()).Count;
		public FeatureClassErrorCode this[int i] { get => (FeatureClassErrorCode)Module1.Items(GetImpObj())[i]; set => Module1.Items(GetImpObj())[i] = value; }
		public int Add(FeatureClassErrorCode v) { Module1.Items(GetImpObj()).Add(v); return Count - 1; }
		public bool Contains(FeatureClassErrorCode v) => IndexOf(v) >= 0;
		public int IndexOf(FeatureClassErrorCode v) => Module1.Items(GetImpObj()).IndexOf(v);
		public void Insert(int i, FeatureClassErrorCode v) => Module1.Items(GetImpObj()).Insert(i, v);
		public void Remove(FeatureClassErrorCode v) => Module1.Items(GetImpObj()).Remove(v);
		int System.Collections.IList.IndexOf(object v) => Module1.Items(GetImpObj()).IndexOf(v);
		void System.Collections.IList.Insert(int i, object v) => Insert(i, (FeatureClassErrorCode)v);
		void System.Collections.IList.Remove(object v) => Remove((FeatureClassErrorCode)v);
		public void Clear() => Module1.Items(GetImpObj()).Clear();
		public void CopyTo(Array a, int i) => Module1.CopyItems(this, a, i);
		private partial class Enumerator { public object Current => m_pCol[m_nIdx]; }
	}
	public sealed unsafe partial class FeatureClassPropertyCollection { public void Clear() => Module1.Items(GetImpObj()).Clear(); }
	public sealed unsafe partial class RXClassCollection { public void Clear() => Module1.Items(GetImpObj()).Clear(); public void CopyTo(Array a, int i) => Module1.CopyItems(this, a, i); }
}
namespace Autodesk.Gis.Map.Topology
{
	public sealed unsafe partial class OverlayDataCollection
	{
		public int Count => Module1.Items(GetImpObj()).Count;
		public void Clear() => Module1.Items(GetImpObj()).Clear();
		public void CopyTo(Array a, int i) => Module1.CopyItems(this, a, i);
		private partial class Enumerator { public object Current => m_col[m_i]; }
	}
	public sealed unsafe partial class TopologySourceCollection
	{
		public int Count => Module1.Items(GetImpObj()).Count;
		public void Clear() => Module1.Items(GetImpObj()).Clear();
		public void RemoveAt(int i) => Module1.Items(GetImpObj()).RemoveAt(i);
		public void CopyTo(Array a, int i) => Module1.CopyItems(this, a, i);
	}
	public sealed unsafe partial class OverlayData { public object Clone() => new OverlayData((IntPtr)Module1.CopyObject(GetImpObj()), true); }
}
namespace Autodesk.Gis.Map.Query
{
	public unsafe partial class LocationBoundary { public object Clone() => DisposableWrapper.Create(GetType(), (IntPtr)Module1.CopyObject(GetImpObj()), true); }
	public unsafe partial class QueryUnit { public object Clone() => DisposableWrapper.Create(GetType(), (IntPtr)Module1.CopyObject(GetImpObj()), true); }
}
namespace Autodesk.Gis.Map.FdoEnabler
{
	public sealed partial class ObjectIdExCollection
	{
		int System.Collections.IList.Add(object v) => throw new NotSupportedException();
		void System.Collections.IList.Insert(int i, object v) => throw new NotSupportedException();
		void System.Collections.IList.Remove(object v) => throw new NotSupportedException();
		bool System.Collections.IList.Contains(object v) => ((System.Collections.IList)this).IndexOf(v) >= 0;
		int System.Collections.IList.IndexOf(object v) { for (int i = 0; i < Count; i++) if (this[i].Equals(v)) return i; return -1; }
	}
}
namespace Autodesk.Gis.Map.Project
{
	public sealed partial class ProjectCollection { private partial class Enumerator { public virtual void Reset() => throw new InvalidOperationException(); } }
}
