/*
 * Wraps a native data condition as a QueryCondition, reinterpreting the base class's native
 * pointer as its own native type.
 */
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.Query;

[Wrapper("AcMapDataCondition")]
public sealed class DataCondition : QueryCondition
{
	internal unsafe AcMapDataCondition* GetImpObj()
	{
		return (AcMapDataCondition*)base.GetImpObj();
	}

	internal DataCondition(nint unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)] bool autoDelete)
		: base(unmanagedObjPtr, autoDelete)
	{
	}
}
