using System;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Colors;
using Autodesk.AutoCAD.Interop.Common;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map
{
	/// <summary>
	/// A PropertyAlteration object describes how selected features will be altered
	/// after a spatial and/or attribute query.
	/// </summary>
	/// <include file="ManagedMapAPI-doc.xml" path="Wrapper[@name='PropertyAlteration']/remarks" />

	[Wrapper("AcMapPropertyAlteration")]
	public class PropertyAlteration : DisposableWrapper
	{
		/// <summary>
		/// Returns the native alteration pointer. Derived classes hide this with GetImpObj methods
		/// of their own that return narrower types.
		/// </summary>
		internal unsafe AcMapPropertyAlteration* GetImpObj()
		{
			IntPtr ptr = this.UnmanagedObject;
			void* ptrPtr = ptr.ToPointer();
			GC.KeepAlive(this);
			return (AcMapPropertyAlteration*)ptrPtr;
		}

		/// <summary>
		/// autoDelete decides whether disposing this wrapper also deletes the native alteration.
		/// </summary>
		internal PropertyAlteration(IntPtr unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)]bool autoDelete)
			: base(unmanagedObjPtr, autoDelete){ }

	}
}
