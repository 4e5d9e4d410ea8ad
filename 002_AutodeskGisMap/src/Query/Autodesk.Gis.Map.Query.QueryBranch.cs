/*
 * Wraps a native query branch: a QueryUnit that holds an ordered list of operand units. It
 * forwards counting, appending, inserting, replacing, removing, grouping and ungrouping to native
 * calls. Every mutator passes the native status through Interop.CheckMapError, and operand
 * arguments are converted to native pointers with GetImpObj before the call.
 */
using System;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.Query;

[Wrapper("AcMapQueryBranch")]
public partial class QueryBranch : QueryUnit
{
	internal unsafe AcMapQueryBranch* GetImpObj()
	{
		nint unmanagedObject = base.UnmanagedObject;
		void* pointer = unmanagedObject.ToPointer();
		GC.KeepAlive(this);
		return (AcMapQueryBranch*)pointer;
	}

	internal QueryBranch(nint unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)] bool autoDelete)
		: base(unmanagedObjPtr, autoDelete)
	{
	}

	/// <summary>
	/// Builds an empty branch through the parameterless constructor.
	/// </summary>
	public static QueryBranch Create()
	{
		return new QueryBranch();
	}

	public unsafe int OperandCount
	{
		get
		{
			// The count is read from the native object on every access and is never cached.
			int result = AcMapNative.AcMapQueryBranch_GetOperandCount(GetImpObj());
			GC.KeepAlive(this);
			return result;
		}
	}

	public unsafe void RemoveOperand(int index)
	{
		Interop.CheckMapError((int)AcMapNative.AcMapQueryBranch_RemoveOperand(GetImpObj(), index));
		GC.KeepAlive(this);
	}

	/// <summary>
	/// A null operand throws NullReferenceException at obj.GetImpObj(), before the native branch
	/// changes.
	/// </summary>
	public unsafe void AppendOperand(QueryUnit obj)
	{
		AcMapQueryBranch* impObj = GetImpObj();
		AcMapQueryUnit* impObj2 = obj.GetImpObj();
		Interop.CheckMapError((int)AcMapNative.AcMapQueryBranch_AppendOperand(impObj, impObj2));
		GC.KeepAlive(this);
	}

	public unsafe void InsertOperand(int index, QueryUnit obj)
	{
		AcMapQueryBranch* impObj = GetImpObj();
		AcMapQueryUnit* impObj2 = obj.GetImpObj();
		Interop.CheckMapError((int)AcMapNative.AcMapQueryBranch_InsertOperand(impObj, index, impObj2));
		GC.KeepAlive(this);
	}

	public unsafe void SubstituteOperand(int index, QueryUnit obj)
	{
		AcMapQueryBranch* impObj = GetImpObj();
		AcMapQueryUnit* impObj2 = obj.GetImpObj();
		Interop.CheckMapError((int)AcMapNative.AcMapQueryBranch_SubstituteOperand(impObj, index, impObj2));
		GC.KeepAlive(this);
	}

	/// <summary>
	/// No range check is made in managed code; first and count go straight to the native call,
	/// whose status CheckMapError handles.
	/// </summary>
	public unsafe void Group(int first, int count)
	{
		Interop.CheckMapError((int)AcMapNative.AcMapQueryBranch_Group(GetImpObj(), first, count));
		GC.KeepAlive(this);
	}

	public unsafe void Ungroup(int position)
	{
		Interop.CheckMapError((int)AcMapNative.AcMapQueryBranch_Ungroup(GetImpObj(), position));
		GC.KeepAlive(this);
	}
}
