/*
 * Managed handle for a native text alteration, adding only a typed pointer accessor and a
 * pass-through constructor to PropertyAlteration.
 */
using System;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Colors;
using Autodesk.AutoCAD.Interop.Common;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map
{
	[Wrapper("AcMapTextAlteration")]
	public class TextAlteration : PropertyAlteration
	{
		/// <summary>
		/// Hides the base GetImpObj; both return the same UnmanagedObject address under different
		/// pointer types.
		/// </summary>
		internal unsafe AcMapTextAlteration* GetImpObj()
		{
			IntPtr ptr = this.UnmanagedObject;
			void* ptrPtr = ptr.ToPointer();
			GC.KeepAlive(this);
			return (AcMapTextAlteration*)ptrPtr;
		}

		internal TextAlteration(IntPtr unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)] bool autoDelete)
			: base(unmanagedObjPtr, autoDelete){ }
	}
}
