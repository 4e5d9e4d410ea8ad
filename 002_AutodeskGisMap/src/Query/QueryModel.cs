using System;
using Autodesk.AutoCAD.Runtime;

using Autodesk.Gis.Map.Query;
using Autodesk.Gis.Map.Enumerations;
using Autodesk.Gis.Map.Utilities;
using Autodesk.AutoCAD.Interop;
using Autodesk.AutoCAD.Interop.Common;
using System.Runtime.InteropServices;

namespace Autodesk.Gis.Map.Query
{
/// <summary>
/// An object that defines the parameters of a query in the Query Manager.
/// </summary>
/// <include file="ManagedMapAPI-doc.xml" path="Wrapper[@name='QueryModel']/remarks" />

	[Wrapper("AcMapQuery")]
	public partial class QueryModel : DisposableWrapper
	{
		/// <summary>
		/// Returns the native query pointer; KeepAlive keeps this wrapper alive while the pointer
		/// is read.
		/// </summary>
		internal unsafe AcMapQuery* GetImpObj()
		{
			IntPtr ptr = this.UnmanagedObject;
			void* ptrPtr = ptr.ToPointer();
			GC.KeepAlive(this);
			return (AcMapQuery*)ptrPtr;
		}

		/// <summary>
		/// autoDelete decides whether disposing this wrapper also deletes the native query.
		/// </summary>
		internal QueryModel(IntPtr unmanagedObjPtr, [MarshalAs(UnmanagedType.U1)]bool autoDelete)
			: base(unmanagedObjPtr, autoDelete){ }
	}
}
