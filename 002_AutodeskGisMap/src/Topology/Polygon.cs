using System;
using Autodesk.AutoCAD.Runtime;


namespace Autodesk.Gis.Map.Topology
{
	[global::Autodesk.AutoCAD.Runtime.WrapperAttribute("AcMapTopoPolygon")]
	public sealed partial class Polygon : Element
	{
		unsafe internal new global::Autodesk.Gis.Map.Topology.AcMapTopoPolygon* GetImpObj()
		{
			return (AcMapTopoPolygon*)base.GetImpObj();
		}
		
		
		internal Polygon(global::System.IntPtr unmanagedObjPtr, bool autoDelete)
			: base(unmanagedObjPtr, autoDelete)
		{
		}

		/// <summary>
		/// Fills a new RingCollection with this polygon's boundary rings. The result code passes
		/// through CheckMapError before the collection is returned.
		/// </summary>
		unsafe public RingCollection GetBoundary()
		{
			// create the output object (default constructor should create the underlying
			// unmanaged object).
			var retVar = new RingCollection();
			// create a short name alias for the AcMapTopoPolygon* type.
			var thisVar = GetImpObj();
			// create a short name alias for the NativeRingArray* type.
			var outVar = retVar.GetImpObj();
			// outVar must point at the freshly created native array that retVar owns, so the
			// native call fills the collection the caller receives.
			global::Autodesk.Gis.Map.Interop.CheckMapError(global::Autodesk.Gis.Map.Topology.Module1.PolygonGetBoundary(thisVar, outVar));

			global::System.GC.KeepAlive(this);

			
			return retVar;
		}

		unsafe public double Area
		{
			get
			{
				// Area and Perimeter return native values directly, with no result-code check.
				var ret = global::Autodesk.Gis.Map.Topology.Module1.PolygonGetArea(GetImpObj());

				global::System.GC.KeepAlive(this);
				
				return ret;
			}
		}

		unsafe public double Perimeter
		{
			get
			{
				var ret = global::Autodesk.Gis.Map.Topology.Module1.PolygonGetPerimeter(GetImpObj());

				global::System.GC.KeepAlive(this);
				
				return ret;
			}
		}

		/// <summary>
		/// Fills a new PolygonCollection with this polygon's child polygons. The result code passes
		/// through CheckMapError before the collection is returned.
		/// </summary>
		unsafe public PolygonCollection GetHierarchicalChildren()
		{
			// create the output object (default constructor should create the underlying
			// unmanaged object).
			var retVar = new PolygonCollection();
			// create a short name alias for the AcMapTopoPolygon* type.
			var thisVar = GetImpObj();
			// create a short name alias for the NativePolygonArray* type.
			var outVar = retVar.GetImpObj();
			// retVar's native array is the output target, so retVar must stay the object that is
			// returned.
			global::Autodesk.Gis.Map.Interop.CheckMapError(global::Autodesk.Gis.Map.Topology.Module1.PolygonGetHierarchicalChildren(thisVar, outVar));

			global::System.GC.KeepAlive(this);
			
			return retVar;
		}
	}
}
