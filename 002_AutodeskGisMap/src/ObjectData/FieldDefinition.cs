/*
 * Builds object data column definitions. Each typed Create overload wraps its default value in a
 * MapValue. Every overload then hands off to a constructor taking the name, the description and
 * either that value or a DataType. Clone copies through a constructor that takes an existing
 * definition, and GetImpObj exposes the native column pointer to the rest of the assembly.
 */
using System;
using Autodesk.AutoCAD.Runtime;

using Autodesk.Gis.Map.ObjectData;
using Autodesk.Gis.Map.Constants;
using Autodesk.Gis.Map.Utilities;
using Autodesk.AutoCAD.Geometry;
using Autodesk.AutoCAD.Colors;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Interop;
using Autodesk.AutoCAD.Interop.Common;
using System.Runtime.InteropServices;

namespace Autodesk.Gis.Map.ObjectData
{
	[Wrapper("AcMapODColumnDefinition")]
	public sealed partial class FieldDefinition : DisposableWrapper
	{
		/// <summary>
		/// GC.KeepAlive keeps the wrapper reachable only until the pointer has been read. Callers
		/// must keep it alive themselves while they use the pointer.
		/// </summary>
		internal unsafe AcMapODColumnDefinition* GetImpObj()
		{
			IntPtr ptr = this.UnmanagedObject;
			void* ptrPtr = ptr.ToPointer();
			GC.KeepAlive(this);
			return (AcMapODColumnDefinition*)ptrPtr;
		}		
		
		/// <summary>
		/// autoDel tells the DisposableWrapper base whether disposing this wrapper also deletes the
		/// native column.
		/// </summary>
		internal FieldDefinition(IntPtr unmanagedPtr, [MarshalAs(UnmanagedType.U1)]bool autoDel):base(unmanagedPtr, autoDel)
		{
		}

		public static  FieldDefinition  Create(string  name, string  description, Point3d  defaultValue)
		{
			MapValue value = new MapValue(defaultValue);
			return new FieldDefinition(name, description, value);
		}

		public static  FieldDefinition  Create(string  name, string  description, string  defaultValue)
		{
			MapValue value = new MapValue(defaultValue);
			return new FieldDefinition(name, description, value);
		}

		public static  FieldDefinition  Create(string  name, string  description, Double  defaultValue)
		{
			MapValue value = new MapValue(defaultValue);
			return new FieldDefinition(name, description, value);
		}

		public static  FieldDefinition  Create(string  name, string  description, int defaultValue)
		{
			MapValue value = new MapValue(defaultValue);
			return new FieldDefinition(name, description, value);
		}

		/// <summary>
		/// Passes the caller's MapValue straight through without wrapping it again.
		/// </summary>
		public static  FieldDefinition  Create(string  name, string  description, MapValue  defaultValue)
		{	
			return new FieldDefinition(name, description, defaultValue); 
		}

		/// <summary>
		/// The constructor used here takes the type before the description, the reverse of this
		/// method's parameters and of the value-based constructors.
		/// </summary>
		public static  FieldDefinition  Create(string  name, string  description, Autodesk.Gis.Map.Constants.DataType  type)
		{
			return new FieldDefinition(name, type, description);
		}

		public FieldDefinition Clone() 
		{ 
			return new FieldDefinition(this);
		}
	}
}
