/*
 * Wraps a native topology ring: it reports whether the ring is exterior, gives its area and
 * length, and fetches its edges. GetEdges creates an empty HalfEdgeCollection and passes that
 * collection's native pointer as an output argument for Module1.RingGetEdges to fill. The native
 * status goes through Interop.CheckMapError before the collection is returned.
 */
using System;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.Runtime;


namespace Autodesk.Gis.Map.Topology
{
	[global::Autodesk.AutoCAD.Runtime.WrapperAttribute("AcMapTopoRing")]
	public sealed partial class Ring : DisposableWrapper
	{
		unsafe internal global::Autodesk.Gis.Map.Topology.AcMapTopoRing* GetImpObj()
		{
			var handlePointer = UnmanagedObject.ToPointer();
			global::System.GC.KeepAlive(this);
			return (AcMapTopoRing*)handlePointer;
		}


		internal Ring(global::System.IntPtr unmanagedObjPtr, bool autoDelete)
			: base(unmanagedObjPtr, autoDelete)
		{
		}

		unsafe public HalfEdgeCollection GetEdges()
		{
			// create the output object (default constructor should create the underlying
			// unmanaged object).
			var retVar = new HalfEdgeCollection();
			// create a short name alias for the AcMapTopoRing* type.
			var thisVar = GetImpObj();
			// create a short name alias for the HalfEdgeCollectionImp* type.
			var outVar = retVar.GetImpObj();
			// The native call writes into the collection created above, so its contents are set
			// only once this call has run.
			global::Autodesk.Gis.Map.Interop.CheckMapError(global::Autodesk.Gis.Map.Topology.Module1.RingGetEdges(thisVar, outVar));

			global::System.GC.KeepAlive(this);

			
			return retVar;
		}

		unsafe public bool IsExterior
		{
			[return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.U1)]
			get
			{
				var ret = global::Autodesk.Gis.Map.Topology.Module1.RingIsExterior(GetImpObj());

				global::System.GC.KeepAlive(this);
				
				return ret;
			}
		}

		/// <summary>
		/// Area, like Length and IsExterior, returns the native value with no status check.
		/// </summary>
		unsafe public double Area
		{
			get
			{
				var ret = global::Autodesk.Gis.Map.Topology.Module1.RingGetArea(GetImpObj());

				global::System.GC.KeepAlive(this);
				
				return ret;
			}
		}

		unsafe public double Length
		{
			get
			{
				var ret = global::Autodesk.Gis.Map.Topology.Module1.RingGetLength(GetImpObj());

				global::System.GC.KeepAlive(this);
				
				return ret;
			}
		}
	}
}
