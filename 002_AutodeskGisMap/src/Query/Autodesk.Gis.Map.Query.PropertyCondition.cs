/*
 * Wraps a native property condition as a QueryCondition, reusing the base class's pointer under
 * its own native type.
 */
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.Query;

[Wrapper("AcMapPropertyCondition")]
public class PropertyCondition : QueryCondition
{
	internal unsafe AcMapPropertyCondition* GetImpObj()
	{
		return (AcMapPropertyCondition*)base.GetImpObj();
	}

	internal PropertyCondition(nint unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)] bool autoDelete)
		: base(unmanagedObjPtr, autoDelete)
	{
	}
}
