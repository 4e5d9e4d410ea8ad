/*
 * Sets how topology problems are marked: a marker size, plus a mark type and color for missing
 * centroids, intersections, duplicate centroids and incomplete areas. Each setter passes the
 * native pointer and its arguments to the matching LISP.DLL_Topo function. It then hands the
 * returned status to Interop.CheckMapError and keeps the wrapper alive until the native call has
 * returned.
 */
using System;
using System.Security.Permissions;

using Autodesk.Gis.Map.Constants;
using Autodesk.Gis.Map.ImportExport;
using Autodesk.AutoCAD.ApplicationServices;
using Autodesk.AutoCAD.Colors;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.DatabaseServices.Filters;
using Autodesk.AutoCAD.EditorInput;
using Autodesk.AutoCAD.Geometry;
using Autodesk.AutoCAD.Runtime;
using Autodesk.AutoCAD.Interop;
using Autodesk.AutoCAD.Interop.Common;
using AutoCAD = Autodesk.AutoCAD.Interop;
using AcMap = Autodesk.AutoCAD.Interop.Common;

namespace Autodesk.Gis.Map
{
namespace Topology
{
	///<summary>
	///Context: Topology Inquiry
	///Purpose: Wrapper class for AcMapMarkerStyles.
	///</summary>
	[WrapperAttribute("AcMapMarkerStyles")]
	public sealed class MarkerStyles : DisposableWrapper
	{
		/// <summary>
		/// GC.KeepAlive keeps the wrapper reachable while its pointer is read. The setters repeat
		/// it after their native calls so the object cannot be finalized mid-call.
		/// </summary>
		internal unsafe AcMapMarkerStyles* GetImpObj()
		{
			IntPtr impObj = this.UnmanagedObject;
			void* p = impObj.ToPointer();
			GC.KeepAlive(this);
			return (AcMapMarkerStyles*)p;
		}

		internal MarkerStyles(System.IntPtr unmanagedObjPtr, bool autoDelete)
			: base(unmanagedObjPtr, autoDelete)
		{
			//No direct constructor parameters, inherits from DisposableWrapper
		}

		public unsafe void SetMarkerSize(System.Int32 size)
		{
			// size is passed through as is, with no range check at this level.
			Interop.CheckMapError(LISP.DLL_Topo.SetMarkerSize(this.GetImpObj(), size));
			GC.KeepAlive(this);
		}

		/// <summary>
		/// type is cast by value from TopologyMarkType to ETopologyMarkType, so the two enums must
		/// keep the same numbers for the same marks. color is passed through unchanged.
		/// </summary>
		public unsafe void SetTopologyMissingCentroidMarker(TopologyMarkType type, System.Int32 color)
		{
			Interop.CheckMapError(LISP.DLL_Topo.SetTopologyMissingCentroidMarker(this.GetImpObj(), (ETopologyMarkType)type, color));
			GC.KeepAlive(this);
		}

		public unsafe void SetTopologyIntersectionMarker(TopologyMarkType type, System.Int32 color)
		{
			Interop.CheckMapError(LISP.DLL_Topo.SetTopologyIntersectionMarker(this.GetImpObj(), (ETopologyMarkType)type, color));
			GC.KeepAlive(this);
		}

		public unsafe void SetTopologyDuplicateCentroidMarker(TopologyMarkType type, System.Int32 color)
		{
			Interop.CheckMapError(LISP.DLL_Topo.SetTopologyDuplicateCentroidMarker(this.GetImpObj(), (ETopologyMarkType)type, color));
			GC.KeepAlive(this);
		}

		public unsafe void SetTopologyIncompleteAreaMarker(TopologyMarkType type, System.Int32 color)
		{
			Interop.CheckMapError(LISP.DLL_Topo.SetTopologyIncompleteAreaMarker(this.GetImpObj(), (ETopologyMarkType)type, color));
			GC.KeepAlive(this);
		}
	}
}
}
