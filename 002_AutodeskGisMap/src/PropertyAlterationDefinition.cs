/*
 * Managed handle for a native property alteration definition, adding only a typed native-pointer
 * accessor and a pass-through constructor to DisposableWrapper.
 */
using System;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Colors;
using Autodesk.AutoCAD.Interop.Common;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map
{
	[Wrapper("AcMapPropertyAlterationDefinition")]
	public class PropertyAlterationDefinition : DisposableWrapper
	{
		internal unsafe AcMapPropertyAlterationDefinition* GetImpObj()
		{
			IntPtr ptr = this.UnmanagedObject;
			void* ptrPtr = ptr.ToPointer();
			GC.KeepAlive(this);
			return (AcMapPropertyAlterationDefinition*)ptrPtr;
		}

		/// <summary>
		/// autoDelete tells the base whether disposing this wrapper also deletes the native
		/// definition.
		/// </summary>
		internal PropertyAlterationDefinition(IntPtr unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)] bool autoDelete)
			: base(unmanagedObjPtr, autoDelete){ }
	}
}
