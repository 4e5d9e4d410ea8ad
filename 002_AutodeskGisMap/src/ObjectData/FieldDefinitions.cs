/*
 * Builds object data table definitions. Create makes an empty one and Clone copies an existing
 * one. Add creates a FieldDefinition from a name, type and description and inserts it at the given
 * position through AddColumn.
 */
using System;
using Autodesk.Gis.Map.Enumerations;
using Autodesk.Gis.Map.Constants;
using Autodesk.Gis.Map.Utilities;
using Autodesk.Gis.Map.ObjectData;
using Autodesk.AutoCAD.Geometry;
using Autodesk.AutoCAD.Colors;
using Autodesk.AutoCAD.Interop;
using Autodesk.AutoCAD.Interop.Common;
using System.Runtime.InteropServices;
using Autodesk.AutoCAD.Runtime;

namespace Autodesk.Gis.Map.ObjectData
{
	[Wrapper("AcMapODTableDefinition")]
	public sealed partial class FieldDefinitions : DisposableWrapper
	{
		internal unsafe AcMapODTableDefinition* GetImpObj()
		{
			IntPtr ptr = this.UnmanagedObject;
			void* ptrPtr = ptr.ToPointer();
			GC.KeepAlive(this);
			return (AcMapODTableDefinition*)ptrPtr;
		}		
		
		internal FieldDefinitions(IntPtr unmanagedPtr, [MarshalAs(UnmanagedType.U1)] bool autoDele)
			: base(unmanagedPtr, autoDele)
		{
		}

		public static FieldDefinitions Create() 
		{ 
			return new FieldDefinitions(); 
		}

		public FieldDefinitions Clone()
		{
			return new FieldDefinitions(this);
		}

		/// <summary>
		/// Returns the FieldDefinition it built, so the caller keeps the same managed object that
		/// was passed to AddColumn.
		/// </summary>
		public FieldDefinition Add(string name, string description, Autodesk.Gis.Map.Constants.DataType type, int position)
		{
			FieldDefinition fieldDef = new FieldDefinition(name, type, description);
			AddColumn(fieldDef, position);
			return fieldDef;
		}
	}
}
