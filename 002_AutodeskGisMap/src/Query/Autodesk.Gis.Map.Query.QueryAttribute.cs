/*
 * Wraps a native query attribute object. Its pointer accessor is virtual, so a subclass can
 * override how the native pointer is obtained.
 */
using System;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.Query;

[Wrapper("AcMapQueryAttribute")]
public class QueryAttribute : DisposableWrapper
{
	internal virtual unsafe AcMapQueryAttribute* GetImpObj()
	{
		nint unmanagedObject = base.UnmanagedObject;
		void* pointer = unmanagedObject.ToPointer();
		GC.KeepAlive(this);
		return (AcMapQueryAttribute*)pointer;
	}

	internal QueryAttribute(nint unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)] bool autoDelete)
		: base(unmanagedObjPtr, autoDelete)
	{
	}
}
