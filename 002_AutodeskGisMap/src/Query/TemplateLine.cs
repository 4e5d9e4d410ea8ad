/*
 * Managed handle for a native template line, exposing its typed native pointer and handing the
 * pointer and ownership flag to DisposableWrapper.
 */
using System;
using Autodesk.AutoCAD.Runtime;

using Autodesk.Gis.Map.Query;
using Autodesk.AutoCAD.Geometry;
using Autodesk.Gis.Map.Utilities;

using Autodesk.AutoCAD.Interop;
using Autodesk.AutoCAD.Interop.Common;
using System.Runtime.InteropServices;

namespace Autodesk.Gis.Map.Query
{
/// <include file="ManagedMapAPI-doc.xml" path="Wrapper[@name='TemplateLine']/remarks" />

	[Wrapper("AcMapTemplateLine")]

	public class TemplateLine : DisposableWrapper
	{
		internal unsafe AcMapTemplateLine* GetImpObj()
		{
			if (this == null)
				return null;
			// Reads the address held by the base and keeps the wrapper reachable until the typed
			// pointer is returned.
			IntPtr ptr = this.UnmanagedObject;
			void* ptrPtr = ptr.ToPointer();
			GC.KeepAlive(this);
			return (AcMapTemplateLine*)ptrPtr;
		}

		internal TemplateLine(IntPtr unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)] bool autoDelete)
			: base(unmanagedObjPtr, autoDelete){ }
	}
}
