/*
 * Wraps a native SQL condition as a QueryCondition, reusing the base class's pointer under its own
 * native type.
 */
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.Query;

[Wrapper("AcMapSQLCondition")]
public class SqlCondition : QueryCondition
{
	internal unsafe AcMapSQLCondition* GetImpObj()
	{
		return (AcMapSQLCondition*)base.GetImpObj();
	}

	internal SqlCondition(nint unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)] bool autoDelete)
		: base(unmanagedObjPtr, autoDelete)
	{
	}
}
