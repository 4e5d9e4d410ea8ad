/*
 * Wraps a native location condition and adds two write-only properties that pass values straight
 * to native setters.
 */
using System;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.Runtime;
using Autodesk.Gis.Map.Constants;

namespace Autodesk.Gis.Map.Query;

[Wrapper("AcMapLocationCondition")]
public class LocationCondition : QueryCondition
{
	internal unsafe AcMapLocationCondition* GetImpObj()
	{
		return (AcMapLocationCondition*)base.GetImpObj();
	}

	internal LocationCondition(nint unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)] bool autoDelete)
		: base(unmanagedObjPtr, autoDelete)
	{
	}

	public unsafe LocationType LocationType
	{
		set
		{
			// The managed enum is cast directly to the native location-type enum, so the two must
			// keep matching numeric values. The native status then goes through
			// Interop.CheckMapError.
			Interop.CheckMapError((int)AcMapNative.AcMapLocationCondition_SetLocationType(GetImpObj(), (AcMap.ELocationType)value));
			GC.KeepAlive(this);
		}
	}

	public unsafe LocationBoundary Boundary
	{
		set
		{
			// A null Boundary throws NullReferenceException at value.GetImpObj(), before any
			// native call is made.
			AcMapLocationCondition* impObj = GetImpObj();
			AcMapLocationBoundary* impObj2 = value.GetImpObj();
			AcMapNative.AcMapLocationCondition_SetBoundary(impObj, impObj2);
			GC.KeepAlive(this);
		}
	}
}
