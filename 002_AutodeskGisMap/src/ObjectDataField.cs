using System;
using System.Runtime.InteropServices;
using System.Security.Permissions;

using Autodesk.Gis.Map.Constants;
using Autodesk.AutoCAD.Runtime;
using Autodesk.AutoCAD.Interop.Common;

namespace Autodesk.Gis.Map
{
namespace Topology
{
	///<summary>
	///ObjectDataField wraps AcMapObjectDataField.
	///</summary>
	[WrapperAttribute("AcMapObjectDataField")]
	public struct ObjectDataField
	{
		/// <summary>
		/// All state lives in the storage field; the operators below compare through Equals.
		/// </summary>
		private ObjectDataFieldStorage unmgdData;
		
		///<summary>Inequality operator.</summary>
		///<param name="left">Left operand.</param>
		///<param name="right">Right operand.</param>
		///<returns>
		///Inequality.
		///</returns>
		[return: MarshalAs(UnmanagedType.U1)]
		public static bool operator != (ObjectDataField left, ObjectDataField right)
		{
			return (!left.Equals(right));
		}

		///<summary>Equality operator.</summary>
		///<param name="left">Left operand.</param>
		///<param name="right">Right operand.</param>
		///<returns>
		///Equality.
		///</returns>
		[return: MarshalAs(UnmanagedType.U1)]
		public static bool operator == (ObjectDataField left, ObjectDataField right)
		{
			ObjectDataField object1 = left;
			// The double negation gives the same result as object1.Equals(right).
			return ((object1.Equals(right) == false) == false);
		}
	}

	///<summary>
	///ObjectDataTable wraps AcMapObjectDataTable.
	///</summary>
	[WrapperAttribute("AcMapObjectDataTable")]
	public struct ObjectDataTable
	{
		private ObjectDataTableStorage unmgdData;
		
		///<summary>Inequality operator.</summary>
		///<param name="left">Left operand.</param>
		///<param name="right">Right operand.</param>
		///<returns>
		///Inequality.
		///</returns>
		[return: MarshalAs(UnmanagedType.U1)]
		public static bool operator != (ObjectDataTable left, ObjectDataTable right)
		{
			return (!left.Equals(right));
		}

		///<summary>Equality operator.</summary>
		///<param name="left">Left operand.</param>
		///<param name="right">Right operand.</param>
		///<returns>
		///Equality.
		///</returns>
		[return: MarshalAs(UnmanagedType.U1)]
		public static bool operator == (ObjectDataTable left, ObjectDataTable right)
		{
			ObjectDataTable object1 = left;
			// The double negation gives the same result as object1.Equals(right).
			return ((object1.Equals(right) == false) == false);
		}
	}
}
}
