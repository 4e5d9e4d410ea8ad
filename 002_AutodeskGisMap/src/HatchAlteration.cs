/*
 * Managed handle for a native hatch alteration, adding only a typed native-pointer accessor and a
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
	[Wrapper("AcMapHatchAlteration")]
	public class HatchAlteration : PropertyAlteration
	{
		/// <summary>
		/// Hides PropertyAlteration.GetImpObj and returns the same UnmanagedObject address, cast to
		/// the hatch type.
		/// </summary>
		internal unsafe AcMapHatchAlteration* GetImpObj()
		{
			IntPtr ptr = this.UnmanagedObject;
			void* ptrPtr = ptr.ToPointer();
			GC.KeepAlive(this);
			return (AcMapHatchAlteration*)ptrPtr;
		}

		internal HatchAlteration(IntPtr unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)] bool autoDelete)
			: base(unmanagedObjPtr, autoDelete){ }
	}
}
