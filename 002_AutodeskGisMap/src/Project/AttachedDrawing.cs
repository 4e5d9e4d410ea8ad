/*
 * Wraps a native attached drawing and builds two NestedDrawings views of it during construction.
 * The view built with isDirect false is exposed as AllNestedDrawings, and the one with isDirect
 * true as DirectNestedDrawings. Both properties return those same instances on every read.
 */
using System;
using Autodesk.AutoCAD.Runtime;

using Autodesk.Gis.Map.Project;
using Autodesk.Gis.Map.Utilities;
using Autodesk.Gis.Map.ObjectData;
using Autodesk.Gis.Map.Enumerations;
using Autodesk.Gis.Map.Constants;
using Autodesk.Gis.Map.Exceptions;
using Autodesk.Gis.Map.Internal;
using Autodesk.AutoCAD.Geometry;
using Autodesk.AutoCAD.Colors;
using Autodesk.AutoCAD.DatabaseServices;

using Autodesk.AutoCAD.Interop;
using Autodesk.AutoCAD.Interop.Common;
using System.Runtime.InteropServices;

namespace Autodesk.Gis.Map.Project
{
	/// <summary>
	/// The AttachedDrawing class represents an attached drawing.
	/// </summary>
	/// <include file="ManagedMapAPI-doc.xml" path="Wrapper[@name='AttachedDrawing']/remarks" />

	[Wrapper("AcMapAttachedDrawing")]
	public sealed partial class AttachedDrawing : DisposableWrapper
	{
		NestedDrawings nestedDrawings = null;

		NestedDrawings directNestedDrawings = null;

		internal unsafe AcMapAttachedDrawing* GetImpObj()
		{
			IntPtr ptr = this.UnmanagedObject;
			void* ptrPtr = ptr.ToPointer();
			GC.KeepAlive(this);
			return (AcMapAttachedDrawing*)ptrPtr;
		}

		internal AttachedDrawing(System.IntPtr unmgdObj, [MarshalAs(UnmanagedType.U1)]bool autoDelete)
			: base(unmgdObj, autoDelete)
		{
			// res becomes true only after both views are built. If either constructor throws, the
			// finally block disposes this half-built wrapper before the exception propagates.
			bool res = false;
			try
			{
				nestedDrawings = new NestedDrawings(this, false);
				directNestedDrawings = new NestedDrawings(this, true);
				res = true;
			}
			finally
			{
				if (!res)
					Dispose(true);
			}
		}

		public  NestedDrawings  AllNestedDrawings
		{
			get {
				return nestedDrawings;
			}
		}
		
		public  NestedDrawings  DirectNestedDrawings
		{
			get {
				return directNestedDrawings;
			}
		}
		
		/// <summary>
		/// Same as the two-argument overload called with false.
		/// </summary>
		public int GetNumInSaveSet(Autodesk.Gis.Map.Constants.SaveSetObjectTypes  type)
		{
			return GetNumInSaveSet(type, false);
		}
	}
}
