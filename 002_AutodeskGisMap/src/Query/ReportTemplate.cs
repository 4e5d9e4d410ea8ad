/*
 * Managed handle for a native report template. It holds only the plumbing that turns the wrapper's
 * UnmanagedObject into a typed native pointer, and a constructor that hands that pointer to
 * DisposableWrapper.
 */
using System;
using Autodesk.AutoCAD.Colors;
using Autodesk.AutoCAD.DatabaseServices;

using Autodesk.Gis.Map.Utilities;
using Autodesk.Gis.Map.Enumerations;
using Autodesk.Gis.Map.Query;
using Autodesk.AutoCAD.Geometry;
using Autodesk.Gis.Map.ObjectData;
using Autodesk.Gis.Map.Project;

using Autodesk.AutoCAD.Interop;
using Autodesk.AutoCAD.Interop.Common;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.Query
{
/// <summary>
/// A ReportTemplate specifies how the Query Manager should output the query results.
/// </summary>
/// <include file="ManagedMapAPI-doc.xml" path="Wrapper[@name='ReportTemplate']/remarks" />

	[Wrapper("AcMapReportTemplate")]

	public class ReportTemplate : DisposableWrapper
	{
		internal unsafe AcMapReportTemplate* GetImpObj()
		{
			if (this == null)
				return null;
			// Reads the address held by the DisposableWrapper base; GC.KeepAlive then keeps the
			// wrapper reachable until the cast pointer is returned.
			IntPtr ptr = this.UnmanagedObject;
			void* ptrPtr = ptr.ToPointer();
			GC.KeepAlive(this);
			return (AcMapReportTemplate*)ptrPtr;
		}

	/// <summary>
	/// autoDelete tells the base whether disposing this wrapper also deletes the native template.
	/// </summary>
	internal ReportTemplate(IntPtr unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)] bool autoDelete)
			: base(unmanagedObjPtr, autoDelete){ }
	}
}
