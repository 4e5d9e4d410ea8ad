/*
 * Wraps a native half edge and exposes its resistance as a read-write property. The setter hands
 * the native status to Interop.CheckMapError, and both accessors call GC.KeepAlive after the
 * native call.
 */
using System;
using Autodesk.AutoCAD.Runtime;


namespace Autodesk.Gis.Map.Topology
{
	[global::Autodesk.AutoCAD.Runtime.WrapperAttribute("AcMapTopoHalfEdge")]
	public sealed partial class HalfEdge : DisposableWrapper
	{
		/// <summary>
		/// Derives from DisposableWrapper directly rather than from Element, so it reads its own
		/// handle here.
		/// </summary>
		unsafe internal global::Autodesk.Gis.Map.Topology.AcMapTopoHalfEdge* GetImpObj()
		{
			var handlePointer = UnmanagedObject.ToPointer();
			global::System.GC.KeepAlive(this);
			return (AcMapTopoHalfEdge*)handlePointer;
		}
		
		
		internal HalfEdge(global::System.IntPtr unmanagedObjPtr, bool autoDelete)
			: base(unmanagedObjPtr, autoDelete)
		{
		}

		unsafe public double Resistance
		{
			get
			{
				var ret = global::Autodesk.Gis.Map.Topology.Module1.HalfEdgeGetResistance(GetImpObj());

				global::System.GC.KeepAlive(this);
				
				return ret;
			}
			set
			{
				global::Autodesk.Gis.Map.Interop.CheckMapError(global::Autodesk.Gis.Map.Topology.Module1.HalfEdgeSetResistance(GetImpObj(), value));

				global::System.GC.KeepAlive(this);
			}
		}
	}
}
