/*
 * Wraps topology objects and their collections around native pointers. A TopologyModel is looked
 * up by name, and its six overlay operations all go through one private Overlay method, which
 * checks the native status. The collections reach native arrays through Module1.Items.
 * OverlayDataCollection stores each item's native pointer, while TopologySourceCollection stores
 * the TopologySource values themselves. Each TopologySource holds a copy of the native source data
 * and its Source text.
 */
using System;

namespace Autodesk.Gis.Map.Topology
{
	public sealed unsafe partial class TopologyModel
	{
		/// <summary>
		/// Looks up an existing native topology by name and passes false, unlike the parameter and
		/// overlay-data objects below, which allocate a new native object and pass true;
		/// m_aDisposed starts as an empty list.
		/// </summary>
		public TopologyModel(string name) : base((IntPtr)Module1.TopologyByName(name), false) { m_aDisposed = new System.Collections.ArrayList(); }
		/// <summary>
		/// The op string selects the operation, so Union passes "Union". Both models are cast from
		/// UnmanagedObject to native topology pointers, and the result name and description go to
		/// the native call.
		/// </summary>
		void Overlay(string op, TopologyModel overlay, string name, string description, ObjectDataTable table, OverlayDataCollection sourceData, OverlayDataCollection overlayData) =>
			Interop.CheckMapError(Module1.TopologyOverlay((AcMapTopology*)UnmanagedObject, op, (AcMapTopology*)overlay.UnmanagedObject, name, description));
		public void Intersect(TopologyModel overlay, string name, string description, ObjectDataTable table, OverlayDataCollection sourceData, OverlayDataCollection overlayData) => Overlay("Intersect", overlay, name, description, table, sourceData, overlayData);
		public void Union(TopologyModel overlay, string name, string description, ObjectDataTable table, OverlayDataCollection sourceData, OverlayDataCollection overlayData) => Overlay("Union", overlay, name, description, table, sourceData, overlayData);
		public void Identity(TopologyModel overlay, string name, string description, ObjectDataTable table, OverlayDataCollection sourceData, OverlayDataCollection overlayData) => Overlay("Identity", overlay, name, description, table, sourceData, overlayData);
		public void Erase(TopologyModel overlay, string name, string description, ObjectDataTable table, OverlayDataCollection sourceData, OverlayDataCollection overlayData) => Overlay("Erase", overlay, name, description, table, sourceData, overlayData);
		public void Clip(TopologyModel overlay, string name, string description, ObjectDataTable table, OverlayDataCollection sourceData, OverlayDataCollection overlayData) => Overlay("Clip", overlay, name, description, table, sourceData, overlayData);
		public void Paste(TopologyModel overlay, string name, string description, ObjectDataTable table, OverlayDataCollection sourceData, OverlayDataCollection overlayData) => Overlay("Paste", overlay, name, description, table, sourceData, overlayData);
	}
	public sealed partial class Topologies { public bool Exists(string name) => Module1.TopologyExists(name); }
	public sealed unsafe partial class TraceParameters { public TraceParameters() : base((IntPtr)Module1.NewObject<AcMapTraceParameters>(), true) { } }
	public sealed unsafe partial class FloodParameters { public FloodParameters() : base((IntPtr)Module1.NewObject<AcMapFloodParameters>(), true) { } }
	public sealed unsafe partial class OverlayData { public OverlayData() : base((IntPtr)Module1.NewObject<AcMapTopoOverlayData>(), true) { } }
	public sealed unsafe partial class OverlayDataCollection
	{
		/// <summary>
		/// Stores the item's native pointer and returns its new index, Count - 1; IndexOf, Contains
		/// and Remove likewise match by pointer.
		/// </summary>
		public int Add(OverlayData v) { Module1.Items(GetImpObj()).Add(v.UnmanagedObject); return Count - 1; }
		public bool Contains(OverlayData v) => IndexOf(v) >= 0;
		public int IndexOf(OverlayData v) => Module1.Items(GetImpObj()).IndexOf(v.UnmanagedObject);
		public void Insert(int i, OverlayData v) => Module1.Items(GetImpObj()).Insert(i, v.UnmanagedObject);
		public void Remove(OverlayData v) => Module1.Items(GetImpObj()).Remove(v.UnmanagedObject);
	}
	public partial class TopologySource
	{
		string m_source;
		/// <summary>
		/// The native data is copied by value and Source is read once here, so m_source keeps the
		/// text as it was when the object was built.
		/// </summary>
		internal unsafe TopologySource(AcMapTopologySource* value) { unmgdData = *(NativeTopologySourceData*)value; m_source = Module1.GetValue<string>(value, "Source"); }
		/// <summary>
		/// Treats the number as the address of a native topology source and forwards it to the
		/// pointer constructor.
		/// </summary>
		internal unsafe TopologySource(long address) : this((AcMapTopologySource*)address) { }
		public string Source => m_source;
	}
	public sealed unsafe partial class TopologySourceCollection
	{
		/// <summary>
		/// Unlike OverlayDataCollection, items go into the native list as TopologySource objects,
		/// not as pointers.
		/// </summary>
		public TopologySource this[int i] { get => (TopologySource)Module1.Items(GetImpObj())[i]; set => Module1.Items(GetImpObj())[i] = value; }
		public int Add(TopologySource v) { Module1.Items(GetImpObj()).Add(v); return Count - 1; }
		public bool Contains(TopologySource v) => IndexOf(v) >= 0;
		public int IndexOf(TopologySource v) => Module1.Items(GetImpObj()).IndexOf(v);
		public void Insert(int i, TopologySource v) => Module1.Items(GetImpObj()).Insert(i, v);
	}
}
namespace Autodesk.Gis.Map.Query
{
	public partial class QueryBranch { public unsafe QueryBranch() : base((IntPtr)Module1.NewObject<AcMapQueryBranch>(), true) { } }
}
namespace Autodesk.Gis.Map.Topology
{
	public sealed unsafe partial class OverlayDataCollection
	{
		public int Count => Module1.Items(GetImpObj()).Count;
		public void Clear() => Module1.Items(GetImpObj()).Clear();
		/// <summary>
		/// Copying into the array from index i is handed to Module1.CopyItems along with this
		/// collection.
		/// </summary>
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
