/*
 * Managed handle for a native annotation alteration. It adds only a typed native-pointer accessor
 * and a pass-through constructor to PropertyAlteration.
 */
using System;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Colors;
using Autodesk.AutoCAD.Interop.Common;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map
{
	[Wrapper("AcMapAnnotAlteration")]
	public class AnnotationAlteration : PropertyAlteration
	{
		/// <summary>
		/// Hides the base GetImpObj. The address is the same UnmanagedObject, so the pointer type a
		/// caller gets depends on the reference's static type.
		/// </summary>
		internal unsafe AcMapAnnotAlteration* GetImpObj()
		{
			IntPtr ptr = this.UnmanagedObject;
			void* ptrPtr = ptr.ToPointer();
			GC.KeepAlive(this);
			return (AcMapAnnotAlteration*)ptrPtr;
		}

		internal AnnotationAlteration(IntPtr unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)]bool autoDelete)
			: base(unmanagedObjPtr, autoDelete){ }
	}
}
