/*
 * Wraps a native full edge: it reads the edge's length and reads or sets its per-direction
 * resistance and its direction. Setters pass the native status to Interop.CheckMapError, while
 * getters return the native value directly. Each accessor calls GC.KeepAlive after its native
 * call.
 */
using System;
using Autodesk.AutoCAD.Runtime;


namespace Autodesk.Gis.Map.Topology
{
	[global::Autodesk.AutoCAD.Runtime.WrapperAttribute("AcMapTopoFullEdge")]
	public sealed partial class FullEdge : Element
	{
		/// <summary>
		/// Casts the pointer already read by Element.GetImpObj to the full-edge type.
		/// </summary>
		unsafe internal new global::Autodesk.Gis.Map.Topology.AcMapTopoFullEdge* GetImpObj()
		{
			return (AcMapTopoFullEdge*)base.GetImpObj();
		}
		
		
		internal FullEdge(global::System.IntPtr unmanagedObjPtr, bool autoDelete)
			: base(unmanagedObjPtr, autoDelete)
		{
		}

		unsafe public double Length
		{
			get
			{
				var ret = global::Autodesk.Gis.Map.Topology.Module1.FullEdgeGetLength(GetImpObj());

				global::System.GC.KeepAlive(this);
				
				return ret;
			}
		}
		/// <summary>
		/// goForward selects which direction is passed to native code; GetResistance takes the same
		/// flag.
		/// </summary>
		unsafe public void SetResistance(bool goForward, double resistance)
		{
			global::Autodesk.Gis.Map.Interop.CheckMapError(global::Autodesk.Gis.Map.Topology.Module1.FullEdgeSetResistance(GetImpObj(), goForward, resistance));

			global::System.GC.KeepAlive(this);
		}

		unsafe public double GetResistance(bool goForward)
		{
			var ret = global::Autodesk.Gis.Map.Topology.Module1.FullEdgeGetResistance(GetImpObj(), goForward);

			global::System.GC.KeepAlive(this);
			
			return ret;
		}

		/// <summary>
		/// Both accessors convert with a plain numeric enum cast, so FullEdgeDirection and
		/// AcMapTopoFullEdge.EDirection must keep matching underlying values.
		/// </summary>
		unsafe public FullEdgeDirection Direction
		{
			get
			{
				var ret = global::Autodesk.Gis.Map.Topology.Module1.FullEdgeGetDirection(GetImpObj());

				global::System.GC.KeepAlive(this);
				
				return (FullEdgeDirection)ret;
			}
			set
			{
				global::Autodesk.Gis.Map.Interop.CheckMapError(global::Autodesk.Gis.Map.Topology.Module1.FullEdgeSetDirection(GetImpObj(), (AcMapTopoFullEdge.EDirection)value));

				global::System.GC.KeepAlive(this);
			}
		}
	}
}
