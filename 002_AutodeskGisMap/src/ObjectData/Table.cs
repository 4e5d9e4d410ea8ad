/*
 * Managed wrapper for a native object data table, holding only the native pointer plumbing shared
 * by the DisposableWrapper types here.
 */
using System;
using Autodesk.AutoCAD.Runtime;

using Autodesk.Gis.Map.ObjectData;
using Autodesk.Gis.Map.Constants;
using Autodesk.Gis.Map.Utilities;
using Autodesk.AutoCAD.Geometry;
using Autodesk.AutoCAD.Colors;
using Autodesk.AutoCAD.Interop;
using Autodesk.AutoCAD.Interop.Common;
using System.Runtime.InteropServices;

namespace Autodesk.Gis.Map.ObjectData
{
/// <summary>
/// Class providing top level container for Object Data Tables.
/// </summary>
/// <include file="ManagedMapAPI-doc.xml" path="Wrapper[@name='Table']/remarks" />

	[Wrapper("AcMapODTable")]
	public sealed class Table : DisposableWrapper
	{
		internal unsafe AcMapODTable* GetImpObj()
		{
			IntPtr ptr = this.UnmanagedObject;
			void* ptrPtr = ptr.ToPointer();
			GC.KeepAlive(this);
			return (AcMapODTable*)ptrPtr;
		}

		/// <summary>
		/// Passes no native pointer to the base.
		/// </summary>
		internal Table(){}

		/// <summary>
		/// autoDel tells the base whether disposing this wrapper also deletes the native table.
		/// </summary>
		internal Table(IntPtr unmanagedPtr, [MarshalAs(UnmanagedType.U1)] bool autoDel)
			: base(unmanagedPtr, autoDel)
		{
		}

	}
}
