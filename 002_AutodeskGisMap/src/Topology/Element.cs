/*
 * Managed wrapper over a native topology element handle; FullEdge and Polygon derive from it and
 * cast the pointer from GetImpObj to their own native types.
 */
using System;
using Autodesk.AutoCAD.Runtime;


namespace Autodesk.Gis.Map.Topology
{
	[global::Autodesk.AutoCAD.Runtime.WrapperAttribute("AcMapTopoElement")]
	public partial class Element : DisposableWrapper
	{
		unsafe internal global::Autodesk.Gis.Map.Topology.AcMapTopoElement* GetImpObj()
		{
			var handlePointer = UnmanagedObject.ToPointer();
			global::System.GC.KeepAlive(this);
			return (AcMapTopoElement*)handlePointer;
		}
		
		
		internal Element(global::System.IntPtr unmanagedObjPtr, bool autoDelete)
			: base(unmanagedObjPtr, autoDelete)
		{
		}
	}
}
