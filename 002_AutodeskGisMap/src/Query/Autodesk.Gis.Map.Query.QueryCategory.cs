/*
 * Wraps a native query category object. Its pointer accessor is virtual, so a subclass can
 * override how the native pointer is obtained.
 */
using System;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.Query;

[Wrapper("AcMapQueryCategory")]
public class QueryCategory : DisposableWrapper
{
	internal virtual unsafe AcMapQueryCategory* GetImpObj()
	{
		nint unmanagedObject = base.UnmanagedObject;
		void* pointer = unmanagedObject.ToPointer();
		GC.KeepAlive(this);
		return (AcMapQueryCategory*)pointer;
	}

	internal QueryCategory(nint unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)] bool autoDelete)
		: base(unmanagedObjPtr, autoDelete)
	{
	}
}
