/*
 * Base wrapper for the data, location, property and SQL conditions. Each of them casts the pointer
 * returned here to its own native type.
 */
using System;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.Query;

[Wrapper("AcMapQueryCondition")]
public class QueryCondition : QueryUnit
{
	/// <summary>
	/// Virtual; the condition subclasses hide it with a typed GetImpObj that calls this method.
	/// </summary>
	internal virtual unsafe AcMapQueryCondition* GetImpObj()
	{
		nint unmanagedObject = base.UnmanagedObject;
		void* pointer = unmanagedObject.ToPointer();
		GC.KeepAlive(this);
		return (AcMapQueryCondition*)pointer;
	}

	internal QueryCondition(nint unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)] bool autoDelete)
		: base(unmanagedObjPtr, autoDelete)
	{
	}
}
